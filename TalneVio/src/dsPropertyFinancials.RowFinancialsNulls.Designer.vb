Partial Public Class dsPropertyFinancials
    Inherits Global.System.Data.DataSet

    Partial Public Class vw_Crystal_PropertyDataRow
        Inherits Global.System.Data.DataRow

        Public Sub SetPropertyDeletedNull()
            Me(Me.tablevw_Crystal_PropertyData.PropertyDeletedColumn) = Global.System.Convert.DBNull
        End Sub

        Public Function IsPropertyDateTimeEnteredNull() As Boolean
            Return Me.IsNull(Me.tablevw_Crystal_PropertyData.PropertyDateTimeEnteredColumn)
        End Function

        Public Sub SetPropertyDateTimeEnteredNull()
            Me(Me.tablevw_Crystal_PropertyData.PropertyDateTimeEnteredColumn) = Global.System.Convert.DBNull
        End Sub

        Public Function IsPropertyWhoEnteredUserLogin_FKNull() As Boolean
            Return Me.IsNull(Me.tablevw_Crystal_PropertyData.PropertyWhoEnteredUserLogin_FKColumn)
        End Function

        Public Sub SetPropertyWhoEnteredUserLogin_FKNull()
            Me(Me.tablevw_Crystal_PropertyData.PropertyWhoEnteredUserLogin_FKColumn) = Global.System.Convert.DBNull
        End Sub

        Public Function IsPropertyDateTimeModifiedNull() As Boolean
            Return Me.IsNull(Me.tablevw_Crystal_PropertyData.PropertyDateTimeModifiedColumn)
        End Function

        Public Sub SetPropertyDateTimeModifiedNull()
            Me(Me.tablevw_Crystal_PropertyData.PropertyDateTimeModifiedColumn) = Global.System.Convert.DBNull
        End Sub

        Public Function IsPropertyClassificationTypeNull() As Boolean
            Return Me.IsNull(Me.tablevw_Crystal_PropertyData.PropertyClassificationTypeColumn)
        End Function

        Public Sub SetPropertyClassificationTypeNull()
            Me(Me.tablevw_Crystal_PropertyData.PropertyClassificationTypeColumn) = Global.System.Convert.DBNull
        End Sub

        Public Function IsPropertyClassificationIsUnitNull() As Boolean
            Return Me.IsNull(Me.tablevw_Crystal_PropertyData.PropertyClassificationIsUnitColumn)
        End Function

        Public Sub SetPropertyClassificationIsUnitNull()
            Me(Me.tablevw_Crystal_PropertyData.PropertyClassificationIsUnitColumn) = Global.System.Convert.DBNull
        End Sub

        Public Function IsPropertyClassificationIsSingleFamilyNull() As Boolean
            Return Me.IsNull(Me.tablevw_Crystal_PropertyData.PropertyClassificationIsSingleFamilyColumn)
        End Function

        Public Sub SetPropertyClassificationIsSingleFamilyNull()
            Me(Me.tablevw_Crystal_PropertyData.PropertyClassificationIsSingleFamilyColumn) = Global.System.Convert.DBNull
        End Sub

        Public Function IsPropertyClassificationIsResidentialNull() As Boolean
            Return Me.IsNull(Me.tablevw_Crystal_PropertyData.PropertyClassificationIsResidentialColumn)
        End Function

        Public Sub SetPropertyClassificationIsResidentialNull()
            Me(Me.tablevw_Crystal_PropertyData.PropertyClassificationIsResidentialColumn) = Global.System.Convert.DBNull
        End Sub

        Public Function IsPropertyFinancialsEffectiveGrossIncomeNull() As Boolean
            Return Me.IsNull(Me.tablevw_Crystal_PropertyData.PropertyFinancialsEffectiveGrossIncomeColumn)
        End Function

        Public Sub SetPropertyFinancialsEffectiveGrossIncomeNull()
            Me(Me.tablevw_Crystal_PropertyData.PropertyFinancialsEffectiveGrossIncomeColumn) = Global.System.Convert.DBNull
        End Sub

        Public Function IsPropertyFinancialsVacancyPercentNull() As Boolean
            Return Me.IsNull(Me.tablevw_Crystal_PropertyData.PropertyFinancialsVacancyPercentColumn)
        End Function

        Public Sub SetPropertyFinancialsVacancyPercentNull()
            Me(Me.tablevw_Crystal_PropertyData.PropertyFinancialsVacancyPercentColumn) = Global.System.Convert.DBNull
        End Sub

        Public Function IsPropertyFinancialsVacancyDollarsNull() As Boolean
            Return Me.IsNull(Me.tablevw_Crystal_PropertyData.PropertyFinancialsVacancyDollarsColumn)
        End Function

        Public Sub SetPropertyFinancialsVacancyDollarsNull()
            Me(Me.tablevw_Crystal_PropertyData.PropertyFinancialsVacancyDollarsColumn) = Global.System.Convert.DBNull
        End Sub

        Public Function IsPropertyFinancialsReserveExpensesNull() As Boolean
            Return Me.IsNull(Me.tablevw_Crystal_PropertyData.PropertyFinancialsReserveExpensesColumn)
        End Function

        Public Sub SetPropertyFinancialsReserveExpensesNull()
            Me(Me.tablevw_Crystal_PropertyData.PropertyFinancialsReserveExpensesColumn) = Global.System.Convert.DBNull
        End Sub

        Public Function IsPropertyFinancialsLoanTypeNull() As Boolean
            Return Me.IsNull(Me.tablevw_Crystal_PropertyData.PropertyFinancialsLoanTypeColumn)
        End Function

        Public Sub SetPropertyFinancialsLoanTypeNull()
            Me(Me.tablevw_Crystal_PropertyData.PropertyFinancialsLoanTypeColumn) = Global.System.Convert.DBNull
        End Sub

        Public Function IsPropertyFinancialsCapRateNull() As Boolean
            Return Me.IsNull(Me.tablevw_Crystal_PropertyData.PropertyFinancialsCapRateColumn)
        End Function

        Public Sub SetPropertyFinancialsCapRateNull()
            Me(Me.tablevw_Crystal_PropertyData.PropertyFinancialsCapRateColumn) = Global.System.Convert.DBNull
        End Sub

        Public Function IsPropertyFinancialsInterestRateNull() As Boolean
            Return Me.IsNull(Me.tablevw_Crystal_PropertyData.PropertyFinancialsInterestRateColumn)
        End Function

        Public Sub SetPropertyFinancialsInterestRateNull()
            Me(Me.tablevw_Crystal_PropertyData.PropertyFinancialsInterestRateColumn) = Global.System.Convert.DBNull
        End Sub

        Public Function IsPropertyFinancialsLTVNull() As Boolean
            Return Me.IsNull(Me.tablevw_Crystal_PropertyData.PropertyFinancialsLTVColumn)
        End Function

        Public Sub SetPropertyFinancialsLTVNull()
            Me(Me.tablevw_Crystal_PropertyData.PropertyFinancialsLTVColumn) = Global.System.Convert.DBNull
        End Sub

        Public Function IsPropertyFinancialsPurchasePriceNull() As Boolean
            Return Me.IsNull(Me.tablevw_Crystal_PropertyData.PropertyFinancialsPurchasePriceColumn)
        End Function

        Public Sub SetPropertyFinancialsPurchasePriceNull()
            Me(Me.tablevw_Crystal_PropertyData.PropertyFinancialsPurchasePriceColumn) = Global.System.Convert.DBNull
        End Sub

        Public Function IsPropertyFinancialsLoanAmountNull() As Boolean
            Return Me.IsNull(Me.tablevw_Crystal_PropertyData.PropertyFinancialsLoanAmountColumn)
        End Function

        Public Sub SetPropertyFinancialsLoanAmountNull()
            Me(Me.tablevw_Crystal_PropertyData.PropertyFinancialsLoanAmountColumn) = Global.System.Convert.DBNull
        End Sub

        Public Function IsPropertyFinancialsTermNull() As Boolean
            Return Me.IsNull(Me.tablevw_Crystal_PropertyData.PropertyFinancialsTermColumn)
        End Function

        Public Sub SetPropertyFinancialsTermNull()
            Me(Me.tablevw_Crystal_PropertyData.PropertyFinancialsTermColumn) = Global.System.Convert.DBNull
        End Sub

        Public Function IsPropertyFinancialsAmortNull() As Boolean
            Return Me.IsNull(Me.tablevw_Crystal_PropertyData.PropertyFinancialsAmortColumn)
        End Function

        Public Sub SetPropertyFinancialsAmortNull()
            Me(Me.tablevw_Crystal_PropertyData.PropertyFinancialsAmortColumn) = Global.System.Convert.DBNull
        End Sub

        Public Function IsPropertyFinancialsOtherIncomeNull() As Boolean
            Return Me.IsNull(Me.tablevw_Crystal_PropertyData.PropertyFinancialsOtherIncomeColumn)
        End Function

        Public Sub SetPropertyFinancialsOtherIncomeNull()
            Me(Me.tablevw_Crystal_PropertyData.PropertyFinancialsOtherIncomeColumn) = Global.System.Convert.DBNull
        End Sub

        Public Function IsPropertyFinancialsRentalIncomeNull() As Boolean
            Return Me.IsNull(Me.tablevw_Crystal_PropertyData.PropertyFinancialsRentalIncomeColumn)
        End Function

        Public Sub SetPropertyFinancialsRentalIncomeNull()
            Me(Me.tablevw_Crystal_PropertyData.PropertyFinancialsRentalIncomeColumn) = Global.System.Convert.DBNull
        End Sub

        Public Function IsPropertyFinancialsManagementExpensePercentNull() As Boolean
            Return Me.IsNull(Me.tablevw_Crystal_PropertyData.PropertyFinancialsManagementExpensePercentColumn)
        End Function

        Public Sub SetPropertyFinancialsManagementExpensePercentNull()
            Me(Me.tablevw_Crystal_PropertyData.PropertyFinancialsManagementExpensePercentColumn) = Global.System.Convert.DBNull
        End Sub

        Public Function IsPropertyFinancialsManagementExpenseDollarsNull() As Boolean
            Return Me.IsNull(Me.tablevw_Crystal_PropertyData.PropertyFinancialsManagementExpenseDollarsColumn)
        End Function

        Public Sub SetPropertyFinancialsManagementExpenseDollarsNull()
            Me(Me.tablevw_Crystal_PropertyData.PropertyFinancialsManagementExpenseDollarsColumn) = Global.System.Convert.DBNull
        End Sub

        Public Function IsPropertyFinancialsOtherExpensesNull() As Boolean
            Return Me.IsNull(Me.tablevw_Crystal_PropertyData.PropertyFinancialsOtherExpensesColumn)
        End Function

        Public Sub SetPropertyFinancialsOtherExpensesNull()
            Me(Me.tablevw_Crystal_PropertyData.PropertyFinancialsOtherExpensesColumn) = Global.System.Convert.DBNull
        End Sub

        Public Function IsPropertyFinancialsTotalExpensesNull() As Boolean
            Return Me.IsNull(Me.tablevw_Crystal_PropertyData.PropertyFinancialsTotalExpensesColumn)
        End Function

        Public Sub SetPropertyFinancialsTotalExpensesNull()
            Me(Me.tablevw_Crystal_PropertyData.PropertyFinancialsTotalExpensesColumn) = Global.System.Convert.DBNull
        End Sub

        Public Function IsPropertyFinancialsNOIBeforeRRNull() As Boolean
            Return Me.IsNull(Me.tablevw_Crystal_PropertyData.PropertyFinancialsNOIBeforeRRColumn)
        End Function

        Public Sub SetPropertyFinancialsNOIBeforeRRNull()
            Me(Me.tablevw_Crystal_PropertyData.PropertyFinancialsNOIBeforeRRColumn) = Global.System.Convert.DBNull
        End Sub

        Public Function IsPropertyFinancialsNOIAfterRRNull() As Boolean
            Return Me.IsNull(Me.tablevw_Crystal_PropertyData.PropertyFinancialsNOIAfterRRColumn)
        End Function

        Public Sub SetPropertyFinancialsNOIAfterRRNull()
            Me(Me.tablevw_Crystal_PropertyData.PropertyFinancialsNOIAfterRRColumn) = Global.System.Convert.DBNull
        End Sub

        Public Function IsPropertyFinancialsROI_PurchasePriceNull() As Boolean
            Return Me.IsNull(Me.tablevw_Crystal_PropertyData.PropertyFinancialsROI_PurchasePriceColumn)
        End Function

        Public Sub SetPropertyFinancialsROI_PurchasePriceNull()
            Me(Me.tablevw_Crystal_PropertyData.PropertyFinancialsROI_PurchasePriceColumn) = Global.System.Convert.DBNull
        End Sub

        Public Function IsPropertyFinancialsROI_ClosingCostPercentNull() As Boolean
            Return Me.IsNull(Me.tablevw_Crystal_PropertyData.PropertyFinancialsROI_ClosingCostPercentColumn)
        End Function

        Public Sub SetPropertyFinancialsROI_ClosingCostPercentNull()
            Me(Me.tablevw_Crystal_PropertyData.PropertyFinancialsROI_ClosingCostPercentColumn) = Global.System.Convert.DBNull
        End Sub

        Public Function IsPropertyFinancialsROI_ClosingCostDollarsNull() As Boolean
            Return Me.IsNull(Me.tablevw_Crystal_PropertyData.PropertyFinancialsROI_ClosingCostDollarsColumn)
        End Function

        Public Sub SetPropertyFinancialsROI_ClosingCostDollarsNull()
            Me(Me.tablevw_Crystal_PropertyData.PropertyFinancialsROI_ClosingCostDollarsColumn) = Global.System.Convert.DBNull
        End Sub

        Public Function IsPropertyFinancialsROI_LoanAmountNull() As Boolean
            Return Me.IsNull(Me.tablevw_Crystal_PropertyData.PropertyFinancialsROI_LoanAmountColumn)
        End Function

        Public Sub SetPropertyFinancialsROI_LoanAmountNull()
            Me(Me.tablevw_Crystal_PropertyData.PropertyFinancialsROI_LoanAmountColumn) = Global.System.Convert.DBNull
        End Sub

        Public Function IsPropertyFinancialsROI_NOINull() As Boolean
            Return Me.IsNull(Me.tablevw_Crystal_PropertyData.PropertyFinancialsROI_NOIColumn)
        End Function

        Public Sub SetPropertyFinancialsROI_NOINull()
            Me(Me.tablevw_Crystal_PropertyData.PropertyFinancialsROI_NOIColumn) = Global.System.Convert.DBNull
        End Sub

        Public Function IsPropertyFinancialsROI_MonthlyPINull() As Boolean
            Return Me.IsNull(Me.tablevw_Crystal_PropertyData.PropertyFinancialsROI_MonthlyPIColumn)
        End Function

        Public Sub SetPropertyFinancialsROI_MonthlyPINull()
            Me(Me.tablevw_Crystal_PropertyData.PropertyFinancialsROI_MonthlyPIColumn) = Global.System.Convert.DBNull
        End Sub

        Public Function IsPropertyFinancialsTIDollarsNull() As Boolean
            Return Me.IsNull(Me.tablevw_Crystal_PropertyData.PropertyFinancialsTIDollarsColumn)
        End Function

        Public Sub SetPropertyFinancialsTIDollarsNull()
            Me(Me.tablevw_Crystal_PropertyData.PropertyFinancialsTIDollarsColumn) = Global.System.Convert.DBNull
        End Sub

        Public Function IsPropertyFinancialsTIDollarsPerSqFtNull() As Boolean
            Return Me.IsNull(Me.tablevw_Crystal_PropertyData.PropertyFinancialsTIDollarsPerSqFtColumn)
        End Function

        Public Sub SetPropertyFinancialsTIDollarsPerSqFtNull()
            Me(Me.tablevw_Crystal_PropertyData.PropertyFinancialsTIDollarsPerSqFtColumn) = Global.System.Convert.DBNull
        End Sub

        Public Function IsPropertyFinancialsTISqFtNull() As Boolean
            Return Me.IsNull(Me.tablevw_Crystal_PropertyData.PropertyFinancialsTISqFtColumn)
        End Function

        Public Sub SetPropertyFinancialsTISqFtNull()
            Me(Me.tablevw_Crystal_PropertyData.PropertyFinancialsTISqFtColumn) = Global.System.Convert.DBNull
        End Sub

        Public Function IsPropertyFinancialsTIDollarsPerUnitNull() As Boolean
            Return Me.IsNull(Me.tablevw_Crystal_PropertyData.PropertyFinancialsTIDollarsPerUnitColumn)
        End Function

        Public Sub SetPropertyFinancialsTIDollarsPerUnitNull()
            Me(Me.tablevw_Crystal_PropertyData.PropertyFinancialsTIDollarsPerUnitColumn) = Global.System.Convert.DBNull
        End Sub

        Public Function IsPropertyFinancialsTIUnitsNull() As Boolean
            Return Me.IsNull(Me.tablevw_Crystal_PropertyData.PropertyFinancialsTIUnitsColumn)
        End Function

        Public Sub SetPropertyFinancialsTIUnitsNull()
            Me(Me.tablevw_Crystal_PropertyData.PropertyFinancialsTIUnitsColumn) = Global.System.Convert.DBNull
        End Sub

        Public Function IsPropertyFinancialsLCDollarsNull() As Boolean
            Return Me.IsNull(Me.tablevw_Crystal_PropertyData.PropertyFinancialsLCDollarsColumn)
        End Function

        Public Sub SetPropertyFinancialsLCDollarsNull()
            Me(Me.tablevw_Crystal_PropertyData.PropertyFinancialsLCDollarsColumn) = Global.System.Convert.DBNull
        End Sub

        Public Function IsPropertyFinancialsLCDollarsPerSqFtNull() As Boolean
            Return Me.IsNull(Me.tablevw_Crystal_PropertyData.PropertyFinancialsLCDollarsPerSqFtColumn)
        End Function

        Public Sub SetPropertyFinancialsLCDollarsPerSqFtNull()
            Me(Me.tablevw_Crystal_PropertyData.PropertyFinancialsLCDollarsPerSqFtColumn) = Global.System.Convert.DBNull
        End Sub

        Public Function IsPropertyFinancialsLCSqFtNull() As Boolean
            Return Me.IsNull(Me.tablevw_Crystal_PropertyData.PropertyFinancialsLCSqFtColumn)
        End Function

        Public Sub SetPropertyFinancialsLCSqFtNull()
            Me(Me.tablevw_Crystal_PropertyData.PropertyFinancialsLCSqFtColumn) = Global.System.Convert.DBNull
        End Sub

        Public Function IsPropertyFinancialsLCDollarsPerUnitNull() As Boolean
            Return Me.IsNull(Me.tablevw_Crystal_PropertyData.PropertyFinancialsLCDollarsPerUnitColumn)
        End Function

        Public Sub SetPropertyFinancialsLCDollarsPerUnitNull()
            Me(Me.tablevw_Crystal_PropertyData.PropertyFinancialsLCDollarsPerUnitColumn) = Global.System.Convert.DBNull
        End Sub

        Public Function IsPropertyFinancialsLCUnitsNull() As Boolean
            Return Me.IsNull(Me.tablevw_Crystal_PropertyData.PropertyFinancialsLCUnitsColumn)
        End Function

        Public Sub SetPropertyFinancialsLCUnitsNull()
            Me(Me.tablevw_Crystal_PropertyData.PropertyFinancialsLCUnitsColumn) = Global.System.Convert.DBNull
        End Sub

        Public Function IsPropertyFinancialsCommentsNull() As Boolean
            Return Me.IsNull(Me.tablevw_Crystal_PropertyData.PropertyFinancialsCommentsColumn)
        End Function

        Public Sub SetPropertyFinancialsCommentsNull()
            Me(Me.tablevw_Crystal_PropertyData.PropertyFinancialsCommentsColumn) = Global.System.Convert.DBNull
        End Sub

        Public Function IsPropertyFinancialsDateTimeEnteredNull() As Boolean
            Return Me.IsNull(Me.tablevw_Crystal_PropertyData.PropertyFinancialsDateTimeEnteredColumn)
        End Function

        Public Sub SetPropertyFinancialsDateTimeEnteredNull()
            Me(Me.tablevw_Crystal_PropertyData.PropertyFinancialsDateTimeEnteredColumn) = Global.System.Convert.DBNull
        End Sub

        Public Function IsPropertyFinancialsWhoEnteredUserLogin_FKNull() As Boolean
            Return Me.IsNull(Me.tablevw_Crystal_PropertyData.PropertyFinancialsWhoEnteredUserLogin_FKColumn)
        End Function

        Public Sub SetPropertyFinancialsWhoEnteredUserLogin_FKNull()
            Me(Me.tablevw_Crystal_PropertyData.PropertyFinancialsWhoEnteredUserLogin_FKColumn) = Global.System.Convert.DBNull
        End Sub

        Public Function IsPropertyFinancialsDateTimeModifiedNull() As Boolean
            Return Me.IsNull(Me.tablevw_Crystal_PropertyData.PropertyFinancialsDateTimeModifiedColumn)
        End Function

        Public Sub SetPropertyFinancialsDateTimeModifiedNull()
            Me(Me.tablevw_Crystal_PropertyData.PropertyFinancialsDateTimeModifiedColumn) = Global.System.Convert.DBNull
        End Sub

        Public Function IsPropertyFinancialsWhoModifiedUserLogin_FKNull() As Boolean
            Return Me.IsNull(Me.tablevw_Crystal_PropertyData.PropertyFinancialsWhoModifiedUserLogin_FKColumn)
        End Function

        Public Sub SetPropertyFinancialsWhoModifiedUserLogin_FKNull()
            Me(Me.tablevw_Crystal_PropertyData.PropertyFinancialsWhoModifiedUserLogin_FKColumn) = Global.System.Convert.DBNull
        End Sub

        Public Function IsPropertyFinancialsCalculatorTypeNull() As Boolean
            Return Me.IsNull(Me.tablevw_Crystal_PropertyData.PropertyFinancialsCalculatorTypeColumn)
        End Function

        Public Sub SetPropertyFinancialsCalculatorTypeNull()
            Me(Me.tablevw_Crystal_PropertyData.PropertyFinancialsCalculatorTypeColumn) = Global.System.Convert.DBNull
        End Sub

        Public Function IsPropertyFinancialsAdditionalRentalIncomeNull() As Boolean
            Return Me.IsNull(Me.tablevw_Crystal_PropertyData.PropertyFinancialsAdditionalRentalIncomeColumn)
        End Function

        Public Sub SetPropertyFinancialsAdditionalRentalIncomeNull()
            Me(Me.tablevw_Crystal_PropertyData.PropertyFinancialsAdditionalRentalIncomeColumn) = Global.System.Convert.DBNull
        End Sub

        Public Function IsBuildingCodeDescriptionNull() As Boolean
            Return Me.IsNull(Me.tablevw_Crystal_PropertyData.BuildingCodeDescriptionColumn)
        End Function

        Public Sub SetBuildingCodeDescriptionNull()
            Me(Me.tablevw_Crystal_PropertyData.BuildingCodeDescriptionColumn) = Global.System.Convert.DBNull
        End Sub

        Public Function IsNeighborhoodNull() As Boolean
            Return Me.IsNull(Me.tablevw_Crystal_PropertyData.NeighborhoodColumn)
        End Function

        Public Sub SetNeighborhoodNull()
            Me(Me.tablevw_Crystal_PropertyData.NeighborhoodColumn) = Global.System.Convert.DBNull
        End Sub

        Public Function IsBoroughDescriptionNull() As Boolean
            Return Me.IsNull(Me.tablevw_Crystal_PropertyData.BoroughDescriptionColumn)
        End Function

        Public Sub SetBoroughDescriptionNull()
            Me(Me.tablevw_Crystal_PropertyData.BoroughDescriptionColumn) = Global.System.Convert.DBNull
        End Sub

        Public Function IsPropInfoSumNull() As Boolean
            Return Me.IsNull(Me.tablevw_Crystal_PropertyData.PropInfoSumColumn)
        End Function

        Public Sub SetPropInfoSumNull()
            Me(Me.tablevw_Crystal_PropertyData.PropInfoSumColumn) = Global.System.Convert.DBNull
        End Sub

        Public Function IsPropertyFinancialsMontlyPINull() As Boolean
            Return Me.IsNull(Me.tablevw_Crystal_PropertyData.PropertyFinancialsMontlyPIColumn)
        End Function

        Public Sub SetPropertyFinancialsMontlyPINull()
            Me(Me.tablevw_Crystal_PropertyData.PropertyFinancialsMontlyPIColumn) = Global.System.Convert.DBNull
        End Sub

        Public Function IsPropertyFinancialsAnnualPINull() As Boolean
            Return Me.IsNull(Me.tablevw_Crystal_PropertyData.PropertyFinancialsAnnualPIColumn)
        End Function

        Public Sub SetPropertyFinancialsAnnualPINull()
            Me(Me.tablevw_Crystal_PropertyData.PropertyFinancialsAnnualPIColumn) = Global.System.Convert.DBNull
        End Sub

        Public Function IsPropertyFinancialsDSCRBeforeRRNull() As Boolean
            Return Me.IsNull(Me.tablevw_Crystal_PropertyData.PropertyFinancialsDSCRBeforeRRColumn)
        End Function

        Public Sub SetPropertyFinancialsDSCRBeforeRRNull()
            Me(Me.tablevw_Crystal_PropertyData.PropertyFinancialsDSCRBeforeRRColumn) = Global.System.Convert.DBNull
        End Sub

        Public Function IsPropertyFinancialsDSCRAfterRRNull() As Boolean
            Return Me.IsNull(Me.tablevw_Crystal_PropertyData.PropertyFinancialsDSCRAfterRRColumn)
        End Function

        Public Sub SetPropertyFinancialsDSCRAfterRRNull()
            Me(Me.tablevw_Crystal_PropertyData.PropertyFinancialsDSCRAfterRRColumn) = Global.System.Convert.DBNull
        End Sub

        Public Function IsTotalCostNull() As Boolean
            Return Me.IsNull(Me.tablevw_Crystal_PropertyData.TotalCostColumn)
        End Function

        Public Sub SetTotalCostNull()
            Me(Me.tablevw_Crystal_PropertyData.TotalCostColumn) = Global.System.Convert.DBNull
        End Sub

        Public Function IsTotalCashInvestmentNull() As Boolean
            Return Me.IsNull(Me.tablevw_Crystal_PropertyData.TotalCashInvestmentColumn)
        End Function

        Public Sub SetTotalCashInvestmentNull()
            Me(Me.tablevw_Crystal_PropertyData.TotalCashInvestmentColumn) = Global.System.Convert.DBNull
        End Sub

        Public Function IsNetCashReturnNull() As Boolean
            Return Me.IsNull(Me.tablevw_Crystal_PropertyData.NetCashReturnColumn)
        End Function

        Public Sub SetNetCashReturnNull()
            Me(Me.tablevw_Crystal_PropertyData.NetCashReturnColumn) = Global.System.Convert.DBNull
        End Sub

        Public Function IsPrincipalReductionNull() As Boolean
            Return Me.IsNull(Me.tablevw_Crystal_PropertyData.PrincipalReductionColumn)
        End Function

        Public Sub SetPrincipalReductionNull()
            Me(Me.tablevw_Crystal_PropertyData.PrincipalReductionColumn) = Global.System.Convert.DBNull
        End Sub

        Public Function IsTotalCashReturnNull() As Boolean
            Return Me.IsNull(Me.tablevw_Crystal_PropertyData.TotalCashReturnColumn)
        End Function

        Public Sub SetTotalCashReturnNull()
            Me(Me.tablevw_Crystal_PropertyData.TotalCashReturnColumn) = Global.System.Convert.DBNull
        End Sub

        Public Function IsCashOnCashNull() As Boolean
            Return Me.IsNull(Me.tablevw_Crystal_PropertyData.CashOnCashColumn)
        End Function

        Public Sub SetCashOnCashNull()
            Me(Me.tablevw_Crystal_PropertyData.CashOnCashColumn) = Global.System.Convert.DBNull
        End Sub

        Public Function IsROINull() As Boolean
            Return Me.IsNull(Me.tablevw_Crystal_PropertyData.ROIColumn)
        End Function

        Public Sub SetROINull()
            Me(Me.tablevw_Crystal_PropertyData.ROIColumn) = Global.System.Convert.DBNull
        End Sub

        Public Function IsPropertyNumberIndustrialUnitsNull() As Boolean
            Return Me.IsNull(Me.tablevw_Crystal_PropertyData.PropertyNumberIndustrialUnitsColumn)
        End Function

        Public Sub SetPropertyNumberIndustrialUnitsNull()
            Me(Me.tablevw_Crystal_PropertyData.PropertyNumberIndustrialUnitsColumn) = Global.System.Convert.DBNull
        End Sub

        Public Function IsImage1Null() As Boolean
            Return Me.IsNull(Me.tablevw_Crystal_PropertyData.Image1Column)
        End Function

        Public Sub SetImage1Null()
            Me(Me.tablevw_Crystal_PropertyData.Image1Column) = Global.System.Convert.DBNull
        End Sub

        Public Function IsPhoto1Null() As Boolean
            Return Me.IsNull(Me.tablevw_Crystal_PropertyData.Photo1Column)
        End Function

        Public Sub SetPhoto1Null()
            Me(Me.tablevw_Crystal_PropertyData.Photo1Column) = Global.System.Convert.DBNull
        End Sub

        Public Function IsImage2Null() As Boolean
            Return Me.IsNull(Me.tablevw_Crystal_PropertyData.Image2Column)
        End Function

        Public Sub SetImage2Null()
            Me(Me.tablevw_Crystal_PropertyData.Image2Column) = Global.System.Convert.DBNull
        End Sub

        Public Function IsPhoto2Null() As Boolean
            Return Me.IsNull(Me.tablevw_Crystal_PropertyData.Photo2Column)
        End Function

        Public Sub SetPhoto2Null()
            Me(Me.tablevw_Crystal_PropertyData.Photo2Column) = Global.System.Convert.DBNull
        End Sub

        Public Function IsImage3Null() As Boolean
            Return Me.IsNull(Me.tablevw_Crystal_PropertyData.Image3Column)
        End Function

        Public Sub SetImage3Null()
            Me(Me.tablevw_Crystal_PropertyData.Image3Column) = Global.System.Convert.DBNull
        End Sub

        Public Function IsPhoto3Null() As Boolean
            Return Me.IsNull(Me.tablevw_Crystal_PropertyData.Photo3Column)
        End Function

        Public Sub SetPhoto3Null()
            Me(Me.tablevw_Crystal_PropertyData.Photo3Column) = Global.System.Convert.DBNull
        End Sub

        Public Function IsImage4Null() As Boolean
            Return Me.IsNull(Me.tablevw_Crystal_PropertyData.Image4Column)
        End Function

    End Class

End Class
