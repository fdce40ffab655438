' Gathers the business records and template qualifiers that a document-from-template run fills in,
' all collected into one clsQualifierMatchCollection. AddBaseObjectToMatchCollection loads a
' record and walks up its foreign keys, for example from an offer, bid or quote to its deal
' subtype, then to the deal and then to the property, adding one match per level. The Word and
' Excel scanners search the late-bound document for "<</.../>>" markers and hand each one to
' FillMatchCollection. Each marker is then overwritten with "SRCHECKED" so that the next Find
' moves on to a new marker. ChooseUC and GetTheContactOrBlankObject turn a query result into a
' record code and then into a contact, or into a blank one when there is no code.
Imports SRBusinessLogic.SRBLImportExportBase
Imports ZallaLix
Imports FenriLio.Enums
Partial Public Class SRBLDocumentFromTemplateCreation
    ''' <summary>
    ''' No-argument notification raised when a run completes.
    ''' </summary>
    Public Delegate Sub FinishedProcessingEventHandler()
    ''' <summary>
    ''' Progress notification that carries the record code, the position reached, the total and a
    ''' caption for display.
    ''' </summary>
    Public Delegate Sub ProcessingRecordEventHandler(ByVal uc As Long, ByVal Count As Integer, ByVal TotalCount As Integer, ByVal StatusCaption As String)
    ''' <summary>
    ''' Named values for the late-bound Office calls, needed because objOffice and objDoc are typed
    ''' as Object. Some names share a value (wdMove and wdFormatDocument are both 0,
    ''' msoEmbeddedOLEObject and wdPageBreak are both 7), which a VB enum allows.
    ''' </summary>
    Private Enum eOfficeEnums As Integer
        'word
        wdMove = 0
        wdFindContinue = 1
        wdStory = 6
        wdFormatDocument = 0


        'excel
        xlWorkbookNormal = -4143

        'office
        wdInlineShapeEmbeddedOLEObject = 1
        wdInlineShapeLinkedOLEObject = 2
        msoEmbeddedOLEObject = 7
        msoLinkedOLEObject = 10
        wdPageBreak = 7
        wdWrapTopBottom = 4

    End Enum
    Private Function GetTheContactOrBlankObject(ByVal uc As String) As clsAddressBook
        ' Val gives 0 for "", "0" and any text that does not start with a number, so all of these
        ' produce an empty individual instead of a lookup. Callers therefore always get an object
        ' back.
        If Val(uc) = 0 Then
            Return New clsAddressBookIndividual
        Else
            Dim contactbl As New SRBLAddressBook
            Return contactbl.GetContactInfo(CInt(uc))
        End If
    End Function
    ''' <summary>
    ''' The query must return a column named Hidden_UC. Because the function returns a String, the
    ''' zero-row case comes back as "0", which GetTheContactOrBlankObject turns into a blank
    ''' contact.
    ''' </summary>
    Private Function ChooseUC(ByVal sql As String, ByVal title As String) As String
        'gets the uniquecode of client at sql in table
        'If only one row then it returns that row
        'but if more than one then it opens up a form letting the user choose
        Dim dt As DataTable
        dt = GetDataTable(sql)
        Select Case dt.Rows.Count
            Case 0
                Return 0
            Case 1
                Return dt.Rows(0).Item("Hidden_UC")
            Case Else
                ' With two or more rows, the user picks one in PickItemForm, and its Hidden_UC
                ' value is returned.
                Return PickItemForm.OpenForm(dt, title, "Hidden_UC")
        End Select
    End Function
    ''' <summary>
    ''' Every level added from a child record except the last gets its table's prefix in front of
    ''' trailer, and the property at the top gets the bare trailer. Example with eBidTable and
    ''' trailer "2": four matches are added, "brokerage deal - bid2", "brokerage deal2", "deal2" and
    ''' a property with qualifier "2". Contact and property records, and deals of any other type,
    ''' add only one match with the trailer.
    ''' </summary>
    Private Sub AddBaseObjectToMatchCollection(ByVal matchcol As SRBLImportExportBase.clsQualifierMatchCollection, ByVal tableuc As eTables, ByVal recorduc As Long, Optional ByVal trailer As String = "")
        'this checks if the object is there and if not creates it and adds it to matchcollection
        'it does not fill it
        'also adds to match collection any base items - if is a dealfinancing then it will add the client, property, deal, and financing
        Dim match As New clsQualifierMatch
        Dim uc As Long
        match.qualifier = trailer
        match.table = tableuc
        ' Every case leaves its last (or only) match in match, and the single Add after End Select
        ' stores it. Cases that return early add nothing there.
        Select Case tableuc
            Case eTables.eContactTable
                Dim bl As New SRBLAddressBook
                match.obj = bl.GetContactInfo(CInt(recorduc))
            Case eTables.ePropertyTable
                Dim bl As New SRBLProperty
                match.obj = bl.GetProperty(CLng(recorduc))
            Case eTables.eDealTable
                Dim bl As New SRBLDeal
                match.obj = bl.GetDeal(CLng(recorduc))
                'recursive - add all the ancestors
                uc = CLng(DirectCast(match.obj, clsDeal).DealUC)
                Dim type As String = DirectCast(match.obj, clsDeal).DealType_FK
                If type = CStr(eDealTypes.eFinancingDeal) Then
                    ' The subtype row is found through its foreign key to the deal's code.
                    uc = GetDataFromSql("SELECT DealFinancingUC FROM tblDealFinancing WHERE DealFinancingDealUC_FK=" & CStr(uc))
                    AddBaseObjectToMatchCollection(matchcol, eTables.eDealFinancingTable, uc)
                    ' Returning here stops the plain deal match from being added a second time by
                    ' the Add after End Select.
                    Return
                ElseIf type = CStr(eDealTypes.eBrokerageDeal) Then
                    uc = GetDataFromSql("SELECT DealBrokerageUC FROM tblDealBrokerage WHERE DealBrokerageDealUC_FK=" & CStr(uc))
                    AddBaseObjectToMatchCollection(matchcol, eTables.eDealBrokerageTable, uc)
                    Return
                ElseIf type = CStr(eDealTypes.eLeasingDeal) Then
                    uc = GetDataFromSql("SELECT DealLeasingUC FROM tblDealLeasing WHERE DealLeasingDealUC_FK=" & CStr(uc))
                    AddBaseObjectToMatchCollection(matchcol, eTables.eDealLeasingTable, uc)
                    Return
                End If
            Case eTables.eDealFinancingTable
                Dim bl As New SRBLDealFinancing
                match.obj = bl.GetDealFinancing(CLng(recorduc))
                ' The qualifier replaces the one set from trailer at the top, giving this level
                ' its prefix.
                match.qualifier = "financing deal" & trailer
                matchcol.Add(match)
                'recursive
                uc = CLng(DirectCast(match.obj, ZallaLix.clsDealFinancing).DealFinancingDealUC_FK)
                ' A fresh match is needed because the previous one is already in the collection.
                ' Reusing it would change the entry that was added.
                match = New clsQualifierMatch
                match.table = FenriLio.Enums.eTables.eDealTable
                match.obj = New SRBLDeal().GetDeal(uc)
                match.qualifier = "deal" & trailer
                matchcol.Add(match)
                'recursive
                uc = CLng(DirectCast(match.obj, ZallaLix.clsDeal).PropertyUC_FK)
                match = New clsQualifierMatch
                match.obj = New SRBLProperty().GetProperty(uc)
                match.table = FenriLio.Enums.eTables.ePropertyTable
                ' The property match is not added here; the shared Add after End Select stores it.
                match.qualifier = trailer
            Case eTables.eDealBrokerageTable
                Dim bl As New SRBLDealBrokerage()
                match.obj = bl.GetDealBrokerage(CLng(recorduc))
                match.qualifier = "brokerage deal" & trailer
                matchcol.Add(match)
                'recursive
                uc = CLng(DirectCast(match.obj, ZallaLix.clsDealBrokerage).DealBrokerageDealUC_FK)
                match = New clsQualifierMatch
                match.table = FenriLio.Enums.eTables.eDealTable
                match.obj = New SRBLDeal().GetDeal(uc)
                match.qualifier = "deal" & trailer
                matchcol.Add(match)
                'recursive
                uc = CLng(DirectCast(match.obj, ZallaLix.clsDeal).PropertyUC_FK)
                match = New clsQualifierMatch
                match.obj = New SRBLProperty().GetProperty(uc)
                match.table = FenriLio.Enums.eTables.ePropertyTable
                match.qualifier = trailer
            Case eTables.eDealLeasingTable
                Dim bl As New SRBLDealLeasing()
                match.obj = bl.GetDealLeasing(CLng(recorduc))
                match.qualifier = "leasing deal" & trailer
                matchcol.Add(match)
                'recursive
                uc = CLng(DirectCast(match.obj, ZallaLix.clsDealLeasing).DealLeasingDealUC_FK)
                match = New clsQualifierMatch
                match.table = FenriLio.Enums.eTables.eDealTable
                match.obj = New SRBLDeal().GetDeal(uc)
                match.qualifier = "deal" & trailer
                matchcol.Add(match)
                'recursive
                uc = CLng(DirectCast(match.obj, ZallaLix.clsDeal).PropertyUC_FK)
                match = New clsQualifierMatch
                match.obj = New SRBLProperty().GetProperty(uc)
                match.table = FenriLio.Enums.eTables.ePropertyTable
                match.qualifier = trailer
            Case eTables.eQuoteTable
                Dim bl As New SRBLDealFinancingQuote()
                match.obj = bl.GetDealFinancingQuote(CLng(recorduc))
                match.qualifier = "financing deal - quote" & trailer
                matchcol.Add(match)
                ' A quote climbs one level more than the subtype cases: quote, financing deal,
                ' deal, then property.
                uc = CLng(DirectCast(match.obj, ZallaLix.clsDealFinancingQuote).DealFinancingQuoteDealFinancingUC_FK)
                match = New clsQualifierMatch
                match.obj = New SRBLDealFinancing().GetDealFinancing(uc)
                match.table = FenriLio.Enums.eTables.eDealFinancingTable
                match.qualifier = "financing deal" & trailer
                matchcol.Add(match)
                uc = CLng(DirectCast(match.obj, ZallaLix.clsDealFinancing).DealFinancingDealUC_FK)
                match = New clsQualifierMatch
                match.table = FenriLio.Enums.eTables.eDealTable
                match.obj = New SRBLDeal().GetDeal(uc)
                match.qualifier = "deal" & trailer
                matchcol.Add(match)
                uc = CLng(DirectCast(match.obj, ZallaLix.clsDeal).PropertyUC_FK)
                match = New clsQualifierMatch
                match.obj = New SRBLProperty().GetProperty(uc)
                match.table = FenriLio.Enums.eTables.ePropertyTable
                match.qualifier = trailer
            Case eTables.eBidTable
                Dim bl As New SRBLDealBrokerageBid()
                match.obj = bl.GetDealBrokerageBid(CLng(recorduc))
                match.qualifier = "brokerage deal - bid" & trailer
                matchcol.Add(match)
                ' A bid follows the same four-level chain through its brokerage deal.
                uc = CLng(DirectCast(match.obj, ZallaLix.clsDealBrokerageBid).DealBrokerageBidDealBrokerageUC_FK)
                match = New clsQualifierMatch
                match.obj = New SRBLDealBrokerage().GetDealBrokerage(uc)
                match.table = FenriLio.Enums.eTables.eDealBrokerageTable
                match.qualifier = "brokerage deal" & trailer
                matchcol.Add(match)
                uc = CLng(DirectCast(match.obj, ZallaLix.clsDealBrokerage).DealBrokerageDealUC_FK)
                match = New clsQualifierMatch
                match.table = FenriLio.Enums.eTables.eDealTable
                match.obj = New SRBLDeal().GetDeal(uc)
                match.qualifier = "deal" & trailer
                matchcol.Add(match)
                uc = CLng(DirectCast(match.obj, ZallaLix.clsDeal).PropertyUC_FK)
                match = New clsQualifierMatch
                match.obj = New SRBLProperty().GetProperty(uc)
                match.table = FenriLio.Enums.eTables.ePropertyTable
                match.qualifier = trailer
            Case eTables.eLeaseTable
                Dim bl As New SRBLDealLeasingOffer()
                match.obj = bl.GetDealLeasingOffer(CLng(recorduc))
                match.qualifier = "leasing deal - offer" & trailer
                matchcol.Add(match)
                ' An offer follows the same four-level chain through its leasing deal.
                uc = CLng(DirectCast(match.obj, ZallaLix.clsDealLeasingOffer).DealLeasingOfferDealLeasingUC_FK)
                match = New clsQualifierMatch
                match.obj = New SRBLDealLeasing().GetDealLeasing(uc)
                match.table = FenriLio.Enums.eTables.eDealLeasingTable
                match.qualifier = "leasing deal" & trailer
                matchcol.Add(match)
                uc = CLng(DirectCast(match.obj, ZallaLix.clsDealLeasing).DealLeasingDealUC_FK)
                match = New clsQualifierMatch
                match.table = FenriLio.Enums.eTables.eDealTable
                match.obj = New SRBLDeal().GetDeal(uc)
                match.qualifier = "deal" & trailer
                matchcol.Add(match)
                uc = CLng(DirectCast(match.obj, ZallaLix.clsDeal).PropertyUC_FK)
                match = New clsQualifierMatch
                match.obj = New SRBLProperty().GetProperty(uc)
                match.table = FenriLio.Enums.eTables.ePropertyTable
                match.qualifier = trailer
        End Select
        matchcol.Add(match)

        GC.Collect()

    End Sub
    Private Function AddtoMatchCollectionFromWord(ByVal objOffice As Object, ByVal objDoc As Object, ByVal matchcol As SRBLImportExportBase.clsQualifierMatchCollection, ByVal tableuc As Long, ByVal recorduc As Long) As Boolean
        ' success is overwritten on each call, so the value returned reflects only the most recent
        ' result, either from the embedded-Excel pass or from the last marker found.
        Dim success As Boolean = True
        'next finds and adds all the qualifiers in the actual document - loops through all the headers, footers or other rich text documents
        Dim wordParent, found
        objOffice.Selection.HomeKey(unit:=eOfficeEnums.wdStory, Extend:=eOfficeEnums.wdMove)    'makes sure starting at the start of the document
        ' In Word wildcard syntax, the backslashes make "<" and ">" literal instead of
        ' word-boundary symbols. The pattern therefore matches "<</", any text and then "/>>".
        Dim qualifier As String = "\<\</*/\>\>"
        ' Embedded Excel objects are handled before the Word story text is searched.
        success = AddToMatchCollectionEmbeddedExcelsInWord(objOffice, objDoc, matchcol, tableuc, recorduc)
        ' Iterates over the document's stories, such as the main text, headers and footers,
        ' searching each one separately.
        For Each wordParent In objDoc.StoryRanges                          'checks all ranges - body, header, footer
            found = wordParent.Find
            found.ClearFormatting()
            found.Forward = True
            ' wdFindContinue lets the search wrap past the end of the story, so markers before the
            ' current position are still found.
            found.Wrap = eOfficeEnums.wdFindContinue
            found.MatchWildcards = True                            'to match "[ ]..."
            found.text = qualifier
            ' When Execute succeeds on a Range's Find, Word redefines that range to the matched
            ' text. From here on, wordParent.text is the marker itself, not the whole story.
            found.Execute()                                     'do the find
            'these have to be done one at a time as fields are added which change the locations of these in the document
            While found.found = True
                success = FillMatchCollection(matchcol, wordParent.text, 0)
                ' Replacing the marker with text that no longer matches the pattern is what lets
                ' the While loop end. Without this step, the same marker would be found again and
                ' again.
                wordParent.text = "SRCHECKED"                   'this marks this area as checked so don't check it again
                found.Execute()
            End While
            found = Nothing
        Next
        objOffice.Selection.HomeKey(unit:=eOfficeEnums.wdStory, Extend:=eOfficeEnums.wdMove)    'makes sure ending at the start of the document
        Return success
    End Function
    Private Function AddtoMatchCollectionFromExcel(ByVal objOffice As Object, ByVal objDoc As Object, ByVal matchcol As SRBLImportExportBase.clsQualifierMatchCollection, ByVal tableuc As Long, ByVal recorduc As Long) As Boolean
        ' Errors do not stop the scan. Instead, Err is checked after selecting the sheet and after
        ' reading UsedRange, and that sheet is skipped when one of those steps fails.
        On Error Resume Next
        Dim success As Boolean = True
        Dim sa() As String

        Dim i, j As Integer                                                 'counters
        Dim f, ff, ws As Object
        Dim firstqualifier As String = "<</"
        Dim s As String
        ' The active sheet's name is saved because selecting each sheet in turn changes which
        ' sheet is active.
        Dim activesheetname As String = objDoc.ActiveSheet.name
        ' The Sheets collection is 1-based, so the loop runs from 1 to count.
        For i = 1 To objDoc.Sheets.count
            objDoc.Sheets(i).Select()
            ' Sheets that cannot be selected, reported by this exact error description, are
            ' skipped.
            If Err.Description = "Select method of Worksheet class failed" Then Err.Clear() : Continue For
            ws = objDoc.ActiveSheet.UsedRange
            If Err.Number = 438 Then Err.Clear() : Continue For        'empty spreadsheet
            ' Searches only the used range for the opening marker text "<</".
            f = ws.Find(firstqualifier)                                     'first time
            If f Is Nothing Then Continue For
            Do While Not f Is Nothing
                s = LCase(f.text)                                           'in the lower case
                ' Each marker is wrapped in "@@@" so that Split separates markers from the text
                ' around them. Example: "Dear <</name/>>," becomes "Dear @@@<</name/>>@@@," and
                ' splits into "Dear ", "<</name/>>" and ",".
                s = Replace(f.text, "<</", "@@@<</", 1, -1)
                s = Replace(s, "/>>", "/>>@@@")
                sa = Split(s, "@@@")
                'must add these checks in else they mess up  other parts of the strings
                'such as embedded dropdowns
                If Not s Like "@@@*@@@" Or UBound(sa) > 2 Then
                    'this is to replace things like "@@@abcde@@@xjymmm<</1/>>kjiiiuu@@@" where this string "@@@*@@@" does not
                    'appear to work on /some strings/
                    For j = 0 To UBound(sa)
                        ' Only pieces that are complete markers are passed on; surrounding text is
                        ' ignored.
                        If sa(j) Like "<</*/>>" Then
                            success = FillMatchCollection(matchcol, sa(j), 0)
                        End If
                    Next
                    ' The whole cell, including any text around its markers, is replaced with
                    ' SRCHECKED.
                    f.value = "SRCHECKED"
                Else
                    ' A cell holding exactly one marker becomes "@@@<</x/>>@@@", which splits into
                    ' three pieces, so its whole value is passed as one marker.
                    success = FillMatchCollection(matchcol, f.value, 0)
                    f.value = "SRCHECKED"                                   'replace with SRCHECKED
                End If
                ff = f
                ' FindNext keeps searching from the last hit and wraps around the used range.
                f = ws.FindNext(f)
                If f Is Nothing Then Exit Do
                'this is because endless loop if there is just one item
                If f.value = ff.value Then Exit Do
            Loop
        Next
        ' Reselects the sheet that was active before the scan began.
        objDoc.Sheets(activesheetname).Select()                               'return
        Return success
    End Function

End Class
