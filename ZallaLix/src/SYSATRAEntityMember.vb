''' <summary>
''' Keeps the member links of an address-book entity, each link holding a member key and a
''' percent-ownership text. Saving a collection replaces all stored links for the entity: every
''' existing row is deleted, then each item is inserted again. Reading returns the stored links as a
''' collection.
''' </summary>
Public Class SYSATRAEntityMember
    Inherits SYSATRABase

#Region " Constructor / Destruct "

    Public Sub New(ByVal Company As String, ByVal Application As String)
        MyBase.New(Company, Application)
    End Sub

    Public Shadows Sub Dispose()
        MyBase.Dispose()
    End Sub

#End Region

    Public Function DeleteEntityMembersOnEntity(ByVal Entityuc As Long) As Boolean
        ' The key is written into the statement text, so no parameters are added before it runs.
        SQL = "DELETE FROM tblEntityMembers WHERE [EntityABookUC_FK] = " & CStr(Entityuc)
        InitializeCommand()
        ExecuteStoredProcedure()
        Return True
    End Function


    ''' <summary>
    ''' Returns True whatever happens in the calls. An empty collection leaves the entity with no
    ''' members.
    ''' </summary>
    Public Function SaveEntityMemberCollectionOnEntity(ByVal EntityContactUC As Long, ByVal EntityMembercol As clsAddressBookEntityMemberCollection, ByVal maincontactuc As Long) As Boolean
        Dim myEntityMember As clsAddressBookEntityMember
        Dim retval As Boolean = True

        ' Deleting first means a member dropped from the collection is removed, and a member kept
        ' in it is not stored twice.
        DeleteEntityMembersOnEntity(EntityContactUC)

        For Each myEntityMember In EntityMembercol
            AddEntityMember(EntityContactUC, myEntityMember)
        Next
        Return retval
    End Function

    Public Function AddEntityMember(ByVal EntityContactUC As Long, ByVal entitymember As clsAddressBookEntityMember) As Boolean
        SQL = "usp_AddEntityMember"
        InitializeCommand()
        AddParameter("@EntityABookUC_FK", SqlDbType.Int, 4, SqlFormatNumberValue(EntityContactUC, True, -1))
        AddParameter("@MemberABookUC_FK", SqlDbType.Int, 4, SqlFormatNumberValue(entitymember.MemberABookUC_FK, True, -1))
        ' Percent ownership is sent as text of up to 100 characters, not as a number.
        AddParameter("@PercentOwnership", SqlDbType.VarChar, 100, SqlFormatCharValue(entitymember.PercentOwnership))
        ExecuteStoredProcedure()
        Return True
    End Function

    Public Function GetEntityMemberCollectionOnEntity(ByVal EntityContactUC As Long) As clsAddressBookEntityMemberCollection
        Dim ds As New DataSet
        Dim table As DataTable
        Dim coll As clsAddressBookEntityMemberCollection
        Dim myEntityMember As clsAddressBookEntityMember
        Dim count As Integer

        SQL = "usp_GetEntityMembersOnEntity"
        InitializeCommand()
        AddParameter("@EntityContactUC", SqlDbType.Int, 4, EntityContactUC)
        FillDataSet(ds, "usp_GetEntityMembersOnEntity")
        coll = New clsAddressBookEntityMemberCollection
        table = ds.Tables("usp_GetEntityMembersOnEntity")
        ' With no rows, an empty collection is returned rather than Nothing. The & "" turns a
        ' DBNull column into an empty string.
        If table.Rows.Count > 0 Then
            For count = 0 To table.Rows.Count - 1
                myEntityMember = New clsAddressBookEntityMember
                myEntityMember.MemberABookUC_FK = table.Rows(count).Item("MemberABookUC_FK") & ""
                myEntityMember.PercentOwnership = table.Rows(count).Item("PercentOwnership") & ""
                coll.Add(myEntityMember)
            Next
        End If
        Return coll
    End Function

End Class
