' Read-only lookups against the property and property classification tables. Each function builds
' a query by appending the numeric key to the SQL text, runs it through Data.GetDataTable (or
' Data.GetDataFromSql for the description), and reads only the first row returned. When there is
' no row or the column is null, the result stays at its type's default: False, 0, or Nothing for
' strings. No state is kept between calls, so the functions can be called in any order.
Namespace [Global].Functions
Public Class Properties

    Public Shared Function PropertyClassificationIsUnit(ByVal PropertyClassificationUC As Long) As Boolean

        Dim s As String
        Dim d As DataTable
        Dim b As Boolean

        s = "SELECT PropertyClassificationIsUnit FROM tblPropertyClassification WHERE PropertyClassificationUC=" & PropertyClassificationUC
        d = Data.GetDataTable(s, False)
        If d.Rows.Count > 0 Then
            ' Appending "" turns a DBNull column into "", so a null flag leaves b False rather
            ' than failing the implicit conversion to Boolean.
            If d.Rows(0).Item("PropertyClassificationIsUnit") & "" <> "" Then b = d.Rows(0).Item("PropertyClassificationIsUnit")
        End If
        Return b

    End Function

    ''' <summary>
    ''' Returns the classification's type key, or 0 when the classification row is missing or its
    ''' type is null.
    ''' </summary>
    Public Shared Function PropertyClassificationType(ByVal PropertyClassificationUC As Long) As Integer

        Dim s As String
        Dim d As DataTable
        Dim i As Integer

        s = "SELECT PropertyClassTypeUC_FK FROM tblPropertyClassification WHERE PropertyClassificationUC=" & PropertyClassificationUC
        d = Data.GetDataTable(s, False)
        If d.Rows.Count > 0 Then
            If d.Rows(0).Item("PropertyClassTypeUC_FK") & "" <> "" Then i = d.Rows(0).Item("PropertyClassTypeUC_FK")
        End If
        Return i

    End Function

    Public Shared Function PropertyClassificationIsSingleFamily(ByVal PropertyClassificationUC As Long) As Boolean

        Dim s As String
        Dim d As DataTable
        Dim b As Boolean

        s = "SELECT PropertyClassificationIsSingleFamily FROM tblPropertyClassification WHERE PropertyClassificationUC=" & PropertyClassificationUC
        d = Data.GetDataTable(s, False)
        If d.Rows.Count > 0 Then
            If d.Rows(0).Item("PropertyClassificationIsSingleFamily") & "" <> "" Then b = d.Rows(0).Item("PropertyClassificationIsSingleFamily")
        End If
        Return b

    End Function

    ''' <summary>
    ''' Runs the same query as PropertyClassificationType but returns True only when the type key is
    ''' exactly 1.
    ''' </summary>
    Public Shared Function PropertyClassificationIsResidential(ByVal PropertyClassificationUC As Long) As Boolean

        Dim s As String
        Dim d As DataTable
        Dim b As Boolean

        s = "SELECT PropertyClassTypeUC_FK FROM tblPropertyClassification WHERE PropertyClassificationUC=" & PropertyClassificationUC
        d = Data.GetDataTable(s, False)
        If d.Rows.Count > 0 Then
            ' Val of the concatenated text maps a null type to 0, so a null type gives False.
            If Val(d.Rows(0).Item("PropertyClassTypeUC_FK") & "") = 1 Then b = True
        End If
        Return b

    End Function

    Public Shared Function GetPropertyFileAsName(ByVal UniqueCode As Long) As String

        Dim sql As String
        Dim dt As DataTable
        Dim Name As String

        ' A key of 0 skips the query, so the function returns Nothing, which is not the same as
        ' "".
        If UniqueCode <> 0 Then
            sql = "SELECT PropertyFileAsName AS FileAs FROM dbo.tblProperty WHERE PropertyUC = " & UniqueCode
            dt = Data.GetDataTable(sql, False)
            If dt.Rows.Count > 0 Then
                ' A row whose file-as name is null yields "", not Nothing.
                Name = dt.Rows(0).Item("FileAs") & ""
            End If
        End If
        Return Name

    End Function

    Public Shared Function PropertyClassificationIsPackage(ByVal PropertyClassificationUC As Long) As Boolean

        Dim s As String
        Dim d As DataTable
        Dim b As Boolean

        s = "SELECT PropertyClassTypeUC_FK FROM tblPropertyClassification WHERE PropertyClassificationUC=" & PropertyClassificationUC
        d = Data.GetDataTable(s, False)
        If d.Rows.Count > 0 Then
            ' Val of "" (a null type) is 0, so a null type never matches ePackage.
            If Val(d.Rows(0).Item("PropertyClassTypeUC_FK") & "") = FenriLio.Enums.ePropClassType.ePackage Then b = True
        End If
        Return b

    End Function

    ''' <summary>
    ''' Does the same test as PropertyClassificationIsPackage but takes a property key and reaches
    ''' the classification through a join.
    ''' </summary>
    Public Shared Function PropertyIsPackage(ByVal PropertyUC As Long) As Boolean

        Dim s As String
        Dim d As DataTable
        Dim b As Boolean

        ' With an INNER JOIN, a property whose classification key matches no classification row
        ' returns no row, so the result is False.
        s = "SELECT PC.PropertyClassTypeUC_FK FROM tblPropertyClassification PC" & _
            " INNER JOIN tblProperty P ON P.PropertyClassificationUC_FK=PC.PropertyClassificationUC" & _
            " WHERE P.PropertyUC=" & PropertyUC
        d = Data.GetDataTable(s, False)
        If d.Rows.Count > 0 Then
            If Val(d.Rows(0).Item("PropertyClassTypeUC_FK") & "") = FenriLio.Enums.ePropClassType.ePackage Then b = True
        End If
        Return b

    End Function

    ''' <summary>
    ''' Returns the classification key as text: Nothing when the key is 0 or no property matches,
    ''' and "" when the column is null.
    ''' </summary>
    Public Shared Function GetPropertyClassificationUC_FK(ByVal UniqueCode As Long) As String

        Dim sql As String
        Dim dt As DataTable
        Dim PropClassAs As String

        If UniqueCode <> 0 Then
            sql = "SELECT PropertyClassificationUC_FK AS PropertyClassification FROM dbo.tblProperty WHERE PropertyUC = " & UniqueCode
            dt = Data.GetDataTable(sql, False)
            If dt.Rows.Count > 0 Then
                PropClassAs = dt.Rows(0).Item("PropertyClassification") & ""
            End If
        End If
        Return PropClassAs

    End Function

    Public Shared Function GetPropertyClassificationDescription(ByVal PropertyClassificationUC As Long) As String

        GetPropertyClassificationDescription = Data.GetDataFromSql("SELECT PropertyClassificationType FROM tblPropertyClassification WHERE PropertyClassificationUC=" & PropertyClassificationUC)

    End Function

End Class
End Namespace
