' Builds and applies qualifier match collections for field codes written as "<</...>/>" style
' markers, that is "<</.../>>" or "{{/.../}}", in Word and Excel templates, embedded Excel sheets
' and plain strings. SetupMatchCollection opens a template in Word or Excel by its extension and
' hands it to AddtoMatchCollectionFromWord or AddtoMatchCollectionFromExcel. For text,
' SetupMatchCollectionForText splits out each code and feeds it to FillMatchCollection.
' ReplaceStringOfFieldCodes then swaps each code for the value from ie.GetFieldValue.
' ReplaceCodesInWord does the same inside a Word document through wildcard searches over every
' story. In each case the collection must be filled before any replacement runs.
#Region " Imports "
Option Explicit On 

Imports FenriLio.Enums
Imports FenriLio.Functions
Imports FenriLio.Constants.GeneralConstants
Imports FenriLio.SRSplash
Imports SRBusinessLogic.Global.Functions
Imports System.text.regularexpressions
#End Region

Partial Public Class SRBLDocumentFromTemplateCreation

#Region " Variable Declarations "

#End Region

#Region " Document Templates "

#Region " v2 in WORD "

    Public Function AddToMatchCollectionEmbeddedExcelInWord(ByVal objShp As Object, _
                                            ByVal objOffice As Object, _
                                            ByVal objDoc As Object, _
                                            ByVal matchcol As SRBLImportExportBase.clsQualifierMatchCollection, _
                                            ByVal tableuc As Long, _
                                            ByVal recorduc As Long) As Boolean

        Dim returnval As Boolean = True
        Dim objOLE As Object
        Dim objExcel, objExcelInline As Object
        ' Only OLE-type shapes are processed. The TypeName check picks which set of enum values
        ' applies, because inline shapes and floating shapes report their kind through different
        ' type constants. Any other shape leaves returnval True.
        If (TypeName(objShp) = "InlineShape" And (objShp.Type = eOfficeEnums.wdFindContinue Or objShp.Type = eOfficeEnums.wdInlineShapeLinkedOLEObject)) Or _
            (TypeName(objShp) <> "InlineShape" And (objShp.Type = eOfficeEnums.msoEmbeddedOLEObject Or objShp.Type = eOfficeEnums.msoLinkedOLEObject)) Then
            objExcel = CreateTheObject("Excel.Application", "localhost")

            ' activate the embeded OLE object 
            objOLE = objShp.OLEFormat
            ' OLEFormat can be Nothing on shapes without an OLE object; the whole activation and
            ' conversion step is then skipped.
            If Not objOLE Is Nothing Then 'in case we don't have any ole objects

                If objOLE.ClassType = "Excel.Sheet.8" Then


                    ' ActivateAs, then Activate, is needed before .object exposes the live
                    ' workbook that AddtoMatchCollectionFromExcel reads. The two branches differ
                    ' only in the class string.
                    objOLE.ActivateAs("Excel.Sheet.8")
                    objOLE.Activate()
                    objExcel = objOLE.object
                    objExcel.Activate()
                    If Not objExcel Is Nothing Then

                        returnval = AddtoMatchCollectionFromExcel(objOffice, objExcel, matchcol, tableuc, recorduc)
                    End If

                ElseIf objOLE.ClassType = "Excel.Sheet.12" Then


                    objOLE.ActivateAs("Excel.Sheet.12")
                    objOLE.Activate()
                    objExcel = objOLE.object
                    objExcel.Activate()
                    If Not objExcel Is Nothing Then

                        returnval = AddtoMatchCollectionFromExcel(objOffice, objExcel, matchcol, tableuc, recorduc)
                    End If

                End If

                ' Round-trips the shape through the other form, so it ends as the same kind it
                ' started as: an inline shape becomes a Shape and is converted back to inline, and
                ' a floating shape does the reverse.
                If objShp.Type = eOfficeEnums.wdFindContinue Or objShp.Type = eOfficeEnums.wdInlineShapeLinkedOLEObject Then
                    objExcelInline = objShp.ConvertToShape()
                    objExcelInline.ConvertToInlineShape()
                ElseIf objShp.Type = eOfficeEnums.msoEmbeddedOLEObject Or objShp.Type = eOfficeEnums.msoLinkedOLEObject Then
                    objExcelInline = objShp.ConvertToInlineShape()
                    objExcelInline.ConvertToShape()
                End If


                objExcel = Nothing
                objOLE = Nothing

            End If
        End If

        Return returnval


    End Function
    ''' <summary>
    ''' Each shape's result overwrites returnval, so the value returned is that of the last shape
    ''' visited. A document with no shapes returns True.
    ''' </summary>
    Public Function AddToMatchCollectionEmbeddedExcelsInWord( _
                                            ByVal objOffice As Object, _
                                            ByVal objDoc As Object, _
                                            ByVal matchcol As SRBLImportExportBase.clsQualifierMatchCollection, _
                                            ByVal tableuc As Long, _
                                            ByVal recorduc As Long) As Boolean

        Dim returnval As Boolean = True


        Dim intcount As Integer
        Dim x As Integer


        intcount = objDoc.shapes.count
        ' Walks the floating shapes from the last index down. Shapes at lower indices keep their
        ' positions even if handling the current one moves or removes it from the collection.
        For x = intcount To 1 Step -1
            returnval = AddToMatchCollectionEmbeddedExcelInWord(objDoc.shapes(x), objOffice, objDoc, matchcol, tableuc, recorduc)
        Next

        intcount = objDoc.inlineshapes.count
        For x = 1 To intcount
            returnval = AddToMatchCollectionEmbeddedExcelInWord(objDoc.inlineshapes(x), objOffice, objDoc, matchcol, tableuc, recorduc)
        Next

        Return returnval


    End Function

    Public Function ReplaceCodesInWord(ByVal objOffice As Object, _
                                        ByVal objDoc As Object, _
                                        ByVal matchcol As SRBLImportExportBase.clsQualifierMatchCollection, _
                                        ByVal tableuc As Long, _
                                        ByVal recorduc As Long) As Boolean
        Dim textRange As Object
        Dim searchTextExpr As String
        Dim findObject As Object


        Dim returnval As Boolean = True
        Dim origtext As String

        ' Puts the selection at the start of the main story before the search and again at the
        ' end.
        objOffice.Selection.HomeKey(unit:=eOfficeEnums.wdStory, Extend:=eOfficeEnums.wdMove)

        ' Word wildcard pattern with escaped angle brackets, matching "<</", any text, then "/>>".
        searchTextExpr = "\<\</*/\>\>"

        'embedded excels
        ReplaceEmbeddedExcelsInWord(objOffice, objDoc, matchcol, tableuc, recorduc)


        'go through the page and find the fields and replace
        For Each textRange In objDoc.StoryRanges

            ' The inner loop follows NextStoryRange from each story, so linked stories of the same
            ' type, such as headers in later sections, are also searched.
            Do

                findObject = textRange.Find

                With findObject
                    .ClearFormatting()
                    .Forward = True
                    .Wrap = eOfficeEnums.wdFindContinue
                    .MatchWildcards = True
                    .text = searchTextExpr
                    ' After a successful Execute, Word redefines textRange to the matched text, so
                    ' textRange.text below is the whole code.
                    .Execute()

                    Do Until .found <> True

                        'replace the regex with the text needed
                        origtext = LCase(textRange.text)
                        Select Case origtext Like "<</photo*/>>" Or origtext Like "<</picture*/>>" Or origtext Like "<</logo*/>>"
                            Case True
                                ReplacePictureInWord(objDoc, textRange, tableuc, recorduc, matchcol)
                                textRange.text = ""
                            Case Else
                                ' The code is passed in its original case here, unlike the
                                ' lower-cased text used for the picture test.
                                textRange.text = ie.GetFieldValue(textRange.text, matchcol, , )
                                returnval = False
                        End Select

                        ' Searches again from the current range; the loop ends when no further
                        ' code is found.
                        .Execute()
                    Loop
                    If textRange.NextStoryRange Is Nothing Then
                        Exit Do
                    Else
                        textRange = textRange.NextStoryRange
                        findObject = Nothing
                    End If
                End With

            Loop
        Next textRange

        objOffice.Selection.HomeKey(unit:=eOfficeEnums.wdStory, Extend:=eOfficeEnums.wdMove)

        Return True

    End Function

    'GetUserABookUniqueCode
    Public Function GetUserABookUniqueCode(ByVal UserId As String) As Long

        Dim da As New ZallaLix.SYSATRABase("TalneVio LLC", "TalneVio")

        'createthe sql statement from the callers statement 
        da.SQL = "SELECT dbo.tblUserSecurity.ABookUniqueCode_FK AS UniqueCode" & _
                " FROM dbo.tblUserSecurity WHERE dbo.tblUserSecurity.UserID = '" & da.Apostrophe(UserId) & "'"
        da.InitializeCommand()

        Dim dt As DataTable = da.GetDataTable()
        ' A user with no matching row yields 0.
        If dt.Rows.Count = 0 Then
            Return 0
        Else

            ' Val turns a non-numeric or empty value into 0 rather than failing; "42" becomes 42.
            Return CLng(Val(dt.Rows(0)("UniqueCode")))
        End If

    End Function

    ''' <summary>
    ''' Applies a filled collection to a string. Markers are placed around every code so Split
    ''' isolates it. "Dear &lt;&lt;/name/&gt;&gt;," becomes "Dear @@@&lt;&lt;/name/&gt;&gt;@@@," and
    ''' splits into "Dear ", "&lt;&lt;/name/&gt;&gt;" and ",". Only pieces that are whole codes are
    ''' replaced, and Join with an empty separator restores the surrounding text unchanged.
    ''' </summary>
    Private Function ReplaceStringOfFieldCodes(ByVal str As String, ByVal matchcol As SRBLImportExportBase.clsQualifierMatchCollection) As String

        Dim instr As String = str 'keep a copy

        str = Replace(str, "<</", "@@@<</")
        str = Replace(str, "/>>", "/>>@@@")
        str = Replace(str, "{{/", "@@@{{/")
        str = Replace(str, "/}}", "/}}@@@")

        ' Back-to-back codes or a code at either end leave empty pieces; they fail both Like tests
        ' and rejoin as nothing.
        Dim arrtext As String() = Split(str, "@@@")

        'delete empty entries & un code
        For x As Integer = 0 To UBound(arrtext)

            Select Case arrtext(x) Like "<</*/>>" Or arrtext(x) Like "{{/*/}}"

                Case True
                    ' Codes are lower-cased before lookup, matching how
                    ' SetupMatchCollectionForText lower-cases them when filling the collection.
                    arrtext(x) = ie.GetFieldValue(LCase(arrtext(x)), matchcol)
                Case False
                    'just leave the text
            End Select

        Next x

        str = Join(arrtext, "")

        Return str
    End Function

    Public Function ReplaceStringOfFieldCodes(ByVal str As String, _
                                     ByVal userloginname As String, _
                                     Optional ByVal tableuc As eTables = 0, _
                                     Optional ByVal recorduc As Long = 0, _
                                          Optional ByVal emailrecipientcontactuc As Long = 0) As String

        ' The login name is stored on the instance before the collection is built, and the
        ' collection is built from the same string before any replacement.
        Me.userloginname = userloginname
        Dim matchcol As SRBLImportExportBase.clsQualifierMatchCollection = SetupMatchCollectionForText(str, tableuc, recorduc, emailrecipientcontactuc)

        'make the changes

        'now we have the collection, replace everything with that collection
        str = ReplaceStringOfFieldCodes(str, matchcol)

        Return str


    End Function

    Private Function SetupMatchCollectionForText( _
                        ByVal str As String, _
                        Optional ByVal tableuc As eTables = 0, _
                        Optional ByVal recorduc As Long = 0, Optional ByVal emailrecipientcontactuc As Long = 0) As SRBLImportExportBase.clsQualifierMatchCollection


        Dim matchcol As New SRBLImportExportBase.clsQualifierMatchCollection
        ' The base record is added only when both the table and the record code are nonzero; with
        ' the defaults the collection holds only what the codes supply.
        If tableuc <> 0 And recorduc <> 0 Then
            AddBaseObjectToMatchCollection(matchcol, tableuc, recorduc, "")
        End If


        Dim instr As String = str 'keep a copy

        ' Same marker-and-split step as ReplaceStringOfFieldCodes, so both see exactly the same
        ' code pieces.
        str = Replace(str, "<</", "@@@<</")
        str = Replace(str, "/>>", "/>>@@@")
        str = Replace(str, "{{/", "@@@{{/")
        str = Replace(str, "/}}", "/}}@@@")

        Dim arrtext As String() = Split(str, "@@@")


        'delete empty entries & un code
        For x As Integer = 0 To UBound(arrtext)


            Select Case arrtext(x) Like "<</*/>>" Or arrtext(x) Like "{{/*/}}"

                Case True

                    ' The recipient contact code goes with every code, letting each entry use it
                    ' while the collection is filled.
                    FillMatchCollection(matchcol, LCase(arrtext(x)), emailrecipientcontactuc)
                Case False
                    'just leave the text
            End Select

        Next x

        Return matchcol
    End Function

    Private Function SetupMatchCollection( _
                       ByVal tableuc As eTables, _
                       ByVal recorduc As Long, _
                       ByVal templatepath As String) As SRBLImportExportBase.clsQualifierMatchCollection

        ' The extension is lower-cased, so "DOC" and "doc" take the same branch. Any extension
        ' other than the four listed returns a collection holding only the base object.
        Dim extension As String = LCase(GetFileExtension(templatepath))
        Dim failedmatch As Boolean

        Dim matchcol As New SRBLImportExportBase.clsQualifierMatchCollection

        AddBaseObjectToMatchCollection(matchcol, tableuc, recorduc, "")

        Select Case extension
            Case "doc", "dot"

                Dim objWD, objDocx As Object
                objWD = CreateTheObject("Word.Application", "localhost")
                Try
                    ' Documents.Add opens a new document based on the template. A failure is
                    ' rethrown with the path added to the message, keeping the inner exception.
                    objDocx = objWD.Documents.Add(templatepath)
                Catch ex As Exception
                    Throw New Exception(ex.Message & vbNewLine & vbNewLine & "Specified file or path " & templatepath & " not found." & vbNewLine, ex.InnerException)
                End Try

                objWD.visible = False

                failedmatch = AddtoMatchCollectionFromWord(objWD, objDocx, matchcol, tableuc, recorduc)

                ' Closing with False discards the temporary document without saving, so the
                ' template file is never changed.
                objDocx.close(False)

                objWD = Nothing
                objDocx = Nothing

                ' Forces a garbage collection right after the COM references are cleared, so their
                ' wrappers can be released.
                System.GC.Collect()

            Case "xls", "xlt"

                'setup the object
                Dim objApp, objBook As Object

                objApp = CreateTheObject("Excel.Application", "localhost")
                ' Workbooks.Add likewise creates a new workbook based on the template, and it is
                ' closed unsaved below.
                objBook = objApp.Workbooks.Add(templatepath)
                objApp.visible = False

                failedmatch = AddtoMatchCollectionFromExcel(objApp, objBook, matchcol, tableuc, recorduc)

                objBook.close(False)

                objApp = Nothing
                objBook = Nothing

                System.GC.Collect()

            Case Else

        End Select


        Return matchcol

    End Function


#End Region

#End Region

End Class
