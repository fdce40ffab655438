''' <summary>
''' Documents from one document template for many contacts at once: the contacts come from the
''' caller (a comma list of contact codes) or are chosen here; eLabelDocTemplates offers the label
''' templates, whose documents are merged into one, eOtherDocTemplates the others.
''' </summary>
Public Class MassDocumentsForm
    Inherits SRCustomControls.SRForm

    Public Enum eOpenMode
        eOpenForContactIDs = 1
        eOpenToSearchContacts
    End Enum

    Public Enum eOpenMode2
        eLabelDocTemplates = 1
        eOtherDocTemplates
    End Enum

    Private mOpenMode2 As eOpenMode2
    Private mContactUCs As String = ""

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

    Public Shared Sub OpenForm(ByVal openmode As eOpenMode, ByVal openmode2 As eOpenMode2, ByVal contactucs As String)
        Dim f As New MassDocumentsForm
        Dim filter As String
        f.mOpenMode2 = openmode2
        If openmode2 = eOpenMode2.eLabelDocTemplates Then
            filter = "DT.DocTemplateCreateMergedLabelDocument=1"
            f.Text = "Labels"
        Else
            filter = "COALESCE(DT.DocTemplateCreateMergedLabelDocument, 0)=0"
            f.Text = "Mass Documents"
        End If
        filter = filter & " AND DT.DocTemplateTableUC_FK IN (" & CInt(FenriLio.Enums.eTables.eContactTable) & "," & CInt(FenriLio.Enums.eTables.eAll) & ")"
        f.cmbTemplate.FillComboboxWithDataTable((New SRBusinessLogic.SRBLDocTemplate).GetDocTemplatesForUser(, , , filter), False)
        f.cmdChooseContacts.Visible = (openmode = eOpenMode.eOpenToSearchContacts)
        f.SetContacts(contactucs)
        f.Show()
    End Sub

    ''' <summary>
    ''' Keeps the numeric codes of the list and shows how many contacts it holds.
    ''' </summary>
    Private Sub SetContacts(ByVal contactucs As String)
        mContactUCs = ""
        For Each s As String In Split(contactucs & "", ",")
            If Val(s) <> 0 Then mContactUCs = mContactUCs & IIf(mContactUCs = "", "", ",") & CLng(Val(s))
        Next
        lblContacts.Text = IIf(mContactUCs = "", 0, UBound(Split(mContactUCs, ",")) + 1) & " contact(s)"
        cmdCreate.Enabled = (mContactUCs <> "")
    End Sub

    Private Sub cmdChooseContacts_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdChooseContacts.Click
        ' the chooser moves a row's code and name into the chosen table column by column
        Dim chosen As New DataTable
        chosen.Columns.Add("Value")
        chosen.Columns.Add("Display")
        Dim f As New frmChooseContact
        f.OpenChooseFormWithSearch(chosen, "Value", 0, "Choose Contacts", True)
        SetContacts(TalneVio.Global.Functions.Data.GetCommaSeparatedStringFromDataTable(chosen, "Value", False, "", False, ",", False))
    End Sub

    Private Sub cmdCreate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCreate.Click
        Dim templateuc As Long = CLng(Val(cmbTemplate.GetComboSelectionValue()))
        If templateuc = 0 Then
            TalneVio.Global.MsgBoxes.StandardError("Please choose a document template.", Me.Text)
            Exit Sub
        End If
        If TalneVio.Global.Functions.Document.NewDocumentFromTemplate(templateuc, FenriLio.Enums.eTables.eContactTable, mContactUCs, True, False, mOpenMode2 = eOpenMode2.eLabelDocTemplates) Then
            Me.Close()
        End If
    End Sub

    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        Me.Close()
    End Sub

End Class
