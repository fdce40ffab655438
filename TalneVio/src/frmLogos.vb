Public Class frmLogos

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

    Public Shared Sub OpenForm()
        Dim MyForm As New frmLogos
        ' Points the control at tblLogos as image documents before RefreshGridEx loads the grid.
        MyForm.LogoPicControl.SetupNewControl(FenriLio.Enums.eTables.eLogosTable, 0, FenriLio.Enums.eDocumentTypes.ePhoto, "Logos")
        MyForm.LogoPicControl.RefreshGridEx()
        Call TalneVioApp.MainForm.DisplayDialogForm(MyForm)
    End Sub
End Class
