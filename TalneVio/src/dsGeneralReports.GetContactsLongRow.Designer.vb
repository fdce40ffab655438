Partial Public Class dsGeneralReports
    Inherits Global.System.Data.DataSet
    
    Partial Public Class Crystal_GetContactsLongRow
        Inherits Global.System.Data.DataRow
        
        Public Property PhonePrimary() As String
            Get
                Try 
                    Return CType(Me(Me.tableCrystal_GetContactsLong.PhonePrimaryColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCrystal_GetContactsLong.PhonePrimaryColumn) = value
            End Set
        End Property
        
        Public Property Email() As String
            Get
                Try 
                    Return CType(Me(Me.tableCrystal_GetContactsLong.EmailColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCrystal_GetContactsLong.EmailColumn) = value
            End Set
        End Property
        
        Public Property FullPhoneNumber() As String
            Get
                Try 
                    Return CType(Me(Me.tableCrystal_GetContactsLong.FullPhoneNumberColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCrystal_GetContactsLong.FullPhoneNumberColumn) = value
            End Set
        End Property
        
        Public Property ContactTypes() As String
            Get
                Try 
                    Return CType(Me(Me.tableCrystal_GetContactsLong.ContactTypesColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCrystal_GetContactsLong.ContactTypesColumn) = value
            End Set
        End Property
        
        Public Property ABookDeleted() As Boolean
            Get
                Try 
                    Return CType(Me(Me.tableCrystal_GetContactsLong.ABookDeletedColumn),Boolean)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCrystal_GetContactsLong.ABookDeletedColumn) = value
            End Set
        End Property
        
        Public Property ABookStatusUC_FK() As Integer
            Get
                Try 
                    Return CType(Me(Me.tableCrystal_GetContactsLong.ABookStatusUC_FKColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCrystal_GetContactsLong.ABookStatusUC_FKColumn) = value
            End Set
        End Property
        
        Public Property ABookNotes() As String
            Get
                Try 
                    Return CType(Me(Me.tableCrystal_GetContactsLong.ABookNotesColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCrystal_GetContactsLong.ABookNotesColumn) = value
            End Set
        End Property
        
        Public Property ABookLocationUC() As Long
            Get
                Try 
                    Return CType(Me(Me.tableCrystal_GetContactsLong.ABookLocationUCColumn),Long)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCrystal_GetContactsLong.ABookLocationUCColumn) = value
            End Set
        End Property
        
        Public Property ABookUniqueCode_FK() As Integer
            Get
                Try 
                    Return CType(Me(Me.tableCrystal_GetContactsLong.ABookUniqueCode_FKColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCrystal_GetContactsLong.ABookUniqueCode_FKColumn) = value
            End Set
        End Property
        
        Public Property ABookLocationTypeUC_FK() As String
            Get
                Try 
                    Return CType(Me(Me.tableCrystal_GetContactsLong.ABookLocationTypeUC_FKColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCrystal_GetContactsLong.ABookLocationTypeUC_FKColumn) = value
            End Set
        End Property
        
        Public Property FullAddress() As String
            Get
                Try 
                    Return CType(Me(Me.tableCrystal_GetContactsLong.FullAddressColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCrystal_GetContactsLong.FullAddressColumn) = value
            End Set
        End Property
        
        Public Property ABookLocationCity() As String
            Get
                Try 
                    Return CType(Me(Me.tableCrystal_GetContactsLong.ABookLocationCityColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCrystal_GetContactsLong.ABookLocationCityColumn) = value
            End Set
        End Property
        
        Public Property ABookLocationState() As String
            Get
                Try 
                    Return CType(Me(Me.tableCrystal_GetContactsLong.ABookLocationStateColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCrystal_GetContactsLong.ABookLocationStateColumn) = value
            End Set
        End Property
        
        Public Property ABookLocationZipCode() As String
            Get
                Try 
                    Return CType(Me(Me.tableCrystal_GetContactsLong.ABookLocationZipCodeColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCrystal_GetContactsLong.ABookLocationZipCodeColumn) = value
            End Set
        End Property
        
        Public Property ABookLocationDefault() As Boolean
            Get
                Try 
                    Return CType(Me(Me.tableCrystal_GetContactsLong.ABookLocationDefaultColumn),Boolean)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCrystal_GetContactsLong.ABookLocationDefaultColumn) = value
            End Set
        End Property
        
        Public Property StatusCode() As String
            Get
                Try 
                    Return CType(Me(Me.tableCrystal_GetContactsLong.StatusCodeColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCrystal_GetContactsLong.StatusCodeColumn) = value
            End Set
        End Property
        
        Public Property StatusDescription() As String
            Get
                Try 
                    Return CType(Me(Me.tableCrystal_GetContactsLong.StatusDescriptionColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCrystal_GetContactsLong.StatusDescriptionColumn) = value
            End Set
        End Property
        
        Public Property StatusType() As String
            Get
                Try 
                    Return CType(Me(Me.tableCrystal_GetContactsLong.StatusTypeColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCrystal_GetContactsLong.StatusTypeColumn) = value
            End Set
        End Property
        
        Public Property Logo1() As Byte()
            Get
                Try 
                    Return CType(Me(Me.tableCrystal_GetContactsLong.Logo1Column),Byte())
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCrystal_GetContactsLong.Logo1Column) = value
            End Set
        End Property
        
        Public Property LogoUC() As Integer
            Get
                Try 
                    Return CType(Me(Me.tableCrystal_GetContactsLong.LogoUCColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCrystal_GetContactsLong.LogoUCColumn) = value
            End Set
        End Property
        
        Public Property ABookCompanyEntityTollFreeNumber() As String
            Get
                Try 
                    Return CType(Me(Me.tableCrystal_GetContactsLong.ABookCompanyEntityTollFreeNumberColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCrystal_GetContactsLong.ABookCompanyEntityTollFreeNumberColumn) = value
            End Set
        End Property
        
        Public Property MainContact() As String
            Get
                Try 
                    Return CType(Me(Me.tableCrystal_GetContactsLong.MainContactColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCrystal_GetContactsLong.MainContactColumn) = value
            End Set
        End Property
        
        Public Property MainContactPhone() As String
            Get
                Try 
                    Return CType(Me(Me.tableCrystal_GetContactsLong.MainContactPhoneColumn),String)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCrystal_GetContactsLong.MainContactPhoneColumn) = value
            End Set
        End Property
        
        Public Property ABookEntityTypeUC_FK() As Integer
            Get
                Try 
                    Return CType(Me(Me.tableCrystal_GetContactsLong.ABookEntityTypeUC_FKColumn),Integer)
                Catch e As Global.System.InvalidCastException
                    Throw New Global.System.Data.StrongTypingException("Cannot get value because it is DBNull.", e)
                End Try
            End Get
            Set
                Me(Me.tableCrystal_GetContactsLong.ABookEntityTypeUC_FKColumn) = value
            End Set
        End Property
        
        Public Function IsABookSalutationNull() As Boolean
            Return Me.IsNull(Me.tableCrystal_GetContactsLong.ABookSalutationColumn)
        End Function
        
        Public Sub SetABookSalutationNull()
            Me(Me.tableCrystal_GetContactsLong.ABookSalutationColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Function IsABookFirstNameNull() As Boolean
            Return Me.IsNull(Me.tableCrystal_GetContactsLong.ABookFirstNameColumn)
        End Function
        
        Public Sub SetABookFirstNameNull()
            Me(Me.tableCrystal_GetContactsLong.ABookFirstNameColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Function IsABookMiddleNameNull() As Boolean
            Return Me.IsNull(Me.tableCrystal_GetContactsLong.ABookMiddleNameColumn)
        End Function
        
        Public Sub SetABookMiddleNameNull()
            Me(Me.tableCrystal_GetContactsLong.ABookMiddleNameColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Function IsABookLastNameNull() As Boolean
            Return Me.IsNull(Me.tableCrystal_GetContactsLong.ABookLastNameColumn)
        End Function
        
        Public Sub SetABookLastNameNull()
            Me(Me.tableCrystal_GetContactsLong.ABookLastNameColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Function IsABookSuffixNull() As Boolean
            Return Me.IsNull(Me.tableCrystal_GetContactsLong.ABookSuffixColumn)
        End Function
        
        Public Sub SetABookSuffixNull()
            Me(Me.tableCrystal_GetContactsLong.ABookSuffixColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Function IsABookFileAsNull() As Boolean
            Return Me.IsNull(Me.tableCrystal_GetContactsLong.ABookFileAsColumn)
        End Function
        
        Public Sub SetABookFileAsNull()
            Me(Me.tableCrystal_GetContactsLong.ABookFileAsColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Function IsABookCompanyNameNull() As Boolean
            Return Me.IsNull(Me.tableCrystal_GetContactsLong.ABookCompanyNameColumn)
        End Function
        
        Public Sub SetABookCompanyNameNull()
            Me(Me.tableCrystal_GetContactsLong.ABookCompanyNameColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Function IsURLNull() As Boolean
            Return Me.IsNull(Me.tableCrystal_GetContactsLong.URLColumn)
        End Function
        
        Public Sub SetURLNull()
            Me(Me.tableCrystal_GetContactsLong.URLColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Function IsABookCorpTitleNull() As Boolean
            Return Me.IsNull(Me.tableCrystal_GetContactsLong.ABookCorpTitleColumn)
        End Function
        
        Public Sub SetABookCorpTitleNull()
            Me(Me.tableCrystal_GetContactsLong.ABookCorpTitleColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Function IsEmail1Null() As Boolean
            Return Me.IsNull(Me.tableCrystal_GetContactsLong.Email1Column)
        End Function
        
        Public Sub SetEmail1Null()
            Me(Me.tableCrystal_GetContactsLong.Email1Column) = Global.System.Convert.DBNull
        End Sub
        
        Public Function IsEmail2Null() As Boolean
            Return Me.IsNull(Me.tableCrystal_GetContactsLong.Email2Column)
        End Function
        
        Public Sub SetEmail2Null()
            Me(Me.tableCrystal_GetContactsLong.Email2Column) = Global.System.Convert.DBNull
        End Sub
        
        Public Function IsEmail3Null() As Boolean
            Return Me.IsNull(Me.tableCrystal_GetContactsLong.Email3Column)
        End Function
        
        Public Sub SetEmail3Null()
            Me(Me.tableCrystal_GetContactsLong.Email3Column) = Global.System.Convert.DBNull
        End Sub
        
        Public Function IsURL1Null() As Boolean
            Return Me.IsNull(Me.tableCrystal_GetContactsLong.URL1Column)
        End Function
        
        Public Sub SetURL1Null()
            Me(Me.tableCrystal_GetContactsLong.URL1Column) = Global.System.Convert.DBNull
        End Sub
        
        Public Function IsPhoneBusiness1Null() As Boolean
            Return Me.IsNull(Me.tableCrystal_GetContactsLong.PhoneBusiness1Column)
        End Function
        
        Public Sub SetPhoneBusiness1Null()
            Me(Me.tableCrystal_GetContactsLong.PhoneBusiness1Column) = Global.System.Convert.DBNull
        End Sub
        
        Public Function IsPhoneBusinessFaxNull() As Boolean
            Return Me.IsNull(Me.tableCrystal_GetContactsLong.PhoneBusinessFaxColumn)
        End Function
        
        Public Sub SetPhoneBusinessFaxNull()
            Me(Me.tableCrystal_GetContactsLong.PhoneBusinessFaxColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Function IsPhoneHomeNull() As Boolean
            Return Me.IsNull(Me.tableCrystal_GetContactsLong.PhoneHomeColumn)
        End Function
        
        Public Sub SetPhoneHomeNull()
            Me(Me.tableCrystal_GetContactsLong.PhoneHomeColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Function IsPhoneHome2Null() As Boolean
            Return Me.IsNull(Me.tableCrystal_GetContactsLong.PhoneHome2Column)
        End Function
        
        Public Sub SetPhoneHome2Null()
            Me(Me.tableCrystal_GetContactsLong.PhoneHome2Column) = Global.System.Convert.DBNull
        End Sub
        
        Public Function IsPhoneHomeFaxNull() As Boolean
            Return Me.IsNull(Me.tableCrystal_GetContactsLong.PhoneHomeFaxColumn)
        End Function
        
        Public Sub SetPhoneHomeFaxNull()
            Me(Me.tableCrystal_GetContactsLong.PhoneHomeFaxColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Function IsPhoneMobileNull() As Boolean
            Return Me.IsNull(Me.tableCrystal_GetContactsLong.PhoneMobileColumn)
        End Function
        
        Public Sub SetPhoneMobileNull()
            Me(Me.tableCrystal_GetContactsLong.PhoneMobileColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Function IsPhoneOtherNull() As Boolean
            Return Me.IsNull(Me.tableCrystal_GetContactsLong.PhoneOtherColumn)
        End Function
        
        Public Sub SetPhoneOtherNull()
            Me(Me.tableCrystal_GetContactsLong.PhoneOtherColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Function IsPhonePrimaryNull() As Boolean
            Return Me.IsNull(Me.tableCrystal_GetContactsLong.PhonePrimaryColumn)
        End Function
        
        Public Sub SetPhonePrimaryNull()
            Me(Me.tableCrystal_GetContactsLong.PhonePrimaryColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Function IsEmailNull() As Boolean
            Return Me.IsNull(Me.tableCrystal_GetContactsLong.EmailColumn)
        End Function
        
        Public Sub SetEmailNull()
            Me(Me.tableCrystal_GetContactsLong.EmailColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Function IsFullPhoneNumberNull() As Boolean
            Return Me.IsNull(Me.tableCrystal_GetContactsLong.FullPhoneNumberColumn)
        End Function
        
        Public Sub SetFullPhoneNumberNull()
            Me(Me.tableCrystal_GetContactsLong.FullPhoneNumberColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Function IsContactTypesNull() As Boolean
            Return Me.IsNull(Me.tableCrystal_GetContactsLong.ContactTypesColumn)
        End Function
        
        Public Sub SetContactTypesNull()
            Me(Me.tableCrystal_GetContactsLong.ContactTypesColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Function IsABookDeletedNull() As Boolean
            Return Me.IsNull(Me.tableCrystal_GetContactsLong.ABookDeletedColumn)
        End Function
        
        Public Sub SetABookDeletedNull()
            Me(Me.tableCrystal_GetContactsLong.ABookDeletedColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Function IsABookStatusUC_FKNull() As Boolean
            Return Me.IsNull(Me.tableCrystal_GetContactsLong.ABookStatusUC_FKColumn)
        End Function
        
        Public Sub SetABookStatusUC_FKNull()
            Me(Me.tableCrystal_GetContactsLong.ABookStatusUC_FKColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Function IsABookNotesNull() As Boolean
            Return Me.IsNull(Me.tableCrystal_GetContactsLong.ABookNotesColumn)
        End Function
        
        Public Sub SetABookNotesNull()
            Me(Me.tableCrystal_GetContactsLong.ABookNotesColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Function IsABookLocationUCNull() As Boolean
            Return Me.IsNull(Me.tableCrystal_GetContactsLong.ABookLocationUCColumn)
        End Function
        
        Public Sub SetABookLocationUCNull()
            Me(Me.tableCrystal_GetContactsLong.ABookLocationUCColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Function IsABookUniqueCode_FKNull() As Boolean
            Return Me.IsNull(Me.tableCrystal_GetContactsLong.ABookUniqueCode_FKColumn)
        End Function
        
        Public Sub SetABookUniqueCode_FKNull()
            Me(Me.tableCrystal_GetContactsLong.ABookUniqueCode_FKColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Function IsABookLocationTypeUC_FKNull() As Boolean
            Return Me.IsNull(Me.tableCrystal_GetContactsLong.ABookLocationTypeUC_FKColumn)
        End Function
        
        Public Sub SetABookLocationTypeUC_FKNull()
            Me(Me.tableCrystal_GetContactsLong.ABookLocationTypeUC_FKColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Function IsFullAddressNull() As Boolean
            Return Me.IsNull(Me.tableCrystal_GetContactsLong.FullAddressColumn)
        End Function
        
        Public Sub SetFullAddressNull()
            Me(Me.tableCrystal_GetContactsLong.FullAddressColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Function IsABookLocationCityNull() As Boolean
            Return Me.IsNull(Me.tableCrystal_GetContactsLong.ABookLocationCityColumn)
        End Function
        
        Public Sub SetABookLocationCityNull()
            Me(Me.tableCrystal_GetContactsLong.ABookLocationCityColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Function IsABookLocationStateNull() As Boolean
            Return Me.IsNull(Me.tableCrystal_GetContactsLong.ABookLocationStateColumn)
        End Function
        
        Public Sub SetABookLocationStateNull()
            Me(Me.tableCrystal_GetContactsLong.ABookLocationStateColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Function IsABookLocationZipCodeNull() As Boolean
            Return Me.IsNull(Me.tableCrystal_GetContactsLong.ABookLocationZipCodeColumn)
        End Function
        
        Public Sub SetABookLocationZipCodeNull()
            Me(Me.tableCrystal_GetContactsLong.ABookLocationZipCodeColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Function IsABookLocationDefaultNull() As Boolean
            Return Me.IsNull(Me.tableCrystal_GetContactsLong.ABookLocationDefaultColumn)
        End Function
        
        Public Sub SetABookLocationDefaultNull()
            Me(Me.tableCrystal_GetContactsLong.ABookLocationDefaultColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Function IsStatusCodeNull() As Boolean
            Return Me.IsNull(Me.tableCrystal_GetContactsLong.StatusCodeColumn)
        End Function
        
        Public Sub SetStatusCodeNull()
            Me(Me.tableCrystal_GetContactsLong.StatusCodeColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Function IsStatusDescriptionNull() As Boolean
            Return Me.IsNull(Me.tableCrystal_GetContactsLong.StatusDescriptionColumn)
        End Function
        
        Public Sub SetStatusDescriptionNull()
            Me(Me.tableCrystal_GetContactsLong.StatusDescriptionColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Function IsStatusTypeNull() As Boolean
            Return Me.IsNull(Me.tableCrystal_GetContactsLong.StatusTypeColumn)
        End Function
        
        Public Sub SetStatusTypeNull()
            Me(Me.tableCrystal_GetContactsLong.StatusTypeColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Function IsLogo1Null() As Boolean
            Return Me.IsNull(Me.tableCrystal_GetContactsLong.Logo1Column)
        End Function
        
        Public Sub SetLogo1Null()
            Me(Me.tableCrystal_GetContactsLong.Logo1Column) = Global.System.Convert.DBNull
        End Sub
        
        Public Function IsLogoUCNull() As Boolean
            Return Me.IsNull(Me.tableCrystal_GetContactsLong.LogoUCColumn)
        End Function
        
        Public Sub SetLogoUCNull()
            Me(Me.tableCrystal_GetContactsLong.LogoUCColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Function IsABookCompanyEntityTollFreeNumberNull() As Boolean
            Return Me.IsNull(Me.tableCrystal_GetContactsLong.ABookCompanyEntityTollFreeNumberColumn)
        End Function
        
        Public Sub SetABookCompanyEntityTollFreeNumberNull()
            Me(Me.tableCrystal_GetContactsLong.ABookCompanyEntityTollFreeNumberColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Function IsMainContactNull() As Boolean
            Return Me.IsNull(Me.tableCrystal_GetContactsLong.MainContactColumn)
        End Function
        
        Public Sub SetMainContactNull()
            Me(Me.tableCrystal_GetContactsLong.MainContactColumn) = Global.System.Convert.DBNull
        End Sub
        
        Public Function IsMainContactPhoneNull() As Boolean
            Return Me.IsNull(Me.tableCrystal_GetContactsLong.MainContactPhoneColumn)
        End Function
        
        Public Sub SetMainContactPhoneNull()
            Me(Me.tableCrystal_GetContactsLong.MainContactPhoneColumn) = Global.System.Convert.DBNull
        End Sub
    End Class
    
End Class
