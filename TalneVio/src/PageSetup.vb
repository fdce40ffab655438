''' <summary>
''' Lets the user edit the print settings of a schedule print document in a dialog: fonts, page
''' layout, header and footer text, shading and, for day-type views, the printed time range. On Load
''' the form copies values from schedulePrintDocument into its controls and private font fields.
''' Edits stay in the form until OK writes them back, while Cancel closes without writing. Which
''' settings are loaded and saved, and which preview image is shown, depend on the view captured
''' into mCurrentView at load. The caller must assign schedulePrintDocument before the form loads.
''' </summary>
Public Class PageSetup

    Private mHeaderFont As System.Drawing.Font
    Private mFooterFont As System.Drawing.Font
    Private mHeadingsFont As System.Drawing.Font
    Private mAppointmentsFont As System.Drawing.Font
    ''' <summary>
    ''' Holds the view read from the document's schedule at load. Load, OK and SetPreviewImage all
    ''' branch on it, and they treat any view other than Month or Week as a day-type view.
    ''' </summary>
    Public mCurrentView As Janus.Windows.Schedule.ScheduleView
    ''' <summary>
    ''' Must be set by the caller before the form is shown, because Load reads from it straight
    ''' away.
    ''' </summary>
    Public schedulePrintDocument As Janus.Windows.Schedule.SchedulePrintDocument

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

    End Sub

    Public Property HeaderFont() As Font
        Get
            Return mHeaderFont
        End Get
        Set(ByVal Value As Font)
            ' A font is stored and shown only when it differs from the current one. The first
            ' assignment always passes because the field starts as Nothing.
            If mHeaderFont Is Nothing OrElse Not mHeaderFont.Equals(Value) Then
                mHeaderFont = Value
                ' Keeps the read-only display box in step with the stored font.
                ChangeEditBox(Me.txtHeader, mHeaderFont)
            End If
        End Set
    End Property
    Public Property FooterFont() As Font
        Get
            Return mFooterFont
        End Get
        Set(ByVal Value As Font)
            If mFooterFont Is Nothing OrElse Not mFooterFont.Equals(Value) Then
                mFooterFont = Value
                ' Me.FooterFont returns the value just stored, so this behaves the same as the
                ' header setter.
                ChangeEditBox(Me.txtFooter, Me.FooterFont)
            End If
        End Set
    End Property
    Public Property HeadingsFont() As Font
        Get
            Return mHeadingsFont
        End Get
        Set(ByVal Value As Font)
            If mHeadingsFont Is Nothing OrElse Not mHeadingsFont.Equals(Value) Then
                mHeadingsFont = Value
                ChangeEditBox(Me.txtHeadingsFont, Me.HeadingsFont)
            End If
        End Set
    End Property
    Public Property AppointmentsFont() As Font
        Get
            Return mAppointmentsFont
        End Get
        Set(ByVal Value As Font)
            If mAppointmentsFont Is Nothing OrElse Not mAppointmentsFont.Equals(Value) Then
                mAppointmentsFont = Value
                ChangeEditBox(Me.txtAppointmentFont, Me.AppointmentsFont)
            End If
        End Set
    End Property

    Private Sub ChangeEditBox(ByVal editBox As Janus.Windows.GridEX.EditControls.EditBox, ByVal font As Font)
        ' Shows the size and the family name; a 10-point font gives "10 pt. " followed by the
        ' family name.
        editBox.Text = font.Size.ToString & " pt. " & font.FontFamily.Name
        Dim ArialFont As Font
        ' Draws the box text in the chosen family and style but keeps the box's own size, so a
        ' large font does not overflow the field.
        ArialFont = New Font(font.FontFamily, editBox.Font.Size, font.Style)
        editBox.Font = ArialFont
    End Sub
    Private Sub SetPreviewImage()
        Dim img As Image = Nothing
        ' Chooses one of six images by view and layout: 4 or 5 for a one- or two-page month, 2 or
        ' 3 for a week, and 0 or 1 for other views.
        If mCurrentView = Janus.Windows.Schedule.ScheduleView.Month Then
            If cboLayout.SelectedValue = Janus.Windows.Schedule.LayoutPages.OnePages Then ' Month - one page
                img = imgPreview.Images.Item(4)
            Else ' Month - two pages
                img = imgPreview.Images.Item(5)
            End If
        ElseIf mCurrentView = Janus.Windows.Schedule.ScheduleView.Week Then
            If cboLayout.SelectedValue = Janus.Windows.Schedule.LayoutPages.OnePages Then ' Week - one page
                img = imgPreview.Images.Item(2)
            Else ' Week - two pages
                img = imgPreview.Images.Item(3)
            End If
        Else
            ' Day-type views choose by how many dates the schedule shows, not by the combo. A work
            ' week showing five dates gets image 1, and a single day gets image 0.
            If schedulePrintDocument.Schedule.Dates.Count = 1 Then 'Day one page
                img = imgPreview.Images.Item(0)
            Else ' Work week - day two pages
                img = imgPreview.Images.Item(1)
            End If
        End If
        picPreview.Image = img
    End Sub
    Private Sub textBox_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtCenterFooter.Enter, txtCenterHeader.Enter, txtLeftFooter.Enter, txtLeftHeader.Enter, txtRightFooter.Enter, txtRightHeader.Enter
        ' The insert-field toolbar can be used only while one of the six header or footer boxes
        ' has focus.
        Me.ToolBar.Enabled = True
    End Sub
    Private Sub textBox_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtCenterFooter.Leave, txtCenterHeader.Leave, txtLeftFooter.Leave, txtLeftHeader.Leave, txtRightFooter.Leave, txtRightHeader.Leave
        Me.ToolBar.Enabled = False
    End Sub
    Private Sub btnHeader_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnHeader.Click
        ' The shared font dialog opens on the current font, and the choice is kept only on OK. The
        ' setter then refreshes the display box, and the other three font buttons work the same
        ' way.
        fontDialog1.Font = Me.HeaderFont
        If fontDialog1.ShowDialog = DialogResult.OK Then
            Me.HeaderFont = fontDialog1.Font
        End If
    End Sub
    Private Sub btnFooter_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFooter.Click
        fontDialog1.Font = Me.FooterFont
        If fontDialog1.ShowDialog = DialogResult.OK Then
            Me.FooterFont = fontDialog1.Font
        End If
    End Sub
    Private Sub btnHeading_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnHeading.Click
        fontDialog1.Font = Me.HeadingsFont
        If fontDialog1.ShowDialog = DialogResult.OK Then
            Me.HeadingsFont = fontDialog1.Font
        End If
    End Sub
    Private Sub btnAppointments_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAppointments.Click
        fontDialog1.Font = Me.AppointmentsFont
        If fontDialog1.ShowDialog = DialogResult.OK Then
            Me.AppointmentsFont = fontDialog1.Font
        End If
    End Sub

    Private Sub PageSetup_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The view must be captured first, because the combo items, the font branch and
        ' SetPreviewImage all depend on it.
        mCurrentView = schedulePrintDocument.Schedule.View
        If mCurrentView = Janus.Windows.Schedule.ScheduleView.Day OrElse mCurrentView = Janus.Windows.Schedule.ScheduleView.WorkWeek Then
            ' Day-type views fill the combo with DayViewPrintMode values, and month and week views
            ' with LayoutPages values. OK writes the selection to the matching document property,
            ' so these lists must stay paired with the branches there.
            cboLayout.Items.Add("One Page/Day", Janus.Windows.Schedule.DayViewPrintMode.OnePagePerDay)
            cboLayout.Items.Add("One Page/View", Janus.Windows.Schedule.DayViewPrintMode.OnePagesPerView)
            cboLayout.SelectedValue = schedulePrintDocument.DayViewPrintMode

        Else
            cboLayout.Items.Add("One Page", Janus.Windows.Schedule.LayoutPages.OnePages)
            cboLayout.Items.Add("Two Pages", Janus.Windows.Schedule.LayoutPages.TwoPages)
            cboLayout.SelectedValue = schedulePrintDocument.LayoutPages
        End If
        ' Assigning through the properties rather than the fields also fills the font display
        ' boxes.
        Me.HeaderFont = schedulePrintDocument.HeaderFont
        Me.FooterFont = schedulePrintDocument.FooterFont
        Me.HeadingsFont = schedulePrintDocument.DateHeadingsFont
        Select Case Me.mCurrentView
            Case Janus.Windows.Schedule.ScheduleView.Month
                ' The compress-weekends option appears only for the month view.
                chkCompress.Visible = True
                chkCompress.Checked = schedulePrintDocument.CompressWeekEnds()
                Me.AppointmentsFont = schedulePrintDocument.MonthFont
            Case Janus.Windows.Schedule.ScheduleView.Week
                Me.AppointmentsFont = schedulePrintDocument.WeekFont
            Case Else
                Me.AppointmentsFont = schedulePrintDocument.DayFont
                Me.lblStartTime.Enabled = True
                Me.lblEndTime.Enabled = True
                Me.clcStartTime.Enabled = True
                Me.clcEndTime.Enabled = True
                ' The stored times are spans from midnight, so they are added to today's date for
                ' the pickers; a start of 8:00 shows as today at 08:00.
                Me.clcStartTime.Value = Date.Today.Date.Add(schedulePrintDocument.StartTime)
                Me.clcEndTime.Value = Date.Today.Date.Add(schedulePrintDocument.EndTime)
        End Select
        SetPreviewImage()
        ' Appends the view name to the label's existing text instead of replacing it.
        lblCurrentView.Text &= mCurrentView.ToString
        txtLeftHeader.Text = schedulePrintDocument.HeaderLeft
        txtCenterHeader.Text = schedulePrintDocument.HeaderCenter
        txtRightHeader.Text = schedulePrintDocument.HeaderRight
        txtLeftFooter.Text = schedulePrintDocument.FooterLeft
        txtCenterFooter.Text = schedulePrintDocument.FooterCenter
        txtRightFooter.Text = schedulePrintDocument.FooterRight
        chkShading.Checked = schedulePrintDocument.GrayShading
    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        schedulePrintDocument.HeaderFont = Me.HeaderFont
        schedulePrintDocument.FooterFont = Me.FooterFont
        schedulePrintDocument.DateHeadingsFont = Me.HeadingsFont
        ' Only the settings that belong to the current view are written back, mirroring the
        ' branches in Load.
        Select Case Me.mCurrentView
            Case Janus.Windows.Schedule.ScheduleView.Month
                schedulePrintDocument.CompressWeekEnds() = chkCompress.Checked
                schedulePrintDocument.MonthFont = Me.AppointmentsFont
                schedulePrintDocument.LayoutPages = cboLayout.SelectedValue
            Case Janus.Windows.Schedule.ScheduleView.Week
                schedulePrintDocument.WeekFont = Me.AppointmentsFont
                schedulePrintDocument.LayoutPages = cboLayout.SelectedValue
            Case Else
                schedulePrintDocument.DayFont = Me.AppointmentsFont
                ' TimeOfDay drops the date part and reverses the Load conversion, so 08:00 today
                ' becomes an 8-hour span.
                schedulePrintDocument.StartTime = clcStartTime.Value.TimeOfDay
                schedulePrintDocument.EndTime = clcEndTime.Value.TimeOfDay
                schedulePrintDocument.DayViewPrintMode = cboLayout.SelectedValue
        End Select
        schedulePrintDocument.HeaderLeft = txtLeftHeader.Text
        schedulePrintDocument.HeaderCenter = txtCenterHeader.Text
        schedulePrintDocument.HeaderRight = txtRightHeader.Text
        schedulePrintDocument.FooterLeft = txtLeftFooter.Text
        schedulePrintDocument.FooterCenter = txtCenterFooter.Text
        schedulePrintDocument.FooterRight = txtRightFooter.Text
        schedulePrintDocument.GrayShading = chkShading.Checked
        ' The main form is notified before the dialog closes itself.
        TalneVioApp.MainForm.CloseDialogForm(Nothing)
        Me.Close()
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        ' Nothing is written to the document, so every edit is discarded except changes made in
        ' the paper dialog.
        TalneVioApp.MainForm.CloseDialogForm(Nothing)
        Me.Close()
    End Sub

    Private Sub cboLayout_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboLayout.SelectedIndexChanged
        ' Keeps the preview image in step with the layout choice.
        Me.SetPreviewImage()
    End Sub

    Private Sub btnPaper_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPaper.Click
        ' The paper dialog works on the document's page settings directly, outside this form's OK
        ' and Cancel handling.
        pageSetupDialog1.Document = schedulePrintDocument
        pageSetupDialog1.ShowDialog()
    End Sub

    Private Sub UiCommandManager1_CommandClick(ByVal sender As System.Object, ByVal e As Janus.Windows.UI.CommandBars.CommandEventArgs) Handles UiCommandManager1.CommandClick
        Dim txtBox As Janus.Windows.GridEX.EditControls.EditBox = Nothing
        ' Commands act only when the active control is an EditBox; otherwise the click does
        ' nothing.
        If Not TalneVio.[Global].Functions.Misc.GetActiveControl(Me) Is Nothing AndAlso TypeOf TalneVio.[Global].Functions.Misc.GetActiveControl(Me) Is Janus.Windows.GridEX.EditControls.EditBox Then
            txtBox = CType(TalneVio.[Global].Functions.Misc.GetActiveControl(Me), Janus.Windows.GridEX.EditControls.EditBox)
        End If
        If Not txtBox Is Nothing Then
            Select Case e.Command.Key
                Case "cmdPageNumber"
                    ' Tokens are appended to the end of the text, not at the caret, so "Page "
                    ' becomes "Page [Page #]". Keys not listed change nothing.
                    txtBox.Text &= "[Page #]"
                Case "cmdTotalPages"
                    txtBox.Text &= "[Total Pages]"
                Case "cmdDatePrinted"
                    txtBox.Text &= "[Date Printed]"
                Case "cmdTimePrinted"
                    txtBox.Text &= "[Time Printed]"
                Case "cmdUser"
                    txtBox.Text &= "[User Name]"
            End Select
        End If
    End Sub

End Class
