' Imports legacy Users rows, joined to Offices for a branch name, as address book individuals with
' login accounts, and writes each resulting unique code back to the source row. ImportUsers drives
' a per-row loop over the shared dt table, raising progress events and honouring CancelProcess.
' For each login not yet in tblUserSecurity it builds an individual with an optional business
' location and routes extra columns into custom attributes or notes. The two field helpers take
' parallel comma-separated name, title and type lists that must line up by index.
Option Strict Off
Option Explicit On

Imports ZallaLix
Imports FenriLio
Imports RalneTo

Partial Public Class SRVB6DataImport

    Private Sub ImportUsers()
        Dim ab As clsAddressBookIndividual
        Dim location As clsAddressBookLocation
        Dim secgroup As SRBusinessLogic.SRBLUserSecurity
        Dim ucms As String
        Dim ablgroup As SRBusinessLogic.SRBLAddressBook
        Dim usr As clsUser

        secgroup = New SRBusinessLogic.SRBLUserSecurity
        ablgroup = New SRBusinessLogic.SRBLAddressBook

        ' The LEFT JOIN keeps users with no matching office; their Branch is then null and becomes
        ' "" through the & "" idiom used on every column below.
        sql = "SELECT Users.*, Offices.BranchName AS Branch FROM Users LEFT JOIN Offices ON Users.OfficeCode=Offices.UniqueCode WHERE Users.UniqueCode>0"
        Me.FillDataTable(sql)
        totalcount = dt.Rows.Count

        RaiseEvent BeginningImportSet(totalcount, "Importing Users (" & currentstepnumber & " of " & totalnumbersteps & ")")

        For i = 0 To dt.Rows.Count - 1

            ' Checked before each row, so returning here leaves rows already processed updated and
            ' skips DisposeObjects and FinishedImportSet.
            If CancelProcess Then Return

            count = i + 1

            RaiseEvent ProcessingImportSet(count, totalcount, "Importing User " & count & " of " & totalcount)

            ' Matches on login ID so a rerun links to the existing record instead of creating a
            ' duplicate user.
            sql = "SELECT ABookUniqueCode_FK FROM tblUserSecurity WHERE UserID='" & Apostrophe(dt.Rows(i).Item("UserLoginID") & "") & "'"
            ucms = SqlGetDuplicateUCMSDE(sql)       'returns the ucms of the first one found (there should be no duplicates)

            If ucms = "" Then

                ab = New clsAddressBookIndividual

                ab.FirstName = dt.Rows(i).Item("FName") & ""
                ab.LastName = dt.Rows(i).Item("LName") & ""
                ab.CompanyName = dt.Rows(i).Item("CompanyName") & ""
                ab.CorpTitle = dt.Rows(i).Item("Position") & ""

                'location stuff
                If Not (dt.Rows(i).Item("Address") & "" = "" And dt.Rows(i).Item("City") & "" = "" And dt.Rows(i).Item("State") & "" = "" And dt.Rows(i).Item("Zip") & "" = "") Then
                    location = New clsAddressBookLocation
                    location.LocationTypeUC_FK = "Business"
                    location.Address1 = dt.Rows(i).Item("Address") & ""
                    location.City = dt.Rows(i).Item("City") & ""
                    location.State = dt.Rows(i).Item("State") & ""
                    location.ZipCode = dt.Rows(i).Item("Zip") & ""
                    location.DefaultAddress = True
                    location.ChangedFlag = True
                    ab.AddLocation(location)
                End If
                ' Entry types are a comma-separated list: Employee always, with the salesperson
                ' type appended when SalespersonID is non-blank.
                ab.RelatedEntryTypes = GetUC(eLogicalLookupTables.etblABookEntryType, "Employee")
                If (dt.Rows(i).Item("SalespersonID") & "") <> "" Then
                    ab.RelatedEntryTypes = ab.RelatedEntryTypes & "," & GetDefaultEntryTypeUCOnClassType(eABookClassTypes.eSalesperson)
                End If

                ab.PhonePrimary = dt.Rows(i).Item("TelMain") & ""
                ab.PhoneBusiness1 = dt.Rows(i).Item("TelDirect") & ""
                ab.PhoneBusiness2 = dt.Rows(i).Item("Tel2") & ""
                ab.PhoneMobile = dt.Rows(i).Item("CellPhone") & ""
                ab.PhonePager = dt.Rows(i).Item("Pager") & ""
                ab.PhoneBusinessFax = dt.Rows(i).Item("Fax") & ""
                ab.EMail1 = dt.Rows(i).Item("Email") & ""
                ab.StatusUC_FK = 22

                fieldnames = "LegalFName,LegalLName,LegalInitial,SalespersonID,Branch"
                fieldtitles = "Legal First Name,Legal Last Name,Legal Initial,Salesperson ID,Branch"
                ' Yields "1,1,1,1,1", one type per name; all three lists have five entries so
                ' index j refers to the same column in each.
                fieldtypes = 1 & "," & 1 & "," & 1 & "," & 1 & "," & 1

                ' With any other setting the five extra columns are not stored anywhere.
                If spec.extrafieldsetting = eExtraFieldSetting.eAddAsCustomFields Then
                    DoCustomAttributesOnFields(ab.CustomAttributeCollection, dt.Rows(i), fieldnames, fieldtitles, fieldtypes)
                ElseIf spec.extrafieldsetting = eExtraFieldSetting.eAddToNotes Then
                    DoNotesOnFields(ab.Notes, dt.Rows(i), fieldnames, fieldtitles, fieldtypes)
                End If

                SetFileAsName(ab)

                'user security
                secgroup.CreateUser(dt.Rows(i).Item("UserLoginID") & "", IIf((dt.Rows(i).Item("Password") & "") = "", dt.Rows(i).Item("UserLoginID") & "", dt.Rows(i).Item("Password") & ""), "Admin", ab, False, "", "", Nothing)
                ' Read after CreateUser so the write-back below uses the code assigned during
                ' creation.
                ucms = ab.UniqueCode
                ab.Dispose()

            End If			'ucms = ""
            ' Stores either the existing or the new code, so every processed source row ends up
            ' linked.
            sql = "UPDATE Users SET SRNetID=" & ucms & " WHERE UniqueCode=" & dt.Rows(i).Item("UniqueCode")
            ExecuteSQL(sql)

        Next        'main looop

        secgroup = Nothing
        usr = Nothing
        DisposeObjects()

        RaiseEvent FinishedImportSet()
    End Sub

    ''' <summary>
    ''' Writes every listed column, blank or not, as a custom attribute whose title comes from the
    ''' same index in fieldtitles.
    ''' </summary>
    Private Sub DoCustomAttributesOnFields(ByVal cac As clsCustomAttributeCollection, ByVal dr As DataRow, ByVal fieldnames As String, ByVal fieldtitles As String, ByVal fieldtypes As String)
        Dim j As Integer
        Dim titles As String()
        Dim FieldName As String()
        Dim tempfieldtypes As String()

        titles = Split(fieldtitles, ",")
        FieldName = Split(fieldnames, ",")
        tempfieldtypes = Split(fieldtypes, ",")

        For j = LBound(FieldName) To UBound(FieldName)
            FillCustomAttributeValue(cac, titles(j), dr(FieldName(j)) & "", Val(tempfieldtypes(j)))
        Next
    End Sub

    ''' <summary>
    ''' Appends one "Title: value" line per non-blank column, adding a line break only when notes
    ''' already has text; for example LegalFName "Ann" and Branch "East" on empty notes give "Legal
    ''' First Name: Ann" and "Branch: East" on two lines.
    ''' </summary>
    Private Sub DoNotesOnFields(ByRef notes As String, ByVal dr As DataRow, ByVal fieldnames As String, ByVal fieldtitles As String, ByVal fieldtypes As String)
        Dim j As Integer
        Dim titles As String()
        Dim FieldName As String()
        Dim tempfieldtypes As String()

        titles = Split(fieldtitles, ",")
        FieldName = Split(fieldnames, ",")
        tempfieldtypes = Split(fieldtypes, ",")

        For j = LBound(FieldName) To UBound(FieldName)
            If (dr(FieldName(j)) & "") <> "" Then
                notes = notes & IIf(notes = "", "", vbCrLf) & titles(j) & ": " & FormatCustomAttributeField(dr(FieldName(j)) & "", Val(tempfieldtypes(j)))
            End If
        Next
    End Sub

    ''' <summary>
    ''' Returns the text unchanged whatever data type is passed.
    ''' </summary>
    Private Function FormatCustomAttributeField(ByVal field As String, ByVal format As SYSATRACustomAttributeField.eCustomFieldDataTypes) As String
        Return field
    End Function


End Class
