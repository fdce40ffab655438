' Address-book helpers that read contacts from tblAddressBook through
' TalneVio.Global.Functions.Data.GetDataTable, build display strings from them, and set up contact
' combo boxes. Most lookups splice a numeric unique code into SQL and pass missing columns through
' & "" so that DBNull becomes an empty string. QuickAddContact is the main write path. It turns a
' typed name into a file-as name, reuses a matching contact the user can see or saves a new one,
' and calls GetDefaultEntryTypeUCOnClassType, which may itself write a default entry type. The
' four combo setup methods share one rule: a contact the user may not view is shown as
' "<<Restricted Contact>>" and the combo is disabled.
Namespace [Global].Functions
    Public Class Contact

        ''' <summary>
        ''' Returns the ABookFileAs of one contact. When the code is 0 or no row matches, name is
        ''' never assigned, so the result is Nothing rather than "".
        ''' </summary>
        Public Shared Function GetContactFileAsName(ByVal UniqueCode As Long) As String
            Dim sql As String
            Dim dt As DataTable
            Dim name As String
            If UniqueCode <> 0 Then
                sql = "SELECT dbo.tblAddressBook.ABookFileAs AS FileAs FROM dbo.tblAddressBook WHERE ABookUniqueCode = " & UniqueCode
                dt = TalneVio.Global.Functions.Data.GetDataTable(sql, False)
                If dt.Rows.Count > 0 Then
                    ' Appending "" turns a DBNull FileAs into an empty string.
                    name = dt.Rows(0)("FileAs") & ""
                End If
            End If
            Return name
        End Function

        ''' <summary>
        ''' Returns the first non-empty of Email1, Email2 and Email3, in that order. Returns "" when
        ''' the code is 0, the row is missing or all three are blank.
        ''' </summary>
        Public Shared Function GetContactEmailAddress(ByVal Uniquecode As Long) As String
            Dim Sql As String
            Dim dt As DataTable
            Dim email As String
            email = ""
            If Uniquecode <> 0 Then
                Sql = "SELECT Email1, Email2, Email3  FROM dbo.tblAddressBook WHERE ABookUniqueCode = " & Uniquecode
                dt = TalneVio.Global.Functions.Data.GetDataTable(Sql, False)
                If dt.Rows.Count > 0 Then
                    If dt.Rows(0)("Email1") & "" <> "" Then
                        email = dt.Rows(0)("Email1") & ""
                    ElseIf dt.Rows(0)("Email2") & "" <> "" Then
                        email = dt.Rows(0)("Email2") & ""
                    ElseIf dt.Rows(0)("Email3") & "" <> "" Then
                        email = dt.Rows(0)("Email3") & ""
                    End If
                End If
            End If
            Return email
        End Function

        Public Shared Function GetContactMainPhoneNumber(ByVal Uniquecode As Long) As String
            Dim sql As String
            Dim dt As DataTable
            Dim phone As String
            phone = ""
            If Uniquecode <> 0 Then
                ' The main number is chosen by the database function udf_GetMainPhone, so the
                ' choice rule lives in SQL and not here.
                sql = "SELECT dbo.udf_GetMainPhone(ABookUniqueCode) AS MainPhone FROM dbo.tblAddressBook WHERE ABookUniqueCode = " & Uniquecode
                dt = TalneVio.Global.Functions.Data.GetDataTable(sql, False)
                If dt.Rows.Count > 0 Then
                    phone = dt.Rows(0)("MainPhone") & ""
                End If
            End If
            Return phone

        End Function

        Public Shared Function GetContactNamesAndEmails(ByVal Uniquecodes As String, Optional ByVal delimiter As String = "; ", Optional ByVal WhichEmail As Integer = FenriLio.Enums.eEmailAddressToUse.UseFirstEmailThatExists) As String
            Dim sql As String
            Dim dt As New DataTable
            Dim tmp As String
            Dim namesandemails As String
            Dim i As Integer
            Dim part As String
            Dim safecodes As String

            namesandemails = ""
            ' Each part is kept only if IsNumeric accepts it and is rewritten through CLng, so
            ' only numbers reach the IN clause. For example "12, abc,7" becomes "12,7".
            If Uniquecodes <> "" Then
                safecodes = ""
                For Each part In Split(Uniquecodes, ",")
                    If IsNumeric(Trim(part)) Then
                        safecodes = safecodes & IIf(safecodes = "", "", ",") & CLng(Trim(part))
                    End If
                Next
                ' When nothing numeric survives, "0" keeps the IN list non-empty so the SQL stays
                ' well formed.
                If safecodes = "" Then
                    safecodes = "0"
                End If
                ' FileAs here is first name, space, last name and a trailing space, so the entry
                ' reads "Ann Lee <...>" with a space before the bracket. IN returns each contact
                ' once even if its code was repeated, and without ORDER BY the row order need not
                ' follow the input order.
                sql = "SELECT dbo.tblAddressBook.ABookFirstName + ' ' + dbo.tblAddressBook.ABookLastName + ' ' AS FileAs, Email1, Email2, Email3 FROM dbo.tblAddressBook WHERE ABookUniqueCode IN(" & safecodes & ")"
                dt = TalneVio.Global.Functions.Data.GetDataTable(sql, False)
                If dt.Rows.Count > 0 Then
                    For i = 0 To dt.Rows.Count - 1
                        tmp = ""
                        ' Under UseFirstEmailThatExists, a contact with no email gives tmp = ""
                        ' and is skipped. The fixed UseEmail1/2/3 choices always produce an entry,
                        ' because tmp contains the brackets even when that column is blank.
                        Select Case WhichEmail
                            Case FenriLio.Enums.eEmailAddressToUse.UseFirstEmailThatExists
                                If dt.Rows(i)("Email1") & "" <> "" Then
                                    tmp = dt.Rows(i)("FileAs") & "<" & dt.Rows(i)("Email1") & ">"
                                ElseIf dt.Rows(i)("Email2") & "" <> "" Then
                                    tmp = dt.Rows(i)("FileAs") & "<" & dt.Rows(i)("Email2") & ">"
                                ElseIf dt.Rows(i)("Email3") & "" <> "" Then
                                    tmp = dt.Rows(i)("FileAs") & "<" & dt.Rows(i)("Email3") & ">"
                                End If
                            Case FenriLio.Enums.eEmailAddressToUse.UseEmail1
                                tmp = dt.Rows(i)("FileAs") & "<" & dt.Rows(i)("Email1") & ">"
                            Case FenriLio.Enums.eEmailAddressToUse.UseEmail2
                                tmp = dt.Rows(i)("FileAs") & "<" & dt.Rows(i)("Email2") & ">"
                            Case FenriLio.Enums.eEmailAddressToUse.UseEmail3
                                tmp = dt.Rows(i)("FileAs") & "<" & dt.Rows(i)("Email3") & ">"
                        End Select

                        If tmp <> "" Then
                            namesandemails = namesandemails & IIf(namesandemails = "", "", delimiter) & tmp
                        End If
                    Next
                End If
            End If
            Return namesandemails
        End Function

        ''' <summary>
        ''' Joins the MemberABookUC_FK of every member into a comma-separated string with no spaces,
        ''' for example "4,9,15". An empty collection gives "".
        ''' </summary>
        Public Shared Function GetEntityMemberUCList(ByVal emcol As ZallaLix.clsAddressBookEntityMemberCollection) As String
            Dim memberslist As String
            Dim i As Integer

            memberslist = ""
            For i = 0 To emcol.Count - 1
                memberslist = memberslist & IIf(memberslist = "", "", ",") & emcol.Item(i).MemberABookUC_FK
            Next

            Return memberslist
        End Function

        ''' <summary>
        ''' Returns the default entry type code for a class type and makes sure one exists, so it
        ''' can write to tblABookEntryType. It tries three tiers in order: the default reported by
        ''' usp_GetDefaultEntryTypeOnClassType, then the first entry type already attached to the
        ''' class (marked default), then a newly inserted entry type.
        ''' </summary>
        Public Shared Function GetDefaultEntryTypeUCOnClassType(ByVal ClassTypeUC As FenriLio.Enums.eABookClassTypes) As String
            Dim sql As String
            Dim dt As DataTable
            Dim entrytype As String
            Dim classname As String
            Dim i As Integer

            sql = "usp_GetDefaultEntryTypeOnClassType " & ClassTypeUC
            dt = TalneVio.Global.Functions.Data.GetDataTable(sql, False)
            If dt.Rows.Count > 0 Then
                entrytype = dt.Rows(0)("EntryType") & ""
            End If

            ' entrytype is still Nothing when the procedure returned no row, and VB treats Nothing
            ' = "" as True, so this branch handles both a missing row and a blank value.
            If entrytype = "" Then
                sql = "SELECT * FROM tblABookEntryType WHERE ABookClassTypeUC_FK=" & ClassTypeUC
                dt = TalneVio.Global.Functions.Data.GetDataTable(sql, False)
                If dt.Rows.Count > 0 Then
                    ' there are entry types attached to this class type that aren't setup as defaults... just pick the first one
                    TalneVio.Global.Functions.Data.ExecuteSql("UPDATE tblABookEntryType SET ABookClassDefault=1 WHERE ABookEntryTypeUC='" & FenriLio.Functions.SQLFormat.Apostrophe(dt.Rows(0)("ABookEntryTypeUC")) & "'")
                    entrytype = dt.Rows(0)("ABookEntryTypeUC") & ""

                Else
                    ' there are no entrytypes attached.. so setup a dummy one and make it the default
                    classname = FenriLio.Enums.GetABookClassTypeNameFromEnum(ClassTypeUC)
                    ' The new code starts as the class name itself. Each clash tries the first 14
                    ' characters plus a counter from 2 upward. For example, if "Vendor" and
                    ' "Vendor2" are taken, the loop settles on "Vendor3".
                    Dim preventinfiniteloop As String = classname
                    i = 1
                    Do
                        sql = "SELECT * FROM tblABookEntryType WHERE ABookEntryTypeUC='" & FenriLio.Functions.SQLFormat.Apostrophe(preventinfiniteloop) & "'"
                        dt = TalneVio.Global.Functions.Data.GetDataTable(sql, False)
                        If dt.Rows.Count = 0 Then
                            Exit Do
                        Else
                            i = i + 1
                            preventinfiniteloop = Left(classname, 14) & i
                        End If
                    Loop
                    ' at this point we have a unique entrytypeuc (preventinfiniteloop)
                    TalneVio.Global.Functions.Data.ExecuteSql("INSERT INTO tblABookEntryType(ABookEntryTypeUC, ABookEntryTypeDescription, ABookClassTypeUC_FK, ABookClassDefault) VALUES('" & FenriLio.Functions.SQLFormat.Apostrophe(preventinfiniteloop) & "', '" & classname & "', " & ClassTypeUC & ", 1)")
                    entrytype = preventinfiniteloop

                End If

            End If

            Return entrytype
        End Function

        ''' <summary>
        ''' Returns contacts that have any entry type belonging to the class, shaped as Value
        ''' (unique code) and Display (file-as) columns for binding to a list. DISTINCT collapses
        ''' contacts linked through more than one entry type of that class. No return type is
        ''' declared, so callers receive Object.
        ''' </summary>
        Public Shared Function GetAllContactsInClassTypeDataTable(ByVal classtypeuc As FenriLio.Enums.eABookClassTypes)
            Dim sql As String

            sql = "SELECT DISTINCT tblAddressBook.ABookUniqueCode AS Value, tblAddressBook.ABookFileAs AS Display FROM tblAddressBook INNER JOIN tblABookEntryTypeDetail ON tblAddressBook.ABookUniqueCode = tblABookEntryTypeDetail.ABookUniqueCode_FK INNER JOIN tblABookEntryType ON tblABookEntryTypeDetail.ABookEntryTypeUC_FK = tblABookEntryType.ABookEntryTypeUC WHERE tblABookEntryType.ABookClassTypeUC_FK = " & classtypeuc

            Return TalneVio.Global.Functions.Data.GetDataTable(sql, False)
        End Function

        ''' <summary>
        ''' Tells whether any code in a comma-separated entry type list belongs to the given class
        ''' type.
        ''' </summary>
        Public Shared Function IsClassTypeAmongEntryTypes(ByVal entrytypelist As String, ByVal classtypeuc As FenriLio.Enums.eABookClassTypes) As Boolean
            Dim sql As String
            Dim dt As DataTable

            If entrytypelist <> "" Then
                ' Apostrophe runs before the Replace, so the quotes added around each code are not
                ' themselves escaped. For example "A,B" becomes IN('A','B'). Spaces after commas
                ' stay part of the codes.
                sql = "SELECT * FROM tblABookEntryType WHERE ABookEntryTypeUC IN('" & Replace(FenriLio.Functions.SQLFormat.Apostrophe(entrytypelist), ",", "','") & "') AND tblABookEntryType.ABookClassTypeUC_FK = " & classtypeuc
                dt = TalneVio.Global.Functions.Data.GetDataTable(sql, False)
                ' An empty entrytypelist skips this block, and the function then returns its
                ' default value, False.
                If dt.Rows.Count > 0 Then
                    Return True
                Else
                    Return False
                End If
            End If
        End Function

        ''' <summary>
        ''' Finds or creates a contact from a typed name and returns its unique code. It returns 0
        ''' when the name is blank, or when a match is found but GetContactInfo returns Nothing.
        ''' </summary>
        Public Shared Function QuickAddContact(ByVal ContactName As String, Optional ByVal classtype As FenriLio.Enums.eABookClassTypes = FenriLio.Enums.eABookClassTypes.eNone, Optional ByVal entitytype As FenriLio.Enums.eABookEntityTypes = Enums.eABookEntityTypes.eIndividual) As Integer
            Dim entitytypeuc As String
            Dim ab As ZallaLix.clsAddressBook
            Dim dt As DataTable
            Dim fa As String
            Dim fullname As FenriLio.Functions.Contact.clsFullName
            Dim bl As SRBusinessLogic.SRBLAddressBook
            Dim uc As Integer

            ' Proper-casing before matching means "ann lee" and "Ann Lee" resolve to the same
            ' file-as name.
            ContactName = Trim(StrConv(ContactName, VbStrConv.ProperCase))
            If ContactName <> "" Then

                ' Individuals are parsed into name parts, and the first choice from
                ' GetContactIndividualFileAsChoices becomes the file-as name. Companies and
                ' entities use the trimmed name as is. fullname is set only on the individual
                ' path, and it is read only in the individual case below.
                If entitytype = Enums.eABookEntityTypes.eIndividual Then
                    fullname = FenriLio.Functions.Contact.ParseName(ContactName)
                    dt = FenriLio.Functions.Contact.GetContactIndividualFileAsChoices(fullname, "")
                    If dt.Rows.Count > 0 Then
                        fa = dt.Rows(0).Item("Name")
                    End If
                Else
                    fa = ContactName
                End If

                bl = New SRBusinessLogic.SRBLAddressBook
                ' Matching is by exact ABookFileAs and entity type, restricted to contacts the
                ' current user can see through their contact lists and teams. A same-named contact
                ' hidden from this user is not matched, so a new one is created.
                dt = bl.GetContactsForUser(FenriLio.PublicVariables.IdsForAllContactsLists, ZallaLix.[Global].PublicVariables.CurrentUserContactInfo.UniqueCode, ZallaLix.[Global].PublicVariables.AdminSettings.TeamSettings, FenriLio.PublicVariables.MyTeams, "Value", "tblAddressBook.ABookFileAs", "Display", "", "", "tblAddressBook.ABookFileAs", False, False, entitytype, 0, "", "ABookFileAs='" & FenriLio.Functions.SQLFormat.Apostrophe(fa) & "'")
                If dt.Rows.Count > 0 Then
                    ab = bl.GetContactInfo(CInt(Val(dt.Rows(0)("Value"))))
                    If Not ab Is Nothing Then

                        ' make sure they are of correct class type in case name already existed in another class type
                        If classtype <> FenriLio.Enums.eABookClassTypes.eNone Then
                            entitytypeuc = GetDefaultEntryTypeUCOnClassType(classtype)
                            If InStr("," & ab.RelatedEntryTypes & ",", ",'" & entitytypeuc & "',") <= 0 Then
                                ab.RelatedEntryTypes = ab.RelatedEntryTypes & IIf(ab.RelatedEntryTypes = "", "", ",") & entitytypeuc
                                bl.UpdateContactInfo(FenriLio.PublicVariables.CurrentUserID, ab)
                            End If
                        End If

                        uc = ab.UniqueCode
                    End If
                Else

                    ' New contacts are created as the concrete subtype for the entity type. Only
                    ' the individual case copies the parsed name parts.
                    Select Case entitytype
                        Case Enums.eABookEntityTypes.eIndividual
                            Dim abi As New ZallaLix.clsAddressBookIndividual

                            ab = abi
                            abi.FirstName = fullname.FirstName
                            abi.LastName = fullname.LastName
                            abi.MiddleName = fullname.MiddleName
                            abi.Salutation = fullname.Salutation
                            abi.Suffix = fullname.Suffix

                        Case Enums.eABookEntityTypes.eCompany
                            ab = New ZallaLix.clsAddressBookCompany
                            ab.CompanyName = fa

                        Case Enums.eABookEntityTypes.eEntity
                            ab = New ZallaLix.clsAddressBookEntity
                            ab.CompanyName = fa

                    End Select

                    ab.FileAs = fa
                    ab.DateTimeEntered = FenriLio.Functions.Dates.GetNow("")
                    ab.WhoEntered = FenriLio.PublicVariables.CurrentUserID
                    ab.StatusUC_FK = FenriLio.Enums.eABookStatus.eActive
                    ' New quick-added contacts are private, owned by the current user and active,
                    ' so other users do not see them by default.
                    ab.IsPrivate = True
                    ab.OwnerID = FenriLio.PublicVariables.CurrentUserID

                    If classtype <> FenriLio.Enums.eABookClassTypes.eNone Then
                        ab.RelatedEntryTypes = GetDefaultEntryTypeUCOnClassType(classtype)
                    End If

                    uc = bl.SaveContactInfo(FenriLio.PublicVariables.CurrentUserID, ab)
                    ab = Nothing
                    bl = Nothing
                End If

            End If

            Return uc
        End Function

        ''' <summary>
        ''' Selects contactuc in a bound multi-column combo. If the contact is missing from the
        ''' bound list, a row for it is added and the user's view right is checked. Returns False
        ''' only when that row is restricted.
        ''' </summary>
        Public Shared Function SetupMCComboForContact(ByVal cmb As SRCustomControls.SRMCCComboBox, ByVal contactuc As String, Optional ByVal DoNotRestrict As Boolean = False) As Boolean
            Dim name As String
            Dim dt As DataTable
            Dim dr As DataRow
            Dim i As Integer
            Dim canview As Boolean

            TalneVio.Global.Functions.ComboBox.SetMCComboSelectionValue(cmb, contactuc)
            ' SelectedIndex = -1 after the first selection attempt means the bound list lacks this
            ' contact. A blank or zero code is not added and leaves the combo enabled.
            If Val(contactuc) <> 0 And cmb.SelectedIndex = -1 Then
                Dim bl As New SRBusinessLogic.SRBLAddressBook
                If bl.CanUserViewContact(FenriLio.PublicVariables.IdsForAllContactsLists, CType(contactuc, Integer), False) Or DoNotRestrict Then
                    ' GetContactFileAsName takes a Long, so the string code is converted
                    ' implicitly here.
                    name = GetContactFileAsName(contactuc)
                    cmb.Enabled = True
                    canview = True
                Else
                    name = "<<Restricted Contact>>"
                    cmb.Enabled = False
                    canview = False
                End If

                ' The extra row goes into the combo's own DataTable, so it only changes what this
                ' control shows. Only the Value and Display columns are filled, and any other
                ' column stays null.
                dt = cmb.DataSource
                dr = dt.NewRow
                For i = 0 To dt.Columns.Count - 1
                    If dt.Columns(i).ColumnName = "Value" Then
                        dr(i) = contactuc
                    ElseIf dt.Columns(i).ColumnName = "Display" Then
                        dr(i) = name
                    End If
                Next
                dt.Rows.Add(dr)
                ' The selection is retried now that the row exists.
                TalneVio.Global.Functions.ComboBox.SetMCComboSelectionValue(cmb, contactuc)
            Else
                cmb.Enabled = True
                canview = True
            End If

            Return canview

        End Function

        ''' <summary>
        ''' Same flow as SetupMCComboForContact, for the single-column bound combo. Here every
        ''' column other than Value receives the name.
        ''' </summary>
        Public Shared Function SetupUIComboForContact(ByVal cmb As SRCustomControls.SRUIComboBox, ByVal contactuc As String, Optional ByVal DoNotRestrict As Boolean = False) As Boolean
            Dim name As String
            Dim dt As DataTable
            Dim dr As DataRow
            Dim i As Integer
            Dim canview As Boolean

            TalneVio.Global.Functions.ComboBox.SetComboSelectionValue(cmb, contactuc)
            If Val(contactuc) <> 0 And cmb.SelectedIndex = -1 Then
                Dim bl As New SRBusinessLogic.SRBLAddressBook
                If bl.CanUserViewContact(FenriLio.PublicVariables.IdsForAllContactsLists, CType(contactuc, Integer), False) Or DoNotRestrict Then
                    name = GetContactFileAsName(contactuc)
                    cmb.Enabled = True
                    canview = True
                Else
                    name = "<<Restricted Contact>>"
                    cmb.Enabled = False
                    canview = False
                End If

                dt = cmb.DataSource
                dr = dt.NewRow
                For i = 0 To dt.Columns.Count - 1
                    If dt.Columns(i).ColumnName = "Value" Then
                        dr(i) = contactuc
                    Else
                        dr(i) = name
                    End If
                Next
                dt.Rows.Add(dr)
                TalneVio.Global.Functions.ComboBox.SetComboSelectionValue(cmb, contactuc)
            Else
                cmb.Enabled = True
                canview = True
            End If

            Return canview

        End Function

        ''' <summary>
        ''' Late-load variant: there is no list to search, so the value and display text are pushed
        ''' straight into the combo with LLSetValueAndDisplay.
        ''' </summary>
        Public Shared Function SetupMCComboForContact(ByVal cmb As SRCustomControls.SRMCComboBoxLateLoad, ByVal contactuc As String, Optional ByVal DoNotRestrict As Boolean = False) As Boolean
            Dim name As String
            Dim canview As Boolean

            ' A zero or blank code only re-enables the combo and leaves its current value
            ' untouched.
            If Val(contactuc) = 0 Then
                name = ""
                cmb.Enabled = True
                canview = True
            Else
                Dim bl As New SRBusinessLogic.SRBLAddressBook
                If bl.CanUserViewContact(FenriLio.PublicVariables.IdsForAllContactsLists, CType(contactuc, Integer), False) Or DoNotRestrict Then
                    name = GetContactFileAsName(contactuc)
                    cmb.Enabled = True
                    canview = True
                Else
                    name = "<<Restricted Contact>>"
                    cmb.Enabled = False
                    canview = False
                End If
                cmb.LLSetValueAndDisplay(CLng(contactuc), name)
            End If

            Return canview


        End Function

        ''' <summary>
        ''' Late-load counterpart of SetupUIComboForContact, with the same zero-code and
        ''' restricted-contact rules as the late-load SetupMCComboForContact.
        ''' </summary>
        Public Shared Function SetupUIComboForContact(ByVal cmb As SRCustomControls.SRUIComboBoxLateLoad, ByVal contactuc As String, Optional ByVal DoNotRestrict As Boolean = False) As Boolean
            Dim name As String
            Dim canview As Boolean

            If Val(contactuc) = 0 Then
                name = ""
                cmb.Enabled = True
                canview = True
            Else
                Dim bl As New SRBusinessLogic.SRBLAddressBook
                If bl.CanUserViewContact(FenriLio.PublicVariables.IdsForAllContactsLists, CType(contactuc, Integer), False) Or DoNotRestrict Then
                    name = GetContactFileAsName(contactuc)
                    cmb.Enabled = True
                    canview = True
                Else
                    name = "<<Restricted Contact>>"
                    cmb.Enabled = False
                    canview = False
                End If
                cmb.LLSetValueAndDisplay(CLng(contactuc), name)
            End If

            Return canview


        End Function

        ''' <summary>
        ''' Returns the contact's ABookEntityTypeUC_FK as the entity type enum. When the code is 0
        ''' or no row matches, the result is 0.
        ''' </summary>
        Public Shared Function GetContactEntityTypeUC(ByVal Uniquecode As Long) As Enums.eABookEntityTypes
            Dim Sql As String
            Dim dt As DataTable
            Dim entitytype As Enums.eABookEntityTypes
            entitytype = 0
            If Uniquecode <> 0 Then
                Sql = "SELECT ABookEntityTypeUC_FK As EntityType FROM dbo.tblAddressBook WHERE ABookUniqueCode = " & Uniquecode
                dt = TalneVio.Global.Functions.Data.GetDataTable(Sql, False)
                If dt.Rows.Count > 0 Then
                    entitytype = CInt(dt.Rows(0)("EntityType") & "")
                End If
            End If
            Return entitytype
        End Function

    End Class
End Namespace
