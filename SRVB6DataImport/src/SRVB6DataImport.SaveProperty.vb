' Saves one imported property through the business-logic layer, then turns free-text comments into
' separate note records and marks chosen financing quotes and brokerage bids. The property's
' comments are lifted off before the property save and written afterwards as a note keyed to the
' property. Each financing quote and each brokerage bid is then visited in turn. A quote or bid
' flagged as selected is passed to its selector. Any non-empty comments on it become a note keyed
' to that quote or bid, with its author and entry time.
Option Strict Off
Option Explicit On

Imports SRBusinessLogic
Imports ZallaLix

Partial Public Class SRVB6DataImport
#Region "SaveObjects"


    ''' <summary>
    ''' Clears theprop.PropertyComments and never restores it, so the caller sees that field empty
    ''' after this returns.
    ''' </summary>
    Private Sub SaveTheProperty(ByVal objProp As SRBusinessLogic.SRBLProperty, ByVal theprop As ZallaLix.clsProperty)
        Dim intPoint As Integer
        Dim intQuoteCount As Integer
        Dim tmpNotes As clsNotes
        ' One selector of each kind is built per call and reused for every selected quote or bid
        ' in the loops below.
        Dim tmpSelectDealFinancingQuote As New ZallaLix.SYSATRADealFinancingQuote("Example Company", "ExampleCompany")
        Dim tmpSelectDealBrokerageBid As New ZallaLix.SYSATRADealBrokerageBid("Example Company", "ExampleCompany")
        Dim tmpNotesString As String
        Dim tmpStr As SRBusinessLogic.SRBLNotes

        If theprop.PropertyComments <> "" Then
            tmpNotesString = theprop.PropertyComments
            theprop.PropertyComments = ""
        End If

        ' The property is saved with empty comments, and those comments are stored afterwards as a
        ' note; PropertyUC is read for that note only after this save returns.
        objProp.SaveProperty(theprop, False)
        ' tmpNotesString is assigned only when comments existed; otherwise it stays Nothing, which
        ' VB string comparison treats as equal to "", so no note is made.
        If tmpNotesString <> "" Then

            'Deal with Property Notes
            tmpNotes = New clsNotes
            tmpNotes.NoteTableUC_FK = "2" 'this is always property            
            ' A note is tied to its owner by this record key together with the table code above.
            tmpNotes.NoteRecordUC_FK = theprop.PropertyUC
            tmpNotes.NoteWhoEnteredUserLogin_FK = theprop.PropertyWhoEnteredUserLogin_FK
            tmpNotes.NoteDateTimeEntered = theprop.PropertyDateTimeEntered
            tmpNotes.Note = tmpNotesString

            tmpStr = New SRBusinessLogic.SRBLNotes
            tmpStr.SaveNote(tmpNotes, tmpNotes.NoteWhoEnteredUserLogin_FK)
            tmpNotes.NoteDateTimeEntered = theprop.PropertyDateTimeEntered
            tmpStr.SaveNote(tmpNotes, tmpNotes.NoteWhoEnteredUserLogin_FK)
        End If

        If theprop.DealFinancingCollection.Count > 0 Then
            ' Visits every quote of every financing entry; for example, two entries holding three
            ' and one quotes give four passes, each of which may select a quote and save a note.
            For intPoint = 0 To theprop.DealFinancingCollection.Count - 1
                For intQuoteCount = 0 To theprop.DealFinancingCollection(intPoint).DealFinancingQuoteCollection.Count - 1
                    'Set the Selected Quote if this one is selected
                    If CBool(theprop.DealFinancingCollection(intPoint).DealFinancingQuoteCollection(intQuoteCount).DealFinancingQuoteSelected) Then
                        ' The quote key goes through CLng, so a non-numeric key throws here before
                        ' any note for this quote is written.
                        tmpSelectDealFinancingQuote.SelectDealFinancingQuote(CLng(theprop.DealFinancingCollection(intPoint).DealFinancingQuoteCollection(intQuoteCount).DealFinancingQuoteUC))
                    End If

                    'Deal with Quote Notes
                    If theprop.DealFinancingCollection(intPoint).DealFinancingQuoteCollection(intQuoteCount).DealFinancingQuoteComments <> "" Then
                        ' A new clsNotes is made for each quote so that values from an earlier
                        ' note never carry over.
                        tmpNotes = New clsNotes
                        tmpNotes.NoteTableUC_FK = "10" 'this is always quote table            
                        tmpNotes.NoteRecordUC_FK = theprop.DealFinancingCollection(intPoint).DealFinancingQuoteCollection(intQuoteCount).DealFinancingQuoteUC
                        tmpNotes.NoteWhoEnteredUserLogin_FK = theprop.DealFinancingCollection(intPoint).DealFinancingQuoteCollection(intQuoteCount).DealFinancingQuoteWhoEnteredUserLogin_FK
                        tmpNotes.NoteDateTimeEntered = theprop.DealFinancingCollection(intPoint).DealFinancingQuoteCollection(intQuoteCount).DealFinancingQuoteDateTimeEntered
                        tmpNotes.Note = theprop.DealFinancingCollection(intPoint).DealFinancingQuoteCollection(intQuoteCount).DealFinancingQuoteComments

                        tmpStr = New SRBusinessLogic.SRBLNotes
                        tmpStr.SaveNote(tmpNotes, tmpNotes.NoteWhoEnteredUserLogin_FK)
                        tmpNotes.NoteDateTimeEntered = theprop.DealFinancingCollection(intPoint).DealFinancingQuoteCollection(intQuoteCount).DealFinancingQuoteDateTimeEntered
                        tmpStr.SaveNote(tmpNotes, tmpNotes.NoteWhoEnteredUserLogin_FK)
                    End If
                Next
            Next
        End If

        ' Brokerage bids follow the same steps as financing quotes, using each bid's select flag,
        ' key, author, entry time and comments.
        If theprop.DealBrokerageCollection.Count > 0 Then
            For intPoint = 0 To theprop.DealBrokerageCollection.Count - 1
                For intQuoteCount = 0 To theprop.DealBrokerageCollection(intPoint).DealBrokerageBidCollection.Count - 1
                    'Set the Selected Bid if this one is selected
                    If CBool(theprop.DealBrokerageCollection(intPoint).DealBrokerageBidCollection(intQuoteCount).DealBrokerageBidSelect) Then
                        tmpSelectDealBrokerageBid.SelectDealBrokerageBid(CLng(theprop.DealBrokerageCollection(intPoint).DealBrokerageBidCollection(intQuoteCount).DealBrokerageBidUC))
                    End If

                    'Deal with Quote Notes
                    If theprop.DealBrokerageCollection(intPoint).DealBrokerageBidCollection(intQuoteCount).DealBrokerageBidComments <> "" Then
                        tmpNotes = New clsNotes
                        tmpNotes.NoteTableUC_FK = "11" 'this is always Brokerage Bid table            
                        tmpNotes.NoteRecordUC_FK = theprop.DealBrokerageCollection(intPoint).DealBrokerageBidCollection(intQuoteCount).DealBrokerageBidUC
                        tmpNotes.NoteWhoEnteredUserLogin_FK = theprop.DealBrokerageCollection(intPoint).DealBrokerageBidCollection(intQuoteCount).DealBrokerageBidWhoEnteredUserLogin_FK
                        tmpNotes.NoteDateTimeEntered = theprop.DealBrokerageCollection(intPoint).DealBrokerageBidCollection(intQuoteCount).DealBrokerageBidDateTimeEntered
                        tmpNotes.Note = theprop.DealBrokerageCollection(intPoint).DealBrokerageBidCollection(intQuoteCount).DealBrokerageBidComments

                        tmpStr = New SRBusinessLogic.SRBLNotes
                        tmpStr.SaveNote(tmpNotes, tmpNotes.NoteWhoEnteredUserLogin_FK)
                        tmpNotes.NoteDateTimeEntered = theprop.DealBrokerageCollection(intPoint).DealBrokerageBidCollection(intQuoteCount).DealBrokerageBidDateTimeEntered
                        tmpStr.SaveNote(tmpNotes, tmpNotes.NoteWhoEnteredUserLogin_FK)
                    End If
                Next
            Next
        End If
    End Sub


#End Region
End Class
