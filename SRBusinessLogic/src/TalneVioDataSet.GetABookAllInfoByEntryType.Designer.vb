Option Strict Off
Option Explicit On

Partial Public Class TalneVioDataSet
    Inherits Global.System.Data.DataSet
    
    '''<summary>
    '''Represents the strongly named DataTable class.
    '''</summary>
    Partial Public Class usp_GetABookAllInfo_ByEntryTypeDataTable
        Inherits Global.System.Data.DataTable
        Implements Global.System.Collections.IEnumerable
        
        Public Function Addusp_GetABookAllInfo_ByEntryTypeRow( _
                    ByVal ABookUniqueCode As Integer,  _
                    ByVal ABookSalutation As String,  _
                    ByVal ABookFirstName As String,  _
                    ByVal ABookMiddleName As String,  _
                    ByVal ABookLastName As String,  _
                    ByVal ABookSuffix As String,  _
                    ByVal ABookFileAs As String,  _
                    ByVal ABookCompanyName As String,  _
                    ByVal ABookWhoEntered As String,  _
                    ByVal ABookEnterDTStamp As Date,  _
                    ByVal ABookWhoEdit As String,  _
                    ByVal ABookEditDTStamp As Date,  _
                    ByVal ABookCorpTitle As String,  _
                    ByVal Email1 As String,  _
                    ByVal Email2 As String,  _
                    ByVal Email3 As String,  _
                    ByVal URL As String,  _
                    ByVal PhoneAssistant As String,  _
                    ByVal PhoneBusiness1 As String,  _
                    ByVal PhoneBusiness2 As String,  _
                    ByVal PhoneBusinessFax As String,  _
                    ByVal PhoneCallback As String,  _
                    ByVal PhoneCar As String,  _
                    ByVal PhoneCompany As String,  _
                    ByVal PhoneHome As String,  _
                    ByVal PhoneHome2 As String,  _
                    ByVal PhoneHomeFax As String,  _
                    ByVal PhoneISDN As String,  _
                    ByVal PhoneMobile As String,  _
                    ByVal PhoneOther As String,  _
                    ByVal PhoneOtherFax As String,  _
                    ByVal PhonePager As String,  _
                    ByVal PhonePrimary As String,  _
                    ByVal PhoneRadio As String,  _
                    ByVal PhoneTelex As String,  _
                    ByVal PhoneTTYTDD As String,  _
                    ByVal ABookMainPhoneField As String,  _
                    ByVal ABookDeleted As Boolean,  _
                    ByVal ABookStatusUC_FK As Integer,  _
                    ByVal ABookNotes As String,  _
                    ByVal ABookImportBatchUC_FK As Integer,  _
                    ByVal ABookEntityTypeUC_FK As Integer,  _
                    ByVal ABookCompanyEntityCode As String,  _
                    ByVal ABookCompanyEntityDescription As String,  _
                    ByVal ABookCompanyEntityTollFreeNumber As String,  _
                    ByVal ABookMainContactUC_FK As Integer,  _
                    ByVal ABookAddressToContactUC_FK As Integer,  _
                    ByVal ABookOwningEntityTypeUC_FK As Integer,  _
                    ByVal ABookLocationUC As Long,  _
                    ByVal ABookUniqueCode_FK As Integer,  _
                    ByVal ABookLocationTypeUC_FK As String,  _
                    ByVal ABookLocationAddress1 As String,  _
                    ByVal ABookLocationAddress2 As String,  _
                    ByVal ABookLocationCity As String,  _
                    ByVal ABookLocationState As String,  _
                    ByVal ABookLocationZipCode As String,  _
                    ByVal ABookLocationWhoEntered As String,  _
                    ByVal ABookLocationEnterDTStamp As Date,  _
                    ByVal ABookLocationWhoEdit As String,  _
                    ByVal ABookLocationEditDTStamp As Date,  _
                    ByVal ABookLocationDefault As Boolean,  _
                    ByVal ABookLocationTypeUC As String,  _
                    ByVal ABookLocationTypeDescription As String,  _
                    ByVal ABookEntryTypeDescription As String,  _
                    ByVal StatusCode As String,  _
                    ByVal StatusDescription As String,  _
                    ByVal StatusType As String,  _
                    ByVal MainContactFileAsName As String,  _
                    ByVal MainContactMainPhone As String,  _
                    ByVal MainContactMainEmail As String,  _
                    ByVal MainContactMainFax As String) As usp_GetABookAllInfo_ByEntryTypeRow
            Dim rowusp_GetABookAllInfo_ByEntryTypeRow As usp_GetABookAllInfo_ByEntryTypeRow = CType(Me.NewRow,usp_GetABookAllInfo_ByEntryTypeRow)
            Dim columnValuesArray() As Object = New Object() {ABookUniqueCode, ABookSalutation, ABookFirstName, ABookMiddleName, ABookLastName, ABookSuffix, ABookFileAs, ABookCompanyName, ABookWhoEntered, ABookEnterDTStamp, ABookWhoEdit, ABookEditDTStamp, ABookCorpTitle, Email1, Email2, Email3, URL, PhoneAssistant, PhoneBusiness1, PhoneBusiness2, PhoneBusinessFax, PhoneCallback, PhoneCar, PhoneCompany, PhoneHome, PhoneHome2, PhoneHomeFax, PhoneISDN, PhoneMobile, PhoneOther, PhoneOtherFax, PhonePager, PhonePrimary, PhoneRadio, PhoneTelex, PhoneTTYTDD, ABookMainPhoneField, ABookDeleted, ABookStatusUC_FK, ABookNotes, ABookImportBatchUC_FK, ABookEntityTypeUC_FK, ABookCompanyEntityCode, ABookCompanyEntityDescription, ABookCompanyEntityTollFreeNumber, ABookMainContactUC_FK, ABookAddressToContactUC_FK, ABookOwningEntityTypeUC_FK, ABookLocationUC, ABookUniqueCode_FK, ABookLocationTypeUC_FK, ABookLocationAddress1, ABookLocationAddress2, ABookLocationCity, ABookLocationState, ABookLocationZipCode, ABookLocationWhoEntered, ABookLocationEnterDTStamp, ABookLocationWhoEdit, ABookLocationEditDTStamp, ABookLocationDefault, ABookLocationTypeUC, ABookLocationTypeDescription, ABookEntryTypeDescription, StatusCode, StatusDescription, StatusType, MainContactFileAsName, MainContactMainPhone, MainContactMainEmail, MainContactMainFax}
            rowusp_GetABookAllInfo_ByEntryTypeRow.ItemArray = columnValuesArray
            Me.Rows.Add(rowusp_GetABookAllInfo_ByEntryTypeRow)
            Return rowusp_GetABookAllInfo_ByEntryTypeRow
        End Function
        
        Public Function GetEnumerator() As Global.System.Collections.IEnumerator Implements Global.System.Collections.IEnumerable.GetEnumerator
            Return Me.Rows.GetEnumerator
        End Function
        
        Public Overrides Function Clone() As Global.System.Data.DataTable
            Dim cln As usp_GetABookAllInfo_ByEntryTypeDataTable = CType(MyBase.Clone,usp_GetABookAllInfo_ByEntryTypeDataTable)
            cln.InitVars
            Return cln
        End Function
        
        Protected Overrides Function CreateInstance() As Global.System.Data.DataTable
            Return New usp_GetABookAllInfo_ByEntryTypeDataTable
        End Function
        
        Friend Sub InitVars()
            Me.columnABookUniqueCode = MyBase.Columns("ABookUniqueCode")
            Me.columnABookSalutation = MyBase.Columns("ABookSalutation")
            Me.columnABookFirstName = MyBase.Columns("ABookFirstName")
            Me.columnABookMiddleName = MyBase.Columns("ABookMiddleName")
            Me.columnABookLastName = MyBase.Columns("ABookLastName")
            Me.columnABookSuffix = MyBase.Columns("ABookSuffix")
            Me.columnABookFileAs = MyBase.Columns("ABookFileAs")
            Me.columnABookCompanyName = MyBase.Columns("ABookCompanyName")
            Me.columnABookWhoEntered = MyBase.Columns("ABookWhoEntered")
            Me.columnABookEnterDTStamp = MyBase.Columns("ABookEnterDTStamp")
            Me.columnABookWhoEdit = MyBase.Columns("ABookWhoEdit")
            Me.columnABookEditDTStamp = MyBase.Columns("ABookEditDTStamp")
            Me.columnABookCorpTitle = MyBase.Columns("ABookCorpTitle")
            Me.columnEmail1 = MyBase.Columns("Email1")
            Me.columnEmail2 = MyBase.Columns("Email2")
            Me.columnEmail3 = MyBase.Columns("Email3")
            Me.columnURL = MyBase.Columns("URL")
            Me.columnPhoneAssistant = MyBase.Columns("PhoneAssistant")
            Me.columnPhoneBusiness1 = MyBase.Columns("PhoneBusiness1")
            Me.columnPhoneBusiness2 = MyBase.Columns("PhoneBusiness2")
            Me.columnPhoneBusinessFax = MyBase.Columns("PhoneBusinessFax")
            Me.columnPhoneCallback = MyBase.Columns("PhoneCallback")
            Me.columnPhoneCar = MyBase.Columns("PhoneCar")
            Me.columnPhoneCompany = MyBase.Columns("PhoneCompany")
            Me.columnPhoneHome = MyBase.Columns("PhoneHome")
            Me.columnPhoneHome2 = MyBase.Columns("PhoneHome2")
            Me.columnPhoneHomeFax = MyBase.Columns("PhoneHomeFax")
            Me.columnPhoneISDN = MyBase.Columns("PhoneISDN")
            Me.columnPhoneMobile = MyBase.Columns("PhoneMobile")
            Me.columnPhoneOther = MyBase.Columns("PhoneOther")
            Me.columnPhoneOtherFax = MyBase.Columns("PhoneOtherFax")
            Me.columnPhonePager = MyBase.Columns("PhonePager")
            Me.columnPhonePrimary = MyBase.Columns("PhonePrimary")
            Me.columnPhoneRadio = MyBase.Columns("PhoneRadio")
            Me.columnPhoneTelex = MyBase.Columns("PhoneTelex")
            Me.columnPhoneTTYTDD = MyBase.Columns("PhoneTTYTDD")
            Me.columnABookMainPhoneField = MyBase.Columns("ABookMainPhoneField")
            Me.columnABookDeleted = MyBase.Columns("ABookDeleted")
            Me.columnABookStatusUC_FK = MyBase.Columns("ABookStatusUC_FK")
            Me.columnABookNotes = MyBase.Columns("ABookNotes")
            Me.columnABookImportBatchUC_FK = MyBase.Columns("ABookImportBatchUC_FK")
            Me.columnABookEntityTypeUC_FK = MyBase.Columns("ABookEntityTypeUC_FK")
            Me.columnABookCompanyEntityCode = MyBase.Columns("ABookCompanyEntityCode")
            Me.columnABookCompanyEntityDescription = MyBase.Columns("ABookCompanyEntityDescription")
            Me.columnABookCompanyEntityTollFreeNumber = MyBase.Columns("ABookCompanyEntityTollFreeNumber")
            Me.columnABookMainContactUC_FK = MyBase.Columns("ABookMainContactUC_FK")
            Me.columnABookAddressToContactUC_FK = MyBase.Columns("ABookAddressToContactUC_FK")
            Me.columnABookOwningEntityTypeUC_FK = MyBase.Columns("ABookOwningEntityTypeUC_FK")
            Me.columnABookLocationUC = MyBase.Columns("ABookLocationUC")
            Me.columnABookUniqueCode_FK = MyBase.Columns("ABookUniqueCode_FK")
            Me.columnABookLocationTypeUC_FK = MyBase.Columns("ABookLocationTypeUC_FK")
            Me.columnABookLocationAddress1 = MyBase.Columns("ABookLocationAddress1")
            Me.columnABookLocationAddress2 = MyBase.Columns("ABookLocationAddress2")
            Me.columnABookLocationCity = MyBase.Columns("ABookLocationCity")
            Me.columnABookLocationState = MyBase.Columns("ABookLocationState")
            Me.columnABookLocationZipCode = MyBase.Columns("ABookLocationZipCode")
            Me.columnABookLocationWhoEntered = MyBase.Columns("ABookLocationWhoEntered")
            Me.columnABookLocationEnterDTStamp = MyBase.Columns("ABookLocationEnterDTStamp")
            Me.columnABookLocationWhoEdit = MyBase.Columns("ABookLocationWhoEdit")
            Me.columnABookLocationEditDTStamp = MyBase.Columns("ABookLocationEditDTStamp")
            Me.columnABookLocationDefault = MyBase.Columns("ABookLocationDefault")
            Me.columnABookLocationTypeUC = MyBase.Columns("ABookLocationTypeUC")
            Me.columnABookLocationTypeDescription = MyBase.Columns("ABookLocationTypeDescription")
            Me.columnABookEntryTypeDescription = MyBase.Columns("ABookEntryTypeDescription")
            Me.columnStatusCode = MyBase.Columns("StatusCode")
            Me.columnStatusDescription = MyBase.Columns("StatusDescription")
            Me.columnStatusType = MyBase.Columns("StatusType")
            Me.columnMainContactFileAsName = MyBase.Columns("MainContactFileAsName")
            Me.columnMainContactMainPhone = MyBase.Columns("MainContactMainPhone")
            Me.columnMainContactMainEmail = MyBase.Columns("MainContactMainEmail")
            Me.columnMainContactMainFax = MyBase.Columns("MainContactMainFax")
        End Sub
        
        Private Sub InitClass()
            Me.columnABookUniqueCode = New Global.System.Data.DataColumn("ABookUniqueCode", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnABookUniqueCode)
            Me.columnABookSalutation = New Global.System.Data.DataColumn("ABookSalutation", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnABookSalutation)
            Me.columnABookFirstName = New Global.System.Data.DataColumn("ABookFirstName", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnABookFirstName)
            Me.columnABookMiddleName = New Global.System.Data.DataColumn("ABookMiddleName", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnABookMiddleName)
            Me.columnABookLastName = New Global.System.Data.DataColumn("ABookLastName", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnABookLastName)
            Me.columnABookSuffix = New Global.System.Data.DataColumn("ABookSuffix", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnABookSuffix)
            Me.columnABookFileAs = New Global.System.Data.DataColumn("ABookFileAs", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnABookFileAs)
            Me.columnABookCompanyName = New Global.System.Data.DataColumn("ABookCompanyName", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnABookCompanyName)
            Me.columnABookWhoEntered = New Global.System.Data.DataColumn("ABookWhoEntered", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnABookWhoEntered)
            Me.columnABookEnterDTStamp = New Global.System.Data.DataColumn("ABookEnterDTStamp", GetType(Date), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnABookEnterDTStamp)
            Me.columnABookWhoEdit = New Global.System.Data.DataColumn("ABookWhoEdit", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnABookWhoEdit)
            Me.columnABookEditDTStamp = New Global.System.Data.DataColumn("ABookEditDTStamp", GetType(Date), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnABookEditDTStamp)
            Me.columnABookCorpTitle = New Global.System.Data.DataColumn("ABookCorpTitle", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnABookCorpTitle)
            Me.columnEmail1 = New Global.System.Data.DataColumn("Email1", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnEmail1)
            Me.columnEmail2 = New Global.System.Data.DataColumn("Email2", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnEmail2)
            Me.columnEmail3 = New Global.System.Data.DataColumn("Email3", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnEmail3)
            Me.columnURL = New Global.System.Data.DataColumn("URL", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnURL)
            Me.columnPhoneAssistant = New Global.System.Data.DataColumn("PhoneAssistant", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPhoneAssistant)
            Me.columnPhoneBusiness1 = New Global.System.Data.DataColumn("PhoneBusiness1", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPhoneBusiness1)
            Me.columnPhoneBusiness2 = New Global.System.Data.DataColumn("PhoneBusiness2", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPhoneBusiness2)
            Me.columnPhoneBusinessFax = New Global.System.Data.DataColumn("PhoneBusinessFax", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPhoneBusinessFax)
            Me.columnPhoneCallback = New Global.System.Data.DataColumn("PhoneCallback", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPhoneCallback)
            Me.columnPhoneCar = New Global.System.Data.DataColumn("PhoneCar", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPhoneCar)
            Me.columnPhoneCompany = New Global.System.Data.DataColumn("PhoneCompany", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPhoneCompany)
            Me.columnPhoneHome = New Global.System.Data.DataColumn("PhoneHome", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPhoneHome)
            Me.columnPhoneHome2 = New Global.System.Data.DataColumn("PhoneHome2", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPhoneHome2)
            Me.columnPhoneHomeFax = New Global.System.Data.DataColumn("PhoneHomeFax", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPhoneHomeFax)
            Me.columnPhoneISDN = New Global.System.Data.DataColumn("PhoneISDN", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPhoneISDN)
            Me.columnPhoneMobile = New Global.System.Data.DataColumn("PhoneMobile", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPhoneMobile)
            Me.columnPhoneOther = New Global.System.Data.DataColumn("PhoneOther", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPhoneOther)
            Me.columnPhoneOtherFax = New Global.System.Data.DataColumn("PhoneOtherFax", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPhoneOtherFax)
            Me.columnPhonePager = New Global.System.Data.DataColumn("PhonePager", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPhonePager)
            Me.columnPhonePrimary = New Global.System.Data.DataColumn("PhonePrimary", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPhonePrimary)
            Me.columnPhoneRadio = New Global.System.Data.DataColumn("PhoneRadio", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPhoneRadio)
            Me.columnPhoneTelex = New Global.System.Data.DataColumn("PhoneTelex", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPhoneTelex)
            Me.columnPhoneTTYTDD = New Global.System.Data.DataColumn("PhoneTTYTDD", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPhoneTTYTDD)
            Me.columnABookMainPhoneField = New Global.System.Data.DataColumn("ABookMainPhoneField", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnABookMainPhoneField)
            Me.columnABookDeleted = New Global.System.Data.DataColumn("ABookDeleted", GetType(Boolean), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnABookDeleted)
            Me.columnABookStatusUC_FK = New Global.System.Data.DataColumn("ABookStatusUC_FK", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnABookStatusUC_FK)
            Me.columnABookNotes = New Global.System.Data.DataColumn("ABookNotes", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnABookNotes)
            Me.columnABookImportBatchUC_FK = New Global.System.Data.DataColumn("ABookImportBatchUC_FK", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnABookImportBatchUC_FK)
            Me.columnABookEntityTypeUC_FK = New Global.System.Data.DataColumn("ABookEntityTypeUC_FK", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnABookEntityTypeUC_FK)
            Me.columnABookCompanyEntityCode = New Global.System.Data.DataColumn("ABookCompanyEntityCode", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnABookCompanyEntityCode)
            Me.columnABookCompanyEntityDescription = New Global.System.Data.DataColumn("ABookCompanyEntityDescription", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnABookCompanyEntityDescription)
            Me.columnABookCompanyEntityTollFreeNumber = New Global.System.Data.DataColumn("ABookCompanyEntityTollFreeNumber", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnABookCompanyEntityTollFreeNumber)
            Me.columnABookMainContactUC_FK = New Global.System.Data.DataColumn("ABookMainContactUC_FK", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnABookMainContactUC_FK)
            Me.columnABookAddressToContactUC_FK = New Global.System.Data.DataColumn("ABookAddressToContactUC_FK", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnABookAddressToContactUC_FK)
            Me.columnABookOwningEntityTypeUC_FK = New Global.System.Data.DataColumn("ABookOwningEntityTypeUC_FK", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnABookOwningEntityTypeUC_FK)
            Me.columnABookLocationUC = New Global.System.Data.DataColumn("ABookLocationUC", GetType(Long), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnABookLocationUC)
            Me.columnABookUniqueCode_FK = New Global.System.Data.DataColumn("ABookUniqueCode_FK", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnABookUniqueCode_FK)
            Me.columnABookLocationTypeUC_FK = New Global.System.Data.DataColumn("ABookLocationTypeUC_FK", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnABookLocationTypeUC_FK)
            Me.columnABookLocationAddress1 = New Global.System.Data.DataColumn("ABookLocationAddress1", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnABookLocationAddress1)
            Me.columnABookLocationAddress2 = New Global.System.Data.DataColumn("ABookLocationAddress2", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnABookLocationAddress2)
            Me.columnABookLocationCity = New Global.System.Data.DataColumn("ABookLocationCity", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnABookLocationCity)
            Me.columnABookLocationState = New Global.System.Data.DataColumn("ABookLocationState", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnABookLocationState)
            Me.columnABookLocationZipCode = New Global.System.Data.DataColumn("ABookLocationZipCode", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnABookLocationZipCode)
            Me.columnABookLocationWhoEntered = New Global.System.Data.DataColumn("ABookLocationWhoEntered", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnABookLocationWhoEntered)
            Me.columnABookLocationEnterDTStamp = New Global.System.Data.DataColumn("ABookLocationEnterDTStamp", GetType(Date), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnABookLocationEnterDTStamp)
            Me.columnABookLocationWhoEdit = New Global.System.Data.DataColumn("ABookLocationWhoEdit", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnABookLocationWhoEdit)
            Me.columnABookLocationEditDTStamp = New Global.System.Data.DataColumn("ABookLocationEditDTStamp", GetType(Date), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnABookLocationEditDTStamp)
            Me.columnABookLocationDefault = New Global.System.Data.DataColumn("ABookLocationDefault", GetType(Boolean), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnABookLocationDefault)
            Me.columnABookLocationTypeUC = New Global.System.Data.DataColumn("ABookLocationTypeUC", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnABookLocationTypeUC)
            Me.columnABookLocationTypeDescription = New Global.System.Data.DataColumn("ABookLocationTypeDescription", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnABookLocationTypeDescription)
            Me.columnABookEntryTypeDescription = New Global.System.Data.DataColumn("ABookEntryTypeDescription", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnABookEntryTypeDescription)
            Me.columnStatusCode = New Global.System.Data.DataColumn("StatusCode", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnStatusCode)
            Me.columnStatusDescription = New Global.System.Data.DataColumn("StatusDescription", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnStatusDescription)
            Me.columnStatusType = New Global.System.Data.DataColumn("StatusType", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnStatusType)
            Me.columnMainContactFileAsName = New Global.System.Data.DataColumn("MainContactFileAsName", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnMainContactFileAsName)
            Me.columnMainContactMainPhone = New Global.System.Data.DataColumn("MainContactMainPhone", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnMainContactMainPhone)
            Me.columnMainContactMainEmail = New Global.System.Data.DataColumn("MainContactMainEmail", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnMainContactMainEmail)
            Me.columnMainContactMainFax = New Global.System.Data.DataColumn("MainContactMainFax", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnMainContactMainFax)
            Me.columnABookUniqueCode.AllowDBNull = false
            Me.columnABookEntryTypeDescription.ReadOnly = true
            Me.columnMainContactMainPhone.ReadOnly = true
            Me.columnMainContactMainEmail.ReadOnly = true
            Me.columnMainContactMainFax.ReadOnly = true
        End Sub
        
        Public Function Newusp_GetABookAllInfo_ByEntryTypeRow() As usp_GetABookAllInfo_ByEntryTypeRow
            Return CType(Me.NewRow,usp_GetABookAllInfo_ByEntryTypeRow)
        End Function
        
        Protected Overrides Function NewRowFromBuilder(ByVal builder As Global.System.Data.DataRowBuilder) As Global.System.Data.DataRow
            Return New usp_GetABookAllInfo_ByEntryTypeRow(builder)
        End Function
        
        Protected Overrides Function GetRowType() As Global.System.Type
            Return GetType(usp_GetABookAllInfo_ByEntryTypeRow)
        End Function
        
        Protected  Overrides Sub OnRowChanged(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanged(e)
            RaiseEvent usp_GetABookAllInfo_ByEntryTypeRowChanged(Me, New usp_GetABookAllInfo_ByEntryTypeRowChangeEvent(CType(e.Row,usp_GetABookAllInfo_ByEntryTypeRow), e.Action))
        End Sub
        
        Protected  Overrides Sub OnRowChanging(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanging(e)
            RaiseEvent usp_GetABookAllInfo_ByEntryTypeRowChanging(Me, New usp_GetABookAllInfo_ByEntryTypeRowChangeEvent(CType(e.Row,usp_GetABookAllInfo_ByEntryTypeRow), e.Action))
        End Sub
        
        Protected  Overrides Sub OnRowDeleted(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleted(e)
            RaiseEvent usp_GetABookAllInfo_ByEntryTypeRowDeleted(Me, New usp_GetABookAllInfo_ByEntryTypeRowChangeEvent(CType(e.Row,usp_GetABookAllInfo_ByEntryTypeRow), e.Action))
        End Sub
        
        Protected  Overrides Sub OnRowDeleting(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleting(e)
            RaiseEvent usp_GetABookAllInfo_ByEntryTypeRowDeleting(Me, New usp_GetABookAllInfo_ByEntryTypeRowChangeEvent(CType(e.Row,usp_GetABookAllInfo_ByEntryTypeRow), e.Action))
        End Sub
        
        Public Sub Removeusp_GetABookAllInfo_ByEntryTypeRow(ByVal row As usp_GetABookAllInfo_ByEntryTypeRow)
            Me.Rows.Remove(row)
        End Sub
        
    End Class
    
    '''<summary>
    '''Represents strongly named DataRow class.
    '''</summary>
    <Global.System.Diagnostics.DebuggerStepThrough()>  _
    Partial Public Class usp_GetABookAllInfo_ByEntryTypeRow
        Inherits Global.System.Data.DataRow
        
        Private tableusp_GetABookAllInfo_ByEntryType As usp_GetABookAllInfo_ByEntryTypeDataTable
        
        Friend Sub New(ByVal rb As Global.System.Data.DataRowBuilder)
            MyBase.New(rb)
            Me.tableusp_GetABookAllInfo_ByEntryType = CType(Me.Table,usp_GetABookAllInfo_ByEntryTypeDataTable)
        End Sub
        
        Public Property ABookUniqueCode() As Integer
            Get
                Return CType(Me(Me.tableusp_GetABookAllInfo_ByEntryType.ABookUniqueCodeColumn),Integer)
            End Get
            Set
                Me(Me.tableusp_GetABookAllInfo_ByEntryType.ABookUniqueCodeColumn) = value
            End Set
        End Property
        
        Public Property ABookSalutation() As String
            Get
                Try 
                    Return CType(Me(Me.tableusp_GetABookAllInfo_ByEntryType.ABookSalutationColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableusp_GetABookAllInfo_ByEntryType.ABookSalutationColumn) = value
            End Set
        End Property
        
        Public Property ABookFirstName() As String
            Get
                Try 
                    Return CType(Me(Me.tableusp_GetABookAllInfo_ByEntryType.ABookFirstNameColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableusp_GetABookAllInfo_ByEntryType.ABookFirstNameColumn) = value
            End Set
        End Property
        
        Public Property ABookMiddleName() As String
            Get
                Try 
                    Return CType(Me(Me.tableusp_GetABookAllInfo_ByEntryType.ABookMiddleNameColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableusp_GetABookAllInfo_ByEntryType.ABookMiddleNameColumn) = value
            End Set
        End Property
        
    End Class
    
End Class
