' Two dialog forms work out a maximum purchase price for a buyer or investor contact profile, one
' for residential property and one for commercial property. Each is opened through its shared
' OpenForm. OpenForm picks the calculation object that belongs to the profile's concrete type and
' loads it into the embedded calc control, together with the price currently shown on the calling
' data control. It then shows the form through the main form's dialog display. On save, the chosen
' result is written back as text into that data control's txtPriceTo box, and the profile's save
' mark is set. The calc control's DidDataChange flag is the shared state that drives the save
' prompt and decides whether a close is cancelled.
Imports ZallaLix

''' -----------------------------------------------------------------------------
''' <summary>
''' This form is only called to open and close forms.  It launches confirmation dialogs for saving information,
''' and will launch the exit dialog for unsaved information
''' </summary>
''' -----------------------------------------------------------------------------
Public Class CPBuyerInvestorResCalcForm

    Inherits SRCustomControls.SRForm

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' These are set only by OpenForm. For a buyer profile, usercontrol must be a
    ''' ContactProfileBuyerDataControl, and for an investor profile it must be a
    ''' ContactProfileInvestorDataControl. Every later cast of it is chosen by the profile type and
    ''' throws otherwise.
    ''' </summary>
    Private ProfileCalc As clsAddressBookProfileCalcBuyerInvestorResidential
    Private Profile As clsAddressBookProfile
    Private myContactForm As TalneVio.ContactForm
    Private usercontrol As ContactProfileDataControl

    'This is called from the ContactProfileDataControl, Launches the form
    Public Shared Sub OpenForm(ByRef ContactForm As TalneVio.ContactForm, ByVal profile As clsAddressBookProfile, ByVal usercontrol As ContactProfileDataControl)
        Dim fBuyerForm As New CPBuyerInvestorResCalcForm
        fBuyerForm.usercontrol = usercontrol
        fBuyerForm.myContactForm = ContactForm
        ' This appends to the designer title. For example, a title of "Calc" and a contact window
        ' titled "Contact A" gives "Calc - Contact A".
        fBuyerForm.Text &= " - " & ContactForm.Text
        fBuyerForm.Profile = profile
        ' If the profile is neither a residential buyer nor a residential investor, ProfileCalc
        ' stays Nothing and LoadCalcControl is not called.
        If TypeOf fBuyerForm.Profile Is clsAddressBookProfileBuyerResidential Then
            fBuyerForm.ProfileCalc = CType(CType(fBuyerForm.Profile, clsAddressBookProfileBuyerResidential), clsAddressBookProfileBuyerInvestorResidentialBase).Calcs
            ' The data control's current upper price is passed in as a Decimal.
            fBuyerForm.ResidentialCalcControl1.LoadCalcControl(fBuyerForm, fBuyerForm.ProfileCalc, CType(CType(fBuyerForm.usercontrol, ContactProfileBuyerDataControl).txtPriceTo.Value, Decimal))
        ElseIf TypeOf fBuyerForm.Profile Is clsAddressBookProfileInvestorResidential Then
            fBuyerForm.ProfileCalc = CType(CType(fBuyerForm.Profile, clsAddressBookProfileInvestorResidential), clsAddressBookProfileBuyerInvestorResidentialBase).Calcs
            fBuyerForm.ResidentialCalcControl1.LoadCalcControl(fBuyerForm, fBuyerForm.ProfileCalc, CType(CType(fBuyerForm.usercontrol, ContactProfileInvestorDataControl).txtPriceTo.Value, Decimal))
        End If
        TalneVioApp.MainForm.DisplayDialogForm(fBuyerForm)
    End Sub

    Private Function SaveCalcInfo() As Boolean
        ' LoadCalcObject runs before the flag and the results are read, so anything it updates on
        ' the calc object is reflected in them.
        Me.ResidentialCalcControl1.LoadCalcObject()

        ' The mark is overwritten with the flag, so it becomes False when nothing changed.
        Me.Profile.MarkToSave = Me.ResidentialCalcControl1.DidDataChange
        With Me.ProfileCalc
            ' The checked option decides which of the three results becomes the new upper price.
            ' When neither of the first two options is checked, BasedOnMtgLTV is used.
            If Me.ResidentialCalcControl1.optMortDownPay.Checked Then
                SavePriceMaxToUserControl(.BasedOnMtgDown)
            ElseIf Me.ResidentialCalcControl1.optDownPayLTV.Checked Then
                SavePriceMaxToUserControl(.BasedOnDownLTV)
            Else
                SavePriceMaxToUserControl(.BasedOnMtgLTV)
            End If
        End With
        ' Clearing the flag lets the CloseForm call that follows skip the prompt and lets the
        ' Closing handler allow the close. The function always returns True, so the Yes branch in
        ' CloseForm never exits early.
        Me.ResidentialCalcControl1.DidDataChange = False
        Return True
    End Function

    ''' <summary>
    ''' This writes the value into the price box of the data control that matches the profile type.
    ''' For any other profile type, nothing is written.
    ''' </summary>
    Private Sub SavePriceMaxToUserControl(ByVal value As String)
        If TypeOf Me.Profile Is clsAddressBookProfileBuyerResidential Then
            CType(Me.usercontrol, ContactProfileBuyerDataControl).txtPriceTo.Text = value
        ElseIf TypeOf Me.Profile Is clsAddressBookProfileInvestorResidential Then
            CType(Me.usercontrol, ContactProfileInvestorDataControl).txtPriceTo.Text = value
        End If
    End Sub

    Private Sub cmdSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSave.Click
        'save the data and close the form
        SaveCalcInfo()
        CloseForm(False)
    End Sub

    ''' <summary>
    ''' A close from the X reaches CloseForm(True), which prompts but does not close again. Cancel
    ''' leaves DidDataChange True, so the close is cancelled. Yes or No clear the flag, and the
    ''' close goes ahead.
    ''' </summary>
    Private Sub CPBuyerInvestorResCalcForm_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        'This stops the user from closing with the X and bypassing all checks
        CloseForm(True)
        e.Cancel = Me.ResidentialCalcControl1.DidDataChange
    End Sub

    Private Sub cmdExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdExit.Click
        'close the form and detect if information is unsaved
        CloseForm(False)
    End Sub

    ''' <summary>
    ''' formClosing is True only when this is called from the Closing event, where the event itself
    ''' completes the close. With False, this method closes and disposes the form.
    ''' </summary>
    Private Sub CloseForm(ByVal formClosing As Boolean)
        'close the form and detect if information is unsaved
        If Me.ResidentialCalcControl1.DidDataChange Then
            Dim response As DialogResult = MsgBox("Do you want to save changes?", MsgBoxStyle.YesNoCancel Or MsgBoxStyle.Question, "Save?")
            Select Case response
                Case Windows.Forms.DialogResult.Yes
                    If Not SaveCalcInfo() Then Exit Sub
                Case Windows.Forms.DialogResult.Cancel
                    Exit Sub
            End Select
        End If
        ' The flag is reset before Me.Close, because Close raises the Closing event, which calls
        ' this method again. With the flag cleared, that second call neither prompts nor cancels.
        ' After No, this reset is what lets the form close without saving.
        Me.ResidentialCalcControl1.DidDataChange = False

        'close the form
        If formClosing = False Then
            ' The main form is told the dialog is finished before the form is closed and disposed.
            TalneVioApp.MainForm.CloseDialogForm(Nothing)
            Me.Close()
            Me.Dispose()
        End If
    End Sub

    Private Sub ResidentialCalcControl1_ChangedItems(ByVal sender As Object, ByVal e As System.EventArgs) Handles ResidentialCalcControl1.ChangedItems
        'if they made any changes, enable the save button
        Me.cmdSave.Enabled = True
    End Sub

End Class


''' -----------------------------------------------------------------------------
''' <summary>
''' This form is only called to open and close forms.  It launches confirmation dialogs for saving information,
''' and will launch the exit dialog for unsaved information
''' </summary>
''' -----------------------------------------------------------------------------
Public Class CPBuyerInvestorComCalcForm

    Inherits SRCustomControls.SRForm

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' ProfileCalc holds the commercial calculation object; the other fields follow the same rules
    ''' as in the residential form.
    ''' </summary>
    Private ProfileCalc As clsAddressBookProfileCalcBuyerInvestorCommercial
    Private Profile As clsAddressBookProfile
    Private myContactForm As TalneVio.ContactForm
    Private usercontrol As ContactProfileDataControl

    'This is called from the ContactProfileDataControl, launches the form
    Public Shared Sub OpenForm(ByRef ContactForm As TalneVio.ContactForm, ByVal profile As clsAddressBookProfile, ByVal usercontrol As ContactProfileDataControl)
        Dim fBuyerForm As New CPBuyerInvestorComCalcForm
        fBuyerForm.usercontrol = usercontrol
        fBuyerForm.myContactForm = ContactForm
        fBuyerForm.Text &= " - " & ContactForm.Text
        fBuyerForm.Profile = profile
        If TypeOf fBuyerForm.Profile Is clsAddressBookProfileBuyerCommercial Then
            fBuyerForm.ProfileCalc = CType(CType(fBuyerForm.Profile, clsAddressBookProfileBuyerCommercial), clsAddressBookProfileBuyerInvestorCommercialBase).Calcs
        ElseIf TypeOf fBuyerForm.Profile Is clsAddressBookProfileInvestorCommercial Then
            fBuyerForm.ProfileCalc = CType(CType(fBuyerForm.Profile, clsAddressBookProfileInvestorCommercial), clsAddressBookProfileBuyerInvestorCommercialBase).Calcs
        End If
        ' Unlike the residential form, the control is loaded even when the profile matches neither
        ' commercial type. In that case both the calc and the price passed are Nothing. Here the
        ' price goes in as a String.
        fBuyerForm.CommercialCalcControl1.LoadCalcControl(fBuyerForm, fBuyerForm.ProfileCalc, fBuyerForm.GetPriceMaxFromUserControl)
        TalneVioApp.MainForm.DisplayDialogForm(fBuyerForm)
    End Sub

    Private Function SaveCalcInfo() As Boolean
        ' As in the residential form, the control is loaded into the calc object before its result
        ' is read.
        Me.CommercialCalcControl1.LoadCalcObject()

        With Me.ProfileCalc
            ' There is no option choice here: MaxPurchasePrice is the only result written back.
            Me.Profile.MarkToSave = Me.CommercialCalcControl1.DidDataChange
            SavePriceMaxToUserControl(.MaxPurchasePrice)
        End With

        Me.CommercialCalcControl1.DidDataChange = False
        Return True
    End Function

    Private Sub SavePriceMaxToUserControl(ByVal value As String)
        If TypeOf Profile Is clsAddressBookProfileBuyerCommercial Then
            CType(Me.usercontrol, ContactProfileBuyerDataControl).txtPriceTo.Text = value
        ElseIf TypeOf Profile Is clsAddressBookProfileInvestorCommercial Then
            CType(Me.usercontrol, ContactProfileInvestorDataControl).txtPriceTo.Text = value
        End If
    End Sub

    ''' <summary>
    ''' This reads the current upper price as text from the data control matching the profile type.
    ''' It returns Nothing for any other profile.
    ''' </summary>
    Private Function GetPriceMaxFromUserControl() As String
        If TypeOf Profile Is clsAddressBookProfileBuyerCommercial Then
            Return CStr(CType(Me.usercontrol, ContactProfileBuyerDataControl).txtPriceTo.Value)
        ElseIf TypeOf Profile Is clsAddressBookProfileInvestorCommercial Then
            Return CStr(CType(Me.usercontrol, ContactProfileInvestorDataControl).txtPriceTo.Value)
        End If
        Return Nothing
    End Function

    Private Sub cmdSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSave.Click
        ' SaveCalcInfo clears the flag, so the CloseForm call that follows closes without
        ' prompting.
        SaveCalcInfo()
        CloseForm(False)
    End Sub

    ''' <summary>
    ''' The Handles clause, not the handler's name, ties this to this form's Closing event. It
    ''' follows the same cancel rule as the residential handler.
    ''' </summary>
    Private Sub CPBuyerInvestorResCalcForm_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles MyBase.Closing
        'This stops the user from closing with the X and bypassing all checks
        CloseForm(True)
        e.Cancel = Me.CommercialCalcControl1.DidDataChange
    End Sub

    Private Sub cmdExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdExit.Click
        CloseForm(False)
    End Sub

    Private Sub CloseForm(ByVal formClosing As Boolean)
        If Me.CommercialCalcControl1.DidDataChange Then
            Dim response As DialogResult = MsgBox("Do you want to save changes?", MsgBoxStyle.YesNoCancel Or MsgBoxStyle.Question, "Save?")
            Select Case response
                Case Windows.Forms.DialogResult.Yes
                    If Not SaveCalcInfo() Then Exit Sub
                Case Windows.Forms.DialogResult.Cancel
                    Exit Sub
            End Select
        End If
        ' This reset must precede Me.Close, for the same re-entry reason as in the residential
        ' form.
        Me.CommercialCalcControl1.DidDataChange = False

        If formClosing = False Then
            TalneVioApp.MainForm.CloseDialogForm(Nothing)
            Me.Close()
            Me.Dispose()
        End If
    End Sub

    ''' <summary>
    ''' Any change reported by the calc control enables Save. Nothing on this form disables it
    ''' again.
    ''' </summary>
    Private Sub CommercialCalcControl1_ChangedItems(ByVal sender As Object, ByVal e As System.EventArgs) Handles CommercialCalcControl1.ChangedItems
        'if they made any changes, enable the save button
        Me.cmdSave.Enabled = True
    End Sub
End Class
