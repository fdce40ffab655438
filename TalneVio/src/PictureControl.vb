''' <summary>
''' The document list of DocumentControl for pictures (the company logos), with a preview of the
''' selected picture placed at PicturePreviewLeft/PicturePreviewTop.
''' </summary>
Public Class PictureControl
    Inherits DocumentControl

    Friend WithEvents picPreview As System.Windows.Forms.PictureBox

    Public Sub New()
        MyBase.New()
        Me.picPreview = New System.Windows.Forms.PictureBox
        Me.picPreview.Size = New System.Drawing.Size(140, 140)
        Me.picPreview.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.Controls.Add(Me.picPreview)
    End Sub

    Public Property PicturePreviewLeft() As Integer
        Get
            Return picPreview.Left
        End Get
        Set(ByVal Value As Integer)
            picPreview.Left = Value
        End Set
    End Property

    Public Property PicturePreviewTop() As Integer
        Get
            Return picPreview.Top
        End Get
        Set(ByVal Value As Integer)
            picPreview.Top = Value
        End Set
    End Property

    ''' <summary>
    ''' Shows the picture file of the selected row; a row whose file is missing shows none.
    ''' </summary>
    Private Sub gexDocuments_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles gexDocuments.SelectionChanged
        Dim path As String = TalneVio.Global.Functions.GridEx.GetSelectedCellValue(gexDocuments, "HiddenDocumentPath", True, False) & ""
        If picPreview.Image IsNot Nothing Then picPreview.Image.Dispose()
        picPreview.Image = Nothing
        If path <> "" AndAlso System.IO.File.Exists(path) Then
            Using img As System.Drawing.Image = System.Drawing.Image.FromFile(path)
                picPreview.Image = New System.Drawing.Bitmap(img)
            End Using
        End If
    End Sub
End Class
