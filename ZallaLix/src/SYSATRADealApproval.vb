''' <summary>
''' Records deal approval history and reads back the latest approval status for a deal, using stored
''' procedures run through the inherited command helpers. Each method sets SQL first, calls
''' InitializeCommand, and then adds parameters before executing. SaveDealApprovalHistory assigns a
''' new DealApprovalUC when the current one is 0 under Val, which covers blank and "0". It then
''' inserts the row and returns True once the procedure call comes back. GetLatestSavedStatus takes
''' the first column of the first row and turns DBNull into 0. When no row comes back, the function
''' reaches its end and returns Long's default, 0.
''' </summary>
Public Class SYSATRADealApproval
    Inherits SYSATRABase


    Sub New(ByVal Company As String, ByVal Application As String)
        MyBase.New(Company, Application)
    End Sub

    Public Sub Dispose()
        MyBase.Dispose()
    End Sub

    Public Function SaveDealApprovalHistory(ByVal approval As clsDealApproval) As Boolean

        If Val(approval.DealApprovalUC) = 0 Then
            approval.DealApprovalUC = GetNextUniqueCode("tblDealApproval", "DealApprovalUC", "", 0L, False)
        End If

        With approval

            SQL = "usp_AddDealApproval"

            InitializeCommand()

            AddParameter("@DealApprovalUC", SqlDbType.Int, 4, SqlFormatNumberValue(.DealApprovalUC, True, -1))
            AddParameter("@DealApprovalDealUC_FK", SqlDbType.Int, 4, SqlFormatNumberValue(.DealApprovalDealUC_FK, True, -1))
            AddParameter("@DealApprovalStatusUC_FK", SqlDbType.Int, 4, SqlFormatNumberValue(.DealApprovalStatusUC_FK, True, -1))
            AddParameter("@DealApprovalABookUC_FK", SqlDbType.Int, 4, SqlFormatNumberValue(.DealApprovalABookUC_FK, True, -1))
            AddParameter("@DealApprovalDateTime", SqlDbType.DateTime, 8, SqlFormatDateValue(.DealApprovalDateTime))
            AddParameter("@DealApprovalNotes", SqlDbType.NVarChar, 4000, SqlFormatCharValue(.DealApprovalNotes))

            ExecuteStoredProcedure()

            Return True

        End With
    End Function

    Public Function GetLatestSavedStatus(ByVal dealuc As Long) As Long
        Dim ds As New DataSet
        Dim dt As New DataTable

        SQL = "usp_GetLatestDealApprovalStatus"

        InitializeCommand()
        AddParameter("@dealuc", SqlDbType.Int, 4, SqlFormatNumberValue(CStr(dealuc), True, -1))
        FillDataSet(ds, "usp_GetLatestDealApprovalStatus")

        dt = ds.Tables("usp_GetLatestDealApprovalStatus")
        If dt.Rows.Count > 0 Then
            If IsDBNull(dt.Rows(0)(0)) Then
                Return 0
            Else
                Return dt.Rows(0)(0)
            End If
        End If

    End Function


End Class
