' Shows stored document records in a grid and runs the commands that act on them: import, open,
' email, print, export to Excel and mass documents. LoadDocuments turns up to three search texts
' into an SQL restriction, asks the documents business logic for the query and merges the result
' into a fresh DataProvider. Grid_ReLoad then calls OnFolderViewChanged, which may rebind the grid
' to the "usp_GetDocuments" table and enables the open, print and email commands only when rows
' exist. Row formatting and printing resolve a stored path the same way: a path chosen by the user
' or a link to the computer is used as stored, and any other path is prefixed with the documents
' folder.
Imports FenriLio.Enums
Imports ZallaLix
Imports System.ComponentModel

Public Class DocumentsGridEXView

    ''' <summary>
    ''' Table and record keys written onto every document created by ImportDocument_Click.
    ''' </summary>
    Private TableUC As FenriLio.Enums.eTables
    Private RecordUC As Long
    Private userString As String

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows.Forms Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
        AddHandler GridEX.LinkClicked, AddressOf GridEX_LinkClicked
        ' These handlers are attached here rather than by Handles clauses; adding a Handles clause
        ' to any of them as well would run it twice per event.
        AddHandler cmdEmailDoc.Click, AddressOf EmailDocument_Click
        AddHandler cmdPrintDoc.Click, AddressOf cmdPrintDoc_Click
    End Sub

    Protected Overrides Sub OnFolderViewChanged()

        ' Records whether a caller already shows the progress bar, so this method shows and hides
        ' the bar only when it started it; a call nested inside an import or reload leaves the
        ' outer bar in place.
        Dim showProgressBar As Boolean = MainForm.ProgressBarIsOn
        If Not showProgressBar Then
            MainForm.ShowProgressBar(100)
        End If

        MyBase.OnFolderViewChanged()

        ' The layout named by the folder view is bound to the same table as the grid below, so its
        ' columns line up with the rows.
        Dim layout As Janus.Windows.GridEX.GridEXLayout = GridEX.FindLayout(FolderView.LayoutName)

        ' Update the progress bar
        MainForm.UpdateProgressBar(15)

        ' Rebinding happens on the basic level or when admin settings do not load the grid by
        ' search; otherwise the grid is not rebound here. Or evaluates both sides, and CBool
        ' throws InvalidCastException if the setting text is not a Boolean string.
        If clsSYSATRAGlobal.SoftwareLevel = FenriLio.Enums.eSoftwareLevel.eBasic Or (Not CBool(ZallaLix.Global.PublicVariables.AdminSettings.DocumentSettings.LoadDocumentsGridBySearch)) Then
            layout.SetDataBinding(DataSource, "usp_GetDocuments")
            GridEX.SetDataBinding(DataSource, "usp_GetDocuments")
            GridEX.CurrentLayout = layout
            ' Refetch pulls the rows again from the data source after the binding and layout
            ' change.
            GridEX.Refetch()
            EnableCommands()
        End If

        MainForm.UpdateProgressBar(15)
        ' Open, print and email need a selected document, so they are enabled only when the grid
        ' holds at least one record.
        If GridEX.RecordCount > 0 Then
            cmdPrintDoc.IsEnabled = True
            cmdOpenDoc.IsEnabled = True
            cmdEmailDoc.IsEnabled = True
        Else
            cmdPrintDoc.IsEnabled = False
            cmdOpenDoc.IsEnabled = False
            cmdEmailDoc.IsEnabled = False
        End If
        If Not showProgressBar Then
            MainForm.HideProgressBar()
        End If
    End Sub

    Public Overrides Sub GridEX_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles GridEX.SelectionChanged
        ' Passes every selection change on as a change of current item, with empty event
        ' arguments.
        OnCurrentItemChanged(EventArgs.Empty)
    End Sub

    ''' <summary>
    ''' Imports each file picked in a multi-select dialog. One Yes/No/Cancel answer applies to all
    ''' files: Yes stores a copy, No stores a link to the original path, Cancel stops before any
    ''' file is handled. Each file then gets its own description prompt, and a blank description
    ''' skips only that file.
    ''' </summary>
    Private Sub ImportDocument_Click(ByVal sender As System.Object, ByVal e As Janus.Windows.UI.CommandBars.CommandEventArgs) Handles ImportDocument.Click

        ' Declare Variables
        Dim fileDialog As New OpenFileDialog
        Dim j As Integer
        Dim Document As ZallaLix.clsDocuments
        Dim strDescription As String
        Dim strDocumentName As String
        Dim importResponse As MsgBoxResult
        Dim documentLocation As String
        Dim leaveImportLoopRound As Boolean
        Dim documentLocationChosenByUser As Boolean
        Dim doclogBL As New SRBusinessLogic.SRBLDocuments

        ' Setup file filters for dialog
        fileDialog.Multiselect = True
        fileDialog.Title = "Select Documents To Import:"
        fileDialog.Filter = FenriLio.Functions.Document.GetFileTypeFilterString("Document")

        ' Display open file dialog
        fileDialog.ShowDialog()

        ' Determine user's save/import option if a file was selected
        If UBound(fileDialog.FileNames) <> -1 Then
            ' Asked once, after the dialog, only when at least one file was picked; the answer is
            ' reused for every file in the loop.
            importResponse = MsgBox("Please select ""Yes"" to import a copy, ""No"" to import a link, and ""Cancel"" to cancel.", MsgBoxStyle.YesNoCancel Or MsgBoxStyle.Question, "Import/Save Options")
            If importResponse = MsgBoxResult.Cancel Then
                Exit Sub
            End If
        End If

        ' Loop through all selected files and save to database
        For j = 0 To UBound(fileDialog.FileNames)
            ' If the dialog was cancelled, UBound of the empty FileNames array is -1, so this loop
            ' body never runs but the grid is still reloaded below. Both flags are reset for each
            ' file so one file's choice does not carry over.
            documentLocationChosenByUser = False
            leaveImportLoopRound = False
            strDocumentName = FenriLio.Functions.Document.GetDocumentNameWExtFromPath(fileDialog.FileNames(j))
            ' The unique name is a path relative to the documents folder under ImportedDocs, and
            ' the default description offered next is derived from it.
            documentLocation = TalneVio.Global.Functions.Document.GetUniqueDocumentName("ImportedDocs\" & strDocumentName)
            strDescription = FenriLio.Functions.Document.GetDocumentNameWOExtFromPath(documentLocation)
            ' The counter is one-based: with three files picked, the second file (j = 1, UBound =
            ' 2) shows "Processing File 2 of 3". InputBox returns "" both on Cancel and when the
            ' text is cleared.
            strDescription = InputBox("(Processing File " & j + 1 & " of " & UBound(fileDialog.FileNames) + 1 & ")" & ControlChars.CrLf & "Please enter a description for '" & strDocumentName & "':" & ControlChars.CrLf & ControlChars.CrLf & "(Click on 'Cancel' to cancel the import of this file.)", "Description...", strDescription)
            If strDescription = "" Then
                ' Jumps to the label at the end of the loop body, so nothing is saved for this
                ' file.
                GoTo NextIteration
            End If
            If importResponse = MsgBoxResult.Yes Then
                ' Ask user to choose location for file (only if choose doc location is on by default)
                If ZallaLix.Global.PublicVariables.AdminSettings.DocumentSettings.PromptToChooseLocation = "True" Then
                    ' When prompting is on, ChooseLocation decides where the copy goes and its
                    ' result is stored as given, not under the documents folder; an empty result
                    ' skips saving this file.
                    documentLocationChosenByUser = True
                    documentLocation = TalneVio.Global.Functions.Document.ChooseLocation(fileDialog.FileNames(j), strDocumentName)
                    If documentLocation = "" Then
                        leaveImportLoopRound = True
                    Else
                        leaveImportLoopRound = False
                    End If
                Else
                    ' Without a prompt the copy goes under the documents folder, while the stored
                    ' path stays relative, which is why row formatting and printing later prefix
                    ' it with that folder.
                    FenriLio.Functions.Document.CreateFolder(FenriLio.PublicVariables.locations.Documents & "\" & "ImportedDocs")
                    FenriLio.Functions.Document.CopyFile(fileDialog.FileNames(j), FenriLio.PublicVariables.locations.Documents & "\" & documentLocation, True)
                End If

            End If
            If Not leaveImportLoopRound Then
                'Put variables into document class
                Document = New ZallaLix.clsDocuments

                Document.DocumentTableUC_FK = TableUC
                Document.DocumentRecordUC_FK = RecordUC
                ' A copy stores the path decided above with the link flag off; a link stores the
                ' picked file's own full path with the link flag on, so it is read in place later.
                If importResponse = MsgBoxResult.Yes Then
                    Document.DocumentPath = documentLocation
                    Document.DocumentIsLinkToComputer = False
                ElseIf importResponse = MsgBoxResult.No Then
                    Document.DocumentPath = fileDialog.FileNames(j)
                    Document.DocumentIsLinkToComputer = True
                End If

                Document.DocumentDescription = strDescription
                Document.DocumentIsWebsite = False
                Document.DocumentType = eDocumentTypes.eDocument
                Document.DocumentWhoEnteredUserLogin_FK = FenriLio.PublicVariables.CurrentUserID
                Document.DocumentLocationChosenByUser = documentLocationChosenByUser
                doclogBL.SaveDocument(Document, 0, False)
                ' Release memory
                Document = Nothing
            End If
NextIteration:


        Next

        ' With no arguments, Grid_ReLoad loads without search restrictions and blanks the three
        ' search boxes, so the new documents can appear.
        Grid_ReLoad()

        OnFolderViewChanged()

        ' Release memory
        doclogBL = Nothing
        fileDialog = Nothing

    End Sub

    Private Sub OpenDoc_Click(ByVal sender As System.Object, ByVal e As Janus.Windows.UI.CommandBars.CommandEventArgs) Handles cmdOpenDoc.Click

        Try
            Edit()
        Catch ex As System.ComponentModel.Win32Exception
            ' Only a Win32Exception whose message contains this text shows this message. Any other
            ' Win32Exception goes to the standard error handler.
            If InStr(ex.Message, "No application is associated with the specified file for this operation") > 0 Then
                TalneVio.Global.MsgBoxes.StandardError("The picture you are trying to view has an invalid extension or there is no application associated with this file extension.", "TalneVio")
            Else
                TalneVio.Global.ErrorHandling.HandleError(ex, "", False, False)
            End If
        Catch ex As Exception
            TalneVio.Global.ErrorHandling.HandleError(ex, "", False, False)
        End Try


    End Sub

    ''' <summary>
    ''' Always False, so this view never offers a fax cover sheet.
    ''' </summary>
    Public Overrides ReadOnly Property CanPrintFaxCoverSheet() As Boolean
        Get
            Return False
        End Get
    End Property


    ''' <summary>
    ''' Opens the selected document in the program its type is associated with.
    ''' </summary>
    Public Overrides Sub Edit()
        ' Val turns the cell text into a number; an empty or non-numeric cell gives 0, which is
        ' treated as no selection and ends the method.
        Dim documentUC As Long = Val(TalneVio.Global.Functions.GridEx.GetSelectedCellValue(GridEX, "DocumentUC", True, False))
        If documentUC = 0 Then Exit Sub
        TalneVio.Global.Functions.Document.ViewDocumentFromUC(documentUC, FenriLio.PublicVariables.CurrentUserID)
    End Sub

    ''' <summary>
    ''' A click on a link cell opens the row's document, as Edit does.
    ''' </summary>
    Private Sub GridEX_LinkClicked(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.ColumnActionEventArgs)
        Edit()
    End Sub

    Private Sub EmailDocument_Click(ByVal sender As System.Object, ByVal e As Janus.Windows.UI.CommandBars.CommandEventArgs)
        ' Same selection rule as Edit: a DocumentUC of 0 sends nothing.
        Dim documentUC As Long = Val(TalneVio.Global.Functions.GridEx.GetSelectedCellValue(GridEX, "DocumentUC", True, False))
        If documentUC = 0 Then Exit Sub
        TalneVio.Global.Functions.Document.EmailDocumentFromUC(documentUC, FenriLio.PublicVariables.CurrentUserID)
    End Sub

    ''' <summary>
    ''' Prints the selected document. As when it is opened, a path chosen by the user or a link to
    ''' the computer is absolute, any other path lies under the documents folder.
    ''' </summary>
    Private Sub cmdPrintDoc_Click(ByVal sender As System.Object, ByVal e As Janus.Windows.UI.CommandBars.CommandEventArgs)
        Dim path As String = TalneVio.Global.Functions.GridEx.GetSelectedCellValue(GridEX, "DocumentPath", True, False)
        If path = "" Then Exit Sub
        If Not (TalneVio.Global.Functions.Misc.GetBooleanFromString(TalneVio.Global.Functions.GridEx.GetSelectedCellValue(GridEX, "DocumentLocationChosenByUser", True, False)) _
                Or TalneVio.Global.Functions.Misc.GetBooleanFromString(TalneVio.Global.Functions.GridEx.GetSelectedCellValue(GridEX, "DocumentIsLinkToComputer", True, False))) Then
            path = FenriLio.PublicVariables.locations.Documents & "\" & path
        End If
        FenriLio.Functions.Document.PrintDocument(path)
    End Sub

    ''' <summary>
    ''' Order matters: data is loaded into DataProvider first, then OnFolderViewChanged binds it,
    ''' then the search boxes are set to the texts used, so they show what the grid is filtered by.
    ''' Empty texts load everything and clear the boxes.
    ''' </summary>
    Public Sub Grid_ReLoad(Optional ByVal PropertyName As String = "", Optional ByVal ContactName As String = "", Optional ByVal DocumentDescription As String = "")

        LoadDocuments(PropertyName, ContactName, DocumentDescription)
        OnFolderViewChanged()
        MainForm.txtSearch1.Text = PropertyName
        MainForm.txtSearch2.Text = ContactName
        MainForm.txtSearch3.Text = DocumentDescription

    End Sub

    Public Overrides Sub ExportViewToExcel()

        Dim d As New DataTable

        d = CType(GridEX.DataSource, DataSet).Tables("usp_GetDocuments")

        MainForm.SetMouseCursorHourGlass()

        ' The export reads the grid itself; the hourglass cursor is shown only for its duration.
        TalneVio.Global.MicrosoftOffice._Excel.ExportGridExToExcel(GridEX, "", True, "", "", False)
        MainForm.SetMouseCursorDefault()

    End Sub

    ''' <summary>
    ''' Runs as each row is formatted. The icon is chosen from the lowercased extension, so "DOC"
    ''' matches too: xls uses image 1, doc or dot image 2, msg image 3, anything else image 0.
    ''' </summary>
    Private Sub GridEX_FormattingRow(ByVal sender As Object, ByVal e As Janus.Windows.GridEX.RowLoadEventArgs) Handles GridEX.FormattingRow

        Dim strPath As String
        Dim dblSize As Long
        Dim KB As Long
        If LCase(e.Row.Cells("DocExt").Text) = "xls" Then
            e.Row.Cells("Icon").Image = images.Images(1)
        ElseIf LCase(e.Row.Cells("DocExt").Text) = "doc" Or LCase(e.Row.Cells("DocExt").Text) = "dot" Then
            e.Row.Cells("Icon").Image = images.Images(2)
        ElseIf LCase(e.Row.Cells("DocExt").Text) = "msg" Then
            e.Row.Cells("Icon").Image = images.Images(3)
        Else
            e.Row.Cells("Icon").Image = images.Images(0)
        End If


        ' Same path rule as printing: a location chosen by the user or a link to the computer is
        ' already a full path, any other path is relative to the documents folder.
        If e.Row.Cells("DocumentLocationChosenByUser").Value = True Then
            strPath = e.Row.Cells("DocumentPath").Text
        ElseIf e.Row.Cells("DocumentIsLinkToComputer").Value = True Then
            strPath = e.Row.Cells("DocumentPath").Text
        Else
            strPath = FenriLio.PublicVariables.locations.Documents & "\" & e.Row.Cells("DocumentPath").Text
        End If

        ' The size is read from disk for each row formatted, not from the data set.
        dblSize = FenriLio.Functions.Files.GetNumberBytesInFile(strPath)
        ' Sizes are in thousands of bytes rounded up: 1500 bytes gives 1.5 and so 2 KB, 1000 bytes
        ' gives 1 KB, and an empty file gives 0 KB.
        KB = System.Math.Ceiling(dblSize / 1000)
        e.Row.Cells("DocSize").Text = KB & " KB"


    End Sub


    ''' <summary>
    ''' Only the first three boxes are used, as property name, contact name and description; the
    ''' other boxes and SearchType do not affect the result.
    ''' </summary>
    Public Overrides Sub Search(ByRef strSearch1 As SRCustomControls.SRTextBox, ByRef strSearch2 As SRCustomControls.SRTextBox, ByRef strSearch3 As SRCustomControls.SRTextBox, ByRef strSearch4 As SRCustomControls.SRTextBox, ByRef strSearch5 As SRCustomControls.SRTextBox, ByRef strSearch6 As SRCustomControls.SRTextBox, ByRef SearchType As String)


        'Search on View
        Grid_ReLoad(strSearch1.Text, strSearch2.Text, strSearch3.Text)

        ' Update datagrid
        GridEX.SelectedItems.Clear()
        'reset the current row to 0
        If GridEX.RowCount > 0 Then
            ' After reloading, the selection is cleared and the first row becomes current, when
            ' there is one.
            GridEX.Row = 0
        End If
    End Sub


    ''' <summary>
    ''' Removes all filters and sort orders
    ''' </summary>
    ''' <remarks></remarks>
    Public Overrides Sub ResetGrid(Optional ByVal ClearSearch As Boolean = False)

        ' Removes the grid's own filter only; the rows loaded by the last search stay unless
        ' ClearSearch is set.
        GridEX.RootTable.RemoveFilter()

        ' Update datagrid
        GridEX.SelectedItems.Clear()
        'reset the current row to 0
        If GridEX.RowCount > 0 Then
            GridEX.Row = 0
        End If
        If ClearSearch Then

            ' With ClearSearch, the loaded rows are dropped; they are reloaded unfiltered only
            ' when the grid is not loaded by search, so in search mode it stays empty until the
            ' next search.
            DataProvider.Clear()

            If Not FenriLio.Functions.DataFormat.GetBooleanFromString(ZallaLix.Global.PublicVariables.AdminSettings.DocumentSettings.LoadDocumentsGridBySearch) Then
                LoadDocuments()
            End If

            If GridEX.RecordCount > 0 Then
                cmdPrintDoc.IsEnabled = True
                cmdOpenDoc.IsEnabled = True
                cmdEmailDoc.IsEnabled = True
            Else
                cmdPrintDoc.IsEnabled = False
                cmdOpenDoc.IsEnabled = False
                cmdEmailDoc.IsEnabled = False
            End If
        End If

    End Sub

    ' Load documents
    Friend Sub LoadDocuments(Optional ByVal PropertyName As String = "", Optional ByVal ContactName As String = "", Optional ByVal DocumentDescription As String = "")

        ' Builds the document query for the current user and replaces DataProvider with its
        ' result. Rights, a user list and up to three LIKE clauses are passed to the business
        ' logic, which returns the SQL text that is then run.
        Dim BL As New SRBusinessLogic.SRBLDocuments
        Dim SecurityBL As New SRBusinessLogic.SRBLUserSecurity
        Dim strProjection As String
        Dim strRestriction As String
        Dim strUCsForAllPropsDealsLists As String
        Dim contactTeamList As String
        Dim strSql As String
        Dim dsTemp As DataSet
        Dim viewAllDocs As Boolean
        Dim updateAllDocs As Boolean
        Dim createAllDocs As Boolean

        ' A new data set on every call, so rows from an earlier search are gone before the merge.
        DataProvider = New TalneVioDataSet

        strUCsForAllPropsDealsLists = FenriLio.PublicVariables.UcsForAllPropsDealsLists

        ' Get the security rights 
        If clsSYSATRAGlobal.SoftwareLevel > FenriLio.Enums.eSoftwareLevel.eBasic Then
            ' Above the basic level the three flags come from the user's security rights; on the
            ' basic level all three are granted.
            viewAllDocs = SecurityBL.HasSecurityRight(clsSYSATRAGlobal.dsSecurityRights, eSecurityRight.eViewPropertiesofOthers)
            updateAllDocs = SecurityBL.HasSecurityRight(clsSYSATRAGlobal.dsSecurityRights, eSecurityRight.eViewContactsOfOthers)
            createAllDocs = SecurityBL.HasSecurityRight(clsSYSATRAGlobal.dsSecurityRights, eSecurityRight.eApproveTransactions)
        Else
            viewAllDocs = True
            updateAllDocs = True
            createAllDocs = True
        End If

        ' Get contact team list
        If ZallaLix.Global.PublicVariables.AdminSettings.TeamSettings.EnableTeams = "True" And ZallaLix.Global.PublicVariables.AdminSettings.TeamSettings.FilterByTeams = "True" _
                    And (FenriLio.PublicVariables.TeamsThatIAmAdminOver <> "" Or FenriLio.PublicVariables.IAmISAdmin) Then
            ' With teams enabled and filtered, and the user an admin over some team or an IS
            ' admin, the list is the comma-separated UserIDs of those teams' members; otherwise it
            ' comes from the supervisors and assistants data.
            Dim teamBL As New SRBusinessLogic.SRBLTeams
            contactTeamList = TalneVio.Global.Functions.Data.GetCommaSeparatedStringFromDataTable(teamBL.GetMembersofTeamsThatIAmAdminOver(FenriLio.PublicVariables.CurrentUserID), "UserID", False, "", False, ",", False)
        Else
            contactTeamList = TalneVio.Global.Functions.User.GetIdsForAllContactsLists(clsSYSATRAGlobal.dsSupervisorsAndAssistants, FenriLio.PublicVariables.CurrentUserID)
        End If

        strProjection = "Doc.DocumentUC, Doc.DocumentTableUC_FK, Doc.DocumentRecordUC_FK, Doc.DocumentType, Doc.DocumentPath, Doc.DocumentDescription, Doc.DocumentIsWebsite, " & _
               "Doc.DocumentIsLinkToComputer, Doc.DocumentLinkUC_FK, Doc.DocumentDeleted, Doc.DocumentDateTimeEntered, Doc.DocumentWhoEnteredUserLogin_FK, " & _
               "Doc.DocumentDateTimeModified, Doc.DocumentWhoModifiedUserLogin_FK, Doc.DocumentSensitivityUC, Doc.DocumentCopyNumber," & _
               "	Doc.DocumentDocTemplateUC_FK, dbo.udf_GetDocumentRelation(Doc.DocumentRecordUC_FK, Doc.DocumentTableUC_FK) AS DocumentRelatedItem, " & _
               "dbo.udf_GetFilePathExtension(Doc.DocumentPath) AS DocExt, Doc.DocumentLocationChosenByUser"

        ' strRestriction starts as Nothing, which VB compares equal to "", so the first clause
        ' gets no leading " AND ". Single quotes are doubled: PropertyName O'Neil gives LIKE
        ' '%O''Neil%'. The property clause also requires table key 2 and the contact clause table
        ' key 1.
        If PropertyName <> "" Then
            strRestriction = strRestriction & IIf(strRestriction = "", "", " AND ") & "(P.PropertyFileAsName LIKE '%" & Replace(PropertyName, "'", "''") & "%' and Doc.DocumentTableUC_FK = 2)"
        End If
        If ContactName <> "" Then
            strRestriction = strRestriction & IIf(strRestriction = "", "", " AND ") & "(AB.ABookFileAs LIKE '%" & Replace(ContactName, "'", "''") & "%' and Doc.DocumentTableUC_FK = 1)"
        End If
        If DocumentDescription <> "" Then
            strRestriction = strRestriction & IIf(strRestriction = "", "", " AND ") & "(Doc.DocumentDescription LIKE '%" & Replace(DocumentDescription, "'", "''") & "%')"
        End If

        strSql = BL.GetDocumentsForUserSQL(contactTeamList, strUCsForAllPropsDealsLists, 100, 0, updateAllDocs, viewAllDocs, createAllDocs, 0, strProjection, "Doc.DocumentUC", "", strRestriction, False)


        ' The table is named "usp_GetDocuments" because OnFolderViewChanged and ExportViewToExcel
        ' look it up by that name.
        dsTemp = TalneVio.Global.Functions.Data.GetDataSet(strSql, "usp_GetDocuments", False)

        DataProvider.Merge(dsTemp)
    End Sub

    Private Sub cmdMassDocuments_Click(ByVal sender As System.Object, ByVal e As Janus.Windows.UI.CommandBars.CommandEventArgs) Handles cmdMassDocuments.Click
        ' Opens the mass documents form in contact search mode with the other document templates.
        MassDocumentsForm.OpenForm(MassDocumentsForm.eOpenMode.eOpenToSearchContacts, MassDocumentsForm.eOpenMode2.eOtherDocTemplates, "")
    End Sub
End Class
