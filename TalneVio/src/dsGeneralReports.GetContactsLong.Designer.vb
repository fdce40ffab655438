Option Strict Off
Option Explicit On

Partial Public Class dsGeneralReports
    Inherits Global.System.Data.DataSet
    
    Partial Public Class Crystal_GetContactsLongDataTable
        Inherits Global.System.Data.DataTable
        Implements Global.System.Collections.IEnumerable
        
        Public Overloads Function AddCrystal_GetContactsLongRow( _
                    ByVal ABookUniqueCode As Integer,  _
                    ByVal ABookSalutation As String,  _
                    ByVal ABookFirstName As String,  _
                    ByVal ABookMiddleName As String,  _
                    ByVal ABookLastName As String,  _
                    ByVal ABookSuffix As String,  _
                    ByVal ABookFileAs As String,  _
                    ByVal ABookCompanyName As String,  _
                    ByVal URL As String,  _
                    ByVal ABookCorpTitle As String,  _
                    ByVal Email1 As String,  _
                    ByVal Email2 As String,  _
                    ByVal Email3 As String,  _
                    ByVal URL1 As String,  _
                    ByVal PhoneBusiness1 As String,  _
                    ByVal PhoneBusinessFax As String,  _
                    ByVal PhoneHome As String,  _
                    ByVal PhoneHome2 As String,  _
                    ByVal PhoneHomeFax As String,  _
                    ByVal PhoneMobile As String,  _
                    ByVal PhoneOther As String,  _
                    ByVal PhonePrimary As String,  _
                    ByVal Email As String,  _
                    ByVal FullPhoneNumber As String,  _
                    ByVal ContactTypes As String,  _
                    ByVal ABookDeleted As Boolean,  _
                    ByVal ABookStatusUC_FK As Integer,  _
                    ByVal ABookNotes As String,  _
                    ByVal ABookLocationUC As Long,  _
                    ByVal ABookUniqueCode_FK As Integer,  _
                    ByVal ABookLocationTypeUC_FK As String,  _
                    ByVal FullAddress As String,  _
                    ByVal ABookLocationCity As String,  _
                    ByVal ABookLocationState As String,  _
                    ByVal ABookLocationZipCode As String,  _
                    ByVal ABookLocationDefault As Boolean,  _
                    ByVal StatusCode As String,  _
                    ByVal StatusDescription As String,  _
                    ByVal StatusType As String,  _
                    ByVal Logo1() As Byte,  _
                    ByVal LogoUC As Integer,  _
                    ByVal ABookCompanyEntityTollFreeNumber As String,  _
                    ByVal MainContact As String,  _
                    ByVal MainContactPhone As String,  _
                    ByVal ABookEntityTypeUC_FK As Integer) As Crystal_GetContactsLongRow
            Dim rowCrystal_GetContactsLongRow As Crystal_GetContactsLongRow = CType(Me.NewRow,Crystal_GetContactsLongRow)
            Dim columnValuesArray() As Object = New Object() {ABookUniqueCode, ABookSalutation, ABookFirstName, ABookMiddleName, ABookLastName, ABookSuffix, ABookFileAs, ABookCompanyName, URL, ABookCorpTitle, Email1, Email2, Email3, URL1, PhoneBusiness1, PhoneBusinessFax, PhoneHome, PhoneHome2, PhoneHomeFax, PhoneMobile, PhoneOther, PhonePrimary, Email, FullPhoneNumber, ContactTypes, ABookDeleted, ABookStatusUC_FK, ABookNotes, ABookLocationUC, ABookUniqueCode_FK, ABookLocationTypeUC_FK, FullAddress, ABookLocationCity, ABookLocationState, ABookLocationZipCode, ABookLocationDefault, StatusCode, StatusDescription, StatusType, Logo1, LogoUC, ABookCompanyEntityTollFreeNumber, MainContact, MainContactPhone, ABookEntityTypeUC_FK}
            rowCrystal_GetContactsLongRow.ItemArray = columnValuesArray
            Me.Rows.Add(rowCrystal_GetContactsLongRow)
            Return rowCrystal_GetContactsLongRow
        End Function
        
        Public Function GetEnumerator() As Global.System.Collections.IEnumerator Implements Global.System.Collections.IEnumerable.GetEnumerator
            Return Me.Rows.GetEnumerator
        End Function
        
        Public Overrides Function Clone() As Global.System.Data.DataTable
            Dim cln As Crystal_GetContactsLongDataTable = CType(MyBase.Clone,Crystal_GetContactsLongDataTable)
            cln.InitVars
            Return cln
        End Function
        
        Protected Overrides Function CreateInstance() As Global.System.Data.DataTable
            Return New Crystal_GetContactsLongDataTable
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
            Me.columnURL = MyBase.Columns("URL")
            Me.columnABookCorpTitle = MyBase.Columns("ABookCorpTitle")
            Me.columnEmail1 = MyBase.Columns("Email1")
            Me.columnEmail2 = MyBase.Columns("Email2")
            Me.columnEmail3 = MyBase.Columns("Email3")
            Me.columnURL1 = MyBase.Columns("URL1")
            Me.columnPhoneBusiness1 = MyBase.Columns("PhoneBusiness1")
            Me.columnPhoneBusinessFax = MyBase.Columns("PhoneBusinessFax")
            Me.columnPhoneHome = MyBase.Columns("PhoneHome")
            Me.columnPhoneHome2 = MyBase.Columns("PhoneHome2")
            Me.columnPhoneHomeFax = MyBase.Columns("PhoneHomeFax")
            Me.columnPhoneMobile = MyBase.Columns("PhoneMobile")
            Me.columnPhoneOther = MyBase.Columns("PhoneOther")
            Me.columnPhonePrimary = MyBase.Columns("PhonePrimary")
            Me.columnEmail = MyBase.Columns("Email")
            Me.columnFullPhoneNumber = MyBase.Columns("FullPhoneNumber")
            Me.columnContactTypes = MyBase.Columns("ContactTypes")
            Me.columnABookDeleted = MyBase.Columns("ABookDeleted")
            Me.columnABookStatusUC_FK = MyBase.Columns("ABookStatusUC_FK")
            Me.columnABookNotes = MyBase.Columns("ABookNotes")
            Me.columnABookLocationUC = MyBase.Columns("ABookLocationUC")
            Me.columnABookUniqueCode_FK = MyBase.Columns("ABookUniqueCode_FK")
            Me.columnABookLocationTypeUC_FK = MyBase.Columns("ABookLocationTypeUC_FK")
            Me.columnFullAddress = MyBase.Columns("FullAddress")
            Me.columnABookLocationCity = MyBase.Columns("ABookLocationCity")
            Me.columnABookLocationState = MyBase.Columns("ABookLocationState")
            Me.columnABookLocationZipCode = MyBase.Columns("ABookLocationZipCode")
            Me.columnABookLocationDefault = MyBase.Columns("ABookLocationDefault")
            Me.columnStatusCode = MyBase.Columns("StatusCode")
            Me.columnStatusDescription = MyBase.Columns("StatusDescription")
            Me.columnStatusType = MyBase.Columns("StatusType")
            Me.columnLogo1 = MyBase.Columns("Logo1")
            Me.columnLogoUC = MyBase.Columns("LogoUC")
            Me.columnABookCompanyEntityTollFreeNumber = MyBase.Columns("ABookCompanyEntityTollFreeNumber")
            Me.columnMainContact = MyBase.Columns("MainContact")
            Me.columnMainContactPhone = MyBase.Columns("MainContactPhone")
            Me.columnABookEntityTypeUC_FK = MyBase.Columns("ABookEntityTypeUC_FK")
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
            Me.columnURL = New Global.System.Data.DataColumn("URL", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnURL)
            Me.columnABookCorpTitle = New Global.System.Data.DataColumn("ABookCorpTitle", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnABookCorpTitle)
            Me.columnEmail1 = New Global.System.Data.DataColumn("Email1", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnEmail1)
            Me.columnEmail2 = New Global.System.Data.DataColumn("Email2", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnEmail2)
            Me.columnEmail3 = New Global.System.Data.DataColumn("Email3", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnEmail3)
            Me.columnURL1 = New Global.System.Data.DataColumn("URL1", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnURL1)
            Me.columnPhoneBusiness1 = New Global.System.Data.DataColumn("PhoneBusiness1", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPhoneBusiness1)
            Me.columnPhoneBusinessFax = New Global.System.Data.DataColumn("PhoneBusinessFax", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPhoneBusinessFax)
            Me.columnPhoneHome = New Global.System.Data.DataColumn("PhoneHome", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPhoneHome)
            Me.columnPhoneHome2 = New Global.System.Data.DataColumn("PhoneHome2", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPhoneHome2)
            Me.columnPhoneHomeFax = New Global.System.Data.DataColumn("PhoneHomeFax", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPhoneHomeFax)
            Me.columnPhoneMobile = New Global.System.Data.DataColumn("PhoneMobile", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPhoneMobile)
            Me.columnPhoneOther = New Global.System.Data.DataColumn("PhoneOther", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPhoneOther)
            Me.columnPhonePrimary = New Global.System.Data.DataColumn("PhonePrimary", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnPhonePrimary)
            Me.columnEmail = New Global.System.Data.DataColumn("Email", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnEmail)
            Me.columnFullPhoneNumber = New Global.System.Data.DataColumn("FullPhoneNumber", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnFullPhoneNumber)
            Me.columnContactTypes = New Global.System.Data.DataColumn("ContactTypes", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnContactTypes)
            Me.columnABookDeleted = New Global.System.Data.DataColumn("ABookDeleted", GetType(Boolean), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnABookDeleted)
            Me.columnABookStatusUC_FK = New Global.System.Data.DataColumn("ABookStatusUC_FK", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnABookStatusUC_FK)
            Me.columnABookNotes = New Global.System.Data.DataColumn("ABookNotes", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnABookNotes)
            Me.columnABookLocationUC = New Global.System.Data.DataColumn("ABookLocationUC", GetType(Long), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnABookLocationUC)
            Me.columnABookUniqueCode_FK = New Global.System.Data.DataColumn("ABookUniqueCode_FK", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnABookUniqueCode_FK)
            Me.columnABookLocationTypeUC_FK = New Global.System.Data.DataColumn("ABookLocationTypeUC_FK", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnABookLocationTypeUC_FK)
            Me.columnFullAddress = New Global.System.Data.DataColumn("FullAddress", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnFullAddress)
            Me.columnABookLocationCity = New Global.System.Data.DataColumn("ABookLocationCity", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnABookLocationCity)
            Me.columnABookLocationState = New Global.System.Data.DataColumn("ABookLocationState", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnABookLocationState)
            Me.columnABookLocationZipCode = New Global.System.Data.DataColumn("ABookLocationZipCode", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnABookLocationZipCode)
            Me.columnABookLocationDefault = New Global.System.Data.DataColumn("ABookLocationDefault", GetType(Boolean), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnABookLocationDefault)
            Me.columnStatusCode = New Global.System.Data.DataColumn("StatusCode", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnStatusCode)
            Me.columnStatusDescription = New Global.System.Data.DataColumn("StatusDescription", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnStatusDescription)
            Me.columnStatusType = New Global.System.Data.DataColumn("StatusType", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnStatusType)
            Me.columnLogo1 = New Global.System.Data.DataColumn("Logo1", GetType(Byte()), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnLogo1)
            Me.columnLogoUC = New Global.System.Data.DataColumn("LogoUC", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnLogoUC)
            Me.columnABookCompanyEntityTollFreeNumber = New Global.System.Data.DataColumn("ABookCompanyEntityTollFreeNumber", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnABookCompanyEntityTollFreeNumber)
            Me.columnMainContact = New Global.System.Data.DataColumn("MainContact", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnMainContact)
            Me.columnMainContactPhone = New Global.System.Data.DataColumn("MainContactPhone", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnMainContactPhone)
            Me.columnABookEntityTypeUC_FK = New Global.System.Data.DataColumn("ABookEntityTypeUC_FK", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            MyBase.Columns.Add(Me.columnABookEntityTypeUC_FK)
            Me.columnABookUniqueCode.AllowDBNull = false
            Me.columnEmail.ReadOnly = true
            Me.columnFullPhoneNumber.ReadOnly = true
            Me.columnContactTypes.ReadOnly = true
            Me.columnFullAddress.ReadOnly = true
        End Sub
        
        Public Function NewCrystal_GetContactsLongRow() As Crystal_GetContactsLongRow
            Return CType(Me.NewRow,Crystal_GetContactsLongRow)
        End Function
        
        Protected Overrides Function NewRowFromBuilder(ByVal builder As Global.System.Data.DataRowBuilder) As Global.System.Data.DataRow
            Return New Crystal_GetContactsLongRow(builder)
        End Function
        
        Protected Overrides Function GetRowType() As Global.System.Type
            Return GetType(Crystal_GetContactsLongRow)
        End Function
        
        Protected Overrides Sub OnRowChanged(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanged(e)
            RaiseEvent Crystal_GetContactsLongRowChanged(Me, New Crystal_GetContactsLongRowChangeEvent(CType(e.Row,Crystal_GetContactsLongRow), e.Action))
        End Sub
        
        Protected Overrides Sub OnRowChanging(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanging(e)
            RaiseEvent Crystal_GetContactsLongRowChanging(Me, New Crystal_GetContactsLongRowChangeEvent(CType(e.Row,Crystal_GetContactsLongRow), e.Action))
        End Sub
        
        Protected Overrides Sub OnRowDeleted(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleted(e)
            RaiseEvent Crystal_GetContactsLongRowDeleted(Me, New Crystal_GetContactsLongRowChangeEvent(CType(e.Row,Crystal_GetContactsLongRow), e.Action))
        End Sub
        
        Protected Overrides Sub OnRowDeleting(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleting(e)
            RaiseEvent Crystal_GetContactsLongRowDeleting(Me, New Crystal_GetContactsLongRowChangeEvent(CType(e.Row,Crystal_GetContactsLongRow), e.Action))
        End Sub
        
        Public Sub RemoveCrystal_GetContactsLongRow(ByVal row As Crystal_GetContactsLongRow)
            Me.Rows.Remove(row)
        End Sub
        
    End Class
    
    '''<summary>
    '''Represents strongly named DataRow class.
    '''</summary>
    <Global.System.Diagnostics.DebuggerStepThrough()>  _
    Partial Public Class Crystal_GetContactsLongRow
        Inherits Global.System.Data.DataRow
        
        Private tableCrystal_GetContactsLong As Crystal_GetContactsLongDataTable
        
        Friend Sub New(ByVal rb As Global.System.Data.DataRowBuilder)
            MyBase.New(rb)
            Me.tableCrystal_GetContactsLong = CType(Me.Table,Crystal_GetContactsLongDataTable)
        End Sub
        
        Public Property ABookUniqueCode() As Integer
            Get
                Return CType(Me(Me.tableCrystal_GetContactsLong.ABookUniqueCodeColumn),Integer)
            End Get
            Set
                Me(Me.tableCrystal_GetContactsLong.ABookUniqueCodeColumn) = value
            End Set
        End Property
        
        Public Property ABookSalutation() As String
            Get
                Try 
                    Return CType(Me(Me.tableCrystal_GetContactsLong.ABookSalutationColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCrystal_GetContactsLong.ABookSalutationColumn) = value
            End Set
        End Property
        
        Public Property ABookFirstName() As String
            Get
                Try 
                    Return CType(Me(Me.tableCrystal_GetContactsLong.ABookFirstNameColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCrystal_GetContactsLong.ABookFirstNameColumn) = value
            End Set
        End Property
        
        Public Property ABookMiddleName() As String
            Get
                Try 
                    Return CType(Me(Me.tableCrystal_GetContactsLong.ABookMiddleNameColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCrystal_GetContactsLong.ABookMiddleNameColumn) = value
            End Set
        End Property
        
        Public Property ABookLastName() As String
            Get
                Try 
                    Return CType(Me(Me.tableCrystal_GetContactsLong.ABookLastNameColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCrystal_GetContactsLong.ABookLastNameColumn) = value
            End Set
        End Property
        
        Public Property ABookSuffix() As String
            Get
                Try 
                    Return CType(Me(Me.tableCrystal_GetContactsLong.ABookSuffixColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCrystal_GetContactsLong.ABookSuffixColumn) = value
            End Set
        End Property
        
        Public Property ABookFileAs() As String
            Get
                Try 
                    Return CType(Me(Me.tableCrystal_GetContactsLong.ABookFileAsColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCrystal_GetContactsLong.ABookFileAsColumn) = value
            End Set
        End Property
        
        Public Property ABookCompanyName() As String
            Get
                Try 
                    Return CType(Me(Me.tableCrystal_GetContactsLong.ABookCompanyNameColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCrystal_GetContactsLong.ABookCompanyNameColumn) = value
            End Set
        End Property
        
        Public Property URL() As String
            Get
                Try 
                    Return CType(Me(Me.tableCrystal_GetContactsLong.URLColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCrystal_GetContactsLong.URLColumn) = value
            End Set
        End Property
        
        Public Property ABookCorpTitle() As String
            Get
                Try 
                    Return CType(Me(Me.tableCrystal_GetContactsLong.ABookCorpTitleColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCrystal_GetContactsLong.ABookCorpTitleColumn) = value
            End Set
        End Property
        
        Public Property Email1() As String
            Get
                Try 
                    Return CType(Me(Me.tableCrystal_GetContactsLong.Email1Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCrystal_GetContactsLong.Email1Column) = value
            End Set
        End Property
        
        Public Property Email2() As String
            Get
                Try 
                    Return CType(Me(Me.tableCrystal_GetContactsLong.Email2Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCrystal_GetContactsLong.Email2Column) = value
            End Set
        End Property
        
        Public Property Email3() As String
            Get
                Try 
                    Return CType(Me(Me.tableCrystal_GetContactsLong.Email3Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCrystal_GetContactsLong.Email3Column) = value
            End Set
        End Property
        
        Public Property URL1() As String
            Get
                Try 
                    Return CType(Me(Me.tableCrystal_GetContactsLong.URL1Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCrystal_GetContactsLong.URL1Column) = value
            End Set
        End Property
        
        Public Property PhoneBusiness1() As String
            Get
                Try 
                    Return CType(Me(Me.tableCrystal_GetContactsLong.PhoneBusiness1Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCrystal_GetContactsLong.PhoneBusiness1Column) = value
            End Set
        End Property
        
        Public Property PhoneBusinessFax() As String
            Get
                Try 
                    Return CType(Me(Me.tableCrystal_GetContactsLong.PhoneBusinessFaxColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCrystal_GetContactsLong.PhoneBusinessFaxColumn) = value
            End Set
        End Property
        
        Public Property PhoneHome() As String
            Get
                Try 
                    Return CType(Me(Me.tableCrystal_GetContactsLong.PhoneHomeColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCrystal_GetContactsLong.PhoneHomeColumn) = value
            End Set
        End Property
        
        Public Property PhoneHome2() As String
            Get
                Try 
                    Return CType(Me(Me.tableCrystal_GetContactsLong.PhoneHome2Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCrystal_GetContactsLong.PhoneHome2Column) = value
            End Set
        End Property
        
        Public Property PhoneHomeFax() As String
            Get
                Try 
                    Return CType(Me(Me.tableCrystal_GetContactsLong.PhoneHomeFaxColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCrystal_GetContactsLong.PhoneHomeFaxColumn) = value
            End Set
        End Property
        
        Public Property PhoneMobile() As String
            Get
                Try 
                    Return CType(Me(Me.tableCrystal_GetContactsLong.PhoneMobileColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCrystal_GetContactsLong.PhoneMobileColumn) = value
            End Set
        End Property
        
        Public Property PhoneOther() As String
            Get
                Try 
                    Return CType(Me(Me.tableCrystal_GetContactsLong.PhoneOtherColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCrystal_GetContactsLong.PhoneOtherColumn) = value
            End Set
        End Property
        
    End Class
    
End Class
