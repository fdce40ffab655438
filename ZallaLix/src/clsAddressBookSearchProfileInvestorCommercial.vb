''' <summary>
''' Commercial investor search profile that can be built from any clsAddressBookSearchProfile.
''' New(Base) first takes the five shared search fields. It then tests the runtime type of Base
''' against four classes in turn and takes whatever fields each matching class shares with this one:
''' the 1031, price, GRM and square-footage fields, the commercial deal fields, or AmountToInvest
''' and IRR. The tests are independent If blocks, so a source that matches several has each block
''' applied in order. Fields no matching block covers, ABookProfileUC_FK, and every field when Base
''' is Nothing stay Nothing.
''' </summary>
Public Class clsAddressBookSearchProfileInvestorCommercial

	Inherits clsAddressBookSearchProfileBuyerInvestorCommercialBase

#Region " Class Member Declarations "
	Private m_ABookProfileUC_FK, m_AmountToInvest, m_IRR As String
#End Region
	Public Sub New()
		MyBase.New()
	End Sub
	Public Sub New(ByVal Base As clsAddressBookSearchProfile)
		Me.New()

		If Base Is Nothing Then
			Return
		End If

		ABookProfileCities = Base.ABookProfileCities

		ABookProfileNeighborhoods = Base.ABookProfileNeighborhoods

		ABookProfileNotes = Base.ABookProfileNotes

		ABookProfilePropertyTypes = Base.ABookProfilePropertyTypes

		ABookProfileStates = Base.ABookProfileStates

		'the other classes used in the up casting process
		'get inherited together by means of
		'MustInherit classes

		If TypeOf Base Is clsAddressBookSearchProfileBuyerInvestorBase Then
			With CType(Base, clsAddressBookSearchProfileBuyerInvestorBase)
				Needs1031 = .Needs1031
				Needs1031ByDate = .Needs1031ByDate
				Needs1031Amount = .Needs1031Amount
				Price = .Price
				GRM = .GRM
				PricePerSqFt = .PricePerSqFt
				SqFt = .SqFt
			End With
		End If

		If TypeOf Base Is clsAddressBookSearchProfileBuyerCommercial Then
			With CType(Base, clsAddressBookSearchProfileBuyerCommercial)
				InvestmentTypeUC_FK = .InvestmentTypeUC_FK
				CapRate = .CapRate
				CashOnCash = .CashOnCash
				Units = .Units
			End With
		End If

		If TypeOf Base Is clsAddressBookSearchProfileInvestorCommercial Then
			With CType(Base, clsAddressBookSearchProfileInvestorCommercial)
				InvestmentTypeUC_FK = .InvestmentTypeUC_FK
				CapRate = .CapRate
				CashOnCash = .CashOnCash
				Units = .Units
				AmountToInvest = .AmountToInvest
				IRR = .IRR
			End With
		End If

		If TypeOf Base Is clsAddressBookSearchProfileInvestorResidential Then
			With CType(Base, clsAddressBookSearchProfileInvestorResidential)
				AmountToInvest = .AmountToInvest
				IRR = .IRR
			End With
		End If

	End Sub
#Region " Class Member Declarations "
	Public Overloads Sub Dispose()
	End Sub
#End Region
#Region " Class Property Declarations "
	Public Property ABookProfileUC_FK() As String
		Get
			Return m_ABookProfileUC_FK
		End Get
		Set(ByVal Value As String)
			m_ABookProfileUC_FK = Value
		End Set
	End Property
	Public Property AmountToInvest() As String
		Get
			Return m_AmountToInvest
		End Get
		Set(ByVal Value As String)
			m_AmountToInvest = Value
		End Set
	End Property
	Public Property IRR() As String
		Get
			Return m_IRR
		End Get
		Set(ByVal Value As String)
			m_IRR = Value
		End Set
	End Property
#End Region

End Class
