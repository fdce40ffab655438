' Imports contacts, related-contact links and banks from the old Contacts, RelatedContacts, Banks,
' ContactsAndBanks and BankUsualClosingCosts tables into address book entries, then writes each
' entry's code back into the SRNetID column of its source row. The import subs share the class's
' sql, dt, i, count and totalcount members and report progress through BeginningImportSet,
' ProcessingImportSet and FinishedImportSet. ImportRelatedContacts and ImportBanks resolve
' contacts through Contacts.SRNetID, so they need ImportContacts to have run first. Each sub
' checks CancelProcess once per row; a cancel returns at once, without DisposeObjects or
' FinishedImportSet.
Option Strict Off
Option Explicit On 
Imports System.Math
Imports ZallaLix.clsData
Imports FenriLio.enumHelpFragments
Imports SRBusinessLogic.clsContacts

Imports System.Data.SqlClient
Imports RalneTo.clsCrypt

Partial Public Class SRVB6DataImport

  Private Sub AddTelToContact(ByVal contact As ZallaLix.clsAddressBookIndividual, ByVal teltype As String, ByVal tel As String, ByVal ext As String, ByVal IsMain As Boolean)
    ' Appends the extension only when it is neither "0" nor empty; for example, tel "555-1234"
    ' with ext "12" gives "555-1234 x12".
    Dim tempphone As String
    Dim momtelfield As String
    If ext <> "0" And ext <> "" Then
      tempphone = tel & " x" & ext
    Else
      tempphone = tel
    End If

    ' Each type fills its first empty slot and, where it has one, falls back to a second slot.
    ' "Home 2" and "Work 2" start at the first slot too, so their numbers are not forced into slot
    ' two. "Fax" and "Home Fax" share PhoneOtherFax as their fallback.
    Select Case teltype
      Case "Direct"
        If contact.PhoneBusiness1 = "" Then
          contact.PhoneBusiness1 = tempphone
          momtelfield = "PhoneBusiness1"
        ElseIf contact.PhoneBusiness2 = "" Then
          contact.PhoneBusiness2 = tempphone
          momtelfield = "PhoneBusiness2"
        End If
      Case "Fax"
        If contact.PhoneBusinessFax = "" Then
          contact.PhoneBusinessFax = tempphone
          momtelfield = "PhoneBusinessFax"
        ElseIf contact.PhoneOtherFax = "" Then
          contact.PhoneOtherFax = tempphone
          momtelfield = "PhoneOtherFax"
        End If
      Case "Home"
        If contact.PhoneHome = "" Then
          contact.PhoneHome = tempphone
          momtelfield = "PhoneHome"
        ElseIf contact.PhoneHome2 = "" Then
          contact.PhoneHome2 = tempphone
          momtelfield = "PhoneHome2"
        End If
      Case "Home 2"
        If contact.PhoneHome = "" Then
          contact.PhoneHome = tempphone
          momtelfield = "PhoneHome"
        ElseIf contact.PhoneHome2 = "" Then
          contact.PhoneHome2 = tempphone
          momtelfield = "PhoneHome2"
        End If
      Case "Home Fax"
        If contact.PhoneHomeFax = "" Then
          contact.PhoneHomeFax = tempphone
          momtelfield = "PhoneHomeFax"
        ElseIf contact.PhoneOtherFax = "" Then
          contact.PhoneOtherFax = tempphone
          momtelfield = "PhoneOtherFax"
        End If
      Case "Main"
        If contact.PhonePrimary = "" Then
          contact.PhonePrimary = tempphone
          momtelfield = "PhonePrimary"
        End If
      Case "Mobile"
        If contact.PhoneMobile = "" Then
          contact.PhoneMobile = tempphone
          momtelfield = "PhoneMobile"
        End If
      Case "Other"
        If contact.PhoneOther = "" Then
          contact.PhoneOther = tempphone
          momtelfield = "PhoneOther"
        End If
      Case "Pager"
        If contact.PhonePager = "" Then
          contact.PhonePager = tempphone
          momtelfield = "PhonePager"
        End If
      Case "Work"
        If contact.PhoneBusiness1 = "" Then
          contact.PhoneBusiness1 = tempphone
          momtelfield = "PhoneBusiness1"
        ElseIf contact.PhoneBusiness2 = "" Then
          contact.PhoneBusiness2 = tempphone
          momtelfield = "PhoneBusiness2"
        End If
      Case "Work 2"
        If contact.PhoneBusiness1 = "" Then
          contact.PhoneBusiness1 = tempphone
          momtelfield = "PhoneBusiness1"
        ElseIf contact.PhoneBusiness2 = "" Then
          contact.PhoneBusiness2 = tempphone
          momtelfield = "PhoneBusiness2"
        End If
    End Select

    ' momtelfield stays unset when the type is unknown or every slot for it is already filled; in
    ' VB an unset string equals "", so the number is kept as a "type: number" line in Notes.
    ' IsMain only counts when a field was actually filled.
    If momtelfield = "" Then
      contact.Notes = contact.Notes & ControlChars.NewLine & teltype & ": " & tempphone
    ElseIf IsMain = True Then
      contact.MainPhoneField = momtelfield
    End If

  End Sub

  ''' <summary>
  ''' Turns each old contact into an individual of the address book (or links it to the individual
  ''' of the same name that is already there) and writes its address book code back into
  ''' Contacts.SRNetID, which every later step reads.
  ''' </summary>
  Private Sub ImportContacts()
    Dim bl As New SRBusinessLogic.SRBLAddressBook
    Dim contact As ZallaLix.clsAddressBookIndividual
    Dim location As ZallaLix.clsAddressBookLocation
    Dim uc As String
    Dim t As Integer

    ' Rows with UniqueCode 0 or less are left out.
    sql = "SELECT * FROM Contacts WHERE UniqueCode>0"
    FillDataTable(sql)
    totalcount = dt.Rows.Count
    RaiseEvent BeginningImportSet(totalcount, "Importing Contacts (" & currentstepnumber & " of " & totalnumbersteps & ")")

    For i = 0 To dt.Rows.Count - 1
      If CancelProcess = True Then Exit Sub
      count = i + 1
      RaiseEvent ProcessingImportSet(count, totalcount, "Importing Contact " & count & " of " & totalcount)

      ' Coalesce makes a NULL column match an empty value from the old row, so an individual is a
      ' duplicate only when all five name fields and the entity type match.
      sql = "SELECT ABookUniqueCode FROM tblAddressBook" & _
      " WHERE Coalesce(AbookSalutation, '')=@p0 AND Coalesce(AbookFirstName, '')=@p1" & _
      " AND Coalesce(AbookLastName, '')=@p2 AND Coalesce(AbookCompanyName, '')=@p3" & _
      " AND Coalesce(AbookCorpTitle, '')=@p4 AND ABookEntityTypeUC_FK=" & eABookEntityTypes.eIndividual
      uc = SqlGetDuplicateUCMSDE(sql, dt.Rows(i).Item("Salutation") & "", dt.Rows(i).Item("FName") & "", dt.Rows(i).Item("LName") & "", dt.Rows(i).Item("CompanyName") & "", dt.Rows(i).Item("Title") & "")

      ' A matched individual is reused exactly as it stands; none of the old row's notes, address
      ' or phones are added to it.
      If uc = "" Then
        contact = New ZallaLix.clsAddressBookIndividual
        contact.Salutation = dt.Rows(i).Item("Salutation") & ""
        contact.FirstName = dt.Rows(i).Item("FName") & ""
        contact.LastName = dt.Rows(i).Item("LName") & ""
        contact.CompanyName = dt.Rows(i).Item("CompanyName") & ""
        contact.CorpTitle = dt.Rows(i).Item("Title") & ""
        contact.Notes = dt.Rows(i).Item("Notes") & ""

        ' A location is created only when at least one of Address, City, State or Zip is present;
        ' Address2 on its own creates none.
        If Not (dt.Rows(i).Item("Address") & "" = "" And dt.Rows(i).Item("City") & "" = "" And dt.Rows(i).Item("State") & "" = "" And dt.Rows(i).Item("Zip") & "" = "") Then
          location = New ZallaLix.clsAddressBookLocation
          location.LocationTypeUC_FK = "Business"
          location.Address1 = dt.Rows(i).Item("Address") & ""
          location.Address2 = dt.Rows(i).Item("Address2") & ""
          location.City = dt.Rows(i).Item("City") & ""
          location.State = dt.Rows(i).Item("State") & ""
          location.ZipCode = dt.Rows(i).Item("Zip") & ""
          location.DefaultAddress = True
          location.ChangedFlag = True
          contact.AddLocation(location)
        End If

        ' Tel1 to Tel5 as for leads: MainNumber is the zero-based slot of the main number.
        For t = 1 To 5
          If dt.Rows(i).Item("Tel" & t) & "" <> "" Then
            ' The first stored number becomes main while MainPhoneField is still empty, and a
            ' later number whose slot matches MainNumber takes over. For example, with MainNumber
            ' "2" and Tel1 and Tel3 filled, Tel1 is main at first, then Tel3 (t-1 = 2) replaces
            ' it.
            AddTelToContact(contact, dt.Rows(i).Item("Tel" & t & "Type") & "", dt.Rows(i).Item("Tel" & t) & "", dt.Rows(i).Item("Tel" & t & "Ext") & "", dt.Rows(i).Item("MainNumber") & "" = CStr(t - 1) Or contact.MainPhoneField = "")
          End If
        Next t

        contact.EMail1 = dt.Rows(i).Item("Email") & ""
        contact.URL = dt.Rows(i).Item("WebAddress") & ""
        contact.StatusUC_FK = 22

        ' SetFileAsName runs before the save so the saved entry carries its file-as name.
        SetFileAsName(contact)

        bl.SaveContactInfo(spec.UserLogin, contact)
        ' UniqueCode is read after SaveContactInfo, so it holds the code of the newly saved entry.
        uc = contact.UniqueCode
        contact.Dispose()
      End If

      ' Runs for new and reused entries alike, so every processed Contacts row gets an SRNetID.
      sql = "UPDATE Contacts SET SRNetID=? WHERE UniqueCode=?"
      ExecuteSQL(sql, uc, dt.Rows(i).Item("UniqueCode"))
    Next

    bl = Nothing
    contact = Nothing
    DisposeObjects()
    RaiseEvent FinishedImportSet()
  End Sub

  Private Sub ImportRelatedContacts()
    Dim bl As SRBusinessLogic.SRBLAddressBook
    Dim primarycontact As ZallaLix.clsAddressBook
    Dim dt2 As DataTable
    Dim relatedcontacts As String

    bl = New SRBusinessLogic.SRBLAddressBook

    sql = "SELECT * FROM Contacts WHERE UniqueCode>0"
    FillDataTable(sql)
    totalcount = dt.Rows.Count
    RaiseEvent BeginningImportSet(totalcount, "Importing Related Contacts (" & currentstepnumber & " of " & totalnumbersteps & ")")

    For i = 0 To dt.Rows.Count - 1
      If CancelProcess = True Then Exit Sub
      count = i + 1
      RaiseEvent ProcessingImportSet(count, totalcount, "Importing Related Contacts " & count & " of " & totalcount)

      ' The join turns the old related-contact keys into the address book codes written by
      ' ImportContacts.
      sql = "SELECT RCon.SRNetID FROM RelatedContacts RC INNER JOIN Contacts RCon ON RC.RelatedContactUC=RCon.UniqueCode WHERE RC.ContactUC=" & dt.Rows(i).Item("UniqueCode")
      dt2 = GetDataTable(sql)

      If dt2.Rows.Count > 0 Then
        ' The primary entry is loaded through the row's own SRNetID, which ImportContacts stored.
        primarycontact = bl.GetContactInfo(Val(dt.Rows(i).Item("SRNetID") & ""))
        relatedcontacts = ""
        Dim j As Integer
        For j = 0 To dt2.Rows.Count - 1
          ' Empty SRNetIDs are skipped, and duplicates are caught by wrapping both the list and
          ' the candidate in commas. For example, with list "5,12", candidate 1 searches ",5,12,"
          ' for ",1," and is added, while 12 is found and skipped.
          If dt2.Rows(j).Item("SRNetID") & "" <> "" And InStr("," & relatedcontacts & ",", "," & dt2.Rows(j).Item("SRNetID") & ",") = 0 Then
            relatedcontacts = relatedcontacts & IIf(relatedcontacts = "", "", ",") & dt2.Rows(j).Item("SRNetID")
          End If
        Next
        ' The built list replaces the entry's RelatedContacts rather than being merged with it.
        primarycontact.RelatedContacts = relatedcontacts
        bl.UpdateContactInfo(spec.UserLogin, primarycontact)
        primarycontact.Dispose()
      End If
    Next
    bl = Nothing
    primarycontact = Nothing
    DisposeObjects()
    RaiseEvent FinishedImportSet()
  End Sub

  Private Sub ImportBanks()
    Dim bl As SRBusinessLogic.SRBLAddressBook
    Dim lender As ZallaLix.clsAddressBookCompany
    Dim lendercostcollection As ZallaLix.clsAddressBookProfileMoreInfoLenderClosingCost
    Dim profile As ZallaLix.clsAddressBookProfileLenderCommercial
    Dim auclist As String
    Dim location As ZallaLix.clsAddressBookLocation
    Dim uc As String

    bl = New SRBusinessLogic.SRBLAddressBook

    sql = "SELECT * FROM Banks WHERE UniqueCode>0"
    FillDataTable(sql)
    totalcount = dt.Rows.Count
    RaiseEvent BeginningImportSet(totalcount, "Importing Banks (" & currentstepnumber & " of " & totalnumbersteps & ")")

    For i = 0 To dt.Rows.Count - 1
      If CancelProcess = True Then Exit Sub
      count = i + 1
      RaiseEvent ProcessingImportSet(count, totalcount, "Importing Bank " & count & " of " & totalcount)

      ' A bank counts as a duplicate when its name matches an existing company name of entity type
      ' 2. The name goes through Apostrophe before it is placed inside the quoted literal.
      sql = "SELECT ABookUniqueCode FROM tblAddressBook WHERE Coalesce(AbookCompanyName, '')='" & Apostrophe(dt.Rows(i).Item("BankName") & "") & "' AND ABookEntityTypeUC_FK=" & 2
      uc = SqlGetDuplicateUCMSDE(sql)

      If uc = "" Then
        lender = New ZallaLix.clsAddressBookCompany

        lender.Notes = dt.Rows(i).Item("Notes") & ""
        lender.CompanyName = dt.Rows(i).Item("BankName") & ""

        lender.ABookCompanyEntityCode = dt.Rows(i).Item("BankCode") & ""
        lender.ABookCompanyEntityDescription = dt.Rows(i).Item("Description") & ""

        ' The same location rule as for contacts applies, except that Address2 is not copied for
        ' banks.
        If Not (dt.Rows(i).Item("Address") & "" = "" And dt.Rows(i).Item("City") & "" = "" And dt.Rows(i).Item("State") & "" = "" And dt.Rows(i).Item("Zip") & "" = "") Then
          location = New ZallaLix.clsAddressBookLocation
          location.LocationTypeUC_FK = "Business"
          location.Address1 = dt.Rows(i).Item("Address") & ""
          location.City = dt.Rows(i).Item("City") & ""
          location.State = dt.Rows(i).Item("State") & ""
          location.ZipCode = dt.Rows(i).Item("Zip") & ""
          location.DefaultAddress = True
          location.ChangedFlag = True
          lender.AddLocation(location)
        End If

        lender.RelatedEntryTypes = GetDefaultEntryTypeUCOnClassType(eABookClassTypes.eLender)

        lender.EMail1 = dt.Rows(i).Item("Email") & ""
        lender.URL = dt.Rows(i).Item("WebAddress") & ""

        ' MainContact and AddressTo are old Contacts keys, turned into address book codes through
        ' Contacts.SRNetID.
        lender.ABookMainContactUC_FK = GetSRNetID("Contacts", dt.Rows(i).Item("MainContact") & "", "UniqueCode")
        lender.ABookAddressToContactUC_FK = GetSRNetID("Contacts", dt.Rows(i).Item("AddressTo") & "", "UniqueCode")

        lender.PhoneBusiness1 = dt.Rows(i).Item("TelMain") & ""
        lender.PhoneBusinessFax = dt.Rows(i).Item("FaxNumber") & ""
        lender.MainPhoneField = "PhoneBusiness1"

        lender.Deleted = dt.Rows(i).Item("Deleted") & ""

        profile = New ZallaLix.clsAddressBookProfileLenderCommercial
        lender.ProfileCollection.Add(profile)
        profile.MarkToSave = True
        profile.DoesPermanent = True
        profile.PermanentInterestRateFrom = dt.Rows(i).Item("RateFrom") & ""
        profile.PermanentInterestRateTo = dt.Rows(i).Item("RateTo") & ""
        profile.PermanentLoanAmountFrom = dt.Rows(i).Item("MinLoanAmount") & ""
        profile.PermanentLoanAmountTo = dt.Rows(i).Item("MaxLoanAmount") & ""

        profile.MoreInfo = New ZallaLix.clsAddressBookProfileMoreInfoLender
        profile.MoreInfo.CautionaryPointers = (dt.Rows(i).Item("CautionaryPointers") & "")
        profile.MoreInfo.SpecialRestrictions = (dt.Rows(i).Item("SpecialRestrictions") & "")
        profile.MoreInfo.ItemsToRequestInModificationLetter = (dt.Rows(i).Item("ItemsToRequestInModificationLetter") & "")

        ' A true HotBank gets the "Hot" status from the contact status lookup; any other value
        ' gets status 22.
        If dt.Rows(i).Item("HotBank") Then
          lender.StatusUC_FK = GetUC(eLogicalLookupTables.etblContactStatus, "Hot")
        Else
          lender.StatusUC_FK = 22
        End If

        Dim d1() As String
        Dim x As Integer
        Dim lookup As String
        Dim tTable As DataTable

        ' Each comma-separated name is looked up on its own and only matches are kept, joined by
        ' commas. Elements are not trimmed, so in "Office, Retail" the second lookup is for "
        ' Retail" with its leading space.
        If dt.Rows(i).Item("PropertyTypes") & "" <> "" Then
          d1 = Split(dt.Rows(i).Item("PropertyTypes") & "", ",")
          For x = LBound(d1) To UBound(d1)
            lookup = GetDataFromSqlNet("SELECT PropertyClassificationUC FROM tblPropertyClassification WHERE PropertyClassificationType='" & Apostrophe(d1(x)) & "'")
            If lookup <> "" Then profile.ABookProfilePropertyTypes = profile.ABookProfilePropertyTypes & IIf(profile.ABookProfilePropertyTypes = "", "", ",") & lookup
          Next x
        End If

        ' State codes are mapped to state keys the same way as property types; codes with no match
        ' are dropped.
        If dt.Rows(i).Item("LendingStates") & "" <> "" Then
          d1 = Split(dt.Rows(i).Item("LendingStates") & "", ",")
          For x = LBound(d1) To UBound(d1)
            lookup = GetDataFromSqlNet("SELECT StateUC FROM tblState WHERE StateCode='" & Apostrophe(d1(x)) & "'")
            If lookup <> "" Then profile.ABookProfileStates = profile.ABookProfileStates & IIf(profile.ABookProfileStates = "", "", ",") & lookup
          Next x
        End If

        ' Builds the lender's contact list from the SRNetIDs of the bank's linked contacts,
        ' skipping blanks and repeats with the same comma-wrapped InStr check.
        tTable = GetDataTable("SELECT SRNetID FROM ContactsAndBanks INNER JOIN Contacts ON ContactsAndBanks.ContactUC=Contacts.UniqueCode WHERE BankUC=" & dt.Rows(i).Item("UniqueCode"))
        If tTable.Rows.Count > 0 Then
          auclist = ""
          For x = 0 To tTable.Rows.Count - 1
            If tTable.Rows(x).Item("SRNetID") & "" <> "" And InStr("," & auclist & ",", "," & tTable.Rows(x).Item("SRNetID") & ",") = 0 Then
              auclist = auclist & IIf(auclist = "", "", ",") & tTable.Rows(x).Item("SRNetID")
            End If
          Next x
          lender.CompanyContactUCList = auclist
        End If

        ' Each usual closing cost row becomes one closing-cost entry on the profile's MoreInfo.
        tTable = GetDataTable("SELECT * FROM BankUsualClosingCosts WHERE BankUC=" & dt.Rows(i).Item("UniqueCode"))
        If tTable.Rows.Count > 0 Then
          For x = 0 To tTable.Rows.Count - 1
            lendercostcollection = New ZallaLix.clsAddressBookProfileMoreInfoLenderClosingCost
            lendercostcollection.ClosingCostName = tTable.Rows(x).Item("Title") & ""
            lendercostcollection.ClosingCostAmount = tTable.Rows(x).Item("Amount") & ""
            profile.MoreInfo.ClosingCostCollection.Add(lendercostcollection)
          Next x
        End If

        SetFileAsName(lender)

        bl.SaveContactInfo(spec.UserLogin, lender)

        uc = lender.UniqueCode
        lender.Dispose()
        profile.Dispose()
      End If

      ' As with contacts, the bank row's SRNetID is written whether the lender was just created or
      ' found as a duplicate.
      sql = "UPDATE Banks SET SRNetID=" & uc & " WHERE UniqueCode=" & dt.Rows(i).Item("UniqueCode")
      ExecuteSQL(sql)

    Next

    bl = Nothing
    lender = Nothing
    DisposeObjects()
    RaiseEvent FinishedImportSet()
  End Sub


End Class
