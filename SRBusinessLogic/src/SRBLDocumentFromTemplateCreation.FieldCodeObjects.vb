' Builds one entry, or a short chain of entries, in a shared qualifier/object match collection
' from a single field code. The code is split on hyphens: the last segment is the field name, the
' segment before it picks the kind of object, and the segments before that name the parent. A
' missing parent is built first by a recursive call. Depending on the qualifier, the object comes
' from the current user, the company record, an email-recipient contact, a record the user picks
' through ChooseUC, a related record of the parent, or a new empty object, and MsgBox prompts let
' the user go on with an empty object when nothing exists. A qualifier already in the collection
' is reused untouched; the result turns False only on a cancelled choice, a declined prompt or a
' parent that could not be built.
Imports System.Collections.Generic
Imports ZallaLix
Imports System.IO
Imports System.Data.SqlClient
Imports SRBusinessLogic.Global.Functions.Misc
Imports FenriLio.Enums
Imports System.Data

Partial Public Class SRBLDocumentFromTemplateCreation

#Region "GetObjects For FieldCodes Functions:"

    ''' <summary>
    ''' If user elects to choose an object, this function is called to
    ''' return a defined portion of matchcol, by adding a new object or retrieving an existing object
    ''' in matchcol.
    ''' </summary>
    ''' <param name="matchcol">Current list of qualifier/object matches -- does not have to be
    ''' filled with prior values.</param>
    ''' <param name="srfieldname">Fully-qualified name of object</param>
    ''' <returns>Boolean indicating success</returns>
    Private Function FillMatchCollection(ByVal matchcol As SRBLImportExportBase.clsQualifierMatchCollection, ByVal srfieldname As String, Optional ByVal emailrecipientcontactuc As Long = 0) As Boolean
        'Here, we are filling in a portion of the entire matchcollection. The qualifier for the top-level object may or
        '    may not be in matchcol. Its objects are in matchcol. If they are in matchcol, then
        '    their corresponding matchits are in matchcol and we return the matchit. If they aren't in matchcol, then we
        '    create the object, create the matchit, add the matchit to matchcol and return the matchit. 
        Dim i As Integer
        ' objectname and findstring are the last segment and the segment just above lastqualifier.
        ' The three qualifiers are all cut from the same split array; see the worked example at
        ' the split below.
        Dim objectname As String
        ' Key of the object this call resolves: every segment except the final field name, as
        ' passed to ContractArr. It becomes the qualifier stored on the new match, and it is what
        ' is looked up to decide whether any work is needed.
        Dim topqualifier As String
        ' Qualifier of the parent object: every segment except the last two. It is empty for codes
        ' of fewer than three segments, and that empty value is what stops the recursion.
        Dim secondqualifier As String
        ' The second-to-last segment on its own. It chooses the branch that builds the object, for
        ' example 'current user', 'financing deal 1', 'selected quote' or 'home address'.
        Dim lastqualifier As String
        Dim findstring As String
        ' Holds intermediate codes: the chosen deal's code, the parent's record code, or the comma
        ' list of related contact codes.
        Dim resultstring As String
        Dim sqlstring As String
        ' Holds the value returned by ChooseUC, or an address-book code read from the parent
        ' object.
        Dim tempstring As String
        ' Match found for the parent qualifier. Most branches read thismatch.obj and do nothing
        ' unless it has the type they expect.
        Dim thismatch As SRBLImportExportBase.clsQualifierMatch
        ' Match being built for topqualifier. In the financing, brokerage and leasing deal
        ' branches it is replaced after being added, so a second match for the deal can be added
        ' too.
        Dim newmatch As SRBLImportExportBase.clsQualifierMatch
        Dim strarr() As String
        ' Entry-type codes of the parent contact, split on spaces.
        Dim strarr2() As String
        Dim deal As SRBLDeal
        Dim financingdeal As SRBLDeal
        Dim brokeragedeal As SRBLDeal
        Dim leasingdeal As SRBLDeal
        ' Rows fetched in the three 'selected' branches to count the candidates before choosing
        ' which prompt to show.
        Dim rs As DataTable
        ' Starts True and is set False only on an empty ChooseUC result, a declined prompt or a
        ' parent that could not be built. Every other path returns True, including qualifiers that
        ' match no branch.
        Dim status As Boolean = True

        'trim brackets, uppercase to lowercase, replace delimiter char
        srfieldname = ie.TrimFieldCodeDelimiters(srfieldname)
        ' All qualifier tests below compare against lower-case literals with = and Like, so the
        ' field code is lowercased first.
        srfieldname = LCase(srfieldname)
        ' Character code 150 is replaced by a hyphen, so it also acts as a segment separator in
        ' the Split that follows.
        srfieldname = Replace(srfieldname, Chr(150), "-")

        'split into component array
        strarr = Split(srfieldname, "-")
        ' A code with two or more segments has qualifiers. For 'property-main contact-phone',
        ' strarr is {'property','main contact','phone'} and UBound is 2. topqualifier is taken
        ' from elements 0 to 1, lastqualifier from element 1 alone ('main contact'), and below,
        ' secondqualifier from element 0 ('property').
        If UBound(strarr) - LBound(strarr) > 0 Then
            topqualifier = Trim(ContractArr(strarr, LBound(strarr), UBound(strarr) - 1))
            lastqualifier = Trim(ContractArr(strarr, UBound(strarr) - 1, UBound(strarr) - 1))
            ' When both pieces are blank there is nothing to resolve, for example a code made only
            ' of hyphens. This is reported as success.
            If topqualifier = "" And lastqualifier = "" Then Return status
        End If
        ' Only codes with three or more segments have a parent. With exactly two, the object is
        ' built without a parent lookup.
        If UBound(strarr) - LBound(strarr) > 1 Then
            secondqualifier = Trim(ContractArr(strarr, LBound(strarr), UBound(strarr) - 2))
            ' The single segment just above lastqualifier. In the three-segment example it is
            ' 'property'.
            findstring = Trim(ContractArr(strarr, UBound(strarr) - 2, UBound(strarr) - 2))
        Else
            ' With two segments, as in 'company-name' or the recursive call's 'deal-', which
            ' splits into {'deal',''}, there is no parent. The recursive lookup below is therefore
            ' skipped.
            secondqualifier = ""
            findstring = ""
        End If
        ' The final segment is the field name. In the recursive call it is the empty string left
        ' by the trailing hyphen.
        objectname = Trim(strarr(UBound(strarr)))

        'does the object of the parent exist in matchcol?
        If matchcol.GetQualifierMatch(topqualifier) Is Nothing Then
            'if it doesn't, we need to add it. We also need to move the current object to the object.
            newmatch = New SRBLImportExportBase.clsQualifierMatch
            ' The whole resolution runs only when topqualifier is absent. A later field code with
            ' the same qualifiers therefore reuses the object chosen earlier, and the user is not
            ' prompted a second time.
            newmatch.qualifier = topqualifier

            'is the object of the parent in matchcol?
            thismatch = matchcol.GetQualifierMatch(secondqualifier)
            ' The parent is resolved on demand. The recursive call receives secondqualifier plus a
            ' trailing hyphen. In that call the parent's own segments act as the qualifiers and
            ' the empty final segment as the field name. For a parent 'property-financing deal 1'
            ' the call gets 'property-financing deal 1-', which in turn resolves 'property' first.
            If thismatch Is Nothing And secondqualifier <> "" Then
                'guess not -- do the object first
                Call FillMatchCollection(matchcol, secondqualifier & "-", emailrecipientcontactuc)
                ' The Boolean returned by the recursive call is not used. Success is judged by
                ' whether the parent's qualifier is now in matchcol, so a parent whose branch
                ' added nothing also ends up here as a failure.
                thismatch = matchcol.GetQualifierMatch(secondqualifier)
                If thismatch Is Nothing Then
                    ' Without a parent object, the branches below have nothing to read from, so
                    ' the whole field code fails.
                    status = False
                    Return status
                End If
            End If

            'we need to return the object referred to by this qualifier
            If lastqualifier = "current user" Then

                ' The current user's contact. The login name held by this class is mapped to a
                ' user record, and that record's address-book code is loaded as a contact.
                newmatch.table = eTables.eContactTable
                newmatch.obj = New SRBLAddressBook().GetContactInfo((New SRBLUserSecurity()).GetUserClass(userloginname).ABookUniqueCode_FK)
                matchcol.Add(newmatch)

            ElseIf lastqualifier = "company" Then
                ' Company information is loaded with no key and needs no parent.
                newmatch.table = eTables.eCompanyInfoTable
                newmatch.obj = (New SRBLCompanyInfo).GetCompanyInfo()
                matchcol.Add(newmatch)

            ElseIf lastqualifier = "email recipient" Then
                ' Uses the optional emailrecipientcontactuc argument, converted with CInt. When
                ' the caller omits it, 0 is passed to GetContactInfo.
                newmatch.table = eTables.eContactTable
                newmatch.obj = New SRBLAddressBook().GetContactInfo(CInt(emailrecipientcontactuc))
                matchcol.Add(newmatch)

            ElseIf lastqualifier Like "deal*" Then
                'we need to choose a deal from the list on the property. Regardless, qualifier for entire
                '    set must be property.
                If TypeOf thismatch.obj Is clsProperty Then
                    ' The financing table is set before the deal's type is known. When a deal is
                    ' chosen, the type-specific record is added through
                    ' AddBaseObjectToMatchCollection, and newmatch itself is stored only in the
                    ' 'no deals' case.
                    newmatch.table = eTables.eDealFinancingTable
                    deal = New SRBLDeal
                    ' Lists deals of every type, restricted by the PropertyUC_FK condition to
                    ' deals on the parent property. The list shows name and file-number columns.
                    sqlstring = deal.GetDealsForUserSQL(FenriLio.PublicVariables.UcsForAllPropsDealsLists, _
                                ZallaLix.Global.PublicVariables.AdminSettings.TeamSettings, FenriLio.PublicVariables.MyTeams, _
                                "Hidden_UC", "Name", "", "D.DealName", "D.DealName", "D.FileNumber AS [File Number]", False, "", "PropertyUC_FK = " & CType(thismatch.obj, clsProperty).PropertyUC, _
                                eDealTypes.eAllDeals, False)
                    ' Every ChooseUC call in this function has its result handled the same way. An
                    ' empty string fails the field code. A value that converts to 0 offers to
                    ' continue with an empty object. Any other value is used as the code of the
                    ' record to load.
                    tempstring = Me.ChooseUC(sqlstring, "Choose Deal (Qualifier: " & StrConv(topqualifier, VbStrConv.ProperCase) & ")")
                    If tempstring = "" Then
                        status = False
                    ElseIf CDbl(tempstring) = 0 Then
                        ' The prompt offers Yes, No and Cancel. Only Yes continues; No and Cancel
                        ' both fail the field code. The same pattern is used in every prompt
                        ' below.
                        If MsgBox("No deals -- would  you like to create the document anyway?", _
                                    MsgBoxStyle.Question _
                                    Or MsgBoxStyle.YesNoCancel, "Create?") = MsgBoxResult.Yes Then
                            ' A new, empty clsDeal is stored under topqualifier, so later lookups
                            ' for this qualifier find an object instead of resolving again.
                            newmatch.obj = New clsDeal
                            matchcol.Add(newmatch)
                        Else
                            status = False
                        End If
                    Else
                        ' The chosen deal is loaded, and its DealUC is read back to find the
                        ' type-specific record.
                        newmatch.obj = New SRBLDeal().GetDeal(CLng(tempstring))
                        resultstring = CType(newmatch.obj, clsDeal).DealUC
                        ' DealType_FK is compared with each deal-type enum value converted to a
                        ' string. A deal of any other type matches no case and adds nothing to
                        ' matchcol.
                        Select Case CType(newmatch.obj, clsDeal).DealType_FK
                            Case CStr(eDealTypes.eFinancingDeal)
                                ' Finds the financing record whose DealFinancingDealUC_FK is the
                                ' deal's code. The qualifier passed on is lastqualifier with
                                ' 'deal' removed, so 'deal 1' becomes ' 1'.
                                resultstring = GetDataFromSql("SELECT DealFinancingUC FROM tblDealFinancing WHERE DealFinancingDealUC_FK=" & resultstring)
                                Call AddBaseObjectToMatchCollection(matchcol, eTables.eDealFinancingTable, CLng(resultstring), Replace(lastqualifier, "deal", ""))
                            Case CStr(eDealTypes.eBrokerageDeal)
                                ' Same lookup against the brokerage table, keyed on
                                ' DealBrokerageDealUC_FK.
                                resultstring = GetDataFromSql("SELECT DealBrokerageUC FROM tblDealBrokerage WHERE DealBrokerageDealUC_FK=" & resultstring)
                                Call AddBaseObjectToMatchCollection(matchcol, eTables.eDealBrokerageTable, CLng(resultstring), Replace(lastqualifier, "deal", ""))
                            Case CStr(eDealTypes.eLeasingDeal)
                                ' Same lookup against the leasing table, keyed on
                                ' DealLeasingDealUC_FK.
                                resultstring = GetDataFromSql("SELECT DealLeasingUC FROM tblDealLeasing WHERE DealLeasingDealUC_FK=" & resultstring)
                                Call AddBaseObjectToMatchCollection(matchcol, eTables.eDealLeasingTable, CLng(resultstring), Replace(lastqualifier, "deal", ""))
                        End Select

                    End If

                End If
            ElseIf lastqualifier Like "financing deal*" Then
                'we need to choose a financing deal from the list on the property. 
                '    Qualifiers for entire set must be property and financing deal. Delete financing
                '    from context qualifier for the property level match.
                If TypeOf thismatch.obj Is clsProperty Then
                    ' Unlike the all-deals list, each row here carries the deal code and also
                    ' DealFinancingUC under the Hidden_UC alias. It adds loan amount, loan type,
                    ' status, archived flag and entry date, and only financing deals on the parent
                    ' property are listed.
                    newmatch.table = eTables.eDealFinancingTable
                    financingdeal = New SRBLDeal
                    sqlstring = financingdeal.GetDealsForUserSQL(FenriLio.PublicVariables.UcsForAllPropsDealsLists, _
                                ZallaLix.Global.PublicVariables.AdminSettings.TeamSettings, FenriLio.PublicVariables.MyTeams, _
                                "Hidden_DealUC", "Name", "", "D.DealName", "D.DealName", _
                                "DealFinancingUC AS Hidden_UC, D.FileNumber AS [File Number], DealFinancingLoanAmount AS [Loan Amount], LT.LoanTypeDescription AS [Loan Type], S.StatusDescription AS [Status], DealFinancingArchived AS [Archived], DealFinancingDateTimeEntered AS [Date Entered]", _
                                False, _
                                "LEFT JOIN tblLoanTypes LT ON DF.DealFinancingLoanTypeUC_FK=LT.LoanTypeUC " _
                                & "LEFT JOIN tblStatus S ON DealFinancingStatusUC_FK=S.StatusUC", _
                                "DealFinancingPropertyUC_FK=" & CType(thismatch.obj, clsProperty).PropertyUC, _
                                eDealTypes.eFinancingDeal, False)

                    ' The value returned here is passed to GetDealFinancing, so it is treated as a
                    ' financing record code, not a deal code.
                    tempstring = Me.ChooseUC(sqlstring, "Choose Financing Deal (Qualifier: " & StrConv(topqualifier, VbStrConv.ProperCase) & ")")
                    If tempstring = "" Then
                        status = False
                    ElseIf CDbl(tempstring) = 0 Then
                        If MsgBox("No financing deals -- would  you like to create the document anyway?", _
                                    MsgBoxStyle.Question _
                                    Or MsgBoxStyle.YesNoCancel, "Create?") = MsgBoxResult.Yes Then
                            newmatch.obj = New clsDealFinancing
                            matchcol.Add(newmatch)
                        Else
                            status = False
                        End If
                    Else
                        ' One choice produces two matches. The financing record is stored under
                        ' topqualifier, and then its deal is stored under a second qualifier.
                        newmatch.obj = New SRBLDealFinancing().GetDealFinancing(CLng(tempstring))
                        matchcol.Add(newmatch)
                        resultstring = CType(newmatch.obj, clsDealFinancing).DealUC
                        'also reset the property level data
                        newmatch = New SRBLImportExportBase.clsQualifierMatch
                        newmatch.table = eTables.ePropertyTable
                        ' Every occurrence of 'financing' is removed and the ends are trimmed, so
                        ' a topqualifier of 'financing deal 1' gives 'deal 1'. Field codes that
                        ' say 'deal 1' can then read the same deal.
                        newmatch.qualifier = Trim(Replace(topqualifier, "financing", ""))
                        ' The table is marked as the property table, but the object stored is the
                        ' deal loaded from the financing record's DealUC.
                        newmatch.obj = New SRBLDeal().GetDeal(CLng(resultstring))
                        matchcol.Add(newmatch)
                    End If

                End If
            ElseIf lastqualifier Like "brokerage deal*" Then
                'we need to choose a brokerage deal from the list on the property. 
                '    Qualifiers for entire set must be property and brokerage deal. Delete brokerage
                '    from context qualifier for the property level match.
                If TypeOf thismatch.obj Is clsProperty Then
                    ' Same flow as the financing branch. The list shows asking price, status,
                    ' archived flag and entry date for brokerage deals on the parent property.
                    newmatch.table = eTables.eDealBrokerageTable
                    brokeragedeal = New SRBLDeal
                    sqlstring = brokeragedeal.GetDealsForUserSQL(FenriLio.PublicVariables.UcsForAllPropsDealsLists, _
                                ZallaLix.Global.PublicVariables.AdminSettings.TeamSettings, FenriLio.PublicVariables.MyTeams, _
                                "Hidden_DealUC", "Name", "", "D.DealName", "D.DealName", _
                                "DealBrokerageUC AS Hidden_UC, D.FileNumber AS [File Number], DealBrokerageAskingPrice AS [Asking Price], S.StatusDescription AS [Status], DealBrokerageArchived AS [Archived], DealBrokerageDateTimeEntered AS [Date Entered]", _
                                False, _
                                "LEFT JOIN tblStatus S ON DB.DealBrokerageStatusUC_FK=S.StatusUC", _
                                "DealBrokeragePropertyUC_FK = " & CType(thismatch.obj, clsProperty).PropertyUC, _
                                eDealTypes.eBrokerageDeal, False)
                    tempstring = Me.ChooseUC(sqlstring, "Choose Brokerage Deal (Qualifier: " & StrConv(topqualifier, VbStrConv.ProperCase) & ")")
                    If tempstring = "" Then
                        status = False
                    ElseIf CDbl(tempstring) = 0 Then
                        If MsgBox("No brokerage deals -- would  you like to create the document anyway?", _
                                    MsgBoxStyle.Question _
                                    Or MsgBoxStyle.YesNoCancel, "Create?") = MsgBoxResult.Yes Then
                            newmatch.obj = New clsDealBrokerage
                            matchcol.Add(newmatch)
                        Else
                            status = False
                        End If
                    Else
                        ' The brokerage record is stored first, and its DealUC is then used to
                        ' load the deal for the second match.
                        newmatch.obj = New SRBLDealBrokerage().GetDealBrokerage(CLng(tempstring))
                        matchcol.Add(newmatch)
                        resultstring = CType(newmatch.obj, clsDealBrokerage).DealUC
                        'also reset the property level data
                        newmatch = New SRBLImportExportBase.clsQualifierMatch
                        newmatch.table = eTables.ePropertyTable
                        ' 'brokerage' is stripped the same way, so the deal-level match sits under
                        ' the qualifier without that word.
                        newmatch.qualifier = Trim(Replace(topqualifier, "brokerage", ""))
                        newmatch.obj = New SRBLDeal().GetDeal(CLng(resultstring))
                        matchcol.Add(newmatch)
                    End If

                End If
            ElseIf lastqualifier Like "leasing deal*" Then
                'we need to choose a leasing deal from the list on the property. 
                '    Qualifiers for entire set must be property and leasing deal. Delete leasing
                '    from context qualifier for the property level match.
                If TypeOf thismatch.obj Is clsProperty Then
                    ' Same flow again for leasing deals. The list shows unit number, price per
                    ' square foot, monthly and annual rent, square footage, status, archived flag
                    ' and entry date.
                    newmatch.table = eTables.eDealLeasingTable
                    leasingdeal = New SRBLDeal
                    sqlstring = leasingdeal.GetDealsForUserSQL(FenriLio.PublicVariables.UcsForAllPropsDealsLists, _
                                ZallaLix.Global.PublicVariables.AdminSettings.TeamSettings, FenriLio.PublicVariables.MyTeams, _
                                "Hidden_DealUC", "Name", "", "D.DealName", "D.DealName", _
                                "DealLeasingUC AS Hidden_UC, D.FileNumber AS [File Number], DealLeasingUnitNumber AS [Unit No], DealLeasingPricePSF AS [Price Per Sq Ft], DealLeasingPriceMonthly AS [Monthly Rent], DealLeasingPriceAnnual AS [Annual Rent], DealLeasingSQFeet AS [Sq Ft], S.StatusDescription AS [Status], DealLeasingArchived AS [Archived], DealLeasingDateTimeEntered AS [Date Entered]", _
                                False, _
                                "LEFT JOIN tblStatus S ON DL.DealLeasingStatusUC_FK=S.StatusUC", _
                                "DealLeasingPropertyUC_FK=" & CType(thismatch.obj, clsProperty).PropertyUC, _
                                eDealTypes.eLeasingDeal, False)
                    tempstring = Me.ChooseUC(sqlstring, "Choose Leasing Deal (Qualifier: " & StrConv(topqualifier, VbStrConv.ProperCase) & ")")
                    If tempstring = "" Then
                        status = False
                    ElseIf CDbl(tempstring) = 0 Then
                        If MsgBox("No Leasing deals -- would  you like to create the document anyway?", _
                                    MsgBoxStyle.Question _
                                    Or MsgBoxStyle.YesNoCancel, "Create?") = MsgBoxResult.Yes Then
                            newmatch.obj = New clsDealLeasing
                            matchcol.Add(newmatch)
                        Else
                            status = False
                        End If
                    Else
                        ' The leasing record is stored, then its deal under the qualifier with
                        ' 'leasing' removed.
                        newmatch.obj = New SRBLDealLeasing().GetDealLeasing(CLng(tempstring))
                        matchcol.Add(newmatch)
                        resultstring = CType(newmatch.obj, clsDealLeasing).DealUC
                        'also reset the property level data
                        newmatch = New SRBLImportExportBase.clsQualifierMatch
                        newmatch.table = eTables.ePropertyTable
                        newmatch.qualifier = Trim(Replace(topqualifier, "leasing", ""))
                        newmatch.obj = New SRBLDeal().GetDeal(CLng(resultstring))
                        matchcol.Add(newmatch)
                    End If

                End If
            ElseIf lastqualifier Like "quote*" Then
                'we need to choose a bank deal quote from the list of bank deal quotes on the deal
                '    Qualifier must be a deal
                If TypeOf thismatch.obj Is clsDealFinancing Then
                    ' Quotes belong to a financing deal, so the parent must be a clsDealFinancing.
                    ' For any other parent type nothing is added and the result stays True.
                    newmatch.table = eTables.eQuoteTable
                    ' The parent's code is read as text. Val turns an empty or non-numeric value
                    ' into 0, which takes the no-query path.
                    resultstring = CType(thismatch.obj, clsDealFinancing).DealFinancingUC
                    If Val(resultstring) = 0 Then 'so no quote on original deal
                        newmatch.obj = New clsDealFinancingQuote
                        matchcol.Add(newmatch)
                    Else
                        ' Lists only quotes whose DealFinancingQuoteDealFinancingUC_FK is the
                        ' parent's code. The address book is joined three times to show the
                        ' broker, bank and banker names.
                        sqlstring = "SELECT Q.DealFinancingQuoteUC AS Hidden_UC, A1.ABookFileAs AS Broker, " & _
                                "A2.ABookFileAs AS [Bank Name], " & _
                                "A3.ABookFileAs AS Banker,  " & _
                                "Q.DealFinancingQuoteAmountRequested AS [Amount Requested], Q.DealFinancingQuoteDateRequested AS [Date Requested],  " & _
                                "Q.DealFinancingQuoteReceivedQuote AS [Quote Received], Q.DealFinancingQuoteDateReceived AS [Date Received],  " & _
                                "Q.DealFinancingQuoteInterestRate AS Rate, Q.DealFinancingQuoteTerm AS Term, Q.DealFinancingQuoteAmort AS Amort,  " & _
                                "Q.DealFinancingQuotePPP AS [Prepayment Penalty] " & _
                                "FROM dbo.tblDealFinancingQuote Q " & _
                                "LEFT OUTER JOIN dbo.tblAddressBook A1 ON Q.DealFinancingQuoteBrokerUC_FK = A1.ABookUniqueCode " & _
                                "LEFT OUTER JOIN dbo.tblAddressBook A2 ON Q.DealFinancingQuoteBankUC_FK = A2.ABookUniqueCode " & _
                                "LEFT OUTER JOIN dbo.tblAddressBook A3 ON Q.DealFinancingQuoteBankerUC_FK = A3.ABookUniqueCode " & _
                                "WHERE DealFinancingQuoteDealFinancingUC_FK=" & resultstring
                        tempstring = Me.ChooseUC(sqlstring, "Choose Quote (Qualifier: " & StrConv(topqualifier, VbStrConv.ProperCase) & ")")
                        If tempstring = "" Then
                            status = False
                        ElseIf CDbl(tempstring) = 0 Then
                            If MsgBox("No quotes on deal -- would  you like to create the document anyway?", _
                                        MsgBoxStyle.Question _
                                        Or MsgBoxStyle.YesNoCancel, "Create?") = MsgBoxResult.Yes Then
                                newmatch.obj = New clsDealFinancingQuote
                                matchcol.Add(newmatch)
                            Else
                                status = False
                            End If
                        Else
                            ' The chosen quote is loaded afresh by its code, not taken from the
                            ' parent's quote collection.
                            newmatch.obj = New SRBLDealFinancingQuote().GetDealFinancingQuote(CLng(tempstring))
                            matchcol.Add(newmatch)
                        End If
                    End If
                End If
            ElseIf lastqualifier = "bidder" Then
                ' 'bidder' is tested before the 'bid*' pattern below, which would also match it.
                ' The contact comes from the parent bid's bidder code.
                If TypeOf thismatch.obj Is clsDealBrokerageBid Then
                    tempstring = CType(thismatch.obj, clsDealBrokerageBid).DealBrokerageBidBidderUC_FK
                    newmatch.obj = GetTheContactOrBlankObject(tempstring)
                    newmatch.table = eTables.eContactTable
                    matchcol.Add(newmatch)
                End If
            ElseIf lastqualifier Like "bid*" Then
                'we need to choose a bid from the list of bids on the deal
                '    Qualifier must be a deal
                If TypeOf thismatch.obj Is clsDealBrokerage Then
                    ' Bids belong to a brokerage deal, so the parent must be a clsDealBrokerage.
                    ' They are stored against the bid table.
                    newmatch.table = eTables.eBidTable
                    resultstring = CType(thismatch.obj, clsDealBrokerage).DealBrokerageUC
                    If Val(resultstring) = 0 Then 'so no bid on original deal
                        newmatch.obj = New clsDealBrokerageBid
                        matchcol.Add(newmatch)
                    Else
                        ' Lists only bids on the parent brokerage deal, joining the address book
                        ' for the broker and bidder names.
                        sqlstring = "SELECT B.DealBrokerageBidUC AS Hidden_UC, A1.ABookFileAs AS Broker, " & _
                                "A2.ABookFileAs AS Bidder, B.DealBrokerageBidPrice AS [Amount Bid],  " & _
                                "B.DealBrokerageBidDate AS [Date Bid], B.DealBrokerageBidSellerLastPrice AS [Seller Last Price],  " & _
                                "B.DealBrokerageBidSellerLastPriceDate AS [Seller Last Price Date], B.DealBrokerageBidBuyerLastPrice AS [Buyer Last Price],  " & _
                                "B.DealBrokerageBidBuyerLastPriceDate AS [Buyer Last Price Date], B.DealBrokerageBidFees AS Fees,  " & _
                                "B.DealBrokerageBidInitialDeposit AS [Initial Deposit] " & _
                                "FROM dbo.tblDealBrokerageBid B " & _
                                "LEFT OUTER JOIN dbo.tblAddressBook A1 ON B.DealBrokerageBidBrokerUC_FK = A1.ABookUniqueCode " & _
                                "LEFT OUTER JOIN dbo.tblAddressBook A2 ON B.DealBrokerageBidBidderUC_FK = A2.ABookUniqueCode " & _
                                "WHERE DealBrokerageBidDealBrokerageUC_FK = " & resultstring
                        tempstring = Me.ChooseUC(sqlstring, "Choose Bid (Qualifier: " & StrConv(topqualifier, VbStrConv.ProperCase) & ")")
                        If tempstring = "" Then
                            status = False
                        ElseIf CDbl(tempstring) = 0 Then
                            If MsgBox("No bids on deal -- would  you like to create the document anyway?", _
                                        MsgBoxStyle.Question _
                                        Or MsgBoxStyle.YesNoCancel, "Create?") = MsgBoxResult.Yes Then
                                newmatch.obj = New clsDealBrokerageBid
                                matchcol.Add(newmatch)
                            Else
                                status = False
                            End If
                        Else
                            newmatch.obj = New SRBLDealBrokerageBid().GetDealBrokerageBid(CLng(tempstring))
                            matchcol.Add(newmatch)
                        End If
                    End If
                End If
            ElseIf lastqualifier Like "offer*" Then
                'we need to choose an offer from the list of offers on the deal
                '    Qualifier must be a deal
                If TypeOf thismatch.obj Is clsDealLeasing Then
                    ' Offers belong to a leasing deal and are stored against the lease table.
                    newmatch.table = eTables.eLeaseTable
                    resultstring = CType(thismatch.obj, clsDealLeasing).DealLeasingUC
                    If Val(resultstring) = 0 Then 'so no offer on original deal
                        newmatch.obj = New clsDealLeasingOffer
                        matchcol.Add(newmatch)
                    Else
                        ' Lists only offers on the parent leasing deal. The address book is joined
                        ' four times for broker, co-broker, tenant (the on-behalf-of code) and
                        ' landlord (the owner code).
                        sqlstring = "SELECT O.DealLeasingOfferUC AS Hidden_UC, A1.ABookFileAs AS Broker, " & _
                                    "A2.ABookFileAs AS [Co-Broker], A3.ABookFileAs AS Tenant,  " & _
                                    "A4.ABookFileAs AS Landlord, O.DealLeasingOfferStartDate AS [Start Date], " & _
                                    "O.DealLeasingOfferEndDate AS [End Date], O.DealLeasingOfferSqFeet AS [# Sq Ft], " & _
                                    "O.DealLeasingOfferPriceMonthly AS [Monthly Rent], O.DealLeasingOfferAnnual AS [Annual Rent], " & _
                                    " O.DealLeasingOfferAnnualPSF AS [Annual Rent Per Sq Ft], O.DealLeasingOfferDate AS [Offer Date], " & _
                                    " O.DealLeasingOfferLandlordLastPrice AS [Landlord Last Price], O.DealLeasingOfferLandlordLastPriceDate AS [Landlord Last Price Date], " & _
                                    " O.DealLeasingOfferTenantLastPrice AS [Tenant Last Price], O.DealLeasingOfferTenantLastPriceDate AS [Tenant Last Price Date], " & _
                                    " O.DealLeasingOfferAnnualEscalation AS [Annual Escalation $], O.DealLeasingOfferAnnualEscalationPct AS [Annual Escalation %], " & _
                                    " O.DealLeasingOfferDepositRequired AS [Deposit Required] " & _
                                    "FROM dbo.tblDealLeasingOffer O " & _
                                    "LEFT OUTER JOIN dbo.tblAddressBook A1 ON O.DealLeasingOfferBrokerUC_FK = A1.ABookUniqueCode " & _
                                    "LEFT OUTER JOIN dbo.tblAddressBook A2 ON O.DealLeasingOfferCoBrokerUC_FK = A2.ABookUniqueCode " & _
                                    "LEFT OUTER JOIN dbo.tblAddressBook A3 ON O.DealLeasingOfferOnBehalfOfUC_FK = A3.ABookUniqueCode " & _
                                    "LEFT OUTER JOIN dbo.tblAddressBook A4 ON O.DealLeasingOfferOwnerUC_FK = A4.ABookUniqueCode " & _
                                    "WHERE DealLeasingOfferDealLeasingUC_FK=" & resultstring
                        tempstring = Me.ChooseUC(sqlstring, "Choose Offer (Qualifier: " & StrConv(topqualifier, VbStrConv.ProperCase) & ")")
                        If tempstring = "" Then
                            status = False
                        ElseIf CDbl(tempstring) = 0 Then
                            If MsgBox("No offers on deal -- would  you like to create the document anyway?", _
                                        MsgBoxStyle.Question _
                                        Or MsgBoxStyle.YesNoCancel, "Create?") = MsgBoxResult.Yes Then
                                newmatch.obj = New clsDealLeasingOffer
                                matchcol.Add(newmatch)
                            Else
                                status = False
                            End If
                        Else
                            newmatch.obj = New SRBLDealLeasingOffer().GetDealLeasingOffer(CLng(tempstring))
                            matchcol.Add(newmatch)
                        End If
                    End If
                End If
            ElseIf lastqualifier = "selected quote" Then
                'we need to choose the chosen quote on the deal if one is there, or if the chosen quote is 0, choose a quote from the list
                '    of bank deal quotes on the deal
                If TypeOf thismatch.obj Is clsDealFinancing Then
                    ' The parent's already-loaded quote collection is searched first. The database
                    ' is queried only when no quote in it is flagged as selected.
                    newmatch.table = eTables.eQuoteTable
                    ' Appending an empty string turns a Nothing code into text, so Val yields 0. A
                    ' deal without a code then gets an empty quote and no query is run.
                    If Val(CType(thismatch.obj, clsDealFinancing).DealFinancingUC & "") = 0 Then
                        newmatch.obj = New clsDealFinancingQuote
                        matchcol.Add(newmatch)
                    Else
                        'find the chosen quote and make it obj
                        For i = 0 To CType(thismatch.obj, clsDealFinancing).DealFinancingQuoteCollection.Count - 1
                            ' The selected flag is text read through GetBooleanFromString. Exit
                            ' For keeps only the first flagged quote, so when several are flagged
                            ' the lowest index wins.
                            If GetBooleanFromString(CType(thismatch.obj, clsDealFinancing).DealFinancingQuoteCollection.Item(i).DealFinancingQuoteSelected) Then
                                ' The stored object is the collection item itself, taken from the
                                ' parent.
                                newmatch.obj = CType(thismatch.obj, clsDealFinancing).DealFinancingQuoteCollection.Item(i)
                                matchcol.Add(newmatch)
                                Exit For
                            End If
                        Next
                        'if there is no chosen quote then make up one
                        If newmatch.obj Is Nothing Then
                            'choose one
                            sqlstring = "SELECT Q.DealFinancingQuoteUC AS Hidden_UC, A1.ABookFileAs AS Broker, " & _
                                            "A2.ABookFileAs AS [Bank Name], " & _
                                            "A3.ABookFileAs AS Banker,  " & _
                                            "Q.DealFinancingQuoteAmountRequested AS [Amount Requested], Q.DealFinancingQuoteDateRequested AS [Date Requested],  " & _
                                            "Q.DealFinancingQuoteReceivedQuote AS [Quote Received], Q.DealFinancingQuoteDateReceived AS [Date Received],  " & _
                                            "Q.DealFinancingQuoteInterestRate AS Rate, Q.DealFinancingQuoteTerm AS Term, Q.DealFinancingQuoteAmort AS Amort,  " & _
                                            "Q.DealFinancingQuotePPP AS [Prepayment Penalty] " & _
                                            "FROM dbo.tblDealFinancingQuote Q " & _
                                            "LEFT OUTER JOIN dbo.tblAddressBook A1 ON Q.DealFinancingQuoteBrokerUC_FK = A1.ABookUniqueCode " & _
                                            "LEFT OUTER JOIN dbo.tblAddressBook A2 ON Q.DealFinancingQuoteBankUC_FK = A2.ABookUniqueCode " & _
                                            "LEFT OUTER JOIN dbo.tblAddressBook A3 ON Q.DealFinancingQuoteBankerUC_FK = A3.ABookUniqueCode " & _
                                            "WHERE DealFinancingQuoteDealFinancingUC_FK=" & CType(thismatch.obj, clsDealFinancing).DealFinancingUC
                            ' The row count decides the prompt. No rows offers an empty quote,
                            ' exactly one row offers that quote directly, and more rows open the
                            ' chooser. The query text stays in sqlstring so the chooser can reuse
                            ' it.
                            rs = GetDataTable(sqlstring)
                            If rs.Rows.Count = 0 Then
                                'create one
                                If MsgBox("There is no selected quote and no other quotes to choose from -- would  you like to create the document anyway?", _
                                            MsgBoxStyle.Question _
                                            Or MsgBoxStyle.YesNoCancel, "Create?") = MsgBoxResult.Yes Then
                                    newmatch.obj = New clsDealFinancingQuote
                                    matchcol.Add(newmatch)
                                Else
                                    status = False
                                End If
                            ElseIf rs.Rows.Count = 1 Then
                                If MsgBox("There is no selected quote, would you like to choose the only quote listed on the deal?", _
                                            MsgBoxStyle.Question _
                                            Or MsgBoxStyle.YesNoCancel, "Choose?") = MsgBoxResult.Yes Then
                                    ' The code is read from the single row through the Hidden_UC
                                    ' alias defined in the query, and the quote is then loaded by
                                    ' that code.
                                    tempstring = rs.Rows(0).Item("Hidden_UC") & ""
                                    newmatch.obj = New SRBLDealFinancingQuote().GetDealFinancingQuote(CLng(tempstring))
                                    matchcol.Add(newmatch)
                                Else
                                    status = False
                                End If
                            Else
                                If MsgBox("No selected quote -- would  you like to choose one now?", _
                                            MsgBoxStyle.Question _
                                            Or MsgBoxStyle.YesNoCancel, "Choose?") = MsgBoxResult.Yes Then
                                    ' Only reached when two or more quotes exist and none is
                                    ' flagged. The 0 result is still handled, in the same way as
                                    ' elsewhere.
                                    tempstring = Me.ChooseUC(sqlstring, "Choose Quote (Qualifier: " & StrConv(topqualifier, VbStrConv.ProperCase) & ")")
                                    If tempstring = "" Then
                                        status = False
                                    ElseIf CDbl(tempstring) = 0 Then
                                        If MsgBox("No quotes on deal -- would  you like to create the document anyway?", _
                                                    MsgBoxStyle.Question _
                                                    Or MsgBoxStyle.YesNoCancel, "Create?") = MsgBoxResult.Yes Then
                                            newmatch.obj = New clsDealFinancingQuote
                                            matchcol.Add(newmatch)
                                        Else
                                            status = False
                                        End If
                                    Else
                                        newmatch.obj = New SRBLDealFinancingQuote().GetDealFinancingQuote(CLng(tempstring))
                                        matchcol.Add(newmatch)
                                    End If
                                Else
                                    status = False
                                End If
                            End If
                        End If
                    End If
                End If
            ElseIf lastqualifier = "selected bid" Then
                'we need to choose the chosen brokerage bid on the deal if one is there, or if the chosen bid is 0, choose a bid from the list
                '    of bids on the deal
                If TypeOf thismatch.obj Is clsDealBrokerage Then
                    ' Same three-stage search as the selected quote: flagged item first, then a
                    ' count of database rows, then the chooser. Here the bid collection is
                    ' searched and its DealBrokerageBidSelect flag is used.
                    newmatch.table = eTables.eBidTable
                    If Val(CType(thismatch.obj, clsDealBrokerage).DealBrokerageUC & "") = 0 Then
                        newmatch.obj = New clsDealBrokerageBid
                        matchcol.Add(newmatch)
                    Else
                        'find the chosen bid and make it obj
                        For i = 0 To CType(thismatch.obj, clsDealBrokerage).DealBrokerageBidCollection.Count - 1
                            ' Only the first bid whose flag reads as true is taken.
                            If GetBooleanFromString(CType(thismatch.obj, clsDealBrokerage).DealBrokerageBidCollection.Item(i).DealBrokerageBidSelect) Then
                                newmatch.obj = CType(thismatch.obj, clsDealBrokerage).DealBrokerageBidCollection.Item(i)
                                matchcol.Add(newmatch)
                                Exit For
                            End If
                        Next
                        'if there is no chosen bid then make up one
                        If newmatch.obj Is Nothing Then
                            'choose one
                            sqlstring = "SELECT B.DealBrokerageBidUC AS Hidden_UC, A1.ABookFileAs AS Broker, " & _
                                            "A2.ABookFileAs AS Bidder, B.DealBrokerageBidPrice AS [Amount Bid],  " & _
                                            "B.DealBrokerageBidDate AS [Date Bid], B.DealBrokerageBidSellerLastPrice AS [Seller Last Price],  " & _
                                            "B.DealBrokerageBidSellerLastPriceDate AS [Seller Last Price Date], B.DealBrokerageBidBuyerLastPrice AS [Buyer Last Price],  " & _
                                            "B.DealBrokerageBidBuyerLastPriceDate AS [Buyer Last Price Date], B.DealBrokerageBidFees AS Fees,  " & _
                                            "B.DealBrokerageBidInitialDeposit AS [Initial Deposit] " & _
                                            "FROM dbo.tblDealBrokerageBid B " & _
                                            "LEFT OUTER JOIN dbo.tblAddressBook A1 ON B.DealBrokerageBidBrokerUC_FK = A1.ABookUniqueCode " & _
                                            "LEFT OUTER JOIN dbo.tblAddressBook A2 ON B.DealBrokerageBidBidderUC_FK = A2.ABookUniqueCode " & _
                                            "WHERE DealBrokeragebidDealBrokerageUC_FK = " & CType(thismatch.obj, clsDealBrokerage).DealBrokerageUC
                            ' Rows are bids on the parent brokerage deal. The count selects among
                            ' the empty-bid, single-bid and chooser prompts below.
                            rs = GetDataTable(sqlstring)
                            If rs.Rows.Count = 0 Then
                                'create one
                                If MsgBox("There is no selected bid and no other bids to choose from -- would  you like to create the document anyway?", _
                                            MsgBoxStyle.Question _
                                            Or MsgBoxStyle.YesNoCancel, "Create?") = MsgBoxResult.Yes Then
                                    newmatch.obj = New clsDealBrokerageBid
                                    matchcol.Add(newmatch)
                                Else
                                    status = False
                                End If
                            ElseIf rs.Rows.Count = 1 Then
                                If MsgBox("There is no selected bid, would you like to choose the only bid listed on the deal?", _
                                            MsgBoxStyle.Question _
                                            Or MsgBoxStyle.YesNoCancel, "Choose?") = MsgBoxResult.Yes Then
                                    ' The only bid's code is read from the Hidden_UC column of row
                                    ' 0.
                                    tempstring = rs.Rows(0).Item("Hidden_UC") & ""
                                    newmatch.obj = New SRBLDealBrokerageBid().GetDealBrokerageBid(CLng(tempstring))
                                    matchcol.Add(newmatch)
                                Else
                                    status = False
                                End If
                            Else
                                If MsgBox("No selected bid -- would  you like to choose one now?", _
                                            MsgBoxStyle.Question _
                                            Or MsgBoxStyle.YesNoCancel, "Choose?") = MsgBoxResult.Yes Then
                                    tempstring = Me.ChooseUC(sqlstring, "Choose Bid (Qualifier: " & StrConv(topqualifier, VbStrConv.ProperCase) & ")")
                                    If tempstring = "" Then
                                        status = False
                                    ElseIf CDbl(tempstring) = 0 Then
                                        If MsgBox("No bids on deal -- would  you like to create the document anyway?", _
                                                    MsgBoxStyle.Question _
                                                    Or MsgBoxStyle.YesNoCancel, "Create?") = MsgBoxResult.Yes Then
                                            newmatch.obj = New clsDealBrokerageBid
                                            matchcol.Add(newmatch)
                                        Else
                                            status = False
                                        End If
                                    Else
                                        newmatch.obj = New SRBLDealBrokerageBid().GetDealBrokerageBid(CLng(tempstring))
                                        matchcol.Add(newmatch)
                                    End If
                                Else
                                    status = False
                                End If
                            End If
                        End If
                    End If
                End If
            ElseIf lastqualifier = "selected offer" Then
                'we need to choose the chosen offer on the deal if one is there, or if the chosen offer is 0, choose an offer from the list
                '    of offers on the deal
                If TypeOf thismatch.obj Is clsDealLeasing Then
                    ' Same three-stage search for offers on a leasing deal, using
                    ' DealLeasingOfferSelected, with the result stored against the lease table.
                    newmatch.table = eTables.eLeaseTable
                    If Val(CType(thismatch.obj, clsDealLeasing).DealLeasingUC & "") = 0 Then
                        newmatch.obj = New clsDealLeasingOffer
                        matchcol.Add(newmatch)
                    Else
                        'find the chosen offer and make it obj
                        For i = 0 To CType(thismatch.obj, clsDealLeasing).DealLeasingOfferCollection.Count - 1
                            If GetBooleanFromString(CType(thismatch.obj, clsDealLeasing).DealLeasingOfferCollection.Item(i).DealLeasingOfferSelected) Then
                                newmatch.obj = CType(thismatch.obj, clsDealLeasing).DealLeasingOfferCollection.Item(i)
                                matchcol.Add(newmatch)
                                Exit For
                            End If
                        Next
                        'if there is no chosen offer then make up one
                        If newmatch.obj Is Nothing Then
                            'choose one
                            sqlstring = "SELECT O.DealLeasingOfferUC AS Hidden_UC, A1.ABookFileAs AS Broker, " & _
                                        "A2.ABookFileAs AS [Co-Broker], A3.ABookFileAs AS Tenant,  " & _
                                        "A4.ABookFileAs AS Landlord, O.DealLeasingOfferStartDate AS [Start Date], " & _
                                        "O.DealLeasingOfferEndDate AS [End Date], O.DealLeasingOfferSqFeet AS [# Sq Ft], " & _
                                        "O.DealLeasingOfferPriceMonthly AS [Monthly Rent], O.DealLeasingOfferAnnual AS [Annual Rent], " & _
                                        " O.DealLeasingOfferAnnualPSF AS [Annual Rent Per Sq Ft], O.DealLeasingOfferDate AS [Offer Date], " & _
                                        " O.DealLeasingOfferLandlordLastPrice AS [Landlord Last Price], O.DealLeasingOfferLandlordLastPriceDate AS [Landlord Last Price Date], " & _
                                        " O.DealLeasingOfferTenantLastPrice AS [Tenant Last Price], O.DealLeasingOfferTenantLastPriceDate AS [Tenant Last Price Date], " & _
                                        " O.DealLeasingOfferAnnualEscalation AS [Annual Escalation $], O.DealLeasingOfferAnnualEscalationPct AS [Annual Escalation %], " & _
                                        " O.DealLeasingOfferDepositRequired AS [Deposit Required] " & _
                                        "FROM dbo.tblDealLeasingOffer O " & _
                                        "LEFT OUTER JOIN dbo.tblAddressBook A1 ON O.DealLeasingOfferBrokerUC_FK = A1.ABookUniqueCode " & _
                                        "LEFT OUTER JOIN dbo.tblAddressBook A2 ON O.DealLeasingOfferCoBrokerUC_FK = A2.ABookUniqueCode " & _
                                        "LEFT OUTER JOIN dbo.tblAddressBook A3 ON O.DealLeasingOfferOnBehalfOfUC_FK = A3.ABookUniqueCode " & _
                                        "LEFT OUTER JOIN dbo.tblAddressBook A4 ON O.DealLeasingOfferOwnerUC_FK = A4.ABookUniqueCode " & _
                                        "WHERE DealLeasingofferDealLeasingUC_FK=" & CType(thismatch.obj, clsDealLeasing).DealLeasingUC
                            ' Offers on the parent leasing deal are counted to pick the prompt, as
                            ' in the quote and bid branches.
                            rs = GetDataTable(sqlstring)
                            If rs.Rows.Count = 0 Then
                                'create one
                                If MsgBox("There is no selected offer and no other offers to choose from -- would  you like to create the document anyway?", _
                                            MsgBoxStyle.Question _
                                            Or MsgBoxStyle.YesNoCancel, "Create?") = MsgBoxResult.Yes Then
                                    newmatch.obj = New clsDealLeasingOffer
                                    matchcol.Add(newmatch)
                                Else
                                    status = False
                                End If
                            ElseIf rs.Rows.Count = 1 Then
                                If MsgBox("There is no selected offer, would you like to choose the only offer listed on the deal?", _
                                            MsgBoxStyle.Question _
                                            Or MsgBoxStyle.YesNoCancel, "Choose?") = MsgBoxResult.Yes Then
                                    ' The only offer's code is read from the Hidden_UC column of
                                    ' row 0.
                                    tempstring = rs.Rows(0).Item("Hidden_UC") & ""
                                    newmatch.obj = New SRBLDealLeasingOffer().GetDealLeasingOffer(CLng(tempstring))
                                    matchcol.Add(newmatch)
                                Else
                                    status = False
                                End If
                            Else
                                If MsgBox("No selected offer -- would  you like to choose one now?", _
                                            MsgBoxStyle.Question _
                                            Or MsgBoxStyle.YesNoCancel, "Choose?") = MsgBoxResult.Yes Then
                                    tempstring = Me.ChooseUC(sqlstring, "Choose Offer (Qualifier: " & StrConv(topqualifier, VbStrConv.ProperCase) & ")")
                                    If tempstring = "" Then
                                        status = False
                                    ElseIf CDbl(tempstring) = 0 Then
                                        If MsgBox("No offers on deal -- would  you like to create the document anyway?", _
                                                    MsgBoxStyle.Question _
                                                    Or MsgBoxStyle.YesNoCancel, "Create?") = MsgBoxResult.Yes Then
                                            newmatch.obj = New clsDealLeasingOffer
                                            matchcol.Add(newmatch)
                                        Else
                                            status = False
                                        End If
                                    Else
                                        newmatch.obj = New SRBLDealLeasingOffer().GetDealLeasingOffer(CLng(tempstring))
                                        matchcol.Add(newmatch)
                                    End If
                                Else
                                    status = False
                                End If
                            End If
                        End If
                    End If
                End If
            ElseIf lastqualifier = "main contact" Then
                If TypeOf thismatch.obj Is clsProperty Then
                    ' The property's main-contact address-book code is handed to
                    ' GetTheContactOrBlankObject. Main contact and owning entity both use the
                    ' contact table and need a property parent.
                    tempstring = CType(thismatch.obj, clsProperty).PropertyMainContactABookUC_FK
                    newmatch.obj = GetTheContactOrBlankObject(tempstring)
                    newmatch.table = eTables.eContactTable
                    matchcol.Add(newmatch)
                End If
            ElseIf lastqualifier = "owning entity" Then
                If TypeOf thismatch.obj Is clsProperty Then
                    ' Same pattern, using the property's owning-entity code.
                    tempstring = CType(thismatch.obj, clsProperty).PropertyOwningEntityABookUC_FK
                    newmatch.obj = GetTheContactOrBlankObject(tempstring)
                    newmatch.table = eTables.eContactTable
                    matchcol.Add(newmatch)
                End If
            ElseIf lastqualifier = "bank" Then
                If TypeOf thismatch.obj Is clsDealFinancingQuote Then
                    ' 'bank' and 'banker' read different address-book codes from the same parent
                    ' quote.
                    tempstring = CType(thismatch.obj, clsDealFinancingQuote).DealFinancingQuoteBankUC_FK
                    newmatch.obj = GetTheContactOrBlankObject(tempstring)
                    newmatch.table = eTables.eContactTable
                    matchcol.Add(newmatch)
                End If
            ElseIf lastqualifier = "banker" Then
                If TypeOf thismatch.obj Is clsDealFinancingQuote Then
                    tempstring = CType(thismatch.obj, clsDealFinancingQuote).DealFinancingQuoteBankerUC_FK
                    newmatch.obj = GetTheContactOrBlankObject(tempstring)
                    newmatch.table = eTables.eContactTable
                    matchcol.Add(newmatch)
                End If
            ElseIf lastqualifier = "cobroker" Then
                If TypeOf thismatch.obj Is clsDealLeasingOffer Then
                    ' The co-broker, tenant and landlord contacts all need a leasing-offer parent.
                    tempstring = CType(thismatch.obj, clsDealLeasingOffer).DealLeasingOfferCoBrokerUC_FK
                    newmatch.obj = GetTheContactOrBlankObject(tempstring)
                    newmatch.table = eTables.eContactTable
                    matchcol.Add(newmatch)
                End If
            ElseIf lastqualifier = "tenant" Then
                If TypeOf thismatch.obj Is clsDealLeasingOffer Then
                    ' 'tenant' maps to the offer's OnBehalfOf code, matching the Tenant column in
                    ' the offer lists above.
                    tempstring = CType(thismatch.obj, clsDealLeasingOffer).DealLeasingOfferOnBehalfOfUC_FK
                    newmatch.obj = GetTheContactOrBlankObject(tempstring)
                    newmatch.table = eTables.eContactTable
                    matchcol.Add(newmatch)
                End If
            ElseIf lastqualifier = "landlord" Then
                If TypeOf thismatch.obj Is clsDealLeasingOffer Then
                    ' 'landlord' maps to the offer's Owner code.
                    tempstring = CType(thismatch.obj, clsDealLeasingOffer).DealLeasingOfferOwnerUC_FK
                    newmatch.obj = GetTheContactOrBlankObject(tempstring)
                    newmatch.table = eTables.eContactTable
                    matchcol.Add(newmatch)
                End If
            ElseIf lastqualifier = "broker" Then
                ' 'broker' is resolved from whichever of the three parent types is present: quote,
                ' bid or leasing offer, each with its own broker code. Any other parent type adds
                ' nothing.
                If TypeOf thismatch.obj Is clsDealFinancingQuote Then
                    tempstring = CType(thismatch.obj, clsDealFinancingQuote).DealFinancingQuoteBrokerUC_FK
                    newmatch.obj = GetTheContactOrBlankObject(tempstring)
                    newmatch.table = eTables.eContactTable
                    matchcol.Add(newmatch)
                ElseIf TypeOf thismatch.obj Is clsDealBrokerageBid Then
                    tempstring = CType(thismatch.obj, clsDealBrokerageBid).DealBrokerageBidBrokerUC_FK
                    newmatch.obj = GetTheContactOrBlankObject(tempstring)
                    newmatch.table = eTables.eContactTable
                    matchcol.Add(newmatch)
                ElseIf TypeOf thismatch.obj Is clsDealLeasingOffer Then
                    tempstring = CType(thismatch.obj, clsDealLeasingOffer).DealLeasingOfferBrokerUC_FK
                    newmatch.obj = GetTheContactOrBlankObject(tempstring)
                    newmatch.table = eTables.eContactTable
                    matchcol.Add(newmatch)
                End If
            ElseIf lastqualifier Like "contact*" Then
                '    We need to choose a contact from the list of contacts on the property. 
                If TypeOf thismatch.obj Is clsProperty Then
                    newmatch.table = eTables.eContactTable
                    ' Builds a comma list of the property's related contact codes. resultstring
                    ' starts as Nothing, which compares equal to an empty string, so codes 12 and
                    ' 40 give '12', then '12,40'.
                    For i = 0 To CType(thismatch.obj, clsProperty).RelatedContactCollection.Count - 1
                        resultstring = resultstring & IIf(resultstring = "", "", ",") & CType(thismatch.obj, clsProperty).RelatedContactCollection(i).ContactUniqueCode
                    Next
                    If resultstring = "" Then
                        ' With no related contacts the list becomes -1, so the IN clause still
                        ' holds a value and forms valid SQL.
                        resultstring = "-1"
                    End If
                    ' Only contacts related to the parent property are offered, sorted by file-as
                    ' name. Each row shows title, the main phone from udf_GetMainPhone, and
                    ' status.
                    sqlstring = "SELECT dbo.tblAddressBook.ABookUniqueCode AS Hidden_UC, dbo.tblAddressBook.ABookFileAs AS [File As Name], " & _
                                " dbo.tblAddressBook.ABookCorpTitle AS Title, dbo.udf_GetMainPhone(dbo.tblAddressBook.ABookUniqueCode) AS [Main Phone], " & _
                                " dbo.tblStatus.StatusDescription AS Status" & _
                                " FROM dbo.tblAddressBook" & _
                                " LEFT OUTER JOIN dbo.tblStatus ON dbo.tblAddressBook.ABookStatusUC_FK = dbo.tblStatus.StatusUC" & _
                                " WHERE ABookUniqueCode IN(" & resultstring & ") ORDER BY ABookFileAs"
                    tempstring = Me.ChooseUC(sqlstring, "Choose Contact (Qualifier: " & StrConv(topqualifier, VbStrConv.ProperCase) & ")")
                    If tempstring = "" Then
                        status = False
                    ElseIf CDbl(tempstring) = 0 Then
                        If MsgBox("No contacts on deal -- would  you like to create the document anyway?", _
                                    MsgBoxStyle.Question _
                                    Or MsgBoxStyle.YesNoCancel, "Create?") = MsgBoxResult.Yes Then
                            ' Continuing without a choice stores a new clsAddressBookIndividual.
                            newmatch.obj = New clsAddressBookIndividual
                            matchcol.Add(newmatch)
                        Else
                            status = False
                        End If
                    Else
                        ' The chosen code is turned into a contact through the same helper used
                        ' for the property and deal contacts.
                        newmatch.obj = GetTheContactOrBlankObject(tempstring)
                        matchcol.Add(newmatch)
                    End If
                End If
            ElseIf lastqualifier Like "mailing address*" Then
                '    We need to choose a location object from the 
                '    list of locations
                If TypeOf thismatch.obj Is clsAddressBook Then
                    ' FindLocationInArrayList is given the parent and a location label. A negative
                    ' index leads to a new empty location object, and any other index is read with
                    ' GetLocationData. The four address branches differ only in the label.
                    i = ie.FindLocationInArrayList(thismatch.obj, "Mailing")
                    If i < 0 Then
                        newmatch.obj = New clsAddressBookLocation
                    Else
                        newmatch.obj = CType(thismatch.obj, clsAddressBook).GetLocationData(i)
                    End If
                    newmatch.table = eTables.eABookLocationTable
                    matchcol.Add(newmatch)
                End If
            ElseIf lastqualifier Like "other address*" Then
                '    We need to choose a location object from the 
                '    list of locations
                If TypeOf thismatch.obj Is clsAddressBook Then
                    ' Same lookup with the 'Other' label.
                    i = ie.FindLocationInArrayList(thismatch.obj, "Other")
                    If i < 0 Then
                        newmatch.obj = New clsAddressBookLocation
                    Else
                        newmatch.obj = CType(thismatch.obj, clsAddressBook).GetLocationData(i)
                    End If
                    newmatch.table = eTables.eABookLocationTable
                    matchcol.Add(newmatch)
                End If
            ElseIf lastqualifier Like "business address*" Then
                '    We need to choose a location object from the 
                '    list of locations
                If TypeOf thismatch.obj Is clsAddressBook Then
                    ' Same lookup with the 'Business' label.
                    i = ie.FindLocationInArrayList(thismatch.obj, "Business")
                    If i < 0 Then
                        newmatch.obj = New clsAddressBookLocation
                    Else
                        newmatch.obj = CType(thismatch.obj, clsAddressBook).GetLocationData(i)
                    End If
                    newmatch.table = eTables.eABookLocationTable
                    matchcol.Add(newmatch)
                End If
            ElseIf lastqualifier Like "home address*" Then
                '    We need to choose a location object from the 
                '    list of locations
                If TypeOf thismatch.obj Is clsAddressBook Then
                    ' Same lookup with the 'Home' label.
                    i = ie.FindLocationInArrayList(thismatch.obj, "Home")
                    If i < 0 Then
                        newmatch.obj = New clsAddressBookLocation
                    Else
                        newmatch.obj = CType(thismatch.obj, clsAddressBook).GetLocationData(i)
                    End If
                    newmatch.table = eTables.eABookLocationTable
                    matchcol.Add(newmatch)
                End If
            ElseIf lastqualifier Like "entry type*" Then
                '    We need to add the entry type.
                If TypeOf thismatch.obj Is clsAddressBook Then
                    newmatch.obj = New clsAddressBookEntryType
                    ' The parent's RelatedEntryTypes text is split on spaces, and the number
                    ' GetTrailingNumber takes from lastqualifier is used as a 1-based position.
                    ' With '3 7 9' and 'entry type 2', strarr2 is {'3','7','9'} and the code is
                    ' '7'.
                    strarr2 = Split(CType(thismatch.obj, clsAddressBook).RelatedEntryTypes, " ")
                    i = CInt(GetTrailingNumber(lastqualifier))
                    ' Only positions within the list fill in the code and description. A number
                    ' past the end still adds an entry type, but it stays empty.
                    If strarr2.Length >= i Then
                        CType(newmatch.obj, clsAddressBookEntryType).UniqueCode = strarr2(i - 1)
                        ' The description is the lookup value for that code in the entry-type
                        ' lookup table.
                        CType(newmatch.obj, clsAddressBookEntryType).Description = ie.GetLookupValue(SRBLImportExportBase.eLogicalLookupTables.etblABookEntryType, strarr2(i - 1))
                    End If
                    newmatch.table = eTables.eABookEntryTypeTable
                    matchcol.Add(newmatch)
                End If
            ElseIf lastqualifier Like "commission*" Then
                'handle commission by getting from database, not from object
                newmatch.table = eTables.eCommissionsTable
                ' The source is chosen from the first match in the collection, not from the
                ' parent. A quote, bid or leasing offer there is loaded by its type and code.
                ' Failing that, a clsDeal parent gives the deal's summary commissions, and
                ' anything else gives an empty clsCommissions.
                If TypeOf matchcol.Item(0).obj Is clsDealFinancingQuote Then
                    newmatch.obj = (New SRBLCommissions).GetCommissions(eTables.eQuoteTable, CInt(CType(matchcol(0).obj, clsDealFinancingQuote).DealFinancingQuoteUC))
                ElseIf TypeOf matchcol.Item(0).obj Is clsDealBrokerageBid Then
                    newmatch.obj = (New SRBLCommissions).GetCommissions(eTables.eBidTable, CInt(CType(matchcol(0).obj, clsDealBrokerageBid).DealBrokerageBidUC))
                ElseIf TypeOf matchcol.Item(0).obj Is clsDealLeasingOffer Then
                    newmatch.obj = (New SRBLCommissions).GetCommissions(eTables.eLeaseTable, CInt(CType(matchcol(0).obj, clsDealLeasingOffer).DealLeasingOfferUC))
                ElseIf TypeOf thismatch.obj Is clsDeal Then
                    newmatch.obj = (New SRBLCommissions).GetSummaryCommissionsForDeal(thismatch.obj)
                Else
                    newmatch.obj = New clsCommissions
                End If

                ' Unlike the other branches, this one needs no parent type and adds a match on
                ' every path, including the empty one.
                matchcol.Add(newmatch)
            End If
        End If

        ' Also True when topqualifier was already present or when no branch stored anything. The
        ' result alone does not show whether an object was added, which is why the recursive call
        ' above checks matchcol instead.
        Return status
    End Function

#End Region 'GetObjects For FieldCodes Functions

End Class
