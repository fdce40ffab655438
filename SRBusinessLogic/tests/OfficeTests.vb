Imports System.IO
Imports Xunit
Imports SRBusinessLogic

''' <summary>
''' Documents made from Word templates against the Word stand-in and the installed database.
''' </summary>
Public Class SRBLDocumentFromTemplateCreationTests

    ' A contact's letter: the template's field codes are filled with the contact's names and role (none, whoever
    ' last changed the contact), the document is saved under the template's folder and file name with the contact's
    ' number, and registered on the contact.
    <Fact>
    Public Sub TemplateFilledForAContactIsSavedWithItsValues()
        SRBLCommissionsTests.UseStandIn()
        Dim dir As String = Path.Combine(Path.GetTempPath(), "OfficeTests" & Guid.NewGuid.ToString("N"))
        Directory.CreateDirectory(dir)
        File.WriteAllText(dir & "\Letter.dot", "Dear <</first name/>> <</Last Name/>>," & vbCrLf & "Role: <</Role Description/>>" & vbCrLf & "Sincerely")
        Dim contact As New ZallaLix.clsAddressBookIndividual With {.FirstName = "Nora", .LastName = "Quill", .FileAs = "Quill, Nora"}
        Dim contactUC As Integer = (New SRBLAddressBook).SaveContactInfo("", contact)
        Assert.True((New SRBLAddressBook).UpdateContactInfo("editor", contact))
        Dim template As New ZallaLix.clsDocTemplate With {.DocTemplateUC = "0", .DocTemplatePath = "Letter.dot", .DocTemplateDescription = "Letter",
            .DocTemplateTableUC_FK = CStr(FenriLio.Enums.eTables.eContactTable), .DocTemplateIsCreatable = "True", .DocTemplateCreateUseCodes = "True",
            .DocTemplateCreateDirectory = "Letters", .DocTemplateCreateFileName = "Letter.doc", .DocTemplateCreateDescription = "Letter",
            .DocTemplateCreateAllowMoreThanOneCopy = "True", .DocTemplateCreateMergedLabelDocument = "False"}
        Assert.True((New SRBLDocTemplate).SaveDocTemplate(template))

        Dim creation As New SRBLDocumentFromTemplateCreation
        Assert.True(creation.NewDocumentFromTemplate("agent", dir, dir, CLng(template.DocTemplateUC), FenriLio.Enums.eTables.eContactTable,
            CStr(contactUC), "Letter to Nora", True, False, False))
        Assert.Equal("Dear Nora Quill," & vbCrLf & "Role: " & vbCrLf & "Sincerely", File.ReadAllText(dir & "\Letters\Letter" & contactUC & ".doc"))
        Assert.Equal(1L, creation.NumCopiesOfCreatedTemplateOnRecord(CLng(template.DocTemplateUC), FenriLio.Enums.eTables.eContactTable, contactUC))
    End Sub

    ' One merged document for two contacts: each record's letter follows the last in the one saved file.
    <Fact>
    Public Sub MergedLettersForTwoContactsAreSavedInOneDocument()
        SRBLCommissionsTests.UseStandIn()
        Dim dir As String = Path.Combine(Path.GetTempPath(), "OfficeTests" & Guid.NewGuid.ToString("N"))
        Directory.CreateDirectory(dir)
        File.WriteAllText(dir & "\Merge.dot", "Dear <</first name/>>,")
        Dim ucs As String = ""
        For Each first As String In {"Ada", "Ben"}
            ucs &= IIf(ucs = "", "", ",") & (New SRBLAddressBook).SaveContactInfo("", New ZallaLix.clsAddressBookIndividual With {.FirstName = first, .LastName = "Merge", .FileAs = "Merge, " & first})
        Next
        Dim template As New ZallaLix.clsDocTemplate With {.DocTemplateUC = "0", .DocTemplatePath = "Merge.dot", .DocTemplateDescription = "Merge",
            .DocTemplateTableUC_FK = CStr(FenriLio.Enums.eTables.eContactTable), .DocTemplateIsCreatable = "True", .DocTemplateCreateUseCodes = "True",
            .DocTemplateCreateDirectory = "Merged", .DocTemplateCreateFileName = "Merge.doc", .DocTemplateCreateDescription = "Merge",
            .DocTemplateCreateAllowMoreThanOneCopy = "True", .DocTemplateCreateMergedLabelDocument = "False"}
        Assert.True((New SRBLDocTemplate).SaveDocTemplate(template))

        Assert.True((New SRBLDocumentFromTemplateCreation).NewDocumentFromTemplate("agent", dir, dir, CLng(template.DocTemplateUC), FenriLio.Enums.eTables.eContactTable,
            ucs, "Merged letters", True, True, False))
        Assert.Equal("Dear Ada," & vbFormFeed & "Dear Ben,", File.ReadAllText(dir & "\Merged\Merge-BATCH.doc"))
    End Sub
    ' A picture's size chosen in the size dialog with Lock ratio off, 200 x 100 pixels, then shown in inches, is
    ' still 200 x 100 pixels: the height is converted as well as the width, and an emptied step box is left empty.
    <Fact>
    Public Sub PictureSizeKeepsItsHeightWhenTheUnitChanges()
        Dim file As String = Path.Combine(Path.GetTempPath(), "OfficeTests" & Guid.NewGuid.ToString("N") & ".png")
        Using picture As New System.Drawing.Bitmap(400, 300)
            picture.Save(file)
        End Using
        Dim drive As EventHandler = Nothing
        drive = Sub(sender, e)
                    Dim f As Form = Application.OpenForms.OfType(Of SelectPictureSizeForm).FirstOrDefault()
                    If f Is Nothing Then Return
                    RemoveHandler Application.Idle, drive
                    Dim c As Func(Of String, Control) = Function(name) f.Controls.Find(name, True)(0)
                    CType(c("chkLockRatio"), CheckBox).Checked = False
                    c("txtWidth").Text = "200"
                    c("txtHeight").Text = "100"
                    c("txtAmt").Text = ""
                    CType(c("optInches"), RadioButton).Checked = True
                    CType(c("cmdSelect"), Button).PerformClick()
                End Sub
        AddHandler Application.Idle, drive
        Dim width, height As Double
        SelectPictureSizeForm.OpenForPath(file, 600, 800, width, height)
        Assert.InRange(width, 199.0, 201.0)
        Assert.InRange(height, 99.0, 101.0)
    End Sub

    ' The Excel workbook, its sheet, the placeholder cell, its page set-up and its shapes in one, for the late-bound
    ' calls of the sheet's picture code; AddPicture keeps the size it is given.
    Public Class ExcelPictureCell
        Public ActiveSheet, PageSetup, Shapes, Value As Object
        Public Left, Top, LeftMargin, RightMargin, TopMargin, BottomMargin, Width, Height As Double
        Public Orientation As Integer = 1
        Public Sub New(ByVal text As String)
            ActiveSheet = Me : PageSetup = Me : Shapes = Me : Value = text
        End Sub
        Public Sub AddPicture(ByVal file As String, ByVal link As Boolean, ByVal save As Boolean, ByVal l As Double, ByVal t As Double, ByVal w As Double, ByVal h As Double)
            Width = w : Height = h
        End Sub
    End Class

    ' A stored 400 x 300 company logo; its description is returned.
    Private Shared Function SheetLogo() As String
        SRBLCommissionsTests.UseStandIn()
        Dim file As String = Path.Combine(Path.GetTempPath(), "OfficeTests" & Guid.NewGuid.ToString("N") & ".png")
        Using picture As New System.Drawing.Bitmap(400, 300)
            picture.Save(file)
        End Using
        Dim logo As String = "logo" & New Random().Next(100000, 999999)
        Dim db As New ZallaLix.SYSATRABase("TalneVio LLC", "TalneVio")
        Using cmd As New System.Data.SqlClient.SqlCommand("INSERT INTO tblDocuments (DocumentUC, DocumentDescription, DocumentTableUC_FK, DocumentRecordUC_FK, DocumentPath, DocumentIsLinkToComputer, DocumentDeleted, DocumentUseType_FK) VALUES (@uc, @logo, @table, 0, @file, 1, 0, 3)", db.GetConnection())
            cmd.Parameters.AddWithValue("@uc", New Random().Next(100000000, 999999999))
            cmd.Parameters.AddWithValue("@logo", logo)
            cmd.Parameters.AddWithValue("@table", CInt(FenriLio.Enums.eTables.eLogosTable))
            cmd.Parameters.AddWithValue("@file", file)
            db.OpenConnection()
            cmd.ExecuteNonQuery()
            db.CloseConnection()
        End Using
        Return logo
    End Function

    ' The placeholder cell after its picture code has run. The picture code is private and the Excel stand-in keeps
    ' no picture in the saved sheet, so it is called directly.
    Private Shared Function Placed(ByVal cell As ExcelPictureCell) As ExcelPictureCell
        GetType(SRBLDocumentFromTemplateCreation).GetMethod("ReplacePictureInExcel", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(
            New SRBLDocumentFromTemplateCreation, {cell, cell, 0L, 0L, New SRBLImportExportBase.clsQualifierMatchCollection})
        Return cell
    End Function

    ' A 400 x 300 logo placed in a sheet at half the page's width or height keeps its 4:3 shape.
    <Fact>
    Public Sub SheetPictureAtHalfPageKeepsItsProportions()
        Dim logo As String = SheetLogo()
        For Each size As String In {"halfpageinwidth", "halfpageinheight"}
            Dim cell As ExcelPictureCell = Placed(New ExcelPictureCell("<</logo " & size & " - " & logo & "/>>"))
            Assert.True(cell.Width > 0, size)
            Assert.InRange(cell.Height, cell.Width * 0.75 - 1, cell.Width * 0.75 + 1)
        Next
    End Sub

    ' On a portrait sheet with 1-inch (72 point) margins, a logo at half the page in width and height takes half
    ' of the page less its margins, each margin taken off once.
    <Fact>
    Public Sub SheetPictureAtHalfPageTakesOffTheMarginsOnce()
        Dim cell As New ExcelPictureCell("<</logo halfpageinheightandwidth - " & SheetLogo() & "/>>")
        cell.LeftMargin = 72 : cell.RightMargin = 72 : cell.TopMargin = 72 : cell.BottomMargin = 72
        Placed(cell)
        Dim width As Double = (SRBusinessLogic.Global.Functions.Misc.ScaleX(8.5, FenriLio.Enums.eScaleModeConstants.vbInches, FenriLio.Enums.eScaleModeConstants.vbPixels) - 144) / 2
        Dim height As Double = (SRBusinessLogic.Global.Functions.Misc.ScaleY(11, FenriLio.Enums.eScaleModeConstants.vbInches, FenriLio.Enums.eScaleModeConstants.vbPixels) - 144) / 2
        Assert.InRange(cell.Width, width - 1, width + 1)
        Assert.InRange(cell.Height, height - 1, height + 1)
    End Sub
End Class

''' <summary>
''' Sheets read through the Excel stand-in and imported into the installed database.
''' </summary>
Public Class SRBLExcelImportTests
    Private Shared Function Import(ByVal t As FenriLio.Enums.eTables, ByVal ParamArray rows() As String) As Boolean
        Dim dir As String = Path.Combine(Path.GetTempPath(), "OfficeTests" & Guid.NewGuid.ToString("N"))
        Directory.CreateDirectory(dir)
        File.WriteAllText(dir & "\sheet.xls", String.Join(vbCrLf, rows))
        Dim map As New DataTable
        map.Columns.Add("TalneVio Field")
        For Each field As String In rows(0).Split(","c)
            map.Rows.Add(field)
        Next
        Return (New SRBLExcel).ImportFromExcel(t, SRBLExcel.eDuplicateSetting.eImportAsNew, SRBLExcel.eQuickAddSetting.eImportWithQuickAdd,
            SRBLExcel.eUnmappedFieldsSetting.eDoNotImport, True, "Roles", "agent", dir & "\sheet.xls", map, dir, dir)
    End Function

    ' A sheet's Role Description is the contact's role, not who last changed it: a contact comes in with no
    ' modifier, and a property's related contact comes in with its role on the link to the property.
    <Fact>
    Public Sub RoleDescriptionIsNotStoredAsTheContactsModifier()
        SRBLCommissionsTests.UseStandIn()
        ' The import rejects a row while Err holds an error; one rethrown in an earlier test on this thread is not ours.
        Err.Clear()
        Dim mark As String = "Role" & New Random().Next(100000, 999999)
        Assert.True(Import(FenriLio.Enums.eTables.eContactTable, "First Name,Last Name,Role Description", "Rita," & mark & ",Buyer"))
        Assert.Equal("", SRBusinessLogic.Global.Functions.Misc.GetDataTable("SELECT ABookWhoEdit FROM tblAddressBook WHERE ABookLastName = '" & mark & "'").Rows(0)(0) & "")

        Assert.True(Import(FenriLio.Enums.eTables.ePropertyTable, "File As Name,Contact 1 - Last Name,Contact 1 - Role Description", "Tower " & mark & "," & mark & "S,Seller"))
        Dim link As DataTable = SRBusinessLogic.Global.Functions.Misc.GetDataTable("SELECT PRC.Description, AB.ABookWhoEdit FROM tblPropertyRelatedContacts PRC INNER JOIN tblAddressBook AB ON AB.ABookUniqueCode = PRC.ABookUC_FK WHERE AB.ABookLastName = '" & mark & "S'")
        Assert.Equal("Seller", link.Rows(0)("Description"))
        Assert.Equal("", link.Rows(0)("ABookWhoEdit") & "")
    End Sub
End Class
