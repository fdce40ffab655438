' Business layer over ZallaLix.SYSATRAAddressBook for contacts, activities, locations, ZIP codes,
' owners and watchers. Most methods forward to objAddressBook, and many of them rethrow any
' failure as a new Exception that keeps the message. The class adds its own logic where it picks a
' search scope from the current user's rights (SRBLUserSecurity checked against the shared
' dsSecurityRights), decides view and edit access from SoftwareLevel, ownership rows and rights,
' and builds candidate "file as" names. It also builds the SQL that lists the contacts a user may
' see, which GetContactsForUser runs and GetABookDuplicate reuses with its own match filter.
Option Strict Off
Option Explicit On 
Imports FenriLio.Enums
Imports FenriLio.Functions
Imports FenriLio.PublicVariables
Imports ZallaLix.clsAdmin
Imports ZallaLix.Global.PublicVariables
Imports ZallaLix.clsSYSATRAGlobal

Public Class SRBLAddressBook
#Region "Local Variables"
    ''' <summary>
    ''' The data-layer object that every method here delegates to; New creates one per
    ''' SRBLAddressBook instance.
    ''' </summary>
    Private objAddressBook As ZallaLix.SYSATRAAddressBook
    Private objCrypto As RalneTo.SRCCrypto
#End Region
    Enum eUserContactAccessLevel
        eCantView = 0
        eReadOnly = 1
        eCanEdit = 2
    End Enum
    ''' <summary>
    ''' The three results GetUserContactRelationship can return.
    ''' </summary>
    Enum eUserContactRelationships
        eNotRelated = 0
        eWatcher = 1
        eOwner = 2
    End Enum
    ' *********************************************************************************
    'Date:              08/02/02
    'Reason:            Constructor
    ' *********************************************************************************
    Public Sub New()
        objAddressBook = New ZallaLix.SYSATRAAddressBook("TalneVio LLC", "TalneVio")
        objCrypto = New RalneTo.SRCCrypto
    End Sub

    ' ********************************************************************************
    'Date:              08/02/02
    'Reason:            Create new contact record using SYSATRAAddressBook.SaveContactInfo,
    '                   Business layer accepts clsAddressBook class object from the presentation layer,
    '                   when using this function to create a user the UniqueCode and MainContact properties
    '                   of clsAddressBook should contain the user's UniqueCode and MainContact fields from the tblUsers table.
    '                   Function returns the UniqueCode of the newly created contact record.
    ' ********************************************************************************
    Public Function SaveContactInfo(ByVal CurrentUser As String, ByVal Contact As ZallaLix.clsAddressBook) As Integer
        ' The new record's unique code comes straight from the data layer.
        Return objAddressBook.SaveContactInfo(CurrentUser, Contact)
    End Function
    ' *******************************************************************************
    'Date:                 08/02/02
    'Reason:               Updates contact record using SYSATRAAddressBook.UpdateContactInfo,
    '                      Business layer accepts clsAddressBook class object from the presentation layer,
    '                      Function returns True or throws exception
    ' *******************************************************************************
    Public Function UpdateContactInfo(ByVal CurrentUser As String, ByVal Contact As ZallaLix.clsAddressBook) As Boolean
        Return objAddressBook.UpdateContactInfo(CurrentUser, Contact)
    End Function
    ' *******************************************************************************
    'Date:                 08/02/02
    'Reason:               Created new activity record using SYSATRAAddressBook.SaveActivity,
    '                      Business layer accepts clsAddressBookActivity class object from the presentation layer.
    '                      Function returns True or throws exceptions
    ' *******************************************************************************
    Public Function SaveActivity(ByVal Activity As ZallaLix.clsAddressBookActivity) As Boolean
        Return objAddressBook.SaveActivity(Activity)
    End Function
    ' *******************************************************************************
    'Date:                 08/02/02
    'Reason:               Get Activity Information using SYSATRAAddressBook.GetContactActivityInfo,
    '                      Presentation layer passes contact UniqueCode.
    ' *******************************************************************************
    Function GetContactActivityInfo(ByVal ContactUC As Integer) As String
        ' Declared without an access modifier, so it is Public like the other members.
        Return objAddressBook.GetContactActivityInfo(ContactUC)
    End Function
    ' *********************************************************************************
    'Date:                  08/02/02
    'Reason:                Search profile table and return profile
    ' *********************************************************************************
    Public Function SearchProfile(ByRef PropTable As System.Data.DataTable, ByVal ContactProfile As ZallaLix.clsAddressBookProfile, ByVal UserUC As Integer, ByVal UserID As String) As Boolean

        Dim blnRetVal As Boolean
        ' Rights are read from the shared dsSecurityRights, not from the UserUC or UserID
        ' arguments, so those arguments only narrow the search.
        Dim objSecBL As SRBLUserSecurity = New SRBLUserSecurity

        'Check to see if the user has SeeAllContacts rights
        If objSecBL.HasSecurityRight(dsSecurityRights, FenriLio.Enums.eSecurityRight.eViewContactsOfOthers) Then
            If objSecBL.HasSecurityRight(dsSecurityRights, FenriLio.Enums.eSecurityRight.eEditContactsOfOthers) Then
                blnRetVal = objAddressBook.SearchProfile(PropTable, ContactProfile, 0, "")
            Else
                blnRetVal = objAddressBook.SearchProfile(PropTable, ContactProfile, UserUC, "")
            End If
        Else
            If objSecBL.HasSecurityRight(dsSecurityRights, FenriLio.Enums.eSecurityRight.eEditContactsOfOthers) Then
                blnRetVal = objAddressBook.SearchProfile(PropTable, ContactProfile, 0, UserID)
            Else
                blnRetVal = objAddressBook.SearchProfile(PropTable, ContactProfile, UserUC, UserID)
            End If
        End If


        ' The result and whatever PropTable holds afterwards are the data layer's.
        Return blnRetVal

    End Function
    ' *********************************************************************************
    'Date:                  09/07/02
    'Reason:                Delete Contact
    ' *********************************************************************************
    Public Function DeleteContact(ByVal ContactUC As Integer, ByVal UserID As String) As Boolean

        Try
            Return objAddressBook.DeleteContact(ContactUC, UserID)
        Catch Ex As Exception
            ' Rethrown as a plain Exception that keeps the message and the original's inner
            ' exception, but not the original exception itself or its type; the wrapped methods
            ' below do the same.
            Throw New Exception(Ex.Message, Ex.InnerException)
        End Try

    End Function


    ' ********************************************************************************
    'Date:              09/12/02
    'Reason:            Saves a contact location record using SYSATRAAddressBook.SaveContactLocation.
    ' *******************************************************************************
    Public Function SaveContactLocation(ByVal ContactLocation As ZallaLix.clsAddressBookLocation) As Boolean

        ' Unwrapped, so a data-layer exception reaches the caller as it was thrown.
        Return objAddressBook.SaveContactLocation(ContactLocation)

    End Function

    ' *********************************************************************************
    'Date:                  09/17/02
    'Reason:                Get Entry types from tblABookEntryType
    ' *********************************************************************************
    Public Function GetABookEntryType() As System.Data.DataSet

        Try
            Return objAddressBook.GetABookEntryType()
        Catch Ex As Exception
            Throw New Exception(Ex.Message, Ex.InnerException)
        End Try

    End Function
    ' *********************************************************************************
    'Date:                  09/17/02
    'Reason:                Get Entry types from tblABookEntryType for an Assigned AddressBookEntry given its Unique Code 
    ' *********************************************************************************
    Public Function GetABookEntryType(ByVal ABookUC As Long) As DataSet

        Try
            Return objAddressBook.GetABookEntryType(ABookUC)
        Catch Ex As Exception
            Throw New Exception(Ex.Message, Ex.InnerException)
        End Try

    End Function

    ' *********************************************************************************
    'Date:                  25/02/04
    'Reason:                Get the main phone number for an AddressBookEntry given its Unique Code 
    ' *********************************************************************************
    Public Function GetABookMainPhoneNumber(ByVal ABookUC As Long) As String

        Try
            Return objAddressBook.GetABookMainPhoneNumber(ABookUC)
        Catch Ex As Exception
            Throw New Exception(Ex.Message, Ex.InnerException)
        End Try

    End Function

    ' *********************************************************************************
    'Date:                  03/31/09
    'Reason:                Get Location types from tblABookLocationType
    ' *********************************************************************************
    Public Function GetABookLocationType(ByVal ABookUC As Long) As System.Data.DataSet

        Try
            Return objAddressBook.GetABookLocationType(ABookUC)
        Catch Ex As Exception
            Throw New Exception(Ex.Message, Ex.InnerException)
        End Try

    End Function
    ' *********************************************************************************
    'Date:                  11/04/02
    'Reason:                Get Zip Code records from tblZIPCode
    ' *********************************************************************************
    Public Function GetZipCode() As System.Data.DataSet

        Try
            Return objAddressBook.GetZipCode()
        Catch Ex As Exception
            Throw New Exception(Ex.Message, Ex.InnerException)
        End Try

    End Function
    ' *********************************************************************************
    'Date:                  11/04/02
    'Reason:                Gets ZIP Code info (zip code, city, state, county and area code)
    '                       from Zip Code
    ' *********************************************************************************
    Public Function GetZipCode(ByVal ZipCode As String) As System.Data.DataSet

        Try
            Return objAddressBook.GetZipCode(ZipCode)
        Catch Ex As Exception
            Throw New Exception(Ex.Message, Ex.InnerException)
        End Try

    End Function
    ' *********************************************************************************
    'Date:                  11/04/02
    'Reason:                Create ZIP Code info (zip code, city, state, county and area code)
    '                       in Zip Code table tblZIPCode. 
    ' *********************************************************************************
    Public Function CreateZipCode(ByVal ZipCode As String, ByVal ZipCodeCity As String, ByVal ZipCodeState As String, ByVal ZipCodeCounty As String, ByVal ZipCodeAreaCode As String) As Boolean
        Try
            ' Err.Raise inside the Try is caught and rethrown with the same message, so the caller
            ' sees the first failing length rule. Len of Nothing is 0, so a missing value fails
            ' its minimum. For example, ZIP "90210" passes, but a two-letter state such as "CA"
            ' fails the three-character minimum.
            If Len(ZipCode) > 10 Or Len(ZipCode) < 3 Then
                Err.Raise(10001, "ZipCode Field", "Zip Code must be between 3 and 10 characters", Nothing, Nothing)
            End If
            If Len(ZipCodeCity) > 50 Or Len(ZipCodeCity) < 3 Then
                Err.Raise(10001, "ZipCodeCity Field", "City must be between 3 and 50 characters", Nothing, Nothing)
            End If
            If Len(ZipCodeState) > 20 Or Len(ZipCodeState) < 3 Then
                Err.Raise(10001, "ZipCodeState Field", "State must be between 3 and 20 characters", Nothing, Nothing)
            End If
            If Len(ZipCodeCounty) > 50 Or Len(ZipCodeCounty) < 3 Then
                Err.Raise(10001, "ZipCodeCounty Field", "County must be between 3 and 50 characters", Nothing, Nothing)
            End If
            ' The area code must be exactly three characters long; nothing checks that they are
            ' digits.
            If Len(ZipCodeAreaCode) > 3 Or Len(ZipCodeAreaCode) < 3 Then
                Err.Raise(10001, "ZipCodeAreaCode Field", "Area Code must be 3 characters", Nothing, Nothing)
            End If
            objAddressBook.CreateZipCode(ZipCode, ZipCodeCity, ZipCodeState, ZipCodeCounty, ZipCodeAreaCode)
            ' True means the data layer did not throw; nothing is checked after the create.
            Return True
        Catch Ex As Exception
            Throw New Exception(Ex.Message, Ex.InnerException)
        End Try
    End Function
    ' *********************************************************************************
    'Date:                  11/04/02
    'Reason:                Updates zip code information in tblZIPCode
    ' *********************************************************************************
    Public Function UpdateZipCode(ByVal ZipCode As String, ByVal ZipCodeCity As String, ByVal ZipCodeState As String, ByVal ZipCodeCounty As String, ByVal ZipCodeAreaCode As String) As Boolean
        Try
            ' Applies the same length rules, in the same order, as CreateZipCode.
            If Len(ZipCode) > 10 Or Len(ZipCode) < 3 Then
                Err.Raise(10001, "ZipCode Field", "Zip Code must be between 3 and 10 characters", Nothing, Nothing)
            End If
            If Len(ZipCodeCity) > 50 Or Len(ZipCodeCity) < 3 Then
                Err.Raise(10001, "ZipCodeCity Field", "City must be between 3 and 50 characters", Nothing, Nothing)
            End If
            If Len(ZipCodeState) > 20 Or Len(ZipCodeState) < 3 Then
                Err.Raise(10001, "ZipCodeState Field", "State must be between 3 and 20 characters", Nothing, Nothing)
            End If
            If Len(ZipCodeCounty) > 50 Or Len(ZipCodeCounty) < 3 Then
                Err.Raise(10001, "ZipCodeCounty Field", "County must be between 3 and 50 characters", Nothing, Nothing)
            End If
            If Len(ZipCodeAreaCode) > 3 Or Len(ZipCodeAreaCode) < 3 Then
                Err.Raise(10001, "ZipCodeAreaCode Field", "Area Code must be 3 characters", Nothing, Nothing)
            End If
            objAddressBook.UpdateZipCode(ZipCode, ZipCodeCity, ZipCodeState, ZipCodeCounty, ZipCodeAreaCode)
            Return True
        Catch Ex As Exception
            Throw New Exception(Ex.Message, Ex.InnerException)
        End Try
    End Function
    ' *********************************************************************************
    'Date:                  11/04/02
    'Reason:                Deletes ZIP Code information in tblZIPCode
    ' *********************************************************************************
    Public Function DeleteZipCode(ByVal ZipCode As String) As Boolean
        Try
            ' Returns True whenever the data layer does not throw, whether or not a row existed.
            objAddressBook.DeleteZipCode(ZipCode)
            Return True
        Catch Ex As Exception
            Throw New Exception(Ex.Message, Ex.InnerException)
        End Try
    End Function

    ' *********************************************************************************
    'Date:                  07/18/06
    'Reason:                Returns a list of possible strings that would make sense for the File As value
    ' *********************************************************************************
    Public Function GetFileAsNames(ByVal Salutation As String, ByVal FirstName As String, ByVal LastName As String, ByVal Suffix As String, ByVal CompanyName As String) As DataSet

        Dim ds As DataSet = New DataSet
        Dim dr As DataRow
        Dim cmn As DataColumn
        Dim dt As DataTable

        ' One table, FileAsNames, with a single Name column; rows are added in a fixed order, and
        ' the caller can offer them as choices.
        dt = ds.Tables.Add("FileAsNames")
        cmn = ds.Tables("FileAsNames").Columns.Add("Name")

        'Massage the fields a bit
        LastName = (LastName & IIf(Suffix = "", "", (" " & Suffix)))

        ' With both names there are two forms, plus a third when a salutation is given. Otherwise
        ' only the single name present is added, and the salutation is ignored. Example: Dr., Ann,
        ' Lee, Jr gives "Lee Jr, Ann", "Ann Lee Jr" and "Dr. Ann Lee Jr".
        If FirstName <> "" And LastName <> "" Then
            'Last Name, First Name
            dr = ds.Tables("FileAsNames").NewRow
            dr("Name") = (LastName & ", " & FirstName)
            ds.Tables("FileAsNames").Rows.Add(dr)

            'First Name Last Name
            dr = ds.Tables("FileAsNames").NewRow
            dr("Name") = (FirstName & " " & LastName)
            ds.Tables("FileAsNames").Rows.Add(dr)

            If Salutation <> "" Then
                'Name and Salutation
                dr = ds.Tables("FileAsNames").NewRow
                dr("Name") = (Salutation & " " & FirstName & " " & LastName)
                ds.Tables("FileAsNames").Rows.Add(dr)
            End If
        Else
            If FirstName <> "" Then
                dr = ds.Tables("FileAsNames").NewRow
                dr("Name") = (FirstName)
                ds.Tables("FileAsNames").Rows.Add(dr)
            Else
                If LastName <> "" Then
                    dr = ds.Tables("FileAsNames").NewRow
                    dr("Name") = (LastName)
                    ds.Tables("FileAsNames").Rows.Add(dr)
                End If
            End If
        End If

        ' The company name alone comes first, then company-prefixed copies of the personal forms
        ' joined by "-" without spaces, such as "Bay-Lee Jr, Ann".
        If CompanyName <> "" Then
            'Company
            dr = ds.Tables("FileAsNames").NewRow
            dr("Name") = (CompanyName)
            ds.Tables("FileAsNames").Rows.Add(dr)

            If FirstName <> "" And LastName <> "" Then
                'Company - LastName, FirstName
                dr = ds.Tables("FileAsNames").NewRow
                dr("Name") = (CompanyName & "-" & LastName & ", " & FirstName)
                ds.Tables("FileAsNames").Rows.Add(dr)

                'Company - FirstName LastName
                dr = ds.Tables("FileAsNames").NewRow
                dr("Name") = (CompanyName & "-" & FirstName & " " & LastName)
                ds.Tables("FileAsNames").Rows.Add(dr)

                If Salutation <> "" Then
                    'Company - Salutation FirstName LastName
                    dr = ds.Tables("FileAsNames").NewRow
                    dr("Name") = (CompanyName & "-" & Salutation & " " & FirstName & " " & LastName)
                    ds.Tables("FileAsNames").Rows.Add(dr)
                End If
            Else
                If FirstName <> "" Then
                    dr = ds.Tables("FileAsNames").NewRow
                    dr("Name") = (CompanyName & "-" & FirstName)
                    ds.Tables("FileAsNames").Rows.Add(dr)
                Else
                    If LastName <> "" Then
                        dr = ds.Tables("FileAsNames").NewRow
                        dr("Name") = (CompanyName & "-" & LastName)
                        ds.Tables("FileAsNames").Rows.Add(dr)
                    End If
                End If
            End If
        End If

        ' With every input empty, the table has its column but no rows.
        Return ds
    End Function


    Public Function GetContacts(ByVal pEntryType As String, ByVal pUserID As String, ByVal ts As clsTeamSettings, ByVal teamucs As String, Optional ByVal pOnlyMyContacts As Boolean = False, Optional ByVal IncludeLeads As Boolean = False) As DataSet
        Dim objSecBL As SRBLUserSecurity = New SRBLUserSecurity
        Try
            Dim dsRetVal As DataSet
            ' Above level 1, the user ID and OnlyMyContacts pass through. At level 1 or below, the
            ' user ID is blank and OnlyMyContacts is forced False, so the data layer gets no
            ' per-user limit.
            If CInt(SoftwareLevel) > 1 Then
                dsRetVal = objAddressBook.GetContacts(pEntryType, pUserID, ts, teamucs, pOnlyMyContacts, IncludeLeads)
            Else
                dsRetVal = objAddressBook.GetContacts(pEntryType, "", ts, teamucs, False, IncludeLeads)
            End If

            ' The first table gets this fixed name whatever the data layer called it; a result
            ' with no tables would fail here.
            dsRetVal.Tables(0).TableName = "usp_GetABookAllInfo_ByEntryType"

            Return dsRetVal
        Catch Ex As Exception
            Throw New Exception(Ex.Message, Ex.InnerException)
        End Try
    End Function

    Public Sub GetContactLocationArray(ByVal UniqueCode As Integer, ByRef Contact As ZallaLix.clsAddressBook)
        Try
            objAddressBook.GetContactLocationArray(UniqueCode, Contact)
        Catch Ex As Exception
            Throw New Exception(Ex.Message, Ex.InnerException)
        End Try
    End Sub
    Public Function GetContactInfo(ByVal pUniqueCode As Integer) As ZallaLix.clsAddressBook

        Try
            Return objAddressBook.GetContactInfo(pUniqueCode)
        Catch Ex As Exception
            Throw New Exception(Ex.Message, Ex.InnerException)
        End Try

    End Function


    ' *********************************************************************************
    'Date:                  09/15/03
    'Reason:                Checks tblAddressBook.MainContact to see if the Contact is main contact for someone
    ' *********************************************************************************
    Public Function IsContactMainContact(ByVal UniqueCode As Integer) As Boolean

        Try
            Return objAddressBook.IsContactMainContact(UniqueCode)
        Catch Ex As Exception
            Throw New Exception(Ex.Message, Ex.InnerException)
        End Try

    End Function
    ' *********************************************************************************
    'Date:                  09/15/03
    'Reason:                Checks to see if the Contact is a user in tblUsers
    ' *********************************************************************************
    Public Function IsContactUser(ByVal UniqueCode As Integer) As Boolean

        Try
            Return objAddressBook.IsContactUser(UniqueCode)
        Catch Ex As Exception
            Throw New Exception(Ex.Message, Ex.InnerException)
        End Try

    End Function

    ' ********************************************************************************
    '   Date:       9/15/2011
    '   Note:       Finds an existing contact that matches the name, phone numbers or e-mails of the given contact
    ' *******************************************************************************
    Public Function GetABookDuplicate(ByVal contact As ZallaLix.clsAddressBook) As Long

        Dim dt As DataTable = New DataTable
        Dim filter As String
        Dim SelectStr As String
        Dim Email As String
        Dim phone As String
        Dim strTemp As String
        Dim ContactIndividual As ZallaLix.clsAddressBookIndividual = New ZallaLix.clsAddressBookIndividual
        Dim RetID As Long

        'ID
        filter = ""
        'Name
        SelectStr = ""
        ' An existing contact excludes its own record so it cannot match itself; Val treats a
        ' blank or non-numeric code as 0, which means no exclusion.
        If Val(contact.UniqueCode) <> 0 Then
            filter = filter & IIf(filter = "", "", " AND ") & "ABookUniqueCode<>" & contact.UniqueCode
        End If
        ' Match criteria are ORed together: the same FileAs, the same first and last name pair,
        ' any shared phone digits, or any shared e-mail.
        If contact.FileAs <> "" Then
            SelectStr = "ABookFileAs='" & FenriLio.Functions.SQLFormat.Apostrophe(contact.FileAs) & "'"
        End If

        'Name part of an Individual
        If TypeOf contact Is ZallaLix.clsAddressBookIndividual Then
            ' Option Strict Off allows this downcast, and the TypeOf test above keeps it valid.
            ContactIndividual = contact
            ' Both names are compared even when one is empty, so "Lee" with no first name only
            ' matches rows whose stored first name is an empty string.
            If ContactIndividual.FirstName <> "" Or ContactIndividual.LastName <> "" Then
                SelectStr = SelectStr & IIf(SelectStr = "", "", " OR ") & "(ABookLastName='" & FenriLio.Functions.SQLFormat.Apostrophe(ContactIndividual.LastName) & "' AND ABookFirstName='" & FenriLio.Functions.SQLFormat.Apostrophe(ContactIndividual.FirstName) & "')"
            End If


            'Phone Numbers
            strTemp = ""
            ' Each phone is reduced to its digits and appended to a comma list, with empty ones
            ' skipped. "(555) 123-4567" and "555.123.4567" both become 5551234567; repeated
            ' numbers stay in the list.
            phone = FenriLio.Functions.DataFormat.GetOnlyDigits(ContactIndividual.PhoneAssistant)
            strTemp = IIf(phone <> "", IIf(strTemp <> "", strTemp & "," & phone, phone), strTemp)
            phone = FenriLio.Functions.DataFormat.GetOnlyDigits(ContactIndividual.PhoneBusiness1)
            strTemp = IIf(phone <> "", IIf(strTemp <> "", strTemp & "," & phone, phone), strTemp)
            phone = FenriLio.Functions.DataFormat.GetOnlyDigits(ContactIndividual.PhoneBusiness2)
            strTemp = IIf(phone <> "", IIf(strTemp <> "", strTemp & "," & phone, phone), strTemp)
            phone = FenriLio.Functions.DataFormat.GetOnlyDigits(ContactIndividual.PhoneBusinessFax)
            strTemp = IIf(phone <> "", IIf(strTemp <> "", strTemp & "," & phone, phone), strTemp)
            phone = FenriLio.Functions.DataFormat.GetOnlyDigits(ContactIndividual.PhoneCallback)
            strTemp = IIf(phone <> "", IIf(strTemp <> "", strTemp & "," & phone, phone), strTemp)
            phone = FenriLio.Functions.DataFormat.GetOnlyDigits(ContactIndividual.PhoneCar)
            strTemp = IIf(phone <> "", IIf(strTemp <> "", strTemp & "," & phone, phone), strTemp)
            phone = FenriLio.Functions.DataFormat.GetOnlyDigits(ContactIndividual.PhoneCompany)
            strTemp = IIf(phone <> "", IIf(strTemp <> "", strTemp & "," & phone, phone), strTemp)
            phone = FenriLio.Functions.DataFormat.GetOnlyDigits(ContactIndividual.PhoneHome)
            strTemp = IIf(phone <> "", IIf(strTemp <> "", strTemp & "," & phone, phone), strTemp)
            phone = FenriLio.Functions.DataFormat.GetOnlyDigits(ContactIndividual.PhoneHome2)
            strTemp = IIf(phone <> "", IIf(strTemp <> "", strTemp & "," & phone, phone), strTemp)
            phone = FenriLio.Functions.DataFormat.GetOnlyDigits(ContactIndividual.PhoneHomeFax)
            strTemp = IIf(phone <> "", IIf(strTemp <> "", strTemp & "," & phone, phone), strTemp)
            phone = FenriLio.Functions.DataFormat.GetOnlyDigits(ContactIndividual.PhoneISDN)
            strTemp = IIf(phone <> "", IIf(strTemp <> "", strTemp & "," & phone, phone), strTemp)
            phone = FenriLio.Functions.DataFormat.GetOnlyDigits(ContactIndividual.PhoneMobile)
            strTemp = IIf(phone <> "", IIf(strTemp <> "", strTemp & "," & phone, phone), strTemp)
            phone = FenriLio.Functions.DataFormat.GetOnlyDigits(ContactIndividual.PhoneOther)
            strTemp = IIf(phone <> "", IIf(strTemp <> "", strTemp & "," & phone, phone), strTemp)
            phone = FenriLio.Functions.DataFormat.GetOnlyDigits(ContactIndividual.PhoneOtherFax)
            strTemp = IIf(phone <> "", IIf(strTemp <> "", strTemp & "," & phone, phone), strTemp)
            phone = FenriLio.Functions.DataFormat.GetOnlyDigits(ContactIndividual.PhonePager)
            strTemp = IIf(phone <> "", IIf(strTemp <> "", strTemp & "," & phone, phone), strTemp)
            phone = FenriLio.Functions.DataFormat.GetOnlyDigits(ContactIndividual.PhonePrimary)
            strTemp = IIf(phone <> "", IIf(strTemp <> "", strTemp & "," & phone, phone), strTemp)
            phone = FenriLio.Functions.DataFormat.GetOnlyDigits(ContactIndividual.PhoneRadio)
            strTemp = IIf(phone <> "", IIf(strTemp <> "", strTemp & "," & phone, phone), strTemp)
            phone = FenriLio.Functions.DataFormat.GetOnlyDigits(ContactIndividual.PhoneTelex)
            strTemp = IIf(phone <> "", IIf(strTemp <> "", strTemp & "," & phone, phone), strTemp)
            phone = FenriLio.Functions.DataFormat.GetOnlyDigits(ContactIndividual.PhoneTTYTDD)
            strTemp = IIf(phone <> "", IIf(strTemp <> "", strTemp & "," & phone, phone), strTemp)
            If strTemp <> "" Then
                ' Turning each comma into "','" makes a quoted IN list; "5551234567,5559876543"
                ' becomes 5551234567','5559876543 inside the outer quotes. The next line tests all
                ' 19 stored phone columns, each reduced to digits by udf_GetOnlyNumbers, so a
                ' number matches whichever field holds it.
                strTemp = Replace(FenriLio.Functions.SQLFormat.Apostrophe(strTemp), ",", "','")
                SelectStr = SelectStr & IIf(SelectStr = "", "", " OR ") & "dbo.udf_GetOnlyNumbers(PhoneAssistant) IN ('" & strTemp & "') OR dbo.udf_GetOnlyNumbers(PhoneBusiness1) IN ('" & strTemp & "') OR dbo.udf_GetOnlyNumbers(PhoneBusiness2) IN ('" & strTemp & "') OR dbo.udf_GetOnlyNumbers(PhoneBusinessFax) IN ('" & strTemp & "') OR dbo.udf_GetOnlyNumbers(PhoneCallback) IN ('" & strTemp & "') OR dbo.udf_GetOnlyNumbers(PhoneCar) IN ('" & strTemp & "') OR dbo.udf_GetOnlyNumbers(PhoneCompany) IN ('" & strTemp & "') OR dbo.udf_GetOnlyNumbers(PhoneHome) IN ('" & strTemp & "') OR dbo.udf_GetOnlyNumbers(PhoneHome2) IN ('" & strTemp & "') OR dbo.udf_GetOnlyNumbers(PhoneHomeFax) IN ('" & strTemp & "') OR dbo.udf_GetOnlyNumbers(PhoneISDN) IN ('" & strTemp & "') OR dbo.udf_GetOnlyNumbers(PhoneMobile) IN ('" & strTemp & "') OR dbo.udf_GetOnlyNumbers(PhoneOther) IN ('" & strTemp & "') OR dbo.udf_GetOnlyNumbers(PhoneOtherFax) IN ('" & strTemp & "') OR dbo.udf_GetOnlyNumbers(PhonePager) IN ('" & strTemp & "') OR dbo.udf_GetOnlyNumbers(PhonePrimary) IN ('" & strTemp & "') OR dbo.udf_GetOnlyNumbers(PhoneRadio) IN ('" & strTemp & "') OR dbo.udf_GetOnlyNumbers(PhoneTelex) IN ('" & strTemp & "') OR dbo.udf_GetOnlyNumbers(PhoneTTYTDD) IN ('" & strTemp & "')"
            End If

            'Email
            Email = IIf(ContactIndividual.EMail1 <> "", IIf(Email <> "", Email & "," & FenriLio.Functions.SQLFormat.Apostrophe(ContactIndividual.EMail1), FenriLio.Functions.SQLFormat.Apostrophe(ContactIndividual.EMail1)), Email)
            Email = IIf(ContactIndividual.EMail2 <> "", IIf(Email <> "", Email & "," & FenriLio.Functions.SQLFormat.Apostrophe(ContactIndividual.EMail2), FenriLio.Functions.SQLFormat.Apostrophe(ContactIndividual.EMail2)), Email)
            Email = IIf(ContactIndividual.EMail3 <> "", IIf(Email <> "", Email & "," & FenriLio.Functions.SQLFormat.Apostrophe(ContactIndividual.EMail3), FenriLio.Functions.SQLFormat.Apostrophe(ContactIndividual.EMail3)), Email)

            If Email <> "" Then
                Email = Replace(Email, ",", "','")
                ' Each of the three stored e-mail columns is tested against every address given.
                SelectStr = SelectStr & IIf(SelectStr = "", "", " OR ") & "Email1 IN ('" & Email & "')"
                SelectStr = SelectStr & IIf(SelectStr = "", "", " OR ") & "Email2 IN ('" & Email & "')"
                SelectStr = SelectStr & IIf(SelectStr = "", "", " OR ") & "Email3 IN ('" & Email & "')"
            End If
        End If

        ' With no criteria there is nothing to match, so 0 is returned without a query.
        If SelectStr = "" Then
            Return 0
        End If
        ' SelectStr is never empty here, so this reduces to wrapping the exclusion around the OR
        ' group, as in "(ABookUniqueCode<>42 AND (ABookFileAs='Lee, Ann' OR ...))", or using the
        ' group alone.
        filter = IIf(filter <> "", IIf(SelectStr <> "", filter & " AND (" & SelectStr & ")", filter), IIf(SelectStr <> "", SelectStr, ""))
        If filter <> "" Then
            filter = "(" & filter & ")"
        End If

        'OK now we have a SelectStr and Filter
        dt = GetContactsForUser(IdsForAllContactsLists, CurrentUserContactInfo.UniqueCode, AdminSettings.TeamSettings, MyTeams, "Value", "tblAddressBook.ABookFileAs", "Display", "", "", "tblAddressBook.ABookFileAs", False, False, 0, 0, "", filter)
        If dt.Rows.Count > 0 Then
            ' Rows are ordered by FileAs and the first row's code wins; with no rows RetID stays
            ' 0.
            RetID = Val(dt.Rows(0).Item("Value"))
        End If
        dt = Nothing
        Return RetID
    End Function


    ' *************************************************************************************************
    'Date:                  08/02/02
    'Reason:                Determines whether the user is an Owner, a Watcher or not related to the contact
    ' *********************************************************************************
    Public Function GetUserContactRelationship(ByVal ContactUC As Integer, ByVal UserID As String) As eUserContactRelationships

        Dim dtRelationship As DataTable

        'See if the Current user is an Owner, a Watcher, or Neither of the contact

        dtRelationship = objAddressBook.GetUserContactRelationship(ContactUC, UserID)
        ' No relationship row means not related.
        If dtRelationship.Rows.Count = 0 Then
            'Not Related to the contact
            Return eUserContactRelationships.eNotRelated
        Else
            ' Only the first row is read; a NULL or False UserIsOwner there counts as a watcher.
            If Not IsDBNull(dtRelationship.Rows(0).Item("UserIsOwner")) Then
                If dtRelationship.Rows(0).Item("UserIsOwner") = True Then
                    Return eUserContactRelationships.eOwner
                End If
            End If
            'Not owner so must be a watcher
            Return eUserContactRelationships.eWatcher
        End If

    End Function

    ' *********************************************************************************
    'Date:                  10/28/02
    'Reason:                Makes Contact Watched by the current user
    ' *********************************************************************************
    Public Function AddToMyContacts(ByVal ContactUC As Integer, ByVal UserID As String, Optional ByVal AsOwner As Boolean = False) As Boolean

        ' AsOwner defaults to False, so a plain call adds the user as a watcher.
        Return objAddressBook.AddToMyContacts(ContactUC, UserID, AsOwner)

    End Function
    ' *********************************************************************************
    'Date:                  01/07/04
    'Reason:                Removes the Watcher
    ' *********************************************************************************
    Public Function RemoveFromMyContacts(ByVal ContactUC As Integer, ByVal UserID As String) As Boolean

        Return objAddressBook.RemoveFromMyContacts(ContactUC, UserID)

    End Function
    ' *********************************************************************************
    'Date:                  08/22/03
    'Reason:                Removes the Contact from My Contacts
    ' *********************************************************************************
    Public Function RemoveFromMyContactsForAllUsers(ByVal ContactUC As Integer, ByVal UserID As String) As Boolean

        Return objAddressBook.RemoveFromMyContactsForAllUsers(ContactUC, UserID)

    End Function

    ' *********************************************************************************
    'Date:                  08/22/03
    'Reason:                Removes All watchers from Contact
    ' *********************************************************************************
    Public Function RemoveAllWatchers(ByVal ContactUC As Integer, ByVal UserID As String) As Boolean

        Return objAddressBook.RemoveAllWatchers(ContactUC, UserID)

    End Function
    ' *********************************************************************************
    'Date:                  08/22/03
    'Reason:                Search profile table and return ReverseProfile
    ' *********************************************************************************
    Public Function SearchProfileReverse(ByVal SearchProfile As ZallaLix.clsAddressBookSearchProfile, ByVal IncludeInactive As Boolean, ByVal IncludeProfileBlanks As Boolean, ByVal UserID As String) As DataTable

        Dim dt As DataTable
        Dim objSecBL As SRBLUserSecurity = New SRBLUserSecurity
        'Check to see if the user has CanEditAllContacts rights

        If objSecBL.HasSecurityRight(dsSecurityRights, FenriLio.Enums.eSecurityRight.eEditContactsOfOthers) Then
            dt = objAddressBook.SearchProfileReverse(SearchProfile, IncludeInactive, IncludeProfileBlanks, "")
        Else
            dt = objAddressBook.SearchProfileReverse(SearchProfile, IncludeInactive, IncludeProfileBlanks, UserID)
        End If

        Return dt

    End Function

    ' *********************************************************************************
    'Date:                  02/18/03
    'Reason:                Makes a Contact Private by changing the ABookIsPrivate to True
    ' *********************************************************************************
    Public Function MakeContactPrivate(ByVal UC As Integer, ByVal UserID As String)
        ' Declared as Function with no type or Return, so it gives back Nothing; callers get no
        ' success flag, and the same holds for the next two.
        objAddressBook.MakeContactPrivate(UC, UserID)
    End Function
    ' *********************************************************************************
    'Date:                  02/18/03
    'Reason:                Makes a Contact Public by changing the ABookIsPrivate to False
    ' *********************************************************************************
    Public Function MakeContactPublic(ByVal UC As Integer, ByVal UserID As String)
        objAddressBook.MakeContactPublic(UC, UserID)
    End Function

    ' **********************************************************************************
    'Purpose:   Deletes a record from the tblABookRelatedUsers by setting the deleted flag
    'Inputs:    ContactUC, UserID.
    'Changes:   12/01/03 Created
    ' **********************************************************************************
    Public Function DeleteFromtblABookRelatedUsers(ByVal ContactUC As Integer, ByVal UserID As String)
        objAddressBook.DeleteFromtblABookRelatedUsers(ContactUC, UserID)
    End Function

    ' ********************************************************************************
    'Date:              08/02/02
    'Reason:            Should the current user be allowed to view this contact based on security
    '                   Pass in the User's UserID and the contact UniqueCode
    '                   Returns True or False
    ' *******************************************************************************
    Public Function CanUserViewContact(ByVal UserIDs As String, ByVal ContactUC As Integer, Optional ByVal DoNotRestrict As Boolean = False) As Boolean

        Try
            Dim objSecBL As SRBLUserSecurity = New SRBLUserSecurity
            Dim dt As DataTable

            'Check to see if the user has SeeAllContacts rights
            If objSecBL.HasSecurityRight(dsSecurityRights, FenriLio.Enums.eSecurityRight.eViewContactsOfOthers) Or UserIDs = "" Or SoftwareLevel = FenriLio.Enums.eSoftwareLevel.eBasic Or DoNotRestrict Then
                Return True
            End If

            ' Otherwise the contact is visible exactly when the data layer returns at least one
            ' row for these user IDs.
            dt = objAddressBook.CanUserViewContact(UserIDs, ContactUC)
            'If Contact exists return true
            If dt.Rows.Count > 0 Then
                Return True
            Else
                Return False
            End If
        Catch Ex As Exception
            Throw New Exception(Ex.Message, Ex.InnerException)
        End Try

    End Function
    ' ********************************************************************************
    'Date:              08/02/02
    'Reason:            Should the current user be allowed to edit this contact based on security
    '                   Pass in the User's UserID and the contact UniqueCode
    '                   Returns True or False
    ' *******************************************************************************
    Public Function CanUserEditContact(ByVal UserIDs As String, ByVal ContactUC As Integer) As Boolean


        'The user can edit the Contact if he is an Owner, if the Contact has no Owner and he has the
        'CanEditOwnerUnassignedContacts right, or if he is not an Owner and has the CanEditContact right.

        If SoftwareLevel = FenriLio.Enums.eSoftwareLevel.eBasic Then Return True

        'Determine if there is an Owner in the Ownership graph for this Contact

        Dim i As Integer
        Dim dtAllOwners As DataTable
        Dim blnIsOwned As Boolean = False
        Dim objSecBL As SRBLUserSecurity

        ' The contact counts as owned when any row has UserIsOwner True; NULL values count as not
        ' owner.
        dtAllOwners = objAddressBook.GetContactOwnerAndWatchers(ContactUC)
        For i = 0 To dtAllOwners.Rows.Count - 1
            If Not IsDBNull(dtAllOwners.Rows(i).Item("UserIsOwner")) Then
                If dtAllOwners.Rows(i).Item("UserIsOwner") = True Then
                    blnIsOwned = True
                    Exit For
                End If
            End If
        Next


        'If the Contact does not have an assigned Owner then check if the user has the CanEditOwnerUnassignedContacts
        'Security right. If the user has the CanEditOwnerUnassignedContacts then return True.
        If blnIsOwned = False Then
            objSecBL = New SRBLUserSecurity
            ' An unowned contact may only be edited with the eEditContactOwnership right.
            If objSecBL.HasSecurityRight(dsSecurityRights, FenriLio.Enums.eSecurityRight.eEditContactOwnership) Then
                Return True
            Else
                Return False
            End If
        Else
            'We now know that the Contact is Owned. Now what if the current User is an Owner of the Contact?
            Dim blnIsOwner As Boolean
            Dim KeyToSearch As String
            blnIsOwner = False
            For i = 0 To dtAllOwners.Rows.Count - 1
                ' UserIDs is a comma list, and wrapping both sides in commas makes InStr match
                ' whole items: ",ann,bob," contains ",bob," but not ",bo,". The row's ID is
                ' lowercased and UserIDs is not, so UserIDs must already be lower case to match.
                KeyToSearch = "," & UserIDs & ","
                If InStr(KeyToSearch, "," & LCase(dtAllOwners.Rows(i).Item("UserID_FK")) & ",") <> 0 Then
                    'An Owner exists in the Ownership Graph and the current user is one of the Owners of the Contact so
                    'Return True.
                    blnIsOwner = True
                    Exit For
                End If
            Next

            'If not Owner of the Contact but there is an owner in the Ownership Graph for this Contact then
            'Check CanEditContact right
            If blnIsOwner = False Then
                objSecBL = New SRBLUserSecurity
                ' A user who is not one of the owners may still edit with the edit-others right;
                ' otherwise the result is False.
                If objSecBL.HasSecurityRight(dsSecurityRights, FenriLio.Enums.eSecurityRight.eEditContactsOfOthers) Then
                    Return True
                End If
            End If

            Return blnIsOwner

        End If

    End Function


    ' ********************************************************************************
    'Date:              08/02/02
    'Reason:            Returns the contacts the user is allowed to see
    ' *******************************************************************************
    Public Function GetContactsForUser(ByVal UserID As String, ByVal UserUC As Integer, ByVal ts As clsTeamSettings, ByVal teamucs As String, Optional ByVal ValueColumnName As String = "Value", Optional ByVal DisplayColumnFields As String = "tblAddressBook.ABookFileAs", Optional ByVal DisplayColumnName As String = "Display", Optional ByVal AdditionalFields As String = "", Optional ByVal WhereIn As String = "", Optional ByVal OrderBy As String = "tblAddressBook.ABookFileAs", Optional ByVal ExcludeCurrentUser As Boolean = False, Optional ByVal OnlyMyContacts As Boolean = False, Optional ByVal ContactEntityType As Long = 0, Optional ByVal ContactClassType As Long = 0, Optional ByVal extrajoin As String = "", Optional ByVal wherefilter As String = "") As DataTable

        Try
            Dim sql As String
            ' The SQL is built with IncludeLeads False, so lists from this method never contain
            ' leads.
            sql = GetContactsForUserSQL(UserID, UserUC, ts, teamucs, ValueColumnName, DisplayColumnFields, DisplayColumnName, AdditionalFields, WhereIn, OrderBy, ExcludeCurrentUser, OnlyMyContacts, ContactEntityType, ContactClassType, extrajoin, wherefilter, False)
            Return objAddressBook.GetContactsForUser(sql)
        Catch Ex As Exception
            Throw New Exception(Ex.Message, Ex.InnerException)
        End Try


    End Function
    Public Function GetContactsForUserSQL(ByVal UserIDs As String, ByVal CurrUserUC As Integer, _
                                          ByVal ts As clsTeamSettings, _
                                          ByVal teamucs As String, _
                                          Optional ByVal ValueColumnName As String = "Value", _
                                          Optional ByVal DisplayColumnFields As String = "tblAddressBook.ABookFileAs", _
                                          Optional ByVal DisplayColumnName As String = "Display", _
                                          Optional ByVal AdditionalFields As String = "", _
                                          Optional ByVal WhereIn As String = "", _
                                          Optional ByVal OrderBy As String = "tblAddressBook.ABookFileAs", _
                                          Optional ByVal ExcludeCurrentUser As Boolean = False, _
                                          Optional ByVal OnlyMyContacts As Boolean = False, Optional ByVal ContactEntityType As Long = 0, _
                                          Optional ByVal ContactClassType As Long = 0, _
                                          Optional ByVal extrajoin As String = "", _
                                          Optional ByVal wherefilter As String = "", _
                                          Optional ByVal IncludeLeads As Boolean = False) As String
        Try


            Dim objSecBL As SRBLUserSecurity = New SRBLUserSecurity

            ' An empty ValueColumnName leaves out the code column. The display column needs both a
            ' field list and a name, and its comma appears only after an existing column. The
            ' defaults give "tblAddressBook.ABookUniqueCode AS Value, tblAddressBook.ABookFileAs
            ' AS Display".
            Dim col As String = IIf(ValueColumnName = "", "", "tblAddressBook.ABookUniqueCode AS " & ValueColumnName)
            col = col & IIf(DisplayColumnFields = "" Or DisplayColumnName = "", "", IIf(col = "", "", ", ") & DisplayColumnFields & " AS " & DisplayColumnName)


            ' DISTINCT collapses the repeated rows that the joins to teams, related users and
            ' entry types produce when a contact has several matching rows.
            Dim SQL As String = "SET NOCOUNT ON " & " SELECT DISTINCT " & col

            If AdditionalFields <> "" Then
                ' AdditionalFields is pasted in as written; with no other columns it gets no
                ' leading comma.
                SQL = SQL & IIf(col = "", "", ", ") & AdditionalFields
            End If

            ' Joins are appended to SQL while conditions collect in whereclause, so every join
            ' precedes the single WHERE whatever order the options are handled in.
            SQL = SQL & " FROM tblAddressBook WITH (NOLOCK)"
            Dim whereclause As String = "WHERE tblAddressBook.ABookDeleted = 0"

            ' Team filtering needs both team settings to read true. Without teamucs, the inner
            ' join still keeps only contacts that have at least one team row.
            If FenriLio.Functions.DataFormat.GetBooleanFromString(ts.EnableTeams) And FenriLio.Functions.DataFormat.GetBooleanFromString(ts.FilterByTeams) Then
                SQL = SQL & " INNER JOIN dbo.tblABookRelatedTeam ABRT ON ABRT.ABookUniqueCode_FK = tblAddressBook.ABookUniqueCode"
                If teamucs <> "" Then
                    whereclause = whereclause & " AND ABRT.TeamUC_FK IN (" & teamucs & ") "
                End If
            End If

            'Limit Contacts to public ones and those the user watches or owns unless you have SeeAllContacts rights
            If CInt(SoftwareLevel) > 1 And Not objSecBL.HasSecurityRight(dsSecurityRights, eSecurityRight.eViewContactsOfOthers) And Not OnlyMyContacts Then
                SQL = SQL & " LEFT OUTER JOIN tblABookRelatedUsers ABRU WITH (NOLOCK) ON tblAddressBook.ABookUniqueCode = ABRU.ABookUC_FK"

                ' The comma list of user IDs becomes a quoted IN list, so "ann,bob" gives IN
                ' ('ann','bob'), with apostrophes doubled first. A contact passes if one of these
                ' users is related to it and that row is not deleted, or if it is not private.
                whereclause = whereclause & " AND ( ( ABRU.UserID_FK IN ('" & Replace(FenriLio.Functions.SQLFormat.Apostrophe(UserIDs), ",", "','") & "')" _
                    & " AND ABRU.Deleted = 0 ) OR tblAddressBook.ABookIsPrivate = 0 )"
            End If


            If ExcludeCurrentUser Then
                ' Leaves out the record whose code is CurrUserUC.
                whereclause = whereclause & " AND ABookUniqueCode <> " & CurrUserUC
            End If

            If WhereIn <> "" Then
                ' WhereIn is inserted as written, so it must already be a valid comma list of
                ' codes.
                whereclause = whereclause & " AND ABookUniqueCode IN (" & WhereIn & ")"
            End If

            If OnlyMyContacts Then
                ' This join and the left join above cannot both be added, because the one above
                ' requires Not OnlyMyContacts, so the alias ABRU is defined only once.
                SQL = SQL & " INNER JOIN tblABookRelatedUsers ABRU WITH (NOLOCK)  ON tblAddressBook.ABookUniqueCode = ABRU.ABookUC_FK"
                whereclause = whereclause & " AND ABRU.Deleted<>1 AND ABRU.UserID_FK IN ('" & Replace(FenriLio.Functions.SQLFormat.Apostrophe(UserIDs), ",", "','") & "')"
            End If

            'exclude leads from lists
            If Not IncludeLeads Then
                ' Unless leads are included, only contacts whose status row has StatusType
                ' 'Contact' remain; a contact with no matching status row drops out of the inner
                ' join.
                SQL = SQL & " INNER JOIN tblStatus STA WITH (NOLOCK)  ON tblAddressBook.ABookStatusUC_FK = STA.StatusUC"
                whereclause = whereclause & " AND STA.StatusType = 'Contact'"
            End If

            ' Zero means no filter, for both the entity type and the class type.
            If ContactEntityType <> 0 Then
                whereclause = whereclause & " AND tblAddressBook.ABookEntityTypeUC_FK = " & ContactEntityType
            End If
            If ContactClassType <> 0 Then
                ' A contact is kept when any of its entry types belongs to the class; DISTINCT
                ' keeps it to one row.
                SQL = SQL & " INNER JOIN tblABookEntryTypeDetail WITH (NOLOCK) ON tblAddressBook.ABookUniqueCode = tblABookEntryTypeDetail.ABookUniqueCode_FK INNER JOIN tblABookEntryType WITH (NOLOCK) ON tblABookEntryTypeDetail.ABookEntryTypeUC_FK = tblABookEntryType.ABookEntryTypeUC"
                whereclause = whereclause & " AND tblABookEntryType.ABookClassTypeUC_FK = " & ContactClassType
            End If
            If extrajoin <> "" Then
                ' extrajoin comes after the built-in joins, so its aliases must not clash with
                ' ABRU, STA or ABRT.
                SQL = SQL & " " + extrajoin
            End If
            If wherefilter <> "" Then
                ' wherefilter is ANDed in as written; GetABookDuplicate passes its parenthesized
                ' match filter here.
                whereclause = whereclause & " AND " & wherefilter
            End If

            SQL = SQL & " " & whereclause

            ' An empty OrderBy leaves the order to the server. With DISTINCT, SQL Server accepts
            ' only ORDER BY columns that are also selected, so the default order works because
            ' ABookFileAs is the default display column.
            If OrderBy <> "" Then
                SQL = SQL & " ORDER BY " & OrderBy
            End If

            Return SQL
        Catch Ex As Exception
            Throw New Exception(Ex.Message, Ex.InnerException)
        End Try

    End Function
    ''' <summary>
    ''' These pass-throughs return the data layer's result and let its exceptions through unchanged.
    ''' </summary>
    Public Function GetABookWatchers(ByVal UC As Integer) As String
        Return objAddressBook.GetABookWatchers(UC)
    End Function
    Public Function GetABookWatchersForSql(ByVal UC As Integer) As String
        Return objAddressBook.GetABookWatchersForSql(UC)
    End Function
    Public Function SetContactWatchers(ByVal ContactUC As Integer, ByVal Watchers As String, ByVal UserID As String) As Boolean
        Dim i As Integer
        Dim arrWatchers() As String

        'Delete all current watchers
        RemoveAllWatchers(ContactUC, UserID)

        'Add in all watchers that are "checked"
        If Watchers <> "" Then
            ' Items are not trimmed, so "ann, bob" adds " bob"; each item is added as a watcher,
            ' not an owner.
            arrWatchers = Split(Watchers, ",")

            For i = 0 To UBound(arrWatchers)
                AddToMyContacts(ContactUC, arrWatchers(i), False)
            Next
        End If

        ' Returns True whatever the remove and add calls returned.
        SetContactWatchers = True
    End Function
    Public Function GetActivityList(ByVal ContactUC As Integer) As DataTable
        Return objAddressBook.GetActivityList(ContactUC)
    End Function
    Public Function GetActivity(ByVal ActivityUC As Integer) As ZallaLix.clsAddressBookActivity
        Return objAddressBook.GetActivity(ActivityUC)
    End Function
    Public Function UpdateActivity(ByVal objActivity As ZallaLix.clsAddressBookActivity) As Boolean
        Return objAddressBook.UpdateActivity(objActivity)
    End Function

    Public Function GetContactOwner(ByVal ABookUC As Integer) As String
        Return objAddressBook.GetContactOwner(ABookUC)
    End Function

    Public Function ReplaceContactInformation(ByVal MainUC As Long, ByVal UC1 As Long) As Boolean
        Return objAddressBook.ReplaceContactInformation(MainUC, UC1)
    End Function

    Public Function DuplicateContactScan() As DataSet

        Return objAddressBook.DuplicateContactScan()


    End Function
    Public Function UpdateLastVerified(ByVal ABookUC As Integer) As Boolean
        Return objAddressBook.UpdateLastVerified(ABookUC)
    End Function

    Public Function GetABookCompanEntityInfo(ByVal ABookUC As Integer) As System.Data.DataTable
        Return objAddressBook.GetABookCompanEntityInfo(ABookUC)

    End Function


    ''' <summary>
    ''' Retreive the Notes field for the contact.
    ''' </summary>
    ''' <param name="ABookUC"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function GetABookNotes(ByVal ABookUC As Integer) As String
        Return objAddressBook.GetABookNotes(ABookUC)
    End Function
End Class
