' Copies each row of the legacy Leads table into the address book and lead records, then writes
' the resulting contact code back to the source row's SRNetID column. For each row it first looks
' for an existing individual with the same salutation, names, company and title. If one is found,
' only the write-back runs. Otherwise it builds and saves a contact, then a lead whose assignment
' status and user come from the row's latest LeadAssignmentLog entry, and copies that log across.
' Progress goes out through the BeginningImportSet, ProcessingImportSet and FinishedImportSet
' events, and the shared sql, dt, count and totalcount fields are reused throughout.
Option Strict Off
Option Explicit On

Imports ZallaLix
Imports SRBusinessLogic
Imports FenriLio
Imports RalneTo

Partial Public Class SRVB6DataImport


    'Leads
    Private Sub ImportLeads()

        Dim newlead As clsLead
        Dim lead As New SRBusinessLogic.SRBLLeads
        Dim leadassignmentlog As New SRBusinessLogic.SRBLLeadAssignmentLog
        Dim newleadassignmentlog As clsLeadAssignmentLog
        Dim newcontact As clsAddressBookIndividual
        Dim newabactivity As clsAddressBookActivity
        Dim srnetid As String
        Dim oaddressbook As New SRBusinessLogic.SRBLAddressBook
        Dim actiondesc As Object

        Dim newlocation As clsAddressBookLocation

        sql = "SELECT * FROM Leads WHERE Leads.UniqueCode>0"

        ' The loop reads rows from dt after this call, so this relies on FillDataTable loading the
        ' query result into dt before sql is reassigned inside the loop.
        FillDataTable(sql)

        totalcount = dt.Rows.Count

        RaiseEvent BeginningImportSet(totalcount, "Importing Leads (" & currentstepnumber & " of " & totalnumbersteps & ")")

        For i = 0 To dt.Rows.Count - 1

            ' Cancelling returns at once, so the cleanup calls and FinishedImportSet at the end of
            ' the method are not reached.
            If CancelProcess = True Then
                Exit Sub
            End If

            ' count is 1-based for display, so i = 0 is reported as "Importing Lead 1 of N".
            count = i + 1
            RaiseEvent ProcessingImportSet(count, totalcount, "Importing Lead " & count & " of " & totalcount)

            'does this contact exist
            sql = "SELECT ABookUniqueCode FROM tblAddressBook" & _
            " WHERE Coalesce(AbookSalutation, '')='" & Apostrophe(dt.Rows(i).Item("Salutation") & "") & _
            "' AND Coalesce(AbookFirstName, '')='" & Apostrophe(dt.Rows(i).Item("FName") & "") & _
            "' AND Coalesce(AbookLastName, '')='" & Apostrophe(dt.Rows(i).Item("LName") & "") & _
            "' AND Coalesce(AbookCompanyName, '')='" & Apostrophe(dt.Rows(i).Item("CompanyName") & "") & _
            "' AND Coalesce(AbookCorpTitle, '')='" & Apostrophe(dt.Rows(i).Item("Title") & "") & _
            "' AND ABookEntityTypeUC_FK=" & eABookEntityTypes.eIndividual

            ' Appending "" turns DBNull source values into empty strings, and Coalesce does the
            ' same on the stored columns, so NULL and empty compare equal. An empty result means
            ' no match; any other value is kept as srnetid and written back below without creating
            ' a lead.
            srnetid = SqlGetDuplicateUCMSDE(sql)

            If srnetid = "" Then

                newcontact = New clsAddressBookIndividual
                newcontact.FirstName = dt.Rows(CInt(i)).Item("FName") & ""
                newcontact.LastName = dt.Rows(CInt(i)).Item("LName") & ""
                newcontact.CompanyName = dt.Rows(CInt(i)).Item("CompanyName") & ""
                newcontact.CorpTitle = dt.Rows(CInt(i)).Item("Title") & ""

                ' A location is added only when at least one of Address, City, State or Zip has
                ' text; a row with only Address2 filled gets no location.
                If Not ((dt.Rows(i).Item("Address") & "" = "") And (dt.Rows(i).Item("City") & "" = "") And (dt.Rows(i).Item("State") & "" = "") And (dt.Rows(i).Item("Zip") & "" = "")) Then
                    newlocation = New clsAddressBookLocation
                    newlocation.LocationTypeUC_FK = "Business"
                    newlocation.Address1 = dt.Rows(CInt(i)).Item("Address") & ""
                    newlocation.Address2 = dt.Rows(CInt(i)).Item("Address2") & ""
                    newlocation.City = dt.Rows(CInt(i)).Item("City") & ""
                    newlocation.State = dt.Rows(CInt(i)).Item("State") & ""
                    newlocation.ZipCode = dt.Rows(CInt(i)).Item("Zip") & ""
                    newlocation.DefaultAddress = True
                    newlocation.ChangedFlag = True
                    newcontact.AddLocation(newlocation)
                End If

                newcontact.RelatedEntryTypes = GetUC(eLogicalLookupTables.etblABookEntryType, "Lead")

                ' MainNumber holds a 0-based slot index, so "0" marks Tel1 and "4" marks Tel5. The
                ' flag is also True whenever MainPhoneField is still empty when that phone is
                ' added.
                If dt.Rows(CInt(i)).Item("Tel1") & "" <> "" Then
                    AddTelToContact(newcontact, dt.Rows(i).Item("Tel1Type") & "", dt.Rows(i).Item("Tel1") & "", dt.Rows(i).Item("Tel1Ext") & "", dt.Rows(i).Item("MainNumber") & "" = "0" Or newcontact.MainPhoneField = "")
                End If
                If dt.Rows(CInt(i)).Item("Tel2") & "" <> "" Then
                    AddTelToContact(newcontact, dt.Rows(i).Item("Tel2Type") & "", dt.Rows(i).Item("Tel2") & "", dt.Rows(i).Item("Tel2Ext") & "", dt.Rows(i).Item("MainNumber") & "" = "1" Or newcontact.MainPhoneField = "")
                End If
                If dt.Rows(CInt(i)).Item("Tel3") & "" <> "" Then
                    AddTelToContact(newcontact, dt.Rows(i).Item("Tel3Type") & "", dt.Rows(i).Item("Tel3") & "", dt.Rows(i).Item("Tel3Ext") & "", dt.Rows(i).Item("MainNumber") & "" = "2" Or newcontact.MainPhoneField = "")
                End If
                If dt.Rows(CInt(i)).Item("Tel4") & "" <> "" Then
                    AddTelToContact(newcontact, dt.Rows(i).Item("Tel4Type") & "", dt.Rows(i).Item("Tel4") & "", dt.Rows(i).Item("Tel4Ext") & "", dt.Rows(i).Item("MainNumber") & "" = "3" Or newcontact.MainPhoneField = "")
                End If
                If dt.Rows(CInt(i)).Item("Tel5") & "" <> "" Then
                    AddTelToContact(newcontact, dt.Rows(i).Item("Tel5Type") & "", dt.Rows(i).Item("Tel5") & "", dt.Rows(i).Item("Tel5Ext") & "", dt.Rows(i).Item("MainNumber") & "" = "4" Or newcontact.MainPhoneField = "")
                End If

                newcontact.EMail1 = dt.Rows(CInt(i)).Item("Email") & ""
                newcontact.URL = dt.Rows(CInt(i)).Item("WebAddress") & ""
                ' The old LeadStatus key is turned into its Code text, and GetUC maps that text
                ' into the new lookup table; a blank key becomes 0 through Val.
                newcontact.StatusUC_FK = GetUC(eLogicalLookupTables.etblLeadStatus, GetDataFromSql("SELECT Code FROM LeadStatus WHERE UniqueCode=" & Val(dt.Rows(CInt(i)).Item("LeadStatusUC") & "")))


                ' SSN is the only extra field carried over. Any extrafieldsetting other than the
                ' two handled values drops it.
                fieldnames = "SSN"
                fieldtitles = "Social Security #"
                fieldtypes = ZallaLix.SYSATRACustomAttributeField.eCustomFieldDataTypes.eText

                If spec.extrafieldsetting = eExtraFieldSetting.eAddAsCustomFields Then
                    DoCustomAttributesOnFields(newcontact.CustomAttributeCollection, dt.Rows(i), fieldnames, fieldtitles, fieldtypes)
                ElseIf spec.extrafieldsetting = eExtraFieldSetting.eAddToNotes Then
                    DoNotesOnFields(newcontact.Notes, dt.Rows(i), fieldnames, fieldtitles, fieldtypes)
                End If

                ' Called after the name and company fields are set, since the file-as name is
                ' derived from the contact.
                SetFileAsName(newcontact)

                newcontact.DateTimeEntered = dt.Rows(i).Item("DateTimeEntered") & ""
                newcontact.DateTimeModified = dt.Rows(i).Item("LastModified") & ""
                ' WhoEntered is looked up only for a nonzero UserAutoID; otherwise it keeps its
                ' default.
                If Val(dt.Rows(i).Item("UserAutoID") & "") <> 0 Then newcontact.WhoEntered = GetDataFromSql("SELECT UserLoginID FROM Users WHERE UniqueCode=" & Val(dt.Rows(i).Item("UserAutoID") & ""))
                newcontact.WhoModified = dt.Rows(i).Item("WhoEdit") & ""

                ' The contact is saved first because its UniqueCode is read right afterwards to
                ' link the lead and the activity.
                oaddressbook.SaveContactInfo(spec.UserLogin, newcontact)

                newlead = New clsLead
                newlead.LeadABookUC_FK = newcontact.UniqueCode
                newlead.LeadFollowUpDate = (dt.Rows(i).Item("FollowUpDate") & "")
                ' Response status codes are mapped through the same etblLeadStatus lookup as the
                ' contact status.
                newlead.LeadResponseStatusUC_FK = GetUC(eLogicalLookupTables.etblLeadStatus, GetDataFromSql("SELECT Code FROM LeadResponseStatus WHERE UniqueCode=" & Val(dt.Rows(i).Item("ResponseStatusUC") & "")))

                ' Ordering by ActionDate makes the last row the most recent action, which the code
                ' below treats as the lead's current state.
                sql = "SELECT * FROM LeadAssignmentLog WHERE LeadUC=" & Val(dt.Rows(i).Item("UniqueCode") & "") & " ORDER BY ActionDate"
                Dim dtLeadAssignmentLog As DataTable = GetDataTable(sql)

                If dtLeadAssignmentLog.Rows.Count > 0 Then
                    'most recent entry
                    actiondesc = (dtLeadAssignmentLog.Rows(dtLeadAssignmentLog.Rows.Count - 1).Item("ActionDesc") & "")

                    ' Any ActionDesc other than "Assigned" or "Returned" leaves
                    ' LeadAssignmentStatusUC untouched.
                    Select Case actiondesc
                        Case "Assigned"
                            ' An "Assigned" entry whose CurrUserUC is 0 counts as unassigned.
                            If Val(dtLeadAssignmentLog.Rows(dtLeadAssignmentLog.Rows.Count - 1).Item("CurrUserUC") & "") = 0 Then
                                newlead.LeadAssignmentStatusUC = eLeadAssignmentStatuses.eUnassigned
                            Else
                                newlead.LeadAssignmentStatusUC = eLeadAssignmentStatuses.eAssigned
                            End If

                        Case "Returned"
                            newlead.LeadAssignmentStatusUC = eLeadAssignmentStatuses.eReturned

                    End Select

                    newlead.LeadUserID_FK = GetDataFromSql("SELECT UserLoginID FROM Users WHERE UniqueCode=" & Val(dtLeadAssignmentLog.Rows(dtLeadAssignmentLog.Rows.Count - 1).Item("CurrUserUC") & ""))

                    ' An activity is recorded only for a nonzero response status. It is credited
                    ' to the assigned user and dated at the latest log entry.
                    If Val(newlead.LeadResponseStatusUC_FK) <> 0 Then
                        newabactivity = New clsAddressBookActivity
                        newabactivity.ABActivityType = GetDataFromSql("SELECT StatusDesc FROM LeadResponseStatus WHERE UniqueCode=" & Val(dt.Rows(i).Item("ResponseStatusUC")))
                        newabactivity.ABActivityTypeUC_FK = "0"
                        newabactivity.ABActivityABookUC_FK = newcontact.UniqueCode
                        newabactivity.ABActivityWhoEnteredUserLogin_FK = newlead.LeadUserID_FK
                        newabactivity.ABActivityDateTimeEntered = dtLeadAssignmentLog.Rows(dtLeadAssignmentLog.Rows.Count - 1).Item("ActionDate") & ""
                        oaddressbook.SaveActivity(newabactivity)
                    End If

                    ' The lead must be saved before the log is copied, because each copied entry
                    ' links to newlead.LeadUC.
                    lead.SaveLead(newlead)

                    ' Every source log row is copied in date order, with the user codes turned
                    ' into login IDs and the same status mapping applied.
                    For k As Integer = 0 To dtLeadAssignmentLog.Rows.Count - 1
                        newleadassignmentlog = New clsLeadAssignmentLog
                        newleadassignmentlog.LeadUC_FK = newlead.LeadUC
                        newleadassignmentlog.ActionDate = dtLeadAssignmentLog.Rows(k).Item("ActionDate") & ""
                        newleadassignmentlog.ActionByUser = GetDataFromSql("SELECT UserLoginID FROM Users WHERE UniqueCode=" & Val(dtLeadAssignmentLog.Rows(k).Item("ActionByUC") & ""))
                        newleadassignmentlog.PreviousUser = GetDataFromSql("SELECT UserLoginID FROM Users WHERE UniqueCode=" & Val(dtLeadAssignmentLog.Rows(k).Item("PrevUserUC") & ""))
                        newleadassignmentlog.CurrentUser = GetDataFromSql("SELECT UserLoginID FROM Users WHERE UniqueCode=" & Val(dtLeadAssignmentLog.Rows(k).Item("CurrUserUC") & ""))
                        actiondesc = (dtLeadAssignmentLog.Rows(k).Item("ActionDesc") & "")
                        Select Case actiondesc
                            Case "Assigned"
                                If Val(dtLeadAssignmentLog.Rows(k).Item("CurrUserUC") & "") = 0 Then
                                    newleadassignmentlog.AssignmentDescriptionUC_FK = eLeadAssignmentStatuses.eUnassigned
                                Else
                                    newleadassignmentlog.AssignmentDescriptionUC_FK = eLeadAssignmentStatuses.eAssigned
                                End If

                            Case "Returned"
                                newleadassignmentlog.AssignmentDescriptionUC_FK = eLeadAssignmentStatuses.eReturned
                        End Select
                        leadassignmentlog.AddLogEntry(newleadassignmentlog)
                    Next
                Else
                    ' With no assignment history, the lead is saved as unassigned with a blank
                    ' user, and no activity is written even if a response status is set.
                    newlead.LeadAssignmentStatusUC = eLeadAssignmentStatuses.eUnassigned
                    newlead.LeadUserID_FK = ""
                    lead.SaveLead(newlead)
                End If


                ' The new contact's code is taken before Dispose so it can be written back to the
                ' source row.
                srnetid = newcontact.UniqueCode
                newcontact.Dispose()

            End If

            ' srnetid is concatenated without quotes, so it is written as a numeric literal. Each
            ' processed source row, whether matched or newly created, gets this update.
            sql = "UPDATE Leads SET SRNetID=" & srnetid & " WHERE UniqueCode=" & Val(dt.Rows(i).Item("UniqueCode") & "")

            ExecuteSQL(sql)

        Next

        ' Cleanup only runs after every row has been processed; the cancel path skips it.
        lead = Nothing
        newlead = Nothing
        leadassignmentlog = Nothing
        newleadassignmentlog = Nothing

        GC.Collect()

        DisposeObjects()

        RaiseEvent FinishedImportSet()

    End Sub



End Class
