' Replaces placeholder tags in a Word document with pictures the user picks, and fills in codes
' inside Excel sheets embedded in the document. ReplacePictureInWord reads a photo, picture or
' logo tag from a range and asks for an image through PickPictureForm. It sizes the image in
' points from the tag or from SelectPictureSizeForm, then inserts it inline at the range, with
' GetPictureSize giving the image's own dimensions for ratio-based sizes.
' ReplaceEmbeddedExcelsInWord walks the floating and inline shapes and hands each to
' ReplaceEmbeddedExcelInWord, which activates Excel sheet OLE objects and passes them to
' ReplaceCodesInExcel. All Word and Excel objects are late bound through Object.
Imports System.Drawing
Imports SRBusinessLogic.SRBLImportExportBase
Imports ZallaLix.SRDALBase
Imports ZallaLix
Imports SRBusinessLogic.Global.Functions
Imports FenriLio
Imports FenriLio.Enums

Partial Public Class SRBLDocumentFromTemplateCreation

    ''' <summary>
    ''' Returns False on every path, and its only effect is the picture added at objRange. The range
    ''' text is lowercased, so tags and size keywords match in any case, and text that is not a tag
    ''' leaves the document untouched.
    ''' </summary>
    Private Function ReplacePictureInWord(ByVal objDoc As Object, ByVal objRange As Object, ByVal tableuc As Long, ByVal recorduc As Long, ByVal matchcol As clsQualifierMatchCollection) As Boolean
        ReplacePictureInWord = False
        Dim sarr() As String
        Dim PageWidth As Long
        Dim i As Integer
        Dim objShp As Object
        Dim pageheight As Long
        Dim pictureUC As String
        Dim sSize As String
        Dim bDefaultSize As Boolean
        Dim iSection As Integer
        Dim Measure As Long
        Const mDefaultHalfSize = 400
        Dim selSize As String
        Const DefaultMinSize = 100
        Dim newMatchColumn As SRBusinessLogic.SRBLImportExportBase.clsQualifierMatchCollection
        Dim logoColumn As String
        Dim bNeedToGetThePicture As Boolean
        Dim pWidth As Double
        Dim pHeight As Long
        Dim pratio As Double
        Dim tratio As Double
        Dim PictureWidth As Long
        Dim PictureHeight As Long

        Dim new_a_p_a As String
        ' Static, so the count persists across calls on the same instance, and each non-logo
        ' prompt shows the next picture number.
        Static NoOfPictures As Integer

        new_a_p_a = LCase(objRange.text)

        ' When the caller has not passed table 2, the first clsProperty in the match collection
        ' switches tableuc to 2 and recorduc to its PropertyUC. With no such entry the arguments
        ' are kept.
        If tableuc <> 2 Then
            For i = 0 To matchcol.Count - 1
                If TypeOf matchcol(i).obj Is clsProperty Then
                    tableuc = 2
                    recorduc = CLng(CType(matchcol(i).obj, clsProperty).PropertyUC)
                    Exit For
                End If
            Next
        End If

        If new_a_p_a Like "<</photo*/>>" Or new_a_p_a Like "<</picture*/>>" Or new_a_p_a Like "<</logo*/>>" Then
            ' Stripping the markers leaves only the size text, so "<</photo200:150/>>" becomes
            ' "200:150". A logo tag keeps its "<</logo" prefix here and is handled below.
            new_a_p_a = Replace(new_a_p_a, "<</photo", "")
            new_a_p_a = Replace(new_a_p_a, "<</picture", "")
            new_a_p_a = Replace(new_a_p_a, "/>>", "")

            NoOfPictures += 1
            ' Logo text is "size - column", and an en dash (Chr 150) counts as a hyphen. For
            ' example "<</logo halfpageinwidth - logocol" gives size "halfpageinwidth" and
            ' logoColumn "logocol". An empty size becomes "originalsize", while "with size
            ' choices" takes the same user-chosen path as no size.
            If new_a_p_a Like "<</logo*" Then
                new_a_p_a = Replace(new_a_p_a, "<</logo", "")
                new_a_p_a = Replace(new_a_p_a, Chr(150), "-")
                sarr = Split(new_a_p_a, "-")
                new_a_p_a = Trim(sarr(0))
                If UBound(sarr) = 1 Then logoColumn = Trim(sarr(1))
                If new_a_p_a = "with size choices" Then
                    new_a_p_a = "userselectsize"
                ElseIf new_a_p_a = "" Then
                    new_a_p_a = "originalsize"
                End If

                pictureUC = PickPictureForm.OpenForm(tableuc, recorduc, "Please select Company Logo", DocsPath, True, logoColumn)
            Else
                pictureUC = PickPictureForm.OpenForm(tableuc, recorduc, "Please select Picture #" & NoOfPictures, DocsPath, False, "")
            End If

            ' The range's section number is used to read that section's page setup. The usable
            ' area is the page size minus both margins in each direction.
            iSection = objRange.Information(2)
            PageWidth = objDoc.Sections(iSection).PageSetup.pagewidth - objDoc.Sections(iSection).PageSetup.leftmargin - objDoc.Sections(iSection).PageSetup.rightmargin
            pageheight = objDoc.Sections(iSection).PageSetup.pageheight - objDoc.Sections(iSection).PageSetup.topmargin - objDoc.Sections(iSection).PageSetup.bottommargin


            ' An empty pictureUC means nothing was picked, and no picture is inserted.
            If pictureUC <> "" Then
                bDefaultSize = False
                If new_a_p_a = "" Or new_a_p_a = "userselectsize" Then
                    bDefaultSize = True
                Else
                    ' A text whose numeric prefix is nonzero is read as an explicit
                    ' "width:height". Anything other than exactly two parts, or a part that
                    ' converts to zero or less, falls back to asking the user.
                    If Val(new_a_p_a) Then
                        sarr = Split(new_a_p_a, ":")
                        If UBound(sarr) = 1 Then
                            Measure = Misc.GetMeasureFromStringX(sarr(LBound(sarr)), eScaleModeConstants.vbPoints)
                            pHeight = Misc.GetMeasureFromStringY(sarr(UBound(sarr)), eScaleModeConstants.vbPoints)
                            If Measure <= 0 Or pHeight <= 0 Then
                                bDefaultSize = True
                            End If
                        Else
                            bDefaultSize = True
                        End If
                    Else
                        bDefaultSize = False
                        ' The image's own width-to-height ratios keep its aspect when the keyword
                        ' fixes only one side.
                        GetPictureSize(pictureUC, PictureWidth, PictureHeight, eScaleModeConstants.vbPoints)
                        pratio = PictureWidth / PictureHeight
                        tratio = PictureHeight / PictureWidth

                        Measure = 0
                        pHeight = 0

                        selSize = new_a_p_a
                        ' For example, a usable width of 468 (612 minus two 72 margins) and an 800
                        ' by 400 image make halfpageinwidth give width 234 and height 234 × 0.5 =
                        ' 117. The "full" keywords use 85 percent of the area, combined keywords
                        ' set both sides independently, and thumbnail is 100 by 100 whatever the
                        ' image's shape.
                        Select Case selSize
                            Case "quarterpageinwidth"
                                Measure = PageWidth / 4
                                pHeight = Measure * tratio
                            Case "quarterpageinheight"
                                pHeight = pageheight / 4
                                Measure = pHeight * pratio
                            Case "quarterpageinheightandwidth"
                                pHeight = pageheight / 4
                                Measure = PageWidth / 4
                            Case "halfpageinwidth"
                                Measure = PageWidth / 2
                                pHeight = Measure * tratio
                            Case "halfpageinheight"
                                pHeight = pageheight / 2
                                Measure = pHeight * pratio
                            Case "halfpageinheightandwidth"
                                pHeight = pageheight / 2
                                Measure = PageWidth / 2
                            Case "fullpageinwidth"
                                Measure = PageWidth * 0.85
                                pHeight = Measure * tratio
                            Case "fullpageinheight"
                                pHeight = pageheight * 0.85
                                Measure = pHeight * pratio
                            Case "fullpageinheightandwidth"
                                pHeight = pageheight * 0.85
                                Measure = PageWidth * 0.85
                            Case "halfpageinheightfullpageinwidth"
                                pHeight = pageheight / 2
                                Measure = PageWidth
                            Case "quarterpageinheighthalfpageinwidth"
                                pHeight = pageheight / 4
                                Measure = PageWidth / 2
                            Case "thumbnail"
                                Measure = DefaultMinSize
                                pHeight = DefaultMinSize
                            Case "actualsize", "originalsize"
                                Measure = PictureWidth
                                pHeight = PictureHeight
                            ' An unknown keyword is not an error; it sends the choice to
                            ' SelectPictureSizeForm.
                            Case Else
                                bDefaultSize = True
                        End Select
                    End If


                End If
                ' Measure and pHeight are passed to the size form together with the page area, and
                ' the values they hold afterwards decide the insertion below.
                If bDefaultSize Then
                    SelectPictureSizeForm.OpenForPath(pictureUC, PageWidth, pageheight, Measure, pHeight, eScaleModeConstants.vbPoints)
                End If
                ' Both sides must be nonzero, so a zero from the size form or from the tag skips
                ' insertion rather than adding a zero-sized shape.
                If Measure <> 0 And pHeight <> 0 Then

                    ' With LinkToFile False and SaveWithDocument True, the image is stored in the
                    ' document at objRange. Its width and height are then set to the computed
                    ' values.
                    objShp = objDoc.InlineShapes.AddPicture(pictureUC, False, True, objRange)
                    objShp.width = Measure
                    objShp.height = pHeight
                End If


            End If
        End If


    End Function

    ''' <summary>
    ''' Loads the file as an image only to read its Size, and disposes it at once so the file is not
    ''' held open. A file that cannot be loaded throws from FromFile, and the exception reaches the
    ''' caller.
    ''' </summary>
    Private Sub GetPictureSize(ByVal filename As String, ByRef PictureWidth As Double, ByRef PictureHeight As Double, Optional ByVal unit As eScaleModeConstants = eScaleModeConstants.vbPoints)
        Dim tim As Image

        tim = System.Drawing.Bitmap.FromFile(filename)
        PictureWidth = tim.Size.Width
        PictureHeight = tim.Size.Height
        tim.Dispose()

    End Sub

    ''' <summary>
    ''' Only inline shapes of the two listed types, and floating shapes that are embedded or linked
    ''' OLE objects, are processed; for anything else the call does nothing. Returns False in every
    ''' case.
    ''' </summary>
    Public Function ReplaceEmbeddedExcelInWord(ByVal objShp As Object, ByVal objOffice As Object, ByVal objDoc As Object, ByVal matchcol As clsQualifierMatchCollection, ByVal tableuc As Long, ByVal recorduc As Long) As Boolean
        ReplaceEmbeddedExcelInWord = False
        ''Embedded Excel Replacement code is here.
        If (TypeName(objShp) = "InlineShape" And (objShp.Type = eOfficeEnums.wdFindContinue Or objShp.Type = eOfficeEnums.wdInlineShapeLinkedOLEObject)) Or (TypeName(objShp) <> "InlineShape" And (objShp.Type = eOfficeEnums.msoEmbeddedOLEObject Or objShp.Type = eOfficeEnums.msoLinkedOLEObject)) Then
            Dim tempShape As Object
            Dim objExcel As Object
            objExcel = Misc.CreateTheObject("Excel.Application", "localhost")
            tempShape = objShp.OLEFormat
            If Not tempShape Is Nothing Then
                ' Both sheet class types take the same steps. The OLE object is activated as its
                ' own class, its object replaces the Excel instance created above, and
                ' ReplaceCodesInExcel fills in the codes.
                If tempShape.ClassType = "Excel.Sheet.8" Then
                    tempShape.ActivateAs("Excel.Sheet.8")
                    tempShape.Activate()
                    objExcel = tempShape.object
                    objExcel.Activate()
                    If Not objExcel Is Nothing Then
                        Call ReplaceCodesInExcel(objOffice, objExcel, matchcol, tableuc, recorduc)
                    End If
                ElseIf tempShape.ClassType = "Excel.Sheet.12" Then
                    tempShape.ActivateAs("Excel.Sheet.12")
                    tempShape.Activate()
                    objExcel = tempShape.object
                    objExcel.Activate()
                    If Not objExcel Is Nothing Then
                        Call ReplaceCodesInExcel(objOffice, objExcel, matchcol, tableuc, recorduc)
                    End If
                End If

                ' Afterwards the shape is converted to the other kind and straight back, so it
                ' ends as the same kind of shape it started as.
                If objShp.Type = eOfficeEnums.wdFindContinue Or objShp.Type = eOfficeEnums.wdInlineShapeLinkedOLEObject Then
                    Dim tShape As Object
                    tShape = objShp.ConvertToShape()
                    tShape.ConvertToInlineShape()
                ElseIf objShp.Type = eOfficeEnums.msoEmbeddedOLEObject Or objShp.Type = eOfficeEnums.msoLinkedOLEObject Then
                    Dim tInlineShape As Object
                    tInlineShape = objShp.ConvertToInlineShape
                    tInlineShape.ConvertToShape()
                End If

                objExcel = Nothing
                tempShape = Nothing
            End If
        End If

    End Function

    ''' <summary>
    ''' Returns False in every case. Floating shapes are visited from the last index down, so a
    ''' shape removed and re-added at the end of the collection does not shift the indices still to
    ''' be visited.
    ''' </summary>
    Public Function ReplaceEmbeddedExcelsInWord(ByVal objOffice As Object, ByVal objDoc As Object, ByVal matchcol As clsQualifierMatchCollection, ByVal tableuc As Long, ByVal recorduc As Long) As Boolean
        ReplaceEmbeddedExcelsInWord = False
        Dim i As Integer
        Dim count As Integer
        count = objDoc.shapes.count
        For i = count To 1 Step -1
            Call ReplaceEmbeddedExcelInWord(objDoc.shapes(i), objOffice, objDoc, matchcol, tableuc, recorduc)
        Next i
        ' Inline shapes are visited in order, and the count is read once before the loop.
        count = objDoc.inlineshapes.count
        For i = 1 To count
            Call ReplaceEmbeddedExcelInWord(objDoc.inlineshapes(i), objOffice, objDoc, matchcol, tableuc, recorduc)
        Next i
    End Function

End Class
