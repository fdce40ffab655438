' Reads and writes to-do items through the SYSATRABase command helpers. Each public method sets
' the inherited SQL text, calls InitializeCommand, adds parameters, then runs
' ExecuteStoredProcedure, FillDataSet or GetDataTable. SaveToDo and UpdateToDo write the item row
' and, when asked, rewrite its links to contacts, properties and users. Those links travel as
' comma-separated key strings, and GetToDo reads them back in the same form. Every method reuses
' the one command held by the instance, so one instance should not run two operations at once, and
' nested helper calls rebuild the command only after the outer statement has executed. Several
' methods switch parameters or SQL text on clsSYSATRAGlobal.SoftwareLevel.
Imports System.Data.SqlClient
Imports FenriLio.Enums
Imports FenriLio.Functions
Public Class SYSATRAToDo
    Inherits ZallaLix.SYSATRABase


    'constructor
    Public Sub New(ByVal Company As String, ByVal Application As String)
        ' Both strings go straight to the SYSATRABase constructor; this class declares no fields
        ' of its own.
        MyBase.New(Company, Application)

    End Sub

#Region "Public Functions"

    ''' <summary>
    ''' Declared Overloads and only forwards to MyBase.Dispose, so calling Dispose through a
    ''' SYSATRAToDo reference releases whatever the base holds.
    ''' </summary>
    Public Overloads Sub Dispose()
        MyBase.Dispose()
    End Sub

    Public Overloads Function SaveToDo(ByVal ToDo As clsToDos, Optional ByVal SaveRelated As Boolean = False) As Boolean
        Dim ReturnValue As Boolean = False

        Me.SQL = "usp_SaveToDoItem"
        Me.InitializeCommand()
        Me.AddParameter("@ToDoItemUC", SqlDbType.Int, Len(ToDo.ToDoItemUC), ToDo.ToDoItemUC)
        Me.AddParameter("@PriorityUC_FK", SqlDbType.Int, Len(ToDo.PriorityUC), ToDo.PriorityUC)
        ' An empty DueDateTime takes the first branch, so CDate only ever sees non-empty text;
        ' text that CDate can't parse raises InvalidCastException.
        If ToDo.DueDateTime = "" Then
            Me.AddParameter("@DueDateTime", SqlDbType.SmallDateTime, 4, "NULL")
        Else
            Me.AddParameter("@DueDateTime", SqlDbType.SmallDateTime, 4, CDate(ToDo.DueDateTime))
        End If
        Me.AddParameter("@Subject", SqlDbType.VarChar, 255, ToDo.Subject)
        Me.AddParameter("@Notes", SqlDbType.Text, Len(ToDo.Notes), ToDo.Notes)
        Me.AddParameter("@Completed", SqlDbType.Bit, 1, ToDo.Completed)
        ' Appending "" makes a Nothing CompletedDate compare as empty. The completion date is
        ' dropped whenever Completed is False, even if a date is present, so an unfinished item
        ' never sends one.
        If ToDo.CompletedDate & "" = "" Or ToDo.Completed = False Then
            Me.AddParameter("@CompletedDate", SqlDbType.SmallDateTime, 4, "NULL")
        Else
            Me.AddParameter("@CompletedDate", SqlDbType.SmallDateTime, 4, CDate(ToDo.CompletedDate))
        End If
        Me.AddParameter("@WhoEntered", SqlDbType.NVarChar, 100, ToDo.WhoEntered)
        Me.AddParameter("@AppointmentCategoryUC_FK", SqlDbType.Int, 4, ToDo.CategoryUC)
        Me.AddParameter("@Private", SqlDbType.Bit, 1, ToDo.isPrivate)
        Me.AddParameter("@ToDoLayout", SqlDbType.Text, Len(ToDo.ToDoLayout), ToDo.ToDoLayout)
        Me.AddParameter("@ReminderPopup", SqlDbType.Bit, 1, ToDo.ReminderPopup)
        Me.AddParameter("@ReminderEmail", SqlDbType.Bit, 1, ToDo.ReminderEmail)
        If ToDo.ReminderDateTime = "" Then
            Me.AddParameter("@ReminderDateTime", SqlDbType.SmallDateTime, 4, "NULL")
        Else
            Me.AddParameter("@ReminderDateTime", SqlDbType.SmallDateTime, 4, CDate(ToDo.ReminderDateTime))
        End If

        ' The item row is written before the links because the helper calls below set SQL and
        ' rebuild the shared command, replacing the parameters set above.
        Me.ExecuteStoredProcedure()

        If SaveRelated Then
            ' NewToDo = True skips deleting existing contact and user links, since a new item has
            ' none; property links are always cleared first by their helper.
            Me.SaveToDoRelatedContacts(ToDo.ToDoItemUC, ToDo.RelatedContacts, True)
            Me.SaveToDoRelatedProperties(ToDo.ToDoItemUC, ToDo.RelatedProperties)
            Me.SaveToDoRelatedUsers(ToDo.ToDoItemUC, ToDo.RelatedUsers, ToDo.ToDoLayout, ToDo.ReminderPopup, ToDo.ReminderEmail, ToDo.ReminderDateTime, True)
        End If

        ReturnValue = True

        Return ReturnValue
    End Function

    ''' <summary>
    ''' Sends the same values as SaveToDo through usp_UpdateToDoItem, but records WhoModified
    ''' instead of WhoEntered. With SaveRelated, contact and property links are deleted and
    ''' re-inserted in full. User links are reconciled instead: users missing from the new list are
    ''' removed and each listed user goes to the insert-else-update procedure. Returns True on every
    ''' path that completes.
    ''' </summary>
    Public Overloads Function UpdateToDo(ByVal ToDo As clsToDos, Optional ByVal SaveRelated As Boolean = False) As Boolean
        Const TrueValue = True
        Const FalseValue = False
        Dim ReturnValue As Boolean = FalseValue

        Me.SQL = "usp_UpdateToDoItem"
        Me.InitializeCommand()
        Me.AddParameter("@ToDoItemUC", SqlDbType.Int, Len(ToDo.ToDoItemUC), ToDo.ToDoItemUC)
        Me.AddParameter("@PriorityUC_FK", SqlDbType.Int, Len(ToDo.PriorityUC), ToDo.PriorityUC)
        If ToDo.DueDateTime = "" Then
            Me.AddParameter("@DueDateTime", SqlDbType.SmallDateTime, 4, "NULL")
        Else
            Me.AddParameter("@DueDateTime", SqlDbType.SmallDateTime, 4, CDate(ToDo.DueDateTime))
        End If
        Me.AddParameter("@Subject", SqlDbType.VarChar, 255, ToDo.Subject)
        Me.AddParameter("@Notes", SqlDbType.Text, Len(ToDo.Notes), ToDo.Notes)
        Me.AddParameter("@Completed", SqlDbType.Bit, 1, ToDo.Completed)
        If ToDo.CompletedDate = "" Or ToDo.Completed = False Then
            Me.AddParameter("@CompletedDate", SqlDbType.SmallDateTime, 4, "NULL")
        Else
            Me.AddParameter("@CompletedDate", SqlDbType.SmallDateTime, 4, CDate(ToDo.CompletedDate))
        End If
        Me.AddParameter("@WhoModified", SqlDbType.NVarChar, 100, ToDo.WhoModified)
        Me.AddParameter("@Private", SqlDbType.Bit, 1, ToDo.isPrivate)
        Me.AddParameter("@AppointmentCategoryUC_FK", SqlDbType.Int, 4, ToDo.CategoryUC)
        Me.AddParameter("@ToDoLayout", SqlDbType.Text, Len(ToDo.ToDoLayout), ToDo.ToDoLayout)
        Me.AddParameter("@ReminderPopup", SqlDbType.Bit, 1, ToDo.ReminderPopup)
        Me.AddParameter("@ReminderEmail", SqlDbType.Bit, 1, ToDo.ReminderEmail)
        If ToDo.ReminderDateTime = "" Then
            Me.AddParameter("@ReminderDateTime", SqlDbType.SmallDateTime, 4, "NULL")
        Else
            Me.AddParameter("@ReminderDateTime", SqlDbType.SmallDateTime, 4, ToDo.ReminderDateTime)
        End If

        Me.ExecuteStoredProcedure()

        If SaveRelated Then
            ' NewToDo is left False here, so each helper first removes this item's existing links
            ' before writing the new list.
            Me.SaveToDoRelatedContacts(ToDo.ToDoItemUC, ToDo.RelatedContacts)
            Me.SaveToDoRelatedProperties(ToDo.ToDoItemUC, ToDo.RelatedProperties)
            Me.SaveToDoRelatedUsers(ToDo.ToDoItemUC, ToDo.RelatedUsers, ToDo.ToDoLayout, ToDo.ReminderPopup, ToDo.ReminderEmail, ToDo.ReminderDateTime)
        End If

        ReturnValue = TrueValue

        Return ReturnValue
    End Function

    ''' <summary>
    ''' Removes the item's contact and property links first, then the item itself through
    ''' usp_DeleteToDoItem, with UserID sent as WhoModified. Returns True once the calls complete.
    ''' </summary>
    Public Function DeleteToDo(ByVal ToDoItemUC As Integer, ByVal UserID As String) As Boolean
        Const TrueValue = True
        Const FalseValue = False
        Dim ReturnValue As Boolean = FalseValue

        Me.DeleteToDoRelatedContacts(ToDoItemUC)
        Me.DeleteToDoRelatedProperties(ToDoItemUC)

        Me.SQL = "usp_DeleteToDoItem"
        Me.InitializeCommand()
        Me.AddParameter("@ToDoItemUC", SqlDbType.Int, Len(ToDoItemUC), ToDoItemUC)
        Me.AddParameter("@WhoModified", SqlDbType.NVarChar, 100, UserID)

        Me.ExecuteStoredProcedure()

        ReturnValue = TrueValue

        Return ReturnValue

    End Function

    ''' <summary>
    ''' Loads one item into a new clsToDos. When the procedure returns no row, the empty new object
    ''' is returned rather than Nothing, so callers must check a field or use DoesToDoItemExist.
    ''' Only the first row is read.
    ''' </summary>
    Public Function GetToDo(ByVal ToDoItemUC As Integer) As clsToDos
        Dim RecordSet As New DataSet
        Dim DataTable As New DataTable
        Dim ReturnValue As New clsToDos

        Me.SQL = "usp_GetToDoItem"
        Me.InitializeCommand()
        Me.AddParameter("@ToDoItemUC", SqlDbType.Int, 4, ToDoItemUC)

        ' IsPro is False only at the eBasic level; every other level sends True.
        If clsSYSATRAGlobal.SoftwareLevel = eSoftwareLevel.eBasic Then
            Me.AddParameter("@IsPro", SqlDbType.Bit, 1, SqlFormatBooleanValue("False", False))
        Else
            Me.AddParameter("@IsPro", SqlDbType.Bit, 1, SqlFormatBooleanValue("True", False))
        End If

        ' FillDataSet receives the procedure name as the table name, and the next line reads the
        ' table back by that same name.
        Me.FillDataSet(RecordSet, "usp_GetToDoItem")

        DataTable = RecordSet.Tables("usp_GetToDoItem")

        ' With a row present, scalar columns are copied first. The three link lists are then
        ' loaded by separate queries, which reuse the shared command only after this table has
        ' been read.
        If DataTable.Rows.Count > 0 Then

            ReturnValue.ToDoItemUC = DataTable.Rows(0).Item("ToDoItemUC")
            ReturnValue.PriorityUC = DataTable.Rows(0).Item("PriorityUC_FK")
            ' Appending "" turns a DBNull column into an empty string instead of failing on the
            ' assignment; date columns are kept as text in the object.
            ReturnValue.DueDateTime = DataTable.Rows(0).Item("DueDateTime") & ""
            ReturnValue.Subject = DataTable.Rows(0).Item("Subject") & ""
            ReturnValue.Notes = DataTable.Rows(0).Item("Notes") & ""
            ' Bit columns go through IsDBNull because & "" can't yield a Boolean; a NULL maps to
            ' False.
            If IsDBNull(DataTable.Rows(0).Item("Completed")) Then
                ReturnValue.Completed = False
            Else
                ReturnValue.Completed = DataTable.Rows(0).Item("Completed")
            End If
            If IsDBNull(DataTable.Rows(0).Item("Deleted")) Then
                ReturnValue.isDeleted = False
            Else
                ReturnValue.isDeleted = DataTable.Rows(0).Item("Deleted")
            End If
            ReturnValue.WhoEntered = DataTable.Rows(0).Item("WhoEntered") & ""
            ReturnValue.WhoModified = DataTable.Rows(0).Item("WhoModified") & ""
            ReturnValue.DateTimeEntered = DataTable.Rows(0).Item("DateTimeEntered") & ""
            ReturnValue.DateTimeModified = DataTable.Rows(0).Item("DateTimeModified") & ""
            If IsDBNull(DataTable.Rows(0).Item("Private")) Then
                ReturnValue.isPrivate = False
            Else
                ReturnValue.isPrivate = DataTable.Rows(0).Item("Private")
            End If
            ReturnValue.ReminderDateTime = DataTable.Rows(0).Item("ReminderDateTime") & ""
            If IsDBNull(DataTable.Rows(0).Item("ReminderEmail")) Then
                ReturnValue.ReminderEmail = False
            Else
                ReturnValue.ReminderEmail = DataTable.Rows(0).Item("ReminderEmail")
            End If
            If IsDBNull(DataTable.Rows(0).Item("ReminderPopup")) Then
                ReturnValue.ReminderPopup = False
            Else
                ReturnValue.ReminderPopup = DataTable.Rows(0).Item("ReminderPopup")
            End If
            ReturnValue.ReminderDateTime = DataTable.Rows(0).Item("ReminderDateTime") & ""

            ReturnValue.CompletedDate = DataTable.Rows(0).Item("CompletedDate") & ""
            ReturnValue.ToDoLayout = DataTable.Rows(0).Item("ToDoLayout") & ""
            ReturnValue.CategoryUC = DataTable.Rows(0).Item("AppointmentCategoryUC_FK")

            'related contacts
            ReturnValue.RelatedContacts = Me.GetToDoRelatedContacts(ToDoItemUC)
            'related properties
            ReturnValue.RelatedProperties = Me.GetToDoRelatedProperties(ToDoItemUC)
            'related users
            ReturnValue.RelatedUsers = Me.GetToDoRelatedUsers(ToDoItemUC)

        End If

        Return ReturnValue

    End Function

    ''' <summary>
    ''' Returns the user IDs linked to the item as a comma list. The inner join on tblUserSecurity
    ''' leaves out users marked Deleted there and users with no security row.
    ''' </summary>
    Public Function GetToDoRelatedUsers(ByVal ToDoItemUC As Integer) As String
        'returns comma list
        Dim DataTable As DataTable
        Dim ReturnValue As String = ""
        Dim Index As Integer

        Me.SQL = "SELECT tblToDoItemRelatedUsers.UserID_FK FROM tblToDoItemRelatedUsers" & _
                " INNER JOIN tblUserSecurity ON tblToDoItemRelatedUsers.UserID_FK = tblUserSecurity.UserID" & _
                " WHERE tblToDoItemRelatedUsers.ToDoItemUC_FK = " & ToDoItemUC & " AND tblUserSecurity.Deleted = 0"

        Me.InitializeCommand()

        DataTable = Me.GetDataTable

        ' Builds the list without a leading comma: for rows a and b, ReturnValue goes from "" to
        ' "a" to "a,b". With no rows the loop body never runs and "" is returned.
        For Index = 0 To DataTable.Rows.Count - 1
            'format: value1,value2,value3
            ReturnValue = IIf(ReturnValue = "", "", ReturnValue & ",") & DataTable.Rows(Index).Item("UserID_FK")
        Next

        ' A result of only a comma is turned into "", the same value the save helpers treat as no
        ' links.
        If ReturnValue = "," Then
            ReturnValue = ""
        End If

        Return ReturnValue
    End Function

    ''' <summary>
    ''' Reads the ABookUC_FK keys linked to the item through usp_GetToDoItemRelatedContacts and
    ''' joins them with commas in row order, using the same accumulation as GetToDoRelatedUsers.
    ''' </summary>
    Public Function GetToDoRelatedContacts(ByVal ToDoItemUC As Integer) As String
        Dim DataSet As DataSet
        Dim DataRow As DataRow
        Dim SYSATRAAddressBook1 As New SYSATRAAddressBook("Contoso Software Inc", "ContosoApp")
        Dim ReturnData As String
        Dim counter As Integer

        'load record
        DataSet = New DataSet

        Me.SQL = "usp_GetToDoItemRelatedContacts"
        Me.InitializeCommand()
        Me.AddParameter("@ToDoItemUC_FK", SqlDbType.Int, 4, ToDoItemUC)
        Me.FillDataSet(DataSet, "usp_GetToDoItemRelatedContacts")

        ReturnData = ""
        For counter = 0 To DataSet.Tables("usp_GetToDoItemRelatedContacts").Rows.Count - 1

            DataRow = DataSet.Tables("usp_GetToDoItemRelatedContacts").Rows(counter)

            'format: value1,value2,value3
            ReturnData = IIf(ReturnData = "", "", ReturnData & ",") & DataRow.Item("ABookUC_FK")

        Next

        If ReturnData = "," Then
            ReturnData = ""
        End If

        Return ReturnData

    End Function

    ''' <summary>
    ''' Works like GetToDoRelatedContacts, but collects PropertyUC_FK values from
    ''' usp_GetToDoItemRelatedProperties.
    ''' </summary>
    Public Function GetToDoRelatedProperties(ByVal ToDoItemUC As Integer) As String

        Dim DataSet As DataSet
        Dim DataRow As DataRow
        Dim SYSATRAAddressBook1 As New SYSATRAAddressBook("Contoso Software Inc", "ContosoApp")
        Dim ReturnData As String
        Dim counter As Integer

        'load record
        DataSet = New DataSet

        Me.SQL = "usp_GetToDoItemRelatedProperties"
        Me.InitializeCommand()
        Me.AddParameter("@ToDoItemUC_FK", SqlDbType.Int, 4, ToDoItemUC)
        ' The table is filled under a name with a lowercase g and read below with a capital G.
        ' DataTableCollection lookup by name falls back to a case-insensitive match when only one
        ' table matches, so both names refer to the same table.
        Me.FillDataSet(DataSet, "usp_getToDoItemRelatedProperties")

        ReturnData = ""
        For counter = 0 To DataSet.Tables("usp_GetToDoItemRelatedProperties").Rows.Count - 1

            DataRow = DataSet.Tables("usp_GetToDoItemRelatedProperties").Rows(counter)

            'format: value1,value2,value3
            ReturnData = IIf(ReturnData = "", "", ReturnData & ",") & DataRow.Item("PropertyUC_FK")

        Next

        If ReturnData = "," Then
            ReturnData = ""
        End If

        Return ReturnData

    End Function

#End Region

#Region "Private Functions"

    ''' <summary>
    ''' Declared without As, so it returns Object, and callers ignore the result. For an existing
    ''' item, all its contact links are deleted first; then each comma-separated entry is inserted
    ''' by its own stored-procedure call. CInt raises an exception on an entry that isn't numeric,
    ''' such as the empty middle entry of "3,,7".
    ''' </summary>
    Private Function SaveToDoRelatedContacts(ByVal ToDoItemUC As Integer, ByVal RelatedContactString As String, Optional ByVal NewToDo As Boolean = False)
        Dim Index As Integer
        Dim List() As String
        If NewToDo = False Then DeleteToDoRelatedContacts(ToDoItemUC)
        ' An empty list or a lone comma ends the method here, after any delete above, so the item
        ' keeps no contact links.
        If RelatedContactString = "" Then Exit Function
        If RelatedContactString = "," Then Exit Function
        List = Split(RelatedContactString, ",")

        ' For "3,7", Split yields two entries and UBound is 1, so the loop runs twice, setting SQL
        ' and re-initializing the command on each pass.
        For Index = 0 To UBound(List)
            Me.SQL = "usp_SaveToDoItemRelatedContacts"
            Me.InitializeCommand()
            Me.AddParameter("@ToDoItemUC_FK", SqlDbType.Int, 4, ToDoItemUC)
            Me.AddParameter("@ABookUC_FK", SqlDbType.Int, 4, CInt(List(Index)))
            Me.ExecuteStoredProcedure()
        Next
    End Function

    ''' <summary>
    ''' Unlike the contact helper, it has no NewToDo switch and always deletes the item's property
    ''' links before inserting. A save or update with an empty list therefore clears them.
    ''' </summary>
    Private Function SaveToDoRelatedProperties(ByVal ToDoItemUC As Integer, _
                                         ByVal RelatedPropertyString As String)
        Dim Index As Integer
        Dim List() As String

        DeleteToDoRelatedProperties(ToDoItemUC)

        If RelatedPropertyString = "" Then Exit Function
        If RelatedPropertyString = "," Then Exit Function

        List = Split(RelatedPropertyString, ",")

        For Index = 0 To UBound(List)

            Me.SQL = "usp_SaveToDoItemRelatedProperties"
            Me.InitializeCommand()
            Me.AddParameter("@ToDoItemUC_FK", SqlDbType.Int, 4, ToDoItemUC)
            Me.AddParameter("@PropertyUC_FK", SqlDbType.Int, 4, CInt(List(Index)))
            Me.ExecuteStoredProcedure()
        Next
    End Function

    ''' <summary>
    ''' Removes every contact link of the item through usp_DeleteToDoItemRelatedContacts; it runs
    ''' before re-inserting and from DeleteToDo.
    ''' </summary>
    Private Function DeleteToDoRelatedContacts(ByVal ToDoItemUC As Integer)

        Me.SQL = "usp_DeleteToDoItemRelatedContacts"
        Me.InitializeCommand()
        Me.AddParameter("@ToDoItemUC_FK", SqlDbType.Int, 4, ToDoItemUC)

        Me.ExecuteStoredProcedure()

    End Function

    ''' <summary>
    ''' Deletes the item's contact links whose ABookUC_FK is not in the given comma list, or all of
    ''' them when the list is empty. Each entry is passed through CInt and back to text, so the IN
    ''' list holds only integer values. For example, " 3,7" becomes "3,7", and a non-numeric entry
    ''' raises an exception before any SQL runs.
    ''' </summary>
    Private Function DeleteToDoRelatedContactsNotInCollection(ByVal ToDoItemUC As Integer, ByVal RelatedContactString As String)

        If RelatedContactString = "" Then
            Me.SQL = "DELETE FROM tblToDoItemRelatedContacts WHERE [ToDoItemUC_FK] = " & CStr(ToDoItemUC)
        Else
            Dim ContactIDs As String = ""
            Dim ContactID As String
            For Each ContactID In Split(RelatedContactString, ",")
                ContactIDs = IIf(ContactIDs = "", "", ContactIDs & ",") & CStr(CInt(ContactID))
            Next
            Me.SQL = "DELETE FROM tblToDoItemRelatedContacts WHERE [ToDoItemUC_FK] = " & CStr(ToDoItemUC) & " AND [ABookUC_FK] NOT IN (" & ContactIDs & ")"
        End If
        Me.InitializeCommand()
        ' The DELETE text runs through the same execute method that the stored-procedure calls
        ' use.
        Me.ExecuteStoredProcedure()
    End Function

    ''' <summary>
    ''' Removes every property link of the item; SaveToDoRelatedProperties and DeleteToDo both call
    ''' it before their other writes.
    ''' </summary>
    Private Function DeleteToDoRelatedProperties(ByVal ToDoItemUC As Integer)

        Me.SQL = "usp_DeleteToDoItemRelatedProperties"
        Me.InitializeCommand()
        Me.AddParameter("@ToDoItemUC_FK", SqlDbType.Int, 4, ToDoItemUC)
        Me.ExecuteStoredProcedure()

    End Function

#End Region


    ''' <summary>
    ''' Returns the DataSet from usp_GetToDoList_ByUser, with its table named after the procedure.
    ''' The four filter flags are passed through unchanged, and the procedure decides how they
    ''' combine.
    ''' </summary>
    Public Function GetToDoList(ByVal UserID As String, ByVal OnlyCompleted As Boolean, _
                                ByVal OnlyCurrent As Boolean, ByVal OnlyOverdue As Boolean, _
                                ByVal IncludeDeleted As Boolean) As DataSet

        Dim RecordSet As New DataSet

        Me.SQL = "usp_GetToDoList_ByUser"
        Me.InitializeCommand()
        ' At the eBasic level an empty user ID is sent instead of the caller's.
        ' At a level not listed in these branches, no @UserID parameter is added at all.
        If clsSYSATRAGlobal.SoftwareLevel = eSoftwareLevel.eBasic Then
            Me.AddParameter("@UserID", SqlDbType.NVarChar, 100, "")
        ElseIf (clsSYSATRAGlobal.SoftwareLevel = eSoftwareLevel.ePro) Or _
            (clsSYSATRAGlobal.SoftwareLevel = eSoftwareLevel.ePremier) Then
            Me.AddParameter("@UserID", SqlDbType.NVarChar, 100, UserID)
        End If
        Me.AddParameter("@OnlyCompleted", SqlDbType.Bit, 1, OnlyCompleted)
        Me.AddParameter("@OnlyCurrent", SqlDbType.Bit, 1, OnlyCurrent)
        Me.AddParameter("@OnlyOverdue", SqlDbType.Bit, 1, OnlyOverdue)
        Me.AddParameter("@IncludeDeleted", SqlDbType.Bit, 1, IncludeDeleted)
        Me.FillDataSet(RecordSet, "usp_GetToDoList_ByUser")

        Return RecordSet

    End Function
    Public Overloads Function UpdateToDo(ByVal ToDoUC As Integer, _
                                ByVal ToDoLayout As String, _
                                ByVal UserID_FK As String) As Boolean
        Const TrueValue = True
        Const FalseValue = False
        Dim ReturnValue As Boolean = FalseValue

        Me.SQL = "usp_UpdateToDoLayout"
        Me.InitializeCommand()
        Me.AddParameter("@ToDoUC", SqlDbType.Int, Len(ToDoUC), ToDoUC)
        Me.AddParameter("@ToDoLayout", SqlDbType.Text, Len(ToDoLayout), ToDoLayout)
        If clsSYSATRAGlobal.SoftwareLevel = eSoftwareLevel.eBasic Then
            Me.AddParameter("@IsPro", SqlDbType.Bit, 1, SqlFormatBooleanValue("False", False))
        Else
            Me.AddParameter("@IsPro", SqlDbType.Bit, 1, SqlFormatBooleanValue("True", False))
        End If

        Me.AddParameter("@UserID", SqlDbType.NVarChar, 20, UserID_FK)
        Me.ExecuteStoredProcedure()

        ReturnValue = TrueValue

        Return ReturnValue

    End Function

    ''' <summary>
    ''' This overload saves a layout and switches off both reminder flags in one statement built as
    ''' SQL text rather than with procedure parameters.
    ''' </summary>
    Public Overloads Function UpdateToDo(ByVal ToDoUC As Integer, _
                        ByVal ToDoLayout As String, _
                        ByVal DismissAppointment As Boolean, _
                        ByVal UserID_FK As String) As Boolean
        Const TrueValue = True
        Const FalseValue = False
        Dim ReturnValue As Boolean = FalseValue

        ' At the eBasic level the layout and reminders live on the shared item
        ' row. At other levels they are stored on the calling user's row in
        ' tblToDoItemRelatedUsers.
        If clsSYSATRAGlobal.SoftwareLevel = eSoftwareLevel.eBasic Then
            ' The layout goes through SQLFormat.Apostrophe before being placed between single
            ' quotes, and the integer key is appended with CStr.
            Me.SQL = "UPDATE [dbo].[tblToDoItems] SET " & _
                    "[ToDoLayout] = '" & SQLFormat.Apostrophe(ToDoLayout) & "'" & _
                    ", [ReminderEmail] = 0" & _
                    ", [ReminderPopup] = 0" & _
                    " WHERE [ToDoItemUC] = " & CStr(ToDoUC)

            Me.InitializeCommand()
            Me.ExecuteStoredProcedure()

        Else
            Me.SQL = "UPDATE [dbo].[tblToDoItemRelatedUsers] SET " & _
                    "ToDoLayout = '" & SQLFormat.Apostrophe(ToDoLayout) & "'" & _
                    ", ToDoItemReminderEmail = 0" & _
                    ", ToDoItemReminderPopup = 0" & _
                    ", ToDoLayoutModified = 1" & _
                    " WHERE [ToDoItemUC_FK] = " & CStr(ToDoUC) & " AND [UserID_FK] = '" & SQLFormat.Apostrophe(UserID_FK) & "'"
            Me.InitializeCommand()
            Me.ExecuteStoredProcedure()
        End If

        ReturnValue = TrueValue

        Return ReturnValue
    End Function

    Public Function UpdateToDoEmailReminder(ByVal ToDoItemUC As Integer, _
                                            ByVal PopUpEnabled As Boolean, _
                                            ByVal UserID_FK As String) As Boolean
        Const TrueValue = True
        Const FalseValue = False
        Dim ReturnValue As Boolean = FalseValue


        Me.SQL = "usp_UpdateToDoEmailReminder"
        Me.InitializeCommand()
        Me.AddParameter("@ToDoItemUC", SqlDbType.Int, Len(ToDoItemUC), ToDoItemUC)
        Me.AddParameter("@ReminderPopup", SqlDbType.Bit, 1, PopUpEnabled)

        If clsSYSATRAGlobal.SoftwareLevel = eSoftwareLevel.eBasic Then
            Me.AddParameter("@IsPro", SqlDbType.Bit, 1, SqlFormatBooleanValue("False", False))
        Else
            Me.AddParameter("@IsPro", SqlDbType.Bit, 1, SqlFormatBooleanValue("True", False))
        End If

        Me.AddParameter("@UserID_FK", SqlDbType.NVarChar, 20, UserID_FK)
        Me.ExecuteStoredProcedure()

        ReturnValue = TrueValue

        Return ReturnValue

    End Function

    ''' <summary>
    ''' Returns True when the row from usp_GetToDoReminderEnabled has either ReminderEmail or
    ''' ReminderPopup set to True. If no row comes back, execution reaches End Function without a
    ''' Return, and the function yields False, the Boolean default.
    ''' </summary>
    Public Function IsToDoReminderEnabled(ByVal ToDoItemUC As Integer, _
                                          ByVal UserID As String) As Boolean
        Dim RecordSet As New DataSet
        Dim DataTable As New DataTable

        Me.SQL = "usp_GetToDoReminderEnabled"
        Me.InitializeCommand()
        Me.AddParameter("@ToDoItemUC", SqlDbType.Int, Len(ToDoItemUC), ToDoItemUC)

        If clsSYSATRAGlobal.SoftwareLevel = eSoftwareLevel.eBasic Then
            Me.AddParameter("@IsPro", SqlDbType.Bit, 1, SqlFormatBooleanValue("False", False))
        Else
            Me.AddParameter("@IsPro", SqlDbType.Bit, 1, SqlFormatBooleanValue("True", False))
        End If

        Me.AddParameter("@UserID_FK", SqlDbType.NVarChar, 20, UserID)
        Me.FillDataSet(RecordSet, "usp_GetToDoReminderEnabled")

        DataTable = RecordSet.Tables("usp_GetToDoReminderEnabled")

        If DataTable.Rows.Count > 0 Then

            ' Or evaluates both comparisons, and only the first row is read.
            If DataTable.Rows(0).Item("ReminderEmail") = True Or _
                DataTable.Rows(0).Item("ReminderPopup") = True Then
                Return True
            Else
                Return False
            End If

        End If

    End Function

    Public Function DoesToDoItemExist(ByVal ToDoItemUC As Integer) As Boolean
        Dim RecordSet As New DataSet
        Dim DataTable As New DataTable

        Me.SQL = "usp_GetToDoItem"
        Me.InitializeCommand()
        Me.AddParameter("@ToDoItemUC", SqlDbType.Int, 4, ToDoItemUC)
        If clsSYSATRAGlobal.SoftwareLevel = eSoftwareLevel.eBasic Then
            Me.AddParameter("@IsPro", SqlDbType.Bit, 1, SqlFormatBooleanValue("False", False))
        Else
            Me.AddParameter("@IsPro", SqlDbType.Bit, 1, SqlFormatBooleanValue("True", False))
        End If

        Me.FillDataSet(RecordSet, "usp_GetToDoItem")

        DataTable = RecordSet.Tables("usp_GetToDoItem")

        If DataTable.Rows.Count > 0 Then
            Return True
        Else
            Return False
        End If

    End Function

    ''' <summary>
    ''' Declared without As, so it returns the Boolean True boxed as Object. Only the user is
    ''' passed, so the reset covers whichever items usp_UpdateToDosResetSynchedFlag selects for that
    ''' user.
    ''' </summary>
    Public Function UpdateToDosSynchFlag(ByVal UserID As String)
        Const TrueValue As Boolean = True
        Const FalseValue As Boolean = False
        Dim ReturnValue As Boolean = FalseValue

        Me.SQL = "usp_UpdateToDosResetSynchedFlag"
        Me.InitializeCommand()
        Me.AddParameter("@UserID", SqlDbType.NVarChar, 100, UserID)
        Me.ExecuteStoredProcedure()

        ReturnValue = TrueValue

        Return ReturnValue
    End Function

    ''' <summary>
    ''' Per-item counterpart of UpdateToDosSynchFlag: it marks one item for one user through
    ''' usp_UpdateToDoAlreadySynched and also returns Object.
    ''' </summary>
    Public Function UpdateToDoSyncFlag(ByVal ToDoItemUC As Integer, ByVal UserID As String)
        Const TrueValue As Boolean = True
        Const FalseValue As Boolean = False
        Dim ReturnValue As Boolean = FalseValue

        Me.SQL = "usp_UpdateToDoAlreadySynched"
        Me.InitializeCommand()
        Me.AddParameter("@ToDoItemUC", SqlDbType.Int, 4, ToDoItemUC)
        Me.AddParameter("@UserID", SqlDbType.NVarChar, 100, UserID)

        Me.ExecuteStoredProcedure()

        ReturnValue = TrueValue

        Return ReturnValue
    End Function

    ''' <summary>
    ''' Sets the saved flag for one item and user through usp_UpdateToDoSavedInOutlook, and returns
    ''' True once the call completes.
    ''' </summary>
    Public Function UpdateToDoSavedInOutlookFlag(ByVal ToDoItemUC As Integer, ByVal UserID As String) As Boolean
        Const TrueValue As Boolean = True
        Const FalseValue As Boolean = False
        Dim ReturnValue As Boolean = FalseValue

        Me.SQL = "usp_UpdateToDoSavedInOutlook"
        Me.InitializeCommand()
        Me.AddParameter("@ToDoItemUC", SqlDbType.Int, 4, ToDoItemUC)
        Me.AddParameter("@UserID", SqlDbType.NVarChar, 100, UserID)

        Me.ExecuteStoredProcedure()

        ReturnValue = TrueValue

        Return ReturnValue
    End Function

    ''' <summary>
    ''' Reads the OutlookAlreadySynched column for one item and user. A missing row and a NULL
    ''' column both give False, so an item never marked reads as not synchronized.
    ''' </summary>
    Public Function IsToDoSynched(ByVal ToDoItemUC As Integer, ByVal UserID As String) As Boolean
        Dim DataSet As New DataSet

        Me.SQL = "usp_IsToDoSynched"
        Me.InitializeCommand()
        Me.AddParameter("@ToDoItemUC", SqlDbType.Int, 4, ToDoItemUC)
        Me.AddParameter("@UserID", SqlDbType.NVarChar, 100, UserID)

        Me.FillDataSet(DataSet, "usp_IsToDoSynched")

        If DataSet.Tables("usp_IsToDoSynched").Rows.Count > 0 Then
            If IsDBNull(DataSet.Tables("usp_IsToDoSynched").Rows(0).Item("OutlookAlreadySynched")) Then
                Return False
            Else
                Return DataSet.Tables("usp_IsToDoSynched").Rows(0).Item("OutlookAlreadySynched")
            End If
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Has the same shape as IsToDoSynched but reads SavedInOutlook; no row or a NULL value gives
    ''' False.
    ''' </summary>
    Public Function IsToDoSavedInOutlook(ByVal ToDoItemUC As Integer, ByVal UserID As String) As Boolean
        Dim DataSet As New DataSet

        Me.SQL = "usp_IsToDoSavedInOutlook"
        Me.InitializeCommand()
        Me.AddParameter("@ToDoItemUC", SqlDbType.Int, 4, ToDoItemUC)
        Me.AddParameter("@UserID", SqlDbType.NVarChar, 100, UserID)

        Me.FillDataSet(DataSet, "usp_IsToDoSavedInOutlook")

        If DataSet.Tables("usp_IsToDoSavedInOutlook").Rows.Count > 0 Then
            If IsDBNull(DataSet.Tables("usp_IsToDoSavedInOutlook").Rows(0).Item("SavedInOutlook")) Then
                Return False
            Else
                Return DataSet.Tables("usp_IsToDoSavedInOutlook").Rows(0).Item("SavedInOutlook")
            End If
        Else
            Return False
        End If

    End Function


    ''' <summary>
    ''' For an existing item, user links absent from the new list are deleted first. Then each
    ''' listed user goes to the insert-else-update procedure with the item's layout, reminder flags
    ''' and reminder time, so every listed user gets the same values. For example, with users a, b
    ''' and c linked and the list "a,d", b and c are removed, then a and d are each written.
    ''' </summary>
    Private Function SaveToDoRelatedUsers(ByVal ToDoItemUC As Integer, ByVal RelatedUsersString As String, ByVal ToDoLayout As String, ByVal ReminderPopup As Boolean, ByVal ReminderEmail As Boolean, ByVal ReminderDateTime As String, Optional ByVal NewToDo As Boolean = False)
        Dim Index As Integer
        Dim List() As String

        If Not NewToDo Then DeleteToDoRelatedUsersNotInCollection(ToDoItemUC, RelatedUsersString)
        ' This check comes after the delete above, so an update with an empty list leaves the item
        ' with no user links.
        If RelatedUsersString = "" Then Exit Function
        If RelatedUsersString = "," Then Exit Function

        List = Split(RelatedUsersString, ",")

        For Index = 0 To UBound(List)

            Me.SQL = "usp_InsertElseUpdateToDoItemRelatedUsersEntry"
            Me.InitializeCommand()
            Me.AddParameter("@ToDoItemUC", SqlDbType.Int, 4, ToDoItemUC)
            ' Entries are passed as Split leaves them, without trimming, so "a, d" sends " d" as a
            ' user ID.
            Me.AddParameter("@UserID", SqlDbType.NVarChar, 20, List(Index))
            Me.AddParameter("@ToDoLayout", SqlDbType.Text, Len(ToDoLayout), ToDoLayout)
            Me.AddParameter("@ReminderPopup", SqlDbType.Bit, 1, ReminderPopup)
            Me.AddParameter("@ReminderEmail", SqlDbType.Bit, 1, ReminderEmail)
            If ReminderDateTime = "" Then
                Me.AddParameter("@ReminderDateTime", SqlDbType.SmallDateTime, 4, "NULL")
            Else
                Me.AddParameter("@ReminderDateTime", SqlDbType.SmallDateTime, 4, CDate(ReminderDateTime))
            End If
            Me.ExecuteStoredProcedure()
        Next
    End Function

    ''' <summary>
    ''' With an empty list, every user link of the item is deleted. Otherwise the list text goes
    ''' through SQLFormat.Apostrophe into a call to dbo.uft_GLB_Str2Tbl with a comma. Rows whose
    ''' UserID_FK is not among the Token values it returns are then deleted.
    ''' </summary>
    Private Function DeleteToDoRelatedUsersNotInCollection(ByVal ToDoItemUC As Integer, ByVal RelatedUsersString As String)

        If RelatedUsersString = "" Then
            Me.SQL = "DELETE FROM tblToDoItemRelatedUsers WHERE [ToDoItemUC_FK] = " & CStr(ToDoItemUC)
        Else
            Me.SQL = "DELETE FROM tblToDoItemRelatedUsers WHERE [ToDoItemUC_FK] = " & CStr(ToDoItemUC) & " AND [UserID_FK] NOT IN " & _
            " (SELECT Token FROM dbo.uft_GLB_Str2Tbl('" & SQLFormat.Apostrophe(RelatedUsersString) & "', ','))"
        End If
        Me.InitializeCommand()
        Me.ExecuteStoredProcedure()
    End Function

    Public Function IsToDoDeleted(ByVal ToDoItemUC As Integer) As Boolean
        Dim DataTable As DataTable
        Me.SQL = "SELECT Deleted FROM tblToDoItems WHERE ToDoItemUC=" & CStr(ToDoItemUC)

        Me.InitializeCommand()
        DataTable = Me.GetDataTable
        If DataTable.Rows.Count > 0 Then
            IsToDoDeleted = FenriLio.Functions.DataFormat.GetBooleanFromString(DataTable.Rows(0).Item("Deleted") & "")
        End If
    End Function
End Class
