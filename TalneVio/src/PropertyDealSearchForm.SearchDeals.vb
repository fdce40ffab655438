' Builds and runs the search behind the results grid. SearchDeals reads the criteria controls into
' separate SQL pieces: a column list (contactwhereclause), a chain of JOINs (dealwhereclause), and
' three filter groups for fixed conditions, property criteria and transaction criteria. It then
' hands these pieces to SRBLProperty or SRBLDeal, which return the full statement, and fills
' gexResults from it. The selected tab chooses what is listed: properties at index 0, or one
' transaction kind at 1 financing, 2 brokerage and 3 leasing. The searchtype argument chooses
' whether rows lead with the main contact or with the property. The type of the last search is
' kept in lastsearchtype, which the clear button, the tab change handler and the closing handler
' read.
Imports System.text
Imports FenriLio
Imports FenriLio.PublicVariables
Imports FenriLio.Enums
Imports FenriLio.Constants
Imports FenriLio.Message
Imports FenriLio.Functions.DataFormat
Imports ZallaLix.Global.PublicVariables
Imports TalneVio.Global.Reports
Imports TalneVio.Global.Functions
Imports SRBusinessLogic
Imports SRBusinessLogic.Deletes
Imports SRBusinessLogic.BLCommon
Imports SRBusinessLogic.BLCommon.BLCommonFunctions
Imports SRBusinessLogic.General.SystemFunctions
Imports EllaVik.EmailGlobal.EmailFunctions
Imports FenriLio.Functions.SQLFormat

Partial Public Class PropertyDealSearchForm : Inherits SRCustomControls.SRForm

#Region "****************** DECLARATIONS **************************************************************************"

#End Region

#Region "****************** PRIVATE SUBS / FUNCTIONS **************************************************************"

#End Region

#Region "****************** PROTECTED SUBS / FUNCTIONS ************************************************************"

    ''' <summary>
    ''' Every call rebuilds all the pieces from the current control values, so nothing carries over
    ''' from the previous search except the custom search objects and the fields it sets at the end.
    ''' </summary>
    Private Sub SearchDeals(ByVal searchtype As eSearchType)

        ' searchMode follows the tab alone, not searchtype: index 0 is the property list and every
        ' other index is a transaction list.
        If tabDealCriteria.SelectedIndex = 0 Then
            searchMode = eSearchMode.ePropertySearch
        Else
            searchMode = eSearchMode.eDealSearch
        End If

        ' Determine the conjuction operator to use
        Dim ciConjuctionOperator As eConjuctionOperator

        ' Match all joins the single criteria with AND and match any joins them with OR. The
        ' chosen operator only applies inside each group; the groups themselves are always joined
        ' with AND further down.
        If optMatchAllCriteria.Checked = True Then
            ciConjuctionOperator = eConjuctionOperator.AndOP
        ElseIf optMatchAnyCriteria.Checked = True Then
            ciConjuctionOperator = eConjuctionOperator.OrOP
        End If

        Dim strWhereClause As String = ""
        Dim strJoinClause As String = ""
        Dim dealwhereclause As String = ""    ' This will be set to the where/join clauses if only deals were searched for
        Dim contactwhereclause As String = "" ' This will be set to the where/join clauses if only contacts were searched for
        ' Starts with fixed conditions and ends up holding the whole filter passed to the SQL
        ' builder.
        Dim strMiscCriteria As String = ""

        Dim strReturnMessage As String
        Dim eDealType As eDealTypes
        ' Collects the transaction filters for all three deal kinds, despite its name. It starts
        ' as Nothing, which VB string comparison treats as equal to an empty string.
        Dim strFinancingDealWhere As String
        Dim strSelectClause As String
        Dim strTempWhere1 As String
        Dim lngTempLongForComboValue As Long
        Dim strGroupBy As String
        Dim strPropertyWhere As String = ""

        ' Add the criteria to the where clause for the property
        If Trim(txtID.Text) <> "" Then
            ' UC
            strPropertyWhere = AddToW(strPropertyWhere, "P.PropertyUC", Trim(txtID.Text), eDataType.eNumber, eTextMatchType.Exact, ciConjuctionOperator)
        End If
        ' Each text box that is not blank adds one test. The match type differs by field: file as
        ' name, street name and zip use Front, city and state use Back, and the others use Exact.
        If Trim(txtFileAsName.Text) <> "" Then
            ' File as name
            strPropertyWhere = AddToW(strPropertyWhere, "P.PropertyFileAsName", Trim(txtFileAsName.Text), eDataType.eText, eTextMatchType.Front, ciConjuctionOperator)
        End If
        If Trim(txtStreetNumber.Text) <> "" Then
            ' Street number
            strPropertyWhere = AddToW(strPropertyWhere, "P.PropertyStreetNumber", Trim(txtStreetNumber.Text), eDataType.eText, eTextMatchType.Exact, ciConjuctionOperator)
        End If
        If Trim(txtStreetName.Text) <> "" Then
            ' Street name
            strPropertyWhere = AddToW(strPropertyWhere, "P.PropertyStreetName", Trim(txtStreetName.Text), eDataType.eText, eTextMatchType.Front, ciConjuctionOperator)
        End If
        If Trim(txtCity.Text) <> "" Then
            ' City
            strPropertyWhere = AddToW(strPropertyWhere, "P.PropertyCity", Trim(txtCity.Text), eDataType.eText, eTextMatchType.Back, ciConjuctionOperator)
        End If
        If Trim(txtState.Text) <> "" Then
            ' State
            strPropertyWhere = AddToW(strPropertyWhere, "P.PropertyState", Trim(txtState.Text), eDataType.eText, eTextMatchType.Back, ciConjuctionOperator)
        End If
        If Trim(txtZip.Text) <> "" Then
            ' Zip
            strPropertyWhere = AddToW(strPropertyWhere, "P.PropertyZip", Trim(txtZip.Text), eDataType.eText, eTextMatchType.Front, ciConjuctionOperator)
        End If
        If Trim(txtPropertyClassification.Text) <> "" Then
            ' Property Classification
            strPropertyWhere = AddToW(strPropertyWhere, "PC.PropertyClassificationType", Trim(txtPropertyClassification.Text), eDataType.eText, eTextMatchType.Exact, ciConjuctionOperator)
        End If
        ' A combo value that Val reads as 0 adds no filter, so an empty selection leaves the
        ' contact unrestricted.
        lngTempLongForComboValue = Val(GetComboSelectionValue(cmbMainContact))
        If lngTempLongForComboValue <> 0 Then
            ' Main contact guid
            strPropertyWhere = AddToW(strPropertyWhere, "P.PropertyMainContactABookUC_FK", CStr(lngTempLongForComboValue), eDataType.eNumber, eTextMatchType.Exact, ciConjuctionOperator)
        End If
        lngTempLongForComboValue = Val(GetComboSelectionValue(cmbOwner))
        If lngTempLongForComboValue <> 0 Then
            ' Owner guid
            strPropertyWhere = AddToW(strPropertyWhere, "P.PropertyOwningEntityAbookUC_FK", CStr(lngTempLongForComboValue), eDataType.eNumber, eTextMatchType.Exact, ciConjuctionOperator)
        End If

        ' total sq ft from, total sq ft to
        strTempWhere1 = ""
        ' A bound is used only when Val reads it as non-zero, so a blank box or 0 means no limit
        ' on that side. The raw Value goes into the SQL unquoted. The two bounds are joined to
        ' each other with AND whatever the match setting. For example, from 1000 and to 5000
        ' become one group, PropertySqFeet>=1000 AND PropertySqFeet<=5000, which is then added to
        ' the property filter with the user's operator.
        If Val(txtSqFtFrom.Value & "") <> 0 Then
            strTempWhere1 = AddToWhere(strTempWhere1, "P.PropertySqFeet>=" & txtSqFtFrom.Value, eConjuctionOperator.AndOP)
        End If
        If Val(txtSqFtTo.Value & "") <> 0 Then
            strTempWhere1 = AddToWhere(strTempWhere1, "P.PropertySqFeet<=" & txtSqFtTo.Value, eConjuctionOperator.AndOP)
        End If
        If strTempWhere1 <> "" Then
            strPropertyWhere = AddToWhere(strPropertyWhere, strTempWhere1, ciConjuctionOperator)
        End If

        ' total # of units from, total # of units to
        strTempWhere1 = ""
        ' Follows the same pattern as square feet: each non-zero bound is ANDed with the other,
        ' and the pair joins the property filter as one unit.
        If Val(txtTotalUnitsFrom.Value & "") <> 0 Then
            strTempWhere1 = AddToWhere(strTempWhere1, "P.PropertyNumberTotalUnits>=" & txtTotalUnitsFrom.Value, eConjuctionOperator.AndOP)
        End If
        If Val(txtTotalUnitsTo.Value & "") <> 0 Then
            strTempWhere1 = AddToWhere(strTempWhere1, "P.PropertyNumberTotalUnits<=" & txtTotalUnitsTo.Value, eConjuctionOperator.AndOP)
        End If
        If strTempWhere1 <> "" Then
            strPropertyWhere = AddToWhere(strPropertyWhere, strTempWhere1, ciConjuctionOperator)
        End If

        ' residential or commercial
        If optResidential.Checked = True Then
            ' Residential properties only
            strPropertyWhere = AddToW(strPropertyWhere, "PC.PropertyClassTypeUC_FK", CStr(1), eDataType.eNumber, eTextMatchType.Exact, ciConjuctionOperator)
        ElseIf optCommercial.Checked = True Then
            ' Non residential properties only (any property not classified as residential is seen as commercial)
            strPropertyWhere = AddToW(strPropertyWhere, "NOT PC.PropertyClassTypeUC_FK", CStr(1), eDataType.eNumber, eTextMatchType.Exact, ciConjuctionOperator)
        End If

        ' Property date entered from, Property date entered to
        strTempWhere1 = ""
        ' A date bound is used only when IsDate accepts the box text. The text is then placed
        ' between single quotes exactly as typed, and from and to are ANDed together as one group.
        If IsDate(txtPropertyDateEnteredFrom.Text) = True Then
            strTempWhere1 = AddToWhere(strTempWhere1, "P.PropertyDateTimeEntered>='" & txtPropertyDateEnteredFrom.Text & "'", eConjuctionOperator.AndOP)
        End If
        If IsDate(txtPropertyDateEnteredTo.Text) = True Then
            strTempWhere1 = AddToWhere(strTempWhere1, "P.PropertyDateTimeEntered<='" & txtPropertyDateEnteredTo.Text & "'", eConjuctionOperator.AndOP)
        End If
        If strTempWhere1 <> "" Then
            strPropertyWhere = AddToWhere(strPropertyWhere, strTempWhere1, ciConjuctionOperator)
        End If

        ' Add the Main Contact info if we are searching for contacts
        If searchtype = eSearchType.eContacts Then
            ' Contact searches put the contact's columns first, including Hidden_ContactUC, which
            ' the view contact, labels, e-mail and documents buttons read. The MC and MCABL
            ' aliases named here are joined further down.
            contactwhereclause = contactwhereclause & IIf(contactwhereclause = "", "", ", ") & "MC.ABookUniqueCode AS Hidden_ContactUC, MC.ABookFileAs AS [File As], MC.ABookCompanyName AS Company, MC.ABookCorpTitle AS Title, dbo.udf_GetMainPhone(MC.ABookUniqueCode) AS [Main Phone], MCABL.ABookLocationAddress1 AS [Address], MCABL.ABookLocationCity AS [City], MCABL.ABookLocationState AS [State], MCABL.ABookLocationZipCode AS [Zip]"
        End If

        ' Add the property info (id, file as, address, city, state...) specific to each search type (property and deal
        If tabDealCriteria.SelectedIndex = 0 Then
            ' Add the Property info (id, file as, address, city, state...)
            contactwhereclause = contactwhereclause & IIf(contactwhereclause = "", "", ", ") & "P.PropertyUC AS ID, P.PropertyFileAsName AS [Property Name], Coalesce(P.PropertyStreetNumber, '') + ' ' + Coalesce(P.PropertyStreetName, '') AS Address, P.PropertyCity AS City, P.PropertyState AS State, P.PropertyZip AS Zip, P.PropertySqFeet AS [Square Feet], P.PropertyNumberTotalUnits AS [Total Units]"
            ' Tab 0 joins the classification table here, and each transaction tab adds the same PC
            ' join in its own case, because the property filters above can name PC columns. The ID
            ' column added just above is what the view button reads on this tab.
            dealwhereclause = dealwhereclause & IIf(dealwhereclause = "", "", " ") & "LEFT JOIN tblPropertyClassification PC ON P.PropertyClassificationUC_FK=PC.PropertyClassificationUC"

            ' The count label puts the record count in front of this text; a contact search
            ' replaces the text later.
            strReturnMessage = "Property(s) Found"

            ' Check if the option to show property units on the main screen is turned off, if it is, then don't allow properties that have auto entry from property units
            ' to show on the main search results (the users should search for the property units directly to find these units) - the downfall here is that if you have 1 property unit from
            ' that property show up in your main search results (by searching matches all) then no other units from that property will show, only the property information,
            ' you will have to iterate through the properties in order to access the units of that property
            If Not GetBooleanFromString(AdminSettings.PropertySettings.PropertyUnitsVisibleOnMainScreen) Then
                ' This condition stays in strMiscCriteria, which is ANDed with every other group,
                ' so match any cannot bypass it.
                strMiscCriteria = strMiscCriteria & IIf(strMiscCriteria = "", "", " AND ") & "PropertyAutoEntryFromRentRoll = 0"
            End If

            ' The name column passed as strGroupBy follows the list kind: the property name here,
            ' the deal name for transactions, and the contact's file as name for any contact
            ' search, which overrides both.
            strGroupBy = "P.PropertyFileAsName"
        Else
            ' Add DealUC, File #, Prop ID, Deal Name, City, State fields
            contactwhereclause = contactwhereclause & IIf(contactwhereclause = "", "", ", ") & "D.DealUC AS Hidden_DealID, D.FileNumber AS [File #], P.PropertyUC AS [Prop. ID], D.DealName AS [Deal Name], P.PropertyCity AS City, P.PropertyState AS State, P.PropertyZip AS Zip, P.PropertySqFeet AS [Square Feet], P.PropertyNumberTotalUnits AS [Total Units]"

            ' Transaction rows carry Hidden_DealID instead of ID, and the view button reads that
            ' column on every tab except the first.
            strGroupBy = "D.DealName"
        End If

        ' Add the Main Contact Fields if we are searching for properties
        If searchtype = eSearchType.eProperties Then
            ' Property searches still carry Hidden_ContactUC, so with either search type the grid
            ' has that column and the view contact button can test it.
            contactwhereclause = contactwhereclause & IIf(contactwhereclause = "", "", ", ") & "MC.ABookUniqueCode AS Hidden_ContactUC, MC.ABookFileAs AS [Main Contact]"
        ElseIf searchtype = eSearchType.eContacts Then
            strGroupBy = "MC.ABookFileAs"
        End If

        ' Add the property entered date field
        contactwhereclause = contactwhereclause & IIf(contactwhereclause = "", "", ", ") & "P.PropertyDateTimeEntered as [Property Entered]"

        ' Add Brokerage specific fields to the query (contact) or deal specific to the transactions search
        Select Case tabDealCriteria.SelectedIndex
            ' The case values are tab indexes. Each case adds its deal columns and its own status
            ' join S, and sends its ranges and entered dates into strFinancingDealWhere.
            Case 2
                eDealType = eDealTypes.eBrokerageDeal

                ' Add the field clauses
                contactwhereclause = contactwhereclause & IIf(contactwhereclause = "", "", ", ") & "DB.DealBrokerageAskingPrice AS [Asking Price], S.StatusDescription AS Status, DB.DealBrokerageDateTimeEntered as [Transaction Entered]"
                dealwhereclause = dealwhereclause & IIf(dealwhereclause = "", "", " ") & "LEFT JOIN tblPropertyClassification PC ON P.PropertyClassificationUC_FK=PC.PropertyClassificationUC LEFT JOIN tblStatus S ON DB.DealBrokerageStatusUC_FK=S.StatusUC"

                ' Add the where clauses in relation to criteria in this window
                strTempWhere1 = ""
                ' CDbl(Val(...)) treats a blank or zero price as no bound. The raw Value, not the
                ' Val result, is what goes into the SQL.
                If CDbl(Val(txtBrokerageAskingPriceFrom.Value & "")) <> 0 Then
                    strTempWhere1 = AddToWhere(strTempWhere1, "DB.DealBrokerageAskingPrice>=" & txtBrokerageAskingPriceFrom.Value, eConjuctionOperator.AndOP)
                End If
                If CDbl(Val(txtBrokerageAskingPriceTo.Value & "")) <> 0 Then
                    strTempWhere1 = AddToWhere(strTempWhere1, "DB.DealBrokerageAskingPrice<=" & txtBrokerageAskingPriceTo.Value, eConjuctionOperator.AndOP)
                End If
                If strTempWhere1 <> "" Then
                    strFinancingDealWhere = AddToWhere(strFinancingDealWhere, strTempWhere1, ciConjuctionOperator)
                End If

                strTempWhere1 = ""
                ' The shared deal date boxes filter on this deal kind's own entered date column;
                ' the financing and leasing cases do the same with their DF and DL columns.
                If IsDate(txtDealDateEnteredFrom.Text) = True Then
                    strTempWhere1 = AddToWhere(strTempWhere1, "DB.DealBrokerageDateTimeEntered>='" & txtDealDateEnteredFrom.Text & "'", eConjuctionOperator.AndOP)
                End If
                If IsDate(txtDealDateEnteredTo.Text) = True Then
                    strTempWhere1 = AddToWhere(strTempWhere1, "DB.DealBrokerageDateTimeEntered<='" & txtDealDateEnteredTo.Text & "'", eConjuctionOperator.AndOP)
                End If
                If strTempWhere1 <> "" Then
                    strFinancingDealWhere = AddToWhere(strFinancingDealWhere, strTempWhere1, ciConjuctionOperator)
                End If

                strReturnMessage = "Brokerage Deal(s) Found"

            Case 1
                eDealType = eDealTypes.eFinancingDeal

                ' Add the field clauses
                contactwhereclause = contactwhereclause & IIf(contactwhereclause = "", "", ", ") & "DF.DealFinancingLoanAmount AS [Loan Amount], LT.LoanTypeDescription AS [Loan Type], S.StatusDescription AS Status, DF.DealFinancingDateTimeEntered as [Transaction Entered]"
                dealwhereclause = dealwhereclause & IIf(dealwhereclause = "", "", " ") & "LEFT JOIN tblPropertyClassification PC ON P.PropertyClassificationUC_FK=PC.PropertyClassificationUC LEFT JOIN tblStatus S ON DF.DealFinancingStatusUC_FK=S.StatusUC LEFT JOIN tblLoanTypes LT ON DF.DealFinancingLoanTypeUC_FK=LT.LoanTypeUC"

                ' Add the where clauses in relation to criteria in this window
                strTempWhere1 = ""
                If CDbl(Val(txtFinancingLoanAmountFrom.Value & "")) <> 0 Then
                    strTempWhere1 = AddToWhere(strTempWhere1, "DF.DealFinancingLoanAmount>=" & txtFinancingLoanAmountFrom.Value, eConjuctionOperator.AndOP)
                End If
                If CDbl(Val(txtFinancingLoanAmountTo.Value & "")) <> 0 Then
                    strTempWhere1 = AddToWhere(strTempWhere1, "DF.DealFinancingLoanAmount<=" & txtFinancingLoanAmountTo.Value, eConjuctionOperator.AndOP)
                End If
                If strTempWhere1 <> "" Then
                    strFinancingDealWhere = AddToWhere(strFinancingDealWhere, strTempWhere1, ciConjuctionOperator)
                End If

                strTempWhere1 = ""
                If IsDate(txtDealDateEnteredFrom.Text) = True Then
                    strTempWhere1 = AddToWhere(strTempWhere1, "DF.DealFinancingDateTimeEntered>='" & txtDealDateEnteredFrom.Text & "'", eConjuctionOperator.AndOP)
                End If
                If IsDate(txtDealDateEnteredTo.Text) = True Then
                    strTempWhere1 = AddToWhere(strTempWhere1, "DF.DealFinancingDateTimeEntered<='" & txtDealDateEnteredTo.Text & "'", eConjuctionOperator.AndOP)
                End If
                If strTempWhere1 <> "" Then
                    strFinancingDealWhere = AddToWhere(strFinancingDealWhere, strTempWhere1, ciConjuctionOperator)
                End If

                ' Loan type is a single exact test added with the user's operator rather than a
                ' grouped range.
                lngTempLongForComboValue = Val(GetComboSelectionValue(cmbFinancingLoanType))
                If lngTempLongForComboValue <> 0 Then
                    ' Loan Type Uc
                    strFinancingDealWhere = AddToW(strFinancingDealWhere, "DF.DealFinancingLoanTypeUC_FK", CStr(lngTempLongForComboValue), eDataType.eNumber, eTextMatchType.Exact, ciConjuctionOperator)
                End If

                strReturnMessage = "Financing Deal(s) Found"

            Case 3
                eDealType = eDealTypes.eLeasingDeal

                ' Add the field clauses
                contactwhereclause = contactwhereclause & IIf(contactwhereclause = "", "", ", ") & "DL.DealLeasingPriceMonthly AS [Monthly Rent], DL.DealLeasingPricePSF AS [Rent Per Sq Ft], DL.DealLeasingAvailability AS [Available Date], S.StatusDescription AS Status, DL.DealLeasingDateTimeEntered as [Transaction Entered]"
                dealwhereclause = dealwhereclause & IIf(dealwhereclause = "", "", " ") & "LEFT JOIN tblPropertyClassification PC ON P.PropertyClassificationUC_FK=PC.PropertyClassificationUC LEFT JOIN tblStatus S ON DL.DealLeasingStatusUC_FK=S.StatusUC"

                ' Add the where clauses in relation to criteria in this window
                strTempWhere1 = ""
                ' Leasing has three ranges: monthly rent, rent per square foot and available date.
                ' Each range is grouped on its own and joined with the user's operator, so under
                ' match any, meeting one range is enough within the transaction group.
                If CDbl(Val(txtLeasingMonthlyRentFrom.Value & "")) <> 0 Then
                    strTempWhere1 = AddToWhere(strTempWhere1, "DL.DealLeasingPriceMonthly>=" & txtLeasingMonthlyRentFrom.Value, eConjuctionOperator.AndOP)
                End If
                If CDbl(Val(txtLeasingMonthlyRentTo.Value & "")) <> 0 Then
                    strTempWhere1 = AddToWhere(strTempWhere1, "DL.DealLeasingPriceMonthly<=" & txtLeasingMonthlyRentTo.Value, eConjuctionOperator.AndOP)
                End If
                If strTempWhere1 <> "" Then
                    strFinancingDealWhere = AddToWhere(strFinancingDealWhere, strTempWhere1, ciConjuctionOperator)
                End If

                strTempWhere1 = ""
                If CDbl(Val(txtLeasingRentPerSqFtFrom.Value & "")) <> 0 Then
                    strTempWhere1 = AddToWhere(strTempWhere1, "DL.DealLeasingPricePSF>=" & txtLeasingRentPerSqFtFrom.Value, eConjuctionOperator.AndOP)
                End If
                If CDbl(Val(txtLeasingRentPerSqFtTo.Value & "")) <> 0 Then
                    strTempWhere1 = AddToWhere(strTempWhere1, "DL.DealLeasingPricePSF<=" & txtLeasingRentPerSqFtTo.Value, eConjuctionOperator.AndOP)
                End If
                If strTempWhere1 <> "" Then
                    strFinancingDealWhere = AddToWhere(strFinancingDealWhere, strTempWhere1, ciConjuctionOperator)
                End If

                strTempWhere1 = ""
                ' Available date uses its own pair of leasing boxes, separate from the shared deal
                ' entered date boxes checked next.
                If IsDate(txtLeasingAvailableDateFrom.Text) = True Then
                    strTempWhere1 = AddToWhere(strTempWhere1, "DL.DealLeasingAvailability>='" & txtLeasingAvailableDateFrom.Text & "'", eConjuctionOperator.AndOP)
                End If
                If IsDate(txtLeasingAvailableDateTo.Text) = True Then
                    strTempWhere1 = AddToWhere(strTempWhere1, "DL.DealLeasingAvailability<='" & txtLeasingAvailableDateTo.Text & "'", eConjuctionOperator.AndOP)
                End If
                If strTempWhere1 <> "" Then
                    strFinancingDealWhere = AddToWhere(strFinancingDealWhere, strTempWhere1, ciConjuctionOperator)
                End If

                strTempWhere1 = ""
                If IsDate(txtDealDateEnteredFrom.Text) = True Then
                    strTempWhere1 = AddToWhere(strTempWhere1, "DL.DealLeasingDateTimeEntered>='" & txtDealDateEnteredFrom.Text & "'", eConjuctionOperator.AndOP)
                End If
                If IsDate(txtDealDateEnteredTo.Text) = True Then
                    strTempWhere1 = AddToWhere(strTempWhere1, "DL.DealLeasingDateTimeEntered<='" & txtDealDateEnteredTo.Text & "'", eConjuctionOperator.AndOP)
                End If
                If strTempWhere1 <> "" Then
                    strFinancingDealWhere = AddToWhere(strFinancingDealWhere, strTempWhere1, ciConjuctionOperator)
                End If

                strReturnMessage = "Leasing Deal(s) Found"

        End Select

        ' Handles the joins
        If tabDealCriteria.SelectedIndex = 0 Then
            ' The MC join comes after the PC and status joins but before MCABL, because MCABL's ON
            ' clause names MC and a join can only refer to tables joined before it. Property rows
            ' take the property's own main contact.
            dealwhereclause = dealwhereclause & IIf(dealwhereclause = "", "", " ") & "LEFT JOIN tblAddressBook MC ON P.PropertyMainContactABookUC_FK=MC.ABookUniqueCode"
        Else
            ' Transaction rows take the related contact flagged as main. Because the join is LEFT,
            ' a deal without one still appears with null MC columns, unless a contact search drops
            ' it below.
            dealwhereclause = dealwhereclause & IIf(dealwhereclause = "", "", " ") & "LEFT JOIN (SELECT * FROM tblDealRelatedContacts WHERE DealRelatedContactsIsMain=1) MDC ON D.DealUC=MDC.DealRelatedContactsDealUC_FK LEFT JOIN tblAddressBook MC ON MDC.DealRelatedContactsABookUC_FK=MC.ABookUniqueCode"
        End If
        If searchtype = eSearchType.eContacts Then
            ' Only the default location is joined, so the address columns come from that location.
            ' Because the join is LEFT, a contact without a default location still appears with a
            ' null address.
            dealwhereclause = dealwhereclause & " LEFT JOIN (SELECT * FROM tblABookLocation WHERE ABookLocationDefault=1) MCABL ON MC.ABookUniqueCode=MCABL.ABookUniqueCode_FK"
            ' This replaces the tab's message, so contact searches always report contacts.
            strReturnMessage = "Contact(s) Found"

            ' only search for records that have a main contact
            strPropertyWhere = IIf(strPropertyWhere = "", "", "(" & strPropertyWhere & ") AND ") & "NOT MC.ABookUniqueCode IS NULL"
        End If
        ' CustomSearch1 holds property custom field criteria and applies on every tab. Its field
        ' and join parts are appended with a leading separator, which works because the column
        ' list and the join list are never empty at this point: the entered date column and the MC
        ' join have always been added by now.
        If CustomSearch1.FieldClause <> "" Then
            ' Add custom fields to be displayed
            contactwhereclause = contactwhereclause & ", " & CustomSearch1.FieldClause
        End If
        If CustomSearch1.JoinClause <> "" Then
            ' Add custom joins
            dealwhereclause = dealwhereclause & " " & CustomSearch1.JoinClause
        End If
        ' The custom where is ANDed to the bracketed property filter regardless of match any, so
        ' it must always hold. For example, with match any, a city and a zip filled in, and a
        ' custom test, the result is (city test OR zip test) AND custom test.
        If CustomSearch1.WhereClause <> "" Then
            ' Add custom where criteria
            strPropertyWhere = AddToWhere(IIf(strPropertyWhere = "", "", "(" & strPropertyWhere & ")"), CustomSearch1.WhereClause, eConjuctionOperator.AndOP)
        End If

        ' Tab 0 has no status join S and no deal alias, so file number, status and CustomSearch2
        ' apply only on transaction tabs. Text left in those boxes is ignored on the property tab.
        If tabDealCriteria.SelectedIndex > 0 Then
            If Trim(txtFileNum.Text & "") <> "" Then
                ' file #
                strFinancingDealWhere = AddToW(strFinancingDealWhere, "D.FileNumber", Trim(txtFileNum.Text), eDataType.eText, eTextMatchType.Exact, ciConjuctionOperator)
            End If
            If Trim(txtStatus.Text) <> "" Then
                ' Status code OR description
                strTempWhere1 = ""
                ' Status matches exactly on either the code or the description; the two tests are
                ' joined to each other by OR before the pair joins the transaction filter.
                strTempWhere1 = AddToW(strTempWhere1, "S.StatusCode", Trim(txtStatus.Text), eDataType.eText, eTextMatchType.Exact, eConjuctionOperator.OrOP)
                strTempWhere1 = AddToW(strTempWhere1, "S.StatusDescription", Trim(txtStatus.Text), eDataType.eText, eTextMatchType.Exact, eConjuctionOperator.OrOP)
                If strTempWhere1 <> "" Then
                    strFinancingDealWhere = AddToWhere(strFinancingDealWhere, strTempWhere1, ciConjuctionOperator)
                End If
            End If

            ' CustomSearch2 holds transaction custom fields and is added the same way as
            ' CustomSearch1, but into the transaction filter.
            If CustomSearch2.FieldClause <> "" Then
                ' Add custom fields to be displayed
                contactwhereclause = contactwhereclause & ", " & CustomSearch2.FieldClause
            End If
            If CustomSearch2.JoinClause <> "" Then
                ' Add custom joins
                dealwhereclause = dealwhereclause & " " & CustomSearch2.JoinClause
            End If
            If CustomSearch2.WhereClause <> "" Then
                ' Add custom where criteria
                strFinancingDealWhere = AddToWhere(IIf(strFinancingDealWhere = "", "", "(" & strFinancingDealWhere & ")"), CustomSearch2.WhereClause, eConjuctionOperator.AndOP)
            End If
        End If

        ' Add the brackets around the where clauses 
        If strPropertyWhere <> "" Then
            ' Each group is bracketed before the groups are joined, so an OR inside one group
            ' cannot spill into another.
            strPropertyWhere = "(" & strPropertyWhere & ")"
        End If
        If strFinancingDealWhere <> "" Then
            strFinancingDealWhere = "(" & strFinancingDealWhere & ")"
        End If
        If strMiscCriteria <> "" Then
            strMiscCriteria = "(" & strMiscCriteria & ")"
        End If

        ' Add the property criteria to the main query where clause string
        If strPropertyWhere <> "" Then
            ' The groups combine as misc AND property AND transaction. For example, with match any
            ' on the financing tab, a city filled in and a loan amount from 100000, the result is
            ' (city test) AND (loan amount test), so both must hold even though match any is
            ' chosen.
            strMiscCriteria = strMiscCriteria & IIf(strMiscCriteria = "", "", " AND ") & strPropertyWhere
        End If
        ' Add the deal criteria to the main query where clause string
        If strFinancingDealWhere <> "" Then
            strMiscCriteria = strMiscCriteria & IIf(strMiscCriteria = "", "", " AND ") & strFinancingDealWhere
        End If

        ' The columns, joins and filter go to the business layer, which returns the full SELECT.
        ' The deal builder also receives eDealType, which is set only on tabs 1 to 3.
        If tabDealCriteria.SelectedIndex = 0 Then
            strSelectClause = (New SRBLProperty).GetPropertiesForUserSQL(UcsForAllPropsDealsLists, AdminSettings.TeamSettings, MyTeams, "", "", "", strGroupBy, "", contactwhereclause, False, dealwhereclause, strMiscCriteria)
        Else
            strSelectClause = (New SRBLDeal).GetDealsForUserSQL(UcsForAllPropsDealsLists, AdminSettings.TeamSettings, MyTeams, "", "", "", strGroupBy, "", contactwhereclause, False, dealwhereclause, strMiscCriteria, eDealType, False)
        End If

        gexResults.ColumnAutoResize = False

        FillGridExWithSql(gexResults, strSelectClause,
                                                True,
                                                True,
                                                True,
                                                False,
                                                False,
                                                False,
                                                True,
                                                False,
                                                False)

        ' This gives text such as "12 Contact(s) Found". Setting the colour to black then undoes
        ' the blue that removing a row sets, marking the list as a fresh search result.
        lblCount.Text = gexResults.RecordCount & " " & strReturnMessage

        ' set the label color
        lblCount.ForeColor = Color.Black

        ' The caption follows the same tab split that ViewSelectedPropertyOrDeal uses to choose
        ' between opening a property and opening a transaction.
        If tabDealCriteria.SelectedIndex = 0 Then
            cmdViewProperty.Text = "View Property"
        Else
            cmdViewProperty.Text = "View Transaction"
        End If

        ' Set the height of the form depending on the type of search performed
        If searchtype = eSearchType.eContacts Then
            ' Contact searches use the taller form and show the labels, e-mail and documents
            ' buttons, which work on the Hidden_ContactUC column; property searches hide those
            ' buttons again.
            Me.Height = 624
            cmdCreateDocs.Visible = True
            cmdEmail.Visible = True
            cmdPrintLabels.Visible = True
        ElseIf searchtype = eSearchType.eProperties Then
            Me.Height = 600
            cmdCreateDocs.Visible = False
            cmdEmail.Visible = False
            cmdPrintLabels.Visible = False
        End If

        ' Stored only at the end of the search. The clear button and tab changes rerun the search
        ' with this value, and closing saves it to the registry as 1 for contacts.
        lastsearchtype = searchtype

    End Sub
#End Region

End Class
