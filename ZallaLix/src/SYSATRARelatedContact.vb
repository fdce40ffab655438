' Keeps the list of contacts related to a property and, on save, mirrors new ones into the main
' contact's own related-contacts list, which is held by SYSATRAAddressBook. Saving deletes the
' property's rows, inserts one row per collection entry, and then, when a nonzero main contact
' code is given, reads that contact's comma-separated list of codes. It appends the codes of
' entries not yet marked as saved, plus the main code, skipping self, zero and duplicates, and
' writes the list back only if it changed. Reads return either a collection or a plain existence
' flag.
Imports System.Data.SqlClient

Public Class SYSATRARelatedContact
    Inherits SYSATRABase
    Public Sub New(ByVal Company As String, ByVal Application As String)
        MyBase.New(Company, Application)
    End Sub
    Public Shadows Sub Dispose()
        MyBase.Dispose()
    End Sub

    Public Function DeleteRelatedContactsOnProperty(ByVal Propertyuc As Long) As Boolean
        ' Unlike the other methods, SQL here holds a DELETE statement with the code appended as
        ' text rather than a procedure name; a code of 42 gives WHERE [PropertyUC_FK] = 42.
        SQL = "DELETE FROM tblPropertyRelatedContacts WHERE [PropertyUC_FK] = " & Propertyuc
        InitializeCommand()
        ExecuteStoredProcedure()
        Return True
    End Function

    ''' <summary>
    ''' Replaces the property's related contacts with the collection given; an empty collection
    ''' leaves none. A maincontactuc of 0 skips the sync to the contact's own list. Returns True
    ''' once the save completes.
    ''' </summary>
    Public Function SaveRelatedContactCollectionOnProperty(ByVal Propertyuc As Long, ByVal RelatedContactcol As clsRelatedContactCollection, ByVal maincontactuc As Long) As Boolean
        'Add or update records
        Dim rc As clsRelatedContact
        Dim dalabook As New ZallaLix.SYSATRAAddressBook("TalneVio LLC", "TalneVio")

        ' Clearing first makes the loop a full replacement. The add method only inserts, so links
        ' left out of the collection would otherwise remain.
        DeleteRelatedContactsOnProperty(Propertyuc)

        'Update all related contact in contacts table
        For Each rc In RelatedContactcol
            AddPropertyRelatedContact(Propertyuc, rc)
        Next

        'related contact to contacts compatibility code
        If maincontactuc Then UpdateRelatedContacts(dalabook, Propertyuc, maincontactuc, RelatedContactcol, maincontactuc)


        dalabook = Nothing
        Return True
    End Function

#Region "Compatibility with Rel Contacts in contacts page"

    Private Sub UpdateRelatedContacts(ByVal objAbook As ZallaLix.SYSATRAAddressBook, _
                               ByVal propertyuc As Long, _
                               ByVal contactuc As Long, _
                               ByVal RelatedContactcol As clsRelatedContactCollection, _
                               ByVal maincontactuc As Long)

        'Get related contacts on contact and update related contacts
        'to contain any contacts that are in the related contacts property but aren't saved
        'on the contact. This creates a link between the contact and related contact.
        Dim oldselectedcontactucs As String
        Dim selectedcontactucs As String

        ' The original string is kept for the comparison after editing. UpdateContactUCList only
        ' appends, so any difference means at least one code was added, and only then is the
        ' address book written.
        oldselectedcontactucs = objAbook.GetContactRelatedContacts(contactuc)
        selectedcontactucs = oldselectedcontactucs

        UpdateContactUCList(contactuc, selectedcontactucs, RelatedContactcol, maincontactuc)

        If selectedcontactucs <> oldselectedcontactucs Then
            'update contact
            objAbook.SaveContactRelatedContacts(contactuc, selectedcontactucs)
        End If


    End Sub

    Private Sub UpdateContactUCList(ByVal contactuc As Long, ByRef relatedcontactucs As String, ByVal RelatedContactcol As clsRelatedContactCollection, ByVal maincontactuc As Long)
        'Add if not brought from contact
        Dim intloop As Integer

        ' Only entries whose ContactSaved is False are appended. AddPropertyRelatedContact stores
        ' SavedToContact as True for every row, so entries read back with that column set are
        ' passed over here.
        For intloop = 0 To RelatedContactcol.Count - 1
            'if contact is not saved then attempt to add it
            If RelatedContactcol.Item(intloop).ContactSaved = False Then
                AddContactUCToStringIfNotSelfAndNotThere(CType(RelatedContactcol.Item(intloop).ContactUniqueCode, Long), contactuc, relatedcontactucs)
            End If
        Next
        ' In SaveRelatedContactCollectionOnProperty, contactuc and maincontactuc are the same
        ' code, so this call is turned away by the self check.
        If maincontactuc Then AddContactUCToStringIfNotSelfAndNotThere(maincontactuc, contactuc, relatedcontactucs)
    End Sub

    Private Sub AddContactUCToStringIfNotSelfAndNotThere(ByVal uc As Long, ByVal selfuc As Long, ByRef contactucs As String)
        ' And evaluates all three tests. A zero on either side, or a code equal to the contact's
        ' own, is never added.
        If uc <> selfuc And uc <> 0 And selfuc <> 0 Then
            ' Wrapping both the list and the code in commas means only whole entries match. With
            ' the list 12,345, the code 34 becomes ,34, and is not found in ,12,345, so the list
            ' becomes 12,345,34, while 345 is found and nothing changes. An empty list becomes
            ' just the code, with no leading comma. Because matching is exact, entries must not
            ' contain spaces.
            If InStr("," & contactucs & ",", "," & uc & ",") <= 0 Then
                'Not in related contact string, add
                contactucs &= IIf(contactucs = "", "", ",") & uc
            End If
        End If
    End Sub

#End Region

    Public Function AddPropertyRelatedContact(ByVal PropertyUC As Long, ByVal relatedcontact As clsRelatedContact) As Boolean

        SQL = "usp_AddPropertyRelatedContact"

        InitializeCommand()

        AddParameter("@PropertyUC_FK", SqlDbType.Int, 4, GlobalFunctions.SqlFormatNumberValue(PropertyUC, True, -1))
        AddParameter("@ABookUC_FK", SqlDbType.Int, 4, GlobalFunctions.SqlFormatNumberValue(relatedcontact.ContactUniqueCode, True, -1))
        AddParameter("@Description", SqlDbType.VarChar, 100, GlobalFunctions.SqlFormatCharValue(relatedcontact.ContactDescription))
        ' Every row written here is flagged as saved to the contact, whatever the entry's own
        ' ContactSaved value is.
        AddParameter("@SavedToContact", SqlDbType.Bit, 1, True)
        ExecuteStoredProcedure()

        Return True
    End Function

    Public Function GetRelatedContactCollectionOnProperty(ByVal PropertyUC As Long) As clsRelatedContactCollection

        Dim ds As New DataSet()
        Dim dt As DataTable
        Dim RelatedContact As clsRelatedContact
        Dim RelatedContactCollection As New clsRelatedContactCollection

        SQL = "usp_GetRelatedContactsOnProperty"
        InitializeCommand()

        AddParameter("@PropertyUC", SqlDbType.Int, 4, PropertyUC)
        FillDataSet(ds, "usp_GetRelatedContactsOnProperty")

        dt = ds.Tables("usp_GetRelatedContactsOnProperty")
        If dt.Rows.Count > 0 Then
            Dim intloop As Integer
            For intloop = 0 To dt.Rows.Count - 1
                RelatedContact = New clsRelatedContact
                RelatedContact.ContactUniqueCode = dt.Rows(intloop)("ABookUC_FK") & ""
                RelatedContact.ContactDescription = dt.Rows(intloop)("Description") & ""
                ' A null SavedToContact leaves ContactSaved at whatever value a new
                ' clsRelatedContact starts with.
                If Not IsDBNull(dt.Rows(intloop)("SavedToContact")) Then
                    RelatedContact.ContactSaved = dt.Rows(intloop)("SavedToContact")
                End If
                RelatedContactCollection.Add(RelatedContact)
            Next intloop
        End If
        Return RelatedContactCollection


    End Function

    ''' <summary>
    ''' Only whether a row exists matters: the result is True when the procedure returns any row for
    ''' the property and code pair, and False otherwise. No fields are read.
    ''' </summary>
    Public Function GetOneRelatedContactOnProperty(ByVal PropertyUC As Long, ByVal ABookUC As Long) As Boolean

        Dim ds As New DataSet()
        Dim dt As DataTable
        SQL = "usp_GetOneRelatedContactOnProperty"
        InitializeCommand()

        AddParameter("@PropertyUC", SqlDbType.Int, 4, PropertyUC)
        AddParameter("@ABookUC", SqlDbType.Int, 4, ABookUC)
        FillDataSet(ds, "usp_GetOneRelatedContactOnProperty")

        dt = ds.Tables("usp_GetOneRelatedContactOnProperty")
        If dt.Rows.Count > 0 Then
            Return True
        Else
            Return False
        End If

    End Function
End Class
