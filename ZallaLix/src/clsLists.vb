' Holds in-memory records for an address book and the data around it: contact activities, action
' plans, extra sale terms for a deal, additional income lines for a property, and contact
' ownership details. Each record class is a set of get/set properties over private fields, mostly
' strings, and none of it parses or validates values. The typed collections wrap CollectionBase
' and cast items back on read. The abstract address book class owns its child collections and a
' list of locations keyed by location type. Looking up a location returns an unsaved blank one
' when no entry matches, and a replace-or-append call writes a location back.
Option Strict Off
Option Explicit On
''' <summary>
''' Activity entry on a contact. Every value, including the date-time entered, is kept as text
''' exactly as given, and nothing here checks its format, so callers convert and validate.
''' ABActivityType is a separate field from ABActivityTypeUC_FK, and setting one does not update the
''' other.
''' </summary>
Public Class clsAddressBookActivity
	Private m_ABActivityUC As String
	Private m_ABActivityTypeUC_FK As String
	Private m_ABActivityABookUC_FK As String
	Private m_ABActivityNotes As String
	Private m_ABActivityDateTimeEntered As String
	Private m_ABActivityWhoEnteredUserLogin_FK As String
	Private m_ABActivityType As String
	
	
	''' <summary>
	''' Empty, because the class owns nothing to release; calling it is optional and leaves every
	''' property readable.
	''' </summary>
	Public Sub Dispose()
	End Sub
	
	''' <summary>
	''' Assigning to the property name inside Get sets the value returned, and every accessor in
	''' this file uses that pattern. The setter stores Value unchanged, Nothing included.
	''' </summary>
	Public Property ABActivityUC() As String
		Get
			ABActivityUC = m_ABActivityUC
		End Get
		Set(ByVal Value As String)
			m_ABActivityUC = Value
		End Set
	End Property
	
	Public Property ABActivityTypeUC_FK() As String
		Get
			ABActivityTypeUC_FK = m_ABActivityTypeUC_FK
		End Get
		Set(ByVal Value As String)
			m_ABActivityTypeUC_FK = Value
		End Set
	End Property
	
	Public Property ABActivityABookUC_FK() As String
		Get
			ABActivityABookUC_FK = m_ABActivityABookUC_FK
		End Get
		Set(ByVal Value As String)
			m_ABActivityABookUC_FK = Value
		End Set
	End Property
	
	Public Property ABActivityNotes() As String
		Get
			ABActivityNotes = m_ABActivityNotes
		End Get
		Set(ByVal Value As String)
			m_ABActivityNotes = Value
		End Set
	End Property
	
	''' <summary>
	''' Held as text, so a caller that sorts activities by this value sorts strings, not points in
	''' time, unless it converts them first.
	''' </summary>
	Public Property ABActivityDateTimeEntered() As String
		Get
			ABActivityDateTimeEntered = m_ABActivityDateTimeEntered
		End Get
		Set(ByVal Value As String)
			m_ABActivityDateTimeEntered = Value
		End Set
	End Property
	
	Public Property ABActivityWhoEnteredUserLogin_FK() As String
		Get
			ABActivityWhoEnteredUserLogin_FK = m_ABActivityWhoEnteredUserLogin_FK
		End Get
		Set(ByVal Value As String)
			m_ABActivityWhoEnteredUserLogin_FK = Value
		End Set
	End Property
	
	Public Property ABActivityType() As String
		Get
			ABActivityType = m_ABActivityType
		End Get
		Set(ByVal Value As String)
			m_ABActivityType = Value
		End Set
	End Property
	
End Class

   ''' <summary>
   ''' Typed list of action plans built on CollectionBase. Items sit as Object in the inner list and
   ''' are cast back on read. The base class supplies Count, Clear and RemoveAt. Items keep
   ''' insertion order, and the same instance can be added more than once.
   ''' </summary>
   Public Class clsAddressBookActionPlanCollection
       Inherits System.Collections.CollectionBase

       ''' <summary>
       ''' Index is zero-based and must lie from 0 to Count - 1. Any other index raises
       ''' ArgumentOutOfRangeException from the inner list before the cast runs.
       ''' </summary>
       Default Public Property Item(ByVal Index As Integer) As clsAddressBookActionPlan
           Get
               Item = CType(List(Index), clsAddressBookActionPlan)
           End Get
           Set(ByVal Value As clsAddressBookActionPlan)
               List(Index) = Value
           End Set
       End Property

       ''' <summary>
       ''' Returns the zero-based position of the new item, which equals the old Count because
       ''' List.Add appends. For example, adding to a collection of 3 returns 3.
       ''' </summary>
       Public Function Add(ByVal Item As clsAddressBookActionPlan) As Integer
           Add = List.Add(Item)
       End Function

       ''' <summary>
       ''' Removes the first element that is the same object as Item, because the record classes do
       ''' not override Equals. A different instance with identical property values is not matched.
       ''' </summary>
       Public Sub Remove(ByVal Item As clsAddressBookActionPlan)
           List.Remove(Item)
       End Sub

       ''' <summary>
       ''' List.Contains yields a Boolean, and Option Strict Off lets it convert to Integer here, so
       ''' True becomes -1 and False becomes 0. Test the result against 0, or convert it with CBool,
       ''' rather than comparing it with 1.
       ''' </summary>
       Public Function Contains(ByVal Item As clsAddressBookActionPlan) As Integer
           Contains = List.Contains(Item)
       End Function
   End Class
   'clsAddressBookActionPlanCollection

   Public Class clsAddressBookActionPlan
       ''' <summary>
       ''' Every field of this record is text apart from MarkToSave, including the date, completion
       ''' and export fields. Nothing here enforces a date format or a yes/no value, so callers
       ''' convert on load and save.
       ''' </summary>
       Private m_ABookActionPlanUC As String
       Private m_ABookActionPlanABookUC_FK As String
       Private m_ABookActionPlanTemplate As String
       Private m_ABookActionPlanDate As String
       Private m_ABookActionPlanEvent As String
       Private m_ABookActionPlanCompleted As String
       Private m_ABookActionPlanExportAppt As String
       Private m_ABookActionPlanExportToDo As String
       Private m_ABookActionPlanComments As String
       Private m_ABookActionPlanDateTimeEntered As String
       Private m_ABookActionPlanWhoEnteredUserLogin_FK As String
       Private m_ABookActionPlanDateTimeModified As String
       Private m_ABookActionPlanWhoModifiedUserLogin_FK As String
       ''' <summary>
       ''' The appointment, to-do and e-mail document key fields are independent of the export
       ''' fields above. Setting an export value does not fill or clear any of them.
       ''' </summary>
       Private m_ABookActionPlanApptUC_FK As String
       Private m_ABookActionPlanToDoUC_FK As String
       Private m_ABookActionPlanEMailDocUC_FK As String
       ''' <summary>
       ''' Stored separately from the e-mail document key and not looked up from it, so the two can
       ''' disagree if only one is updated.
       ''' </summary>
       Private m_ABookActionPlanEMailDocName As String
       ''' <summary>
       ''' Flag carried with the record for callers. Like any Boolean field it starts False, and
       ''' this class attaches no behaviour to it.
       ''' </summary>
       Private m_MarkToSave As Boolean

       ''' <summary>
       ''' Empty, because there is nothing to release.
       ''' </summary>
       Public Sub Dispose()
       End Sub

       Public Property ABookActionPlanUC() As String
           Get
               ABookActionPlanUC = m_ABookActionPlanUC
           End Get
           Set(ByVal Value As String)
               m_ABookActionPlanUC = Value
           End Set
       End Property

       Public Property ABookActionPlanABookUC_FK() As String
           Get
               ABookActionPlanABookUC_FK = m_ABookActionPlanABookUC_FK
           End Get
           Set(ByVal Value As String)
               m_ABookActionPlanABookUC_FK = Value
           End Set
       End Property

       Public Property ABookActionPlanTemplate() As String
           Get
               ABookActionPlanTemplate = m_ABookActionPlanTemplate
           End Get
           Set(ByVal Value As String)
               m_ABookActionPlanTemplate = Value
           End Set
       End Property

       Public Property ABookActionPlanDate() As String
           Get
               ABookActionPlanDate = m_ABookActionPlanDate
           End Get
           Set(ByVal Value As String)
               m_ABookActionPlanDate = Value
           End Set
       End Property

       Public Property ABookActionPlanEvent() As String
           Get
               ABookActionPlanEvent = m_ABookActionPlanEvent
           End Get
           Set(ByVal Value As String)
               m_ABookActionPlanEvent = Value
           End Set
       End Property

       Public Property ABookActionPlanCompleted() As String
           Get
               ABookActionPlanCompleted = m_ABookActionPlanCompleted
           End Get
           Set(ByVal Value As String)
               m_ABookActionPlanCompleted = Value
           End Set
       End Property

       Public Property ABookActionPlanExportAppt() As String
           Get
               ABookActionPlanExportAppt = m_ABookActionPlanExportAppt
           End Get
           Set(ByVal Value As String)
               m_ABookActionPlanExportAppt = Value
           End Set
       End Property

       Public Property ABookActionPlanExportToDo() As String
           Get
               ABookActionPlanExportToDo = m_ABookActionPlanExportToDo
           End Get
           Set(ByVal Value As String)
               m_ABookActionPlanExportToDo = Value
           End Set
       End Property

       Public Property ABookActionPlanComments() As String
           Get
               ABookActionPlanComments = m_ABookActionPlanComments
           End Get
           Set(ByVal Value As String)
               m_ABookActionPlanComments = Value
           End Set
       End Property

       Public Property ABookActionPlanDateTimeEntered() As String
           Get
               ABookActionPlanDateTimeEntered = m_ABookActionPlanDateTimeEntered
           End Get
           Set(ByVal Value As String)
               m_ABookActionPlanDateTimeEntered = Value
           End Set
       End Property

       Public Property ABookActionPlanWhoEnteredUserLogin_FK() As String
           Get
               ABookActionPlanWhoEnteredUserLogin_FK = m_ABookActionPlanWhoEnteredUserLogin_FK
           End Get
           Set(ByVal Value As String)
               m_ABookActionPlanWhoEnteredUserLogin_FK = Value
           End Set
       End Property

       Public Property ABookActionPlanDateTimeModified() As String
           Get
               ABookActionPlanDateTimeModified = m_ABookActionPlanDateTimeModified
           End Get
           Set(ByVal Value As String)
               m_ABookActionPlanDateTimeModified = Value
           End Set
       End Property

       Public Property ABookActionPlanWhoModifiedUserLogin_FK() As String
           Get
               ABookActionPlanWhoModifiedUserLogin_FK = m_ABookActionPlanWhoModifiedUserLogin_FK
           End Get
           Set(ByVal Value As String)
               m_ABookActionPlanWhoModifiedUserLogin_FK = Value
           End Set
       End Property

       Public Property ABookActionPlanApptUC_FK() As String
           Get
               ABookActionPlanApptUC_FK = m_ABookActionPlanApptUC_FK
           End Get
           Set(ByVal Value As String)
               m_ABookActionPlanApptUC_FK = Value
           End Set
       End Property

       Public Property ABookActionPlanToDoUC_FK() As String
           Get
               ABookActionPlanToDoUC_FK = m_ABookActionPlanToDoUC_FK
           End Get
           Set(ByVal Value As String)
               m_ABookActionPlanToDoUC_FK = Value
           End Set
       End Property

       Public Property ABookActionPlanEMailDocUC_FK() As String
           Get
               ABookActionPlanEMailDocUC_FK = m_ABookActionPlanEMailDocUC_FK
           End Get
           Set(ByVal Value As String)
               m_ABookActionPlanEMailDocUC_FK = Value
           End Set
       End Property

       Public Property ABookActionPlanEMailDocName() As String
           Get
               ABookActionPlanEMailDocName = m_ABookActionPlanEMailDocName
           End Get
           Set(ByVal Value As String)
               m_ABookActionPlanEMailDocName = Value
           End Set
       End Property

       Public Property MarkToSave() As Boolean
           Get
               MarkToSave = m_MarkToSave
           End Get
           Set(ByVal Value As Boolean)
               m_MarkToSave = Value
           End Set
       End Property

   End Class 'clsAddressBookActionPlan

   ''' <summary>
   ''' Abstract base for a contact; it cannot be created with New, so callers use a derived class.
   ''' Field initialisers create the main location, the location list and the four child collections
   ''' with each instance. Each of these stays non-Nothing until Dispose runs or a setter is given
   ''' Nothing.
   ''' </summary>
   Public MustInherit Class clsAddressBook
       Private m_UniqueCode As Integer
       Private m_FileAs As String
       Private m_CompanyName As String
       Private m_WhoEntered As String
       Private m_DateTimeEntered As String
       Private m_WhoModified As String
       Private m_DateTimeModified As String
       Private m_EntryTypes As String
       Private m_PhoneBusiness1 As String
       Private m_PhoneBusinessFax As String
       Private m_email1 As String
       Private m_email2 As String
       Private m_email3 As String
       Private m_URL As String
       Private m_Deleted As Boolean
       ''' <summary>
       ''' StatusUC_FK is an Integer, while the code, description and type beside it are strings.
       ''' They are set independently, so changing the key does not refresh the text fields.
       ''' </summary>
       Private m_StatusUC_FK As Integer
       Private m_StatusCode As String
       Private m_StatusDescription As String
       Private m_StatusType As String
       Private m_Notes As String
       ''' <summary>
       ''' The main location is a separate object from the entries in arr_Locations. None of the
       ''' location methods below read or update it, so keeping it in step with the list is the
       ''' caller's job.
       ''' </summary>
       Private m_MainLocation As New clsAddressBookLocation
       ''' <summary>
       ''' Untyped list of clsAddressBookLocation objects, reached only through the location methods
       ''' below. Those methods treat LocationTypeUC_FK as the key, but AddLocation does not stop
       ''' two entries from having the same type.
       ''' </summary>
       Private arr_Locations As New ArrayList
       Private m_RelatedContacts As String
       Private m_RelatedProperties As String
       Private m_RelatedEntryTypes As String
       Private m_LastActivityInfo As String
       Private m_MainPhoneField As String
       Private m_ABookImportBatchUC_FK As String
       Private m_CustomAttributeCollection As New clsCustomAttributeCollection
       Private m_MemberEntityCollection As New clsAddressBookEntityMemberCollection
       Private m_ProfileCollection As New clsAddressBookProfileCollection
       Private m_ActionPlanCollection As New clsAddressBookActionPlanCollection
       Private m_IsPrivate As Boolean                 'whether contact is public or private
       Private m_OwnerID As String                    'owner of the private contact
       Private m_PropRole As String                     'property role
       Private m_LastVerified As String
       ''' <summary>
       ''' Drops the four child collections, so their properties return Nothing afterwards and any
       ''' member access through them raises NullReferenceException. The main location and the
       ''' location list are left as they are, and a second call changes nothing further.
       ''' </summary>
       Public Sub Dispose()
           m_CustomAttributeCollection = Nothing
           m_MemberEntityCollection = Nothing
           m_ProfileCollection = Nothing
           m_ActionPlanCollection = Nothing
       End Sub

       ''' <summary>
       ''' Starts at 0 until set. GetLocationMenuData copies this value into any blank location it
       ''' creates, so set it before asking for locations on a new contact.
       ''' </summary>
       Public Property UniqueCode() As Integer
           Get
               UniqueCode = m_UniqueCode
           End Get
           Set(ByVal Value As Integer)
               m_UniqueCode = Value
           End Set
       End Property

       Public Property FileAs() As String
           Get
               FileAs = m_FileAs
           End Get
           Set(ByVal Value As String)
               m_FileAs = Value
           End Set
       End Property

       Public Property CompanyName() As String
           Get
               CompanyName = m_CompanyName
           End Get
           Set(ByVal Value As String)
               m_CompanyName = Value
           End Set
       End Property

       Public Property WhoEntered() As String
           Get
               WhoEntered = m_WhoEntered
           End Get
           Set(ByVal Value As String)
               m_WhoEntered = Value
           End Set
       End Property

       Public Property DateTimeEntered() As String
           Get
               DateTimeEntered = m_DateTimeEntered
           End Get
           Set(ByVal Value As String)
               m_DateTimeEntered = Value
           End Set
       End Property

       Public Property WhoModified() As String
           Get
               WhoModified = m_WhoModified
           End Get
           Set(ByVal Value As String)
               m_WhoModified = Value
           End Set
       End Property

       Public Property DateTimeModified() As String
           Get
               DateTimeModified = m_DateTimeModified
           End Get
           Set(ByVal Value As String)
               m_DateTimeModified = Value
           End Set
       End Property

       Public Property PhoneBusiness1() As String
           Get
               PhoneBusiness1 = m_PhoneBusiness1
           End Get
           Set(ByVal Value As String)
               m_PhoneBusiness1 = Value
           End Set
       End Property

       Public Property PhoneBusinessFax() As String
           Get
               PhoneBusinessFax = m_PhoneBusinessFax
           End Get
           Set(ByVal Value As String)
               m_PhoneBusinessFax = Value
           End Set
       End Property

       ''' <summary>
       ''' Plain text kept apart from PhoneBusiness1 and PhoneBusinessFax; nothing in this class
       ''' uses it to pick between them.
       ''' </summary>
       Public Property MainPhoneField() As String
           Get
               MainPhoneField = m_MainPhoneField
           End Get
           Set(ByVal Value As String)
               m_MainPhoneField = Value
           End Set
       End Property

       Public Property EMail1() As String
           Get
               EMail1 = m_email1
           End Get
           Set(ByVal Value As String)
               m_email1 = Value
           End Set
       End Property

       Public Property EMail2() As String
           Get
               EMail2 = m_email2
           End Get
           Set(ByVal Value As String)
               m_email2 = Value
           End Set
       End Property

       Public Property EMail3() As String
           Get
               EMail3 = m_email3
           End Get
           Set(ByVal Value As String)
               m_email3 = Value
           End Set
       End Property

       Public Property URL() As String
           Get
               URL = m_URL
           End Get
           Set(ByVal Value As String)
               m_URL = Value
           End Set
       End Property

       ''' <summary>
       ''' Only a stored flag. Setting it removes nothing, and every other member keeps working.
       ''' </summary>
       Public Property Deleted() As Boolean
           Get
               Deleted = m_Deleted
           End Get
           Set(ByVal Value As Boolean)
               m_Deleted = Value
           End Set
       End Property

       Public Property StatusUC_FK() As Integer
           Get
               StatusUC_FK = m_StatusUC_FK
           End Get
           Set(ByVal Value As Integer)
               m_StatusUC_FK = Value
           End Set
       End Property

       Public Property StatusCode() As String
           Get
               StatusCode = m_StatusCode
           End Get
           Set(ByVal Value As String)
               m_StatusCode = Value
           End Set
       End Property

       Public Property StatusDescription() As String
           Get
               StatusDescription = m_StatusDescription
           End Get
           Set(ByVal Value As String)
               m_StatusDescription = Value
           End Set
       End Property

       Public Property StatusType() As String
           Get
               StatusType = m_StatusType
           End Get
           Set(ByVal Value As String)
               m_StatusType = Value
           End Set
       End Property

       Public Property Notes() As String
           Get
               Notes = m_Notes
           End Get
           Set(ByVal Value As String)
               m_Notes = Value
           End Set
       End Property


       ''' <summary>
       ''' Returns the held object itself, so changes made through the returned reference show on
       ''' the contact. Assigning Nothing is accepted, and later reads then return Nothing.
       ''' </summary>
       Public Property MainLocation() As clsAddressBookLocation
           Get
               MainLocation = m_MainLocation
           End Get
           Set(ByVal Value As clsAddressBookLocation)
               m_MainLocation = Value
           End Set
       End Property

       Public Property EntryTypes() As String
           Get
               EntryTypes = m_EntryTypes
           End Get
           Set(ByVal Value As String)
               m_EntryTypes = Value
           End Set
       End Property

       ''' <summary>
       ''' RelatedContacts, RelatedProperties and RelatedEntryTypes are each a single string, with
       ''' no splitting or format applied here.
       ''' </summary>
       Public Property RelatedContacts() As String
           Get
               RelatedContacts = m_RelatedContacts
           End Get
           Set(ByVal Value As String)
               m_RelatedContacts = Value
           End Set
       End Property

       Public Property RelatedProperties() As String
           Get
               RelatedProperties = m_RelatedProperties
           End Get
           Set(ByVal Value As String)
               m_RelatedProperties = Value
           End Set
       End Property


       Public Property RelatedEntryTypes() As String
           Get
               RelatedEntryTypes = m_RelatedEntryTypes
           End Get
           Set(ByVal Value As String)
               m_RelatedEntryTypes = Value
           End Set
       End Property


       Public Property LastActivityInfo() As String
           Get
               LastActivityInfo = m_LastActivityInfo
           End Get
           Set(ByVal Value As String)
               m_LastActivityInfo = Value
           End Set
       End Property

       Public Property ABookImportBatchUC_FK() As String
           Get
               ABookImportBatchUC_FK = m_ABookImportBatchUC_FK
           End Get
           Set(ByVal Value As String)
               m_ABookImportBatchUC_FK = Value
           End Set
       End Property

       ''' <summary>
       ''' Like the other three collection properties, the getter hands out the owned instance and
       ''' the setter replaces it outright. A caller that kept the old reference goes on editing a
       ''' collection the contact no longer holds.
       ''' </summary>
       Public Property CustomAttributeCollection() As clsCustomAttributeCollection
           Get
               CustomAttributeCollection = m_CustomAttributeCollection
           End Get
           Set(ByVal Value As clsCustomAttributeCollection)
               m_CustomAttributeCollection = Value
           End Set
       End Property

       Public Property MemberEntityCollection() As clsAddressBookEntityMemberCollection
           Get
               MemberEntityCollection = m_MemberEntityCollection
           End Get
           Set(ByVal Value As clsAddressBookEntityMemberCollection)
               m_MemberEntityCollection = Value
           End Set
       End Property

       Public Property ProfileCollection() As clsAddressBookProfileCollection
           Get
               ProfileCollection = m_ProfileCollection
           End Get
           Set(ByVal Value As clsAddressBookProfileCollection)
               m_ProfileCollection = Value
           End Set
       End Property

       Public Property ActionPlanCollection() As clsAddressBookActionPlanCollection
           Get
               ActionPlanCollection = m_ActionPlanCollection
           End Get
           Set(ByVal Value As clsAddressBookActionPlanCollection)
               m_ActionPlanCollection = Value
           End Set
       End Property
       ' private contact making it visible to owner only
       Public Property IsPrivate() As Boolean
           Get
               IsPrivate = m_IsPrivate
           End Get
           Set(ByVal Value As Boolean)
               ' Changing the flag does not touch OwnerID, so a contact made public keeps its
               ' previous owner value.
               m_IsPrivate = Value
           End Set
       End Property
       ' The owner of the private contact
       Public Property OwnerID() As String
           Get
               OwnerID = m_OwnerID
           End Get
           Set(ByVal Value As String)
               m_OwnerID = Value
           End Set
       End Property
       Public Property PropRole() As String
           Get
               PropRole = m_PropRole
           End Get
           Set(ByVal Value As String)
               m_PropRole = Value
           End Set
       End Property
       ''' <summary>
       ''' Text like the other date fields in this class; no date parsing happens here.
       ''' </summary>
       Public Property LastVerified() As String
           Get
               LastVerified = m_LastVerified
           End Get
           Set(ByVal Value As String)
               m_LastVerified = Value
           End Set
       End Property

       ''' <summary>
       ''' Empties the location list only; MainLocation and UniqueCode are unchanged. After this, a
       ''' GetLocationMenuData call for any key returns a new blank location.
       ''' </summary>
       Public Sub ClearLocationArray()
           arr_Locations.Clear()
       End Sub

       ''' <summary>
       ''' Appends without checking for an entry of the same location type, so use
       ''' ReplaceLocationData when one entry per type is wanted. The object itself is stored, so
       ''' later edits to it show in the list.
       ''' </summary>
       Public Sub AddLocation(ByVal pAddressBookLocation As clsAddressBookLocation)
           arr_Locations.Add(pAddressBookLocation)
       End Sub

       ''' <summary>
       ''' Counts only the list entries and not MainLocation, so a contact with just a main location
       ''' reports 0.
       ''' </summary>
       Public Function GetLocationCount() As Integer
           GetLocationCount = arr_Locations.Count
       End Function

       ''' <summary>
       ''' The ArrayList returns Object, and Option Strict Off lets it narrow to
       ''' clsAddressBookLocation without a cast. Index must be from 0 to GetLocationCount - 1; any
       ''' other value makes the ArrayList raise ArgumentOutOfRangeException.
       ''' </summary>
       Public Function GetLocationData(ByVal index As Integer) As clsAddressBookLocation
           GetLocationData = arr_Locations(index)
       End Function

       ''' <summary>
       ''' Finds the location whose LocationTypeUC_FK equals MenuKey. The loop does not stop at a
       ''' match, so when duplicates exist the last one wins. On a miss it returns a new location
       ''' carrying the contact's UniqueCode and the key, but does not add it to the list. Edits to
       ''' that location are lost unless it is passed to ReplaceLocationData or AddLocation. For
       ''' example, with entries of types "1" and "2", asking for "3" returns a blank location and
       ''' GetLocationCount stays 2.
       ''' </summary>
       Public Function GetLocationMenuData(ByVal MenuKey As String) As clsAddressBookLocation
           Dim x As Integer
           Dim found As Boolean
           Dim NewAddress As clsAddressBookLocation
           ' found decides whether the fallback runs. Without it, every call would end by
           ' overwriting the match with a blank location.
           found = False
           For x = 0 To arr_Locations.Count - 1
               ' Each element is read through CType, which holds because AddLocation and
               ' ReplaceLocationData only insert clsAddressBookLocation objects.
               If CType(arr_Locations(x), clsAddressBookLocation).LocationTypeUC_FK = MenuKey Then
                   GetLocationMenuData = CType(arr_Locations(x), clsAddressBookLocation)
                   found = True
               End If
           Next
           If (Not found) Then
               NewAddress = New clsAddressBookLocation
               ' The blank location takes the contact's current UniqueCode, so if UniqueCode is
               ' still 0 the new location carries 0 as well.
               NewAddress.ABUniqueCode_FK = m_UniqueCode
               NewAddress.LocationTypeUC_FK = MenuKey
               GetLocationMenuData = NewAddress
           End If
       End Function

       ''' <summary>
       ''' Replace-or-append keyed on LocationTypeUC_FK. Every entry with a matching type is
       ''' overwritten with the same Address object, so duplicates become shared references rather
       ''' than collapsing into one entry. With no match the address is appended through
       ''' AddLocation. Address must not be Nothing when the list has entries, since its type is
       ''' read on each pass.
       ''' </summary>
       Public Sub ReplaceLocationData(ByVal Address As clsAddressBookLocation)
           Dim x As Integer
           Dim found As Boolean
           found = False
           For x = 0 To arr_Locations.Count - 1
               If CType(arr_Locations(x), clsAddressBookLocation).LocationTypeUC_FK = Address.LocationTypeUC_FK Then
                   ' Assigning into an existing index does not change Count, so the For bound
                   ' stays valid while entries are replaced.
                   arr_Locations(x) = Address
                   found = True
               End If
           Next
           ' Only a full pass with no match reaches this point, so each call appends at most one
           ' entry.
           If Not found Then
               AddLocation(Address)
           End If
       End Sub
   End Class

   ''' <summary>
   ''' Extra terms recorded for a deal. The paid-by flags and the percent and amount fields are
   ''' independent: nothing computes an amount from a percentage, and nothing clears the amounts
   ''' when a flag is False. Numbers and dates are held as text, so any arithmetic needs conversion
   ''' by the caller.
   ''' </summary>
   Public Class clsAdditionalSaleInfo
       Private m_AdditionalSaleInfoUC As String
       Private m_AdditionalSaleInfoDealUC_FK As String
       Private m_AdditionalSaleInfoNumDaysOnMarket As String
       Private m_AdditionalSaleInfoDateOnMarket As String
       Private m_AdditionalSaleInfoControlLevelUC_FK As String
       ''' <summary>
       ''' The Boolean fields here start False, while the string fields start as Nothing until set.
       ''' </summary>
       Private m_AdditionalSaleInfoCommissionAgreementSigned As Boolean
       Private m_AdditionalSaleInfoPaidByBuyer As Boolean
       Private m_AdditionalSaleInfoBuyerPercentPurchasePrice As String
       Private m_AdditionalSaleInfoBuyerCommissionAmount As String
       Private m_AdditionalSaleInfoPaidBySeller As Boolean
       Private m_AdditionalSaleInfoSellerPercentSalePrice As String
       Private m_AdditionalSaleInfoSellerCommissionAmount As String
       Private m_AdditionalSaleInfoBidDueDate As String

       Public Sub Dispose()
       End Sub

       Public Property AdditionalSaleInfoUC() As String
           Get
               AdditionalSaleInfoUC = m_AdditionalSaleInfoUC
           End Get
           Set(ByVal Value As String)
               m_AdditionalSaleInfoUC = Value
           End Set
       End Property

       Public Property AdditionalSaleInfoDealUC_FK() As String
           Get
               AdditionalSaleInfoDealUC_FK = m_AdditionalSaleInfoDealUC_FK
           End Get
           Set(ByVal Value As String)
               m_AdditionalSaleInfoDealUC_FK = Value
           End Set
       End Property

       Public Property AdditionalSaleInfoNumDaysOnMarket() As String
           Get
               AdditionalSaleInfoNumDaysOnMarket = m_AdditionalSaleInfoNumDaysOnMarket
           End Get
           Set(ByVal Value As String)
               m_AdditionalSaleInfoNumDaysOnMarket = Value
           End Set
       End Property

       Public Property AdditionalSaleInfoDateOnMarket() As String
           Get
               AdditionalSaleInfoDateOnMarket = m_AdditionalSaleInfoDateOnMarket
           End Get
           Set(ByVal Value As String)
               m_AdditionalSaleInfoDateOnMarket = Value
           End Set
       End Property

       Public Property AdditionalSaleInfoControlLevelUC_FK() As String
           Get
               AdditionalSaleInfoControlLevelUC_FK = m_AdditionalSaleInfoControlLevelUC_FK
           End Get
           Set(ByVal Value As String)
               m_AdditionalSaleInfoControlLevelUC_FK = Value
           End Set
       End Property

       Public Property AdditionalSaleInfoCommissionAgreementSigned() As Boolean
           Get
               AdditionalSaleInfoCommissionAgreementSigned = m_AdditionalSaleInfoCommissionAgreementSigned
           End Get
           Set(ByVal Value As Boolean)
               m_AdditionalSaleInfoCommissionAgreementSigned = Value
           End Set
       End Property

       Public Property AdditionalSaleInfoPaidByBuyer() As Boolean
           Get
               AdditionalSaleInfoPaidByBuyer = m_AdditionalSaleInfoPaidByBuyer
           End Get
           Set(ByVal Value As Boolean)
               m_AdditionalSaleInfoPaidByBuyer = Value
           End Set
       End Property

       Public Property AdditionalSaleInfoBuyerPercentPurchasePrice() As String
           Get
               AdditionalSaleInfoBuyerPercentPurchasePrice = m_AdditionalSaleInfoBuyerPercentPurchasePrice
           End Get
           Set(ByVal Value As String)
               m_AdditionalSaleInfoBuyerPercentPurchasePrice = Value
           End Set
       End Property

       Public Property AdditionalSaleInfoBuyerCommissionAmount() As String
           Get
               AdditionalSaleInfoBuyerCommissionAmount = m_AdditionalSaleInfoBuyerCommissionAmount
           End Get
           Set(ByVal Value As String)
               m_AdditionalSaleInfoBuyerCommissionAmount = Value
           End Set
       End Property

       Public Property AdditionalSaleInfoPaidBySeller() As Boolean
           Get
               AdditionalSaleInfoPaidBySeller = m_AdditionalSaleInfoPaidBySeller
           End Get
           Set(ByVal Value As Boolean)
               m_AdditionalSaleInfoPaidBySeller = Value
           End Set
       End Property

       Public Property AdditionalSaleInfoSellerPercentSalePrice() As String
           Get
               AdditionalSaleInfoSellerPercentSalePrice = m_AdditionalSaleInfoSellerPercentSalePrice
           End Get
           Set(ByVal Value As String)
               m_AdditionalSaleInfoSellerPercentSalePrice = Value
           End Set
       End Property

       Public Property AdditionalSaleInfoSellerCommissionAmount() As String
           Get
               AdditionalSaleInfoSellerCommissionAmount = m_AdditionalSaleInfoSellerCommissionAmount
           End Get
           Set(ByVal Value As String)
               m_AdditionalSaleInfoSellerCommissionAmount = Value
           End Set
       End Property

       Public Property AdditionalSaleInfoBidDueDate() As String
           Get
               AdditionalSaleInfoBidDueDate = m_AdditionalSaleInfoBidDueDate
           End Get
           Set(ByVal Value As String)
               m_AdditionalSaleInfoBidDueDate = Value
           End Set
       End Property

   End Class

   ''' <summary>
   ''' Same CollectionBase pattern as the action plan collection, typed for clsAddIncome. It casts
   ''' on read, appends on Add, matches by reference on Remove, and its Contains returns -1 or 0.
   ''' </summary>
   Public Class clsAddIncomeCollection
       Inherits System.Collections.CollectionBase

       Default Public Property Item(ByVal Index As Integer) As clsAddIncome
           Get
               Item = CType(List(Index), clsAddIncome)
           End Get
           Set(ByVal Value As clsAddIncome)
               List(Index) = Value
           End Set
       End Property

       Public Function Add(ByVal Item As clsAddIncome) As Integer
           Add = List.Add(Item)
       End Function

       Public Sub Remove(ByVal Item As clsAddIncome)
           List.Remove(Item)
       End Sub

       Public Function Contains(ByVal Item As clsAddIncome) As Integer
           Contains = List.Contains(Item)
       End Function
   End Class
   'clsAddIncomeCollection

   Public Class clsAddIncome
       ''' <summary>
       ''' Extra income line for a property. AddIncomeAmount is text, so any total must convert each
       ''' value and decide how to treat Nothing or non-numeric text.
       ''' </summary>
       Private m_AddIncomeUC As String
       Private m_AddIncomePropertyUC_FK As String
       Private m_AddIncomeName As String
       Private m_AddIncomeAmount As String
       Private m_AddIncomeComments As String
       Private m_AddIncomeDateTimeEntered As String
       Private m_AddIncomeWhoEnteredUserLogin_FK As String
       Private m_AddIncomeDateTimeModified As String
       Private m_AddIncomeWhoModifiedUserLogin_FK As String
       Private m_MarkToSave As Boolean

       ''' <summary>
       ''' The key starts as "0" instead of Nothing, so a test for Nothing never finds a fresh
       ''' instance unset; compare with "0" instead. Every other string field here starts as
       ''' Nothing.
       ''' </summary>
       Public Sub New()
           m_AddIncomeUC = "0"
       End Sub

       Public Sub Dispose()
       End Sub

       Public Property AddIncomeUC() As String
           Get
               AddIncomeUC = m_AddIncomeUC
           End Get
           Set(ByVal Value As String)
               m_AddIncomeUC = Value
           End Set
       End Property

       Public Property AddIncomePropertyUC_FK() As String
           Get
               AddIncomePropertyUC_FK = m_AddIncomePropertyUC_FK
           End Get
           Set(ByVal Value As String)
               m_AddIncomePropertyUC_FK = Value
           End Set
       End Property

       Public Property AddIncomeName() As String
           Get
               AddIncomeName = m_AddIncomeName
           End Get
           Set(ByVal Value As String)
               m_AddIncomeName = Value
           End Set
       End Property

       Public Property AddIncomeAmount() As String
           Get
               AddIncomeAmount = m_AddIncomeAmount
           End Get
           Set(ByVal Value As String)
               m_AddIncomeAmount = Value
           End Set
       End Property

       Public Property AddIncomeComments() As String
           Get
               AddIncomeComments = m_AddIncomeComments
           End Get
           Set(ByVal Value As String)
               m_AddIncomeComments = Value
           End Set
       End Property

       Public Property AddIncomeDateTimeEntered() As String
           Get
               AddIncomeDateTimeEntered = m_AddIncomeDateTimeEntered
           End Get
           Set(ByVal Value As String)
               m_AddIncomeDateTimeEntered = Value
           End Set
       End Property

       Public Property AddIncomeWhoEnteredUserLogin_FK() As String
           Get
               AddIncomeWhoEnteredUserLogin_FK = m_AddIncomeWhoEnteredUserLogin_FK
           End Get
           Set(ByVal Value As String)
               m_AddIncomeWhoEnteredUserLogin_FK = Value
           End Set
       End Property

       Public Property AddIncomeDateTimeModified() As String
           Get
               AddIncomeDateTimeModified = m_AddIncomeDateTimeModified
           End Get
           Set(ByVal Value As String)
               m_AddIncomeDateTimeModified = Value
           End Set
       End Property

       Public Property AddIncomeWhoModifiedUserLogin_FK() As String
           Get
               AddIncomeWhoModifiedUserLogin_FK = m_AddIncomeWhoModifiedUserLogin_FK
           End Get
           Set(ByVal Value As String)
               m_AddIncomeWhoModifiedUserLogin_FK = Value
           End Set
       End Property

       Public Property MarkToSave() As Boolean
           Get
               MarkToSave = m_MarkToSave
           End Get
           Set(ByVal Value As Boolean)
               m_MarkToSave = Value
           End Set
       End Property

   End Class
   'clsAddIncome

Public Structure sContactOwnershipInfo
	''' <summary>
	''' Dim fields in a Structure are Public. As a value type it is copied on assignment and when
	''' passed ByVal, so a change made to a copy, such as setting Cancel, reaches the original only
	''' when passed ByRef or returned.
	''' </summary>
	Dim OwnerID As String
	Dim IsPrivate As Boolean
	''' <summary>
	''' Starts False in a fresh value; nothing in the structure itself sets it.
	''' </summary>
	Dim Cancel As Boolean
	Dim WatcherIDs As String
	''' <summary>
	''' A Long, while clsAddressBook.UniqueCode is an Integer. Assigning UniqueCode here widens
	''' without loss, but copying back narrows and raises OverflowException above Integer.MaxValue.
	''' </summary>
	Dim ContactUC As Long
End Structure
