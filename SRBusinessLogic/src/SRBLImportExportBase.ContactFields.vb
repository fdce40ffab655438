' Turns merge or export field tags into display strings, handling contacts and address book
' locations here and passing other record types to sibling getters. GetField lowercases a tag such
' as "contact-first name" and splits it into a qualifier and a field name. It finds the record for
' the qualifier in a clsQualifierMatchCollection and dispatches on the record's table to the
' matching getter. Problems are reported through the ByRef errmsg string rather than by
' exceptions. Composite contact fields read address parts from the contact's default location,
' found by GetMainLocationFromArrayList.
Imports ZallaLix
Imports FenriLio.Enums
Imports FenriLio.SharedFunctions
Imports SRBusinessLogic.Global.Functions
Imports SRCustomControls
Imports FenriLio
Imports SRBusinessLogic.ImportExportClasses
Imports System.Runtime.InteropServices
Partial Public Class SRBLImportExportBase

#Region "add functions"

    'this function returns the correct field based on the srfieldname passed in
    Private Function GetContactField(ByVal contact As clsAddressBook, ByVal srfieldname As String, ByRef errmsg As String) As String
        ' Stays Nothing unless the contact is an individual; individual-only cases below then
        ' leave the Select without a Return, so the function returns Nothing and leaves errmsg
        ' untouched.
        Dim indcontact As ZallaLix.clsAddressBookIndividual
        Dim tempstring As String
        Dim i As Integer
        If TypeOf contact Is ZallaLix.clsAddressBookIndividual Then
            indcontact = CType(contact, ZallaLix.clsAddressBookIndividual)
        End If
        ' A "**" prefix marks a user-defined attribute: the prefix is stripped (e.g. "**region"
        ' becomes "region") and the value is looked up for this contact's UniqueCode instead of
        ' going through the Select.
        If Left(srfieldname, 2) = "**" Then
            srfieldname = Right(srfieldname, Len(srfieldname) - 2)
            tempstring = GetCustomAttributeValue(eTables.eContactTable, contact.UniqueCode, srfieldname)
            Return tempstring
        End If
        ' Names are matched against lowercase literals; GetField lowercases the tag before calling
        ' here. An unlisted name reaches Case Else.
        Select Case srfieldname
            Case Is = "company name"
                Return contact.CompanyName
            Case Is = "corp title"
                If Not indcontact Is Nothing Then
                    Return indcontact.CorpTitle
                End If
            Case Is = "email 1"
                Return contact.EMail1
            Case Is = "email 2"
                Return contact.EMail2
            Case Is = "email 3"
                Return contact.EMail3
            Case Is = "file as name"
                Return contact.FileAs
            Case Is = "first name"
                If Not indcontact Is Nothing Then
                    Return indcontact.FirstName
                End If
            Case Is = "last name"
                If Not indcontact Is Nothing Then
                    Return indcontact.LastName
                End If
            Case Is = "middle name"
                If Not indcontact Is Nothing Then
                    Return indcontact.MiddleName
                End If
            Case Is = "notes"
                Return contact.Notes
            Case Is = "phone assistant"
                If Not indcontact Is Nothing Then
                    Return indcontact.PhoneAssistant
                End If
            Case Is = "phone work 1"
                Return contact.PhoneBusiness1
            Case Is = "phone work 2"
                If Not indcontact Is Nothing Then
                    Return indcontact.PhoneBusiness2
                End If
            Case Is = "phone business fax"
                Return contact.PhoneBusinessFax
            Case Is = "phone callback"
                If Not indcontact Is Nothing Then
                    Return indcontact.PhoneCallback
                End If
            Case Is = "phone car"
                If Not indcontact Is Nothing Then
                    Return indcontact.PhoneCar
                End If
            Case Is = "phone company"
                If Not indcontact Is Nothing Then
                    Return indcontact.PhoneCompany
                End If
            Case Is = "phone home"
                If Not indcontact Is Nothing Then
                    Return indcontact.PhoneHome
                End If
            Case Is = "phone home 2"
                If Not indcontact Is Nothing Then
                    Return indcontact.PhoneHome2
                End If
            Case Is = "phone home fax"
                If Not indcontact Is Nothing Then
                    Return indcontact.PhoneHomeFax
                End If
            Case Is = "phone isdn"
                If Not indcontact Is Nothing Then
                    Return indcontact.PhoneISDN
                End If
            Case Is = "phone mobile"
                If Not indcontact Is Nothing Then
                    Return indcontact.PhoneMobile
                End If
            Case Is = "phone other"
                If Not indcontact Is Nothing Then
                    Return indcontact.PhoneOther
                End If
            Case Is = "phone other fax"
                If Not indcontact Is Nothing Then
                    Return indcontact.PhoneOtherFax
                End If
            Case Is = "phone pager"
                If Not indcontact Is Nothing Then
                    Return indcontact.PhonePager
                End If
            Case Is = "phone primary"
                If Not indcontact Is Nothing Then
                    Return indcontact.PhonePrimary
                End If
            Case Is = "phone radio"
                If Not indcontact Is Nothing Then
                    Return indcontact.PhoneRadio
                End If
            Case Is = "phone telex"
                If Not indcontact Is Nothing Then
                    Return indcontact.PhoneTelex
                End If
            Case Is = "phone tty/tdd"
                If Not indcontact Is Nothing Then
                    Return indcontact.PhoneTTYTDD
                End If
            Case Is = "salutation"
                If Not indcontact Is Nothing Then
                    Return indcontact.Salutation
                End If
            Case Is = "status"
                Return GetLookupValue(eLogicalLookupTables.etblContactStatus, CStr(contact.StatusUC_FK))
            Case Is = "suffix"
                If Not indcontact Is Nothing Then
                    Return indcontact.Suffix
                End If
            Case Is = "url"
                Return contact.URL
            Case Is = "role description"
                Return contact.PropRole
            ' Each Trim removes the joining space when a part is empty, e.g. salutation "Mr.",
            ' first name "" and last name "Smith" give "Mr." then "Mr. Smith".
            Case Is = "salutation first last"
                If Not indcontact Is Nothing Then
                    tempstring = indcontact.Salutation
                    tempstring = Trim(tempstring & " " & indcontact.FirstName)
                    tempstring = Trim(tempstring & " " & indcontact.LastName)
                    Return tempstring
                End If
            Case Is = "salutation first last newline company"
                If Not indcontact Is Nothing Then
                    tempstring = indcontact.Salutation
                    tempstring = Trim(tempstring & " " & indcontact.FirstName)
                    tempstring = Trim(tempstring & " " & indcontact.LastName)
                End If
                ' For a non-individual, tempstring is still Nothing here, which VB concatenates as
                ' an empty string, so only the newline and company name are passed to
                ' TrimWhiteSpace.
                tempstring = Global.SRBusinessLogic.Global.Functions.Misc.TrimWhiteSpace(tempstring & ControlChars.NewLine & contact.CompanyName)
                Return tempstring
            Case Is = "address label info"
                If Not indcontact Is Nothing Then
                    tempstring = indcontact.Salutation
                    tempstring = Trim(tempstring & " " & indcontact.FirstName)
                    tempstring = Trim(tempstring & " " & indcontact.LastName)
                End If
                tempstring = Global.SRBusinessLogic.Global.Functions.Misc.TrimWhiteSpace(tempstring & ControlChars.NewLine & contact.CompanyName)
                ' Index of the default location, or -1 when there is none; in that case the label
                ' holds only the name and company lines.
                i = GetMainLocationFromArrayList(contact)
                If i <> -1 Then
                    tempstring = Global.SRBusinessLogic.Global.Functions.Misc.TrimWhiteSpace(tempstring & ControlChars.NewLine & GetLocationField(contact.GetLocationData(i), "address 1", errmsg))
                    tempstring = Global.SRBusinessLogic.Global.Functions.Misc.TrimWhiteSpace(tempstring & ControlChars.NewLine & GetLocationField(contact.GetLocationData(i), "address 2", errmsg))
                    tempstring = Global.SRBusinessLogic.Global.Functions.Misc.TrimWhiteSpace(tempstring & ControlChars.NewLine & GetLocationField(contact.GetLocationData(i), "city", errmsg))
                    ' The comma is added only when the city is non-empty, e.g. city "Austin" and
                    ' state "TX" append "Austin, TX", then the zip follows after a space. The city
                    ' is fetched twice, once for text and once for the comma test.
                    tempstring = Global.SRBusinessLogic.Global.Functions.Misc.TrimWhiteSpace(tempstring & IIf(GetLocationField(contact.GetLocationData(i), "city", errmsg) = "", "", ", ") & GetLocationField(contact.GetLocationData(i), "state", errmsg))
                    tempstring = Global.SRBusinessLogic.Global.Functions.Misc.TrimWhiteSpace(tempstring & " " & GetLocationField(contact.GetLocationData(i), "zip", errmsg))
                End If
                Return tempstring
            Case Is = "salutation last"
                If Not indcontact Is Nothing Then
                    tempstring = indcontact.Salutation
                    tempstring = Trim(tempstring & " " & indcontact.LastName)
                End If
                Return tempstring
            Case Is = "first last"
                If Not indcontact Is Nothing Then
                    tempstring = Trim(indcontact.FirstName)
                    tempstring = Trim(tempstring & " " & indcontact.LastName)
                End If
                Return tempstring
            Case Is = "address"
                ' tempstring starts as Nothing in this case, so the result begins with a newline
                ' that is handed to TrimWhiteSpace along with the two address lines.
                i = GetMainLocationFromArrayList(contact)
                If i <> -1 Then
                    tempstring = Global.SRBusinessLogic.Global.Functions.Misc.TrimWhiteSpace(tempstring & ControlChars.NewLine & GetLocationField(contact.GetLocationData(i), "address 1", errmsg))
                    tempstring = Global.SRBusinessLogic.Global.Functions.Misc.TrimWhiteSpace(tempstring & ControlChars.NewLine & GetLocationField(contact.GetLocationData(i), "address 2", errmsg))
                End If
                Return tempstring
            Case Is = "csz"
                ' Same city, state and zip layout as the address label, with the zip joined by a
                ' space rather than the comma that GetLocationField's own "csz" uses.
                i = GetMainLocationFromArrayList(contact)
                If i <> -1 Then
                    tempstring = Global.SRBusinessLogic.Global.Functions.Misc.TrimWhiteSpace(tempstring & ControlChars.NewLine & GetLocationField(contact.GetLocationData(i), "city", errmsg))
                    tempstring = Global.SRBusinessLogic.Global.Functions.Misc.TrimWhiteSpace(tempstring & IIf(GetLocationField(contact.GetLocationData(i), "city", errmsg) = "", "", ", ") & GetLocationField(contact.GetLocationData(i), "state", errmsg))
                    tempstring = Global.SRBusinessLogic.Global.Functions.Misc.TrimWhiteSpace(tempstring & " " & GetLocationField(contact.GetLocationData(i), "zip", errmsg))
                End If
                Return tempstring
            Case Else
                ' Unknown names return Nothing and set errmsg to the bare field name (without the
                ' qualifier) plus "-invalid code"; GetField may later overwrite this message.
                errmsg = srfieldname & "-invalid code"
        End Select
    End Function

    ''' <summary>
    ''' Returns the index of the location whose type key equals locationtypeuc, ignoring case, or -1
    ''' when nothing matches or the contact has no locations.
    ''' </summary>
    Public Function FindLocationInArrayList(ByVal contact As clsAddressBook, ByVal locationtypeuc As String) As Integer
        Dim i As Integer
        Dim tempbool As Integer = -1
        ' The loop never exits early, so if several locations share the type, the last matching
        ' index is returned.
        For i = 0 To contact.GetLocationCount - 1
            If LCase(contact.GetLocationData(i).LocationTypeUC_FK) = LCase(locationtypeuc) Then
                'found it.....
                tempbool = i
            End If
        Next
        Return tempbool
    End Function

    ''' <summary>
    ''' Returns the index of the location flagged DefaultAddress, or -1 if none is flagged; the
    ''' contact field composites rely on -1 to skip address lines.
    ''' </summary>
    Public Function GetMainLocationFromArrayList(ByVal contact As clsAddressBook) As Integer
        Dim i As Integer
        Dim tempbool As Integer = -1
        ' As with FindLocationInArrayList, a later default location overrides an earlier one
        ' because the scan runs to the end.
        For i = 0 To contact.GetLocationCount - 1
            If contact.GetLocationData(i).DefaultAddress = True Then
                'found it.....
                tempbool = i
            End If
        Next
        Return tempbool
    End Function

    ''' <summary>
    ''' Serves both direct location tags dispatched from GetField and the address parts requested by
    ''' GetContactField; unknown names return Nothing and set errmsg.
    ''' </summary>
    Private Function GetLocationField(ByVal loc As clsAddressBookLocation, ByVal srfieldname As String, ByRef errmsg As String) As String
        Select Case srfieldname
            Case Is = "address 1"
                Return loc.Address1
            Case Is = "address 2"
                Return loc.Address2
            Case Is = "city"
                Return loc.City
            Case Is = "state"
                Return loc.State
            Case Is = "zip"
                Return loc.ZipCode
            Case Is = "location type"
                ' The location type is stored as a key, so it is turned into its display value
                ' through the location-type lookup table.
                Return GetLookupValue(eLogicalLookupTables.etblABookLocationType, loc.LocationTypeUC_FK)
            Case Is = "address"
                Dim tempstring As String
                tempstring = Trim(loc.Address1)
                tempstring = Global.SRBusinessLogic.Global.Functions.Misc.TrimWhiteSpace(tempstring & ControlChars.NewLine & loc.Address2)
                Return tempstring
            Case Is = "csz"
                Dim tempstring As String
                ' Parts are joined with ", " only when something precedes them, e.g. city "",
                ' state "TX", zip "78701" give "TX, 78701", and city "Austin" with the same state
                ' and zip gives "Austin, TX, 78701".
                tempstring = Trim(loc.City)
                If Trim(loc.State) <> "" Then
                    tempstring = tempstring & IIf(tempstring = "", "", ", ") & Trim(loc.State)
                End If
                If Trim(loc.ZipCode) <> "" Then
                    tempstring = tempstring & IIf(tempstring = "", "", ", ") & Trim(loc.ZipCode)
                End If
                Return tempstring
            Case Else
                errmsg = srfieldname & "-invalid code"
        End Select
    End Function

    'this function handles getting the value for the custom attributes (user defined fields)
    Private Function GetCustomAttributeValue(ByVal tableuc As eTables, ByVal recorduc As Long, ByVal fieldname As String) As String
        Dim tempstring As String
        ' A new SRBLCustomAttribute is created on every call; the table enum is converted to its
        ' integer value for the lookup by record key and attribute name.
        Dim objcust As New SRBLCustomAttribute

        tempstring = objcust.GetCustomAttributeFormattedValueForRecordByName(CInt(tableuc), recorduc, fieldname)
        Return tempstring
    End Function

    ''' <summary>
    ''' Entry point for a single tag: it parses the tag, resolves the qualifier to a record, and
    ''' returns that record's field value or an empty string; errors are reported in errmsg, and the
    ''' result can be Nothing.
    ''' </summary>
    Private Function GetField(ByVal srfieldname As String, ByVal matchcol As clsQualifierMatchCollection, ByRef errmsg As String) As String
        Dim fieldval As String
        Dim parts() As String
        Dim srqualifiertag As String
        Dim srfield As String
        Dim qualifiermatch As clsQualifierMatch
        Dim invalidcode As Boolean
        Dim invalidqualifier As Boolean
        Dim tablename As Integer
        Dim obj As Object

        'parse the tag
        srfieldname = LCase(srfieldname)
        ' Chr(150) is mapped to a hyphen before splitting, so it also acts as the separator
        ' between the qualifier and the field.
        srfieldname = Replace(srfieldname, Chr(150), "-")
        parts = Split(srfieldname, "-")
        ' Only the text after the last hyphen is the field name; all earlier parts form the
        ' qualifier. For "contact-first name" the qualifier comes from "contact" and the field is
        ' "first name". With no hyphen, srqualifiertag stays Nothing and the whole tag is the
        ' field name.
        If UBound(parts) - LBound(parts) > 0 Then
            srqualifiertag = Trim(Global.SRBusinessLogic.Global.Functions.Misc.ContractArr(parts, LBound(parts), UBound(parts) - 1))
        End If
        srfield = Trim(parts(UBound(parts)))

        'find the object for the qualifier tag
        qualifiermatch = matchcol.GetQualifierMatch(srqualifiertag)

        ' A qualifier that is not in the collection is an error, while a known qualifier with no
        ' record behind it gives an empty value without an error.
        If qualifiermatch Is Nothing Then
            invalidqualifier = True
        Else
            If qualifiermatch.obj Is Nothing Then
                fieldval = ""
            Else
                tablename = qualifiermatch.table
                obj = qualifiermatch.obj
                ' Each table expects one runtime type, and a mismatch is reported as an invalid
                ' code. A table value not listed here leaves fieldval as Nothing and sets no
                ' error.
                Select Case tablename
                    Case eTables.eContactTable
                        If TypeOf (obj) Is clsAddressBook Then
                            fieldval = GetContactField(CType(obj, clsAddressBook), srfield, errmsg)
                        Else
                            invalidcode = True
                        End If
                    Case eTables.ePropertyTable
                        If TypeOf (obj) Is clsProperty Then
                            fieldval = GetPropertyField(CType(obj, clsProperty), srfield, errmsg)
                        Else
                            invalidcode = True
                        End If
                    Case eTables.eDealTable
                        If TypeOf (obj) Is clsDeal Then
                            fieldval = GetDealField(CType(obj, clsDeal), srfield, errmsg)
                        Else
                            invalidcode = True
                        End If
                    Case eTables.eDealFinancingTable
                        If TypeOf (obj) Is clsDealFinancing Then
                            fieldval = GetDealFinancingField(CType(obj, clsDealFinancing), srfield, errmsg)
                        Else
                            invalidcode = True
                        End If
                    Case eTables.eDealBrokerageTable
                        If TypeOf (obj) Is clsDealBrokerage Then
                            fieldval = GetDealBrokerageField(CType(obj, clsDealBrokerage), srfield, errmsg)
                        Else
                            invalidcode = True
                        End If
                    Case eTables.eDealLeasingTable
                        If TypeOf (obj) Is clsDealLeasing Then
                            fieldval = GetDealLeasingField(CType(obj, clsDealLeasing), srfield, errmsg)
                        Else
                            invalidcode = True
                        End If
                    Case eTables.eQuoteTable
                        If TypeOf (obj) Is clsDealFinancingQuote Then
                            fieldval = GetDealFinancingQuoteField(CType(obj, clsDealFinancingQuote), srfield, errmsg)
                        Else
                            invalidcode = True
                        End If
                    Case eTables.eBidTable
                        If TypeOf (obj) Is clsDealBrokerageBid Then
                            fieldval = GetDealBrokerageBidField(CType(obj, clsDealBrokerageBid), srfield, errmsg)
                        Else
                            invalidcode = True
                        End If
                    Case eTables.eLeaseTable
                        If TypeOf (obj) Is clsDealLeasingOffer Then
                            fieldval = GetDealLeasingOfferField(CType(obj, clsDealLeasingOffer), srfield, errmsg)
                        Else
                            invalidcode = True
                        End If
                    Case eTables.eABookLocationTable
                        If TypeOf (obj) Is clsAddressBookLocation Then
                            fieldval = GetLocationField(CType(obj, clsAddressBookLocation), srfield, errmsg)
                        Else
                            invalidcode = True
                        End If
                    Case eTables.eCompanyInfoTable
                        If TypeOf (obj) Is ZallaLix.clsCompanyInfo Then
                            fieldval = GetCompanyField(CType(obj, ZallaLix.clsCompanyInfo), srfield, errmsg)
                        Else
                            invalidcode = True
                        End If
                    Case eTables.eABookEntryTypeTable
                        If TypeOf (obj) Is clsAddressBookEntryType Then
                            fieldval = GetEntryTypeField(CType(obj, clsAddressBookEntryType), srfield, errmsg)
                        Else
                            invalidcode = True
                        End If
                    Case eTables.eCommissionsTable
                        If TypeOf (obj) Is clsCommissions Then
                            fieldval = GetCommissionField(CType(obj, clsCommissions), srfield, errmsg)
                        Else
                            invalidcode = True
                        End If
                End Select
            End If
        End If
        ' These messages use the whole lowercased tag and replace any message a getter wrote. Only
        ' one flag can be set on a given path.
        If invalidqualifier Then errmsg = srfieldname & "-invalid qualifier"
        If invalidcode Then errmsg = srfieldname & "-invalid code"
        Return fieldval
    End Function

#End Region

End Class
