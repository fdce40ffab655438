' Replaces a picture placeholder in an Excel cell with an inserted image, working through
' late-bound Excel objects. The one function reads the cell's tag, ties the picture to a property
' record when one is in the match collection, and has the user pick a file. It then works out a
' size from the tag's keyword or explicit dimensions, or asks the user through a size form.
' Finally it adds the picture as a shape at the cell's position and clears the tag text.
Imports ZallaLix
Imports RalneTo
Imports FenriLioConst
Imports FenriLio
Imports FenriLio.Enums
Imports System.Drawing.Printing
Imports SRBusinessLogic.Global.Consts
Imports SRBusinessLogic.Global.Functions
Imports System.Drawing.Imaging
Imports System.Data.OleDb

Partial Public Class SRBLDocumentFromTemplateCreation

    ''' <summary>
    ''' Handles one cell. Text that is not a photo, picture or logo tag is left untouched, and the
    ''' cell is cleared only when a tag matched.
    ''' </summary>
    Private Function ReplacePictureInExcel(ByVal objDoc As Object, ByVal objRange As Object, ByVal tableuc As Long, ByVal recorduc As Long, ByVal matchcol As SRBLImportExportBase.clsQualifierMatchCollection) As Boolean
        Dim arrText() As String
        Dim pictureHeight As Long
        Dim pictureWidth As Long
        Dim objPicture As Object
        Dim pictureHeightOnPage As Long
        Dim pictureWidthOnPage As Long
        Dim i As Integer
        Dim tempSheet As Object
        ' Static, so the count keeps its value between calls on the same instance. Picker prompts
        ' are therefore numbered across every placeholder processed, not restarted per cell.
        Static PicNum As Integer
        Dim PicturePath As String
        Dim PictureDescription As String
        Dim PictureWidth1 As Long
        Dim PictureHeight1 As Long
        Dim PictureLeftMargin As Long
        Dim PictureTopMargin As Long
        Dim pictureWidthRel As Double
        Dim pictureHeightRel As Double
        Dim convert As Boolean

        Dim text As String
        ' Lowercased so the Like patterns and the size keywords below match whatever case the
        ' template author typed.
        text = LCase(objRange.value)

        ' If the caller's table is not the property table, the first clsProperty in the match
        ' collection supplies both the table and the record. The picker is then scoped to that
        ' property's pictures.
        If Not tableuc = eTables.ePropertyTable Then
            For i = 0 To matchcol.Count - 1
                If TypeOf matchcol(i).obj Is clsProperty Then
                    tableuc = eTables.ePropertyTable
                    recorduc = CType(CType(matchcol(i).obj, clsProperty).PropertyUC, Long)
                    Exit For
                End If
            Next
        End If

        tempSheet = objDoc.ActiveSheet

        If text Like "<</photo*/>>" Or text Like "<</picture*/>>" Or text Like "<</logo*/>>" Then
            ' Strips the tag markers. What remains is the size spec: a keyword, a width:height
            ' pair, or nothing.
            text = Replace(text, "<</photo", "")
            text = Replace(text, "<</picture", "")
            text = Replace(text, "/>>", "")
            PicNum = PicNum + 1
            If text Like "<</logo*" Then
                text = Replace(text, "<</logo", "")
                ' Character 150 is turned into a hyphen so a dash typed in the logo tag also
                ' splits size from description. For example, "with size choices - main" gives the
                ' size "userselectsize" and the description "main". An empty size means original
                ' size.
                text = Replace(text, Chr(150), "-")
                arrText = Split(text, "-")
                text = Trim(arrText(0))
                If arrText.Length = 2 Then PictureDescription = Trim(arrText(1))
                If text = "with size choices" Then
                    text = "userselectsize"
                ElseIf text = "" Then
                    text = "originalsize"
                End If
                PicturePath = PickPictureForm.OpenForm(tableuc, recorduc, "Please select Company Logo", DocsPath, True, PictureDescription)
            Else
                PicturePath = PickPictureForm.OpenForm(tableuc, recorduc, "Please select Picture #" & PicNum, DocsPath, False, "")
            End If

            ' A letter page (8.5 by 11 inches) converted to pixels. Width and height are swapped
            ' by orientation (1 is portrait), and the page setup margins are subtracted to get the
            ' usable area.
            PictureLeftMargin = ScaleX(8.5, eScaleModeConstants.vbInches, eScaleModeConstants.vbPixels)
            PictureTopMargin = ScaleY(11, eScaleModeConstants.vbInches, eScaleModeConstants.vbPixels)
            pictureWidthOnPage = IIf(tempSheet.PageSetup.orientation = 1, PictureLeftMargin, PictureTopMargin) - tempSheet.PageSetup.leftmargin - tempSheet.PageSetup.rightmargin
            pictureHeightOnPage = IIf(tempSheet.PageSetup.orientation = 1, PictureTopMargin, PictureLeftMargin) - tempSheet.PageSetup.topmargin - tempSheet.PageSetup.bottommargin
            ' An empty path means no file was chosen. Nothing is inserted, but the tag is still
            ' cleared below.
            If PicturePath = "" Then
            Else
                If text = "" Or text = "userselectsize" Then
                    convert = True
                Else
                    convert = False
                    ' A spec starting with a number is read as explicit "width:height". Anything
                    ' other than two parts, or a non-positive measure, falls back to the size
                    ' form.
                    If Val(text) <> 0 Then
                        arrText = Split(text, ":")
                        If arrText.Length = 2 Then
                            pictureWidth = GetMeasureFromStringX(arrText(LBound(arrText)), eScaleModeConstants.vbPixels)
                            pictureHeight = GetMeasureFromStringY(arrText(UBound(arrText)), eScaleModeConstants.vbPixels)
                            If pictureWidth <= 0 Or pictureHeight <= 0 Then convert = True
                        Else
                            convert = True
                        End If
                    Else
                        ' Keyword sizes need the image's own size and aspect ratios. For example,
                        ' with a usable width of 600 and a 400 by 200 image, "halfpageinwidth"
                        ' gives 300 by 150.
                        GetPictureSize(PicturePath, PictureWidth1, PictureHeight1, eScaleModeConstants.vbPixels)
                        pictureWidthRel = PictureWidth1 / PictureHeight1
                        pictureHeightRel = PictureHeight1 / PictureWidth1
                        pictureWidth = 0
                        pictureHeight = 0
                        Select Case text
                            Case "quarterpageinwidth"
                                pictureWidth = pictureWidthOnPage / 4
                                pictureHeight = pictureWidth * pictureHeightRel
                            Case "quarterpageinheight"
                                pictureHeight = pictureHeightOnPage / 4
                                pictureWidth = pictureHeight * pictureWidthRel
                            Case "quarterpageinheightandwidth"
                                pictureHeight = pictureHeightOnPage / 4
                                pictureWidth = pictureWidthOnPage / 4
                            Case "halfpageinwidth"
                                pictureWidth = pictureWidthOnPage / 2
                                pictureHeight = pictureWidth * pictureHeightRel
                            Case "halfpageinheight"
                                pictureHeight = pictureHeightOnPage / 2
                                pictureWidth = pictureHeight * pictureWidthRel
                            Case "halfpageinheightandwidth"
                                pictureHeight = pictureHeightOnPage / 2
                                pictureWidth = pictureWidthOnPage / 2
                            Case "fullpageinwidth"
                                ' "Full page" sizes use 85% of the usable area rather than all of
                                ' it.
                                pictureWidth = pictureWidthOnPage * 0.85
                                pictureHeight = pictureWidth * pictureHeightRel
                            Case "fullpageinheight"
                                pictureHeight = pictureHeightOnPage * 0.85
                                pictureWidth = pictureHeight * pictureWidthRel
                            Case "fullpageinheightandwidth"
                                pictureHeight = pictureHeightOnPage * 0.85
                                pictureWidth = pictureWidthOnPage * 0.85
                            Case "halfpageinheightfullpageinwidth"
                                pictureHeight = pictureHeightOnPage / 2
                                pictureWidth = pictureWidthOnPage
                            Case "quarterpageinheighthalfpageinwidth"
                                pictureHeight = pictureHeightOnPage / 4
                                pictureWidth = pictureWidthOnPage / 2
                            Case "thumbnail"
                                pictureWidth = 100
                                pictureHeight = 100
                            Case "actualsize", "originalsize"
                                pictureWidth = PictureWidth1
                                pictureHeight = PictureHeight1
                            Case Else
                                convert = True
                        End Select
                    End If
                End If
                ' The size form is shown the usable page area along with the current width and
                ' height, which lets the user choose a size.
                If convert Then
                    SelectPictureSizeForm.OpenForPath(PicturePath, pictureWidthOnPage, pictureHeightOnPage, pictureWidth, pictureHeight, eScaleModeConstants.vbPixels)
                End If
                ' If either dimension is zero, no picture is added.
                If pictureWidth <> 0 And pictureHeight <> 0 Then
                    tempSheet = objDoc.ActiveSheet
                    With tempSheet.Shapes
                        ' Embeds the file rather than linking it (LinkToFile False,
                        ' SaveWithDocument True). The top-left corner is placed at the cell's
                        ' position.
                        objPicture = .AddPicture(PicturePath, False, True, Val(objRange.Left), Val(objRange.Top), pictureWidth, pictureHeight)
                    End With
                End If
            End If
            ' Removes the placeholder text so it does not show in the output.
            objRange.value = ""
        End If
    End Function

End Class
