' Turns any address book record into an entity record that owns a collection of member links, plus
' the same company-style fields as clsAddressBookCompany. The copy constructor runs New(), copies
' the shared base fields, and keeps only the first "Business" location as default and main
' location. It then branches on the source's runtime type. A company's comma-separated
' CompanyContactUCList is split into new member objects tied to this record's UniqueCode. An
' entity's member collection is taken over as the same object, and an individual adds no members.
Option Strict On
Public Class clsAddressBookEntity
    Inherits clsAddressBook

    Private m_ABookCompanyEntityCode As String
    Private m_ABookCompanyEntityDescription As String
    Private m_PhoneTollFree As String
    Private m_ABookMainContactUC_FK As String
    Private m_ABookOwningEntityTypeUC_FK As String
    ''' <summary>
    ''' Created with each instance, so members can be added right away; EntityMemberCollection is
    ''' Nothing only after Dispose or when Nothing is assigned.
    ''' </summary>
    Private m_EntityMemberCollection As New clsAddressBookEntityMemberCollection

    Public Overloads Sub Dispose()
        ' Drops the member collection, so EntityMemberCollection returns Nothing afterwards and
        ' any Add through it fails.
        m_EntityMemberCollection = Nothing
    End Sub

    Public Sub New()
        MyBase.New()
        ' Default for a fresh entity; the copy constructor replaces it with the source's
        ' MainPhoneField.
        Me.MainPhoneField = "PhoneBusiness1"
    End Sub
    Public Sub New(ByVal base As clsAddressBook)
        ' Runs first so the member collection and phone default exist before copying; a Nothing
        ' source leaves a plain new entity.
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
            Me.MainPhoneField = base.MainPhoneField
            Me.Notes = base.Notes
            Me.PhoneBusiness1 = base.PhoneBusiness1
            Me.PhoneBusinessFax = base.PhoneBusinessFax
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
            Dim ia() As String, ienm As clsAddressBookEntityMember
            With base
                ' Only the first "Business" location is added, flagged default and made
                ' MainLocation. Others are dropped, and when there is none the source's
                ' MainLocation is not taken.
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
                ' do not add
                c = CType(base, clsAddressBookIndividual)
            ElseIf TypeOf base Is clsAddressBookCompany Then
                org = CType(base, clsAddressBookCompany)
                Me.ABookCompanyEntityCode = org.ABookCompanyEntityCode
                Me.ABookCompanyEntityDescription = org.ABookCompanyEntityDescription
                Me.ABookMainContactUC_FK = org.ABookMainContactUC_FK
                Me.PhoneTollFree = org.PhoneTollFree

                ' to manage members store keys in a subcollection
                ia = Split(org.CompanyContactUCList, ",")

                With ia
                    ' Split returns one empty element for an empty or Nothing list, which Val
                    ' reads as 0, so no members are added then. Val reads the leading number of
                    ' each part: for "12, 0,abc,34" it gives 12, 0, 0 and 34, adding members "12"
                    ' and "34".
                    For i = LBound(ia) To UBound(ia)
                        ' add entity to entity contact record
                        '
                        If Val(ia(i)) <> 0 Then
                            ienm = New clsAddressBookEntityMember
                            ' Uses the UniqueCode copied from the source above, so this must stay
                            ' after that copy or the members would point at the default code.
                            ienm.EntityABookUC_FK = CStr(Me.UniqueCode)
                            ' CStr(Val(...)) stores the parsed number, so spaces or trailing text
                            ' around a key are dropped, e.g. "12x" is stored as "12".
                            ienm.MemberABookUC_FK = CStr(Val(ia(i)))
                            ' The company's list carries no ownership figure, so each member
                            ' starts at "0".
                            ienm.PercentOwnership = CStr(0)
                            Me.EntityMemberCollection.Add(ienm)
                        End If
                    Next i
                End With

            ElseIf TypeOf base Is clsAddressBookEntity Then
                ent = CType(base, clsAddressBookEntity)
                Me.ABookCompanyEntityCode = ent.ABookCompanyEntityCode
                Me.ABookCompanyEntityDescription = ent.ABookCompanyEntityDescription
                Me.ABookMainContactUC_FK = ent.ABookMainContactUC_FK
                Me.PhoneTollFree = ent.PhoneTollFree
                ' The source's collection object itself is taken, not rebuilt, so members added or
                ' removed through either record show in both; the collection made by New() is
                ' discarded.
                Me.EntityMemberCollection = ent.EntityMemberCollection
            End If
        End If
    End Sub

    Public Property ABookCompanyEntityCode() As String
        Get
            Return m_ABookCompanyEntityCode
        End Get
        Set(ByVal Value As String)
            m_ABookCompanyEntityCode = Value
        End Set
    End Property

    Public Property ABookCompanyEntityDescription() As String
        Get
            Return m_ABookCompanyEntityDescription
        End Get
        Set(ByVal Value As String)
            m_ABookCompanyEntityDescription = Value
        End Set
    End Property

    Public Property PhoneTollFree() As String
        Get
            Return m_PhoneTollFree
        End Get
        Set(ByVal Value As String)
            m_PhoneTollFree = Value
        End Set
    End Property

    Public Property ABookMainContactUC_FK() As String
        Get
            Return m_ABookMainContactUC_FK
        End Get
        Set(ByVal Value As String)
            m_ABookMainContactUC_FK = Value
        End Set
    End Property

    Public Property ABookOwningEntityTypeUC_FK() As String
        Get
            Return m_ABookOwningEntityTypeUC_FK
        End Get
        Set(ByVal Value As String)
            m_ABookOwningEntityTypeUC_FK = Value
        End Set
    End Property

    ' contact and companies in the entity
    '
    Public Property EntityMemberCollection() As clsAddressBookEntityMemberCollection
        Get
            Return m_EntityMemberCollection
        End Get
        Set(ByVal Value As clsAddressBookEntityMemberCollection)
            m_EntityMemberCollection = Value
        End Set
    End Property

End Class
