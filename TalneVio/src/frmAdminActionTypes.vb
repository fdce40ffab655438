' A dialog for choosing one of four deal categories. Checking an option opens the action plan for
' that deal type, passing along the value given to OpenForm, and then closes and disposes the
' dialog. OpenForm builds the form, stores that value and hands the form to the main form for
' display. Each option handler defers its work with BeginInvoke, so the check-change event
' finishes before the form goes away. Cancel closes the dialog without opening a plan.
Imports System.Data.SqlClient
Imports TalneVio.Global
Imports SRCustomControls
Imports ZallaLix.clsGeneral
Public Class frmAdminActionTypes
    Inherits SRForm

    Private Admin As New ZallaLix.clsAdmin
    Private teamucs As String


    Public Shared Sub OpenForm(Optional ByVal teamucs As String = "")

        Dim obj As New frmAdminActionTypes
        ' Defaults to an empty string and is passed unchanged to every ActionPlan.OpenForm call
        ' below.
        obj.teamucs = teamucs
        TalneVioApp.MainForm.DisplayDialogForm(obj)

    End Sub

    ''' <summary>
    ''' Picking any option opens that plan and closes this dialog once the click is done, with no confirm step. The
    ''' other three options work the same way with their own deal type.
    ''' </summary>
    Private Sub optBrokerage_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optBrokerage.CheckedChanged


        ' BeginInvoke queues the lambda on the form's message loop, so Close and Dispose run after
        ' this event handler has returned rather than in the middle of it.
        BeginInvoke(New MethodInvoker(Sub()
        ActionPlan.OpenForm(FenriLio.Enums.eDealTypes.eBrokerageDeal, teamucs)
        Me.Close()
        Me.Dispose()
                                      End Sub))

    End Sub

    Private Sub optContacts_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optContacts.CheckedChanged


        BeginInvoke(New MethodInvoker(Sub()
        ' The contacts option maps to the all-deals type, not to a contact-specific type.
        ActionPlan.OpenForm(FenriLio.Enums.eDealTypes.eAllDeals, teamucs)
        Me.Close()
        Me.Dispose()
                                      End Sub))

    End Sub
    Private Sub optFinancing_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optFinancing.CheckedChanged


        BeginInvoke(New MethodInvoker(Sub()
        ActionPlan.OpenForm(FenriLio.Enums.eDealTypes.eFinancingDeal, teamucs)
        Me.Close()
        Me.Dispose()
                                      End Sub))

    End Sub

    Private Sub optLeasing_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optLeasing.CheckedChanged


        BeginInvoke(New MethodInvoker(Sub()
        ActionPlan.OpenForm(FenriLio.Enums.eDealTypes.eLeasingDeal, teamucs)
        Me.Close()
        Me.Dispose()
                                      End Sub))

    End Sub

    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click


        ' Closes without opening any action plan.
        Me.Close()
        Me.Dispose()

    End Sub


End Class
