' Fills field codes written as <</name/>> in an Excel workbook driven through late-bound
' automation objects. First, the six header and footer strings of every sheet pass through
' ReplaceStringOfFieldCodes. Then each worksheet that can be selected has its used range searched
' for cells containing the opening marker. A cell holding exactly one code is either handed to
' ReplacePictureInExcel for photo, picture and logo codes or replaced with its field value, while
' a cell mixing codes with text has each code swapped in place. The sheet active on entry is
' remembered first and reselected at the end.
Imports FenriLio.Collections
Imports ss = FenriLio.Collections.SortableSearchableEncryptableTypeSafeCollection
Imports ZallaLix
Imports FenriLio.Enums
Imports SRBusinessLogic.SRBLGlobalWordsCode
Imports System.Text.RegularExpressions
Imports OutlookApplication = Microsoft.Office.Interop.Outlook.Application

Partial Public Class SRBLDocumentFromTemplateCreation

    Function ReplaceCodesInExcel(ByVal objOffice As Object, ByVal objDoc As Object, ByVal matchcol As SRBLImportExportBase.clsQualifierMatchCollection, _
        ByVal tableuc As Long, ByVal recorduc As Long) _
    As Boolean
        Dim mtrs As Object   'regex matches
        Dim strInTable As String   'qualifier found in an enity field table desc
        Dim aSubQualifier() As String
        Dim objWorksheet As Object

        Dim strLine As String

        Dim intSet As Integer

        Const strStartQual As String = "<</"
        Const strEndQual As String = "/>>"

        ReplaceCodesInExcel = True

        ' Failing automation calls do not stop the method; execution simply continues. The Err
        ' checks after Select and UsedRange rely on this to pass over sheets that cannot be
        ' searched, and it is why the function returns True on every path.
        On Error Resume Next

        Dim strSearch As String = "<</"
        Dim strActiveSheet As String

        ' Remembered because the loop selects each sheet in turn, leaving a different sheet active
        ' unless this one is reselected afterwards.
        strActiveSheet = objDoc.ActiveSheet.name

        For intSet = 1 To objDoc.Sheets.count
            objDoc.Sheets(intSet).PageSetup.CenterHeader = Me.ReplaceStringOfFieldCodes(objDoc.Sheets(intSet).PageSetup.CenterHeader, matchcol)
            objDoc.Sheets(intSet).PageSetup.CenterFooter = Me.ReplaceStringOfFieldCodes(objDoc.Sheets(intSet).PageSetup.Centerfooter, matchcol)
            objDoc.Sheets(intSet).PageSetup.LeftHeader = Me.ReplaceStringOfFieldCodes(objDoc.Sheets(intSet).PageSetup.leftHeader, matchcol)
            objDoc.Sheets(intSet).PageSetup.LeftFooter = Me.ReplaceStringOfFieldCodes(objDoc.Sheets(intSet).PageSetup.leftfooter, matchcol)
            objDoc.Sheets(intSet).PageSetup.RightHeader = Me.ReplaceStringOfFieldCodes(objDoc.Sheets(intSet).PageSetup.rightHeader, matchcol)
            objDoc.Sheets(intSet).PageSetup.RightFooter = Me.ReplaceStringOfFieldCodes(objDoc.Sheets(intSet).PageSetup.rightfooter, matchcol)
            ' Selecting is needed because the used range below is read from ActiveSheet. When the
            ' select fails, Err carries the matched description, which is cleared, and that
            ' sheet's cells are skipped.
            objDoc.Sheets(intSet).Select()

            If Err.Description = "Select method of Worksheet class failed" Then
                Err.Clear()
            Else
                'looks like it is a spreadsheet, so do routine
                'Get the used range variable for the worksheet
                objWorksheet = objDoc.ActiveSheet.UsedRange
                ' Error 438 means the active object does not support UsedRange, so the error is
                ' cleared and the sheet's cells are left untouched.
                If Err.Number = 438 Then
                    Err.Clear()
                Else
                    mtrs = objWorksheet.Find(strSearch)

                    If Not mtrs Is Nothing Then
                        ' Find and FindNext wrap around to the first hit once every match has been
                        ' seen, so an address that comes back a second time ends the loop instead
                        ' of cycling forever.
                        Dim visitedAddresses As New System.Collections.Generic.List(Of String)
                        Do Until mtrs Is Nothing
                            visitedAddresses.Add(CStr(mtrs.Address))
                            strLine = LCase(mtrs.text)
                            ' Markers go around each code so that Split isolates it. For example,
                            ' "Name: <</name/>> ok" splits into "Name: ", "<</name/>>" and " ok",
                            ' while a cell holding only "<</name/>>" splits into "", "<</name/>>"
                            ' and "" with UBound 2.
                            strLine = Replace(mtrs.text, strStartQual, "@@@" & strStartQual) 'put the qualified line into a string variable
                            strLine = Replace(strLine, strEndQual, strEndQual & "@@@")
                            aSubQualifier = Split(strLine, "@@@")

                            ' The mixed path is taken when the cell is more than one code alone,
                            ' or holds several codes (more than three parts). Only parts that form
                            ' a complete code are looked up, the surrounding text is kept, and the
                            ' rejoined string is written back to the cell.
                            If Not strLine Like "@@@*@@@" Or UBound(aSubQualifier) > 2 Then
                                For xx As Integer = 0 To UBound(aSubQualifier)
                                    If aSubQualifier(xx) Like strStartQual & "*" & strEndQual Then
                                        aSubQualifier(xx) = ie.GetFieldValue(aSubQualifier(xx), matchcol, True, False)
                                    End If
                                Next
                                strInTable = Join(aSubQualifier, "")
                                mtrs.value = strInTable
                            Else

                                strLine = LCase(mtrs.text)

                                ' The comparison uses the lowercased text, so photo, picture and
                                ' logo codes match whatever their case in the cell.
                                If strLine Like strStartQual & "photo*" & strEndQual Or _
                                        strLine Like strStartQual & "picture*" & strEndQual Or _
                                        strLine Like strStartQual & "logo*" & strEndQual _
                                Then
                                    ReplacePictureInExcel(objDoc, mtrs, tableuc, recorduc, matchcol)

                                ElseIf strLine Like "." & "." Then
                                    Select Case strLine
                                        Case strStartQual & "rentrolllist" & strEndQual

                                        Case strStartQual & "deallist" & strEndQual

                                        Case strStartQual & "expenselist" & strEndQual

                                        Case strStartQual & "..." & strEndQual
                                    End Select
                                Else
                                    'replace mtrs value with field value or text-if object is not photo, logo, or picture (or anything else that can't fit in word spreadsheet cell)
                                    mtrs.value = ie.GetFieldValue(mtrs.value, matchcol, True, False)
                                End If
                            End If
                            mtrs = objWorksheet.FindNext(mtrs)  'increment the found qualifiers collection to the next one
                            If Not mtrs Is Nothing AndAlso visitedAddresses.Contains(CStr(mtrs.Address)) Then
                                mtrs = Nothing
                            End If
                        Loop
                    End If
                End If
            End If
        Next

        ' Reselects, by name, the sheet that was active when the method was entered.
        objDoc.Sheets(strActiveSheet).Select()

        Return True
    End Function

End Class
