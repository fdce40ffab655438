' Shows a modal dialog that previews an image and lets the user choose its display size by typing
' a width and height, stepping both by an amount, or picking a page-fraction preset. OpenForPath
' is the entry point: it loads the image, converts the image size, page size and step amount from
' pixels into the starting unit, fills the presets, shows the dialog and returns the chosen size
' in pixels. Every stored dimension is held in the current unit, and switching unit rescales the
' stored values and the text boxes together. Each edit to a size box passes through the
' TextChanged handlers, which keep the aspect ratio when Lock ratio is checked and then resize the
' preview.
Option Explicit On

Imports SRBusinessLogic.Global.Functions.Misc
Imports FenriLio

Public Class SelectPictureSizeForm

    Dim tableuc As Long
    Dim recorduc As Long
    Private photopath As String

    ''' <summary>
    ''' The same array feeds both the value and the display columns, so each item's value equals its
    ''' text, and the selection handler matches on that text. Because the list is split on commas,
    ''' no preset name can contain a comma.
    ''' </summary>
    Private Sub FillPresetCombo()
        Dim sizes() As String
        Dim combosize As String

        combosize = "Original Size," & _
                    "Quarter Page - In Height," & _
                    "Quarter Page - In Width," & _
                    "Quarter Page - In Height And Width," & _
                    "Half Page - In Height," & _
                    "Half Page - In Width," & _
                    "Half Page - In Height And Width," & _
                    "Full Page - In Height," & _
                    "Full Page - In Width," & _
                    "Full Page - In Height And Width," & _
                    "Half Page In Height - Full Page In Width," & _
                    "Quarter Page In Height - Half Page In Width," & _
                    "Thumbnail"
        sizes = Split(combosize, ",")

        Dim dt As DataTable = MakeIntoDataTable(sizes, sizes)
        cmbPictureSize.DataSource = dt
        cmbPictureSize.ValueMember = "Value"
        cmbPictureSize.DisplayMember = "Display"
        cmbPictureSize.Text = "Original Size"
    End Sub

    ''' <summary>
    ''' The original and available sizes are always held in the current unit and rescaled by
    ''' PerformScaleConversion; the selected sizes hold the unit that was current when the dialog
    ''' closed.
    ''' </summary>
    Private origheight As Double
    Private origwidth As Double

    Private availheight As Double
    Private availwidth As Double

    Private selheight As Double
    Private selwidth As Double

    ''' <summary>
    ''' Unitless aspect ratios set once in OpenForPath; for a 400 x 300 image the height multiplier
    ''' is 0.75 and the width multiplier about 1.333.
    ''' </summary>
    Private heightmultiplier As Double
    Private widthmultiplier As Double

    Private unit As Enums.eScaleModeConstants

    ''' <summary>
    ''' Converts the typed size back to pixels for the preview control. If either box is not
    ''' numeric, the preview keeps its last size.
    ''' </summary>
    Private Sub ResetPicture()
        If IsNumeric(txtWidth.Text) = True And IsNumeric(txtHeight.Text) = True Then
            Dim w As Double
            Dim h As Double

            w = ScaleX(CDbl(txtWidth.Text), unit, Enums.eScaleModeConstants.vbPixels)
            h = ScaleY(CDbl(txtHeight.Text), unit, Enums.eScaleModeConstants.vbPixels)

            picturePreview.Height = h
            picturePreview.Width = w
            picturePreview.Refresh()
        End If
    End Sub

    ''' <summary>
    ''' Until the assignment further down, unit still holds the old unit, so every conversion before
    ''' it goes from the old unit to newunit.
    ''' </summary>
    Private Sub PerformScaleConversion(ByVal newunit As Enums.eScaleModeConstants)
        origwidth = ScaleX(origwidth, unit, newunit)
        origheight = ScaleY(origheight, unit, newunit)

        availwidth = ScaleX(availwidth, unit, newunit)
        availheight = ScaleY(availheight, unit, newunit)

        If IsNumeric(txtAmt.Text) = True Then txtAmt.Text = ScaleX(CDbl(txtAmt.Text), unit, newunit)

        Dim oldunit As Enums.eScaleModeConstants = unit
        unit = newunit

        ' unit is already the new unit here, so the preview resize that this change triggers reads
        ' the right unit. With Lock ratio on, the width's change sets the height as well.
        If IsNumeric(txtWidth.Text) = True Then txtWidth.Text = ScaleX(CDbl(txtWidth.Text), oldunit, newunit)
        If chkLockRatio.Checked = False And IsNumeric(txtHeight.Text) = True Then txtHeight.Text = ScaleY(CDbl(txtHeight.Text), oldunit, newunit)
    End Sub

    ''' <summary>
    ''' Presets marked In Height or In Width turn Lock ratio on and set one side only, and the
    ''' TextChanged handler derives the other. Presets that set both sides turn it off first, so the
    ''' second assignment is not overwritten by the ratio. For example, with 800 available, Quarter
    ''' Page - In Width gives 200.
    ''' </summary>
    Private Sub cmbPictureSize_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbPictureSize.SelectedIndexChanged
        Dim p As String = cmbPictureSize.Text

        Select Case p
            ' This case and Thumbnail leave Lock ratio as it is. With Lock ratio on, the height
            ' assignment comes last, so the final width is derived from it.
            Case "Original Size"
                txtWidth.Text = origwidth
                txtHeight.Text = origheight

            Case "Quarter Page - In Height"
                chkLockRatio.Checked = True
                txtHeight.Text = availheight / 4

            Case "Quarter Page - In Width"
                chkLockRatio.Checked = True
                txtWidth.Text = availwidth / 4

            Case "Quarter Page - In Height And Width"
                chkLockRatio.Checked = False
                txtWidth.Text = availwidth / 4
                txtHeight.Text = availheight / 4

            Case "Half Page - In Height"
                chkLockRatio.Checked = True
                txtHeight.Text = availheight / 2

            Case "Half Page - In Width"
                chkLockRatio.Checked = True
                txtWidth.Text = availwidth / 2

            Case "Half Page - In Height And Width"
                chkLockRatio.Checked = False
                txtWidth.Text = availwidth / 2
                txtHeight.Text = availheight / 2

            Case "Full Page - In Height"
                chkLockRatio.Checked = True
                txtHeight.Text = availheight

            Case "Full Page - In Width"
                chkLockRatio.Checked = True
                txtWidth.Text = availwidth

            Case "Full Page - In Height And Width"
                chkLockRatio.Checked = False
                txtWidth.Text = availwidth
                txtHeight.Text = availheight

            Case "Half Page In Height - Full Page In Width"
                chkLockRatio.Checked = False
                txtWidth.Text = availwidth
                txtHeight.Text = availheight / 2

            Case "Quarter Page In Height - Half Page In Width"
                chkLockRatio.Checked = False
                txtWidth.Text = availwidth / 2
                txtHeight.Text = availheight / 4

            Case "Thumbnail"
                ' The 100-pixel thumbnail is converted into whatever unit is current.
                txtWidth.Text = ScaleX(100, Enums.eScaleModeConstants.vbPixels, unit)
                txtHeight.Text = ScaleY(100, Enums.eScaleModeConstants.vbPixels, unit)
        End Select
    End Sub

    Private Sub cmdSelect_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSelect.Click
        ' Val reads only the leading number and yields 0 for empty or non-numeric text, so a blank
        ' box returns a size of 0.
        selheight = Val(txtHeight.Text)
        selwidth = Val(txtWidth.Text)

        Me.Close()
        Me.Dispose()
    End Sub

    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        ' OpenForPath reports zeros to the caller after a cancel. Closing from the title bar also
        ' returns zeros, because these fields are otherwise set only by Select.
        selheight = 0
        selwidth = 0

        Me.Close()
        Me.Dispose()
    End Sub

    Private Sub cmdIncreaseSize_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdIncreaseSize.Click
        Dim amt As Double

        If IsNumeric(txtAmt.Text) = True Then
            amt = CDbl(txtAmt.Text)
        Else
            ' The fallback is 20 in the current unit. The initial default set in OpenForPath is
            ' instead 20 pixels converted into the unit.
            amt = 20
        End If

        ' With Lock ratio on, each assignment also rewrites the other box through the TextChanged
        ' handlers. For a 200 x 100 image with amt 20, the width becomes 220 and the height
        ' follows to 110; the height then becomes 130, and the width follows to 260.
        If IsNumeric(txtWidth.Text) = True Then txtWidth.Text = CDbl(txtWidth.Text) + amt
        If IsNumeric(txtHeight.Text) = True Then txtHeight.Text = CDbl(txtHeight.Text) + amt

    End Sub

    Private Sub cmdDecreaseSize_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDecreaseSize.Click
        Dim amt As Double

        If IsNumeric(txtAmt.Text) = True Then
            amt = CDbl(txtAmt.Text)
        Else
            amt = 20
        End If

        If IsNumeric(txtWidth.Text) = True Then
            ' A side is reduced only while it is larger than amt, so neither side can drop to zero
            ' or below. A width of 15 with amt 20 is left unchanged.
            If CDbl(txtWidth.Text) > amt Then txtWidth.Text = CDbl(txtWidth.Text) - amt
        End If
        If IsNumeric(txtHeight.Text) = True Then
            If CDbl(txtHeight.Text) > amt Then txtHeight.Text = CDbl(txtHeight.Text) - amt
        End If

    End Sub

    Private Sub optInches_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optInches.CheckedChanged
        If optInches.Checked = True Then PerformScaleConversion(Enums.eScaleModeConstants.vbInches)
    End Sub


    Private Sub optCentimeters_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optCentimeters.CheckedChanged
        If optCentimeters.Checked = True Then PerformScaleConversion(Enums.eScaleModeConstants.vbCentimeters)
    End Sub

    Private Sub optPixels_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles optPixels.CheckedChanged
        If optPixels.Checked = True Then PerformScaleConversion(Enums.eScaleModeConstants.vbPixels)
    End Sub

    Private Sub txtHeight_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtHeight.TextChanged
        ' Errors raised here, such as from CDbl on an out-of-range number, are swallowed.
        On Error Resume Next
        ' When the user is typing in the width box, the width handler has already set this value
        ' from the ratio. Exiting here stops the height from being written back into the box being
        ' typed.
        If Me.ActiveControl Is txtWidth Then Exit Sub

        If chkLockRatio.Checked = True Then
            If IsNumeric(txtHeight.Text) = True Then
                txtWidth.Text = CDbl(txtHeight.Text) * widthmultiplier
            Else
                ' Under Lock ratio, clearing one box or typing text that is not a number clears
                ' the other.
                txtWidth.Text = ""
            End If
        End If

        Call ResetPicture()
    End Sub

    Private Sub txtWidth_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtWidth.TextChanged
        On Error Resume Next
        If Me.ActiveControl Is txtHeight Then Exit Sub

        If chkLockRatio.Checked = True Then
            If IsNumeric(txtWidth.Text) = True Then
                txtHeight.Text = CDbl(txtWidth.Text) * heightmultiplier
            Else
                txtHeight.Text = ""
            End If
        End If

        Call ResetPicture()
    End Sub

    Public Shared Sub OpenForPath(ByVal path As String, ByVal pagewidth As Double, ByVal pageheight As Double, _
    ByRef SelectedWidth As Double, ByRef SelectedHeight As Double, Optional ByVal DefaultUnit As Enums.eScaleModeConstants = Enums.eScaleModeConstants.vbPixels)

        Dim selectimageform As New SelectPictureSizeForm

        selectimageform.picturePreview.Image = Image.FromFile(path)

        ' Any unit other than centimeters, inches or pixels falls back to pixels.
        If DefaultUnit <> Enums.eScaleModeConstants.vbCentimeters And DefaultUnit <> Enums.eScaleModeConstants.vbInches And _
            DefaultUnit <> Enums.eScaleModeConstants.vbPixels Then DefaultUnit = Enums.eScaleModeConstants.vbPixels

        selectimageform.unit = DefaultUnit

        selectimageform.origwidth = ScaleX(selectimageform.picturePreview.Image.Width, Enums.eScaleModeConstants.vbPixels, selectimageform.unit)
        selectimageform.origheight = ScaleY(selectimageform.picturePreview.Image.Height, Enums.eScaleModeConstants.vbPixels, selectimageform.unit)

        ' pagewidth and pageheight are taken as pixels and converted into the starting unit.
        selectimageform.availwidth = ScaleX(pagewidth, Enums.eScaleModeConstants.vbPixels, selectimageform.unit)
        selectimageform.availheight = ScaleY(pageheight, Enums.eScaleModeConstants.vbPixels, selectimageform.unit)

        selectimageform.txtAmt.Text = 20
        selectimageform.txtAmt.Text = ScaleX(CDbl(selectimageform.txtAmt.Text), Enums.eScaleModeConstants.vbPixels, selectimageform.unit)


        ' The ratios must be set before the combo is filled, because the preset selection writes
        ' to the size boxes and the lock-ratio handlers read these multipliers.
        selectimageform.heightmultiplier = selectimageform.origheight / selectimageform.origwidth
        selectimageform.widthmultiplier = selectimageform.origwidth / selectimageform.origheight

        ' Checking an option button fires its CheckedChanged handler, which calls
        ' PerformScaleConversion with the unit already stored, so it converts from that unit to
        ' itself.
        Select Case DefaultUnit
            Case Enums.eScaleModeConstants.vbPixels
                selectimageform.optPixels.Checked = True
            Case Enums.eScaleModeConstants.vbCentimeters
                selectimageform.optCentimeters.Checked = True
            Case Enums.eScaleModeConstants.vbInches
                selectimageform.optInches.Checked = True
        End Select


        ' The preset handler reads the original and available sizes, so the combo is filled only
        ' after all of them are set.
        selectimageform.FillPresetCombo()

        selectimageform.ShowDialog()

        ' The size is converted from the unit current at close, which may differ from DefaultUnit
        ' if the user switched units.
        SelectedWidth = ScaleX(selectimageform.selwidth, selectimageform.unit, Enums.eScaleModeConstants.vbPixels)
        SelectedHeight = ScaleY(selectimageform.selheight, selectimageform.unit, Enums.eScaleModeConstants.vbPixels)

    End Sub

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

    End Sub

End Class
