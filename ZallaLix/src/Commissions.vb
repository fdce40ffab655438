' Loads, saves and deletes commission records and their detail rows through stored procedures, and
' answers a few lookups about business amount, deal and who may view a commission.
' SYSATRACommissions reads one commission for a table and record key pair and fills its detail
' collection through SYSATRACommissionDetails. Saving takes the same path: the header is written
' first, then the details under the header's key. Every database call uses inherited state in a
' fixed order: SQL is set, InitializeCommand is called, parameters are added, then FillDataSet or
' ExecuteStoredProcedure runs. SQL is an inherited field shared by all methods of one instance. A
' key of 0 marks a record not yet stored, and a new key comes from GetNextUniqueCode before the
' insert.
Option Strict Off
Option Explicit On

Imports System.Data.SqlClient
Imports FenriLio.Functions

''' <summary>
''' Data access for commission headers. Each public method issues one database call through the
''' inherited command, except SaveCommission, which also hands the detail rows to
''' SYSATRACommissionDetails.
''' </summary>
Public Class SYSATRACommissions
    Inherits SYSATRABase

    ''' <summary>
    ''' Company and application go straight to the base class, since this class declares no fields
    ''' of its own.
    ''' </summary>
    Public Sub New(ByVal Company As String, ByVal Application As String)
        MyBase.New(Company, Application)
    End Sub

    Public Overloads Sub Dispose()
        MyBase.Dispose()
    End Sub

    ''' <summary>
    ''' Looks up the single commission attached to a table key and record key pair. It returns
    ''' Nothing when the procedure yields no row, and otherwise reads only the first row.
    ''' </summary>
    Public Function GetCommission(ByVal CommissionTableUC_FK As Integer, ByVal CommissionRecordUC_FK As Integer) As clsCommissions
        Dim ds As New DataSet
        Dim dt As New DataTable
        Dim NewCommission As clsCommissions
        ' A separate data-access object handles the detail rows, so loading them leaves the SQL
        ' and parameters held by this instance untouched.
        Dim oSYSATRACommissionDetails As New SYSATRACommissionDetails("TalneVio LLC", "TalneVio")

        SQL = "usp_GetCommission"

        InitializeCommand()
        AddParameter("@CommissionTableUC_FK", SqlDbType.Int, 4, CommissionTableUC_FK)
        AddParameter("@CommissionRecordUC_FK", SqlDbType.Int, 4, CommissionRecordUC_FK)
        FillDataSet(ds, "usp_GetCommission")

        NewCommission = New clsCommissions
        dt = ds.Tables("usp_GetCommission")

        If dt.Rows.Count > 0 Then
            NewCommission.CommissionUC = CInt(dt.Rows(0).Item("CommissionUC"))
            NewCommission.CommissionDealUC_FK = CInt(dt.Rows(0).Item("CommissionDealUC_FK"))
            ' The table and record keys are copied from the arguments rather than read from the
            ' row, because they were the lookup criteria.
            NewCommission.CommissionTableUC_FK = CommissionTableUC_FK
            NewCommission.CommissionRecordUC_FK = CommissionRecordUC_FK
            ' Appending an empty string turns a DBNull into "" before Val, so a null amount
            ' becomes 0; for example, a null business amount reads as 0 while "1250.5" reads as
            ' 1250.5.
            NewCommission.CommissionBusinessAmount = Val(dt.Rows(0).Item("CommissionBusinessAmount") & "")
            NewCommission.CommissionFeePercent = Val(dt.Rows(0).Item("CommissionFeePercent") & "")
            NewCommission.CommissionFeeDollar = Val(dt.Rows(0).Item("CommissionFeeDollar") & "")
            NewCommission.CommissionFeeEnteredValue = CInt(dt.Rows(0).Item("CommissionFeeEnteredValue"))
            ' The same & "" pattern keeps null logins and timestamps as empty strings instead of
            ' DBNull.
            NewCommission.CommissionWhoEnteredUserLogin_FK = dt.Rows(0).Item("CommissionWhoEnteredUserLogin_FK") & ""
            NewCommission.CommissionDateTimeEntered = dt.Rows(0).Item("CommissionDateTimeEntered") & ""
            NewCommission.CommissionWhoModifiedUserLogin_FK = dt.Rows(0).Item("CommissionWhoModifiedUserLogin_FK") & ""
            NewCommission.CommissionDateTimeModified = dt.Rows(0).Item("CommissionDateTimeModified") & ""
            NewCommission.TotalThirdPartySplits = dt.Rows(0).Item("TotalThirdPartySplits") & ""
            NewCommission.TotalInternalSplits = dt.Rows(0).Item("TotalInternalSplits") & ""
            ' Details are fetched by the commission key read above, so this step must follow the
            ' assignment of CommissionUC.
            NewCommission.CommissionDetailsCollection = oSYSATRACommissionDetails.GetCommissionDetailsCollection(NewCommission.CommissionUC)
        Else
            NewCommission = Nothing
        End If

        Return NewCommission
    End Function

    ''' <summary>
    ''' Inserts when CommissionUC is 0 and updates otherwise, then saves the detail collection in
    ''' both cases. The return value is the commission key on either path.
    ''' </summary>
    Public Function SaveCommission(ByVal MyCommission As clsCommissions) As Long
        Dim oSYSATRACommissionDetails As New SYSATRACommissionDetails("TalneVio LLC", "TalneVio")
        Dim ReturnValue As Long

        If MyCommission.CommissionUC = 0 Then
            ' The key is set on the passed object before the insert. The caller's object therefore
            ' carries the new key afterwards, and the details saved below are linked to it.
            MyCommission.CommissionUC = GetNextUniqueCode("tblCommissions", "CommissionUC", "", 0, False)
            ReturnValue = AddCommission(MyCommission)
        Else
            ReturnValue = UpdateCommission(MyCommission)
        End If

        ' Runs only after the header is stored, so new detail rows reference a commission key that
        ' has already been assigned. The details object first removes stored rows missing from the
        ' collection, then saves the rest.
        oSYSATRACommissionDetails.SaveCommissionDetailsCollection(MyCommission.CommissionUC, MyCommission.CommissionDetailsCollection)
        Return ReturnValue
    End Function

    Private Function AddCommission(ByVal MyCommission As clsCommissions) As Long

        SQL = "usp_AddCommission"
        InitializeCommand()
        ' The key chosen in SaveCommission is sent explicitly, which is why this method can return
        ' it without reading anything back.
        AddParameter("@CommissionUC", SqlDbType.Int, 4, MyCommission.CommissionUC)
        AddParameter("@CommissionDealUC_FK", SqlDbType.Int, 4, MyCommission.CommissionDealUC_FK)
        AddParameter("@CommissionTableUC_FK", SqlDbType.Int, 4, MyCommission.CommissionTableUC_FK)
        AddParameter("@CommissionRecordUC_FK", SqlDbType.Int, 4, MyCommission.CommissionRecordUC_FK)
        ' Money values pass through SqlFormatNumberValue with -1 and percentages with 4 before
        ' being bound. UpdateCommission uses the same arguments, so both paths format alike.
        AddParameter("@CommissionBusinessAmount", SqlDbType.Money, 8, GlobalFunctions.SqlFormatNumberValue(MyCommission.CommissionBusinessAmount, True, -1))
        AddParameter("@CommissionFeePercent", SqlDbType.SmallMoney, 4, GlobalFunctions.SqlFormatNumberValue(MyCommission.CommissionFeePercent, True, 4))
        AddParameter("@CommissionFeeDollar", SqlDbType.Money, 8, GlobalFunctions.SqlFormatNumberValue(MyCommission.CommissionFeeDollar, True, -1))
        AddParameter("@CommissionFeeEnteredValue", SqlDbType.Int, 4, MyCommission.CommissionFeeEnteredValue)
        ' Only the entering login is sent on insert; UpdateCommission sends the modifying login
        ' instead.
        AddParameter("@CommissionWhoEnteredUserLogin_FK", SqlDbType.VarChar, 20, MyCommission.CommissionWhoEnteredUserLogin_FK)
        ExecuteStoredProcedure()

        Return MyCommission.CommissionUC
    End Function

    Private Function UpdateCommission(ByVal MyCommission As clsCommissions) As Long

        SQL = "usp_UpdateCommission"
        InitializeCommand()
        ' The deal, table and record keys are not sent on update. This call passes only the key,
        ' the amounts, the entered value and the modifier login.
        AddParameter("@CommissionUC", SqlDbType.Int, 4, MyCommission.CommissionUC)
        AddParameter("@CommissionBusinessamount", SqlDbType.Money, 8, GlobalFunctions.SqlFormatNumberValue(MyCommission.CommissionBusinessAmount, True, -1))
        AddParameter("@CommissionFeePercent", SqlDbType.SmallMoney, 4, GlobalFunctions.SqlFormatNumberValue(MyCommission.CommissionFeePercent, True, 4))
        AddParameter("@CommissionFeeDollar", SqlDbType.Money, 8, GlobalFunctions.SqlFormatNumberValue(MyCommission.CommissionFeeDollar, True, -1))
        AddParameter("@CommissionFeeEnteredValue", SqlDbType.Int, 4, MyCommission.CommissionFeeEnteredValue)
        AddParameter("@CommissionWhoModifiedUserLogin_FK", SqlDbType.VarChar, 20, MyCommission.CommissionWhoModifiedUserLogin_FK)
        ExecuteStoredProcedure()

        Return MyCommission.CommissionUC
    End Function

    ''' <summary>
    ''' Returns the business amount as text for a table and record pair. A null column becomes "",
    ''' and no row yields the number 0, which Option Strict Off converts to "0".
    ''' </summary>
    Public Function GetBusinessAmount(ByVal TableUC_FK As Object, ByVal RecordUC_FK As Object) As String
        Dim ds As New DataSet

        SQL = "usp_GetBusinessAmount"
        InitializeCommand()
        AddParameter("@TableUC_FK", SqlDbType.Int, 4, TableUC_FK)
        AddParameter("@RecordUC_FK", SqlDbType.Int, 4, RecordUC_FK)
        FillDataSet(ds, "BusinessAmount")

        If ds.Tables("BusinessAmount").Rows.Count > 0 Then
            GetBusinessAmount = ds.Tables("BusinessAmount").Rows(0).Item("BusinessAmount") & ""
        Else
            GetBusinessAmount = 0
        End If
    End Function

    ''' <summary>
    ''' Maps a table and record pair to its deal key, and a null DealUC gives 0. When no row comes
    ''' back, the function result is never assigned, so it also returns the Integer default of 0.
    ''' </summary>
    Public Function GetDealUC(ByVal TableUC_FK As Integer, ByVal RecordUC_FK As Integer) As Integer
        Dim ds As New DataSet

        SQL = "usp_GetDealUCFromTableUCAndRecordUC"
        InitializeCommand()
        AddParameter("@TableUC_FK", SqlDbType.Int, 4, TableUC_FK)
        AddParameter("@RecordUC_FK", SqlDbType.Int, 4, RecordUC_FK)
        FillDataSet(ds, "GetDealUC")

        If ds.Tables("GetDealUC").Rows.Count > 0 Then
            If Not (IsDBNull(ds.Tables("GetDealUC").Rows(0).Item("DealUC"))) Then
                GetDealUC = CInt(ds.Tables("GetDealUC").Rows(0).Item("DealUC"))
            Else
                GetDealUC = 0
            End If
        End If
    End Function

    ''' <summary>
    ''' Returns True whenever ExecuteStoredProcedure returns, so the result says nothing about
    ''' whether a row was removed.
    ''' </summary>
    Public Function DeleteCommission(ByVal CommissionUC As Integer) As Boolean
        SQL = "usp_DeleteCommission"
        InitializeCommand()
        AddParameter("@CommissionUC", SqlDbType.Int, 4, CommissionUC)
        ExecuteStoredProcedure()
        Return True
    End Function

    ''' <summary>
    ''' Any row returned counts as the user holding a split, and the row's contents are ignored.
    ''' </summary>
    Public Function IsUserSplitOnCommission(ByVal CurrentUserContactUC As Integer, ByVal TableUC_FK As Integer, ByVal RecordUC_FK As Integer) As Boolean
        Dim ds As New DataSet

        SQL = "usp_IsUserSplitOnCommission"
        InitializeCommand()
        AddParameter("@CurrentUserContactUC", SqlDbType.Int, 4, CurrentUserContactUC)
        AddParameter("@TableUC_FK", SqlDbType.Int, 4, TableUC_FK)
        AddParameter("@RecordUC_FK", SqlDbType.Int, 4, RecordUC_FK)
        FillDataSet(ds, "usp_IsUserSplitOnCommission")
        Return ds.Tables("usp_IsUserSplitOnCommission").Rows.Count > 0
    End Function

    ''' <summary>
    ''' Only a first row with a non-null CanViewCommission equal to True grants access. An empty
    ''' result, a null flag or any other value denies it.
    ''' </summary>
    Public Function CanUserViewThisCommission(DealUC As Integer, ABookUCs As String, TableUC As Integer, RecordUC As Integer) As Boolean
        Dim ds As New DataSet

        SQL = "usp_CanViewCommissionOnThisDeal"
        InitializeCommand()
        AddParameter("@DealUC", SqlDbType.Int, 4, DealUC)
        ' ABookUCs is passed through unchanged as a single text parameter of up to 4000
        ' characters.
        AddParameter("@ABookUCs", SqlDbType.VarChar, 4000, ABookUCs)
        AddParameter("@TableUC", SqlDbType.Int, 4, TableUC)
        AddParameter("@RecordUC", SqlDbType.Int, 4, RecordUC)
        FillDataSet(ds, "CanViewCommission")

        ' The result table is read by index 0 rather than by the name given to FillDataSet.
        If ds.Tables(0).Rows.Count > 0 Then
            If Not (IsDBNull(ds.Tables(0).Rows(0).Item("CanViewCommission"))) Then
                If ds.Tables(0).Rows(0).Item("CanViewCommission") = True Then
                    Return True
                Else
                    Return False
                End If
            Else
                Return False
            End If
        Else
            Return False
        End If

    End Function
End Class

''' <summary>
''' Data access for the detail rows of one commission. SYSATRACommissions uses it to load and save
''' the whole set at once, and it also offers single-row operations.
''' </summary>
Public Class SYSATRACommissionDetails
    Inherits SYSATRABase

    Public Sub New(ByVal Company As String, ByVal Application As String)
        MyBase.New(Company, Application)
    End Sub

    Public Overloads Sub Dispose()
        MyBase.Dispose()
    End Sub

    ''' <summary>
    ''' Same rule as the header: key 0 means insert with a fresh key from GetNextUniqueCode, any
    ''' other key means update, and the key is returned either way.
    ''' </summary>
    Public Function SaveCommissionDetails(ByVal CommissionDetails As clsCommissionDetails) As Long

        If CommissionDetails.CommissionDetailsUC = 0 Then
            ' Setting the key on the object itself lets SaveCommissionDetailsCollection and other
            ' callers see the stored key after the call.
            CommissionDetails.CommissionDetailsUC = GetNextUniqueCode("tblCommissionDetails", "CommissionDetailsUC", "", 0, False)
            SaveCommissionDetails = AddCommissionDetails(CommissionDetails)
        Else
            SaveCommissionDetails = UpdateCommissionDetails(CommissionDetails)
        End If

    End Function

    Public Function AddCommissionDetails(ByVal CommissionDetails As clsCommissionDetails) As Long

        SQL = "usp_AddCommissionDetails"
        InitializeCommand()
        AddParameter("@CommissionDetailsUC", SqlDbType.Int, 4, CommissionDetails.CommissionDetailsUC)
        AddParameter("@CommissionDetailsCommissionUC_FK", SqlDbType.Int, 4, CommissionDetails.CommissionUC_FK)
        AddParameter("@CommissionDetailsCommissionBreakDownTypeUC_FK", SqlDbType.Int, 4, CommissionDetails.CommissionDetailsCommissionBreakDownTypeUC_FK)
        AddParameter("@CommissionDetailsContactUC_FK", SqlDbType.Int, 4, CommissionDetails.CommissionDetailsContactUC_FK)
        AddParameter("@CommissionDetailsFeeAmount", SqlDbType.Money, 8, GlobalFunctions.SqlFormatNumberValue(CommissionDetails.CommissionDetailsFeeAmount, True, -1))
        AddParameter("@CommissionDetailsFeePercent", SqlDbType.SmallMoney, 4, GlobalFunctions.SqlFormatNumberValue(CommissionDetails.CommissionDetailsFeePercent, True, 4))
        ' Only the insert path sends the percent-type key through SqlFormatNumberValue;
        ' UpdateCommissionDetails binds it as is.
        AddParameter("@CommissionDetailsCommissionPercentTypeUC_FK", SqlDbType.Int, 4, GlobalFunctions.SqlFormatNumberValue(CommissionDetails.CommissionDetailsCommissionPercentTypeUC_FK, True, -1))
        AddParameter("@CommissionDetailsNotes", SqlDbType.VarChar, 5000, CommissionDetails.CommissionDetailsNotes)
        AddParameter("@CommissionDetailsEnteredValue", SqlDbType.Int, 4, CommissionDetails.CommissionDetailsEnteredValue)
        ExecuteStoredProcedure()

        Return CommissionDetails.CommissionDetailsUC
    End Function

    Public Function UpdateCommissionDetails(ByVal CommissionDetails As clsCommissionDetails) As Long
        SQL = "usp_UpdateCommissionDetails"
        InitializeCommand()
        AddParameter("@CommissionDetailsUC", SqlDbType.Int, 4, CommissionDetails.CommissionDetailsUC)
        AddParameter("@CommissionDetailsCommissionUC_FK", SqlDbType.Int, 4, CommissionDetails.CommissionUC_FK)
        AddParameter("@CommissionDetailsCommissionBreakDownTypeUC_FK", SqlDbType.Int, 4, CommissionDetails.CommissionDetailsCommissionBreakDownTypeUC_FK)
        AddParameter("@CommissionDetailsContactUC_FK", SqlDbType.Int, 4, CommissionDetails.CommissionDetailsContactUC_FK)
        AddParameter("@CommissionDetailsFeeAmount", SqlDbType.Money, 8, GlobalFunctions.SqlFormatNumberValue(CommissionDetails.CommissionDetailsFeeAmount, True, -1))
        AddParameter("@CommissionDetailsFeePercent", SqlDbType.SmallMoney, 4, GlobalFunctions.SqlFormatNumberValue(CommissionDetails.CommissionDetailsFeePercent, True, 4))
        AddParameter("@CommissionDetailsCommissionPercentTypeUC_FK", SqlDbType.Int, 4, CommissionDetails.CommissionDetailsCommissionPercentTypeUC_FK)
        AddParameter("@CommissionDetailsNotes", SqlDbType.VarChar, 5000, CommissionDetails.CommissionDetailsNotes)
        AddParameter("@CommissionDetailsEnteredValue", SqlDbType.Int, 4, CommissionDetails.CommissionDetailsEnteredValue)
        ExecuteStoredProcedure()

        Return CommissionDetails.CommissionDetailsUC
    End Function

    ''' <summary>
    ''' The function result is never assigned, so callers receive Nothing.
    ''' </summary>
    Public Function DeleteCommissionDetails(ByVal CommissionDetailsUC As Integer) As Object
        SQL = "usp_DeleteCommissionDetails"
        InitializeCommand()
        AddParameter("@CommissionDetailsUC", SqlDbType.Int, 4, CommissionDetailsUC)
        ExecuteStoredProcedure()
    End Function

    ''' <summary>
    ''' Builds one clsCommissionDetails per returned row. With no rows the collection is empty
    ''' rather than Nothing, so callers such as GetCommission can loop over it without a check.
    ''' </summary>
    Public Function GetCommissionDetailsCollection(ByVal CommissionUC_FK As Integer) As clsCommissionDetailsCollection
        Dim ds As New DataSet
        Dim dt As New DataTable
        Dim Count As Integer
        Dim CommissionDetails As clsCommissionDetails

        SQL = "usp_GetCommissionDetails"
        InitializeCommand()
        AddParameter("@CommissionUC_FK", SqlDbType.Int, 4, CommissionUC_FK)
        FillDataSet(ds, "CommissionDetails")

        Dim CommissionDetailsCollection As New clsCommissionDetailsCollection
        If ds.Tables("CommissionDetails").Rows.Count > 0 Then
            dt = ds.Tables("CommissionDetails")
            For Count = 0 To dt.Rows.Count - 1
                CommissionDetails = New clsCommissionDetails

                ' These columns are assigned without explicit conversion and rely on Option Strict
                ' Off to coerce them to the property types. Only Notes is guarded against DBNull
                ' with & "".
                CommissionDetails.CommissionDetailsUC = dt.Rows(Count).Item("CommissionDetailsUC")
                ' The foreign key comes from the argument, matching the filter used for the query.
                CommissionDetails.CommissionUC_FK = CommissionUC_FK
                CommissionDetails.CommissionDetailsCommissionBreakDownTypeUC_FK = dt.Rows(Count).Item("CommissionDetailsCommissionBreakDownTypeUC_FK")
                CommissionDetails.CommissionDetailsContactUC_FK = dt.Rows(Count).Item("CommissionDetailsContactUC_FK")
                CommissionDetails.CommissionDetailsFeeAmount = dt.Rows(Count).Item("CommissionDetailsFeeAmount")
                CommissionDetails.CommissionDetailsFeePercent = dt.Rows(Count).Item("CommissionDetailsFeePercent")
                CommissionDetails.CommissionDetailsCommissionPercentTypeUC_FK = dt.Rows(Count).Item("CommissionDetailsCommissionPercentTypeUC_FK")
                CommissionDetails.CommissionDetailsNotes = dt.Rows(Count).Item("CommissionDetailsNotes") & ""
                CommissionDetails.CommissionDetailsEnteredValue = dt.Rows(Count).Item("CommissionDetailsEnteredValue")

                CommissionDetailsCollection.Add(CommissionDetails)
            Next
        End If


        Return CommissionDetailsCollection
    End Function

    ''' <summary>
    ''' Makes the database hold exactly the collection's rows for CommissionUC. Stale rows are
    ''' deleted first, then each item is inserted or updated.
    ''' </summary>
    Public Function SaveCommissionDetailsCollection(ByVal CommissionUC As Integer, ByVal CommissionDetailsCollection As clsCommissionDetailsCollection) As Boolean
        Dim CommissionDetails As clsCommissionDetails

        'first get the record IDs of all records linked to this CommissionUC in the db.
        'then compare to the data in the collection and remove any that are not in the collection
        DeleteCommissionDetailsNotInCollection(CommissionUC, CommissionDetailsCollection)

        'save each item in the collection, adding a new record where CommissionDetailsUC = 0
        For Each CommissionDetails In CommissionDetailsCollection
            ' Each item is pointed at CommissionUC before saving, so items built before their
            ' commission had a key still end up linked to it.
            CommissionDetails.CommissionUC_FK = CommissionUC
            SaveCommissionDetails(CommissionDetails)
        Next
        Return True

    End Function

    ''' <summary>
    ''' Builds a comma-separated list of the keys of items already stored, then deletes this
    ''' commission's detail rows whose key is not in that list. For items with keys 5 and 9, the
    ''' statement ends with NOT IN (5,9).
    ''' </summary>
    Public Function DeleteCommissionDetailsNotInCollection(ByVal CommissionUC As Integer, ByVal CommissionDetailsCollection As clsCommissionDetailsCollection) As Object
        Dim CommissionDetails As clsCommissionDetails
        Dim CommissionDetailsUCs As String
        For Each CommissionDetails In CommissionDetailsCollection
            ' Items with key 0 have no row yet, so they are left out of the list. Because this
            ' runs before the save loop, rows inserted afterwards are never candidates for
            ' deletion.
            If CommissionDetails.CommissionDetailsUC > 0 Then
                ' The list starts as Nothing, which compares equal to "" in VB, so the first key
                ' gets no leading comma.
                CommissionDetailsUCs = CommissionDetailsUCs & IIf(CommissionDetailsUCs = "", "", ",") & CommissionDetails.CommissionDetailsUC
            End If
        Next
        ' With no stored keys in the collection, every detail row for the commission is deleted.
        ' This covers an empty collection and one holding only new items.
        If CommissionDetailsUCs = "" Then
            SQL = "DELETE FROM tblCommissionDetails WHERE [CommissionDetailsCommissionUC_FK] = " & CommissionUC
        Else
            SQL = "DELETE FROM tblCommissionDetails WHERE [CommissionDetailsCommissionUC_FK] = " & CommissionUC & " AND [CommissionDetailsUC] NOT IN (" & CommissionDetailsUCs & ")"
        End If

        ' The statement text goes through the same InitializeCommand and ExecuteStoredProcedure
        ' sequence as the procedures, with no parameters added.
        InitializeCommand()
        ExecuteStoredProcedure()

        Return True
    End Function

End Class
