''' <summary>
''' Holds one email template's values as strings: keys, description, use codes, notes to the user,
''' deletion marker, audit stamps, subject and message body. Each property simply passes through to
''' its field, with no validation, trimming or length check, so whatever a caller sets is exactly
''' what is read back. The key field is initialised from the Integer 0, which Visual Basic converts
''' to the String "0", so a new template reports "0" as its key while every other field starts as
''' Nothing. Dispose does nothing and need not be called.
''' </summary>
Public Class clsEmailTemplate

#Region "Variable Declarations"


#End Region


#Region "Constructors"
#End Region


#Region "Destructors"
    'most class variables will take care of themselves, but if you
    'have arrays or collections you may need to redim or set to
    'nothing (think of this sub as the class terminate sub)
    Public Sub Dispose()

    End Sub

#End Region

    ' ************************
    ' ***  Module Variables
	Private m_EmailTemplateUC As String = 0
	''' <summary>
	''' From here down no field has an initializer, so a property that was never set returns
	''' Nothing; the &amp; operator treats Nothing as empty text, but calling a member such as
	''' .Length on it throws NullReferenceException.
	''' </summary>
	Private m_EmailTemplateTableUC_FK As String
	Private m_EmailTemplateDescription As String
	''' <summary>
	''' The use codes are held as one String; no splitting or parsing of several codes is done here.
	''' </summary>
	Private m_EmailTemplateUseCodes As String
	Private m_EmailTemplateNotesToUser As String
	Private m_EmailTemplateDeleted As String
	Private m_EmailTemplateDateTimeEntered As String
	Private m_EmailTemplateWhoEnteredUserLogin_FK As String
	Private m_EmailTemplateDateTimeModified As String
	Private m_EmailTemplateWhoModifiedUserLogin_FK As String
	Private m_EmailTemplateSubject As String
	Private m_EmailTemplateMessage As String


    ' *********************
    ' ***  Properties
	Public Property EmailTemplateUC() As String
		Get
			' A new instance returns "0", so a test for an unsaved template has to compare with
			' "0", not with Nothing.
			EmailTemplateUC = m_EmailTemplateUC
		End Get
		Set(ByVal Value As String)
			m_EmailTemplateUC = Value
		End Set
	End Property

	Public Property EmailTemplateTableUC_FK() As String
		Get
			EmailTemplateTableUC_FK = m_EmailTemplateTableUC_FK
		End Get
		Set(ByVal Value As String)
			m_EmailTemplateTableUC_FK = Value
		End Set
	End Property

	Public Property EmailTemplateDescription() As String
		Get
			EmailTemplateDescription = m_EmailTemplateDescription
		End Get
		Set(ByVal Value As String)
            m_EmailTemplateDescription = Value
		End Set
	End Property

	Public Property EmailTemplateUseCodes() As String
		Get
			EmailTemplateUseCodes = m_EmailTemplateUseCodes
		End Get
		Set(ByVal Value As String)
            m_EmailTemplateUseCodes = Value
		End Set
	End Property

	Public Property EmailTemplateNotesToUser() As String
		Get
			EmailTemplateNotesToUser = m_EmailTemplateNotesToUser
		End Get
		Set(ByVal Value As String)
            m_EmailTemplateNotesToUser = Value
		End Set
	End Property

	Public Property EmailTemplateDeleted() As String
		Get
			EmailTemplateDeleted = m_EmailTemplateDeleted
		End Get
		Set(ByVal Value As String)
			m_EmailTemplateDeleted = Value
		End Set
	End Property

	Public Property EmailTemplateDateTimeEntered() As String
		Get
			EmailTemplateDateTimeEntered = m_EmailTemplateDateTimeEntered
		End Get
		Set(ByVal Value As String)
            m_EmailTemplateDateTimeEntered = Value
		End Set
	End Property

	Public Property EmailTemplateWhoEnteredUserLogin_FK() As String
		Get
			EmailTemplateWhoEnteredUserLogin_FK = m_EmailTemplateWhoEnteredUserLogin_FK
		End Get
		Set(ByVal Value As String)
            m_EmailTemplateWhoEnteredUserLogin_FK = Value
		End Set
	End Property

	Public Property EmailTemplateDateTimeModified() As String
		Get
			EmailTemplateDateTimeModified = m_EmailTemplateDateTimeModified
		End Get
		Set(ByVal Value As String)
            m_EmailTemplateDateTimeModified = Value
		End Set
	End Property

	Public Property EmailTemplateWhoModifiedUserLogin_FK() As String
		Get
			EmailTemplateWhoModifiedUserLogin_FK = m_EmailTemplateWhoModifiedUserLogin_FK
		End Get
        Set(ByVal Value As String)
            m_EmailTemplateWhoModifiedUserLogin_FK = Value
        End Set
	End Property

    Public Property EmailTemplateSubject() As String
        Get
            EmailTemplateSubject = m_EmailTemplateSubject
        End Get
        Set(ByVal Value As String)
            ' The subject and message are stored exactly as given; this class performs no
            ' placeholder substitution or encoding on them.
            m_EmailTemplateSubject = Value
        End Set
    End Property

    Public Property EmailTemplateMessage() As String
        Get
            EmailTemplateMessage = m_EmailTemplateMessage
        End Get
        Set(ByVal Value As String)
            m_EmailTemplateMessage = Value
        End Set
    End Property

End Class
