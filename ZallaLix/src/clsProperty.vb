' Holds one property record made of sixty-eight text fields plus eleven child objects:
' PropertyFinancial and ten collections. The constructor creates every child object and marks
' parts 1 through 10 of InitializedPart as True, and Dispose drops the child objects again. Each
' property getter returns its private field and each setter overwrites it, with no validation,
' conversion or change tracking. The object is therefore only as consistent as the code that fills
' it.
Option Strict Off
Option Explicit On

Public Class clsProperty
    'purpose is to hold all the information
    'that is returned with a dataset
    'from when using Retrieve functions

    '***READ THIS***
    'Please update the procedures related
    'to this file if you ADD, UPDATE, OR REMOVE
    'any properties within this class...for example,
    'clsProperty df.s - DONE
    'dsProperty df.xsd - DONE

    '******************************************************
    '******************************************************
    '******************************************************
    Public Const NUM_PARTS As Integer = 10
    ''' <summary>
    ''' Declared with an upper bound of 10, which gives indexes 0 to 10. Because eParts starts at 1,
    ''' the constructor never touches index 0, and it stays False. This literal bound must be raised
    ''' together with NUM_PARTS and eParts, or the constructor loop throws IndexOutOfRangeException.
    ''' Within this class the flags are only written, never read.
    ''' </summary>
    Public InitializedPart(10) As Boolean

    ''' <summary>
    ''' Because every child object is created here, a fresh instance never returns Nothing from
    ''' PropertyFinancial or the collection properties, and callers can use them straight away. Only
    ''' Dispose, or a setter given Nothing, changes that.
    ''' </summary>
    Public Sub New()
        ' The order of these eleven assignments does not matter, since none of them reads another
        ' field.
        m_PropertyFinancial = New clsPropertyFinancial
        m_RentRollCollection = New clsRentRollCollection
        m_ExpensesCollection = New clsExpensesCollection
        m_AddIncomeCollection = New clsAddIncomeCollection
        m_ClosingCostsCollection = New clsClosingCostsCollection
        m_DealFinancingCollection = New clsDealFinancingCollection
        m_DealBrokerageCollection = New clsDealBrokerageCollection
        m_DealLeasingCollection = New clsDealLeasingCollection
        m_RelatedContactCollection = New clsRelatedContactCollection
        m_CustomAttributeCollection = New clsCustomAttributeCollection
        ' This list must stay in step with the one in Dispose. A child created here but not
        ' released there survives Dispose, and one missing here is Nothing from the start.
        m_PropertyRelatedSalespeopleCollection = New clsPropertyRelatedSalespeopleCollection

        ' i is an Integer while the lower bound is an eParts value. The enum converts to its
        ' underlying value 1, so the loop runs for i = 1, 2, up to 10 and sets ten flags.
        Dim i As Integer
        For i = eParts.eTransactions To NUM_PARTS
            InitializedPart(i) = True
        Next
    End Sub

    ''' <summary>
    ''' The values run from 1 to 10 with no gaps, and each one is used as an index into
    ''' InitializedPart. A new part therefore needs the next number, a matching NUM_PARTS and a
    ''' larger array bound.
    ''' </summary>
    Public Enum eParts
        eTransactions = 1
        eRentRoll = 2
        eIncome = 3
        eExpense = 4
        eFinancials = 5
        eCustomFields = 6
        eClosingCosts = 7
        eRelatedContacts = 8
        eRelatedSalespeople = 9
        ''' <summary>
        ''' The highest value equals NUM_PARTS, and the constructor loop relies on that to cover
        ''' every part.
        ''' </summary>
        ePropertyParentChildRelationships = 10
    End Enum
    '******************************************************
    '******************************************************
    '******************************************************
    Public Sub Dispose()
        m_PropertyFinancial = Nothing
        m_RentRollCollection = Nothing
        m_ExpensesCollection = Nothing
        m_AddIncomeCollection = Nothing
        m_ClosingCostsCollection = Nothing
        m_DealFinancingCollection = Nothing
        m_DealBrokerageCollection = Nothing
        m_DealLeasingCollection = Nothing
        m_RelatedContactCollection = Nothing
        m_CustomAttributeCollection = Nothing
        m_PropertyRelatedSalespeopleCollection = Nothing
    End Sub

    ''' <summary>
    ''' Every scalar value in the class is a String, including counts, areas, flags and timestamps,
    ''' and an unset field reads Nothing. With Option Strict Off, assigning a number stores its
    ''' text; for example, PropertySqFeet = 1500 stores "1500".
    ''' </summary>
    Private m_PropertyUC As String
    Private m_PropertyTypeUC_FK As String
    Private m_PropertyFileAsName As String
    ''' <summary>
    ''' These counts are text, and nothing ties them to PropertyParentUCs or PropertyChildUCs; a
    ''' child count of "3" with an empty child key string is accepted.
    ''' </summary>
    Private m_PropertyChildCount As String
    Private m_PropertyParentCount As String
    Private m_PropertyDescription As String
    ''' <summary>
    ''' The address is split across separate fields for number, name, city, state, zip and county,
    ''' each set on its own; no combined address is built here.
    ''' </summary>
    Private m_PropertyStreetNumber As String
    Private m_PropertyStreetName As String
    Private m_PropertyCity As String
    Private m_PropertyState As String
    Private m_PropertyZip As String
    Private m_PropertyCounty As String
    Private m_PropertyLocation As String
    ''' <summary>
    ''' Kept independently of the other location fields, with no check that the neighborhood and
    ''' borough values agree with the city or state.
    ''' </summary>
    Private m_PropertyNeighborhoodUC_FK As String
    Private m_PropertyBoroughCode_FK As String
    ''' <summary>
    ''' Block and lot are separate strings, and either may be empty without the other.
    ''' </summary>
    Private m_PropertyBlock As String
    Private m_PropertyLot As String
    ''' <summary>
    ''' Nothing adds the four per-use square footage fields further down into this value, so the two
    ''' can disagree.
    ''' </summary>
    Private m_PropertySqFeet As String
    Private m_PropertyNumberFloors As String
    ''' <summary>
    ''' Bed, bath and room counts are independent text; for example, "2" beds and "1" room are
    ''' stored exactly as given.
    ''' </summary>
    Private m_PropertyNumberBeds As String
    Private m_PropertyNumberBaths As String
    Private m_PropertyNumberRooms As String
    Private m_PropertyRoomLayout As String
    Private m_PropertyFacade As String
    Private m_PropertyHouseType As String
    Private m_PropertyHeat As String
    Private m_PropertyWater As String
    Private m_PropertyWaste As String
    Private m_PropertyWaterHeat As String
    Private m_PropertyPool As String
    Private m_PropertyGarage As String
    Private m_PropertyLotSize As String
    Private m_PropertyBuildingSize As String
    Private m_PropertyNumberBuildings As String
    ''' <summary>
    ''' The total is not derived from the per-type counts. Setting commercial "3", residential "2",
    ''' retail "0" and industrial "0" leaves this field at whatever was last assigned, not "5".
    ''' </summary>
    Private m_PropertyNumberTotalUnits As String
    Private m_PropertyNumberCommercialUnits As String
    Private m_PropertyNumberResidentialUnits As String
    Private m_PropertyNumberRetailUnits As String
    Private m_PropertyNumberIndustrialUnits As String
    ''' <summary>
    ''' The same holds for area: these four values are never added into PropertySqFeet or
    ''' PropertyBuildingSize.
    ''' </summary>
    Private m_PropertySqFtCommercial As String
    Private m_PropertySqFtResidential As String
    Private m_PropertySqFtRetail As String
    Private m_PropertySqFtIndustrial As String
    Private m_PropertyBuildingCode_FK As String
    ''' <summary>
    ''' Unit number and unit line are separate strings, and neither requires the other.
    ''' </summary>
    Private m_PropertyUnitNumber As String
    Private m_PropertyUnitLine As String
    Private m_PropertyClassificationUC_FK As String
    ''' <summary>
    ''' The owning entity and the main contact are set independently and may hold the same value.
    ''' </summary>
    Private m_PropertyOwningEntityABookUC_FK As String
    Private m_PropertyMainContactABookUC_FK As String
    ''' <summary>
    ''' Flag-like values are text too. With Option Strict Off, assigning True stores "True", so code
    ''' that reads these must expect whatever spelling the writer stored.
    ''' </summary>
    Private m_PropertyMyOwn As String
    Private m_PropertyEnviroIssues As String
    Private m_PropertyPrivate As String
    Private m_PropertyComments As String
    ''' <summary>
    ''' The value is only stored here; setting it does not clear any other field or child
    ''' collection.
    ''' </summary>
    Private m_PropertyDeleted As String
    Private m_PropertyDefaultExpensesLoaded As String
    ''' <summary>
    ''' Entry and modification stamps are plain text, and nothing here sets them when a property
    ''' changes. Callers must update PropertyDateTimeModified and PropertyWhoModifiedUserLogin_FK
    ''' themselves.
    ''' </summary>
    Private m_PropertyDateTimeEntered As String
    Private m_PropertyWhoEnteredUserLogin_FK As String
    Private m_PropertyDateTimeModified As String
    Private m_PropertyWhoModifiedUserLogin_FK As String

    ''' <summary>
    ''' These eleven child fields are filled by the constructor and cleared by Dispose. Any child
    ''' added here needs a line in both places, plus a property.
    ''' </summary>
    Private m_PropertyFinancial As clsPropertyFinancial
    Private m_RentRollCollection As clsRentRollCollection
    Private m_ExpensesCollection As clsExpensesCollection
    Private m_AddIncomeCollection As clsAddIncomeCollection
    Private m_ClosingCostsCollection As clsClosingCostsCollection
    Private m_DealFinancingCollection As clsDealFinancingCollection
    Private m_DealBrokerageCollection As clsDealBrokerageCollection
    Private m_DealLeasingCollection As clsDealLeasingCollection
    Private m_RelatedContactCollection As clsRelatedContactCollection
    Private m_CustomAttributeCollection As clsCustomAttributeCollection
    Private m_PropertyRelatedSalespeopleCollection As clsPropertyRelatedSalespeopleCollection
    ''' <summary>
    ''' Declared among the child fields but is a plain text value like the scalar fields above.
    ''' </summary>
    Private m_PropertyImportBatchUC_FK As String

    ''' <summary>
    ''' Parent and child keys are each held in a single String. How several keys are packed into it
    ''' is up to the code that sets it; nothing here parses or checks it.
    ''' </summary>
    Private m_PropertyParentUCs As String
    Private m_PropertyChildUCs As String

    ''' <summary>
    ''' A text value with no logic attached in this class.
    ''' </summary>
    Private m_AutoEntryFromRentRoll As String
    ''' <summary>
    ''' Like m_PropertyChildUCs, this is one string that may carry several keys and is not parsed
    ''' here.
    ''' </summary>
    Private m_DeletedRentRollPropertyUCs As String

    Private m_PropertyDivisionUC_FK As String
    ''' <summary>
    ''' Acres and PropertyLotSize are separate values, and neither is converted into the other.
    ''' </summary>
    Private m_PropertyNumAcres As String
    Private m_PropertySqFtBuildable As String
    Private m_APN As String

    ''' <summary>
    ''' The setter accepts any string, including Nothing or a value already used on another
    ''' instance; uniqueness is not checked.
    ''' </summary>
    Public Property PropertyUC() As String
        Get
            PropertyUC = m_PropertyUC
        End Get
        Set(ByVal Value As String)
            m_PropertyUC = Value
        End Set
    End Property

    Public Property PropertyTypeUC_FK() As String
        Get
            PropertyTypeUC_FK = m_PropertyTypeUC_FK
        End Get
        Set(ByVal Value As String)
            m_PropertyTypeUC_FK = Value
        End Set
    End Property

    ''' <summary>
    ''' Stored as given and not built from the address fields, so it can disagree with them.
    ''' </summary>
    Public Property PropertyFileAsName() As String
        Get
            PropertyFileAsName = m_PropertyFileAsName
        End Get
        Set(ByVal Value As String)
            m_PropertyFileAsName = Value
        End Set
    End Property

    ''' <summary>
    ''' Returns the stored text, not a count of the entries in PropertyChildUCs.
    ''' </summary>
    Public Property PropertyChildCount() As String
        Get
            PropertyChildCount = m_PropertyChildCount
        End Get
        Set(ByVal Value As String)
            m_PropertyChildCount = Value
        End Set
    End Property

    Public Property PropertyParentCount() As String
        Get
            PropertyParentCount = m_PropertyParentCount
        End Get
        Set(ByVal Value As String)
            m_PropertyParentCount = Value
        End Set
    End Property

    Public Property PropertyDescription() As String
        Get
            PropertyDescription = m_PropertyDescription
        End Get
        Set(ByVal Value As String)
            m_PropertyDescription = Value
        End Set
    End Property

    Public Property PropertyStreetNumber() As String
        Get
            PropertyStreetNumber = m_PropertyStreetNumber
        End Get
        Set(ByVal Value As String)
            m_PropertyStreetNumber = Value
        End Set
    End Property

    Public Property PropertyStreetName() As String
        Get
            PropertyStreetName = m_PropertyStreetName
        End Get
        Set(ByVal Value As String)
            m_PropertyStreetName = Value
        End Set
    End Property

    Public Property PropertyCity() As String
        Get
            PropertyCity = m_PropertyCity
        End Get
        Set(ByVal Value As String)
            m_PropertyCity = Value
        End Set
    End Property

    Public Property PropertyState() As String
        Get
            PropertyState = m_PropertyState
        End Get
        Set(ByVal Value As String)
            m_PropertyState = Value
        End Set
    End Property

    Public Property PropertyZip() As String
        Get
            PropertyZip = m_PropertyZip
        End Get
        Set(ByVal Value As String)
            m_PropertyZip = Value
        End Set
    End Property

    Public Property PropertyCounty() As String
        Get
            PropertyCounty = m_PropertyCounty
        End Get
        Set(ByVal Value As String)
            m_PropertyCounty = Value
        End Set
    End Property

    Public Property PropertyLocation() As String
        Get
            PropertyLocation = m_PropertyLocation
        End Get
        Set(ByVal Value As String)
            m_PropertyLocation = Value
        End Set
    End Property

    Public Property PropertyNeighborhoodUC_FK() As String
        Get
            PropertyNeighborhoodUC_FK = m_PropertyNeighborhoodUC_FK
        End Get
        Set(ByVal Value As String)
            m_PropertyNeighborhoodUC_FK = Value
        End Set
    End Property

    Public Property PropertyBoroughCode_FK() As String
        Get
            PropertyBoroughCode_FK = m_PropertyBoroughCode_FK
        End Get
        Set(ByVal Value As String)
            m_PropertyBoroughCode_FK = Value
        End Set
    End Property

    Public Property PropertyBlock() As String
        Get
            PropertyBlock = m_PropertyBlock
        End Get
        Set(ByVal Value As String)
            m_PropertyBlock = Value
        End Set
    End Property

    Public Property PropertyLot() As String
        Get
            PropertyLot = m_PropertyLot
        End Get
        Set(ByVal Value As String)
            m_PropertyLot = Value
        End Set
    End Property

    Public Property PropertySqFeet() As String
        Get
            PropertySqFeet = m_PropertySqFeet
        End Get
        Set(ByVal Value As String)
            m_PropertySqFeet = Value
        End Set
    End Property

    Public Property PropertyNumberFloors() As String
        Get
            PropertyNumberFloors = m_PropertyNumberFloors
        End Get
        Set(ByVal Value As String)
            m_PropertyNumberFloors = Value
        End Set
    End Property

    Public Property PropertyNumberBeds() As String
        Get
            PropertyNumberBeds = m_PropertyNumberBeds
        End Get
        Set(ByVal Value As String)
            m_PropertyNumberBeds = Value
        End Set
    End Property

    Public Property PropertyNumberBaths() As String
        Get
            PropertyNumberBaths = m_PropertyNumberBaths
        End Get
        Set(ByVal Value As String)
            m_PropertyNumberBaths = Value
        End Set
    End Property

    Public Property PropertyNumberRooms() As String
        Get
            PropertyNumberRooms = m_PropertyNumberRooms
        End Get
        Set(ByVal Value As String)
            m_PropertyNumberRooms = Value
        End Set
    End Property

    Public Property PropertyRoomLayout() As String
        Get
            PropertyRoomLayout = m_PropertyRoomLayout
        End Get
        Set(ByVal Value As String)
            m_PropertyRoomLayout = Value
        End Set
    End Property

    Public Property PropertyFacade() As String
        Get
            PropertyFacade = m_PropertyFacade
        End Get
        Set(ByVal Value As String)
            m_PropertyFacade = Value
        End Set
    End Property

    Public Property PropertyHouseType() As String
        Get
            PropertyHouseType = m_PropertyHouseType
        End Get
        Set(ByVal Value As String)
            m_PropertyHouseType = Value
        End Set
    End Property

    Public Property PropertyHeat() As String
        Get
            PropertyHeat = m_PropertyHeat
        End Get
        Set(ByVal Value As String)
            m_PropertyHeat = Value
        End Set
    End Property

    Public Property PropertyWater() As String
        Get
            PropertyWater = m_PropertyWater
        End Get
        Set(ByVal Value As String)
            m_PropertyWater = Value
        End Set
    End Property

    Public Property PropertyWaste() As String
        Get
            PropertyWaste = m_PropertyWaste
        End Get
        Set(ByVal Value As String)
            m_PropertyWaste = Value
        End Set
    End Property

    Public Property PropertyWaterHeat() As String
        Get
            PropertyWaterHeat = m_PropertyWaterHeat
        End Get
        Set(ByVal Value As String)
            m_PropertyWaterHeat = Value
        End Set
    End Property

    Public Property PropertyPool() As String
        Get
            PropertyPool = m_PropertyPool
        End Get
        Set(ByVal Value As String)
            m_PropertyPool = Value
        End Set
    End Property

    Public Property PropertyGarage() As String
        Get
            PropertyGarage = m_PropertyGarage
        End Get
        Set(ByVal Value As String)
            m_PropertyGarage = Value
        End Set
    End Property

    ''' <summary>
    ''' Lot size and building size are unrelated text values, with no check that one is smaller than
    ''' the other.
    ''' </summary>
    Public Property PropertyLotSize() As String
        Get
            PropertyLotSize = m_PropertyLotSize
        End Get
        Set(ByVal Value As String)
            m_PropertyLotSize = Value
        End Set
    End Property

    Public Property PropertyBuildingSize() As String
        Get
            PropertyBuildingSize = m_PropertyBuildingSize
        End Get
        Set(ByVal Value As String)
            m_PropertyBuildingSize = Value
        End Set
    End Property

    Public Property PropertyNumberBuildings() As String
        Get
            PropertyNumberBuildings = m_PropertyNumberBuildings
        End Get
        Set(ByVal Value As String)
            m_PropertyNumberBuildings = Value
        End Set
    End Property

    Public Property PropertyNumberTotalUnits() As String
        Get
            PropertyNumberTotalUnits = m_PropertyNumberTotalUnits
        End Get
        Set(ByVal Value As String)
            m_PropertyNumberTotalUnits = Value
        End Set
    End Property

    Public Property PropertyNumberCommercialUnits() As String
        Get
            PropertyNumberCommercialUnits = m_PropertyNumberCommercialUnits
        End Get
        Set(ByVal Value As String)
            m_PropertyNumberCommercialUnits = Value
        End Set
    End Property

    Public Property PropertyNumberResidentialUnits() As String
        Get
            PropertyNumberResidentialUnits = m_PropertyNumberResidentialUnits
        End Get
        Set(ByVal Value As String)
            m_PropertyNumberResidentialUnits = Value
        End Set
    End Property

    Public Property PropertyNumberRetailUnits() As String
        Get
            PropertyNumberRetailUnits = m_PropertyNumberRetailUnits
        End Get
        Set(ByVal Value As String)
            m_PropertyNumberRetailUnits = Value
        End Set
    End Property

    Public Property PropertyNumberIndustrialUnits() As String
        Get
            PropertyNumberIndustrialUnits = m_PropertyNumberIndustrialUnits
        End Get
        Set(ByVal Value As String)
            m_PropertyNumberIndustrialUnits = Value
        End Set
    End Property

    Public Property PropertySqFtCommercial() As String
        Get
            PropertySqFtCommercial = m_PropertySqFtCommercial
        End Get
        Set(ByVal Value As String)
            m_PropertySqFtCommercial = Value
        End Set
    End Property

    Public Property PropertySqFtResidential() As String
        Get
            PropertySqFtResidential = m_PropertySqFtResidential
        End Get
        Set(ByVal Value As String)
            m_PropertySqFtResidential = Value
        End Set
    End Property

    Public Property PropertySqFtRetail() As String
        Get
            PropertySqFtRetail = m_PropertySqFtRetail
        End Get
        Set(ByVal Value As String)
            m_PropertySqFtRetail = Value
        End Set
    End Property

    Public Property PropertySqFtIndustrial() As String
        Get
            PropertySqFtIndustrial = m_PropertySqFtIndustrial
        End Get
        Set(ByVal Value As String)
            m_PropertySqFtIndustrial = Value
        End Set
    End Property

    ''' <summary>
    ''' Stored as given; the building code is not compared with the unit or floor values.
    ''' </summary>
    Public Property PropertyBuildingCode_FK() As String
        Get
            PropertyBuildingCode_FK = m_PropertyBuildingCode_FK
        End Get
        Set(ByVal Value As String)
            m_PropertyBuildingCode_FK = Value
        End Set
    End Property

    Public Property PropertyUnitNumber() As String
        Get
            PropertyUnitNumber = m_PropertyUnitNumber
        End Get
        Set(ByVal Value As String)
            m_PropertyUnitNumber = Value
        End Set
    End Property

    Public Property PropertyUnitLine() As String
        Get
            PropertyUnitLine = m_PropertyUnitLine
        End Get
        Set(ByVal Value As String)
            m_PropertyUnitLine = Value
        End Set
    End Property

    Public Property PropertyClassificationUC_FK() As String
        Get
            PropertyClassificationUC_FK = m_PropertyClassificationUC_FK
        End Get
        Set(ByVal Value As String)
            m_PropertyClassificationUC_FK = Value
        End Set
    End Property

    Public Property PropertyOwningEntityABookUC_FK() As String
        Get
            PropertyOwningEntityABookUC_FK = m_PropertyOwningEntityABookUC_FK
        End Get
        Set(ByVal Value As String)
            m_PropertyOwningEntityABookUC_FK = Value
        End Set
    End Property

    Public Property PropertyMainContactABookUC_FK() As String
        Get
            PropertyMainContactABookUC_FK = m_PropertyMainContactABookUC_FK
        End Get
        Set(ByVal Value As String)
            m_PropertyMainContactABookUC_FK = Value
        End Set
    End Property

    Public Property PropertyMyOwn() As String
        Get
            PropertyMyOwn = m_PropertyMyOwn
        End Get
        Set(ByVal Value As String)
            m_PropertyMyOwn = Value
        End Set
    End Property

    Public Property PropertyEnviroIssues() As String
        Get
            PropertyEnviroIssues = m_PropertyEnviroIssues
        End Get
        Set(ByVal Value As String)
            m_PropertyEnviroIssues = Value
        End Set
    End Property

    Public Property PropertyPrivate() As String
        Get
            PropertyPrivate = m_PropertyPrivate
        End Get
        Set(ByVal Value As String)
            m_PropertyPrivate = Value
        End Set
    End Property

    Public Property PropertyComments() As String
        Get
            PropertyComments = m_PropertyComments
        End Get
        Set(ByVal Value As String)
            m_PropertyComments = Value
        End Set
    End Property

    ''' <summary>
    ''' Returns whatever was stored; a deleted flag does not make the other getters return Nothing.
    ''' </summary>
    Public Property PropertyDeleted() As String
        Get
            PropertyDeleted = m_PropertyDeleted
        End Get
        Set(ByVal Value As String)
            m_PropertyDeleted = Value
        End Set
    End Property

    ''' <summary>
    ''' Text only; setting it neither loads, adds nor clears entries in ExpensesCollection.
    ''' </summary>
    Public Property PropertyDefaultExpensesLoaded() As String
        Get
            PropertyDefaultExpensesLoaded = m_PropertyDefaultExpensesLoaded
        End Get
        Set(ByVal Value As String)
            m_PropertyDefaultExpensesLoaded = Value
        End Set
    End Property

    ''' <summary>
    ''' Nothing sets this during construction, so a new instance reads Nothing until a caller
    ''' assigns it.
    ''' </summary>
    Public Property PropertyDateTimeEntered() As String
        Get
            PropertyDateTimeEntered = m_PropertyDateTimeEntered
        End Get
        Set(ByVal Value As String)
            m_PropertyDateTimeEntered = Value
        End Set
    End Property

    Public Property PropertyWhoEnteredUserLogin_FK() As String
        Get
            PropertyWhoEnteredUserLogin_FK = m_PropertyWhoEnteredUserLogin_FK
        End Get
        Set(ByVal Value As String)
            m_PropertyWhoEnteredUserLogin_FK = Value
        End Set
    End Property

    Public Property PropertyDateTimeModified() As String
        Get
            PropertyDateTimeModified = m_PropertyDateTimeModified
        End Get
        Set(ByVal Value As String)
            m_PropertyDateTimeModified = Value
        End Set
    End Property

    Public Property PropertyWhoModifiedUserLogin_FK() As String
        Get
            PropertyWhoModifiedUserLogin_FK = m_PropertyWhoModifiedUserLogin_FK
        End Get
        Set(ByVal Value As String)
            m_PropertyWhoModifiedUserLogin_FK = Value
        End Set
    End Property

    ''' <summary>
    ''' Assigning through this setter discards the object the constructor made. Passing Nothing
    ''' makes the getter return Nothing until a new value is set.
    ''' </summary>
    Public Property PropertyFinancial() As clsPropertyFinancial
        Get
            PropertyFinancial = m_PropertyFinancial
        End Get
        Set(ByVal Value As clsPropertyFinancial)
            m_PropertyFinancial = Value
        End Set
    End Property

    ''' <summary>
    ''' Follows the same setter rule as PropertyFinancial: the constructor's collection is replaced,
    ''' not merged.
    ''' </summary>
    Public Property RentRollCollection() As clsRentRollCollection
        Get
            RentRollCollection = m_RentRollCollection
        End Get
        Set(ByVal Value As clsRentRollCollection)
            m_RentRollCollection = Value
        End Set
    End Property

    Public Property ExpensesCollection() As clsExpensesCollection
        Get
            ExpensesCollection = m_ExpensesCollection
        End Get
        Set(ByVal Value As clsExpensesCollection)
            m_ExpensesCollection = Value
        End Set
    End Property

    Public Property AddIncomeCollection() As clsAddIncomeCollection
        Get
            AddIncomeCollection = m_AddIncomeCollection
        End Get
        Set(ByVal Value As clsAddIncomeCollection)
            m_AddIncomeCollection = Value
        End Set
    End Property

    Public Property ClosingCostsCollection() As clsClosingCostsCollection
        Get
            ClosingCostsCollection = m_ClosingCostsCollection
        End Get
        Set(ByVal Value As clsClosingCostsCollection)
            m_ClosingCostsCollection = Value
        End Set
    End Property

    Public Property DealFinancingCollection() As clsDealFinancingCollection
        Get
            DealFinancingCollection = m_DealFinancingCollection
        End Get
        Set(ByVal Value As clsDealFinancingCollection)
            m_DealFinancingCollection = Value
        End Set
    End Property

    Public Property DealBrokerageCollection() As clsDealBrokerageCollection
        Get
            DealBrokerageCollection = m_DealBrokerageCollection
        End Get
        Set(ByVal Value As clsDealBrokerageCollection)
            m_DealBrokerageCollection = Value
        End Set
    End Property

    Public Property DealLeasingCollection() As clsDealLeasingCollection
        Get
            DealLeasingCollection = m_DealLeasingCollection
        End Get
        Set(ByVal Value As clsDealLeasingCollection)
            m_DealLeasingCollection = Value
        End Set
    End Property

    Public Property RelatedContactCollection() As clsRelatedContactCollection
        Get
            RelatedContactCollection = m_RelatedContactCollection
        End Get
        Set(ByVal Value As clsRelatedContactCollection)
            m_RelatedContactCollection = Value
        End Set
    End Property

    ''' <summary>
    ''' After this setter is passed Nothing, or after Dispose, this getter returns Nothing, so code
    ''' that walks the custom attributes must not run after either.
    ''' </summary>
    Public Property CustomAttributeCollection() As clsCustomAttributeCollection
        Get
            CustomAttributeCollection = m_CustomAttributeCollection
        End Get
        Set(ByVal Value As clsCustomAttributeCollection)
            m_CustomAttributeCollection = Value
        End Set
    End Property

    Public Property PropertyImportBatchUC_FK() As String
        Get
            PropertyImportBatchUC_FK = m_PropertyImportBatchUC_FK
        End Get
        Set(ByVal Value As String)
            m_PropertyImportBatchUC_FK = Value
        End Set
    End Property

    ''' <summary>
    ''' Setting the parent keys does not change PropertyParentCount; the two are kept in step only
    ''' by the caller.
    ''' </summary>
    Public Property PropertyParentUCs() As String
        Get
            PropertyParentUCs = m_PropertyParentUCs
        End Get
        Set(ByVal Value As String)
            m_PropertyParentUCs = Value
        End Set
    End Property

    Public Property PropertyChildUCs() As String
        Get
            PropertyChildUCs = m_PropertyChildUCs
        End Get
        Set(ByVal Value As String)
            m_PropertyChildUCs = Value
        End Set
    End Property

    ''' <summary>
    ''' Declared apart from the other collection properties, but its field is created in the
    ''' constructor and cleared in Dispose just like theirs.
    ''' </summary>
    Public Property PropertyRelatedSalespeopleCollection() As clsPropertyRelatedSalespeopleCollection
        Get
            PropertyRelatedSalespeopleCollection = m_PropertyRelatedSalespeopleCollection
        End Get
        Set(ByVal Value As clsPropertyRelatedSalespeopleCollection)
            m_PropertyRelatedSalespeopleCollection = Value
        End Set
    End Property

    ''' <summary>
    ''' A text flag only; setting it neither touches RentRollCollection nor creates any entries.
    ''' </summary>
    Public Property AutoEntryFromRentRoll() As String
        Get
            AutoEntryFromRentRoll = m_AutoEntryFromRentRoll
        End Get
        Set(ByVal Value As String)
            m_AutoEntryFromRentRoll = Value
        End Set
    End Property

    ''' <summary>
    ''' Set independently of RentRollCollection; storing keys here does not remove entries from that
    ''' collection.
    ''' </summary>
    Public Property DeletedRentRollPropertyUCs() As String
        Get
            DeletedRentRollPropertyUCs = m_DeletedRentRollPropertyUCs
        End Get
        Set(ByVal Value As String)
            m_DeletedRentRollPropertyUCs = Value
        End Set
    End Property

    Public Property PropertyDivisionUC_FK() As String
        Get
            PropertyDivisionUC_FK = m_PropertyDivisionUC_FK
        End Get
        Set(ByVal Value As String)
            m_PropertyDivisionUC_FK = Value
        End Set
    End Property

    ''' <summary>
    ''' Stored as given, with no numeric check, so "2.5" and "n/a" are both accepted.
    ''' </summary>
    Public Property PropertyNumAcres() As String
        Get
            PropertyNumAcres = m_PropertyNumAcres
        End Get
        Set(ByVal Value As String)
            m_PropertyNumAcres = Value
        End Set
    End Property

    Public Property PropertySqFtBuildable() As String
        Get
            PropertySqFtBuildable = m_PropertySqFtBuildable
        End Get
        Set(ByVal Value As String)
            m_PropertySqFtBuildable = Value
        End Set
    End Property

    ''' <summary>
    ''' Stored as given, with no format or length check.
    ''' </summary>
    Public Property APN() As String
        Get
            APN = m_APN
        End Get
        Set(ByVal Value As String)
            m_APN = Value
        End Set
    End Property

End Class
