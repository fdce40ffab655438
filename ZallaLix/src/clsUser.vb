' Holds one user's account fields: identifier, password, security group, login state and dates, an
' Integer address-book link, an active flag and mail credentials. Each value reads back exactly as
' assigned, because the class checks, converts and transforms nothing.
Option Strict On

Public Class clsUser

	Private m_UserID As String
	Private m_Password As String
	Private m_UserSecurityGroupID As String
	Private m_IsLoggedOn As Boolean
	Private m_LastLoginDate As String
	Private m_LastPasswordChange As String
    Private m_ABookUniqueCode_FK As Integer
    Private m_Active As Boolean
    Private m_EmailUserName As String
    Private m_EmailPassword As String

    Public Sub Dispose()
    End Sub

#Region "Properties"
    Public Property UserID() As String
        Get
            Return Me.m_UserID
        End Get
        Set(ByVal Value As String)
            Me.m_UserID = Value
        End Set
    End Property
    ''' <summary>
    ''' The text is stored and returned as given, with no comparison or validation inside this
    ''' class.
    ''' </summary>
    Public Property Password() As String
        Get
            Return Me.m_Password
        End Get
        Set(ByVal Value As String)
            Me.m_Password = Value
        End Set
    End Property

    Public Property UserSecurityGroupID() As String
        Get
            Return Me.m_UserSecurityGroupID
        End Get
        Set(ByVal Value As String)
            Me.m_UserSecurityGroupID = Value
        End Set
    End Property

    ''' <summary>
    ''' Only a flag. Nothing here sets it on login or clears it on logout, so it reflects whatever
    ''' the caller last assigned.
    ''' </summary>
    Public Property IsLoggedOn() As Boolean
        Get
            Return Me.m_IsLoggedOn
        End Get
        Set(ByVal Value As Boolean)
            Me.m_IsLoggedOn = Value
        End Set
    End Property

    Public Property LastLoginDate() As String
        Get
            Return Me.m_LastLoginDate
        End Get
        Set(ByVal Value As String)
            Me.m_LastLoginDate = Value
        End Set
    End Property
    Public Property LastPasswordChange() As String
        Get
            Return Me.m_LastPasswordChange
        End Get
        Set(ByVal Value As String)
            Me.m_LastPasswordChange = Value
        End Set
    End Property

    ''' <summary>
    ''' This is an Integer, so an unset link reads 0 rather than Nothing.
    ''' </summary>
    Public Property ABookUniqueCode_FK() As Integer
        Get
            Return Me.m_ABookUniqueCode_FK
        End Get
        Set(ByVal Value As Integer)
            Me.m_ABookUniqueCode_FK = Value
        End Set
    End Property

    ''' <summary>
    ''' Starts False, so a newly constructed user is inactive until a caller sets this.
    ''' </summary>
    Public Property Active() As Boolean
        Get
            Return Me.m_Active
        End Get
        Set(ByVal Value As Boolean)
            Me.m_Active = Value
        End Set
    End Property

    Public Property EmailUserName() As String
        Get
            Return Me.m_EmailUserName
        End Get
        Set(ByVal Value As String)
            Me.m_EmailUserName = Value
        End Set
    End Property

    ''' <summary>
    ''' Like Password, the mail credentials are plain strings returned unchanged.
    ''' </summary>
    Public Property EmailPassword() As String
        Get
            Return Me.m_EmailPassword
        End Get
        Set(ByVal Value As String)
            Me.m_EmailPassword = Value
        End Set
    End Property
#End Region

End Class
