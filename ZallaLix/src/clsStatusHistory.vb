' Records one status entry against a deal as five strings: the entry's own code, the status code,
' the deal code, who entered it and when. Values are kept as assigned with no lookups or checks,
' so the status code is not resolved to a description here.
Option Strict On

Public Class clsStatusHistory

	Private m_StatusHistoryUC As String
	Private m_StatusHistoryStatusUC_FK As String
	Private m_StatusHistoryDealUC_FK As String
	Private m_StatusHistoryWhoEnteredLogin_FK As String
	Private m_StatusHistoryDateTimeEntered As String

	Public Sub Dispose()

	End Sub

#Region "Properties"
	Public Property StatusHistoryUC() As String
		Get
			Return Me.m_StatusHistoryUC
		End Get
		Set(ByVal Value As String)
			Me.m_StatusHistoryUC = Value
		End Set
	End Property
	''' <summary>
	''' If this code is passed to GlobalFunctions.GetStatusCodeFromStatusUC, it is accepted only as
	''' an optional minus sign and digits with surrounding spaces. Any other value yields Nothing.
	''' </summary>
	Public Property StatusHistoryStatusUC_FK() As String
		Get
			Return Me.m_StatusHistoryStatusUC_FK
		End Get
		Set(ByVal Value As String)
			Me.m_StatusHistoryStatusUC_FK = Value
		End Set
	End Property

	Public Property StatusHistoryDealUC_FK() As String
		Get
			Return Me.m_StatusHistoryDealUC_FK
		End Get
		Set(ByVal Value As String)
			Me.m_StatusHistoryDealUC_FK = Value
		End Set
	End Property

	Public Property StatusHistoryWhoEnteredLogin_FK() As String
		Get
			Return Me.m_StatusHistoryWhoEnteredLogin_FK
		End Get
		Set(ByVal Value As String)
			Me.m_StatusHistoryWhoEnteredLogin_FK = Value
		End Set
	End Property
	Public Property StatusHistoryDateTimeEntered() As String
		Get
			Return Me.m_StatusHistoryDateTimeEntered
		End Get
		Set(ByVal Value As String)
			Me.m_StatusHistoryDateTimeEntered = Value
		End Set
	End Property


#End Region

End Class
