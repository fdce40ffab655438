Namespace Functions
    Public Class Contact
        ''' <summary>
        ''' Entries are wrapped in dots, and each word is looked up as "." &amp; word &amp; ".", so
        ''' only whole words match: "Mr" matches ".MR." but "M" does not.
        ''' </summary>
        Private Const csPREFIX_LIST = ".MR.MRS.MISS.MS.M/S.MME.MMLLE.DR.SIR.PROF.LORD.MAJOR.COLONEL.LADY."
        ''' <summary>
        ''' Same dot-delimited whole-word lookup as the prefix list; no entry appears in both lists.
        ''' </summary>
        Private Const csSUFFIX_LIST = ".I.II.III.IV.SR.SNR.JR.JNR.OBE."

        'parses a fullname string into a clsFullName object
        Public Shared Function ParseName(ByVal fullname As String) As clsFullName
            Dim allcommas() As String
            Dim i As Integer
            Dim result As clsFullName

            result = New clsFullName

            'trim any extra whitespace from the front and end of string
            fullname = Trim$(fullname)

            'don't process empty strings
            If fullname <> "" Then

                'add a space after any decimal and comma
                fullname = Replace(fullname, ".", ". ")
                ' The added spaces split "Smith,John" and "J.R." into separate words; any doubled
                ' spaces this makes are collapsed on the next step.
                fullname = Replace(fullname, ",", ", ")

                'turn any white space over 1 into a single whitespace
                fullname = Contact.AdjustWhiteSpace(fullname)

                'reorder fullname to deal with commas in strings
                Do While InStr(fullname, ",")
                    ' Split drops every comma at once, so the outer loop runs a single time. The
                    ' pieces are then joined in reverse order: "Smith, John" gives " John Smith".
                    allcommas = Split(fullname, ",")
                    i = UBound(allcommas) + 1
                    fullname = ""
                    Do While i >= 1
                        'add string, separated by a space
                        fullname = fullname & IIf(fullname = "", "", " ") & allcommas(i - 1)
                        i = i - 1
                    Loop
                Loop

                'first deal with the prefixes and suffixes before checking name components
                fullname = Trim$(fullname)
                ' Leftover doubled spaces give empty words here. They never match either list,
                ' because neither list contains "..".
                allcommas = Split(fullname, " ")
                If UBound(allcommas) >= 0 Then
                    For i = 0 To UBound(allcommas)
                        'look for prefixes in string
                        If InStr(csPREFIX_LIST, "." & UCase$(Replace(allcommas(i), ".", "")) & ".") Then
                            result.Salutation = result.Salutation & IIf(result.Salutation = "", "", " ") & allcommas(i)
                            ' The word is blanked rather than removed, so the loop indexes stay
                            ' valid. The blanks are squeezed out after the Join.
                            allcommas(i) = ""
                        ElseIf InStr(csSUFFIX_LIST, "." & UCase$(Replace(allcommas(i), ".", "")) & ".") Then
                            result.Suffix = result.Suffix & IIf(result.Suffix = "", "", " ") & allcommas(i)
                            allcommas(i) = ""
                        End If
                    Next i
                End If
                fullname = Join(allcommas)

                'adjust white space again in case prefixes and suffixes were removed
                fullname = Contact.AdjustWhiteSpace(fullname)

                'now look for components in the fullname string
                allcommas = Split(fullname, " ")

                ' A single remaining word is taken as the last name, and two words as first and
                ' last.
                Select Case UBound(allcommas)
                    Case 0
                        result.LastName = allcommas(0)
                        'done processing this string
                        Return result
                    Case 1
                        result.FirstName = allcommas(0)
                        result.LastName = allcommas(1)
                        'done processing this string
                        Return result
                End Select

                'if we got this far there's more than one word
                result.FirstName = allcommas(0)
                result.LastName = allcommas(UBound(allcommas))

                For i = 1 To UBound(allcommas) - 1
                    result.MiddleName = result.MiddleName & IIf(result.MiddleName = "", "", " ") & allcommas(i)
                Next i

            End If

            Return result
        End Function

        ''' <summary>
        ''' Returns a one-column "Name" table of display choices in this order: last-comma-first,
        ''' first-middle-last, company, then three combined forms. Salutation is never used, and the
        ''' suffix appears only in first-middle-last.
        ''' </summary>
        Public Shared Function GetContactIndividualFileAsChoices(ByVal fn As clsFullName, Optional ByVal companyname As String = "") As System.Data.DataTable
            Dim lastcommafirst As String
            Dim firstmiddlelast As String
            Dim combonamedisplay As String
            Dim fulldatatable As System.Data.DataTable

            ' Unset fields are Nothing, which VB string comparison treats as "". The
            ' last-comma-first form therefore needs a last name plus a first or middle name.
            If fn.LastName <> "" And (fn.FirstName <> "" Or fn.MiddleName <> "") Then
                'deal with lastname first version
                lastcommafirst = Contact.AdjustWhiteSpace(fn.LastName & ", " & fn.FirstName & " " & fn.MiddleName)
            End If

            'no trailing space if no suffix
            firstmiddlelast = Contact.AdjustWhiteSpace(fn.FirstName & " " & fn.MiddleName & " " & fn.LastName & " " & fn.Suffix)

            companyname = Contact.AdjustWhiteSpace(companyname)

            'if no last name, display first, middle, last
            If lastcommafirst <> "" Then
                ' When there is no last-comma-first form, the combined entries fall back to
                ' first-middle-last. In that case the first two combined rows hold the same text.
                combonamedisplay = lastcommafirst
            ElseIf firstmiddlelast <> "" Then
                combonamedisplay = firstmiddlelast
            End If

            fulldatatable = New System.Data.DataTable()
            fulldatatable.Columns.Add("Name")

            If lastcommafirst <> "" Then
                AddNewDataTableItem(fulldatatable, "Name", lastcommafirst)
            End If

            If firstmiddlelast <> "" Then
                AddNewDataTableItem(fulldatatable, "Name", firstmiddlelast)
            End If

            If companyname <> "" Then
                AddNewDataTableItem(fulldatatable, "Name", companyname)
            End If

            If combonamedisplay <> "" And companyname <> "" Then
                ' For John Q Smith at Acme this adds "Smith, John Q (Acme)", "John Q Smith (Acme)"
                ' and "Acme (Smith, John Q)".
                AddNewDataTableItem(fulldatatable, "Name", combonamedisplay & " (" & companyname & ")")
                AddNewDataTableItem(fulldatatable, "Name", firstmiddlelast & " (" & companyname & ")")
                AddNewDataTableItem(fulldatatable, "Name", companyname & " (" & combonamedisplay & ")")
            End If

            Return fulldatatable

        End Function

        ''' <summary>
        ''' Without a company name the table comes back empty, so the code is never listed on its
        ''' own. Only the ends are trimmed here; inner spaces are not collapsed.
        ''' </summary>
        Public Shared Function GetContactCompanyEntityFileAsChoices(ByVal companyname As String, ByVal companycode As String) As System.Data.DataTable
            Dim fulldatatable As System.Data.DataTable

            companyname = Trim$(companyname)
            companycode = Trim$(companycode)

            fulldatatable = New System.Data.DataTable()
            fulldatatable.Columns.Add("Name")

            If companyname <> "" Then
                AddNewDataTableItem(fulldatatable, "Name", companyname)
            End If

            If companycode <> "" And companyname <> "" Then
                AddNewDataTableItem(fulldatatable, "Name", companyname & " (" & companycode & ")")
                ' Code "ABC" and name "Acme" give "Acme (ABC)" and "ABC - Acme".
                AddNewDataTableItem(fulldatatable, "Name", companycode & " - " & companyname)
            End If

            Return fulldatatable

        End Function

        Private Shared Sub AddNewDataTableItem(ByVal dt As System.Data.DataTable, ByVal colname As String, ByVal data As String)
            Dim dr As System.Data.DataRow

            dr = dt.NewRow
            dr(colname) = data
            dt.Rows.Add(dr)

        End Sub

        ' Converts all groups of whitespace to single spaces
        Public Shared Function AdjustWhiteSpace(ByVal str As String) As String
            'change all whitespace with length 2 or greater to a single space
            Do While InStr(str, "  ")
                ' A single pass turns three spaces into two, so the loop repeats until no pair is
                ' left: "  a   b " becomes "a b".
                str = Replace(str, "  ", " ")
            Loop
            str = Trim$(str)
            AdjustWhiteSpace = str
        End Function

        ''' <summary>
        ''' Reverses the comma-separated pieces and joins them with a space, without trimming:
        ''' "Smith, John" gives " John Smith". Text without a comma comes back unchanged.
        ''' </summary>
        Public Shared Function AdjustCommas(ByVal str As String) As String
            Dim allcommas() As String
            Dim i As Integer

            AdjustCommas = str

            'reorder fullname to deal with commas in strings
            Do While InStr(AdjustCommas, ",")
                allcommas = Split(AdjustCommas, ",")
                i = UBound(allcommas) + 1
                AdjustCommas = ""
                Do While i >= 1
                    'add string, separated by a space
                    AdjustCommas = AdjustCommas & IIf(AdjustCommas = "", "", " ") & allcommas(i - 1)
                    i = i - 1
                Loop
            Loop

        End Function

        ''' <summary>
        ''' Plain holder for the parsed parts. Fields start as Nothing, which compares equal to "".
        ''' </summary>
        Public Class clsFullName
            Public Salutation As String
            Public FirstName As String
            Public MiddleName As String
            Public LastName As String
            Public Suffix As String
        End Class
    End Class
End Namespace
