' Reads and writes closing-cost records for a property through the base class's command helpers.
' Every method assigns the inherited SQL text, then calls InitializeCommand, adds any parameters,
' and then either fills a DataSet or executes. Rows come back as clsClosingCosts objects whose
' fields are all set from strings. SaveClosingCostsCollection is the bulk path. It first deletes
' the property's rows whose codes are absent from the collection, then passes each item flagged
' MarkToSave to SaveClosingCosts, which chooses insert or update from the item's unique code.
Imports System.Data.SqlClient
Imports FenriLio.SRCommonFunctions
Imports System.Math

#Region " SYSATRAClosingCosts "
Public Class SYSATRAClosingCosts
	Inherits SYSATRABase

	Sub New(ByVal Company As String, ByVal Application As String)
		MyBase.New(Company, Application)
	End Sub

	Public Overloads Sub Dispose()
		MyBase.Dispose()
	End Sub

	''' <summary>
	''' Runs usp_GetClosingCosts with no parameters and returns the filled DataSet to the caller
	''' without converting its rows.
	''' </summary>
	Public Function GetClosingCostsList() As DataSet
		Dim rtn As New DataSet

		SQL = "usp_GetClosingCosts"

		InitializeCommand()
		FillDataSet(rtn, "usp_GetClosingCosts")

		Return rtn
	End Function

	''' <summary>
	''' Val treats an empty or non-numeric code as 0. A record whose ClosingCostsUC is "" or "0" is
	''' inserted under a newly generated code, which is written back onto the object first, so the
	''' caller's object carries that code afterwards. A code of "17" goes to update.
	''' </summary>
	Public Function SaveClosingCosts(ByVal ClosingCosts As clsClosingCosts) As Boolean
		'Closing cost to be saved.
		If Val(ClosingCosts.ClosingCostsUC) = 0 Then
			ClosingCosts.ClosingCostsUC = GetNextUniqueCode("tblClosingCosts", "ClosingCostsUC", "", 0, False)
			Return AddClosingCosts(ClosingCosts)

		Else
			Return UpdateClosingCosts(ClosingCosts)

		End If
	End Function

	Private Function AddClosingCosts(ByVal ClosingCosts As clsClosingCosts) As Boolean
		SQL = "usp_AddClosingCosts"

		InitializeCommand()

		' This parameter list matches UpdateClosingCosts field for field, and only the procedure
		' name differs, so a new column has to be added in both places.
		AddParameter("@ClosingCostsUC", SqlDbType.Int, 4, SqlFormatNumberValue(ClosingCosts.ClosingCostsUC, True, -1))
		AddParameter("@ClosingCostsPropertyUC_FK", SqlDbType.Int, 4, SqlFormatNumberValue(ClosingCosts.ClosingCostsPropertyUC_FK, True, -1))
		AddParameter("@ClosingCostsDescription", SqlDbType.VarChar, 100, SqlFormatCharValue(ClosingCosts.ClosingCostsDescription))
		AddParameter("@ClosingCostsAmount", SqlDbType.Money, 8, SqlFormatNumberValue(ClosingCosts.ClosingCostsAmount, True, -1))
		AddParameter("@ClosingCostsComments", SqlDbType.VarChar, 8000, SqlFormatCharValue(ClosingCosts.ClosingCostsComments))
		AddParameter("@ClosingCostsDateTimeEntered", SqlDbType.DateTime, 16, SqlFormatDateValue(ClosingCosts.ClosingCostsDateTimeEntered))
		AddParameter("@ClosingCostsWhoEnteredUserLogin_FK", SqlDbType.VarChar, 100, SqlFormatCharValue(ClosingCosts.ClosingCostsWhoEnteredUserLogin_FK))
		AddParameter("@ClosingCostsDateTimeModified", SqlDbType.DateTime, 16, SqlFormatDateValue(ClosingCosts.ClosingCostsDateTimeModified))
		AddParameter("@ClosingCostsWhoModifiedUserLogin_FK", SqlDbType.VarChar, 100, SqlFormatCharValue(ClosingCosts.ClosingCostsWhoModifiedUserLogin_FK))

		ExecuteStoredProcedure()

		' Returns True once the procedure has run, whatever number of rows it touched.
		Return True

	End Function

	Private Function UpdateClosingCosts(ByVal ClosingCosts As clsClosingCosts) As Boolean
		SQL = "usp_UpdateClosingCosts"

		InitializeCommand()

		AddParameter("@ClosingCostsUC", SqlDbType.Int, 4, SqlFormatNumberValue(ClosingCosts.ClosingCostsUC, True, -1))
		AddParameter("@ClosingCostsPropertyUC_FK", SqlDbType.Int, 4, SqlFormatNumberValue(ClosingCosts.ClosingCostsPropertyUC_FK, True, -1))
		AddParameter("@ClosingCostsDescription", SqlDbType.VarChar, 100, SqlFormatCharValue(ClosingCosts.ClosingCostsDescription))
		AddParameter("@ClosingCostsAmount", SqlDbType.Money, 8, SqlFormatNumberValue(ClosingCosts.ClosingCostsAmount, True, -1))
		AddParameter("@ClosingCostsComments", SqlDbType.VarChar, 8000, SqlFormatCharValue(ClosingCosts.ClosingCostsComments))
		AddParameter("@ClosingCostsDateTimeEntered", SqlDbType.DateTime, 16, SqlFormatDateValue(ClosingCosts.ClosingCostsDateTimeEntered))
		AddParameter("@ClosingCostsWhoEnteredUserLogin_FK", SqlDbType.VarChar, 100, SqlFormatCharValue(ClosingCosts.ClosingCostsWhoEnteredUserLogin_FK))
		AddParameter("@ClosingCostsDateTimeModified", SqlDbType.DateTime, 16, SqlFormatDateValue(ClosingCosts.ClosingCostsDateTimeModified))
		AddParameter("@ClosingCostsWhoModifiedUserLogin_FK", SqlDbType.VarChar, 100, SqlFormatCharValue(ClosingCosts.ClosingCostsWhoModifiedUserLogin_FK))

		ExecuteStoredProcedure()

		Return True

	End Function

	''' <summary>
	''' When no row matches, the caller gets a fresh clsClosingCosts rather than Nothing.
	''' </summary>
	Public Function GetClosingCost(ByVal UniqueCode As Int64) As clsClosingCosts
		'Returns a specific closing cost.
		Dim ds As New DataSet
		SQL = "usp_GetClosingCost"
		InitializeCommand()
		AddParameter("@ClosingCostsUC", SqlDbType.Int, 4, UniqueCode)
		' The table name passed here must match the one read back below, or ds.Tables returns
		' Nothing and dt.Rows fails.
		FillDataSet(ds, "usp_GetClosingCosts")
		Dim dt As DataTable
		dt = ds.Tables("usp_GetClosingCosts")
		If dt.Rows.Count > 0 Then
			Return ConvertClosingCostDataRowToClass(dt.Rows(0))
		Else
			Return New clsClosingCosts
		End If
	End Function

	Public Function DeleteClosingCosts(ByVal UniqueCode As Int64) As Boolean
		SQL = "usp_DeleteClosingCosts"
		InitializeCommand()

		AddParameter("@ClosingCostsUC", SqlDbType.Int, 4, UniqueCode)

		ExecuteStoredProcedure()

		Return True

	End Function

	''' <summary>
	''' Removes every closing cost on the property using inline SQL text rather than a procedure
	''' name, still sent through ExecuteStoredProcedure.
	''' </summary>
	Public Function DeleteClosingCostsOnProperty(ByVal Propertyuc As Int64) As Boolean
		SQL = "DELETE FROM tblClosingCosts WHERE [ClosingCostsPropertyUC_FK] = " & Propertyuc

		InitializeCommand()

		ExecuteStoredProcedure()

		Return True

	End Function

	''' <summary>
	''' Builds a comma list of the numeric codes in the collection. For example, codes 5 and 9 for
	''' property 42 give "... = 42 AND [ClosingCostsUC] NOT IN (5,9)". Items with an empty code are
	''' left out, and if none qualify, the statement deletes every row on the property.
	''' </summary>
	Public Function DeleteClosingCostsOnPropertyNotInCollection(ByVal Propertyuc As Int64, ByVal ClosingCostscol As clsClosingCostsCollection) As Boolean
		Dim ClosingCosts As clsClosingCosts
		Dim UCs As String

		For Each ClosingCosts In ClosingCostscol
			If IsNumeric(ClosingCosts.ClosingCostsUC) Then
				' UCs starts as Nothing, which VB compares equal to "", so the first code gets no
				' leading comma.
				UCs = UCs & IIf(UCs = "", "", ",") & ClosingCosts.ClosingCostsUC
			End If
		Next

		If UCs = "" Then
			SQL = "DELETE FROM tblClosingCosts WHERE [ClosingCostsPropertyUC_FK] = " & Propertyuc
		Else
			SQL = "DELETE FROM tblClosingCosts WHERE [ClosingCostsPropertyUC_FK] = " & Propertyuc & " AND [ClosingCostsUC] NOT IN (" & UCs & ")"
		End If

		InitializeCommand()

		ExecuteStoredProcedure()

		Return True

	End Function

	Public Function SaveClosingCostsCollection(ByVal Propertyuc As Int64, ByVal ClosingCostscol As clsClosingCostsCollection) As Boolean
		' The delete runs before any save, so items without a code, which are only inserted
		' afterwards, are not removed by it. Rows whose codes appear in the collection stay even
		' when MarkToSave is False.
		DeleteClosingCostsOnPropertyNotInCollection(Propertyuc, ClosingCostscol)

		Dim Liab As clsClosingCosts
		For Each Liab In ClosingCostscol
			' Every item is pointed at this property before saving, replacing any foreign key it
			' already held.
			Liab.ClosingCostsPropertyUC_FK = Propertyuc
			If Liab.MarkToSave Then
				SaveClosingCosts(Liab)
			End If
		Next

		Return True
	End Function

	''' <summary>
	''' Returns an empty collection, not Nothing, when the property has no closing costs, with rows
	''' added in the order the procedure returned them.
	''' </summary>
	Public Function GetClosingCostsCollection(ByVal PropertyUC As Int64) As clsClosingCostsCollection
		Dim ds As New DataSet
		SQL = "usp_GetClosingCostsOnProperty"
		InitializeCommand()
		AddParameter("@PropertyUC", SqlDbType.Int, 4, PropertyUC)
		FillDataSet(ds, "usp_GetClosingCostsOnProperty")
		Dim coll As New clsClosingCostsCollection
		Dim dt As DataTable
		dt = ds.Tables("usp_GetClosingCostsOnProperty")
		If dt.Rows.Count > 0 Then
			Dim i As Int32
			For i = 0 To dt.Rows.Count - 1
				AddClosingCostRowToCollection(dt.Rows(i), coll)
			Next
		End If
		Return coll
	End Function

	''' <summary>
	''' Concatenating with "" turns a DBNull column into an empty string before CStr. Nullable
	''' columns such as the comments or the modified date therefore come back as "" instead of
	''' making CStr throw.
	''' </summary>
	Private Function ConvertClosingCostDataRowToClass(ByVal row As DataRow) As clsClosingCosts
		Dim c As New clsClosingCosts
		c.ClosingCostsUC = CStr(row("ClosingCostsUC") & "")
		c.ClosingCostsPropertyUC_FK = CStr(row("ClosingCostsPropertyUC_FK") & "")
		c.ClosingCostsDescription = CStr(row("ClosingCostsDescription") & "")
		c.ClosingCostsAmount = CStr(row("ClosingCostsAmount") & "")
		c.ClosingCostsComments = CStr(row("ClosingCostsComments") & "")
		c.ClosingCostsDateTimeEntered = CStr(row("ClosingCostsDateTimeEntered") & "")
		c.ClosingCostsWhoEnteredUserLogin_FK = CStr(row("ClosingCostsWhoEnteredUserLogin_FK") & "")
		c.ClosingCostsDateTimeModified = CStr(row("ClosingCostsDateTimeModified") & "")
		c.ClosingCostsWhoModifiedUserLogin_FK = CStr(row("ClosingCostsWhoModifiedUserLogin_FK") & "")

		Return c
	End Function

	Private Sub AddClosingCostRowToCollection(ByVal row As DataRow, ByVal coll As clsClosingCostsCollection)
		Dim c As clsClosingCosts
		c = ConvertClosingCostDataRowToClass(row)
		coll.Add(c)
	End Sub

End Class
#End Region
