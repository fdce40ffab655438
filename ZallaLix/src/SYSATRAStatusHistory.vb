' Reads, adds and deletes status history entries for deals by calling stored procedures through
' the members inherited from SYSATRABase. Each operation follows the same order: set SQL to a
' procedure name, call InitializeCommand, add the parameters, then run it with
' ExecuteStoredProcedure or FillDataSet. These steps share the command state held by the base
' object, so the order cannot be changed. A single entry is saved through SaveStatusHistory, which
' assigns the new code and entry time before calling AddStatusHistory. A whole deal's history is
' saved by deleting every existing entry and adding each collection item again. Reads turn each
' result row into a clsStatusHistory through one shared helper.
Imports ZallaLix.Global
Imports System.Data.SqlClient
Imports System.Data
Imports FenriLio

Public Class SYSATRAStatusHistory
    Inherits SYSATRABase


    ' ********************************************************************************
    '   INSTANCE CONSTRUCTOR
    ' ********************************************************************************
    Public Sub New(ByVal Company As String, ByVal Application As String)
        ' ********************************************************************************
        ' Intent:  New Instance constructor.
        ' Results: Initializes _Company, _Application
        ' ********************************************************************************
        MyBase.New(Company, Application)
    End Sub


    ' ********************************************************************************
    '   INSTANCE DESTRUCTOR
    ' ********************************************************************************
    Public Overloads Sub Dispose()
        ' ********************************************************************************
        ' Intent:  Disposes of current instance.
        ' Results: The CurrentInstance is destroyed.
        ' ********************************************************************************
        MyBase.Dispose()
    End Sub

    Public Function DeleteStatusHistory(ByVal statusHistoryUC As Long) As Boolean

        ' SQL must be set before InitializeCommand, which builds the command from it; parameters
        ' are added only after that.
        Me.SQL = "usp_DeleteStatusHistoryEntry"
        InitializeCommand()


        ' The Long is passed to SqlFormatNumberValue as a String, the same form used for the
        ' string codes in AddStatusHistory.
        AddParameter("@StatusHistoryUC", SqlDbType.Int, 4, SqlFormatNumberValue(CType(statusHistoryUC, String), True, -1))
        Me.ExecuteStoredProcedure()
        Return True
    End Function

    
    ''' <summary>
    ''' Only an entry whose code evaluates to 0 is stored. Val returns 0 for a blank or non-numeric
    ''' code, so such an entry counts as new. For any other code nothing is written and the function
    ''' ends without reaching a Return, so it returns False.
    ''' </summary>
    Public Function SaveStatusHistory(ByVal statushistory As clsStatusHistory) As Boolean
        ' ********************************************************************************
        ' Intent:  Save the status history table
        ' Results: 
        ' ********************************************************************************

        If Val(statushistory.StatusHistoryUC) = 0 Then
            ' The new code is written back into the caller's object, so after a save the caller
            ' holds the code that was stored.
            statushistory.StatusHistoryUC = GetNextUniqueCode("tblStatusHistory", "StatusHistoryUC", "", 0, False)
            ' The entry time is always replaced with the current time in this format, whatever the
            ' caller set, and is then sent through SqlFormatDateValue.
            statushistory.StatusHistoryDateTimeEntered = GlobalFunctions.GetNow("M/d/yyyy h:mm:ss tt")
            Return AddStatusHistory(statushistory)
        End If
    End Function
    ''' <summary>
    ''' Writes the object exactly as given. Unlike SaveStatusHistory, it neither assigns a code nor
    ''' stamps the time, so callers must fill both.
    ''' </summary>
    Public Function AddStatusHistory(ByVal statusHistory As clsStatusHistory) As Boolean
        ' ********************************************************************************
        ' Intent:  Save the status history
        ' Results: 
        ' ********************************************************************************

        Me.SQL = "usp_AddStatusHistoryEntry"
        InitializeCommand()

        ' Define procedure parameters for each table fields.
        AddParameter("@StatusHistoryUC", SqlDbType.Int, 4, SqlFormatNumberValue(statusHistory.StatusHistoryUC, True, -1))
        AddParameter("@StatusHistoryStatusUC_FK", SqlDbType.Int, 4, SqlFormatNumberValue(statusHistory.StatusHistoryStatusUC_FK, True, -1))
        AddParameter("@StatusHistoryDealUC_FK", SqlDbType.Int, 4, SqlFormatNumberValue(statusHistory.StatusHistoryDealUC_FK, True, -1))
        AddParameter("@StatusHistoryDateTimeEntered", SqlDbType.DateTime, 8, SqlFormatDateValue(statusHistory.StatusHistoryDateTimeEntered))
        AddParameter("@StatusHistoryWhoEnteredLogin_FK", SqlDbType.VarChar, 100, SqlFormatCharValue(statusHistory.StatusHistoryWhoEnteredLogin_FK))

        Me.ExecuteStoredProcedure()
        Return True
    End Function


    ''' <summary>
    ''' Removes every status history entry for the deal, not a single entry.
    ''' </summary>
    Public Function DeleteStatusHistoryCollection(ByVal dealUC As Long) As Boolean


        Me.SQL = "usp_DeleteStatusHistoryEntries"
        InitializeCommand()


        AddParameter("@DealUC", SqlDbType.Int, 4, SqlFormatNumberValue(CType(dealUC, String), True, -1))
        Me.ExecuteStoredProcedure()
        Return True
    End Function
    ''' <summary>
    ''' The dealUC argument is used only for the delete. Each added row keeps its own
    ''' StatusHistoryDealUC_FK. An empty collection leaves the deal with no history.
    ''' </summary>
    Public Function SaveStatusHistoryCollection(ByVal dealUC As Long, ByVal StatusHistoryCol As clsStatusHistoryCollection) As Boolean
        Dim statushistory As New clsStatusHistory
        ' The delete runs first so that entries already in the collection are not stored a second
        ' time.
        DeleteStatusHistoryCollection(dealUC)
        For Each statushistory In StatusHistoryCol
            ' Entries go through AddStatusHistory rather than SaveStatusHistory, so their existing
            ' codes and times are kept.
            AddStatusHistory(statushistory)
        Next
        Return True
    End Function


    Public Function GetStatusHistoryByDealCollection(ByVal DealUC As Long) As clsStatusHistoryCollection
        ' ********************************************************************************
        ' Intent:  Find existing Status History by deal.
        ' Results: read data by calling the usp_GetStatusHistoryByDeal stored procedure.
        ' ********************************************************************************
        Dim ds As New DataSet
        Dim StatusHistoryCol As New clsStatusHistoryCollection
        Dim table As DataTable
        Me.SQL = "usp_GetStatusHistoryByDeal"
        InitializeCommand()
        AddParameter("@DealUC", SqlDbType.Int, 4, DealUC)

        FillDataSet(ds, "usp_GetStatusHistoryByDeal")
        ' The table is read by the same name that was given to FillDataSet.
        table = ds.Tables("usp_GetStatusHistoryByDeal")

        ' When no rows come back, the caller gets an empty collection rather than Nothing.
        If table.Rows.Count > 0 Then
            For i As Integer = 0 To table.Rows.Count - 1
                ' Entries are appended in the order the procedure returns them.
                AddStatusHistoryRowToCollection(table.Rows(i), StatusHistoryCol)
            Next
        End If
        Return StatusHistoryCol
    End Function


    Public Function GetStatusHistory(ByVal UniqueCode As Long) As clsStatusHistory
        ' ********************************************************************************
        ' Intent:  Find existing StatusHistory entry attached to the deal.
        ' Results: read data by calling the usp_GetStatusHistoryEntry stored procedure.
        ' ********************************************************************************
        Dim ds As New DataSet
        Me.SQL = "usp_GetStatusHistoryEntry"
        InitializeCommand()
        AddParameter("@StatusHistoryUC", SqlDbType.Int, 4, UniqueCode)

        FillDataSet(ds, "usp_GetStatusHistoryEntry")
        Dim table As DataTable = ds.Tables("usp_GetStatusHistoryEntry")
        ' When no row matches, a blank new object is returned, so callers should check its code
        ' rather than test for Nothing.
        If table.Rows.Count > 0 Then
            Return ConvertStatusHistoryDataRowToClass(table.Rows(0))
        Else
            Return New clsStatusHistory
        End If
    End Function


#Region " Helper Functions "
    ' ********************************************************************************
    '   PRIVATE MEMBER FUNCTIONS
    ' ********************************************************************************

    Private Function ConvertStatusHistoryDataRowToClass(ByVal row As DataRow) As clsStatusHistory
        ' ********************************************************************************
        ' Intent:  Copies the data from a DataRow (contained with a Dataset) to the StatusHistory Class.
        ' Results: StatusHistory properties are set from the row.
        ' ********************************************************************************
        Dim StatusHistory As New clsStatusHistory()
        ' Set StatusHistory Properties from DataSet row.
        StatusHistory.StatusHistoryUC = row("StatusHistoryUC")
        ' Appending "" turns a DBNull column into an empty string. StatusHistoryUC above is
        ' assigned without it and gets no such conversion.
        StatusHistory.StatusHistoryStatusUC_FK = row("StatusHistoryStatusUC_FK") & ""
        StatusHistory.StatusHistoryDealUC_FK = row("StatusHistoryDealUC_FK") & ""
        StatusHistory.StatusHistoryWhoEnteredLogin_FK = row("StatusHistoryWhoEnteredLogin_FK") & ""
        StatusHistory.StatusHistoryDateTimeEntered = row("StatusHistoryDateTimeEntered") & ""
        Return StatusHistory
    End Function


    ''' <summary>
    ''' Both read methods use this helper, so a change in the column mapping applies to both.
    ''' </summary>
    Private Sub AddStatusHistoryRowToCollection(ByVal row As DataRow, ByVal coll As clsStatusHistoryCollection)
        ' ********************************************************************************
        ' Intent:  Adds the given Item to the Collection of Items
        ' Results: The Item is added to the collection.
        ' ********************************************************************************
        Dim StatusHistory As clsStatusHistory = ConvertStatusHistoryDataRowToClass(row)
        coll.Add(StatusHistory)
    End Sub

#End Region


End Class
