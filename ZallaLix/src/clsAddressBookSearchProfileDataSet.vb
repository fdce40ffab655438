''' <summary>
''' Holds the search criteria of an address-book profile in an inheritance tree. A common root holds
''' location, property-type and note fields. A buyer/investor branch adds price and size fields, and
''' residential and commercial branches sit below it. Lender and tenant branches stand apart from
''' that branch. Every field except the lender's MoreInfo object is a string stored exactly as
''' given, with no parsing or checking, so format and range rules rest with callers. The two
''' concrete buyer classes each have a constructor that copies the fields another profile shares
''' with them, which lets a profile of one kind be turned into another.
''' </summary>
Public MustInherit Class clsAddressBookSearchProfile

    ''' <summary>
    ''' This field and ABookProfileDealViewTypeUC_Fk are not copied by either copy constructor
    ''' below, so a converted profile always leaves both of them Nothing.
    ''' </summary>
    Private m_ABookProfileClassTypeUC_FK As String
    Private m_ABookProfileDealViewTypeUC_Fk As String
    ''' <summary>
    ''' This field and the state, city and neighborhood fields each hold one string; nothing here
    ''' splits them into lists, so any multi-value format is agreed between callers and storage.
    ''' </summary>
    Private m_ABookProfilePropertyTypes As String
    Private m_ABookProfileStates As String
    Private m_ABookProfileCities As String
    Private m_ABookProfileNeighborhoods As String
    Private m_ABookProfileNotes As String

    Public Sub New()
    End Sub

    ''' <summary>
    ''' Releases nothing. Derived classes declare their own Dispose with the same signature, which
    ''' hides this one instead of overriding it, so a call made through a base-class reference runs
    ''' this empty version.
    ''' </summary>
    Public Sub Dispose()
    End Sub

    Public Property ABookProfileClassTypeUC_FK() As String
        Get
            Return m_ABookProfileClassTypeUC_FK
        End Get
        Set(ByVal Value As String)
            m_ABookProfileClassTypeUC_FK = Value
        End Set
    End Property

    Public Property ABookProfileDealViewTypeUC_FK() As String
        Get
            Return m_ABookProfileDealViewTypeUC_Fk
        End Get
        Set(ByVal Value As String)
            m_ABookProfileDealViewTypeUC_Fk = Value
        End Set
    End Property

    Public Property ABookProfilePropertyTypes() As String
        Get
            Return m_ABookProfilePropertyTypes
        End Get
        Set(ByVal Value As String)
            m_ABookProfilePropertyTypes = Value
        End Set
    End Property

    Public Property ABookProfileStates() As String
        Get
            Return m_ABookProfileStates
        End Get
        Set(ByVal Value As String)
            m_ABookProfileStates = Value
        End Set
    End Property

    Public Property ABookProfileCities() As String
        Get
            Return m_ABookProfileCities
        End Get
        Set(ByVal Value As String)
            m_ABookProfileCities = Value
        End Set
    End Property

    Public Property ABookProfileNeighborhoods() As String
        Get
            Return m_ABookProfileNeighborhoods
        End Get
        Set(ByVal Value As String)
            m_ABookProfileNeighborhoods = Value
        End Set
    End Property

    Public Property ABookProfileNotes() As String
        Get
            Return m_ABookProfileNotes
        End Get
        Set(ByVal Value As String)
            m_ABookProfileNotes = Value
        End Set
    End Property

End Class

''' <summary>
''' Adds the price, size and 1031-named fields shared by buyer and investor profiles. Both copy
''' constructors read all seven of these from any source derived from this class, whether
''' residential or commercial.
''' </summary>
Public MustInherit Class clsAddressBookSearchProfileBuyerInvestorBase
    Inherits clsAddressBookSearchProfile

    Private m_Needs1031 As String
    Private m_Needs1031ByDate As String

    Private m_Needs1031Amount As String
    Private m_Price As String
    Private m_GRM As String
    Private m_PricePerSqFt As String

    ''' <summary>
    ''' This SqFt is separate from the tenant branch's SqFt, so a tenant profile's square footage is
    ''' never carried over by the copy constructors, because a tenant profile does not pass their
    ''' buyer/investor type check.
    ''' </summary>
    Private m_SqFt As String

    Public Sub New()
        MyBase.New()
    End Sub

    Public Sub Dispose()
        'nothing so far
    End Sub

    Public Property Needs1031() As String
        Get
            Return m_Needs1031
        End Get
        Set(ByVal Value As String)
            m_Needs1031 = Value
        End Set
    End Property

    Public Property Needs1031ByDate() As String
        Get
            Return m_Needs1031ByDate
        End Get
        Set(ByVal Value As String)
            m_Needs1031ByDate = Value
        End Set
    End Property

    Public Property Needs1031Amount() As String
        Get
            Return m_Needs1031Amount
        End Get
        Set(ByVal Value As String)
            m_Needs1031Amount = Value
        End Set
    End Property

    Public Property Price() As String
        Get
            Return m_Price
        End Get
        Set(ByVal Value As String)
            m_Price = Value
        End Set
    End Property

    Public Property GRM() As String
        Get
            Return m_GRM
        End Get
        Set(ByVal Value As String)
            m_GRM = Value
        End Set
    End Property

    Public Property PricePerSqFt() As String
        Get
            Return m_PricePerSqFt
        End Get
        Set(ByVal Value As String)
            m_PricePerSqFt = Value
        End Set
    End Property

    Public Property SqFt() As String
        Get
            Return m_SqFt
        End Get
        Set(ByVal Value As String)
            m_SqFt = Value
        End Set
    End Property

End Class

''' <summary>
''' Residential layer: adds room counts, family count and home style as strings to the shared
''' buyer/investor fields.
''' </summary>
Public MustInherit Class clsAddressBookSearchProfileBuyerInvestorResidentialBase
    Inherits clsAddressBookSearchProfileBuyerInvestorBase

    Private m_Bathrooms As String
    Private m_Bedrooms As String
    Private m_NumFamilies As String
    Private m_StylesOfHome As String

    Public Sub New()
        MyBase.New()
    End Sub

    Public Sub Dispose()
    End Sub

    Public Property Bathrooms() As String
        Get
            Return m_Bathrooms
        End Get
        Set(ByVal Value As String)
            m_Bathrooms = Value
        End Set
    End Property

    Public Property Bedrooms() As String
        Get
            Return m_Bedrooms
        End Get
        Set(ByVal Value As String)
            m_Bedrooms = Value
        End Set
    End Property

    Public Property NumFamilies() As String
        Get
            Return m_NumFamilies
        End Get
        Set(ByVal Value As String)
            m_NumFamilies = Value
        End Set
    End Property

    Public Property StylesOfHome() As String
        Get
            Return m_StylesOfHome
        End Get
        Set(ByVal Value As String)
            m_StylesOfHome = Value
        End Set
    End Property

End Class

''' <summary>
''' Commercial layer: adds units, rate figures and an investment-type key as strings to the shared
''' buyer/investor fields.
''' </summary>
Public MustInherit Class clsAddressBookSearchProfileBuyerInvestorCommercialBase
    Inherits clsAddressBookSearchProfileBuyerInvestorBase

    Private m_Units As String
    Private m_CapRate As String
    Private m_InvestmentTypeUC_FK As String
    Private m_CashOnCash As String

    Public Sub New()
        MyBase.New()
    End Sub

    Public Sub Dispose()
    End Sub

    Public Property Units() As String
        Get
            Return m_Units
        End Get
        Set(ByVal Value As String)
            m_Units = Value
        End Set
    End Property

    Public Property CapRate() As String
        Get
            Return m_CapRate
        End Get
        Set(ByVal Value As String)
            m_CapRate = Value
        End Set
    End Property

    Public Property InvestmentTypeUC_FK() As String
        Get
            Return m_InvestmentTypeUC_FK
        End Get
        Set(ByVal Value As String)
            m_InvestmentTypeUC_FK = Value
        End Set
    End Property

    Public Property CashOnCash() As String
        Get
            Return m_CashOnCash
        End Get
        Set(ByVal Value As String)
            m_CashOnCash = Value
        End Set
    End Property

End Class

''' <summary>
''' Concrete commercial buyer profile; it adds no fields of its own, only the copy constructor.
''' </summary>
Public Class clsAddressBookSearchProfileBuyerCommercial : Inherits clsAddressBookSearchProfileBuyerInvestorCommercialBase

    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Builds a commercial buyer from a profile of any kind by copying the fields both share, in
    ''' three stages: the five common root fields, then the seven buyer/investor fields, then the
    ''' four commercial fields. Each stage runs only when the source's type allows it.
    ''' </summary>
    Public Sub New(ByVal base As clsAddressBookSearchProfile)
        ' Runs the plain constructor chain first, so every base constructor has finished before
        ' any field is copied.
        Me.New()

        ' A Nothing argument gives an empty profile with every field Nothing, the same as the
        ' parameterless constructor.
        If base IsNot Nothing Then
            Me.ABookProfileCities = base.ABookProfileCities
            Me.ABookProfileNeighborhoods = base.ABookProfileNeighborhoods
            Me.ABookProfileNotes = base.ABookProfileNotes
            Me.ABookProfilePropertyTypes = base.ABookProfilePropertyTypes
            Me.ABookProfileStates = base.ABookProfileStates

            ' TypeOf ... Is also matches derived classes, so both residential and commercial
            ' buyer/investor sources pass here, while lender and tenant sources do not. Example: a
            ' residential buyer passed in brings the five common fields plus these seven, and
            ' Units, CapRate, InvestmentTypeUC_FK and CashOnCash stay Nothing.
            If TypeOf base Is clsAddressBookSearchProfileBuyerInvestorBase Then
                Dim tmp As clsAddressBookSearchProfileBuyerInvestorBase

                tmp = CType(base, clsAddressBookSearchProfileBuyerInvestorBase)
                Me.Needs1031 = tmp.Needs1031
                Me.Needs1031ByDate = tmp.Needs1031ByDate

                Me.Needs1031Amount = tmp.Needs1031Amount
                Me.Price = tmp.Price
                Me.GRM = tmp.GRM
                Me.PricePerSqFt = tmp.PricePerSqFt

                Me.SqFt = tmp.SqFt
            End If

            ' Only a commercial buyer source reaches this block. Together with the stages above,
            ' it copies every field this class exposes except the two UC_FK root fields.
            If TypeOf base Is clsAddressBookSearchProfileBuyerCommercial Then
                Dim tmp As clsAddressBookSearchProfileBuyerCommercial

                tmp = CType(base, clsAddressBookSearchProfileBuyerCommercial)
                Me.InvestmentTypeUC_FK = tmp.InvestmentTypeUC_FK
                Me.CapRate = tmp.CapRate
                Me.CashOnCash = tmp.CashOnCash

                'commercial only
                Me.Units = tmp.Units
            End If

            ' A commercial investor source fills the same four fields from its own matching
            ' properties, so buyer and investor commercial profiles convert into each other
            ' without loss, apart from the two UC_FK root fields.
            If TypeOf base Is clsAddressBookSearchProfileInvestorCommercial Then
                Dim tmp As clsAddressBookSearchProfileInvestorCommercial

                tmp = CType(base, clsAddressBookSearchProfileInvestorCommercial)
                Me.InvestmentTypeUC_FK = tmp.InvestmentTypeUC_FK
                Me.CapRate = tmp.CapRate
                Me.CashOnCash = tmp.CashOnCash

                'commercial only
                Me.Units = tmp.Units
            End If
        End If
    End Sub

    Public Sub Dispose()
    End Sub

End Class

''' <summary>
''' Concrete residential buyer profile; it adds no fields of its own, only the copy constructor.
''' </summary>
Public Class clsAddressBookSearchProfileBuyerResidential : Inherits clsAddressBookSearchProfileBuyerInvestorResidentialBase

    Public Sub New()
        MyBase.New()
    End Sub

    ''' <summary>
    ''' Residential counterpart of the commercial copy constructor. The same three stages apply:
    ''' common fields, buyer/investor fields, then the four residential fields when the source is
    ''' residential.
    ''' </summary>
    Public Sub New(ByVal base As clsAddressBookSearchProfile)
        Me.New()

        If base IsNot Nothing Then
            Me.ABookProfileCities = base.ABookProfileCities
            Me.ABookProfileNeighborhoods = base.ABookProfileNeighborhoods
            Me.ABookProfileNotes = base.ABookProfileNotes
            Me.ABookProfilePropertyTypes = base.ABookProfilePropertyTypes
            Me.ABookProfileStates = base.ABookProfileStates

            ' Matches commercial sources too, so a commercial buyer converted here keeps its
            ' price, size and 1031-named values, but its units and rate figures are dropped
            ' because this class has no place for them.
            If TypeOf base Is clsAddressBookSearchProfileBuyerInvestorBase Then
                Dim tmp As clsAddressBookSearchProfileBuyerInvestorBase

                tmp = CType(base, clsAddressBookSearchProfileBuyerInvestorBase)
                Me.Needs1031 = tmp.Needs1031
                Me.Needs1031ByDate = tmp.Needs1031ByDate

                Me.Needs1031Amount = tmp.Needs1031Amount
                Me.Price = tmp.Price
                Me.GRM = tmp.GRM
                Me.PricePerSqFt = tmp.PricePerSqFt

                Me.SqFt = tmp.SqFt
            End If

            ' Same-kind copy of the four residential fields, which completes a full copy apart
            ' from the two UC_FK root fields.
            If TypeOf base Is clsAddressBookSearchProfileBuyerResidential Then
                Dim tmp As clsAddressBookSearchProfileBuyerResidential

                tmp = CType(base, clsAddressBookSearchProfileBuyerResidential)
                Me.Bathrooms = tmp.Bathrooms
                Me.Bedrooms = tmp.Bedrooms
                Me.NumFamilies = tmp.NumFamilies
                Me.StylesOfHome = tmp.StylesOfHome
            End If

            ' A residential investor source supplies the same four fields, letting residential
            ' investor and buyer profiles convert without loss of these values.
            If TypeOf base Is clsAddressBookSearchProfileInvestorResidential Then
                Dim tmp As clsAddressBookSearchProfileInvestorResidential

                tmp = CType(base, clsAddressBookSearchProfileInvestorResidential)
                Me.Bathrooms = tmp.Bathrooms
                Me.Bedrooms = tmp.Bedrooms
                Me.NumFamilies = tmp.NumFamilies
                Me.StylesOfHome = tmp.StylesOfHome
            End If
        End If
    End Sub

    Public Sub Dispose()
    End Sub

End Class

''' <summary>
''' Lender profiles keep their extra data in a separate MoreInfo object rather than in string fields
''' on this class.
''' </summary>
Public MustInherit Class clsAddressBookSearchProfileLenderBase
    Inherits clsAddressBookSearchProfile

    Private m_MoreInfo As clsAddressBookProfileMoreInfoLender

    Public Sub New()
        MyBase.New()

        ' Created here, so MoreInfo is not Nothing on a fresh instance; the setter can still
        ' replace it, including with Nothing.
        m_MoreInfo = New clsAddressBookProfileMoreInfoLender
    End Sub

    ''' <summary>
    ''' After this call MoreInfo returns Nothing until a new object is assigned, so code that reads
    ''' lender data afterwards must check for Nothing.
    ''' </summary>
    Public Sub Dispose()
        m_MoreInfo = Nothing
    End Sub

    Public Property MoreInfo() As clsAddressBookProfileMoreInfoLender
        Get
            Return m_MoreInfo
        End Get
        Set(ByVal Value As clsAddressBookProfileMoreInfoLender)
            m_MoreInfo = Value
        End Set
    End Property

End Class

''' <summary>
''' Tenant layer: adds a size and an availability date, both kept as strings and never parsed here.
''' </summary>
Public MustInherit Class clsAddressBookSearchProfileTenantBase
    Inherits clsAddressBookSearchProfile

    Private m_SqFt As String
    Private m_AvailabilityDate As String

    Public Sub New()
        MyBase.New()
    End Sub

    Public Sub Dispose()
    End Sub

    Public Property SqFt() As String
        Get
            Return m_SqFt
        End Get
        Set(ByVal Value As String)
            m_SqFt = Value
        End Set
    End Property

    Public Property AvailabilityDate() As String
        Get
            Return m_AvailabilityDate
        End Get
        Set(ByVal Value As String)
            m_AvailabilityDate = Value
        End Set
    End Property

End Class
