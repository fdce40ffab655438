' Stores and loads the additional sale details of a deal, looked up by the deal's key rather than
' the record's own key. SaveAdditionalSaleInfo inserts when the record key reads as zero, first
' taking a new key from tbladditionalSaleInfo, and updates otherwise. Both write paths send the
' same thirteen parameters through the inherited SQL, InitializeCommand, AddParameter and
' ExecuteStoredProcedure sequence. GetAdditionalSaleInfo maps the first matching row field by
' field and returns Nothing when the deal has none.
Imports System.Data
Imports System.Data.SqlClient
Public Class SYSATRAAdditionalSaleInfo
    Inherits SYSATRABase

    Public Sub New(ByVal Company As String, ByVal Application As String)
        MyBase.New(Company, Application)
    End Sub

    Public Overloads Sub Dispose()
        MyBase.Dispose()
    End Sub

    Public Function SaveAdditionalSaleInfo(ByVal AdditionalSaleInfo As clsAdditionalSaleInfo) As Boolean
        ' Val treats an empty or non-numeric key as 0, so "" leads to an insert and "42" to an
        ' update of record 42.
        If Val(AdditionalSaleInfo.AdditionalSaleInfoUC) = 0 Then
            ' The new key is stored on the object before the insert so it is sent as
            ' @AdditionalSaleInfoUC.
            AdditionalSaleInfo.AdditionalSaleInfoUC = GetNextUniqueCode("tbladditionalSaleInfo", "AdditionalSaleInfoUC")
            SaveAdditionalSaleInfo = AddAdditionalSaleInfo(AdditionalSaleInfo)
        Else
            SaveAdditionalSaleInfo = UpdateAdditionalSaleInfo(AdditionalSaleInfo)
        End If

    End Function

    ''' <summary>
    ''' Returns True once the procedure call returns; the outcome in the database is not checked.
    ''' </summary>
    Private Function AddAdditionalSaleInfo(ByVal AdditionalSaleInfo As clsAdditionalSaleInfo) As Boolean

        SQL = "usp_AddAdditionalSaleInfo"

        InitializeCommand()

        AddParameter("@AdditionalSaleInfoUC", SqlDbType.Int, 4, SqlFormatNumberValue(AdditionalSaleInfo.AdditionalSaleInfoUC))
        AddParameter("@AdditionalSaleInfoDealUC_FK", SqlDbType.Int, 4, SqlFormatNumberValue(AdditionalSaleInfo.AdditionalSaleInfoDealUC_FK))
        AddParameter("@AdditionalSaleInfoNumDaysOnMarket", SqlDbType.Int, 4, SqlFormatNumberValue(AdditionalSaleInfo.AdditionalSaleInfoNumDaysOnMarket))
        AddParameter("@AdditionalSaleInfoDateOnMarket", SqlDbType.DateTime, 8, SqlFormatDateValue(AdditionalSaleInfo.AdditionalSaleInfoDateOnMarket))
        AddParameter("@AdditionalSaleInfoControlLevelUC_FK", SqlDbType.Int, 4, SqlFormatNumberValue(AdditionalSaleInfo.AdditionalSaleInfoControlLevelUC_FK))
        ' Yes/no flags go through SqlFormatBooleanValue into Bit parameters.
        AddParameter("@AdditionalSaleInfoCommissionAgreementSigned", SqlDbType.Bit, 1, SqlFormatBooleanValue(AdditionalSaleInfo.AdditionalSaleInfoCommissionAgreementSigned))
        AddParameter("@AdditionalSaleInfoPaidByBuyer", SqlDbType.Bit, 1, SqlFormatBooleanValue(AdditionalSaleInfo.AdditionalSaleInfoPaidByBuyer))
        ' Percentages travel as SmallMoney, which keeps four decimal places and holds at most
        ' 214,748.3648.
        AddParameter("@AdditionalSaleInfoBuyerPercentPurchasePrice", SqlDbType.SmallMoney, 4, SqlFormatNumberValue(AdditionalSaleInfo.AdditionalSaleInfoBuyerPercentPurchasePrice))
        AddParameter("@AdditionalSaleInfoBuyerCommissionAmount", SqlDbType.Money, 8, SqlFormatNumberValue(AdditionalSaleInfo.AdditionalSaleInfoBuyerCommissionAmount))
        AddParameter("@AdditionalSaleInfoPaidBySeller", SqlDbType.Bit, 1, SqlFormatBooleanValue(AdditionalSaleInfo.AdditionalSaleInfoPaidBySeller))
        AddParameter("@AdditionalSaleInfoSellerPercentSalePrice", SqlDbType.SmallMoney, 4, SqlFormatNumberValue(AdditionalSaleInfo.AdditionalSaleInfoSellerPercentSalePrice))
        AddParameter("@AdditionalSaleInfoSellerCommissionAmount", SqlDbType.Money, 8, SqlFormatNumberValue(AdditionalSaleInfo.AdditionalSaleInfoSellerCommissionAmount))
        AddParameter("@AdditionalSaleInfoBidDueDate", SqlDbType.DateTime, 8, SqlFormatDateValue(AdditionalSaleInfo.AdditionalSaleInfoBidDueDate))

        ExecuteStoredProcedure()

        AddAdditionalSaleInfo = True

    End Function

    ''' <summary>
    ''' Mirrors AddAdditionalSaleInfo parameter for parameter, so any column change must be made in
    ''' both methods.
    ''' </summary>
    Private Function UpdateAdditionalSaleInfo(ByVal AdditionalSaleInfo As clsAdditionalSaleInfo) As Boolean

        SQL = "usp_UpdateAdditionalSaleInfo"

        InitializeCommand()

        AddParameter("@AdditionalSaleInfoUC", SqlDbType.Int, 4, SqlFormatNumberValue(AdditionalSaleInfo.AdditionalSaleInfoUC))
        AddParameter("@AdditionalSaleInfoDealUC_FK", SqlDbType.Int, 4, SqlFormatNumberValue(AdditionalSaleInfo.AdditionalSaleInfoDealUC_FK))
        AddParameter("@AdditionalSaleInfoNumDaysOnMarket", SqlDbType.Int, 4, SqlFormatNumberValue(AdditionalSaleInfo.AdditionalSaleInfoNumDaysOnMarket))
        AddParameter("@AdditionalSaleInfoDateOnMarket", SqlDbType.DateTime, 8, SqlFormatDateValue(AdditionalSaleInfo.AdditionalSaleInfoDateOnMarket))
        AddParameter("@AdditionalSaleInfoControlLevelUC_FK", SqlDbType.Int, 4, SqlFormatNumberValue(AdditionalSaleInfo.AdditionalSaleInfoControlLevelUC_FK))
        AddParameter("@AdditionalSaleInfoCommissionAgreementSigned", SqlDbType.Bit, 1, SqlFormatBooleanValue(AdditionalSaleInfo.AdditionalSaleInfoCommissionAgreementSigned))
        AddParameter("@AdditionalSaleInfoPaidByBuyer", SqlDbType.Bit, 1, SqlFormatBooleanValue(AdditionalSaleInfo.AdditionalSaleInfoPaidByBuyer))
        AddParameter("@AdditionalSaleInfoBuyerPercentPurchasePrice", SqlDbType.SmallMoney, 4, SqlFormatNumberValue(AdditionalSaleInfo.AdditionalSaleInfoBuyerPercentPurchasePrice))
        AddParameter("@AdditionalSaleInfoBuyerCommissionAmount", SqlDbType.Money, 8, SqlFormatNumberValue(AdditionalSaleInfo.AdditionalSaleInfoBuyerCommissionAmount))
        AddParameter("@AdditionalSaleInfoPaidBySeller", SqlDbType.Bit, 1, SqlFormatBooleanValue(AdditionalSaleInfo.AdditionalSaleInfoPaidBySeller))
        AddParameter("@AdditionalSaleInfoSellerPercentSalePrice", SqlDbType.SmallMoney, 4, SqlFormatNumberValue(AdditionalSaleInfo.AdditionalSaleInfoSellerPercentSalePrice))
        AddParameter("@AdditionalSaleInfoSellerCommissionAmount", SqlDbType.Money, 8, SqlFormatNumberValue(AdditionalSaleInfo.AdditionalSaleInfoSellerCommissionAmount))
        AddParameter("@AdditionalSaleInfoBidDueDate", SqlDbType.DateTime, 8, SqlFormatDateValue(AdditionalSaleInfo.AdditionalSaleInfoBidDueDate))

        ExecuteStoredProcedure()

        UpdateAdditionalSaleInfo = True

    End Function

    ''' <summary>
    ''' Only the first row is used if the deal has more than one.
    ''' </summary>
    Public Function GetAdditionalSaleInfo(ByVal dealuc As Long) As clsAdditionalSaleInfo
        Dim ds As New DataSet
        Dim dt As DataTable

        SQL = "usp_GetAdditionalSaleInfo"
        InitializeCommand()
        AddParameter("@AdditionalSaleInfoDealUC_FK", SqlDbType.Int, 4, dealuc)

        FillDataSet(ds, "usp_GetAdditionalSaleInfo")

        dt = ds.Tables("usp_GetAdditionalSaleInfo")

        If dt.Rows.Count > 0 Then
            GetAdditionalSaleInfo = New clsAdditionalSaleInfo
            With GetAdditionalSaleInfo
                ' Appending "" turns DBNull into an empty string, and bit columns become the text
                ' "True" or "False" before assignment.
                .AdditionalSaleInfoUC = dt.Rows(0).Item("AdditionalSaleInfoUC") & ""
                .AdditionalSaleInfoDealUC_FK = dt.Rows(0).Item("AdditionalSaleInfoDealUC_FK") & ""
                .AdditionalSaleInfoNumDaysOnMarket = dt.Rows(0).Item("AdditionalSaleInfoNumDaysOnMarket") & ""
                .AdditionalSaleInfoDateOnMarket = dt.Rows(0).Item("AdditionalSaleInfoDateOnMarket") & ""
                .AdditionalSaleInfoControlLevelUC_FK = dt.Rows(0).Item("AdditionalSaleInfoControlLevelUC_FK") & ""
                .AdditionalSaleInfoCommissionAgreementSigned = dt.Rows(0).Item("AdditionalSaleInfoCommissionAgreementSigned") & ""
                .AdditionalSaleInfoPaidByBuyer = dt.Rows(0).Item("AdditionalSaleInfoPaidByBuyer") & ""
                .AdditionalSaleInfoBuyerPercentPurchasePrice = dt.Rows(0).Item("AdditionalSaleInfoBuyerPercentPurchasePrice") & ""
                .AdditionalSaleInfoBuyerCommissionAmount = dt.Rows(0).Item("AdditionalSaleInfoBuyerCommissionAmount") & ""
                .AdditionalSaleInfoPaidBySeller = dt.Rows(0).Item("AdditionalSaleInfoPaidBySeller") & ""
                .AdditionalSaleInfoSellerPercentSalePrice = dt.Rows(0).Item("AdditionalSaleInfoSellerPercentSalePrice") & ""
                .AdditionalSaleInfoSellerCommissionAmount = dt.Rows(0).Item("AdditionalSaleInfoSellerCommissionAmount") & ""
                .AdditionalSaleInfoBidDueDate = dt.Rows(0).Item("AdditionalSaleInfoBidDueDate") & ""
            End With

        Else
            ' Callers must check for Nothing here, unlike GetIncome, which returns an empty object
            ' when no row is found.
            GetAdditionalSaleInfo = Nothing
        End If

    End Function
End Class
