Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared
Imports CrystalDecisions.ReportSource
Imports System.IO
Imports SRBusinessLogic
Imports ZallaLix
Imports FenriLio
Imports FenriLio.Enums

''' <summary>
''' Each loader builds one Crystal report, and FinishReport then previews, prints, e-mails, saves or
''' files it according to the criteria's printOption. The loaders pass state to FinishReport through
''' the fields below, so only one loader at a time may use an instance.
''' </summary>
Public Class frmReportViewer

    Public Sub New()
        MyBase.New()

        ' The report error log and the no-rows flag are shared rather than per instance, so each
        ' new viewer clears whatever an earlier report left. FinishReport reads the flag, and the
        ' error handlers show the log.
        ZallaLix.clsSYSATRAGlobal.strReportsError = ""
        ZallaLix.clsSYSATRAGlobal.reportNoRowsReturned = False
        'This call is required by the Windows Form Designer.
        InitializeComponent()


        'Add any initialization after the InitializeComponent() call

    End Sub


    ''' <summary>
    ''' Set at the end of InitializeComponent, so every .rpt path below depends on the constructor
    ''' having run first. Report file names are appended to it with a leading backslash.
    ''' </summary>
    Dim ReportPath As String
    Dim ReportName As String
    ''' <summary>
    ''' Set by each loader and read by FinishReport. When a report is filed as a document, only
    ''' eIndividualContact and eIndividualProperty are linked to a record.
    ''' </summary>
    Dim myReportNameEnum As eReportNames
    Dim myReportCriteria As New ZallaLix.clsReportCriteria
    Dim RC As New ZallaLix.clsReportCriteria
    Dim result As Boolean = False
    Dim myReportWizard As frmReportWizard
    ''' <summary>
    ''' Name of the main table in the last dataset loaded. loadGeneralDataset, LoadRentRollDataset
    ''' and loadTransShortDataset set it, and it is read afterwards to index the typed dataset.
    ''' </summary>
    Dim MyCurrentTableName As String
    Private HasError As Boolean
    ''' <summary>
    ''' These values belong to this form and do not match the numeric ReportName codes in the
    ''' criteria. For example, ReportName 2 maps to eLongContact, which is 1.
    ''' </summary>
    Public Enum eReportNames
        eShortContact = 0
        eLongContact = 1
        eIndividualContact = 2
        eShortProperty = 3
        eLongProperty = 4
        eIndividualProperty = 5
        eIndividualDeal = 6
        eCalculators = 7
        eShortTransaction = 8
        eLongTransaction = 9
        eAcquisitionPipeline = 10
    End Enum

    ''' <summary>
    ''' Fills the viewer with the fax cover sheet and sets up its toolbar. It never calls
    ''' FinishReport, so printOption and the no-rows flag are not acted on, and the form is not
    ''' shown here.
    ''' </summary>
    Public Sub loadFaxCoverSheet(ByVal ds As dsFaxCoverSheet)
        Dim myReport As New ReportDocument
        Dim i As New DataSet
        Dim sr As New SRBLReports()

        myReport.Load(ReportPath & "\rptFaxCoverSheet.rpt")

        ' Merge the return dataset into the datset in the form.  Go with the kludgy procedure of calling the saved proc from here for now.  that is, unlike other reports, don't
        ' call the dataset loader method. Call the get just for the logo. because this is a fax cover page the ds will always have exactly 1 record.  
        ' however, we cannot just add a new row to it in this form.  That doesn't translate itself through to the report.  So the procedure is this:
        ' get a second blank dataset with the logo stuff in it.  then merge this blank one with the one already populated.  then add the logo UC to the 1st row 
        ' so the report has something to show up.
        i = sr.loadLogo(PublicVariables.locations.Documents & "\", eTables.eLogosTable, 2, 1, ZallaLix.Global.PublicVariables.AdminSettings.CompanySettings.LogoOnReports, eDocumentUseType.eFax)
        ' Merge matches tables by name, so renaming the logo table to FaxCoverSheet puts its row
        ' into the cover sheet table rather than into a new table.
        i.Tables(0).TableName = "FaxCoverSheet"
        ' ds must already hold its one row, or this indexing throws.
        ds.Tables(0).Rows(0)("LogoUC") = 1

        If i Is Nothing Then
            ZallaLix.clsSYSATRAGlobal.strReportsError &= " The Images dataset is Nothing."
        Else
            If i.Tables(0).Rows.Count = 0 Then
                ZallaLix.clsSYSATRAGlobal.strReportsError &= " The Images dataset is empty - no rows."
            End If
        End If

        If ds Is Nothing Then
            ZallaLix.clsSYSATRAGlobal.strReportsError &= " The faxcoversheet dataset is Nothing before the merge."
        Else
            If ds.Tables(0).Rows.Count = 0 Then
                ZallaLix.clsSYSATRAGlobal.strReportsError &= " The faxcoversheet dataset is empty - no rows before the merge."
            End If
        End If
        ' suspected Crystal merge problem here.
        ds.Merge(i)
        If ds Is Nothing Then
            ZallaLix.clsSYSATRAGlobal.strReportsError &= " The faxcoversheet dataset is Nothing after the merge."

        Else
            If ds.Tables(0).Rows.Count = 0 Then
                ZallaLix.clsSYSATRAGlobal.strReportsError &= " The faxcoversheet dataset is empty - no rows after the merge."
                ZallaLix.clsSYSATRAGlobal.reportNoRowsReturned = True
            End If
        End If

        ' The same viewer setup as the Preview branch of FinishReport: no group tree, 100% zoom,
        ' export shown, refresh hidden.
        Me.CrystalReportViewer1.DisplayGroupTree = False
        myReport.SetDataSource(ds)
        Me.CrystalReportViewer1.ReportSource = myReport
        CrystalReportViewer1.Zoom(100)
        Me.CrystalReportViewer1.ShowGroupTreeButton = False
        Me.CrystalReportViewer1.ShowExportButton = True
        Me.CrystalReportViewer1.ShowRefreshButton = False
        ' Only the local reference is dropped; the viewer keeps the report through ReportSource.
        myReport = Nothing

    End Sub

    ''' <summary>
    ''' Loads the short or long contact list. Only ReportName 2 and 3 choose a report file here, and
    ''' the enum, name and label are set only inside those two branches.
    ''' </summary>
    Public Function loadContactsReportLongAndShort(ByRef pReportCriteria As ZallaLix.clsReportCriteria, ByVal f As frmReportWizard) As Boolean
        Dim myReport As New ReportDocument
        Dim ds As New dsGeneralReports

        result = False
        ' These fields are read later by FinishReport. The wizard is kept so its progress bar can
        ' be paused around dialogs.
        myReportCriteria = pReportCriteria
        myReportWizard = f

        ' I have used string concatenation between Synch and latest version.  Need to change here AND 
        ' in saved procedure.  Then modify getCriteriaText so it checks the correct array in FenriLio/PublicVariables.
        ' Mar 11, 2009
        If myReportCriteria.ReportName = clsReportCriteria.eReportNames.eContactsLong Then
            myReportNameEnum = eReportNames.eLongContact
            ReportName = "LongContact"
            myReport.Load(ReportPath & "\rptContactsLong.rpt")
            lblReportName.Text = "Detailed Contacts Report"
        ElseIf myReportCriteria.ReportName = clsReportCriteria.eReportNames.eContactsShort Then
            myReportNameEnum = eReportNames.eShortContact
            ReportName = "ShortContact"
            myReport.Load(ReportPath & "\rptContactsShort.rpt")
            lblReportName.Text = "Short Contacts Report"
        End If
        ' if the user didn't click anything and so didn't make a selection then
        ' create a value so it knows to INSTEAD of using the selected ids use the
        ' alleveryoneid that is above
        If pReportCriteria.selectedTypes = "" Then
            Me.myReportCriteria.selectedTypes = "ALLSELECTED"
        End If
        If pReportCriteria.selectedStatus = "" Then
            Me.myReportCriteria.selectedStatus = "ALLSELECTED"
        End If
        ds = loadGeneralDataset(myReportCriteria)
        If ds Is Nothing Then
            ZallaLix.clsSYSATRAGlobal.strReportsError &= " The dsgeneral dataset is Nothing."
        Else
            ' MyCurrentTableName is set inside loadGeneralDataset, so this check must come after
            ' that call.
            If ds.Tables(MyCurrentTableName).Rows.Count = 0 Then
                ZallaLix.clsSYSATRAGlobal.strReportsError &= " The dsgeneral dataset is empty - no rows."
                ZallaLix.clsSYSATRAGlobal.reportNoRowsReturned = True
            End If
        End If
        myReport.SetDataSource(ds)
        result = FinishReport(myReport)
        myReport = Nothing
        Return result
    End Function
    <STAThread()> Private Function FinishReport(ByVal myReport As ReportDocument) As Boolean

        Try
            Dim emailFileName As String
            Dim individualreportUC As Long
            Dim IndividualFilterTable As Enums.eTables
            ' No data is not treated as a failure. The user is told, and True is returned without
            ' previewing, printing or exporting anything.
            If ZallaLix.clsSYSATRAGlobal.reportNoRowsReturned Then
                TalneVio.Global.MsgBoxes.StandardInformation("No data met your criteria.", "TalneVio Reports")
                myReport = Nothing
                Return True
            End If
            Select Case myReportCriteria.printOption
                Case clsReportCriteria.ePrintOptions.eDisplay
                    ' Each step appends a marker to the shared error log. If the viewer throws,
                    ' the messages from the handlers below then show how far the preview got.
                    ZallaLix.clsSYSATRAGlobal.strReportsError &= " DisplayOption : before DisplayGroupTree."
                    CrystalReportViewer1.DisplayGroupTree = False
                    ZallaLix.clsSYSATRAGlobal.strReportsError &= " DisplayOption : Going to set the ReportSource to 'myreport'."
                    CrystalReportViewer1.ReportSource = myReport
                    ZallaLix.clsSYSATRAGlobal.strReportsError &= " DisplayOption : Set the ReportSource to 'myreport' already."
                    CrystalReportViewer1.Zoom(100)
                    ZallaLix.clsSYSATRAGlobal.strReportsError &= " DisplayOption : Did the Zoom."
                    CrystalReportViewer1.ShowGroupTreeButton = False
                    ZallaLix.clsSYSATRAGlobal.strReportsError &= " DisplayOption : Did the ShowGroupTreeButton."
                    CrystalReportViewer1.ShowExportButton = True
                    ZallaLix.clsSYSATRAGlobal.strReportsError &= " DisplayOption : Did the ShowExportButton."
                    CrystalReportViewer1.ShowRefreshButton = False
                    ZallaLix.clsSYSATRAGlobal.strReportsError &= " DisplayOption : Did the ShowRefreshButton - before showdialog."
                    ' Preview is modal, so this call returns only when the user closes the form.
                    Me.ShowDialog()
                    ZallaLix.clsSYSATRAGlobal.strReportsError &= " DisplayOption : after showdialog."
                Case clsReportCriteria.ePrintOptions.eEmail
                    myReport.ExportOptions.ExportFormatType = CrystalDecisions.Shared.ExportFormatType.PortableDocFormat
                    myReport.ExportOptions.ExportDestinationType = CrystalDecisions.Shared.ExportDestinationType.DiskFile
                    ' The file goes to the temp folder as report name plus user ID, for example
                    ' LongContact42.pdf for user 42. The same path is therefore reused for every
                    ' e-mail of that report by that user.
                    emailFileName = PublicVariables.locations.Temp & "\" & ReportName & PublicVariables.CurrentUserID & ".pdf"
                    myReport.ExportOptions.ExportFormatType = CrystalDecisions.Shared.ExportFormatType.PortableDocFormat
                    myReport.ExportOptions.ExportDestinationType = CrystalDecisions.Shared.ExportDestinationType.DiskFile


                    If myReportNameEnum = eReportNames.eIndividualContact Then
                        IndividualFilterTable = eTables.eContactTable
                        individualreportUC = CType(myReportCriteria.IndividualReportUC, Long)
                    ElseIf myReportNameEnum = eReportNames.eIndividualProperty Then
                        IndividualFilterTable = eTables.ePropertyTable
                        individualreportUC = myReportCriteria.IndividualReportUC
                    Else
                        IndividualFilterTable = Nothing
                        individualreportUC = Nothing
                    End If

                    ' The PDF must exist on disk before the e-mail options form is opened with its
                    ' path.
                    myReport.ExportToDisk(CrystalDecisions.Shared.ExportFormatType.PortableDocFormat, emailFileName)
                    Dim fEmail As New frmEmailOptions
                    fEmail.openEmailOptions(frmEmailOptions.comingFromForms.eReports, 0, "", 0, emailFileName, 0, 0, False, 0, ReportName)
                Case clsReportCriteria.ePrintOptions.ePrint
                    ' Build the report and get a reference to it:
                    Try
                        ' Prints one copy, collated; 0 for both page numbers prints all pages.
                        myReport.PrintToPrinter(1, True, 0, 0)
                    Catch ex As Exception
                        TalneVio.Global.MsgBoxes.StandardError("Error Printing. Please make sure you have a printer installed.", "TalneVio")
                        ' A printing failure returns False here and so never reaches the
                        ' PrintException handler below.
                        Return False
                    End Try


                Case clsReportCriteria.ePrintOptions.eSavetoComputer
                    Dim temp As String
                    Dim myFileDialog As New SaveFileDialog
                    myFileDialog.AddExtension = True
                    myFileDialog.Title = "Save Report As:"
                    myFileDialog.InitialDirectory = Environment.GetFolderPath(Environment.SpecialFolder.MyDocuments)
                    myFileDialog.Filter = (FenriLio.Functions.Document.GetFileTypeFilterString("PDF"))
                    ' The wizard's progress bar is paused while the modal dialog is open and
                    ' resumed afterwards.
                    myReportWizard.PauseProgressBar()
                    myFileDialog.ShowDialog()
                    myReportWizard.ResumeProgressBar()
                    temp = myFileDialog.FileName
                    myFileDialog = Nothing
                    ' Cancelling the dialog leaves FileName empty, which returns False with
                    ' nothing exported.
                    If temp = "" Then
                        myReport = Nothing
                        Return False
                    End If
                    myReport.ExportOptions.ExportFormatType = CrystalDecisions.Shared.ExportFormatType.PortableDocFormat
                    myReport.ExportOptions.ExportDestinationType = CrystalDecisions.Shared.ExportDestinationType.DiskFile
                    myReport.ExportToDisk(CrystalDecisions.Shared.ExportFormatType.PortableDocFormat, temp)
                Case clsReportCriteria.ePrintOptions.eSavetoSimple
                    Dim DocumentName As String
                    Dim objBLDocs As New SRBLDocuments
                    Dim objDocument As ZallaLix.clsDocuments
                    Dim uniqueFilename As String
                    DocumentName = ReportName
                    ' since this procedure is in both the sales and the non-sales versions
                    ' of talnevio this method is called from anyplace in the program
                    ' a user may be, not just the docs panel.  so we don't know what the default
                    ' path will be assigned to the save as dialog box.  to truly replicate the control ctrl+s
                    ' (non-edit control to save a document into the program) we ask the user for the filename
                    ' but tell the program not to then prompt for save location - it just goes and uses the default.
                    myReportWizard.PauseProgressBar()
                    DocumentName = frmSRInputBox.OpenForInput("Please enter a name for this report", "Save Report", False, DocumentName)
                    myReportWizard.ResumeProgressBar()
                    ' An empty name, including a cancelled input box, files nothing and still
                    ' returns True.
                    If DocumentName <> "" Then
                        FenriLio.Functions.Document.CreateFolder(FenriLio.PublicVariables.locations.Documents & "\Reports")

                        '' need to get the incremented documentname here or else it
                        '' causes a joint foreign key error - since the leadfilename is the
                        '' doc name.
                        ''doc name was assigned before and passed in as an empty string
                        ''to guarantee that the automated doc name would be used. if only
                        ''reports were built from the docs panel, the name that was passed
                        ''in from the screen would be used.  however, reports are built
                        ''from all over the place so since the doc name wasn't assigned,
                        ''we can't check for duplicates and assign an "filename_x.xxx" etc
                        ''hence this extra step here before calling the method.
                        uniqueFilename = TalneVio.Global.Functions.Document.GetUniqueDocumentName("Reports\" & DocumentName & ".pdf")
                        ' uniqueFilename is relative to the Documents folder. The PDF is written
                        ' to the full path, but the document record stores only the relative path.
                        emailFileName = PublicVariables.locations.Documents & "\" & uniqueFilename


                        myReport.ExportOptions.ExportFormatType = CrystalDecisions.Shared.ExportFormatType.PortableDocFormat
                        myReport.ExportOptions.ExportDestinationType = CrystalDecisions.Shared.ExportDestinationType.DiskFile
                        myReport.ExportToDisk(CrystalDecisions.Shared.ExportFormatType.PortableDocFormat, emailFileName)
                        objDocument = New ZallaLix.clsDocuments
                        ' Individual contact and property reports are linked to their record. All
                        ' other reports are filed with table 0 and record 0, linked to nothing.
                        If myReportNameEnum = eReportNames.eIndividualContact Then
                            objDocument.DocumentTableUC_FK = eTables.eContactTable
                            objDocument.DocumentRecordUC_FK = myReportCriteria.IndividualReportUC
                        ElseIf myReportNameEnum = eReportNames.eIndividualProperty Then
                            objDocument.DocumentTableUC_FK = eTables.ePropertyTable
                            objDocument.DocumentRecordUC_FK = myReportCriteria.IndividualReportUC

                        Else
                            objDocument.DocumentTableUC_FK = 0
                            objDocument.DocumentRecordUC_FK = 0

                        End If
                        objDocument.DocumentPath = uniqueFilename
                        objDocument.DocumentIsLinkToComputer = False
                        objDocument.DocumentDescription = DocumentName
                        objDocument.DocumentIsWebsite = False
                        objDocument.DocumentType = eDocumentTypes.eReport
                        objDocument.DocumentWhoEnteredUserLogin_FK = PublicVariables.CurrentUserID
                        ' The export runs before SaveDocument. A failed export therefore creates
                        ' no document record, while a failed save leaves the PDF behind in
                        ' Documents\Reports.
                        objBLDocs.SaveDocument(objDocument, 0, False)
                        objDocument = Nothing
                        objBLDocs = Nothing


                    End If
            End Select
            myReport.Close()
            myReport.Dispose()
            myReport = Nothing
            Return True
        Catch ex As CrystalDecisions.CrystalReports.Engine.LogOnException
            TalneVio.Global.MsgBoxes.StandardError("Your report could not be printed. " & vbNewLine & "Report Diagnostics: Incorrect Logon Parameters." & vbNewLine & ZallaLix.clsSYSATRAGlobal.strReportsError, "TalneVio")

        Catch ex As CrystalDecisions.CrystalReports.Engine.DataSourceException
            TalneVio.Global.MsgBoxes.StandardError("Your report could not be printed. " & vbNewLine & "Report Diagnostics: An error has occurred while connecting to the database." & vbNewLine & ZallaLix.clsSYSATRAGlobal.strReportsError, "TalneVio")
        Catch ex As CrystalDecisions.CrystalReports.Engine.PrintException
            TalneVio.Global.MsgBoxes.StandardError("Your report could not be printed. " & vbNewLine & "Report Diagnostics: Printing failed." & vbNewLine & ZallaLix.clsSYSATRAGlobal.strReportsError, "TalneVio")
        Catch ex As System.Exception
            ' Any other exception goes to the common handler and returns False.
            TalneVio.Global.ErrorHandling.HandleError(ex, "", False, False)
            Return False
        End Try

    End Function
    ''' <summary>
    ''' Only an EngineException with one of the four error IDs below is handled here. Setting
    ''' Handled stops the viewer from showing its own error, and HasError records that one occurred.
    ''' Every other exception is left to the viewer.
    ''' </summary>
    Private Sub CrystalReportViewer1_HandleException(ByVal source As System.Object, ByVal e As CrystalDecisions.Windows.Forms.ExceptionEventArgs) Handles CrystalReportViewer1.HandleException
        ' Catch Crystal Report errors here and display user friendly error msg
        If TypeOf e.Exception Is CrystalDecisions.CrystalReports.Engine.EngineException Then
            Dim eEx As CrystalDecisions.CrystalReports.Engine.EngineException
            eEx = e.Exception
            If eEx.ErrorID = 5888 Then
                e.Handled = True
                TalneVio.Global.MsgBoxes.StandardError("Your report could not be printed. " & vbNewLine & "Report Diagnostics: An error has occurred while connecting to the database." & vbNewLine & ZallaLix.clsSYSATRAGlobal.strReportsError, "TalneVio")
                HasError = True
                Return
            ElseIf eEx.ErrorID = 6144 Then
                e.Handled = True
                TalneVio.Global.MsgBoxes.StandardError("Your report could not be printed. " & vbNewLine & "Report Diagnostics: Incorrect Logon Parameters." & vbNewLine & ZallaLix.clsSYSATRAGlobal.strReportsError, "TalneVio")
                HasError = True
                Return
            ElseIf eEx.ErrorID = 4864 Then
                e.Handled = True
                TalneVio.Global.MsgBoxes.StandardError("Your report could not be printed. " & vbNewLine & "Report Diagnostics: Printing failed." & vbNewLine & ZallaLix.clsSYSATRAGlobal.strReportsError, "TalneVio")
                HasError = True
                Return
            ElseIf eEx.ErrorID = 4097 Then
                e.Handled = True
                TalneVio.Global.MsgBoxes.StandardError("Your report could not be printed. " & vbNewLine & "Report Diagnostics: Saving report failed." & vbNewLine & ZallaLix.clsSYSATRAGlobal.strReportsError, "TalneVio")
                HasError = True
                Return
            End If
        End If
    End Sub

    ''' <summary>
    ''' Builds the property snapshot or one of the two calculation reports from the criteria's
    ''' PropertyFinancialDS, which the caller must already have loaded. reportStyle is compared
    ''' exactly and must be Calculations, Residential Calculator or Snapshot.
    ''' </summary>
    Public Function loadPropFactSheet(ByVal pReportCriteria As ZallaLix.clsReportCriteria, ByVal f As frmReportWizard) As Boolean
        Dim myReport As New ReportDocument
        Dim dsLogo As New DataSet
        Dim ds As New DataSet
        Dim sr As New SRBLReports()
        result = False
        myReportNameEnum = eReportNames.eIndividualProperty
        myReportCriteria = pReportCriteria
        myReportWizard = f

        ' in order to split out the financial time series data from the rest of the static details
        ' for the property, I have to change the loader saved proc so that basic unti property info
        ' goes using the property record pk joined up into the rounder saved proc.  but the finacials get loaded
        ' through a separate method into a separate dataset.  which means that only one dataset is getting merged
        ' in the datareport.  so I pull up the static data in the actual rounder saved proc in the loader method and then
        ' merge the crystal specific combined property saved proc there.  then the merges of the images and logo with the
        ' financial info can take place even though two different datasets are involved.  but one is on load on the
        ' crystal specific comb. saved proc.  May 1, 2009
        ' I just build one string here now.  however I still need to create both expanded and collapsed type crystal reports.
        ' if only one report is used.  no change is needed.  but if there is plus and minus then well have to carry this
        ' variable (calculations) all the way to the routine to determine which property report .rpt to load above!  Mar 11, 2009

        If Me.myReportCriteria.reportStyle = "Calculations" Then
            ReportName = "PropertyCalcSnapshot"
            Me.lblReportName.Text = "Calculations"
            myReport.Load(ReportPath & "\rptPropertyCalcSnapshot.rpt")
        ElseIf Me.myReportCriteria.reportStyle = "Residential Calculator" Then
            ReportName = "ResidentialPropertyCalcSnapshot"
            Me.lblReportName.Text = "Calculations"
            myReport.Load(ReportPath & "\rptResidentialCalculator.rpt")
        ElseIf Me.myReportCriteria.reportStyle = "Snapshot" Then
            ReportName = "PropertySnapshot"
            lblReportName.Text = "Property Snapshot"
            myReport.Load(ReportPath & "\rptPropertySnapshot.rpt")
            Dim myDelimitedPhotos() As String
            Dim wholePhoto, firstQuarterPhoto, secondQuarterPhoto, thirdQuarterPhoto As Integer

            ' selectedPhotos is a comma list of photo IDs in slot order: whole, first quarter,
            ' second quarter. Blank or missing entries stay 0, so "12,,7" gives 12, 0 and 7. A
            ' fourth entry is ignored here, and a non-numeric entry throws when it is converted to
            ' Integer.
            myDelimitedPhotos = Split(pReportCriteria.selectedPhotos, ",")
            wholePhoto = 0
            firstQuarterPhoto = 0
            secondQuarterPhoto = 0
            thirdQuarterPhoto = 0

            If myDelimitedPhotos.Length > 0 Then
                If Len(Trim(myDelimitedPhotos(0))) > 0 Then
                    wholePhoto = myDelimitedPhotos(0)
                End If
                If myDelimitedPhotos.Length > 1 Then
                    If Len(Trim(myDelimitedPhotos(1))) > 0 Then
                        firstQuarterPhoto = myDelimitedPhotos(1)
                    End If
                End If
                If myDelimitedPhotos.Length > 2 Then
                    If Len(Trim(myDelimitedPhotos(2))) > 0 Then
                        secondQuarterPhoto = myDelimitedPhotos(2)
                    End If
                End If

            End If


            ' ds is replaced here, so the dataset created at the top is not used for the snapshot.
            ds = sr.loadPhotos(PublicVariables.locations.Documents & "\", pReportCriteria.IndividualReportUC, wholePhoto, firstQuarterPhoto, secondQuarterPhoto, 0)
            ' Renamed to the report's table so that Merge adds these rows to that table in
            ' PropertyFinancialDS.
            ds.Tables(0).TableName = "vw_Crystal_PropertyData"

            If ds Is Nothing Then
                ZallaLix.clsSYSATRAGlobal.strReportsError &= " The dsImages dataset is Nothing before merge with financials. "
            Else
                If ds.Tables(0).Rows.Count = 0 Then
                    ZallaLix.clsSYSATRAGlobal.strReportsError &= " The dsImages dataset is empty - no rows. "
                End If
            End If
            ' Photos are merged first and the logo second. Both join the same table because both
            ' were renamed to vw_Crystal_PropertyData.
            myReportCriteria.PropertyFinancialDS.Merge(ds)
            If Me.myReportCriteria.PropertyFinancialDS Is Nothing Then
                ZallaLix.clsSYSATRAGlobal.strReportsError &= " The financials dataset is Nothing after first merge. "
            Else
                If Me.myReportCriteria.PropertyFinancialDS.Tables(0).Rows.Count = 0 Then
                    ZallaLix.clsSYSATRAGlobal.strReportsError &= " The financials dataset is empty - no rows after first merge. "
                End If
            End If

            ' The snapshot passes the property's UC here, where the calculation styles below pass
            ' 1.
            dsLogo = sr.loadLogo(PublicVariables.locations.Documents & "\", eTables.eLogosTable, 1, pReportCriteria.IndividualReportUC, ZallaLix.Global.PublicVariables.AdminSettings.CompanySettings.LogoOnReports, eDocumentUseType.eReport)
            dsLogo.Tables(0).TableName = "vw_Crystal_PropertyData"
            If dsLogo Is Nothing Then
                ZallaLix.clsSYSATRAGlobal.strReportsError &= " The dsImages2 dataset is Nothing before second merge with financials. "
            Else
                If dsLogo.Tables(0).Rows.Count = 0 Then
                    ZallaLix.clsSYSATRAGlobal.strReportsError &= " The dsImages2 dataset is empty - no rows before second merge with financials. "
                End If
            End If
            myReportCriteria.PropertyFinancialDS.Merge(dsLogo)
            If Me.myReportCriteria.PropertyFinancialDS Is Nothing Then
                ZallaLix.clsSYSATRAGlobal.strReportsError &= " The financials dataset is Nothing after second merge with financials. "
            Else
                If Me.myReportCriteria.PropertyFinancialDS.Tables(0).Rows.Count = 0 Then
                    ZallaLix.clsSYSATRAGlobal.strReportsError &= " The financials dataset is empty - no rows after second merge with financials. "
                    ZallaLix.clsSYSATRAGlobal.reportNoRowsReturned = True
                End If
            End If
        End If
        If Me.myReportCriteria.reportStyle = "Calculations" Or Me.myReportCriteria.reportStyle = "Residential Calculator" Then

            ds = sr.loadLogo(PublicVariables.locations.Documents & "\", eTables.eLogosTable, 1, 1, ZallaLix.Global.PublicVariables.AdminSettings.CompanySettings.LogoOnReports, eDocumentUseType.eReport)
            ds.Tables(0).TableName = "vw_Crystal_PropertyData"
            ' Row 0 of the financial data gets PropertyUC 1 before the logo is merged.
            ' PropertyFinancialDS must already hold a row, or this throws.
            myReportCriteria.PropertyFinancialDS.Tables(0).Rows(0)("PropertyUC") = 1
            If ds Is Nothing Then
                ZallaLix.clsSYSATRAGlobal.strReportsError &= " The Images dataset is Nothing after load of photos. "
            Else
                If ds.Tables(0).Rows.Count = 0 Then
                    ZallaLix.clsSYSATRAGlobal.strReportsError &= " The Images dataset is empty - no rows after load photos. "

                End If
            End If
            myReportCriteria.PropertyFinancialDS.Merge(ds)
            If Me.myReportCriteria.PropertyFinancialDS Is Nothing Then
                ZallaLix.clsSYSATRAGlobal.strReportsError &= " The financials dataset is Nothing after merge with financials. "
            Else
                If Me.myReportCriteria.PropertyFinancialDS.Tables(0).Rows.Count = 0 Then
                    ZallaLix.clsSYSATRAGlobal.strReportsError &= " The financials dataset is empty - no rows after merge with financials. "
                    ZallaLix.clsSYSATRAGlobal.reportNoRowsReturned = True
                End If
            End If
        End If
        myReport.SetDataSource(myReportCriteria.PropertyFinancialDS)
        result = FinishReport(myReport)
        myReport = Nothing
        Return result

    End Function
    ''' <summary>
    ''' Loads one of the calculator reports, with ReportName 5 to 8 or 13 choosing the .rpt file.
    ''' All of them use the report name Calculator, so e-mailed and filed copies carry that name.
    ''' </summary>
    Public Function loadCalculatorReport(ByVal pReportCriteria As ZallaLix.clsReportCriteria, ByVal f As frmReportWizard) As Boolean
        Dim myReport As New ReportDocument
        Dim sr As New SRBLReports()
        Dim ds As New DataSet
        result = False
        myReportNameEnum = eReportNames.eCalculators
        myReportCriteria = pReportCriteria
        myReportWizard = f
        ' I have used string concatenation between Synch and latest version.  Need to change here AND 
        ' in saved procedure.  Then modify getCriteriaText so it checks the correct array in FenriLio/PublicVariables.
        ' Mar 11, 2009
        If Me.myReportCriteria.ReportName = clsReportCriteria.eReportNames.eFullCalc Then
            ReportName = "Calculator"
            Me.lblReportName.Text = "Calculations"
            myReport.Load(ReportPath & "\rptPropertyCalcSnapshot.rpt")

        ElseIf Me.myReportCriteria.ReportName = clsReportCriteria.eReportNames.eNOICalc Then
            ReportName = "Calculator"
            lblReportName.Text = "NOI Calculations"
            myReport.Load(ReportPath & "\rptPropertyCalcSnapshot2.rpt")
        ElseIf Me.myReportCriteria.ReportName = clsReportCriteria.eReportNames.eValueCalc Then
            ReportName = "Calculator"
            lblReportName.Text = "Value and Loan Calculations"
            myReport.Load(ReportPath & "\rptPropertyCalcSnapshot3.rpt")
        ElseIf Me.myReportCriteria.ReportName = clsReportCriteria.eReportNames.eCashCalc Then
            ReportName = "Calculator"
            lblReportName.Text = "Cash on Cash Calculations"
            myReport.Load(ReportPath & "\rptPropertyCalcSnapshot4.rpt")
        ElseIf Me.myReportCriteria.ReportName = clsReportCriteria.eReportNames.eResidentialCalculator Then
            ' Residential Calculator
            ReportName = "Calculator"
            lblReportName.Text = "Calculations"
            myReport.Load(ReportPath & "\rptResidentialPropertyCalculator.rpt")
        End If

        ' need to merge with the logo dataset

        ds = sr.loadLogo(PublicVariables.locations.Documents & "\", eTables.eLogosTable, 1, 1, ZallaLix.Global.PublicVariables.AdminSettings.CompanySettings.LogoOnReports, eDocumentUseType.eReport)
        ds.Tables(0).TableName = "vw_Crystal_PropertyData"
        ' As in loadPropFactSheet, row 0 must exist; it is given PropertyUC 1 before the logo is
        ' merged.
        myReportCriteria.PropertyFinancialDS.Tables(0).Rows(0)("PropertyUC") = 1
        If ds Is Nothing Then
            ZallaLix.clsSYSATRAGlobal.strReportsError &= " The Images dataset is Nothing after load of logo. "
        Else
            If ds.Tables(0).Rows.Count = 0 Then
                ZallaLix.clsSYSATRAGlobal.strReportsError &= " The Images dataset is empty - no rows after load logo. "
            End If
        End If
        myReportCriteria.PropertyFinancialDS.Merge(ds)
        If Me.myReportCriteria.PropertyFinancialDS Is Nothing Then
            ZallaLix.clsSYSATRAGlobal.strReportsError &= " The financials dataset is Nothing after merge with financials. "
        Else
            If Me.myReportCriteria.PropertyFinancialDS.Tables(0).Rows.Count = 0 Then
                ZallaLix.clsSYSATRAGlobal.strReportsError &= " The financials dataset is empty - no rows after merge with financials. "
                ZallaLix.clsSYSATRAGlobal.reportNoRowsReturned = True
            End If
        End If
        myReport.SetDataSource(myReportCriteria.PropertyFinancialDS)
        result = FinishReport(myReport)
        myReport = Nothing
        Return result
    End Function


    ''' <summary>
    ''' Loads the short (10) or long (9) property list and reorders it by SortBy before it reaches
    ''' the report.
    ''' </summary>
    Public Function loadPropertyReportLongAndShort(ByRef pReportCriteria As ZallaLix.clsReportCriteria, ByVal f As frmReportWizard) As Boolean
        Dim myReport As New ReportDocument
        Dim ds As New dsGeneralReports


        result = False
        myReportCriteria = pReportCriteria
        myReportWizard = f

        ' I have used string concatenation between Synch and latest version.  Need to change here AND 
        ' in saved procedure.  Then modify getCriteriaText so it checks the correct array in FenriLio/PublicVariables.
        ' Mar 11, 2009
        If Me.myReportCriteria.ReportName = clsReportCriteria.eReportNames.ePropertyShort Then
            myReportNameEnum = eReportNames.eShortProperty
            ReportName = "PropertyShort"
            myReport.Load(ReportPath & "\rptPropertyShort.rpt")
            lblReportName.Text = "Short Property List Report"
        ElseIf Me.myReportCriteria.ReportName = clsReportCriteria.eReportNames.ePropertyLong Then
            myReportNameEnum = eReportNames.eLongProperty
            ReportName = "LongProperty"
            myReport.Load(ReportPath & "\rptPropertyLong.rpt")
            lblReportName.Text = "Long Property List Report"
        End If


        ' if the user didn't click anything and so didn't make a selection then
        ' create a value so it knows to INSTEAD of using the selected ids use the
        ' alleveryoneid that is above
        If pReportCriteria.selectedTypes = "" Then
            Me.myReportCriteria.selectedTypes = "ALLSELECTED"
        End If

        If pReportCriteria.selectedStatus = "" Then
            Me.myReportCriteria.selectedStatus = "ALLSELECTED"
        End If
        If pReportCriteria.selectedMainContact = "" Then
            Me.myReportCriteria.selectedMainContact = "ALLSELECTED"
        End If
        If pReportCriteria.selectedStatusChangedTo = "" Then
            Me.myReportCriteria.selectedStatusChangedTo = "ALLSELECTED"
        End If
        If pReportCriteria.selectedPropHouseTypes = "" Then
            Me.myReportCriteria.selectedPropHouseTypes = "ALLSELECTED"
        End If

        If pReportCriteria.selectedCities = "" Then
            Me.myReportCriteria.selectedCities = "ALLSELECTED"
        End If
        If pReportCriteria.selectedStates = "" Then
            Me.myReportCriteria.selectedStates = "ALLSELECTED"
        End If

        ds = loadGeneralDataset(myReportCriteria)

        ' HERE the loaded data is sort by using the Sort By option and the dataview is dumped to the dataset to be passed into the report.
        ' this all happens below.  Jan 5, 2009
        If Me.myReportCriteria.SortBy = "" Then Me.myReportCriteria.SortBy = "[PropertyFileAsName] asc" 'this has to be changed to be dynamic
        ' SortBy is a DataView sort expression, such as the default "[PropertyFileAsName] asc". A
        ' column that is not in the table makes the Sort assignment below throw.
        Dim dr As DataView = New DataView(ds.Tables(MyCurrentTableName))
        Dim drs As DataTable = New DataTable
        dr.Sort = myReportCriteria.SortBy
        drs = dr.Table.Clone
        ' Rows are copied into a clone in the view's sorted order. With three names C, A and B,
        ' the clone holds A, B, C.
        For i As Integer = 0 To dr.Table.Rows.Count - 1
            Dim drv As DataRowView = dr.Item(i)
            drs.ImportRow(drv.Row)
        Next
        Dim newds As New DataSet
        newds.Tables.Add(drs)
        ' The original rows are cleared and the sorted copy is merged back. Clone kept the table
        ' name, so the merge fills the same table, and its row order becomes the sort order.
        ds.Tables(MyCurrentTableName).Rows.Clear()
        ds.Merge(newds)

        If ds Is Nothing Then
            ZallaLix.clsSYSATRAGlobal.strReportsError &= " The dsgeneral dataset is Nothing. "
        Else
            If ds.Tables(MyCurrentTableName).Rows.Count = 0 Then
                ZallaLix.clsSYSATRAGlobal.strReportsError &= " The dsgeneral dataset is empty - no rows. "
                ZallaLix.clsSYSATRAGlobal.reportNoRowsReturned = True
            End If
        End If
        myReport.SetDataSource(ds)
        result = FinishReport(myReport)
        myReport = Nothing
        Return result

    End Function
    ''' <summary>
    ''' Residential snapshot. The dataset comes from loadPropResidentialDataset, which also sets the
    ''' no-rows flag.
    ''' </summary>
    Public Function loadPropResidentialFactSheet(ByVal pReportCriteria As ZallaLix.clsReportCriteria, ByVal f As frmReportWizard) As Boolean
        Dim myReport As New ReportDocument
        Dim ds As New dsReportImage
        result = False
        myReportNameEnum = eReportNames.eIndividualProperty
        myReportCriteria = pReportCriteria
        myReportWizard = f

        ReportName = "PropertySnapshot"
        myReport.Load(ReportPath & "\rptPropertyResidentialSnapshot.rpt")
        Me.lblReportName.Text = "Property Snapshot"
        ' These log entries let the error messages in FinishReport show how far loading got.
        ZallaLix.clsSYSATRAGlobal.strReportsError &= " Loaded the rptPropResFactSheet report into ReportDocument. "
        ds = loadPropResidentialDataset(pReportCriteria)
        ZallaLix.clsSYSATRAGlobal.strReportsError &= " Loaded the dsRptImage dataset from loadPropResidentialDataset. "
        myReport.SetDataSource(ds)
        ZallaLix.clsSYSATRAGlobal.strReportsError &= " Did SetDataSource and going to finish report . "
        result = FinishReport(myReport)
        myReport = Nothing
        Return result
    End Function
    ''' <summary>
    ''' Merges the property data, up to four photos and the logo into one typed dataset. Unlike the
    ''' commercial snapshot, a fourth photo entry is read here.
    ''' </summary>
    Public Function loadPropResidentialDataset(ByVal pReportCriteria As ZallaLix.clsReportCriteria) As dsReportImage
        Dim ds As New dsReportImage
        Dim sr As New SRBLReports()
        Dim di As New DataSet
        Dim dp As New DataSet
        Dim dl As New DataSet
        Dim myDelimitedPhotos() As String
        Dim wholePhoto, firstQuarterPhoto, secondQuarterPhoto, thirdQuarterPhoto As Integer
        dl = sr.loadPropResidentialData(pReportCriteria.IndividualReportUC)
        ds.Merge(dl)
        myDelimitedPhotos = Split(pReportCriteria.selectedPhotos, ",")
        wholePhoto = 0
        firstQuarterPhoto = 0
        secondQuarterPhoto = 0
        thirdQuarterPhoto = 0
        If myDelimitedPhotos.Length > 0 Then
            If Len(Trim(myDelimitedPhotos(0))) > 0 Then
                wholePhoto = myDelimitedPhotos(0)
            End If
            If myDelimitedPhotos.Length > 1 Then
                If Len(Trim(myDelimitedPhotos(1))) > 0 Then
                    firstQuarterPhoto = myDelimitedPhotos(1)
                End If
            End If
            If myDelimitedPhotos.Length > 2 Then
                If Len(Trim(myDelimitedPhotos(2))) > 0 Then
                    secondQuarterPhoto = myDelimitedPhotos(2)
                End If
            End If
            If myDelimitedPhotos.Length > 3 Then
                If Len(Trim(myDelimitedPhotos(3))) > 0 Then
                    thirdQuarterPhoto = myDelimitedPhotos(3)
                End If
            End If
        End If

        '' the loadPhotos only selects pic uc, caption and property uc. still not returning
        '' other picture info
        di = sr.loadPhotos(PublicVariables.locations.Documents & "\", pReportCriteria.IndividualReportUC, wholePhoto, firstQuarterPhoto, secondQuarterPhoto, thirdQuarterPhoto)
        If di Is Nothing Then
            ZallaLix.clsSYSATRAGlobal.strReportsError &= " The dsImages dataset is Nothing - no images before merge. "

        Else
            If di.Tables(0).Rows.Count = 0 Then
                ZallaLix.clsSYSATRAGlobal.strReportsError &= " The dsImages dataset is empty - no rows no images before merge. "
            End If
        End If
        ds.Merge(di)
        If ds Is Nothing Then
            ZallaLix.clsSYSATRAGlobal.strReportsError &= " The dsRptImage dataset is Nothing - after merge 1. "
        Else
            If ds.Tables(0).Rows.Count = 0 Then
                ZallaLix.clsSYSATRAGlobal.strReportsError &= " The dsRptImage dataset is empty - no rows after merge 1. "
            End If
        End If
        dp = sr.loadLogo(PublicVariables.locations.Documents & "\", eTables.eLogosTable, 1, pReportCriteria.IndividualReportUC, ZallaLix.Global.PublicVariables.AdminSettings.CompanySettings.LogoOnReports, eDocumentUseType.eReport)
        ' Renamed so that the logo row merges into Crystal_PropertyData_Residential.
        dp.Tables(0).TableName = "Crystal_PropertyData_Residential"
        ' ds.Tables(0) must hold a row by this point, or this throws.
        ds.Tables(0).Rows(0)("LogoUC") = 1
        If dp Is Nothing Then
            ZallaLix.clsSYSATRAGlobal.strReportsError &= " The dsImages2 dataset is Nothing - before merge 2. "
        Else
            If dp.Tables(0).Rows.Count = 0 Then
                ZallaLix.clsSYSATRAGlobal.strReportsError &= " The dsImages2 dataset is empty - no rows before merge 2. "
            End If
        End If
        ds.Merge(dp)
        If ds Is Nothing Then
            ZallaLix.clsSYSATRAGlobal.strReportsError &= " The dsImages2 dataset is Nothing - after merge 2. "
        Else
            If ds.Tables(0).Rows.Count = 0 Then
                ZallaLix.clsSYSATRAGlobal.strReportsError &= " The dsImages2 dataset is empty - no rows after merge 2. "
                ZallaLix.clsSYSATRAGlobal.reportNoRowsReturned = True
            End If
        End If
        Return ds
    End Function
    ''' <summary>
    ''' Loads one deal for the transaction snapshot into the typed dsTransactions, filtered by the
    ''' contact ID list and the salesperson flag.
    ''' </summary>
    Public Function loadTransDataset(ByVal pReportCriteria As ZallaLix.clsReportCriteria,
                                     ByVal UserIsSalesperson As Boolean) As dsTransactions
        Dim ds As New dsTransactions
        Dim sr As New SRBLReports()
        Dim dr As New DataSet

        ' pass the selected id
        dr = sr.loadTransData(pReportCriteria.IndividualReportUC, PublicVariables.IdsForAllContactsLists, UserIsSalesperson)
        If dr Is Nothing Then
            ZallaLix.clsSYSATRAGlobal.strReportsError &= " The ds dataset is Nothing. "
        Else
            If dr.Tables(0).Rows.Count = 0 Then
                ZallaLix.clsSYSATRAGlobal.strReportsError &= " The ds dataset is empty - no rows. "
            End If
        End If
        ds.Merge(dr)
        If ds Is Nothing Then
            ZallaLix.clsSYSATRAGlobal.strReportsError &= " The dsTrans dataset is Nothing after merge. "
        Else
            If ds.Tables(0).Rows.Count = 0 Then
                ZallaLix.clsSYSATRAGlobal.strReportsError &= " The dsTrans dataset is empty - no rows after merge. "
                ZallaLix.clsSYSATRAGlobal.reportNoRowsReturned = True
            End If
        End If
        Return ds
    End Function
    ''' <summary>
    ''' The no-rows checks look up Crystal_RentRoll by name, so the data layer must return a table
    ''' with that name.
    ''' </summary>
    Public Function LoadRentRollDataset(ByVal pReportCriteria As ZallaLix.clsReportCriteria, Optional UserIsSalesperson As Boolean = False) As dsGeneralReports
        Dim ds As New dsGeneralReports
        Dim sr As New SRBLReports()
        Dim dr As New DataSet

        ' pass the selected id
        dr = sr.loadRentRollDataSet(pReportCriteria.IndividualReportUC, PublicVariables.IdsForAllContactsLists, UserIsSalesperson)
        If dr Is Nothing Then
            ZallaLix.clsSYSATRAGlobal.strReportsError &= " The ds dataset is Nothing. "
        Else
            If dr.Tables("Crystal_RentRoll").Rows.Count = 0 Then
                ZallaLix.clsSYSATRAGlobal.strReportsError &= " The ds dataset is empty - no rows. "
            End If
        End If
        ' The name is taken from the returned table before the merge, so later lookups use the
        ' same name in the typed dataset.
        MyCurrentTableName = dr.Tables(0).TableName
        ds.Merge(dr)
        If ds Is Nothing Then
            ZallaLix.clsSYSATRAGlobal.strReportsError &= " The dsTrans dataset is Nothing after merge. "
        Else
            If ds.Tables("Crystal_RentRoll").Rows.Count = 0 Then
                ZallaLix.clsSYSATRAGlobal.strReportsError &= " The dsTrans dataset is empty - no rows after merge. "
                ZallaLix.clsSYSATRAGlobal.reportNoRowsReturned = True

            End If
        End If
        Return ds
    End Function
    ''' <summary>
    ''' The list reports the wizard runs by report name alone: the contact information sheet,
    ''' the residential property lists, the salesperson and status summaries, the pipeline (all
    ''' from loadGeneralDataset) and a property's rent roll (from LoadRentRollDataset).
    ''' </summary>
    Public Function loadGenericReport(ByVal pReportCriteria As ZallaLix.clsReportCriteria, ByVal f As frmReportWizard) As Boolean
        Dim myReport As New ReportDocument
        Dim ds As DataSet
        result = False
        myReportCriteria = pReportCriteria
        myReportWizard = f

        Select Case pReportCriteria.ReportName
            Case clsReportCriteria.eReportNames.eContactInfo
                myReportNameEnum = eReportNames.eIndividualContact
                ReportName = "ContactInfo"
                lblReportName.Text = "Contact Information"
            Case clsReportCriteria.eReportNames.eResidentialPropertyLong
                myReportNameEnum = eReportNames.eLongProperty
                ReportName = "ResidentialPropertyLong"
                lblReportName.Text = "Long Residential Property List Report"
            Case clsReportCriteria.eReportNames.eResidentialPropertyShort
                myReportNameEnum = eReportNames.eShortProperty
                ReportName = "ResidentialPropertyShort"
                lblReportName.Text = "Short Residential Property List Report"
            Case clsReportCriteria.eReportNames.eSalespersonSummary
                myReportNameEnum = eReportNames.eShortTransaction
                ReportName = "SalespersonSummary"
                lblReportName.Text = "Salesperson Summary"
            Case clsReportCriteria.eReportNames.eStatusSummary
                myReportNameEnum = eReportNames.eShortTransaction
                ReportName = "StatusSummary"
                lblReportName.Text = "Status Summary"
            Case clsReportCriteria.eReportNames.eAcquisitionPipeline
                myReportNameEnum = eReportNames.eAcquisitionPipeline
                ReportName = "AcquisitionPipeline"
                lblReportName.Text = "Acquisition Pipeline"
            Case clsReportCriteria.eReportNames.eRentRoll
                myReportNameEnum = eReportNames.eIndividualProperty
                ReportName = "RentRoll"
                lblReportName.Text = "Rent Roll"
        End Select
        myReport.Load(ReportPath & "\rpt" & ReportName & ".rpt")

        If pReportCriteria.ReportName = clsReportCriteria.eReportNames.eRentRoll Then
            ds = LoadRentRollDataset(pReportCriteria)
        Else
            ds = loadGeneralDataset(pReportCriteria)
        End If
        If Not ds Is Nothing AndAlso ds.Tables(MyCurrentTableName).Rows.Count = 0 Then
            ZallaLix.clsSYSATRAGlobal.reportNoRowsReturned = True
        End If
        myReport.SetDataSource(ds)
        result = FinishReport(myReport)
        myReport = Nothing
        Return result
    End Function

    ''' <summary>
    ''' The deal-by-deal list (the data layer's report type 1) or, with separatesheets, each deal on
    ''' a sheet of its own (report type 3).
    ''' </summary>
    Public Function LoadTransReportShort(ByVal pReportCriteria As ZallaLix.clsReportCriteria, ByVal f As frmReportWizard, ByVal separatesheets As Boolean) As Boolean
        Dim myReport As New ReportDocument
        Dim ds As dsTransactionsList
        Dim dealreporttype As clsReportCriteria.eDealReportType
        result = False
        myReportCriteria = pReportCriteria
        myReportWizard = f

        If separatesheets Then
            dealreporttype = clsReportCriteria.eDealReportType.eSeparateSheets
            myReportNameEnum = eReportNames.eLongTransaction
            ReportName = "TransactionSeparateSheets"
        Else
            dealreporttype = clsReportCriteria.eDealReportType.eRegularReport
            myReportNameEnum = eReportNames.eShortTransaction
            ReportName = "TransactionShort"
        End If
        lblReportName.Text = "Deal by Deal Report"
        myReport.Load(ReportPath & "\rpt" & ReportName & ".rpt")
        ds = loadTransShortDataset(pReportCriteria, dealreporttype)
        myReport.SetDataSource(ds)
        result = FinishReport(myReport)
        myReport = Nothing
        Return result
    End Function

    Public Function loadTransFactSheet(ByVal pReportCriteria As ZallaLix.clsReportCriteria, ByVal f As frmReportWizard, ByVal UserIsSalesperson As Boolean) As Boolean
        Dim myReport As New ReportDocument
        Dim ds As New dsTransactions
        Dim sr As New SRBLReports()
        result = False
        myReportNameEnum = eReportNames.eIndividualDeal
        myReportCriteria = pReportCriteria
        myReportWizard = f
        ReportName = "TransactionSnapshot"
        myReport.Load(ReportPath & "\rptTransaction.rpt")
        lblReportName.Text = "Transaction Snapshot"

        ds = loadTransDataset(pReportCriteria, UserIsSalesperson)
        myReport.SetDataSource(ds)
        result = FinishReport(myReport)
        myReport = Nothing
        Return result

    End Function
    ''' <summary>
    ''' Loads the deal list with the user's edit and delete rights passed through. reportType is
    ''' handed to the data layer unchanged.
    ''' </summary>
    Public Function loadTransShortDataset(ByVal pReportCriteria As ZallaLix.clsReportCriteria, ByVal reportType As Integer) As dsTransactionsList
        Dim ds As New dsTransactionsList
        Dim sr As New SRBLReports()
        Dim dr As New DataSet

        Dim m_brSecurity As SRBLUserSecurity = New SRBLUserSecurity
        Dim enableEditDeal As Boolean
        Dim enableDeleteDeal As Boolean

        Dim myCriteria As ZallaLix.clsReportCriteria = pReportCriteria
        enableEditDeal = m_brSecurity.HasSecurityRight(ZallaLix.clsSYSATRAGlobal.dsSecurityRights, eSecurityRight.eEditDealsOfOthers)
        enableDeleteDeal = m_brSecurity.HasSecurityRight(ZallaLix.clsSYSATRAGlobal.dsSecurityRights, eSecurityRight.eEditDealsOfOthers)
        dr = sr.loadTransShortData(PublicVariables.UcsForAllPropsDealsLists, AppSettings.PropertiesAllMy <> 0, PublicVariables.IdsForAllContactsLists,
                                   CanViewPrivateProperties, CanApprove, enableEditDeal, enableDeleteDeal, myCriteria, reportType)
        If dr Is Nothing Then
            ZallaLix.clsSYSATRAGlobal.strReportsError &= " The dsgeneral dataset is Nothing before merge. "
        Else
            If dr.Tables(0).Rows.Count = 0 Then
                ZallaLix.clsSYSATRAGlobal.strReportsError &= " The dsgeneral dataset is empty - no rows before merge. "
            End If
        End If
        MyCurrentTableName = dr.Tables(0).TableName
        ds.Merge(dr)
        ' there is a problem with the table name for the Crystal_Long_Transaction.rpt.
        If ds Is Nothing Then
            ZallaLix.clsSYSATRAGlobal.strReportsError &= " The dsTrans dataset is Nothing after merge. "
        Else
            If ds.Tables(MyCurrentTableName).Rows.Count = 0 Then
                ZallaLix.clsSYSATRAGlobal.strReportsError = ZallaLix.clsSYSATRAGlobal.strReportsError & " The dsTrans dataset is empty - no rows after merge.  "
                ZallaLix.clsSYSATRAGlobal.reportNoRowsReturned = True
            End If
        End If
        Return ds
    End Function

    ''' <summary>
    ''' Loads the list data for the ReportName in the criteria. Property and other list reports (9
    ''' to 12 and 16) pass True for both deal rights. Deal reports 14 and 17 pass the user's actual
    ''' edit and delete rights. Contact lists 2 and 3 pass whether the user may view all contacts,
    ''' private ones included.
    ''' </summary>
    Public Function loadGeneralDataset(ByVal pReportCriteria As ZallaLix.clsReportCriteria) As dsGeneralReports
        Dim ds As New dsGeneralReports
        Dim sr As New SRBLReports()
        Dim dr As New DataSet
        Dim myConnection As New SYSATRABase("TalneVio LLC", "TalneVio")
        Dim m_brSecurity As SRBLUserSecurity = New SRBLUserSecurity
        Dim canView As Boolean


        Dim dsLogo As New DataSet
        ' if the user didn't click anything and so didn't make a selection then
        ' create a value so it knows to INSTEAD of using the selected ids use the
        ' alleveryoneid that is above
        Select Case pReportCriteria.ReportName

            ' Only the ReportName values in these Cases load any data. Any other value leaves dr
            ' as an empty DataSet with no tables, and reading its first table name after End
            ' Select then throws.
            Case clsReportCriteria.eReportNames.ePropertyShort
                dr = sr.loadGeneralDataset(pReportCriteria, PublicVariables.UcsForAllPropsDealsLists, _
                                                             AppSettings.PropertiesAllMy <> 0, PublicVariables.IdsForAllContactsLists, _
                                                             CanViewPrivateProperties, _
                                                             CanApprove, _
                                                             True, _
                                                             True, _
                                                             True)

            Case clsReportCriteria.eReportNames.ePropertyLong
                dr = sr.loadGeneralDataset(pReportCriteria, PublicVariables.UcsForAllPropsDealsLists, _
                                                            AppSettings.PropertiesAllMy <> 0, PublicVariables.IdsForAllContactsLists, _
                                                            CanViewPrivateProperties, _
                                                            CanApprove, _
                                                            True, _
                                                            True, _
                                                            True)
            Case clsReportCriteria.eReportNames.eResidentialPropertyShort
                dr = sr.loadGeneralDataset(pReportCriteria, PublicVariables.UcsForAllPropsDealsLists, _
                                                            AppSettings.PropertiesAllMy <> 0, PublicVariables.IdsForAllContactsLists, _
                                                            CanViewPrivateProperties, _
                                                            CanApprove, _
                                                            True, _
                                                            True, _
                                                            True)
            Case clsReportCriteria.eReportNames.eResidentialPropertyLong
                dr = sr.loadGeneralDataset(pReportCriteria, PublicVariables.UcsForAllPropsDealsLists, _
                                                            AppSettings.PropertiesAllMy <> 0, PublicVariables.IdsForAllContactsLists, _
                                                            CanViewPrivateProperties, _
                                                            CanApprove, _
                                                            True, _
                                                            True, _
                                                            True)
            Case clsReportCriteria.eReportNames.eContactsLong
                canView = m_brSecurity.HasSecurityRight(ZallaLix.clsSYSATRAGlobal.dsSecurityRights, eSecurityRight.eViewContactsOfOthers)
                dr = sr.loadGeneralDataset(pReportCriteria, "", False, PublicVariables.IdsForAllContactsLists, True, True, True, True, canView)
            Case clsReportCriteria.eReportNames.eContactsShort
                ' use an asssign if then to separate out the 2 different methods here
                ' security rights distinguish between short and long but it
                ' applies to both here  Jan 5, 2009
                canView = m_brSecurity.HasSecurityRight(ZallaLix.clsSYSATRAGlobal.dsSecurityRights, eSecurityRight.eViewContactsOfOthers)
                ' 12/16/08 Added MCI UC variable to pass to the method here.  private real to do the diff.
                dr = sr.loadGeneralDataset(pReportCriteria, "", False, PublicVariables.IdsForAllContactsLists, True, True, True, True, canView)

            Case clsReportCriteria.eReportNames.eContactInfo
                ' 12/16/08 Added MCI UC variable to pass to the method here.  private real to do the diff
                ' pass the selected id
                dr = sr.loadGeneralDataset(pReportCriteria, "", False, "", True, True, True, True, True)
                If dr Is Nothing Then
                    ZallaLix.clsSYSATRAGlobal.strReportsError &= " The Images dataset is Nothing."
                Else
                    If dr.Tables("Crystal_GetContactInfo").Rows.Count = 0 Then
                        ZallaLix.clsSYSATRAGlobal.strReportsError &= " The Images dataset is empty - no rows."

                    End If
                End If
                ' Constraints on the target are turned off before the two merges below, so the
                ' contact rows and the logo row are not checked against the typed dataset's keys
                ' and relations while they are merged in.
                ds.EnforceConstraints = False
                ' Every row except the last gets LogoUC -1, so only the last row keeps the LogoUC
                ' it came with. With 5 rows, indices 0 to 3 are set and row 4 is left alone; with
                ' one row or none the loop does not run at all.
                For index As Integer = 0 To dr.Tables(0).Rows.Count - 2
                    dr.Tables(0).Rows(index)("LogoUC") = -1
                Next
                ' AcceptChanges marks the edited rows as unchanged, so the merge brings them in as
                ' plain rows rather than as pending modifications.
                dr.AcceptChanges()
                ds.Merge(dr)
                ' This is an uderstandable way of doing this type of transaction. 
                dsLogo = sr.loadLogo(PublicVariables.locations.Documents & "\", eTables.eLogosTable, 2, 1, ZallaLix.Global.PublicVariables.AdminSettings.CompanySettings.LogoOnReports, eDocumentUseType.eReport)
                ' DataSet.Merge matches tables by name, so the logo table is renamed to the
                ' contact table's name; its row then lands in that table instead of being added as
                ' a new table.
                dsLogo.Tables(0).TableName = "Crystal_GetContactInfo"
                If dsLogo Is Nothing Then
                    ZallaLix.clsSYSATRAGlobal.strReportsError &= " The dsImages2 dataset is Nothing before second merge with financials. "
                Else
                    If dsLogo.Tables(0).Rows.Count = 0 Then
                        ZallaLix.clsSYSATRAGlobal.strReportsError &= " The dsImages2 dataset is empty - no rows before second merge with financials. "
                    End If
                End If
                ds.Merge(dsLogo)
            Case clsReportCriteria.eReportNames.eSalespersonSummary
                Dim canEditDeal As Boolean
                Dim canDeleteDeal As Boolean
                canEditDeal = m_brSecurity.HasSecurityRight(ZallaLix.clsSYSATRAGlobal.dsSecurityRights, eSecurityRight.eEditDealsOfOthers)
                canDeleteDeal = m_brSecurity.HasSecurityRight(ZallaLix.clsSYSATRAGlobal.dsSecurityRights, eSecurityRight.eEditDealsOfOthers)
                dr = sr.loadGeneralDataset(pReportCriteria, PublicVariables.UcsForAllPropsDealsLists, _
                                                            AppSettings.PropertiesAllMy <> 0, PublicVariables.IdsForAllContactsLists, _
                                                            CanViewPrivateProperties, _
                                                            CanApprove, _
                                                            canEditDeal, _
                                                            canDeleteDeal, _
                                                            True)
            Case clsReportCriteria.eReportNames.eStatusSummary
                Dim canEditDeal As Boolean
                Dim canDeleteDeal As Boolean
                canEditDeal = m_brSecurity.HasSecurityRight(ZallaLix.clsSYSATRAGlobal.dsSecurityRights, eSecurityRight.eEditDealsOfOthers)
                canDeleteDeal = m_brSecurity.HasSecurityRight(ZallaLix.clsSYSATRAGlobal.dsSecurityRights, eSecurityRight.eEditDealsOfOthers)
                dr = sr.loadGeneralDataset(pReportCriteria, PublicVariables.UcsForAllPropsDealsLists, _
                                                            AppSettings.PropertiesAllMy <> 0, PublicVariables.IdsForAllContactsLists, _
                                                            CanViewPrivateProperties, _
                                                            CanApprove, _
                                                            canEditDeal, _
                                                            canDeleteDeal, _
                                                            True)
            Case clsReportCriteria.eReportNames.eAcquisitionPipeline
                dr = sr.loadGeneralDataset(pReportCriteria, PublicVariables.UcsForAllPropsDealsLists, _
                                                            AppSettings.PropertiesAllMy <> 0, PublicVariables.IdsForAllContactsLists, _
                                                            CanViewPrivateProperties, _
                                                            CanApprove, _
                                                            True, _
                                                            True, _
                                                            True)
        End Select
        ' Here, the default table name is just made to be the same as the report.  But the merge that reaps from several tables messes with this.  not quite sure why.
        ' but that's why a special resultcode is needed for the main sp which allows you to read what table name is specfied.  So it's different for snapshot.
        ' because thats the only one performing a merge.
        MyCurrentTableName = dr.Tables(0).TableName

        ' For some reason (i think because it was a constrainted data relation) if you had followup, activity and calendar in the same dataset of 
        ' the report, and you tried to populate both acitivity and followup at the same time the merge would give a fkey error. Currently the theory is that this is because
        ' there are keys in both the parent and child that are the same between both, causing the trouble.
        ' so removed the constraints on the activities and followups to both calendar and each other.  we'll just have to live with the unbacked up data.  Nov 13, 2009.
        If pReportCriteria.ReportName <> clsReportCriteria.eReportNames.eContactInfo Then
            ' Report 4 was already merged inside its Case, together with the logo, so merging dr
            ' again here would add its rows a second time.
            ds.Merge(dr)
        End If

        If ds Is Nothing Then
            ZallaLix.clsSYSATRAGlobal.strReportsError &= " The dsGeneral dataset is Nothing in loadGeneralDataset. "
        Else
            ' MyCurrentTableName was taken from the first table dr returned, and callers index ds
            ' by it again after this returns. An empty result sets the shared no-rows flag, which
            ' makes FinishReport show a message instead of the report.
            If ds.Tables(MyCurrentTableName).Rows.Count = 0 Then
                ZallaLix.clsSYSATRAGlobal.strReportsError = ZallaLix.clsSYSATRAGlobal.strReportsError & " The dsGeneral dataset is empty - no rows loadGeneralDataset " & MyCurrentTableName & ".  "
                ZallaLix.clsSYSATRAGlobal.reportNoRowsReturned = True
            End If
        End If

        Return ds
    End Function

End Class
