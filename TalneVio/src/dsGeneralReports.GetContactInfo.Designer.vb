Partial Public Class dsGeneralReports
    Inherits Global.System.Data.DataSet
    
    Partial Public Class Crystal_GetContactInfoDataTable
        Inherits Global.System.Data.DataTable
        Implements Global.System.Collections.IEnumerable
        
        Private Sub InitClass()
            Me.columnABookUniqueCode = New Global.System.Data.DataColumn("ABookUniqueCode", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            Me.Columns.Add(Me.columnABookUniqueCode)
            Me.columnABookLocationUC = New Global.System.Data.DataColumn("ABookLocationUC", GetType(Long), Nothing, Global.System.Data.MappingType.Element)
            Me.Columns.Add(Me.columnABookLocationUC)
            Me.columnABookSalutation = New Global.System.Data.DataColumn("ABookSalutation", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            Me.Columns.Add(Me.columnABookSalutation)
            Me.columnABookFirstName = New Global.System.Data.DataColumn("ABookFirstName", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            Me.Columns.Add(Me.columnABookFirstName)
            Me.columnABookLastName = New Global.System.Data.DataColumn("ABookLastName", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            Me.Columns.Add(Me.columnABookLastName)
            Me.columnABookSuffix = New Global.System.Data.DataColumn("ABookSuffix", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            Me.Columns.Add(Me.columnABookSuffix)
            Me.columnABookFileAs = New Global.System.Data.DataColumn("ABookFileAs", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            Me.Columns.Add(Me.columnABookFileAs)
            Me.columnABookCompanyName = New Global.System.Data.DataColumn("ABookCompanyName", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            Me.Columns.Add(Me.columnABookCompanyName)
            Me.columnABookLocationTypeDescription = New Global.System.Data.DataColumn("ABookLocationTypeDescription", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            Me.Columns.Add(Me.columnABookLocationTypeDescription)
            Me.columnABookLocationAddress1 = New Global.System.Data.DataColumn("ABookLocationAddress1", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            Me.Columns.Add(Me.columnABookLocationAddress1)
            Me.columnABookLocationAddress2 = New Global.System.Data.DataColumn("ABookLocationAddress2", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            Me.Columns.Add(Me.columnABookLocationAddress2)
            Me.columnABookLocationCity = New Global.System.Data.DataColumn("ABookLocationCity", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            Me.Columns.Add(Me.columnABookLocationCity)
            Me.columnABookLocationState = New Global.System.Data.DataColumn("ABookLocationState", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            Me.Columns.Add(Me.columnABookLocationState)
            Me.columnABookLocationZipCode = New Global.System.Data.DataColumn("ABookLocationZipCode", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            Me.Columns.Add(Me.columnABookLocationZipCode)
            Me.columnABookCorpTitle = New Global.System.Data.DataColumn("ABookCorpTitle", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            Me.Columns.Add(Me.columnABookCorpTitle)
            Me.columnEmail1 = New Global.System.Data.DataColumn("Email1", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            Me.Columns.Add(Me.columnEmail1)
            Me.columnEmail2 = New Global.System.Data.DataColumn("Email2", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            Me.Columns.Add(Me.columnEmail2)
            Me.columnEmail3 = New Global.System.Data.DataColumn("Email3", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            Me.Columns.Add(Me.columnEmail3)
            Me.columnURL = New Global.System.Data.DataColumn("URL", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            Me.Columns.Add(Me.columnURL)
            Me.columnPhoneAssistant = New Global.System.Data.DataColumn("PhoneAssistant", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            Me.Columns.Add(Me.columnPhoneAssistant)
            Me.columnPhoneBusiness1 = New Global.System.Data.DataColumn("PhoneBusiness1", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            Me.Columns.Add(Me.columnPhoneBusiness1)
            Me.columnPhoneBusiness2 = New Global.System.Data.DataColumn("PhoneBusiness2", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            Me.Columns.Add(Me.columnPhoneBusiness2)
            Me.columnPhoneBusinessFax = New Global.System.Data.DataColumn("PhoneBusinessFax", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            Me.Columns.Add(Me.columnPhoneBusinessFax)
            Me.columnPhoneCallback = New Global.System.Data.DataColumn("PhoneCallback", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            Me.Columns.Add(Me.columnPhoneCallback)
            Me.columnPhoneCar = New Global.System.Data.DataColumn("PhoneCar", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            Me.Columns.Add(Me.columnPhoneCar)
            Me.columnPhoneCompany = New Global.System.Data.DataColumn("PhoneCompany", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            Me.Columns.Add(Me.columnPhoneCompany)
            Me.columnPhoneHome = New Global.System.Data.DataColumn("PhoneHome", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            Me.Columns.Add(Me.columnPhoneHome)
            Me.columnPhoneHome2 = New Global.System.Data.DataColumn("PhoneHome2", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            Me.Columns.Add(Me.columnPhoneHome2)
            Me.columnPhoneHomeFax = New Global.System.Data.DataColumn("PhoneHomeFax", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            Me.Columns.Add(Me.columnPhoneHomeFax)
            Me.columnPhoneISDN = New Global.System.Data.DataColumn("PhoneISDN", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            Me.Columns.Add(Me.columnPhoneISDN)
            Me.columnPhoneMobile = New Global.System.Data.DataColumn("PhoneMobile", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            Me.Columns.Add(Me.columnPhoneMobile)
            Me.columnPhoneOther = New Global.System.Data.DataColumn("PhoneOther", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            Me.Columns.Add(Me.columnPhoneOther)
            Me.columnPhoneOtherFax = New Global.System.Data.DataColumn("PhoneOtherFax", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            Me.Columns.Add(Me.columnPhoneOtherFax)
            Me.columnPhonePager = New Global.System.Data.DataColumn("PhonePager", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            Me.Columns.Add(Me.columnPhonePager)
            Me.columnPhonePrimary = New Global.System.Data.DataColumn("PhonePrimary", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            Me.Columns.Add(Me.columnPhonePrimary)
            Me.columnPhoneRadio = New Global.System.Data.DataColumn("PhoneRadio", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            Me.Columns.Add(Me.columnPhoneRadio)
            Me.columnPhoneTelex = New Global.System.Data.DataColumn("PhoneTelex", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            Me.Columns.Add(Me.columnPhoneTelex)
            Me.columnPhoneTTYTDD = New Global.System.Data.DataColumn("PhoneTTYTDD", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            Me.Columns.Add(Me.columnPhoneTTYTDD)
            Me.columnABookNotes = New Global.System.Data.DataColumn("ABookNotes", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            Me.Columns.Add(Me.columnABookNotes)
            Me.columnFullAddress = New Global.System.Data.DataColumn("FullAddress", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            Me.Columns.Add(Me.columnFullAddress)
            Me.columnCityStateZip = New Global.System.Data.DataColumn("CityStateZip", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            Me.Columns.Add(Me.columnCityStateZip)
            Me.columnEmail = New Global.System.Data.DataColumn("Email", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            Me.Columns.Add(Me.columnEmail)
            Me.columnContactTypes = New Global.System.Data.DataColumn("ContactTypes", GetType(String), Nothing, Global.System.Data.MappingType.Element)
            Me.Columns.Add(Me.columnContactTypes)
            Me.columnLogo1 = New Global.System.Data.DataColumn("Logo1", GetType(Byte()), Nothing, Global.System.Data.MappingType.Element)
            Me.Columns.Add(Me.columnLogo1)
            Me.columnLogoUC = New Global.System.Data.DataColumn("LogoUC", GetType(Integer), Nothing, Global.System.Data.MappingType.Element)
            Me.Columns.Add(Me.columnLogoUC)
            Me.Constraints.Add(New Global.System.Data.UniqueConstraint("dsGeneralReportsKey1", New Global.System.Data.DataColumn() {Me.columnLogoUC}, true))
            Me.columnABookUniqueCode.AllowDBNull = false
            Me.columnFullAddress.ReadOnly = true
            Me.columnCityStateZip.ReadOnly = true
            Me.columnEmail.ReadOnly = true
            Me.columnContactTypes.ReadOnly = true
            Me.columnLogoUC.AllowDBNull = false
            Me.columnLogoUC.Unique = true
        End Sub
        
        Public Function NewCrystal_GetContactInfoRow() As Crystal_GetContactInfoRow
            Return CType(Me.NewRow,Crystal_GetContactInfoRow)
        End Function
        
        Protected Overrides Function NewRowFromBuilder(ByVal builder As Global.System.Data.DataRowBuilder) As Global.System.Data.DataRow
            Return New Crystal_GetContactInfoRow(builder)
        End Function
        
        Protected Overrides Function GetRowType() As Global.System.Type
            Return GetType(Crystal_GetContactInfoRow)
        End Function
        
        Protected Overrides Sub OnRowChanged(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanged(e)
            RaiseEvent Crystal_GetContactInfoRowChanged(Me, New Crystal_GetContactInfoRowChangeEvent(CType(e.Row,Crystal_GetContactInfoRow), e.Action))
        End Sub
        
        Protected Overrides Sub OnRowChanging(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowChanging(e)
            RaiseEvent Crystal_GetContactInfoRowChanging(Me, New Crystal_GetContactInfoRowChangeEvent(CType(e.Row,Crystal_GetContactInfoRow), e.Action))
        End Sub
        
        Protected Overrides Sub OnRowDeleted(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleted(e)
            RaiseEvent Crystal_GetContactInfoRowDeleted(Me, New Crystal_GetContactInfoRowChangeEvent(CType(e.Row,Crystal_GetContactInfoRow), e.Action))
        End Sub
        
        Protected Overrides Sub OnRowDeleting(ByVal e As Global.System.Data.DataRowChangeEventArgs)
            MyBase.OnRowDeleting(e)
            RaiseEvent Crystal_GetContactInfoRowDeleting(Me, New Crystal_GetContactInfoRowChangeEvent(CType(e.Row,Crystal_GetContactInfoRow), e.Action))
        End Sub
        
        Public Sub RemoveCrystal_GetContactInfoRow(ByVal row As Crystal_GetContactInfoRow)
            Me.Rows.Remove(row)
        End Sub
    End Class
    
    '''<summary>
    '''Represents strongly named DataRow class.
    '''</summary>
    <Global.System.Diagnostics.DebuggerStepThrough()> _
    Partial Public Class Crystal_GetContactInfoRow
        Inherits Global.System.Data.DataRow
        
        Private tableCrystal_GetContactInfo As Crystal_GetContactInfoDataTable
        
        Friend Sub New(ByVal rb As Global.System.Data.DataRowBuilder)
            MyBase.New(rb)
            Me.tableCrystal_GetContactInfo = CType(Me.Table,Crystal_GetContactInfoDataTable)
        End Sub
        
        Public Property ABookUniqueCode As Integer
            Get
                Return CType(Me(Me.tableCrystal_GetContactInfo.ABookUniqueCodeColumn),Integer)
            End Get
            Set
                Me(Me.tableCrystal_GetContactInfo.ABookUniqueCodeColumn) = value
            End Set
        End Property
        
        Public Property ABookLocationUC As Long
            Get
                Try 
                    Return CType(Me(Me.tableCrystal_GetContactInfo.ABookLocationUCColumn),Long)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCrystal_GetContactInfo.ABookLocationUCColumn) = value
            End Set
        End Property
        
        Public Property ABookSalutation As String
            Get
                Try 
                    Return CType(Me(Me.tableCrystal_GetContactInfo.ABookSalutationColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCrystal_GetContactInfo.ABookSalutationColumn) = value
            End Set
        End Property
        
        Public Property ABookFirstName As String
            Get
                Try 
                    Return CType(Me(Me.tableCrystal_GetContactInfo.ABookFirstNameColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCrystal_GetContactInfo.ABookFirstNameColumn) = value
            End Set
        End Property
        
        Public Property ABookLastName As String
            Get
                Try 
                    Return CType(Me(Me.tableCrystal_GetContactInfo.ABookLastNameColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCrystal_GetContactInfo.ABookLastNameColumn) = value
            End Set
        End Property
        
        Public Property ABookSuffix As String
            Get
                Try 
                    Return CType(Me(Me.tableCrystal_GetContactInfo.ABookSuffixColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCrystal_GetContactInfo.ABookSuffixColumn) = value
            End Set
        End Property
        
        Public Property ABookFileAs As String
            Get
                Try 
                    Return CType(Me(Me.tableCrystal_GetContactInfo.ABookFileAsColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCrystal_GetContactInfo.ABookFileAsColumn) = value
            End Set
        End Property
        
        Public Property ABookCompanyName As String
            Get
                Try 
                    Return CType(Me(Me.tableCrystal_GetContactInfo.ABookCompanyNameColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCrystal_GetContactInfo.ABookCompanyNameColumn) = value
            End Set
        End Property
        
        Public Property ABookLocationTypeDescription As String
            Get
                Try 
                    Return CType(Me(Me.tableCrystal_GetContactInfo.ABookLocationTypeDescriptionColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCrystal_GetContactInfo.ABookLocationTypeDescriptionColumn) = value
            End Set
        End Property
        
        Public Property ABookLocationAddress1 As String
            Get
                Try 
                    Return CType(Me(Me.tableCrystal_GetContactInfo.ABookLocationAddress1Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCrystal_GetContactInfo.ABookLocationAddress1Column) = value
            End Set
        End Property
        
        Public Property ABookLocationAddress2 As String
            Get
                Try 
                    Return CType(Me(Me.tableCrystal_GetContactInfo.ABookLocationAddress2Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCrystal_GetContactInfo.ABookLocationAddress2Column) = value
            End Set
        End Property
        
        Public Property ABookLocationCity As String
            Get
                Try 
                    Return CType(Me(Me.tableCrystal_GetContactInfo.ABookLocationCityColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCrystal_GetContactInfo.ABookLocationCityColumn) = value
            End Set
        End Property
        
        Public Property ABookLocationState As String
            Get
                Try 
                    Return CType(Me(Me.tableCrystal_GetContactInfo.ABookLocationStateColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCrystal_GetContactInfo.ABookLocationStateColumn) = value
            End Set
        End Property
        
        Public Property ABookLocationZipCode As String
            Get
                Try 
                    Return CType(Me(Me.tableCrystal_GetContactInfo.ABookLocationZipCodeColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCrystal_GetContactInfo.ABookLocationZipCodeColumn) = value
            End Set
        End Property
        
        Public Property ABookCorpTitle As String
            Get
                Try 
                    Return CType(Me(Me.tableCrystal_GetContactInfo.ABookCorpTitleColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCrystal_GetContactInfo.ABookCorpTitleColumn) = value
            End Set
        End Property
        
        Public Property Email1 As String
            Get
                Try 
                    Return CType(Me(Me.tableCrystal_GetContactInfo.Email1Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCrystal_GetContactInfo.Email1Column) = value
            End Set
        End Property
        
        Public Property Email2 As String
            Get
                Try 
                    Return CType(Me(Me.tableCrystal_GetContactInfo.Email2Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCrystal_GetContactInfo.Email2Column) = value
            End Set
        End Property
        
        Public Property Email3 As String
            Get
                Try 
                    Return CType(Me(Me.tableCrystal_GetContactInfo.Email3Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCrystal_GetContactInfo.Email3Column) = value
            End Set
        End Property
        
        Public Property URL As String
            Get
                Try 
                    Return CType(Me(Me.tableCrystal_GetContactInfo.URLColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCrystal_GetContactInfo.URLColumn) = value
            End Set
        End Property
        
        Public Property PhoneAssistant As String
            Get
                Try 
                    Return CType(Me(Me.tableCrystal_GetContactInfo.PhoneAssistantColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCrystal_GetContactInfo.PhoneAssistantColumn) = value
            End Set
        End Property
        
        Public Property PhoneBusiness1 As String
            Get
                Try 
                    Return CType(Me(Me.tableCrystal_GetContactInfo.PhoneBusiness1Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCrystal_GetContactInfo.PhoneBusiness1Column) = value
            End Set
        End Property
        
        Public Property PhoneBusiness2 As String
            Get
                Try 
                    Return CType(Me(Me.tableCrystal_GetContactInfo.PhoneBusiness2Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCrystal_GetContactInfo.PhoneBusiness2Column) = value
            End Set
        End Property
        
        Public Property PhoneBusinessFax As String
            Get
                Try 
                    Return CType(Me(Me.tableCrystal_GetContactInfo.PhoneBusinessFaxColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCrystal_GetContactInfo.PhoneBusinessFaxColumn) = value
            End Set
        End Property
        
        Public Property PhoneCallback As String
            Get
                Try 
                    Return CType(Me(Me.tableCrystal_GetContactInfo.PhoneCallbackColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCrystal_GetContactInfo.PhoneCallbackColumn) = value
            End Set
        End Property
        
        Public Property PhoneCar As String
            Get
                Try 
                    Return CType(Me(Me.tableCrystal_GetContactInfo.PhoneCarColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCrystal_GetContactInfo.PhoneCarColumn) = value
            End Set
        End Property
        
        Public Property PhoneCompany As String
            Get
                Try 
                    Return CType(Me(Me.tableCrystal_GetContactInfo.PhoneCompanyColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCrystal_GetContactInfo.PhoneCompanyColumn) = value
            End Set
        End Property
        
        Public Property PhoneHome As String
            Get
                Try 
                    Return CType(Me(Me.tableCrystal_GetContactInfo.PhoneHomeColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCrystal_GetContactInfo.PhoneHomeColumn) = value
            End Set
        End Property
        
        Public Property PhoneHome2 As String
            Get
                Try 
                    Return CType(Me(Me.tableCrystal_GetContactInfo.PhoneHome2Column),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCrystal_GetContactInfo.PhoneHome2Column) = value
            End Set
        End Property
        
        Public Property PhoneHomeFax As String
            Get
                Try 
                    Return CType(Me(Me.tableCrystal_GetContactInfo.PhoneHomeFaxColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCrystal_GetContactInfo.PhoneHomeFaxColumn) = value
            End Set
        End Property
        
        Public Property PhoneISDN As String
            Get
                Try 
                    Return CType(Me(Me.tableCrystal_GetContactInfo.PhoneISDNColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCrystal_GetContactInfo.PhoneISDNColumn) = value
            End Set
        End Property
        
    End Class
    
End Class
