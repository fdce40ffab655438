' Reads and writes address book contacts and the rows tied to them through stored procedures,
' using the command state inherited from SYSATRABase. Each call sets the shared SQL field, calls
' InitializeCommand, adds parameters and then executes or fills, and every other lookup, such as
' GetNextUniqueCode, runs before SQL is set. Saving a contact writes its own row first;
' SaveContactChildren then replaces or saves each child set under the same code. GetContactInfo
' rebuilds that object graph, so the string forms it produces, such as the quoted
' RelatedEntryTypes list, are the forms the save path expects back. Profiles, custom attributes,
' entity members, action plans and zip codes go through their own data classes, and with Option
' Strict Off values such as IIf results reach typed parameters by implicit conversion.
Option Strict Off
Option Explicit On

Imports FenriLio

''' <summary>
''' Data access for address book contacts (tblAddressBook) and what hangs on them: locations, entry
''' types, profiles, custom attributes, entity members, action plans, activities, the users who own
''' or watch a contact (tblABookRelatedUsers) and the zip code list. Every call follows the same
''' order as the other SYSATRA classes: set SQL, InitializeCommand, add parameters, then execute or
''' fill.
''' </summary>
Public Class SYSATRAAddressBook
    Inherits SYSATRABase

    ''' <summary>
    ''' Both values are handed to the base class unchanged; the helper data classes made later in
    ''' this file are built from gCompany and gApplication.
    ''' </summary>
    Public Sub New(ByVal Company As String, ByVal Application As String)
        MyBase.New(Company, Application)
    End Sub

    ''' <summary>
    ''' Only forwards to the base Dispose; the class declares no fields of its own to release.
    ''' </summary>
    Overloads Sub Dispose()
        MyBase.Dispose()
    End Sub

#Region "Contact"
    ''' <summary>
    ''' Writes a new contact and its child rows. A contact without a code gets the next one; a code
    ''' given (a user's own contact) is kept. The creator becomes the contact's owner. Returns the
    ''' code, which is also left in Contact.UniqueCode.
    ''' </summary>
    Public Function SaveContactInfo(ByVal CurrentUser As String, ByVal Contact As clsAddressBook) As Integer
        ' Val turns "", Nothing, "0" and non-numeric text into 0, so each of these gets a fresh
        ' code from GetNextUniqueCode. A code such as 57, already set for a user's own contact, is
        ' kept. The code is fixed here, before the contact row and every child row are written
        ' with it.
        If Val(Contact.UniqueCode) = 0 Then
            Contact.UniqueCode = GetNextUniqueCode("tblAddressBook", "ABookUniqueCode")
        End If
        ' Appending "" makes a Nothing value compare equal to "", so only blank audit fields are
        ' filled and values already on the object are kept.
        If Contact.WhoEntered & "" = "" Then Contact.WhoEntered = CurrentUser
        ' Timestamps are built as text in the M/d/yyyy h:mm:ss tt form from GetNow and pass
        ' through SqlFormatDateValue into a DateTime parameter; every stamp in this file uses the
        ' same form.
        If Contact.DateTimeEntered & "" = "" Then Contact.DateTimeEntered = GlobalFunctions.GetNow("M/d/yyyy h:mm:ss tt")

        ' The contact row is written before SaveContactChildren, so every child written next
        ' carries the code this row has.
        SQL = "usp_SaveContactInfo"
        InitializeCommand()
        ' AddContactParameters adds the full parameter set for all three contact types, so the
        ' insert and update procedures share one list. A parameter added or removed there must be
        ' matched in both procedures.
        AddContactParameters(Contact)
        ExecuteStoredProcedure()

        SaveContactChildren(Contact)
        ' With a blank CurrentUser the contact gets no owner link. Otherwise the creator is linked
        ' with AsOwner True, through the same call that restores a removed link.
        If CurrentUser & "" <> "" Then AddToMyContacts(Contact.UniqueCode, CurrentUser, True)

        Return Contact.UniqueCode
    End Function

    ''' <summary>
    ''' Rewrites the contact row and its child rows; the modifier and time are stamped here.
    ''' </summary>
    Public Function UpdateContactInfo(ByVal CurrentUser As String, ByVal Contact As clsAddressBook) As Boolean
        ' Only the modifier fields are stamped. WhoEntered and DateTimeEntered are sent back as
        ' they sit on the object, so whatever the caller left there is what the update writes.
        Contact.WhoModified = CurrentUser
        Contact.DateTimeModified = GlobalFunctions.GetNow("M/d/yyyy h:mm:ss tt")

        SQL = "usp_UpdateContactInfo"
        InitializeCommand()
        AddContactParameters(Contact)
        ExecuteStoredProcedure()

        ' Children are rewritten on every update. A collection left Nothing is skipped, but entry
        ' types are always deleted and re-added from RelatedEntryTypes.
        SaveContactChildren(Contact)
        ' Always True once the calls return; the result carries no row count.
        Return True
    End Function

    ''' <summary>
    ''' Adds three groups in a fixed order: fields every contact has, the 24 individual fields, then
    ''' the six company and entity fields. Every group is added whatever the type, so the parameter
    ''' count never varies.
    ''' </summary>
    Private Sub AddContactParameters(ByVal Contact As clsAddressBook)
        ' The entity type comes from the object's runtime class rather than a stored field, so the
        ' class of the object alone decides the type written.
        Dim entitytype As Enums.eABookEntityTypes = GetEntityType(Contact)

        AddParameter("@ABookUniqueCode", SqlDbType.Int, 4, Contact.UniqueCode)
        AddParameter("@ABookEntityTypeUC_FK", SqlDbType.Int, 4, CInt(entitytype))
        AddParameter("@ABookFileAs", SqlDbType.VarChar, 255, SqlFormatCharValue(Contact.FileAs))
        AddParameter("@ABookCompanyName", SqlDbType.VarChar, 255, SqlFormatCharValue(Contact.CompanyName))
        AddParameter("@ABookStatusUC_FK", SqlDbType.Int, 4, SqlFormatNumberValue(Contact.StatusUC_FK, False, -1))
        AddParameter("@ABookNotes", SqlDbType.VarChar, 8000, SqlFormatCharValue(Contact.Notes))
        AddParameter("@ABookMainPhoneField", SqlDbType.VarChar, 50, SqlFormatCharValue(Contact.MainPhoneField))
        AddParameter("@ABookImportBatchUC_FK", SqlDbType.Int, 4, SqlFormatNumberValue(Contact.ABookImportBatchUC_FK, False, -1))
        AddParameter("@ABookIsPrivate", SqlDbType.Bit, 2, SqlFormatBooleanValue(Contact.IsPrivate, False))
        AddParameter("@ABookLastVerified", SqlDbType.DateTime, 16, SqlFormatDateValue(Contact.LastVerified))
        AddParameter("@ABookWhoEntered", SqlDbType.VarChar, 100, SqlFormatCharValue(Contact.WhoEntered))
        AddParameter("@ABookEnterDTStamp", SqlDbType.DateTime, 16, SqlFormatDateValue(Contact.DateTimeEntered))
        AddParameter("@ABookWhoEdit", SqlDbType.VarChar, 100, SqlFormatCharValue(Contact.WhoModified))
        AddParameter("@ABookEditDTStamp", SqlDbType.DateTime, 16, SqlFormatDateValue(Contact.DateTimeModified))
        AddParameter("@Email1", SqlDbType.VarChar, 255, SqlFormatCharValue(Contact.EMail1))
        AddParameter("@Email2", SqlDbType.VarChar, 255, SqlFormatCharValue(Contact.EMail2))
        AddParameter("@Email3", SqlDbType.VarChar, 255, SqlFormatCharValue(Contact.EMail3))
        AddParameter("@URL", SqlDbType.VarChar, 255, SqlFormatCharValue(Contact.URL))
        AddParameter("@PhoneBusiness1", SqlDbType.VarChar, 50, SqlFormatCharValue(Contact.PhoneBusiness1))
        AddParameter("@PhoneBusinessFax", SqlDbType.VarChar, 50, SqlFormatCharValue(Contact.PhoneBusinessFax))

        ' Individual fields; a company or entity sends them as NULL.
        Dim ind As clsAddressBookIndividual = TryCast(Contact, clsAddressBookIndividual)
        ' A company or entity gets a fresh, unfilled individual object, so the 24 individual
        ' parameters below are still added, all taken from that blank object.
        If ind Is Nothing Then ind = New clsAddressBookIndividual
        AddParameter("@ABookSalutation", SqlDbType.VarChar, 50, SqlFormatCharValue(ind.Salutation))
        AddParameter("@ABookFirstName", SqlDbType.VarChar, 100, SqlFormatCharValue(ind.FirstName))
        AddParameter("@ABookMiddleName", SqlDbType.VarChar, 100, SqlFormatCharValue(ind.MiddleName))
        AddParameter("@ABookLastName", SqlDbType.VarChar, 100, SqlFormatCharValue(ind.LastName))
        AddParameter("@ABookSuffix", SqlDbType.VarChar, 50, SqlFormatCharValue(ind.Suffix))
        AddParameter("@ABookCorpTitle", SqlDbType.VarChar, 100, SqlFormatCharValue(ind.CorpTitle))
        AddParameter("@ABookPhoneLayout", SqlDbType.VarChar, 4000, SqlFormatCharValue(ind.PhoneLayout))
        AddParameter("@PhoneAssistant", SqlDbType.VarChar, 50, SqlFormatCharValue(ind.PhoneAssistant))
        AddParameter("@PhoneBusiness2", SqlDbType.VarChar, 50, SqlFormatCharValue(ind.PhoneBusiness2))
        AddParameter("@PhoneCallback", SqlDbType.VarChar, 50, SqlFormatCharValue(ind.PhoneCallback))
        AddParameter("@PhoneCar", SqlDbType.VarChar, 50, SqlFormatCharValue(ind.PhoneCar))
        AddParameter("@PhoneCompany", SqlDbType.VarChar, 50, SqlFormatCharValue(ind.PhoneCompany))
        AddParameter("@PhoneHome", SqlDbType.VarChar, 50, SqlFormatCharValue(ind.PhoneHome))
        AddParameter("@PhoneHome2", SqlDbType.VarChar, 50, SqlFormatCharValue(ind.PhoneHome2))
        AddParameter("@PhoneHomeFax", SqlDbType.VarChar, 50, SqlFormatCharValue(ind.PhoneHomeFax))
        AddParameter("@PhoneISDN", SqlDbType.VarChar, 50, SqlFormatCharValue(ind.PhoneISDN))
        AddParameter("@PhoneMobile", SqlDbType.VarChar, 50, SqlFormatCharValue(ind.PhoneMobile))
        AddParameter("@PhoneOther", SqlDbType.VarChar, 50, SqlFormatCharValue(ind.PhoneOther))
        AddParameter("@PhoneOtherFax", SqlDbType.VarChar, 50, SqlFormatCharValue(ind.PhoneOtherFax))
        AddParameter("@PhonePager", SqlDbType.VarChar, 50, SqlFormatCharValue(ind.PhonePager))
        AddParameter("@PhonePrimary", SqlDbType.VarChar, 50, SqlFormatCharValue(ind.PhonePrimary))
        AddParameter("@PhoneRadio", SqlDbType.VarChar, 50, SqlFormatCharValue(ind.PhoneRadio))
        AddParameter("@PhoneTelex", SqlDbType.VarChar, 50, SqlFormatCharValue(ind.PhoneTelex))
        AddParameter("@PhoneTTYTDD", SqlDbType.VarChar, 50, SqlFormatCharValue(ind.PhoneTTYTDD))

        ' Company and entity fields.
        Dim code, description, tollfree, maincontact, addressto, owningtype As String
        ' Company is tested before entity, the same order GetEntityType uses, so the type sent and
        ' the fields read always agree. For an individual none of the six variables is assigned,
        ' so all stay Nothing. A company never sets owningtype and an entity never sets addressto,
        ' so those also stay Nothing before the shared formatting below.
        If TypeOf Contact Is clsAddressBookCompany Then
            Dim com As clsAddressBookCompany = CType(Contact, clsAddressBookCompany)
            code = com.ABookCompanyEntityCode : description = com.ABookCompanyEntityDescription : tollfree = com.PhoneTollFree
            maincontact = com.ABookMainContactUC_FK : addressto = com.ABookAddressToContactUC_FK
        ElseIf TypeOf Contact Is clsAddressBookEntity Then
            Dim ent As clsAddressBookEntity = CType(Contact, clsAddressBookEntity)
            code = ent.ABookCompanyEntityCode : description = ent.ABookCompanyEntityDescription : tollfree = ent.PhoneTollFree
            maincontact = ent.ABookMainContactUC_FK : owningtype = ent.ABookOwningEntityTypeUC_FK
        End If
        AddParameter("@ABookCompanyEntityCode", SqlDbType.VarChar, 50, SqlFormatCharValue(code))
        AddParameter("@ABookCompanyEntityDescription", SqlDbType.VarChar, 255, SqlFormatCharValue(description))
        AddParameter("@ABookCompanyEntityTollFreeNumber", SqlDbType.VarChar, 50, SqlFormatCharValue(tollfree))
        AddParameter("@ABookMainContactUC_FK", SqlDbType.Int, 4, SqlFormatNumberValue(maincontact, False, -1))
        AddParameter("@ABookAddressToContactUC_FK", SqlDbType.Int, 4, SqlFormatNumberValue(addressto, False, -1))
        AddParameter("@ABookOwningEntityTypeUC_FK", SqlDbType.Int, 4, SqlFormatNumberValue(owningtype, False, -1))
    End Sub

    ''' <summary>
    ''' Company is checked first, then entity. The base class and anything else fall through to
    ''' individual, matching the Case Else in GetContactInfo.
    ''' </summary>
    Private Function GetEntityType(ByVal Contact As clsAddressBook) As Enums.eABookEntityTypes
        If TypeOf Contact Is clsAddressBookCompany Then Return Enums.eABookEntityTypes.eCompany
        If TypeOf Contact Is clsAddressBookEntity Then Return Enums.eABookEntityTypes.eEntity
        Return Enums.eABookEntityTypes.eIndividual
    End Function

    ''' <summary>
    ''' Locations, entry types, profiles, custom attributes, entity members and action plans, each
    ''' through the class that owns its table.
    ''' </summary>
    Private Sub SaveContactChildren(ByVal Contact As clsAddressBook)
        Dim i As Integer

        ' MainLocation is saved only when it exists and reports itself non-empty, and it is always
        ' sent with DefaultAddress True. The other locations keep whatever DefaultAddress they
        ' carry.
        If Not Contact.MainLocation Is Nothing AndAlso Contact.MainLocation.IsNotEmpty Then
            ' Each location's ABUniqueCode_FK is overwritten with the contact's code, so locations
            ' built before the contact had a code still attach to it.
            Contact.MainLocation.ABUniqueCode_FK = Contact.UniqueCode
            Contact.MainLocation.DefaultAddress = True
            SaveContactLocation(Contact.MainLocation)
        End If
        ' GetLocationData(i) is called twice per pass. Both calls must return the same object for
        ' the FK set by the first to be saved by the second.
        For i = 0 To Contact.GetLocationCount - 1
            Contact.GetLocationData(i).ABUniqueCode_FK = Contact.UniqueCode
            SaveContactLocation(Contact.GetLocationData(i))
        Next

        ' Every entry-type row for the contact is removed before the list is re-added, so the list
        ' replaces rather than merges. An empty or Nothing RelatedEntryTypes leaves the contact
        ' with no entry types.
        SQL = "usp_DeleteABookEntryTypeDetail"
        InitializeCommand()
        AddParameter("@ABookUniqueCode_FK", SqlDbType.Int, 4, Contact.UniqueCode)
        ExecuteStoredProcedure()
        ' The program's windows and imports hand the contact types on as RelatedEntryTypes, each code in quotes.
        For Each entrytype As String In Split(Replace(Contact.RelatedEntryTypes & "", "'", ""), ",")
            If Trim(entrytype) <> "" Then
                SQL = "usp_AddABookEntryTypeDetail"
                InitializeCommand()
                AddParameter("@ABookUniqueCode_FK", SqlDbType.Int, 4, Contact.UniqueCode)
                ' The entry-type code is sent as trimmed text in a VarChar parameter; it is not
                ' converted to a number here.
                AddParameter("@ABookEntryTypeUC_FK", SqlDbType.VarChar, 50, Trim(entrytype))
                ExecuteStoredProcedure()
            End If
        Next

        ' Each collection left Nothing is skipped and its stored rows stay as they are. A
        ' collection that is present goes to its owning class with the contact's code, which
        ' SaveContactInfo has already fixed; custom attributes are keyed by eContactTable plus
        ' that code.
        If Not Contact.ProfileCollection Is Nothing Then
            Dim daprofile As New SRDAABookProfile(gCompany, gApplication)
            daprofile.SaveABookProfileCollection(Contact.UniqueCode, Contact.ProfileCollection)
        End If
        If Not Contact.CustomAttributeCollection Is Nothing Then
            Dim dacustom As New SYSATRACustomAttribute(gCompany, gApplication)
            dacustom.SaveCustomAttributeCollection(Enums.eTables.eContactTable, Contact.UniqueCode, Contact.CustomAttributeCollection)
        End If
        ' Entity members are written only for an entity. The entity's main contact code goes
        ' through Val, so a blank code becomes 0.
        If TypeOf Contact Is clsAddressBookEntity AndAlso Not Contact.MemberEntityCollection Is Nothing Then
            Dim damember As New SYSATRAEntityMember(gCompany, gApplication)
            damember.SaveEntityMemberCollectionOnEntity(Contact.UniqueCode, Contact.MemberEntityCollection, Val(CType(Contact, clsAddressBookEntity).ABookMainContactUC_FK))
        End If
        If Not Contact.ActionPlanCollection Is Nothing Then
            Dim daplan As New SYSATRAAddressBookActionPlan(gCompany, gApplication)
            daplan.SaveABookActionPlanCollection(Contact.UniqueCode, Contact.ActionPlanCollection)
        End If
        ' Only an individual or a company carries a company-contact list, so an entity save leaves
        ' tblCompanyContacts untouched.
        If TypeOf Contact Is clsAddressBookIndividual Then
            SaveCompanyContacts(Contact.UniqueCode, CType(Contact, clsAddressBookIndividual).ContactCompanyUCList, True)
        ElseIf TypeOf Contact Is clsAddressBookCompany Then
            SaveCompanyContacts(Contact.UniqueCode, CType(Contact, clsAddressBookCompany).CompanyContactUCList, False)
        End If
    End Sub

    ''' <summary>
    ''' One side's pairs of tblCompanyContacts as its list names them: a person's companies (isPerson) or a
    ''' company's contacts. A list left Nothing keeps the pairs; codes that are not above 0 are skipped.
    ''' </summary>
    Private Sub SaveCompanyContacts(ByVal ABookUC As Integer, ByVal UCList As String, ByVal isPerson As Boolean)
        ' Nothing leaves the pairs alone, but "" is a real empty list. The delete still runs, and
        ' Split gives one blank item that fails the Val test, so every pair on this side is
        ' removed and none is added.
        If UCList Is Nothing Then Exit Sub
        SQL = "usp_DeleteCompanyContacts"
        InitializeCommand()
        ' Only rows holding this code in the column for its own side are deleted: the contact
        ' column for a person, the company column for a company.
        AddParameter(IIf(isPerson, "@ContactABookUC_FK", "@CompanyABookUC_FK"), SqlDbType.Int, 4, ABookUC)
        ExecuteStoredProcedure()
        For Each uc As String In Split(UCList, ",")
            ' Example for person 12 with "5,,8,-1": rows with contact 12 are deleted, then
            ' (contact 12, company 5) and (contact 12, company 8) are added. The blank item and -1
            ' fail Val > 0.
            If Val(uc) > 0 Then
                SQL = "usp_AddCompanyContact"
                InitializeCommand()
                ' The two IIf calls swap the codes, so the contact column always holds the person
                ' and the company column the company, whichever side is saving.
                AddParameter("@ContactABookUC_FK", SqlDbType.Int, 4, IIf(isPerson, ABookUC, CInt(Val(uc))))
                AddParameter("@CompanyABookUC_FK", SqlDbType.Int, 4, IIf(isPerson, CInt(Val(uc)), ABookUC))
                ExecuteStoredProcedure()
            End If
        Next
    End Sub

    ''' <summary>
    ''' Builds the individual, company or entity the row's entity type names, with its locations,
    ''' entry types, profiles, custom attributes, entity members and action plans. Returns Nothing
    ''' when no contact has the code.
    ''' </summary>
    Public Function GetContactInfo(ByVal UniqueCode As Integer) As clsAddressBook
        Dim dt As New DataTable
        Dim dr As DataRow
        Dim contact As clsAddressBook

        SQL = "usp_GetContactInfo"
        InitializeCommand()
        AddParameter("@ABookUniqueCode", SqlDbType.Int, 4, UniqueCode)
        FillDataTable(dt)
        ' An unknown code gives Nothing here, while GetActivity returns an empty object instead.
        If dt.Rows.Count = 0 Then Return Nothing
        dr = dt.Rows(0)

        ' Val of a NULL entity type gives 0, which matches neither enum case, so such a row is
        ' read as an individual.
        Select Case CInt(Val(dr("ABookEntityTypeUC_FK") & ""))
            Case Enums.eABookEntityTypes.eCompany
                Dim com As New clsAddressBookCompany
                com.ABookCompanyEntityCode = dr("ABookCompanyEntityCode") & ""
                com.ABookCompanyEntityDescription = dr("ABookCompanyEntityDescription") & ""
                com.PhoneTollFree = dr("ABookCompanyEntityTollFreeNumber") & ""
                com.ABookMainContactUC_FK = dr("ABookMainContactUC_FK") & ""
                com.ABookAddressToContactUC_FK = dr("ABookAddressToContactUC_FK") & ""
                contact = com
            Case Enums.eABookEntityTypes.eEntity
                Dim ent As New clsAddressBookEntity
                ent.ABookCompanyEntityCode = dr("ABookCompanyEntityCode") & ""
                ent.ABookCompanyEntityDescription = dr("ABookCompanyEntityDescription") & ""
                ent.PhoneTollFree = dr("ABookCompanyEntityTollFreeNumber") & ""
                ent.ABookMainContactUC_FK = dr("ABookMainContactUC_FK") & ""
                ent.ABookOwningEntityTypeUC_FK = dr("ABookOwningEntityTypeUC_FK") & ""
                contact = ent
            Case Else
                Dim ind As New clsAddressBookIndividual
                ind.Salutation = dr("ABookSalutation") & ""
                ind.FirstName = dr("ABookFirstName") & ""
                ind.MiddleName = dr("ABookMiddleName") & ""
                ind.LastName = dr("ABookLastName") & ""
                ind.Suffix = dr("ABookSuffix") & ""
                ind.CorpTitle = dr("ABookCorpTitle") & ""
                ind.PhoneLayout = dr("ABookPhoneLayout") & ""
                ind.PhoneAssistant = dr("PhoneAssistant") & ""
                ind.PhoneBusiness2 = dr("PhoneBusiness2") & ""
                ind.PhoneCallback = dr("PhoneCallback") & ""
                ind.PhoneCar = dr("PhoneCar") & ""
                ind.PhoneCompany = dr("PhoneCompany") & ""
                ind.PhoneHome = dr("PhoneHome") & ""
                ind.PhoneHome2 = dr("PhoneHome2") & ""
                ind.PhoneHomeFax = dr("PhoneHomeFax") & ""
                ind.PhoneISDN = dr("PhoneISDN") & ""
                ind.PhoneMobile = dr("PhoneMobile") & ""
                ind.PhoneOther = dr("PhoneOther") & ""
                ind.PhoneOtherFax = dr("PhoneOtherFax") & ""
                ind.PhonePager = dr("PhonePager") & ""
                ind.PhonePrimary = dr("PhonePrimary") & ""
                ind.PhoneRadio = dr("PhoneRadio") & ""
                ind.PhoneTelex = dr("PhoneTelex") & ""
                ind.PhoneTTYTDD = dr("PhoneTTYTDD") & ""
                contact = ind
        End Select

        ' The code comes from the argument, not the row. Columns read with & "" turn DBNull into
        ' "", so none of these assignments fails on a NULL.
        contact.UniqueCode = UniqueCode
        contact.FileAs = dr("ABookFileAs") & ""
        contact.CompanyName = dr("ABookCompanyName") & ""
        ' Val turns a NULL status into 0. The status code, description and type come from the same
        ' row, so usp_GetContactInfo must return them alongside the contact columns.
        contact.StatusUC_FK = Val(dr("ABookStatusUC_FK") & "")
        contact.StatusCode = dr("StatusCode") & ""
        contact.StatusDescription = dr("StatusDescription") & ""
        contact.StatusType = dr("StatusType") & ""
        contact.Notes = dr("ABookNotes") & ""
        contact.MainPhoneField = dr("ABookMainPhoneField") & ""
        ' The import batch key and the date columns are kept as text, with NULL as "", so saving
        ' the object again sends them back through the same Sql format helpers as any save.
        contact.ABookImportBatchUC_FK = dr("ABookImportBatchUC_FK") & ""
        contact.IsPrivate = GetBooleanFromString(dr("ABookIsPrivate") & "")
        contact.LastVerified = dr("ABookLastVerified") & ""
        contact.Deleted = GetBooleanFromString(dr("ABookDeleted") & "")
        contact.WhoEntered = dr("ABookWhoEntered") & ""
        contact.DateTimeEntered = dr("ABookEnterDTStamp") & ""
        contact.WhoModified = dr("ABookWhoEdit") & ""
        contact.DateTimeModified = dr("ABookEditDTStamp") & ""
        contact.EMail1 = dr("Email1") & ""
        contact.EMail2 = dr("Email2") & ""
        contact.EMail3 = dr("Email3") & ""
        contact.URL = dr("URL") & ""
        contact.PhoneBusiness1 = dr("PhoneBusiness1") & ""
        contact.PhoneBusinessFax = dr("PhoneBusinessFax") & ""
        contact.RelatedContacts = dr("ABookRelatedContacts") & ""
        ' The row is fully read into the DataTable before these calls, so running further
        ' procedures on the shared command does not disturb it. OwnerID gets every owner from
        ' JoinUsers, e.g. "ann,bob" for two.
        contact.OwnerID = GetContactOwner(UniqueCode)
        ' The newest activity, as one line, comes from GetContactActivityInfo; it is "" when the
        ' contact has none.
        contact.LastActivityInfo = GetContactActivityInfo(UniqueCode)

        ' Passed ByRef but only filled in place: MainLocation comes from the default row and the
        ' rest go into the location list.
        GetContactLocationArray(UniqueCode, contact)

        Dim entrytypes As String = ""
        ' Reads Tables(0) of the on-contact entry-type DataSet and joins each ABookEntryTypeUC
        ' with commas, so rows 3 and 7 give "3,7".
        For Each row As DataRow In GetABookEntryType(UniqueCode).Tables(0).Rows
            entrytypes &= IIf(entrytypes = "", "", ",") & row("ABookEntryTypeUC")
        Next
        ' EntryTypes keeps the bare list, and RelatedEntryTypes gets the quoted form "'3','7'".
        ' SaveContactChildren strips that back to 3 and 7, so reading a contact and saving it
        ' again keeps the same entry types.
        contact.EntryTypes = entrytypes
        ' quoted, as the contact window lists them (ABookEntryTypeUC IN (...))
        contact.RelatedEntryTypes = IIf(entrytypes = "", "", "'" & Replace(entrytypes, ",", "','") & "'")

        ' These collections are always assigned. Entity members are loaded only for an entity,
        ' matching the save, which writes members only for an entity.
        contact.ProfileCollection = New SRDAABookProfile(gCompany, gApplication).GetABookProfileCollection(UniqueCode)
        contact.CustomAttributeCollection = New SYSATRACustomAttribute(gCompany, gApplication).GetCustomAttributeCollection(Enums.eTables.eContactTable, UniqueCode)
        If TypeOf contact Is clsAddressBookEntity Then
            contact.MemberEntityCollection = New SYSATRAEntityMember(gCompany, gApplication).GetEntityMemberCollectionOnEntity(UniqueCode)
        End If
        contact.ActionPlanCollection = New SYSATRAAddressBookActionPlan(gCompany, gApplication).GetABookActionPlanCollection(UniqueCode)

        ' A person's companies, a company's contacts.
        Dim ucs As String = ""
        ' The procedure returns pairs from both sides, and a row is kept only when this contact
        ' sits in the column for its own type. Company 40 with rows (contact 12, company 40) and
        ' (contact 15, company 40) gets "12,15". An entity matches neither branch.
        For Each row As DataRow In GetABookTable("usp_GetCompanyContacts", UniqueCode).Rows
            If TypeOf contact Is clsAddressBookIndividual AndAlso Val(row("ContactABookUC_FK") & "") = UniqueCode Then
                ucs &= IIf(ucs = "", "", ",") & row("CompanyABookUC_FK")
            ElseIf TypeOf contact Is clsAddressBookCompany AndAlso Val(row("CompanyABookUC_FK") & "") = UniqueCode Then
                ucs &= IIf(ucs = "", "", ",") & row("ContactABookUC_FK")
            End If
        Next
        ' The lists are set even when empty, so a later save of this object deletes and re-adds
        ' the same pairs rather than skipping the step.
        If TypeOf contact Is clsAddressBookIndividual Then CType(contact, clsAddressBookIndividual).ContactCompanyUCList = ucs
        If TypeOf contact Is clsAddressBookCompany Then CType(contact, clsAddressBookCompany).CompanyContactUCList = ucs

        Return contact
    End Function

    ''' <summary>
    ''' Marks the contact deleted (ABookDeleted) and records who did it; the row stays.
    ''' </summary>
    Public Function DeleteContact(ByVal ContactUC As Integer, ByVal UserID As String) As Boolean
        SQL = "usp_DeleteContact"
        InitializeCommand()
        AddParameter("@ABookUniqueCode", SqlDbType.Int, 4, ContactUC)
        AddParameter("@UserID", SqlDbType.VarChar, 100, UserID)
        ExecuteStoredProcedure()
        ' Always True once the procedure returns; GetContactInfo exposes the flag as Deleted.
        Return True
    End Function

    ''' <summary>
    ''' The file-as name of one contact, or "" when there is none (code 0 included).
    ''' </summary>
    Public Function GetABookFileAsName(ByVal ABookUC As Long) As String
        Return GetABookValue("usp_GetABookFileAsName", ABookUC)
    End Function

    Public Function GetABookNotes(ByVal ABookUC As Integer) As String
        Return GetABookValue("usp_GetABookNotes", ABookUC)
    End Function

    ''' <summary>
    ''' The number held in the phone field that the contact's ABookMainPhoneField names.
    ''' </summary>
    Public Function GetABookMainPhoneNumber(ByVal ABookUC As Long) As String
        Return GetABookValue("usp_GetABookMainPhoneNumber", ABookUC)
    End Function

    ''' <summary>
    ''' The comma list of related contact codes stored on the contact.
    ''' </summary>
    Public Function GetContactRelatedContacts(ByVal ContactUC As Long) As String
        Return GetABookValue("usp_GetContactRelatedContacts", ContactUC)
    End Function

    Public Function SaveContactRelatedContacts(ByVal ContactUC As Long, ByVal RelatedContactUCs As String) As Boolean
        SQL = "usp_SaveContactRelatedContacts"
        InitializeCommand()
        AddParameter("@ABookUniqueCode", SqlDbType.Int, 4, ContactUC)
        ' The list is stored as given, e.g. "12,15"; no code in it is checked or parsed here.
        AddParameter("@ABookRelatedContacts", SqlDbType.VarChar, 4000, SqlFormatCharValue(RelatedContactUCs))
        ExecuteStoredProcedure()
        Return True
    End Function

    ''' <summary>
    ''' Runs a procedure that takes one contact code and returns one value; "" when no row or NULL.
    ''' </summary>
    Private Function GetABookValue(ByVal procedure As String, ByVal ABookUC As Long) As String
        Dim dt As New DataTable
        SQL = procedure
        InitializeCommand()
        AddParameter("@ABookUniqueCode", SqlDbType.Int, 4, ABookUC)
        FillDataTable(dt)
        ' Only the first column of the first row is read; any further rows or columns are ignored,
        ' and & "" turns a NULL into "".
        If dt.Rows.Count = 0 Then Return ""
        Return dt.Rows(0)(0) & ""
    End Function

    Public Function IsContactMainContact(ByVal UniqueCode As Integer) As Boolean
        ' True when the procedure returns any row at all; the row's contents are not read.
        Return GetABookTable("usp_IsContactMainContact", UniqueCode).Rows.Count > 0
    End Function

    Public Function IsContactUser(ByVal UniqueCode As Integer) As Boolean
        ' The same any-row test as IsContactMainContact.
        Return GetABookTable("usp_IsContactUser", UniqueCode).Rows.Count > 0
    End Function

    Public Function GetABookCompanEntityInfo(ByVal ABookUC As Integer) As DataTable
        Return GetABookTable("usp_GetABookCompanyEntityInfo", ABookUC)
    End Function

    ''' <summary>
    ''' Shared by several lookups. The DataTable is new on each call and has no rows for an unknown
    ''' code.
    ''' </summary>
    Private Function GetABookTable(ByVal procedure As String, ByVal ABookUC As Long) As DataTable
        Dim dt As New DataTable
        SQL = procedure
        InitializeCommand()
        AddParameter("@ABookUniqueCode", SqlDbType.Int, 4, ABookUC)
        FillDataTable(dt)
        Return dt
    End Function

    Public Function UpdateLastVerified(ByVal ABookUC As Integer) As Boolean
        SQL = "usp_UpdateABookLastVerified"
        InitializeCommand()
        AddParameter("@ABookUniqueCode", SqlDbType.Int, 4, ABookUC)
        ' The verify time is the current time from GetNow in the same text form as the other
        ' stamps, never a value from the caller.
        AddParameter("@ABookLastVerified", SqlDbType.DateTime, 16, GlobalFunctions.GetNow("M/d/yyyy h:mm:ss tt"))
        ExecuteStoredProcedure()
        Return True
    End Function

    ''' <summary>
    ''' Moves everything that points at contact UC1 over to MainUC, then deletes UC1.
    ''' </summary>
    Public Function ReplaceContactInformation(ByVal MainUC As Long, ByVal UC1 As Long) As Boolean
        SQL = "usp_ReplaceContactInformation"
        InitializeCommand()
        ' MainUC goes to @MainABookUniqueCode and UC1 to @ABookUniqueCode, so swapping the
        ' arguments would keep UC1 and remove MainUC.
        AddParameter("@MainABookUniqueCode", SqlDbType.Int, 4, MainUC)
        AddParameter("@ABookUniqueCode", SqlDbType.Int, 4, UC1)
        ExecuteStoredProcedure()
        Return True
    End Function

    ''' <summary>
    ''' Contacts that share a file-as name, a first and last name, or an email with another contact.
    ''' </summary>
    Public Function DuplicateContactScan() As DataSet
        ' Takes no parameters, so the whole address book is scanned in one call; the result table
        ' is named ContactsList.
        SQL = "usp_DuplicateContactScan"
        InitializeCommand()
        Return GetDataSet("ContactsList")
    End Function

    ''' <summary>
    ''' Contacts of the given entry type (all when empty), limited to the user's contacts and teams
    ''' the way the user's rights and team settings ask.
    ''' </summary>
    Public Function GetContacts(ByVal pEntryType As String, ByVal pUserID As String, ByVal ts As clsAdmin.clsTeamSettings, ByVal teamucs As String, Optional ByVal pOnlyMyContacts As Boolean = False, Optional ByVal IncludeLeads As Boolean = False) As DataSet
        SQL = "usp_GetABookAllInfo_ByEntryType"
        InitializeCommand()
        ' Nothing is sent as "" for both the entry type and the user.
        AddParameter("@EntryType", SqlDbType.VarChar, 100, pEntryType & "")
        AddParameter("@UserID", SqlDbType.VarChar, 4000, pUserID & "")
        AddParameter("@OnlyMyContacts", SqlDbType.Bit, 2, SqlFormatBooleanValue(pOnlyMyContacts, False))
        AddParameter("@IncludeLeads", SqlDbType.Bit, 2, SqlFormatBooleanValue(IncludeLeads, False))
        AddParameter("@TeamString", SqlDbType.VarChar, 4000, GetTeamString(ts, teamucs))
        Return GetDataSet("usp_GetABookAllInfo_ByEntryType")
    End Function

    ''' <summary>
    ''' The team list the procedures filter on, by the rule SRDAABookProfile.SearchProfile uses.
    ''' </summary>
    Private Function GetTeamString(ByVal ts As clsAdmin.clsTeamSettings, ByVal teamucs As String) As String
        ' Traced cases: with no settings or teams disabled the result is "0". With FilterByTeams,
        ' teamucs "4,9" gives "4,9" and "" gives "". Otherwise "4,9" gives "0,4,9" and "" gives
        ' "0", so outside FilterByTeams the list always starts with 0.
        If ts Is Nothing OrElse Not GetBooleanFromString(ts.EnableTeams) Then Return "0"
        If GetBooleanFromString(ts.FilterByTeams) Then Return teamucs & ""
        Return "0" & IIf(teamucs & "" = "", "", ",") & teamucs
    End Function

    ''' <summary>
    ''' Runs SQL that SRBLAddressBook.GetContactsForUserSQL built.
    ''' </summary>
    Public Function GetContactsForUser(ByVal sql As String) As DataTable
        ' The text is run as given. No parameters are added, so every value must already be inside
        ' it.
        Return GetDataTable(sql)
    End Function
#End Region

#Region "Locations, entry types, location types"
    ''' <summary>
    ''' Loads the contact's locations into its list; the default one is also its MainLocation.
    ''' </summary>
    Public Sub GetContactLocationArray(ByVal UniqueCode As Integer, ByRef Contact As clsAddressBook)
        ' An unknown code yields no rows, so only the clear below takes effect.
        Dim dt As DataTable = GetABookTable("usp_GetContactLocations", UniqueCode)

        ' Cleared first, so a second load of the same object does not double its locations.
        Contact.ClearLocationArray()
        For Each dr As DataRow In dt.Rows
            Dim loc As New clsAddressBookLocation
            ' Val turns a NULL code into 0, which SaveContactLocation would then treat as a new
            ' location.
            loc.UniqueCode = Val(dr("ABookLocationUC") & "")
            loc.ABUniqueCode_FK = UniqueCode
            loc.LocationTypeUC_FK = dr("ABookLocationTypeUC_FK") & ""
            loc.Description = dr("ABookLocationTypeDescription") & ""
            loc.Address1 = dr("ABookLocationAddress1") & ""
            loc.Address2 = dr("ABookLocationAddress2") & ""
            loc.City = dr("ABookLocationCity") & ""
            loc.State = dr("ABookLocationState") & ""
            loc.ZipCode = dr("ABookLocationZipCode") & ""
            loc.DefaultAddress = GetBooleanFromString(dr("ABookLocationDefault") & "")
            loc.WhoEntered = dr("ABookLocationWhoEntered") & ""
            ' A date is assigned only when IsDate accepts the value; a NULL or bad stamp leaves
            ' the location's own default.
            If IsDate(dr("ABookLocationEnterDTStamp")) Then loc.DateTimeEntered = dr("ABookLocationEnterDTStamp")
            loc.WhoModified = dr("ABookLocationWhoEdit") & ""
            If IsDate(dr("ABookLocationEditDTStamp")) Then loc.DateTimeModified = dr("ABookLocationEditDTStamp")
            ' When more than one row is marked default, each later one replaces MainLocation, and
            ' the earlier ones end up in neither place.
            If loc.DefaultAddress Then Contact.MainLocation = loc Else Contact.AddLocation(loc)
        Next
    End Sub

    ''' <summary>
    ''' Adds the location when it has no code yet, else updates it.
    ''' </summary>
    Public Function SaveContactLocation(ByVal ContactLocation As clsAddressBookLocation) As Boolean
        ' Val of a blank or 0 code picks the insert path. The new code is stored on the object
        ' before the procedure runs, so a second save of the same object updates.
        If Val(ContactLocation.UniqueCode) = 0 Then
            ContactLocation.UniqueCode = GetNextUniqueCode("tblABookLocation", "ABookLocationUC")
            SQL = "usp_AddContactLocation"
        Else
            SQL = "usp_UpdateContactLocation"
        End If
        InitializeCommand()
        ' The add and update procedures take the same eleven parameters.
        AddParameter("@ABookLocationUC", SqlDbType.Int, 4, ContactLocation.UniqueCode)
        AddParameter("@ABookUniqueCode_FK", SqlDbType.Int, 4, ContactLocation.ABUniqueCode_FK)
        AddParameter("@ABookLocationTypeUC_FK", SqlDbType.VarChar, 50, SqlFormatCharValue(ContactLocation.LocationTypeUC_FK))
        AddParameter("@ABookLocationAddress1", SqlDbType.VarChar, 255, SqlFormatCharValue(ContactLocation.Address1))
        AddParameter("@ABookLocationAddress2", SqlDbType.VarChar, 255, SqlFormatCharValue(ContactLocation.Address2))
        AddParameter("@ABookLocationCity", SqlDbType.VarChar, 100, SqlFormatCharValue(ContactLocation.City))
        AddParameter("@ABookLocationState", SqlDbType.VarChar, 50, SqlFormatCharValue(ContactLocation.State))
        AddParameter("@ABookLocationZipCode", SqlDbType.VarChar, 20, SqlFormatCharValue(ContactLocation.ZipCode))
        AddParameter("@ABookLocationDefault", SqlDbType.Bit, 2, SqlFormatBooleanValue(ContactLocation.DefaultAddress, False))
        ' The who value is WhoModified when set, else WhoEntered, and the stamp is always the
        ' current time, so one who/stamp pair is sent to both procedures.
        AddParameter("@ABookLocationWho", SqlDbType.VarChar, 100, SqlFormatCharValue(IIf(ContactLocation.WhoModified & "" = "", ContactLocation.WhoEntered, ContactLocation.WhoModified)))
        AddParameter("@ABookLocationDTStamp", SqlDbType.DateTime, 16, GlobalFunctions.GetNow("M/d/yyyy h:mm:ss tt"))
        ExecuteStoredProcedure()
        Return True
    End Function

    ''' <summary>
    ''' Every entry type (tblABookEntryType).
    ''' </summary>
    Public Function GetABookEntryType() As DataSet
        ' The DataSet's table takes the procedure's name; GetContactInfo reads the on-contact
        ' overload by index, Tables(0).
        SQL = "usp_GetABookEntryTypes"
        InitializeCommand()
        Return GetDataSet("usp_GetABookEntryTypes")
    End Function

    ''' <summary>
    ''' The entry types assigned to one contact (tblABookEntryTypeDetail).
    ''' </summary>
    Public Function GetABookEntryType(ByVal ABookUC As Long) As DataSet
        SQL = "usp_GetABookEntryTypesOnContact"
        InitializeCommand()
        AddParameter("@ABookUniqueCode", SqlDbType.Int, 4, ABookUC)
        Return GetDataSet("usp_GetABookEntryTypesOnContact")
    End Function

    ''' <summary>
    ''' The location types, each with the contact's location of that type where it has one.
    ''' </summary>
    Public Function GetABookLocationType(ByVal ABookUC As Long) As DataSet
        SQL = "usp_GetABookLocationTypes"
        InitializeCommand()
        AddParameter("@ABookUniqueCode", SqlDbType.Int, 4, ABookUC)
        Return GetDataSet("usp_GetABookLocationTypes")
    End Function
#End Region

#Region "Owners and watchers (tblABookRelatedUsers)"
    ''' <summary>
    ''' Links the user to the contact, as owner or watcher; a link that was removed comes back.
    ''' </summary>
    Public Function AddToMyContacts(ByVal ContactUC As Integer, ByVal UserID As String, Optional ByVal AsOwner As Boolean = False) As Boolean
        SQL = "usp_AddToMyContacts"
        InitializeCommand()
        AddParameter("@ABookUC_FK", SqlDbType.Int, 4, ContactUC)
        AddParameter("@UserID_FK", SqlDbType.VarChar, 100, UserID)
        ' UserID is sent as given here, while RunRelatedUsers appends "". AsOwner defaults to
        ' False unless the caller asks for an owner link.
        AddParameter("@UserIsOwner", SqlDbType.Bit, 2, SqlFormatBooleanValue(AsOwner, False))
        ExecuteStoredProcedure()
        Return True
    End Function

    Public Function RemoveFromMyContacts(ByVal ContactUC As Integer, ByVal UserID As String) As Boolean
        Return RunRelatedUsers("usp_RemoveFromMyContacts", ContactUC, UserID)
    End Function

    Public Function RemoveFromMyContactsForAllUsers(ByVal ContactUC As Integer, ByVal UserID As String) As Boolean
        Return RunRelatedUsers("usp_RemoveFromMyContactsForAllUsers", ContactUC, UserID)
    End Function

    ''' <summary>
    ''' Drops every watcher of the contact; owners stay.
    ''' </summary>
    Public Function RemoveAllWatchers(ByVal ContactUC As Integer, ByVal UserID As String) As Boolean
        Return RunRelatedUsers("usp_RemoveAllWatchers", ContactUC, UserID)
    End Function

    ''' <summary>
    ''' Declared without As, so under Option Strict Off it returns an Object holding the True from
    ''' RunRelatedUsers; MakeContactPrivate and MakeContactPublic do the same.
    ''' </summary>
    Public Function DeleteFromtblABookRelatedUsers(ByVal ContactUC As Integer, ByVal UserID As String)
        Return RunRelatedUsers("usp_DeleteFromABookRelatedUsers", ContactUC, UserID)
    End Function

    ''' <summary>
    ''' A private contact is seen by its owner only; UserID becomes that owner.
    ''' </summary>
    Public Function MakeContactPrivate(ByVal UC As Integer, ByVal UserID As String)
        Return RunRelatedUsers("usp_MakeContactPrivate", UC, UserID)
    End Function

    Public Function MakeContactPublic(ByVal UC As Integer, ByVal UserID As String)
        Return RunRelatedUsers("usp_MakeContactPublic", UC, UserID)
    End Function

    Private Function RunRelatedUsers(ByVal procedure As String, ByVal ContactUC As Integer, ByVal UserID As String) As Boolean
        SQL = procedure
        InitializeCommand()
        AddParameter("@ABookUC_FK", SqlDbType.Int, 4, ContactUC)
        ' UserID & "" sends "" for Nothing.
        AddParameter("@UserID_FK", SqlDbType.VarChar, 100, UserID & "")
        ExecuteStoredProcedure()
        Return True
    End Function

    ''' <summary>
    ''' The user's live link to the contact (column UserIsOwner); no row when there is none.
    ''' </summary>
    Public Function GetUserContactRelationship(ByVal ContactUC As Integer, ByVal UserID As String) As DataTable
        ' The single user ID travels in @UserIDs, the same parameter CanUserViewContact fills with
        ' a comma list.
        Return GetRelatedUsers("usp_GetUserContactRelationship", ContactUC, UserID)
    End Function

    ''' <summary>
    ''' A row when one of the comma-listed users may see the contact: it is public, or one of
    ''' them owns or watches it.
    ''' </summary>
    Public Function CanUserViewContact(ByVal UserIDs As String, ByVal ContactUC As Integer) As DataTable
        ' The user list comes first in this method's signature but second in the GetRelatedUsers
        ' call.
        Return GetRelatedUsers("usp_CanUserViewContact", ContactUC, UserIDs)
    End Function

    ''' <summary>
    ''' Every live link to the contact (UserID_FK, UserIsOwner).
    ''' </summary>
    Public Function GetContactOwnerAndWatchers(ByVal ContactUC As Integer) As DataTable
        Return GetRelatedUsers("usp_GetContactOwnerAndWatchers", ContactUC, "")
    End Function

    Private Function GetRelatedUsers(ByVal procedure As String, ByVal ContactUC As Integer, ByVal UserIDs As String) As DataTable
        Dim dt As New DataTable
        SQL = procedure
        InitializeCommand()
        AddParameter("@ABookUC_FK", SqlDbType.Int, 4, ContactUC)
        ' @UserIDs is added only for a non-empty value. Nothing compares equal to "" in Visual
        ' Basic, so it is left out too, and GetContactOwnerAndWatchers always leaves it out.
        If UserIDs <> "" Then AddParameter("@UserIDs", SqlDbType.VarChar, 4000, UserIDs)
        FillDataTable(dt)
        Return dt
    End Function

    ''' <summary>
    ''' The contact's owners, comma separated.
    ''' </summary>
    Public Function GetContactOwner(ByVal ABookUC As Integer) As String
        ' Owners and watchers come from one query that JoinUsers filters, so several owners all
        ' come back, e.g. "ann,bob".
        Return JoinUsers(ABookUC, True, "")
    End Function

    ''' <summary>
    ''' The contact's watchers, comma separated.
    ''' </summary>
    Public Function GetABookWatchers(ByVal UC As Integer) As String
        Return JoinUsers(UC, False, "")
    End Function

    ''' <summary>
    ''' The contact's watchers as a quoted list for an IN clause, e.g. 'ann','bob'.
    ''' </summary>
    Public Function GetABookWatchersForSql(ByVal UC As Integer) As String
        Return JoinUsers(UC, False, "'")
    End Function

    ''' <summary>
    ''' One pass over every live link keeps each row whose UserIsOwner matches owners. Apostrophes
    ''' are doubled in both forms, so a user x'y appears as x''y in the plain list and as 'x''y' in
    ''' the quoted one.
    ''' </summary>
    Private Function JoinUsers(ByVal ABookUC As Integer, ByVal owners As Boolean, ByVal quote As String) As String
        Dim users As String = ""
        For Each dr As DataRow In GetContactOwnerAndWatchers(ABookUC).Rows
            If GetBooleanFromString(dr("UserIsOwner") & "") = owners Then
                users &= IIf(users = "", "", ",") & quote & Replace(dr("UserID_FK") & "", "'", "''") & quote
            End If
        Next
        Return users
    End Function
#End Region

#Region "Activities"
    Public Function SaveActivity(ByVal Activity As clsAddressBookActivity) As Boolean
        ' A fresh code is always taken, so any code already on the activity is replaced, and the
        ' object holds the new code after the call.
        Activity.ABActivityUC = GetNextUniqueCode("tblABookActivity", "ABActivityUC")
        SQL = "usp_AddABookActivity"
        InitializeCommand()
        AddActivityParameters(Activity)
        ExecuteStoredProcedure()
        Return True
    End Function

    Public Function UpdateActivity(ByVal objActivity As clsAddressBookActivity) As Boolean
        ' The code already on the object picks the row; no new code is taken.
        SQL = "usp_UpdateABookActivity"
        InitializeCommand()
        AddActivityParameters(objActivity)
        ExecuteStoredProcedure()
        Return True
    End Function

    ''' <summary>
    ''' Shared by insert and update, so both procedures receive the same six parameters.
    ''' </summary>
    Private Sub AddActivityParameters(ByVal Activity As clsAddressBookActivity)
        AddParameter("@ABActivityUC", SqlDbType.Int, 4, SqlFormatNumberValue(Activity.ABActivityUC, True, -1))
        AddParameter("@ABActivityTypeUC_FK", SqlDbType.Int, 4, SqlFormatNumberValue(Activity.ABActivityTypeUC_FK, False, -1))
        AddParameter("@ABActivityABookUC_FK", SqlDbType.Int, 4, SqlFormatNumberValue(Activity.ABActivityABookUC_FK, False, -1))
        AddParameter("@ABActivityNotes", SqlDbType.VarChar, 8000, SqlFormatCharValue(Activity.ABActivityNotes))
        AddParameter("@ABActivityDateTimeEntered", SqlDbType.DateTime, 16, SqlFormatDateValue(Activity.ABActivityDateTimeEntered))
        AddParameter("@ABActivityWhoEnteredUserLogin_FK", SqlDbType.VarChar, 100, SqlFormatCharValue(Activity.ABActivityWhoEnteredUserLogin_FK))
    End Sub

    Public Function GetActivity(ByVal ActivityUC As Integer) As clsAddressBookActivity
        Dim dt As New DataTable
        Dim act As New clsAddressBookActivity
        SQL = "usp_GetABookActivity"
        InitializeCommand()
        AddParameter("@ABActivityUC", SqlDbType.Int, 4, ActivityUC)
        FillDataTable(dt)
        ' An unknown code returns a blank clsAddressBookActivity rather than Nothing, so a missing
        ' activity shows as empty fields.
        If dt.Rows.Count > 0 Then
            Dim dr As DataRow = dt.Rows(0)
            act.ABActivityUC = dr("ABActivityUC") & ""
            act.ABActivityTypeUC_FK = dr("ABActivityTypeUC_FK") & ""
            act.ABActivityABookUC_FK = dr("ABActivityABookUC_FK") & ""
            act.ABActivityNotes = dr("ABActivityNotes") & ""
            act.ABActivityDateTimeEntered = dr("ABActivityDateTimeEntered") & ""
            act.ABActivityWhoEnteredUserLogin_FK = dr("ABActivityWhoEnteredUserLogin_FK") & ""
            act.ABActivityType = dr("ABActivityType") & ""
        End If
        Return act
    End Function

    ''' <summary>
    ''' The contact's activities, newest first.
    ''' </summary>
    Public Function GetActivityList(ByVal ContactUC As Integer) As DataTable
        Return GetABookTable("usp_GetABookActivityList", ContactUC)
    End Function

    ''' <summary>
    ''' The newest activity as one line: its type, date and notes; "" when there is none.
    ''' </summary>
    Public Function GetContactActivityInfo(ByVal ContactUC As Integer) As String
        Dim dt As DataTable = GetActivityList(ContactUC)
        ' Only the first row is used, so the line depends on the procedure's ordering.
        If dt.Rows.Count = 0 Then Return ""
        Dim dr As DataRow = dt.Rows(0)
        ' Trim removes spaces only at the ends. Type "Call" with an empty date and notes gives
        ' "Call", but a missing type with a date and notes keeps the single space between them.
        Return Trim(dr("ABActivityType") & " " & dr("ABActivityDateTimeEntered") & " " & dr("ABActivityNotes"))
    End Function
#End Region

#Region "Profiles"
    ''' <summary>
    ''' SRDAABookProfile searches; a user code of 0 searches every user's contacts.
    ''' </summary>
    Public Function SearchProfile(ByRef PropTable As DataTable, ByVal ContactProfile As clsAddressBookProfile, ByVal UserUC As Integer, ByVal UserID As String) As Boolean
        ' IIf returns Object, so the user code reaches SRDAABookProfile as the string "" for 0 or
        ' as its digits, 12 becoming "12".
        Return New SRDAABookProfile(gCompany, gApplication).SearchProfile(PropTable, ContactProfile, IIf(UserUC = 0, "", CStr(UserUC)), UserID)
    End Function

    Public Function SearchProfileReverse(ByVal SearchProfile As clsAddressBookSearchProfile, ByVal IncludeInactive As Boolean, ByVal IncludeProfileBlanks As Boolean, ByVal UserID As String) As DataTable
        ' Passed straight through; the flags and user are not changed here.
        Return New SRDAABookProfile(gCompany, gApplication).SearchProfileReverse(SearchProfile, IncludeInactive, IncludeProfileBlanks, UserID)
    End Function
#End Region

#Region "Zip codes"
    Public Function GetZipCode() As DataSet
        SQL = "usp_GetZipCodes"
        InitializeCommand()
        Return GetDataSet("usp_GetZipCodes")
    End Function

    Public Function GetZipCode(ByVal ZipCode As String) As DataSet
        SQL = "usp_GetZipCodeFromZip"
        InitializeCommand()
        AddParameter("@ZipListZip", SqlDbType.VarChar, 10, ZipCode)
        ' The zip goes into a VarChar parameter of size 10.
        Return GetDataSet("usp_GetZipCodeFromZip")
    End Function

    Public Function CreateZipCode(ByVal ZipCode As String, ByVal ZipCodeCity As String, ByVal ZipCodeState As String, ByVal ZipCodeCounty As String, ByVal ZipCodeAreaCode As String) As Boolean
        ' The five values are copied onto a new object, and SYSATRAZipCode.SaveZipCode does the
        ' write and supplies the result.
        Dim zip As New clsZipCode
        zip.ZipListZip = ZipCode
        zip.ZipListCity = ZipCodeCity
        zip.ZipListState = ZipCodeState
        zip.ZipListCounty = ZipCodeCounty
        zip.ZipListAreaCode = ZipCodeAreaCode
        Return New SYSATRAZipCode(gCompany, gApplication).SaveZipCode(zip)
    End Function

    ''' <summary>
    ''' Updates the zip code's row found by the code itself; an unknown code is added.
    ''' </summary>
    Public Function UpdateZipCode(ByVal ZipCode As String, ByVal ZipCodeCity As String, ByVal ZipCodeState As String, ByVal ZipCodeCounty As String, ByVal ZipCodeAreaCode As String) As Boolean
        Dim dazip As New SYSATRAZipCode(gCompany, gApplication)
        ' The row is looked up first, so SaveZipCode receives whatever ZipListUC the lookup found.
        ' The zip itself is reassigned below, so a lookup that found nothing still carries the
        ' code.
        Dim zip As clsZipCode = dazip.GetZipCode(ZipCode)
        zip.ZipListZip = ZipCode
        zip.ZipListCity = ZipCodeCity
        zip.ZipListState = ZipCodeState
        zip.ZipListCounty = ZipCodeCounty
        zip.ZipListAreaCode = ZipCodeAreaCode
        Return dazip.SaveZipCode(zip)
    End Function

    Public Function DeleteZipCode(ByVal ZipCode As String) As Boolean
        Dim dazip As New SYSATRAZipCode(gCompany, gApplication)
        Dim zip As clsZipCode = dazip.GetZipCode(ZipCode)
        ' When the lookup's ZipListUC is blank or 0, the method returns False without calling
        ' delete. Otherwise the row is deleted by its UC, not by the zip text.
        If Val(zip.ZipListUC) = 0 Then Return False
        Return dazip.DeleteZipCode(CLng(zip.ZipListUC))
    End Function
#End Region

End Class
