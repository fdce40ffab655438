' Two export steps of a data copy from an old database to a new one. ExportContactsPhase2 loads
' each non-deleted contact from the old database and rewrites its own UC, its child-record UCs and
' every foreign key into the new database's numbering before saving it. Contact UCs are translated
' through GetNewUC under key 1, property UCs under key 2, and appointment and to-do UCs under keys
' 29 and 30. Lookup UCs are translated by their lookup value.
' ExportPropertiesAndTransactionsPhase1 creates minimal property rows in the new database and
' records each old/new pair under key 2, which is the mapping contact phase 2 reads for related
' properties. Both steps report progress through BeginningExportSet, ProcessingExportSet and
' FinishedExportSet, and check CancelProcess before each record.
Imports System.Data.SqlClient
Imports FenriLio.Globals

Partial Public Class SRToSRDataExport

    Private Sub ExportContactsPhase2()

        '********* EXPORT CONTACTS PHASE 2

        UseConfigInfo(spec.oldconfiginfo)

        Dim arrSplit() As String
        Dim abook As ZallaLix.clsAddressBook
        Dim acc As ZallaLix.clsAddressBookCompany
        Dim aen As ZallaLix.clsAddressBookEntity
        Dim ain As ZallaLix.clsAddressBookIndividual
        Dim ucount As Long
        Dim dt As DataTable
        Dim i, t As Integer
        Dim puc As Long
        Dim bl As SRBusinessLogic.SRBLAddressBook
        Dim dx As ZallaLix.SYSATRABase
        ' blOld is constructed while the old configuration is still active, before the switch
        ' below, so it is the object used to read contacts from the old database.
        Dim blOld As New SRBusinessLogic.SRBLAddressBook

        'Change to the NEW configInfo data (so newly inserted records go to the NEW DB)
        UseConfigInfo(spec.newconfiginfo)
        ' bl is created only after the switch to the new configuration, and it is the object that
        ' saves each rebuilt contact.
        bl = New SRBusinessLogic.SRBLAddressBook

        dx = New ZallaLix.SYSATRABase("TalneVio LLC", "TalneVio")

        Dim ttl As Long
        Dim sc As String, cuc As String
        Dim mcount As Long
        Dim total As Long

        ' -- only collect records not deleted
        sc = "SELECT ABookUniqueCode AS UC, ABookFileAs AS FileAs FROM tblAddressBook " &
             "LEFT JOIN tblStatus STA ON tblAddressBook.ABookStatusUC_FK = STA.StatusUC AND STA.StatusType = 'Contact' " &
             "WHERE ABookDeleted=0"
        ' The configuration is passed explicitly here, so this query reads the old database even
        ' though the new configuration is now active.
        dt = GetDataTable(sc, spec.oldconfiginfo)
        total = dt.Rows.Count

        RaiseEvent BeginningExportSet(total, "Exporting Contacts - Phase 2 (" & currentstepnumber & " of " & totalnumbersteps & ")")

        For t = 0 To (dt.Rows.Count - 1)

            ' Cancelling returns at once without raising FinishedExportSet. Contacts already saved
            ' in earlier passes stay in the new database.
            If CancelProcess Then
                'Get outta here.
                Exit Sub
            End If

            ucount = t + 1
            RaiseEvent ProcessingExportSet(ucount, total, "Exporting Contact " & ucount & " of " & total & " (Phase 2)")

            ' ttl holds the old UC as a Long so it can be passed to GetNewUC. The record is then
            ' loaded by the same value converted with CInt.
            ttl = CLng(dt.Rows(t).Item("UC"))

            abook = blOld.GetContactInfo(CInt(dt.Rows(t).Item("UC")))

            ' The contact's replacement UC comes from the old/new pair stored under key 1. The
            ' pair is expected to exist before this phase runs.
            puc = CLng(GetNewUC(1, ttl))
            abook.UniqueCode = puc

            'location UCs will be regenerated; this is to avoid foreign keys needing to be maintained;
            'location FKs on entity/individual/company so easier just to remove them all and reassign them (no change there)
            For i = 0 To abook.GetLocationCount - 1
                ' With UniqueCode set to 0, each location is saved as a new row, and ChangedFlag
                ' makes it part of the save.
                abook.GetLocationData(i).UniqueCode = 0
                If abook.GetLocationData(i).LocationTypeUC_FK <> "" Then
                    ' Lookup UCs differ between databases, so each UC is translated through its
                    ' text value. The old UC gives the lookup value in the old database, and that
                    ' value is then looked up in the new one.
                    abook.GetLocationData(i).LocationTypeUC_FK = GetUC(spec.newconfiginfo, eLogicalLookupTables.etblABookLocationType, GetLookupValue(spec.oldconfiginfo, eLogicalLookupTables.etblABookLocationType, abook.GetLocationData(i).LocationTypeUC_FK))
                End If
                abook.GetLocationData(i).ChangedFlag = True
            Next

            abook.WhoEntered = spec.NewUserLogin
            ' WhoModified is replaced only when it was already set, so a never-modified contact
            ' stays blank.
            If abook.WhoModified <> "" Then
                abook.WhoModified = spec.NewUserLogin
            End If
            ' Val treats an empty or non-numeric status as 0, which skips translation. A real
            ' status is matched by its StatusDescription text in the new contact-status lookup.
            If Val(abook.StatusUC_FK) <> 0 Then
                abook.StatusUC_FK = GetUC(spec.newconfiginfo, eLogicalLookupTables.etblContactStatus, GetDataFromSql("SELECT StatusDescription FROM tblStatus WHERE StatusUC=" & abook.StatusUC_FK, spec.oldconfiginfo))
            End If
            abook.OwnerID = spec.NewUserLogin
            abook.ABookImportBatchUC_FK = ""

            'replace related entry types with their appropriate uc values
            If abook.RelatedEntryTypes <> "" Then
                ' Apostrophes are removed before splitting. For example, "'3','7'" becomes "3,7".
                ' If 3 translates to 12 and 7 has no match in the new database, the result is
                ' "12", because empty translations are dropped.
                abook.RelatedEntryTypes = Replace(abook.RelatedEntryTypes, "'", "")
                arrSplit = Split(abook.RelatedEntryTypes, ",")
                abook.RelatedEntryTypes = ""
                For i = LBound(arrSplit) To UBound(arrSplit)
                    cuc = GetUC(spec.newconfiginfo, eLogicalLookupTables.etblABookEntryType, GetLookupValue(spec.oldconfiginfo, eLogicalLookupTables.etblABookEntryType, arrSplit(i)))
                    If cuc <> "" Then
                        ' The IIf adds a comma only after the first kept item, so the list never
                        ' starts with a comma.
                        abook.RelatedEntryTypes &= IIf(abook.RelatedEntryTypes = "", "", ",") & cuc
                    End If
                Next
            End If

            'replace related contact UCs with new UC for contacts AND companies (doesnt matter which it comes from...100 is unique across both tables)
            If abook.RelatedContacts <> "" Then
                arrSplit = Split(abook.RelatedContacts, ",")
                abook.RelatedContacts = ""
                For i = LBound(arrSplit) To UBound(arrSplit)
                    ' An old UC with no stored pair gives an empty string and is left out of the
                    ' rebuilt list.
                    cuc = CStr(GetNewUC(1, arrSplit(i)))
                    If cuc <> "" Then
                        abook.RelatedContacts &= IIf(abook.RelatedContacts = "", "", ",") & cuc
                    End If
                Next
            End If

            'replace related property UCs with the new property UCs
            If abook.RelatedProperties <> "" Then
                arrSplit = Split(abook.RelatedProperties, ",")
                abook.RelatedProperties = ""
                For i = LBound(arrSplit) To UBound(arrSplit)
                    ' Property UCs resolve only if ExportPropertiesAndTransactionsPhase1 has
                    ' already saved its pairs under key 2. Otherwise every related property is
                    ' dropped.
                    cuc = CStr(GetNewUC(2, arrSplit(i)))
                    If cuc <> "" Then
                        abook.RelatedProperties &= IIf(abook.RelatedProperties = "", "", ",") & cuc
                    End If
                Next
            End If

            ' A record matches at most one of these subtypes. Only the matching branch remaps its
            ' subtype-specific foreign keys.
            If TypeOf abook Is ZallaLix.clsAddressBookIndividual Then
                ain = DirectCast(abook, ZallaLix.clsAddressBookIndividual)
                If ain.ContactCompanyUCList <> "" Then
                    arrSplit = Split(ain.ContactCompanyUCList, ",")
                    ain.ContactCompanyUCList = ""
                    For i = LBound(arrSplit) To UBound(arrSplit)
                        cuc = CStr(GetNewUC(1, arrSplit(i)))
                        If cuc <> "" Then
                            ain.ContactCompanyUCList &= IIf(ain.ContactCompanyUCList = "", "", ",") & cuc
                        End If
                    Next
                End If
            ElseIf TypeOf abook Is ZallaLix.clsAddressBookCompany Then
                acc = DirectCast(abook, ZallaLix.clsAddressBookCompany)
                ' A zero or empty main-contact or address-to-contact key is left unchanged instead
                ' of being looked up.
                If Val(acc.ABookMainContactUC_FK) <> 0 Then
                    acc.ABookMainContactUC_FK = CStr(GetNewUC(1, acc.ABookMainContactUC_FK))
                End If
                If Val(acc.ABookAddressToContactUC_FK) <> 0 Then
                    acc.ABookAddressToContactUC_FK = CStr(GetNewUC(1, acc.ABookAddressToContactUC_FK))
                End If
                If acc.CompanyContactUCList <> "" Then
                    arrSplit = Split(acc.CompanyContactUCList, ",")
                    acc.CompanyContactUCList = ""
                    For i = LBound(arrSplit) To UBound(arrSplit)
                        cuc = CStr(GetNewUC(1, CLng(arrSplit(i))))
                        If cuc <> "" Then
                            acc.CompanyContactUCList &= IIf(acc.CompanyContactUCList = "", "", ",") & cuc
                        End If
                    Next
                End If
            ElseIf TypeOf abook Is ZallaLix.clsAddressBookEntity Then
                aen = DirectCast(abook, ZallaLix.clsAddressBookEntity)
                If Val(aen.ABookMainContactUC_FK) <> 0 Then
                    aen.ABookMainContactUC_FK = CStr(GetNewUC(1, CLng(aen.ABookMainContactUC_FK)))
                End If
                ' In VB the For upper bound is evaluated once. After items are removed, the early
                ' exit on i > mcount stops the loop from indexing past the shrunken collection.
                ' Stepping i back by one revisits the item that moved into the removed slot.
                mcount = aen.EntityMemberCollection.Count - 1
                For i = 0 To mcount
                    If i > mcount Then Exit For
                    ' Both ends of each membership link are renumbered. If either end has no new
                    ' UC, the link is removed, so no membership points at a contact that was not
                    ' carried over.
                    aen.EntityMemberCollection(i).EntityABookUC_FK = GetNewUC(1, CLng(aen.EntityMemberCollection(i).EntityABookUC_FK))
                    aen.EntityMemberCollection(i).MemberABookUC_FK = GetNewUC(1, CLng(aen.EntityMemberCollection(i).MemberABookUC_FK))
                    If aen.EntityMemberCollection(i).EntityABookUC_FK = "" Or aen.EntityMemberCollection(i).MemberABookUC_FK = "" Then
                        aen.EntityMemberCollection.RemoveAt(i)
                        i = i - 1
                        mcount = mcount - 1
                    End If
                Next
            End If

            ' This runs for every record type and covers the entities this contact belongs to. The
            ' same removal rules apply as in the entity branch above.
            mcount = abook.MemberEntityCollection.Count - 1
            For i = 0 To mcount
                If i > mcount Then Exit For
                abook.MemberEntityCollection(i).EntityABookUC_FK = GetNewUC(1, CLng(abook.MemberEntityCollection(i).EntityABookUC_FK))
                abook.MemberEntityCollection(i).MemberABookUC_FK = GetNewUC(1, CLng(abook.MemberEntityCollection(i).MemberABookUC_FK))
                If abook.MemberEntityCollection(i).EntityABookUC_FK = "" Or abook.MemberEntityCollection(i).MemberABookUC_FK = "" Then
                    abook.MemberEntityCollection.RemoveAt(i)
                    i = i - 1
                    mcount = mcount - 1
                End If
            Next

            ' Zeroing the profile UC and setting MarkToSave makes each profile save as a new row
            ' under the new contact.
            For i = 0 To abook.ProfileCollection.Count - 1
                abook.ProfileCollection(i).MarkToSave = True
                abook.ProfileCollection(i).ABookProfileUC = 0
                abook.ProfileCollection(i).ABookProfileWhoEnteredUserLogin_FK = spec.NewUserLogin
                If abook.ProfileCollection(i).ABookProfileWhoModifiedUserLogin_FK <> "" Then
                    abook.ProfileCollection(i).ABookProfileWhoModifiedUserLogin_FK = spec.NewUserLogin
                End If
                'handle all of the multiple-select lookup fields
                abook.ProfileCollection(i).ABookProfilePropertyTypes = GetLookupReplacementUCString(abook.ProfileCollection(i).ABookProfilePropertyTypes, eLogicalLookupTables.etblPropertyClassification)
                abook.ProfileCollection(i).ABookProfileStates = GetLookupReplacementUCString(abook.ProfileCollection(i).ABookProfileStates, eLogicalLookupTables.etblState)
                abook.ProfileCollection(i).ABookProfileNeighborhoods = GetLookupReplacementUCString(abook.ProfileCollection(i).ABookProfileNeighborhoods, eLogicalLookupTables.etblNeighborhood)
                abook.ProfileCollection(i).ABookProfileCities = GetLookupReplacementUCString(abook.ProfileCollection(i).ABookProfileCities, eLogicalLookupTables.etblCity)
                ' Residential buyer, investor and tenant profiles have empty branches. They need
                ' only the common field translation done above.
                If TypeOf abook.ProfileCollection(i) Is ZallaLix.clsAddressBookProfileBuyerResidential Then
                ElseIf TypeOf abook.ProfileCollection(i) Is ZallaLix.clsAddressBookProfileBuyerCommercial Then
                    With DirectCast(abook.ProfileCollection(i), ZallaLix.clsAddressBookProfileBuyerCommercial)
                        .InvestmentTypeUC_FK = GetLookupReplacementUC(.InvestmentTypeUC_FK, eLogicalLookupTables.etblLookupInvestmentType)
                    End With
                ElseIf TypeOf abook.ProfileCollection(i) Is ZallaLix.clsAddressBookProfileInvestorResidential Then
                ElseIf TypeOf abook.ProfileCollection(i) Is ZallaLix.clsAddressBookProfileInvestorCommercial Then
                    With DirectCast(abook.ProfileCollection(i), ZallaLix.clsAddressBookProfileInvestorCommercial)
                        .InvestmentTypeUC_FK = GetLookupReplacementUC(.InvestmentTypeUC_FK, eLogicalLookupTables.etblLookupInvestmentType)
                    End With
                ElseIf TypeOf abook.ProfileCollection(i) Is ZallaLix.clsAddressBookProfileLenderResidential Then
                    With DirectCast(abook.ProfileCollection(i), ZallaLix.clsAddressBookProfileLenderResidential)
                        .ConformingDocsUC_FK = GetLookupReplacementUC(.ConformingDocsUC_FK, eLogicalLookupTables.etblLookupLenderDocs)
                        .NonConformingDocsUC_FK = GetLookupReplacementUC(.NonConformingDocsUC_FK, eLogicalLookupTables.etblLookupLenderDocs)
                        .MoreInfo.LenderTypeUC_FK = GetLookupReplacementUC(.MoreInfo.LenderTypeUC_FK, eLogicalLookupTables.etblLookupLenderType)
                        ' Closing-cost rows are zeroed so they are inserted fresh under the new
                        ' profile.
                        For dd As Integer = 0 To .MoreInfo.ClosingCostCollection.Count - 1
                            .MoreInfo.ClosingCostCollection(dd).ABookProfileLenderMoreInfoClosingCostUC = 0
                        Next
                    End With
                ElseIf TypeOf abook.ProfileCollection(i) Is ZallaLix.clsAddressBookProfileLenderCommercial Then
                    With DirectCast(abook.ProfileCollection(i), ZallaLix.clsAddressBookProfileLenderCommercial)
                        .PermanentIndexes = GetLookupReplacementUCString(.PermanentIndexes, eLogicalLookupTables.etblLookupLenderIndex)
                        .ShortTermIndexes = GetLookupReplacementUCString(.ShortTermIndexes, eLogicalLookupTables.etblLookupLenderIndex)
                        .MoreInfo.LenderTypeUC_FK = GetLookupReplacementUC(.MoreInfo.LenderTypeUC_FK, eLogicalLookupTables.etblLookupLenderType)
                        For bb As Integer = 0 To .MoreInfo.ClosingCostCollection.Count - 1
                            .MoreInfo.ClosingCostCollection(bb).ABookProfileLenderMoreInfoClosingCostUC = 0
                        Next
                    End With
                ElseIf TypeOf abook.ProfileCollection(i) Is ZallaLix.clsAddressBookProfileTenantResidential Then
                ElseIf TypeOf abook.ProfileCollection(i) Is ZallaLix.clsAddressBookProfileTenantCommercial Then
                    With DirectCast(abook.ProfileCollection(i), ZallaLix.clsAddressBookProfileTenantCommercial)
                        .Industries = GetLookupReplacementUCString(.Industries, eLogicalLookupTables.etblLookupTenantIndustry)
                        .SpaceClassTypeUC_FK = GetLookupReplacementUC(.SpaceClassTypeUC_FK, eLogicalLookupTables.etblLookupTenantSpaceClassType)
                    End With
                End If
            Next
            For i = 0 To abook.ActionPlanCollection.Count - 1
                abook.ActionPlanCollection(i).ABookActionPlanUC = 0
                abook.ActionPlanCollection(i).MarkToSave = True
                abook.ActionPlanCollection(i).ABookActionPlanWhoEnteredUserLogin_FK = spec.NewUserLogin
                If abook.ActionPlanCollection(i).ABookActionPlanWhoModifiedUserLogin_FK <> "" Then
                    abook.ActionPlanCollection(i).ABookActionPlanWhoModifiedUserLogin_FK = spec.NewUserLogin
                End If
                ' The e-mail document link is cleared rather than remapped.
                abook.ActionPlanCollection(i).ABookActionPlanEMailDocUC_FK = ""
                ' IsNumeric guards the CLng conversion. Appointment UCs map through key 29 and
                ' to-do UCs through key 30.
                If IsNumeric(abook.ActionPlanCollection(i).ABookActionPlanApptUC_FK) Then
                    abook.ActionPlanCollection(i).ABookActionPlanApptUC_FK = CStr(GetNewUC(29, CLng(abook.ActionPlanCollection(i).ABookActionPlanApptUC_FK)))
                End If
                If IsNumeric(abook.ActionPlanCollection(i).ABookActionPlanToDoUC_FK) Then
                    abook.ActionPlanCollection(i).ABookActionPlanToDoUC_FK = CStr(GetNewUC(30, CLng(abook.ActionPlanCollection(i).ABookActionPlanToDoUC_FK)))
                End If
            Next
            FixCustomAttributeCollection(abook.CustomAttributeCollection)
            ' All remapping must be finished before this call, because this is the single save of
            ' the rebuilt contact into the new database.
            bl.UpdateContactInfo(spec.NewUserLogin, abook)

        Next
        blOld = Nothing
        bl = Nothing
        abook = Nothing
        ' FinishedExportSet is raised only after every row has been processed, never after a
        ' cancel.
        RaiseEvent FinishedExportSet()

    End Sub

    Private Sub ExportPropertiesAndTransactionsPhase1()
        Dim ucount As Long
        Dim dt As DataTable
        Dim t As Integer
        Dim puc As Long
        Dim dx As ZallaLix.SYSATRABase
        Dim sc As String
        Dim total As Long

        '********* Properties and Transactions PHASE 1

        dx = New ZallaLix.SYSATRABase("TalneVio LLC", "TalneVio")

        ' -- only collect records not deleted
        sc = "SELECT PropertyUC AS UC, PropertyFileAsName AS FileAs FROM tblProperty " & _
             "WHERE PropertyDeleted=0"
        ' Only the UC and file-as name of non-deleted properties are read from the old database.
        dt = GetDataTable(sc, spec.oldconfiginfo)
        total = dt.Rows.Count

        RaiseEvent BeginningExportSet(total, "Exporting Properties - Phase 1 (" & currentstepnumber & " of " & totalnumbersteps & ")")

        For t = 0 To (dt.Rows.Count - 1)

            ' As in the contact phase, a cancel leaves the properties already inserted and their
            ' saved UC pairs in place.
            If CancelProcess Then
                'Get outta here.
                Exit Sub
            End If

            ucount = t + 1

            RaiseEvent ProcessingExportSet(ucount, total, "Exporting Property " & ucount & " of " & total & " (Phase 1)")

            puc = CLng(dt.Rows(t).Item("UC"))

            Dim puc2 As Long
            ' The new UC is allocated in tblProperty's PropertyUC sequence, so it does not depend
            ' on the old UC value.
            puc2 = dx.GetNextUniqueCode("tblProperty", "PropertyUC", "", 0, False)

            ' Only the UC, file-as name and entering user are written. Concatenating with "" turns
            ' a null FileAs into an empty string, and Apostrophe escapes quotes in both text
            ' values before they go into the SQL string.
            sc = "INSERT INTO tblProperty(PropertyUC, PropertyFileAsName, PropertyWhoEnteredUserLogin_FK) " & _
                    "VALUES(" & puc2 & ",'" & FenriLio.Functions.SQLFormat.Apostrophe(dt.Rows(t).Item("FileAs") & "") & "','" & FenriLio.Functions.SQLFormat.Apostrophe(spec.NewUserLogin) & "')"

            ' The insert goes to the new database even though no UseConfigInfo call appears in
            ' this method.
            ExecuteSQL(sc, spec.newconfiginfo)

            'save the old and new uc pair
            SaveNewUC(2, puc, puc2)

        Next

    End Sub


End Class
