Imports System.IO
Imports Xunit

''' <summary>
''' The program's work with Office (issue 23), against the Office stand-ins: a grid exported to Excel
''' and read back by the Excel import.
''' </summary>
Public Class OfficeTests

    ' A list filled from a table (FillGridExWithDataTable) is exported as its grid's Export button does,
    ' saved from Excel as the user saves it, and the import's preview reads the values back; the hidden
    ' key column is left out of the export.
    <Fact>
    Public Sub GridExportedToExcelIsReadBackByTheImport()
        Dim dt As New DataTable
        dt.Columns.Add("Name")
        dt.Columns.Add("Price")
        dt.Columns.Add("HiddenUC")
        dt.Rows.Add("12 Main St", "250000", "7")
        dt.Rows.Add("3 Oak Ave", "99000", "8")
        Dim grid As New Janus.Windows.GridEX.GridEX
        TalneVio.Global.Functions.GridEx.FillGridExWithDataTable(grid, dt)
        Assert.True(TalneVio.Global.MicrosoftOffice._Excel.ExportGridExToExcel(grid, "", False))
        Dim file As String = Path.Combine(Path.GetTempPath(), "OfficeTests" & Guid.NewGuid.ToString("N") & ".xls")
        SRBusinessLogic.Global.Functions.Misc.CreateTheObject("Excel.Application", "localhost").ActiveWorkbook.SaveAs(file)

        Dim preview As DataTable = (New SRBusinessLogic.SRBLExcel).GetXLDataPreviewDataTable(file)
        Assert.Equal({"Name", "Price"}, preview.Rows(0).ItemArray)
        Assert.Equal({"12 Main St", "250000"}, preview.Rows(1).ItemArray)
        Assert.Equal({"3 Oak Ave", "99000"}, preview.Rows(2).ItemArray)
        Assert.Equal(3, preview.Rows.Count)
    End Sub

End Class
