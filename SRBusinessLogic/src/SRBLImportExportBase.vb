Imports FenriLio.Enums


Partial Public Class SRBLImportExportBase


    ''' <summary>
    ''' Converts one spreadsheet value into a custom attribute entry and appends it to the
    ''' collection. An unknown field name creates a new field definition first. Values that fail
    ''' conversion, or whose field is already in the collection, are not added.
    ''' </summary>
    Public Function FillCustomAttributeValue(ByVal tableuc As eTables, ByVal customattributecol As ZallaLix.clsCustomAttributeCollection, ByVal fieldname As String, ByVal value As String) As Boolean

        Dim cattr As New SRBusinessLogic.SRBLCustomAttributeField
        Dim cattrdata As New ZallaLix.clsCustomAttribute
        Dim field As New ZallaLix.clsCustomAttributeField
        Dim fillerr As Boolean
        Dim i As Integer

        'get the field by name
        field = cattr.GetCustomAttributeFieldByName(fieldname)

        'if the field was not found, then create it
        If Val(field.CustomAttributeFieldUC) = 0 Then
            field.CustomAttributeFieldName = fieldname
            ' New fields get data type "1". The Select Case below then decides how this first
            ' value is converted.
            field.CustomAttributeFieldDataTypeUC_FK = CStr(eCustomFieldDataTypes.eText)
            cattr.SaveCustomAttributeField(field)

        End If

        cattrdata.CustomAttributeFieldUC_FK = field.CustomAttributeFieldUC
        cattrdata.MarkToSave = True

        'check the field type in the field acpc
        'convert value to data type that matches that field type
        Select Case field.CustomAttributeFieldDataTypeUC_FK

            Case eCustomFieldDataTypes.eBoolean

                ' Matching ignores case but not surrounding spaces, so " yes" is rejected.
                Select Case LCase(value)
                    Case "yes", "true", "y", "1"
                        cattrdata.CustomAttributeFieldValue = "True"
                    Case "no", "false", "n", "0"
                        cattrdata.CustomAttributeFieldValue = "False"
                    Case "na", "n/a", "null"
                        cattrdata.CustomAttributeFieldValue = "NA"
                    Case Else
                        fillerr = True
                End Select

            Case eCustomFieldDataTypes.eDate

                If IsDate(value) = True Then
                    ' The text is stored as given, not reformatted. It only has to pass IsDate
                    ' under the current culture.
                    cattrdata.CustomAttributeFieldValue = value
                Else
                    fillerr = True
                End If

            Case eCustomFieldDataTypes.eDecimal, eCustomFieldDataTypes.eCurrency, eCustomFieldDataTypes.eInteger, eCustomFieldDataTypes.ePercent

                If IsNumeric(value) = True Then
                    ' IsNumeric runs on the raw text before the non-numeric characters are
                    ' stripped.
                    cattrdata.CustomAttributeFieldValue = FenriLio.Functions.DataFormat.GetOnlyNumbersAndDecimal(value)
                Else
                    fillerr = True
                End If

            Case Else

                cattrdata.CustomAttributeFieldValue = value

        End Select

        'check to see if file is already part of the collection
        'if it is set fillerr flag
        For i = 0 To customattributecol.Count - 1

            ' Keys are compared with Val, so "5" and "05" count as the same field. The first value
            ' imported for a field wins, and later ones are dropped.
            If Val(customattributecol.Item(i).CustomAttributeFieldUC_FK) = Val(cattrdata.CustomAttributeFieldUC_FK) Then
                fillerr = True
                Exit For
            End If

        Next

        'if fillerr flag is not set, then add to collection
        If fillerr = False Then
            customattributecol.Add(cattrdata)
        End If

        FillCustomAttributeValue = Not fillerr

    End Function

    ''' <summary>
    ''' Routes one column to the main contact, the owning entity contact, contacts 1 to 3, a
    ''' property custom attribute, or a property or financial field. On an unknown column it returns
    ''' False and describes the column in errmsg.
    ''' </summary>
    Public Function FillPropertyField _
        (ByVal prop As ZallaLix.clsProperty, _
        ByVal maincontact As ZallaLix.clsAddressBook, _
        ByVal oecontact As ZallaLix.clsAddressBook, _
        ByVal contactcol As ZallaLix.clsAddressBookCollection, _
        ByVal srfieldname As String, ByVal value As String, _
        ByVal userloginname As String, ByVal quickaddsetting As SRBLExcel.eQuickAddSetting, _
        ByRef errmsg As String) As Boolean


        Dim customattr As String
        Dim prefix() As String
        Dim leftpart As String
        Dim i As Integer
        Dim conIndex As Integer 'set this to -1 for main contact, -2 for owning entity contact, 1-x corresponds to contacts
        Dim dotcount As Integer

        FillPropertyField = True
        ' All later matching uses lowercase names. This is why custom attribute names reach
        ' FillCustomAttributeValue in lowercase.
        srfieldname = LCase(srfieldname)


        'special handling to get a value if the column label contains **
        'now splitting only works on spaces - if the string is split
        'at other points with no preceding blanks, then the last label will have the
        'data appended to the end of the property attribute name
        'this checks for customattr
        'if customattr contains data then set the string + customattr to srfield name
        i = InStr(srfieldname, "**")
        ' The part from "**" onward is cut off before splitting on "-", so hyphens inside a custom
        ' attribute name are not treated as prefix separators. This happens wherever "**" appears,
        ' including the first character. For example, "contact 1 - **shoe-size" keeps "**shoe-size" whole.
        If i > 0 Then
            customattr = Mid(srfieldname, i, Len(srfieldname) - i + 1)
            srfieldname = Mid(srfieldname, 1, i - 1)
        End If

        '***************first thing to do is separate contact fields from 
        'propertyfields - it may have a prefix of the contact number, so check
        'number, main contact or owning entity
        'break apart the string
        prefix = Split(srfieldname, "-")

        'reset customattr if necessary
        If i > 1 Then
            ' The cut-off text is re-attached to the last piece, so the contact branch receives
            ' it. For the example above, prefix becomes {"contact 1 ", " **shoe-size"}.
            prefix(UBound(prefix)) = prefix(UBound(prefix)) & customattr
        End If

        ' Any remaining "-" makes the column a contact column. For that reason no property field
        ' name handled below may contain a hyphen, or it is routed here and rejected.
        If UBound(prefix) - LBound(prefix) > 0 Then

            leftpart = Trim(prefix(LBound(prefix)))
            srfieldname = ""

            For i = LBound(prefix) + 1 To UBound(prefix)
                ' Pieces after the prefix are trimmed and rejoined with " - ". For example, "main
                ' contact-location -city" passes "location - city" to FillContactField.
                srfieldname = srfieldname & IIf(srfieldname = "", "", " - ") & Trim(prefix(i))
            Next

            ' The prefix must match exactly after trimming and lowercasing, so "contact1" or
            ' "contact 4" falls to Case Else.
            Select Case leftpart

                Case "owning entity"

                    conIndex = -2

                Case "main contact"

                    conIndex = -1

                Case "contact 1"

                    conIndex = 1
                    'make sure there are enough contacts in the collection
                    Do While contactcol.Count < 1
                        contactcol.Add(New ZallaLix.clsAddressBookIndividual)
                    Loop

                Case "contact 2"

                    conIndex = 2

                    Do While contactcol.Count < 2
                        contactcol.Add(New ZallaLix.clsAddressBookIndividual)
                    Loop


                Case "contact 3"

                    conIndex = 3

                    Do While contactcol.Count < 3
                        contactcol.Add(New ZallaLix.clsAddressBookIndividual)
                    Loop


                Case Else

                    'invalid fieldname so return false
                    errmsg = srfieldname & "-invalid field name"
                    FillPropertyField = False
                    Exit Function

            End Select
            
            If conIndex = -1 Then    'main contact
                Return FillContactField(maincontact, srfieldname, value, userloginname, quickaddsetting, errmsg)
            ElseIf conIndex = -2 Then     'owning entity contact
                Return FillContactField(oecontact, srfieldname, value, userloginname, quickaddsetting, errmsg)
            Else
                ' Contact numbers are 1-based and the collection is 0-based, so "contact 2" fills
                ' contactcol(1).
                Return FillContactField(contactcol(conIndex - 1), srfieldname, value, userloginname, quickaddsetting, errmsg)
            End If


        Else
            'reset customattr if necessary
            If i > 0 Then
                srfieldname = srfieldname & customattr
            End If
            'not a contact field so do action tasks in else block
        End If


        'if beginning of string is **, meaning field or table not included in
        'spreadsheet for that column, then use the rest of the string as the 
        'custom attribute field name

        If Left(srfieldname, 2) = "**" Then

            'always use the right part because I make the name lower case
            'if I do not use the right then the names don't match
            srfieldname = Right(srfieldname, Len(srfieldname) - 2)

            ' A value the custom field refuses is reported in errmsg and the row goes on, as for the
            ' other fields. Financial entry details are not touched for custom attribute columns.
            If Not FillCustomAttributeValue(eTables.ePropertyTable, prop.CustomAttributeCollection, srfieldname, value) Then errmsg = "value does not fit the custom field"
            Exit Function

        End If


        'if field name is not enclosed in ** it might be
        'in the spreadsheet or it may just be an attribute of the 
        'property field that we have to use that string to match

        prop.PropertyFinancial.PropertyFinancialsWhoEnteredUserLogin_FK = userloginname
        ' This runs for every plain property column, financial or not, so the entered-by login and
        ' the current local time (as text) are refreshed on each call. The last column processed
        ' wins.
        prop.PropertyFinancial.PropertyFinancialsDateTimeEntered = CType(Date.Now(), String)

        Select Case LCase(srfieldname)

            Case "apn"
                prop.APN = value

            Case "block"
                prop.PropertyBlock = value

            Case "borough"
                prop.PropertyBoroughCode_FK = GetUC(eLogicalLookupTables.etblBorough, value, quickaddsetting)
                ' Only eDoNotImport turns a missing list entry into a failure. With any other
                ' setting, an empty key is kept and the field still returns True.
                If prop.PropertyBoroughCode_FK = "" And quickaddsetting = SRBLExcel.eQuickAddSetting.eDoNotImport Then
                    errmsg = "no entry on list - quick add not importable"
                    FillPropertyField = False
                End If
            Case "building code"
                prop.PropertyBuildingCode_FK = GetUC(eLogicalLookupTables.etblBuildingCode, value, quickaddsetting)
                If prop.PropertyBuildingCode_FK = "" And quickaddsetting = SRBLExcel.eQuickAddSetting.eDoNotImport Then
                    errmsg = "no entry on list - quick add not importable"
                    FillPropertyField = False
                End If
            Case "building size"
                prop.PropertyBuildingSize = value
            Case "city"
                prop.PropertyCity = value
            Case "comments"
                prop.PropertyComments = value
            Case "county"
                prop.PropertyCounty = value
            Case "description"
                prop.PropertyDescription = value
            Case "environmental issues"
                prop.PropertyEnviroIssues = value
            Case "file as name"
                prop.PropertyFileAsName = value
            Case "location"
                prop.PropertyLocation = value

            Case "lot"
                prop.PropertyLot = value
            Case "lot size"
                prop.PropertyLotSize = value
            Case "neighborhood"
                prop.PropertyNeighborhoodUC_FK = GetUC(eLogicalLookupTables.etblNeighborhood, value, quickaddsetting)
                If prop.PropertyNeighborhoodUC_FK = "" And quickaddsetting = SRBLExcel.eQuickAddSetting.eDoNotImport Then
                    errmsg = "no entry on list - quick add not importable"
                    FillPropertyField = False
                End If
            Case "number baths"
                prop.PropertyNumberBaths = ConfirmNumeric(value, errmsg, 8, 2)
            Case "number bedrooms"
                prop.PropertyNumberBeds = ConfirmInt(value, errmsg)
            Case "number buildings"
                prop.PropertyNumberBuildings = ConfirmInt(value, errmsg)
            Case "number commercial units"
                prop.PropertyNumberCommercialUnits = ConfirmInt(value, errmsg)
            Case "number floors"
                prop.PropertyNumberFloors = ConfirmInt(value, errmsg)
            Case "number residential units"
                prop.PropertyNumberResidentialUnits = ConfirmInt(value, errmsg)
            Case "number retail units"
                prop.PropertyNumberRetailUnits = ConfirmInt(value, errmsg)
            Case "number rooms"
                prop.PropertyNumberRooms = ConfirmNumeric(value, errmsg, 8, 2)
            Case "number square feet"
                prop.PropertySqFeet = ConfirmInt(value, errmsg)
            Case "number total units"
                prop.PropertyNumberTotalUnits = ConfirmInt(value, errmsg)
            Case "owning entity name"
                prop.PropertyOwningEntityABookUC_FK = value
            Case "property type"
                prop.PropertyClassificationUC_FK = GetUC(eLogicalLookupTables.etblPropertyClassification, value, quickaddsetting)
                If prop.PropertyClassificationUC_FK = "" And quickaddsetting = SRBLExcel.eQuickAddSetting.eDoNotImport Then
                    errmsg = "no entry on list - quick add not importable"
                    FillPropertyField = False
                End If
            Case "room layout"
                prop.PropertyRoomLayout = value
            Case "state"
                prop.PropertyState = value
            Case "street name"
                prop.PropertyStreetName = value
            Case "street number"
                prop.PropertyStreetNumber = value
            Case "unit line"
                prop.PropertyUnitLine = value
            Case "unit number"
                prop.PropertyUnitNumber = value
            Case "zip"
                prop.PropertyZip = value

            Case "total rental income"
                prop.PropertyFinancial.PropertyFinancialsRentalIncome = SRBusinessLogic.[Global].Functions.Misc.GetOnlyNumbersAndDecimal(value)

            Case "total other income"
                prop.PropertyFinancial.PropertyFinancialsOtherIncome = SRBusinessLogic.[Global].Functions.Misc.GetOnlyNumbersAndDecimal(value)

            Case "vacancy percent"
                prop.PropertyFinancial.PropertyFinancialsVacancyPercent = SRBusinessLogic.[Global].Functions.Misc.GetOnlyNumbersAndDecimal(value)

            Case "vacancy dollars"
                prop.PropertyFinancial.PropertyFinancialsVacancyDollars = SRBusinessLogic.[Global].Functions.Misc.GetOnlyNumbersAndDecimal(value)

            Case "effective gross income"
                prop.PropertyFinancial.PropertyFinancialsEffectiveGrossIncome = SRBusinessLogic.[Global].Functions.Misc.GetOnlyNumbersAndDecimal(value)

            Case "management expense percent"
                prop.PropertyFinancial.PropertyFinancialsManagementExpensePercent = SRBusinessLogic.[Global].Functions.Misc.GetOnlyNumbersAndDecimal(value)

            Case "management expense dollars"
                prop.PropertyFinancial.PropertyFinancialsManagementExpenseDollars = SRBusinessLogic.[Global].Functions.Misc.GetOnlyNumbersAndDecimal(value)

            Case "total expenses"
                prop.PropertyFinancial.PropertyFinancialsTotalExpenses = SRBusinessLogic.[Global].Functions.Misc.GetOnlyNumbersAndDecimal(value)

            Case "other expenses"
                prop.PropertyFinancial.PropertyFinancialsOtherExpenses = SRBusinessLogic.[Global].Functions.Misc.GetOnlyNumbersAndDecimal(value)

            Case "noi before rr"
                prop.PropertyFinancial.PropertyFinancialsNOIBeforeRR = SRBusinessLogic.[Global].Functions.Misc.GetOnlyNumbersAndDecimal(value)

            Case "noi after rr"
                prop.PropertyFinancial.PropertyFinancialsNOIAfterRR = SRBusinessLogic.[Global].Functions.Misc.GetOnlyNumbersAndDecimal(value)

            Case "cap rate"
                prop.PropertyFinancial.PropertyFinancialsCapRate = SRBusinessLogic.[Global].Functions.Misc.GetOnlyNumbersAndDecimal(value)

            Case "price/value"
                prop.PropertyFinancial.PropertyFinancialsPurchasePrice = SRBusinessLogic.[Global].Functions.Misc.GetOnlyNumbersAndDecimal(value)

            Case "ltv"
                prop.PropertyFinancial.PropertyFinancialsLTV = SRBusinessLogic.[Global].Functions.Misc.GetOnlyNumbersAndDecimal(value)

                'loan amount
            Case "loan amount"
                prop.PropertyFinancial.PropertyFinancialsLoanAmount = SRBusinessLogic.[Global].Functions.Misc.GetOnlyNumbersAndDecimal(value)

            Case "term (months)"
                prop.PropertyFinancial.PropertyFinancialsTerm = SRBusinessLogic.[Global].Functions.Misc.GetOnlyNumbersAndDecimal(value)

            Case "amortization (months)"
                prop.PropertyFinancial.PropertyFinancialsAmort = SRBusinessLogic.[Global].Functions.Misc.GetOnlyNumbersAndDecimal(value)

            Case "interest rate"
                prop.PropertyFinancial.PropertyFinancialsInterestRate = SRBusinessLogic.[Global].Functions.Misc.GetOnlyNumbersAndDecimal(value)

                'purchase price hurdle costs
            Case "closing cost percent"
                prop.PropertyFinancial.PropertyFinancialsROI_ClosingCostPercent = SRBusinessLogic.[Global].Functions.Misc.GetOnlyNumbersAndDecimal(value)

            Case "closing cost dollars"
                prop.PropertyFinancial.PropertyFinancialsROI_ClosingCostDollars = SRBusinessLogic.[Global].Functions.Misc.GetOnlyNumbersAndDecimal(value)

            Case "purchase price"
                prop.PropertyFinancial.PropertyFinancialsROI_PurchasePrice = SRBusinessLogic.[Global].Functions.Misc.GetOnlyNumbersAndDecimal(value)

                'returns
            Case "roi loan amount"
                prop.PropertyFinancial.PropertyFinancialsROI_LoanAmount = SRBusinessLogic.[Global].Functions.Misc.GetOnlyNumbersAndDecimal(value)

            Case "roi noi after rr"
                prop.PropertyFinancial.PropertyFinancialsROI_NOI = SRBusinessLogic.[Global].Functions.Misc.GetOnlyNumbersAndDecimal(value)

            Case "replacement reserve"
                prop.PropertyFinancial.PropertyFinancialsReserveExpenses = SRBusinessLogic.[Global].Functions.Misc.GetOnlyNumbersAndDecimal(value)

            Case "roi annual p & i"
                If Val(SRBusinessLogic.[Global].Functions.Misc.GetOnlyNumbersAndDecimal(value)) > 0 Then
                    ' The column holds an annual figure, and a monthly one is stored. For example,
                    ' 24000 gives 2000. A zero or blank value leaves the monthly amount unchanged.
                    prop.PropertyFinancial.PropertyFinancialsROI_MonthlyPI = CType(CType(SRBusinessLogic.[Global].Functions.Misc.GetOnlyNumbersAndDecimal(value), Double) / 12, String)
                End If

                'handles addresses
            Case "address"
                'break it into parts
                'find the first space and assume first part is street number
                dotcount = InStr(value, " ")
                If dotcount > 0 Then
                    prop.PropertyStreetNumber = Trim(Mid(value, 1, dotcount))
                    ' Mid starts at the space itself, and Trim removes it.
                    prop.PropertyStreetName = Trim(Mid(value, dotcount, Len(value) - dotcount + 1))
                Else
                    ' Without a space the street number is left as it was.
                    prop.PropertyStreetName = value
                End If

            Case "csz"
                'break it apart
                dotcount = InStr(value, ",")
                If dotcount > 0 Then
                    ' "Springfield, IL 62704" gives city "Springfield" and continues with "IL
                    ' 62704".
                    prop.PropertyCity = Trim(Mid(value, 1, dotcount - 1))
                    value = Trim(Mid(value, dotcount + 1, Len(value) - dotcount + 1))

                    'find last space or number
                    dotcount = InStrRev(value, " ")
                    If dotcount > 0 Then
                        ' Everything before the last space is the state, so "New York 10001"
                        ' yields state "New York" and zip "10001".
                        prop.PropertyState = Trim(Mid(value, 1, dotcount))
                        prop.PropertyZip = Trim(Mid(value, dotcount, Len(value) - dotcount + 1))
                    ElseIf value <> "" Then
                        ' With one word after the comma, a leading digit means zip, otherwise
                        ' state.
                        If IsNumeric(Mid(value, 1, 1)) Then
                            prop.PropertyZip = value
                        Else
                            prop.PropertyState = value
                        End If
                    End If
                ElseIf value <> "" Then
                    ' With no comma, the whole value is the zip if it starts with a digit,
                    ' otherwise the city.
                    If IsNumeric(Mid(value, 1, 1)) Then
                        prop.PropertyZip = value
                    Else
                        prop.PropertyCity = value
                    End If
                End If

            Case "number buildable square feet"
                prop.PropertySqFtBuildable = ConfirmInt(value, errmsg)

            Case "number commercial square feet"
                prop.PropertySqFtCommercial = ConfirmInt(value, errmsg)

            Case "number industrial square feet"
                prop.PropertySqFtIndustrial = ConfirmInt(value, errmsg)

            Case "number residential square feet"
                prop.PropertySqFtResidential = ConfirmInt(value, errmsg)

            Case "number retail square feet"
                prop.PropertySqFtRetail = ConfirmInt(value, errmsg)

            Case "number industrial units"
                prop.PropertyNumberIndustrialUnits = ConfirmInt(value, errmsg)

            Case "number acres"
                prop.PropertyNumAcres = value

            Case Else
                errmsg = srfieldname & "-invalid field name"
                FillPropertyField = False
                
        End Select


    End Function

    ''' <summary>
    ''' Maps one column onto an address book location. It uses the same lookup and quick-add rule as
    ''' the property lookups.
    ''' </summary>
    Private Function FillLocationField(ByVal loc As ZallaLix.clsAddressBookLocation, ByVal srfieldname As String, ByVal value As String, _
        ByVal userloginname As String, ByVal quickaddsetting As SRBLExcel.eQuickAddSetting, _
        ByRef errmsg As String) As Boolean

        FillLocationField = True

        srfieldname = LCase(srfieldname)

        Select Case srfieldname

            Case "address 1"
                loc.Address1 = value
            Case "address 2"
                loc.Address2 = value
            Case "city"
                loc.City = value
            Case "state"
                loc.State = value
            Case "zip"
                loc.ZipCode = value
            Case "location type"
                loc.LocationTypeUC_FK = GetUC(eLogicalLookupTables.etblABookLocationType, value, quickaddsetting)
                If loc.LocationTypeUC_FK = "" And quickaddsetting = SRBLExcel.eQuickAddSetting.eDoNotImport Then
                    errmsg = "no entry on list - quick add not importable"
                    FillLocationField = False
                End If

            Case Else

                'invalid fieldname so return false
                errmsg = srfieldname & "-invalid field name"
                FillLocationField = False

        End Select

    End Function


End Class
