''' <summary>
''' A dialog that edits the commercial tenant profile's calculation object through an embedded calc
''' control, then copies the four rent-per-square-foot range values back into the calling profile
''' control. OpenForm builds the form, fills the control from the caller's current text boxes and
''' shows it as a dialog through the main form. Save, Exit and closing the window all route through
''' CloseForm, which asks whether to save while the control's change flag is set.
''' </summary>
Public Class CPTenantComCalcForm

    Private Profile As ZallaLix.clsAddressBookProfileTenantCommercial
    Private ProfileCalc As ZallaLix.clsAddressBookProfileCalcTenantCommercial

    Private myContactForm As ContactForm
    Private usercontrol As ContactProfileTenantDataControl

    Public Shared Sub OpenForm(ByRef ContactForm As ContactForm, ByVal profile As ZallaLix.clsAddressBookProfileTenantCommercial, ByVal usercontrol As ContactProfileTenantDataControl)

        Dim NewCalcForm As New CPTenantComCalcForm

        NewCalcForm.usercontrol = usercontrol

        NewCalcForm.myContactForm = ContactForm
        NewCalcForm.Text = NewCalcForm.Text & " - " & ContactForm.Text
        NewCalcForm.Profile = profile
        NewCalcForm.ProfileCalc = profile.Calcs

        ' Appending "" turns a Nothing value into an empty string before it reaches the calc
        ' control.
        NewCalcForm.TenantComCalcControl1.LoadCalcControl(NewCalcForm, NewCalcForm.ProfileCalc, NewCalcForm.usercontrol.txtNetRentPerSqFtFrom.Value & "", NewCalcForm.usercontrol.txtNetRentPerSqFtTo.Value & "", NewCalcForm.usercontrol.txtGrossRentPerSqFtFrom.Value & "", NewCalcForm.usercontrol.txtGrossRentPerSqFtTo.Value & "")

        TalneVioApp.MainForm().DisplayDialogForm(NewCalcForm)

    End Sub


    Private Function SaveCalc() As Boolean
        Profile.MarkToSave = TenantComCalcControl1.DidDataChange

        TenantComCalcControl1.LoadCalcObject()

        usercontrol.txtNetRentPerSqFtFrom.Text = TenantComCalcControl1.txtNetRentPerSqFtFrom.Value & ""
        usercontrol.txtNetRentPerSqFtTo.Text = TenantComCalcControl1.txtNetRentPerSqFtTo.Value & ""
        usercontrol.txtGrossRentPerSqFtFrom.Text = TenantComCalcControl1.txtGrossRentPerSqFtFrom.Value & ""
        usercontrol.txtGrossRentPerSqFtTo.Text = TenantComCalcControl1.txtGrossRentPerSqFtTo.Value & ""
        TenantComCalcControl1.DidDataChange = False
        ' This returns True in every case; CloseForm treats False as a reason to keep the form
        ' open.
        Return True

    End Function


    Private Sub cmdSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSave.Click

        Call SaveCalc()
        ' SaveCalc has already cleared the change flag, so CloseForm closes without prompting.
        Call CloseForm(False)

    End Sub

    Private Sub CPTenantComCalcForm_Closing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles Me.Closing
        ' When passed True, CloseForm may prompt and save, but it never calls Close or Dispose,
        ' because the window is already closing.
        CloseForm(True)
        ' A Cancel answer leaves the change flag set, so the form stays open.
        e.Cancel = TenantComCalcControl1.DidDataChange
    End Sub

    Private Sub cmdExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdExit.Click

        Call CloseForm(False)

    End Sub

    Private Sub CloseForm(ByVal formClosing As Boolean)
        Dim CancelClose As Boolean
        If TenantComCalcControl1.DidDataChange Then
            Dim result As DialogResult

            result = MsgBox("Do you want to save changes?", MsgBoxStyle.YesNoCancel, "Save?")
            Select Case result
                Case DialogResult.Yes
                    If SaveCalc() = False Then
                        CancelClose = True
                    End If
                Case DialogResult.No
                Case DialogResult.Cancel
                    CancelClose = True

            End Select
        End If


        If Not CancelClose Then


            ' With the flag cleared, the Closing handler raised by Me.Close below neither prompts
            ' again nor cancels the close.
            TenantComCalcControl1.DidDataChange = False
            If Not formClosing Then
                TalneVioApp.MainForm().CloseDialogForm()
                Me.Close()
                Me.Dispose()
            End If
        End If

    End Sub


    Private Sub TenantComCalcControl1_ChangedItems(ByVal sender As Object, ByVal e As System.EventArgs) Handles TenantComCalcControl1.ChangedItems
        ' Save becomes enabled on the control's first change, and nothing in this form disables it
        ' again.
        cmdSave.Enabled = True
    End Sub
End Class
