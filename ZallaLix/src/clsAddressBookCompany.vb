' Turns any address book record into a company record and holds the company-only fields on top of
' clsAddressBook. The copy constructor first runs New(), which sets the main phone field. It then
' copies the shared base fields and keeps just the first location typed "Business" as the default
' and main location. Extra fields are added according to the source's runtime type. From a company
' it copies the company fields; from an entity it joins the nonzero member keys into
' CompanyContactUCList, the same string clsAddressBookEntity splits back into members; from an
' individual it adds nothing.
Option Strict On
Public Class clsAddressBookCompany
    Inherits clsAddressBook
    ' Use this class when UniqueCode <> 0 AndAlso StatusType = Company
    '
    Private m_ABookCompanyEntityCode As String
    Private m_ABookCompanyEntityDescription As String
    Private m_PhoneTollFree As String
    Private m_ABookMainContactUC_FK As String
    Private m_ABookAddressToContactUC_FK As String
    ''' <summary>
    ''' Comma-separated member keys, filled from an entity's members in the copy constructor and
    ''' split back into member objects by clsAddressBookEntity's constructor.
    ''' </summary>
    Private m_CompanyContactUCList As String

    Public Overloads Sub Dispose()

    End Sub

    Public Sub New()
        MyBase.New()
        ' Default for a fresh company; the copy constructor replaces it with the source's
        ' MainPhoneField further down.
        Me.MainPhoneField = "PhoneBusiness1"
    End Sub
    Public Sub New(ByVal base As clsAddressBook)
        ' Runs the parameterless constructor first, so the main phone default and base setup exist
        ' before any field is copied; a Nothing source yields that plain new company.
        Me.New()
        ' Copy base class to class derived
        If Not base Is Nothing Then
            Me.ABookImportBatchUC_FK = base.ABookImportBatchUC_FK
            Me.CompanyName = base.CompanyName
            Me.CustomAttributeCollection = base.CustomAttributeCollection
            Me.DateTimeEntered = base.DateTimeEntered
            Me.DateTimeModified = base.DateTimeModified
            Me.Deleted = base.Deleted
            Me.EMail1 = base.EMail1
            Me.EMail2 = base.EMail2
            Me.EMail3 = base.EMail3
            Me.EntryTypes = base.EntryTypes
            Me.FileAs = base.FileAs
            Me.Notes = base.Notes
            Me.PhoneBusiness1 = base.PhoneBusiness1
            Me.PhoneBusinessFax = base.PhoneBusinessFax
            Me.MainPhoneField = base.MainPhoneField
            Me.ProfileCollection = base.ProfileCollection
            Me.RelatedContacts = base.RelatedContacts
            Me.RelatedEntryTypes = base.RelatedEntryTypes
            Me.RelatedProperties = base.RelatedProperties

            Me.StatusCode = base.StatusCode
            Me.StatusDescription = base.StatusDescription
            Me.StatusType = base.StatusType
            Me.StatusUC_FK = base.StatusUC_FK
            Me.UniqueCode = base.UniqueCode
            Me.URL = base.URL
            Me.WhoEntered = base.WhoEntered
            Me.WhoModified = base.WhoModified
            Me.OwnerID = base.OwnerID
            Me.ActionPlanCollection = base.ActionPlanCollection
            Me.PropRole = base.PropRole
            Me.LastVerified = base.LastVerified
            Me.IsPrivate = base.IsPrivate
            Me.LastActivityInfo = base.LastActivityInfo

            ' add locations
            '
            Dim i As Integer, a As clsAddressBookLocation
            Dim org As clsAddressBookCompany, ent As clsAddressBookEntity, c As clsAddressBookIndividual
            With base
                ' Only the first location whose LocationTypeUC_FK is "Business" is taken; it is
                ' added, flagged default and made MainLocation, and every other location is
                ' dropped. With no such location the new company gets no locations from the
                ' source, and MainLocation is not taken from it either.
                For i = 0 To .GetLocationCount - 1
                    a = .GetLocationData(i)
                    ' determine what location is default
                    If a.LocationTypeUC_FK = "Business" Then
                        AddLocation(a)
                        a.DefaultAddress = True ' True unless passed company has a business location set 
                        Me.MainLocation = a ' True unless passed company has a business location set 
                        Exit For ' get out of loop here to prevent adding another of the same type
                    End If
                Next
            End With

            ' add members depending on type
            If TypeOf base Is clsAddressBookIndividual Then
                ' An individual source brings only the shared base fields and the business
                ' location; its names and phone fields are not carried over.
                c = CType(base, clsAddressBookIndividual)
            ElseIf TypeOf base Is clsAddressBookCompany Then
                org = CType(base, clsAddressBookCompany)
                ' ABookAddressToContactUC_FK is not copied in any branch, so it stays Nothing on
                ' the new company.
                Me.ABookCompanyEntityCode = org.ABookCompanyEntityCode
                Me.ABookCompanyEntityDescription = org.ABookCompanyEntityDescription
                Me.ABookMainContactUC_FK = org.ABookMainContactUC_FK
                Me.PhoneTollFree = org.PhoneTollFree
                Me.CompanyContactUCList = org.CompanyContactUCList
            ElseIf TypeOf base Is clsAddressBookEntity Then
                ' An entity's members become a comma list of their MemberABookUC_FK values,
                ' skipping any that convert to 0. For members "12", "0" and "34" the list grows to
                ' "12", then "12,34". The first key gets no comma because the field starts as
                ' Nothing, which VB's = treats as equal to "".
                ent = CType(base, clsAddressBookEntity)
                Me.ABookCompanyEntityCode = ent.ABookCompanyEntityCode
                Me.ABookCompanyEntityDescription = ent.ABookCompanyEntityDescription
                Me.ABookMainContactUC_FK = ent.ABookMainContactUC_FK
                Me.PhoneTollFree = ent.PhoneTollFree
                With ent.EntityMemberCollection
                    Dim j As Integer
                    For j = 0 To .Count - 1
                        ' CDbl needs each key to be numeric text; a key it cannot convert raises
                        ' an exception and stops the copy part way.
                        If CDbl(.Item(j).MemberABookUC_FK) <> 0 Then
                            Me.CompanyContactUCList = Me.CompanyContactUCList & CType(IIf(Me.CompanyContactUCList = "", "", ","), String) & ent.EntityMemberCollection.Item(j).MemberABookUC_FK
                        End If
                    Next j
                End With
            End If
        End If
    End Sub


    Public Property ABookCompanyEntityCode() As String
        Get
            Return Me.m_ABookCompanyEntityCode
        End Get
        Set(ByVal Value As String)
            Me.m_ABookCompanyEntityCode = Value
        End Set
    End Property

    Public Property ABookCompanyEntityDescription() As String
        Get
            Return Me.m_ABookCompanyEntityDescription
        End Get
        Set(ByVal Value As String)
            Me.m_ABookCompanyEntityDescription = Value
        End Set
    End Property

    Public Property PhoneTollFree() As String
        Get
            Return Me.m_PhoneTollFree
        End Get
        Set(ByVal Value As String)
            Me.m_PhoneTollFree = Value
        End Set
    End Property

    Public Property ABookMainContactUC_FK() As String
        Get
            Return Me.m_ABookMainContactUC_FK
        End Get
        Set(ByVal Value As String)
            Me.m_ABookMainContactUC_FK = Value
        End Set
    End Property

    Public Property ABookAddressToContactUC_FK() As String
        Get
            Return Me.m_ABookAddressToContactUC_FK
        End Get
        Set(ByVal Value As String)
            Me.m_ABookAddressToContactUC_FK = Value
        End Set
    End Property

    Public Property CompanyContactUCList() As String
        Get
            Return Me.m_CompanyContactUCList
        End Get
        Set(ByVal Value As String)
            Me.m_CompanyContactUCList = Value
        End Set
    End Property

End Class
