' Wraps a shared document component and builds the SQL that lists the documents a user may see.
' Most methods pass their arguments to that component and wrap any failure in a new Exception.
' GetDocumentList renames the first returned table and merges the result into a typed dataset.
' GetDocumentsForUserSQL reads the team settings, then builds a SELECT from tblDocuments. It adds
' joins and visibility rules for contact, property, deal, quote, bid and offer records, picked by
' the requested table. GetDocumentsForUser runs that SQL and returns the resulting table.
Imports ZallaLix
Imports FenriLio.Enums
Imports FenriLio.Functions
Imports ZallaLix.Global.PublicVariables

Public Class SRBLDocuments

    ''' <summary>
    ''' One instance per SRBLDocuments object, built with two fixed string arguments; every public
    ''' method except GetDocumentsForUserSQL goes through it.
    ''' </summary>
    Private objDocument As New ZallaLix.SYSATRADocuments("DrataBex", "TalneVio")

    Public Function SaveDocument(ByVal doc As ZallaLix.clsDocuments, Optional ByRef documentuc As Long = 0, Optional ByVal LinkSameDocToMultipleRecords As Boolean = False) As Boolean
        Try
            Return objDocument.SaveDocument(doc, documentuc, LinkSameDocToMultipleRecords)
        Catch ex As Exception
            ' Callers get a plain Exception with the original message; its inner exception is the
            ' original's InnerException, not the original exception itself. The same pattern
            ' repeats in each wrapper below.
            Throw New Exception(ex.Message, ex.InnerException)
        End Try
    End Function

    Public Function GetDocument(ByVal UniqueCode As Long, ByVal UserIDs As String, ByVal ABookUCs As String) As ZallaLix.clsDocuments
        Try
            ' The three method arguments are forwarded, followed by an empty string and three True
            ' flags that callers cannot change.
            Return objDocument.GetDocument(UniqueCode, UserIDs, ABookUCs, "", True, True, True)
        Catch ex As Exception
            Throw New Exception(ex.Message, ex.InnerException)
        End Try
    End Function

    Public Function SetDocumentAsMain(ByVal UniqueCode As Long) As Boolean
        Try
            Return objDocument.SetDocumentAsMain(UniqueCode)
        Catch ex As Exception
            Throw New Exception(ex.Message, ex.InnerException)
        End Try
    End Function

    Public Function SetDocumentAsNotMain(ByVal UniqueCode As Long) As Boolean
        Try
            Return objDocument.SetDocumentAsNotMain(UniqueCode)
        Catch ex As Exception
            Throw New Exception(ex.Message, ex.InnerException)
        End Try
    End Function

    Public Function DeleteDocument(ByVal UniqueCode As Long) As Boolean
        Try
            Return objDocument.DeleteDocument(UniqueCode)
        Catch ex As Exception
            Throw New Exception(ex.Message, ex.InnerException)
        End Try
    End Function

    ''' <summary>
    ''' The optional flags default to True, so callers that omit them get the widest listing the
    ''' component allows.
    ''' </summary>
    Public Function GetDocumentList(ByVal UserIDs As String, ByVal ABookUCs As String, Optional ByVal documentlistToSelect As String = "", _
    Optional ByVal hasPropertySecurityRight As Boolean = True, _
    Optional ByVal hasContactSecurityRight As Boolean = True, _
    Optional ByVal canApprove As Boolean = True, _
    Optional ByVal PropertyName As String = "", _
    Optional ByVal ContactName As String = "", _
    Optional ByVal DocumentDescription As String = "") As TalneVioDataSet
        Try
            Dim result As DataSet
            result = objDocument.GetDocumentList(UserIDs, ABookUCs, documentlistToSelect, hasPropertySecurityRight, _
            hasContactSecurityRight, canApprove, PropertyName, ContactName, DocumentDescription)
            ' The first table is renamed before the merge so that Merge puts its rows into the
            ' typed dataset's table of that name rather than adding a separate table.
            result.Tables(0).TableName = "usp_GetDocuments"
            GetDocumentList = New TalneVioDataSet
            GetDocumentList.Merge(result)
            Return GetDocumentList
        Catch ex As Exception
            Throw New Exception(ex.Message, ex.InnerException)
        End Try
    End Function

    Public Function getNextDocumentCopyNum(ByVal basicfilename) As Integer
        Try
            Dim result As DataSet
            result = objDocument.getNextDocumentCopyNum(basicfilename)
            ' Reads CopyNum from the first row of the "Document" table; if no row comes back, the
            ' indexing throws and the Catch rewraps the error.
            getNextDocumentCopyNum = result.Tables("Document").Rows(0)("CopyNum")
        Catch ex As Exception
            Throw New Exception(ex.Message, ex.InnerException)
        End Try
    End Function

    Public Function GetSetupDocsByDeal(ByVal dealuc As Long, ByVal propuc As Long) As Long
        Try
            Return objDocument.GetSetupDocsByDeal(dealuc, propuc)
        Catch ex As Exception
            Throw New Exception(ex.Message, ex.InnerException)
        End Try
    End Function

    Public Function SetDocumentAsSetup(ByVal UniqueCode As Long, ByVal DocumentTableUC_FK As Integer, ByVal DocumentRecordUC_FK As Integer) As Boolean
        Try
            Return objDocument.SetDocumentAsSetup(UniqueCode, DocumentTableUC_FK, DocumentRecordUC_FK)
        Catch ex As Exception
            Throw New Exception(ex.Message, ex.InnerException)
        End Try
    End Function

    Public Function SetDocumentAsNotSetup(ByVal UniqueCode As Long) As Boolean
        Try
            Return objDocument.SetDocumentAsNotSetup(UniqueCode)
        Catch ex As Exception
            Throw New Exception(ex.Message, ex.InnerException)
        End Try
    End Function

    Public Function GetDocumentsForUser(ByVal UserIDs As String, ByVal ABookUCs As String, ByVal DocumentTableUC_FK As FenriLio.Enums.eTables, ByVal DocumentType As Long, ByVal HasContactRight As Boolean, ByVal HasPropertyRight As Boolean, ByVal CanApprove As Boolean, Optional ByVal DocumentRecordUC_FK As Long = 0,
                                        Optional ByVal Fields As String = "Doc.DocumentUC AS HiddenUC, Doc.DocumentPath As HiddenDocumentPath,Doc.DocumentIsLinkToComputer As HiddenDocumentIsLinkToComputer, Doc.DocumentLocationChosenByUser As HiddenDocumentLocationChosenByUser," &
                                        "Doc.DocumentDescription AS [Description], dbo.udf_GetDocumentRelation(Doc.DocumentRecordUC_FK, Doc.DocumentTableUC_FK) AS [Related To]",
                                        Optional ByVal OrderBy As String = "Doc.DocumentUC",
                                        Optional ByVal extrajoin As String = "",
                                        Optional ByVal wherefilter As String = "",
                                        Optional ByVal IncludeQuoteOfferBidDocsBelowTransacts As Boolean = False) As DataTable
        ' Builds the query with the SQL builder below and runs it; there is no Try here, so errors
        ' from either call reach the caller unchanged.
        Dim sql = GetDocumentsForUserSQL(UserIDs, ABookUCs, DocumentTableUC_FK, DocumentType, HasContactRight, HasPropertyRight, CanApprove, DocumentRecordUC_FK, Fields, OrderBy, extrajoin, wherefilter, IncludeQuoteOfferBidDocsBelowTransacts)
        Return objDocument.GetDataTable(sql)

    End Function

    Public Function GetDocumentsForUserSQL(ByVal UserIDs As String, ByVal ABookUCs As String, ByVal DocumentTableUC_FK As FenriLio.Enums.eTables, ByVal DocumentType As Long, ByVal HasContactRight As Boolean, ByVal HasPropertyRight As Boolean, ByVal CanApprove As Boolean, Optional ByVal DocumentRecordUC_FK As Long = 0,
                                        Optional ByVal Fields As String = "Doc.DocumentUC AS HiddenUC, Doc.DocumentPath As HiddenDocumentPath,Doc.DocumentIsLinkToComputer As HiddenDocumentIsLinkToComputer, Doc.DocumentLocationChosenByUser As HiddenDocumentLocationChosenByUser," &
                                        "Doc.DocumentDescription AS [Description], dbo.udf_GetDocumentRelation(Doc.DocumentRecordUC_FK, Doc.DocumentTableUC_FK) AS [Related To]",
                                        Optional ByVal OrderBy As String = "Doc.DocumentUC",
                                        Optional ByVal extrajoin As String = "",
                                        Optional ByVal wherefilter As String = "",
                                        Optional ByVal IncludeQuoteOfferBidDocsBelowTransacts As Boolean = False) As String
        Dim useridabookuc As String

        ' Team filtering sets useridabookuc, a comma list of team codes used by every team
        ' subquery below. For example, teams enabled, MyTeams "5,7" and FilterByTeams off give
        ' "0,5,7". Teams disabled give just "0".
        If DataFormat.GetBooleanFromString(Global.ZallaLix.Global.PublicVariables.AdminSettings.TeamSettings.EnableTeams) Then
            useridabookuc = Global.FenriLio.PublicVariables.MyTeams
            If Not DataFormat.GetBooleanFromString(Global.ZallaLix.Global.PublicVariables.AdminSettings.TeamSettings.FilterByTeams) Then
                'add admin team to my teams so admin can see everything
                useridabookuc = "0" & IIf(useridabookuc = "", "", ",") & useridabookuc
            End If
        Else
            ' The subqueries test '<list>'='0' first, so the exact value "0" lets every row
            ' through without checking teams. A list such as "0,5" is not equal to '0', so its
            ' teams are checked.
            useridabookuc = "0"
        End If

        ' These three values go inside quoted SQL literals, so each apostrophe is doubled ("a'b"
        ' becomes "a''b") to keep it from ending the literal. Fields, OrderBy, extrajoin and
        ' wherefilter are inserted as given.
        UserIDs = Replace(UserIDs, "'", "''")
        ABookUCs = Replace(ABookUCs, "'", "''")
        useridabookuc = Replace(useridabookuc, "'", "''")

        ' DISTINCT is needed because the salespeople, user and team joins can yield several rows
        ' for one document.
        Dim sql As String = "SELECT DISTINCT " & Fields & " FROM tblDocuments Doc"
        Dim documentrestricted1, wherenew As String
        ' wherenew starts as Nothing, which VB treats as equal to "", so the first condition is
        ' added without a leading AND.
        wherenew += IIf(wherenew = "", "", " AND ") & "DocumentDeleted = 0"
        If DocumentType <> 0 Then wherenew += IIf(wherenew = "", "", " AND ") & "Doc.DocumentType = " & DocumentType
        Select Case DocumentTableUC_FK
            ' Contact joins are added for eAll and eContactTable. AB matches only documents whose
            ' table code is 1, and its subquery applies the team filter.
            Case eTables.eAll, eTables.eContactTable
                sql &= " LEFT JOIN (SELECT tblAddressBook.* FROM tblAddressBook LEFT JOIN tblABookRelatedTeam ON tblAddressBook.ABookUniqueCode=tblABookRelatedTeam.ABookUniqueCode_FK WHERE '" & useridabookuc & "'='0' OR tblABookRelatedTeam.TeamUC_FK IN(SELECT Token FROM dbo.uft_GLB_Str2Tbl('" & useridabookuc & "', ','))) AB ON Doc.DocumentTableUC_FK=1 AND AB.ABookUniqueCode=Doc.DocumentRecordUC_FK" & _
                    " LEFT JOIN tblABookRelatedUsers ABRU ON AB.ABookUniqueCode=ABRU.ABookUC_FK"
                ' A contact document is visible if any of these holds: the caller is among the
                ' contact's related users, UserIDs is empty, the contact is not private, or
                ' HasContactRight is set. The flag is written as a literal 1 or 0, so that part is
                ' a constant test in the SQL.
                documentrestricted1 += IIf(documentrestricted1 = "", "", " OR ") & "( Doc.DocumentTableUC_FK=1 AND (ABRU.UserID_FK IN (SELECT Token FROM dbo.uft_GLB_Str2Tbl('" & UserIDs & "', ',')) OR  ISNULL('" & UserIDs & "','')='' OR AB.ABookIsPrivate = 0 OR " & IIf(HasContactRight, "1", "0") & "=1))"
        End Select
        Select Case DocumentTableUC_FK
            Case eTables.ePropertyTable, eTables.eAll, eTables.eDealTable, eTables.eBidTable, eTables.eQuoteTable, eTables.eLeaseTable
                Dim tables As String
                ' For a deal-only request, only documents stored on the deal (code 3) pass the
                ' deal rule; otherwise quote, bid and offer documents (10, 11, 12) are included as
                ' well.
                If IncludeQuoteOfferBidDocsBelowTransacts = False And DocumentTableUC_FK = FenriLio.Enums.eTables.eDealTable Then
                    tables = "3"
                Else
                    tables = "3,10,11,12"
                End If

                ' Quote, bid and offer rows are team-filtered and linked to their parent
                ' financing, brokerage or leasing record. From there D finds the deal. For
                ' example, a code-10 document goes DFQ to DF to DealFinancingDealUC_FK.
                sql &= " LEFT JOIN (SELECT tblDealFinancingQuote.* FROM tblDealFinancingQuote LEFT JOIN tblDealFinancing ON tblDealFinancingQuote.DealFinancingQuoteDealFinancingUC_FK=tblDealFinancing.DealFinancingUC LEFT JOIN tblDealRelatedTeam ON tblDealFinancing.DealFinancingDealUC_FK=tblDealRelatedTeam.DealUC_FK WHERE '" & useridabookuc & "'='0' OR tblDealRelatedTeam.TeamUC_FK IN(SELECT Token FROM dbo.uft_GLB_Str2Tbl('" & useridabookuc & "', ','))) DFQ" & _
                    " ON Doc.DocumentTableUC_FK=10 AND DFQ.DealFinancingQuoteUC=Doc.DocumentRecordUC_FK" & _
                    " LEFT JOIN (SELECT tblDealBrokerageBid.* FROM tblDealBrokerageBid LEFT JOIN tblDealBrokerage ON tblDealBrokerageBid.DealBrokerageBidDealBrokerageUC_FK=tblDealBrokerage.DealBrokerageUC LEFT JOIN tblDealRelatedTeam ON tblDealBrokerage.DealBrokerageDealUC_FK=tblDealRelatedTeam.DealUC_FK WHERE '" & useridabookuc & "'='0' OR tblDealRelatedTeam.TeamUC_FK IN(SELECT Token FROM dbo.uft_GLB_Str2Tbl('" & useridabookuc & "', ','))) DBB" & _
                    " ON Doc.DocumentTableUC_FK=11 AND DBB.DealBrokerageBidUC=Doc.DocumentRecordUC_FK" & _
                    " LEFT JOIN (SELECT tblDealLeasingOffer.* FROM tblDealLeasingOffer LEFT JOIN tblDealLeasing ON tblDealLeasingOffer.DealLeasingOfferDealLeasingUC_FK=tblDealLeasing.DealLeasingUC LEFT JOIN tblDealRelatedTeam ON tblDealLeasing.DealLeasingDealUC_FK=tblDealRelatedTeam.DealUC_FK WHERE '" & useridabookuc & "'='0' OR tblDealRelatedTeam.TeamUC_FK IN(SELECT Token FROM dbo.uft_GLB_Str2Tbl('" & useridabookuc & "', ','))) DLO" & _
                    " ON Doc.DocumentTableUC_FK=12 AND DLO.DealLeasingOfferUC=Doc.DocumentRecordUC_FK" & _
                    " LEFT JOIN tblDealFinancing DF ON DF.DealFinancingUC = DFQ.DealFinancingQuoteDealFinancingUC_FK" & _
                    " LEFT JOIN tblDealBrokerage DB ON DB.DealBrokerageUC = DBB.DealBrokerageBidDealBrokerageUC_FK" & _
                    " LEFT JOIN tblDealLeasing DL ON DL.DealLeasingUC = DLO.DealLeasingOfferDealLeasingUC_FK" & _
                    " LEFT JOIN (SELECT tblDeal.* FROM tblDeal LEFT JOIN tblDealRelatedTeam ON tblDeal.DealUC=tblDealRelatedTeam.DealUC_FK WHERE '" & useridabookuc & "'='0' OR tblDealRelatedTeam.TeamUC_FK IN(SELECT Token FROM dbo.uft_GLB_Str2Tbl('" & useridabookuc & "', ','))) D" & _
                    " ON D.DealUC = CASE WHEN Doc.DocumentTableUC_FK=3 THEN Doc.DocumentRecordUC_FK WHEN Doc.DocumentTableUC_FK=10 THEN DF.DealFinancingDealUC_FK WHEN Doc.DocumentTableUC_FK=11 THEN DB.DealBrokerageDealUC_FK WHEN Doc.DocumentTableUC_FK=12 THEN DL.DealLeasingDealUC_FK ELSE NULL End" & _
                    " LEFT OUTER JOIN tblDealRelatedSalespeople DS ON DS.DealRelatedSalespeopleDealUC_FK = D.[DealUC]" & _
                    " LEFT JOIN (SELECT tblProperty.* FROM tblProperty LEFT JOIN tblPropertyRelatedTeam ON tblProperty.PropertyUC=tblPropertyRelatedTeam.PropertyUC_FK WHERE '" & useridabookuc & "'='0' OR tblPropertyRelatedTeam.TeamUC_FK IN(SELECT Token FROM dbo.uft_GLB_Str2Tbl('" & useridabookuc & "', ','))) P" & _
                    " ON P.PropertyUC = CASE WHEN Doc.DocumentTableUC_FK=2 THEN Doc.DocumentRecordUC_FK WHEN Doc.DocumentTableUC_FK IN(3,10,11,12) THEN D.PropertyUC_FK ELSE  NULL End" & _
                    " LEFT JOIN tblPropertyRelatedSalespeople PS ON P.PropertyUC=PS.PropertyRelatedSalespeoplePropertyUC_FK" & _
                    " LEFT JOIN (SELECT tblDeal.* FROM tblDeal LEFT JOIN tblDealRelatedTeam ON tblDeal.DealUC=tblDealRelatedTeam.DealUC_FK WHERE '" & useridabookuc & "'='0' OR tblDealRelatedTeam.TeamUC_FK IN(SELECT Token FROM dbo.uft_GLB_Str2Tbl('" & useridabookuc & "', ','))) PD ON PD.PropertyUC_FK=P.PropertyUC" & _
                    " LEFT OUTER JOIN tblDealRelatedSalespeople PDS ON PDS.DealRelatedSalespeopleDealUC_FK = PD.[DealUC]"

                ' A property document is visible if a salesperson on the property or on a
                ' non-deleted deal of the property is in ABookUCs, if the property is not private,
                ' or if HasPropertyRight is set. A deal-side document needs the same salesperson,
                ' privacy or right test. It also needs CanApprove, ApprovalStatus 3, a private
                ' property, DealType_FK 1 or 3, or a deal salesperson in ABookUCs.
                documentrestricted1 += IIf(documentrestricted1 = "", "", " OR ") & "(Doc.DocumentTableUC_FK=2 AND (ISNULL(PS.PropertyRelatedSalespeopleABookUC_FK, 0) IN(SELECT Token FROM dbo.uft_GLB_Str2Tbl('" & ABookUCs & "', ',')) OR P.PropertyPrivate=0 OR " & IIf(HasPropertyRight, "1", "0") & "=1) OR (Doc.DocumentTableUC_FK=2 AND ISNULL(PD.Deleted, 0)=0 AND ISNULL(PDS.DealRelatedSalespeopleABookUniqueCode_FK, 0) IN(SELECT Token FROM dbo.uft_GLB_Str2Tbl('" & ABookUCs & "', ',')))) OR(Doc.DocumentTableUC_FK IN (" & tables & ") AND (ISNULL(DS.DealRelatedSalespeopleABookUniqueCode_FK, 0) IN(SELECT Token FROM dbo.uft_GLB_Str2Tbl('" & ABookUCs & "', ',')) OR P.PropertyPrivate=0 OR " & IIf(HasPropertyRight, "1", "0") & "=1) AND (" & IIf(CanApprove, "1", "0") & "=1 OR D.ApprovalStatus=3 OR P.PropertyPrivate=1 OR D.DealType_FK=1 OR D.DealType_FK=3 OR (ISNULL(DS.DealRelatedSalespeopleABookUniqueCode_FK,0) IN(SELECT Token FROM dbo.uft_GLB_Str2Tbl('" & ABookUCs & "', ',')))))"
        End Select

        Select Case DocumentTableUC_FK
            Case eTables.eAll
                ' The CASE returns NULL when a document's linked record was dropped by the
                ' team-filtered joins, or when its table code is not listed, and such documents
                ' are excluded. Code 0 returns 0, so unlinked documents stay. Linked records
                ' flagged deleted are excluded too.
                wherenew = FenriLio.Functions.SQLFormat.AddToWhere(wherenew, "NOT Case Doc.DocumentTableUC_FK WHEN 0 THEN 0 WHEN 1 THEN AB.ABookUniqueCode WHEN 2 THEN P.PropertyUC WHEN 3 THEN D.DealUC WHEN 10 THEN DFQ.DealFinancingQuoteUC WHEN 11 THEN DBB.DealBrokerageBidUC WHEN 12 THEN DLO.DealLeasingOfferUC ELSE NULL END IS NULL AND ISNULL(P.PropertyDeleted,0)=0 AND ISNULL(AB.ABookDeleted,0)=0 AND ISNULL(D.Deleted,0)=0 " & _
                "AND ISNULL(DFQ.DealFinancingQuoteDeleted,0)=0 AND ISNULL(DBB.DealBrokerageBidDeleted,0)=0 AND ISNULL(DLO.DealLeasingOfferDeleted,0)=0", FenriLio.Functions.SQLFormat.eConjuctionOperator.AndOP)
                ' Documents with table code 0 are shown only to a user in UserIDs who entered
                ' them, or to everyone when UserIDs is empty.
                documentrestricted1 += IIf(documentrestricted1 = "", "", " OR ") & "(Doc.DocumentTableUC_FK=0 AND (Doc.DocumentWhoEnteredUserLogin_FK IN (SELECT Token FROM dbo.uft_GLB_Str2Tbl('" & UserIDs & "', ',')) OR ISNULL('" & UserIDs & "','')=''))"
            Case eTables.eContactTable
                wherenew = FenriLio.Functions.SQLFormat.AddToWhere(wherenew, "NOT DocumentTableUC_FK=AB.ABookUniqueCode AND ISNULL(AB.ABookDeleted,0)=0", FenriLio.Functions.SQLFormat.eConjuctionOperator.AndOP)
                ' A DocumentRecordUC_FK of 0 means no single record is requested, and the test is
                ' always true.
                wherenew += " AND (" & DocumentRecordUC_FK & "=0 OR " & DocumentRecordUC_FK & "=AB.ABookUniqueCode)"
            Case eTables.ePropertyTable, eTables.eDealTable, eTables.eBidTable, eTables.eQuoteTable, eTables.eLeaseTable
                ' The numeric value of DocumentTableUC_FK is compared with 2, 3, 10, 11 and 12 to
                ' pick which joined key must equal DocumentRecordUC_FK. Any other value gives 0,
                ' so a nonzero record code then matches nothing.
                wherenew = FenriLio.Functions.SQLFormat.AddToWhere(wherenew, "NOT Case Doc.DocumentTableUC_FK WHEN 0 THEN 0 WHEN 2 THEN P.PropertyUC WHEN 3 THEN D.DealUC WHEN 10 THEN DFQ.DealFinancingQuoteUC WHEN 11 THEN DBB.DealBrokerageBidUC WHEN 12 THEN DLO.DealLeasingOfferUC ELSE NULL END IS NULL AND (" & DocumentRecordUC_FK & "=0 OR " & DocumentRecordUC_FK & "=CASE " & DocumentTableUC_FK & " WHEN 2 THEN P.PropertyUC WHEN 3 THEN D.DealUC WHEN 10 THEN DFQ.DealFinancingQuoteUC WHEN 11 THEN DBB.DealBrokerageBidUC WHEN 12 THEN DLO.DealLeasingOfferUC ELSE 0 END) AND ISNULL(P.PropertyDeleted,0)=0 AND ISNULL(D.Deleted,0)=0 " & _
                "AND ISNULL(DFQ.DealFinancingQuoteDeleted,0)=0 AND ISNULL(DBB.DealBrokerageBidDeleted,0)=0 AND ISNULL(DLO.DealLeasingOfferDeleted,0)=0", FenriLio.Functions.SQLFormat.eConjuctionOperator.AndOP)
        End Select

        ' The visibility rules built above are joined with OR into one group, and that group is
        ' ANDed with the other conditions.
        wherenew = "WHERE " & wherenew & " AND (" & documentrestricted1 & ")"
        If extrajoin <> "" Then sql &= " " & extrajoin
        ' wherenew already starts with "WHERE" here, so the caller's filter is always appended
        ' with AND and kept in its own parentheses.
        If wherefilter <> "" Then wherenew = wherenew & IIf(wherenew = "", "WHERE", " AND") & " (" & wherefilter & ")"

        ' The extra join was appended to sql before this point, so it comes before the WHERE
        ' clause; ORDER BY is added last and only when OrderBy is not empty.
        Dim withquery = sql & " " & wherenew
        If OrderBy <> "" Then withquery &= " ORDER BY " & OrderBy

        Return withquery
    End Function


End Class
