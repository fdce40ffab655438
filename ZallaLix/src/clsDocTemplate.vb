' Describes one document template: where it lives, how it is classified, whether and how a new
' document may be created from it, and who entered or changed it. Each property is a direct
' pass-through to a private string field, so flag-like options, paths and dates are kept as raw
' text without validation. The class holds no child objects and has no MarkToSave flag, and its
' Dispose is empty.
Option Strict Off
Option Explicit On
Public Class clsDocTemplate

#Region "Fields"
    ''' <summary>
    ''' Unset fields are Nothing; the class gives no defaults, so a new template has every option
    ''' unset rather than off.
    ''' </summary>
    Private m_DocTemplateUC As String
    Private m_DocTemplateCategoryUC_FK As String
    Private m_DocTemplateTableUC_FK As String
    ''' <summary>
    ''' The path is stored as given; nothing here checks that it exists, resolves it, or tells a
    ''' file path from a web address.
    ''' </summary>
    Private m_DocTemplatePath As String
    Private m_DocTemplateDescription As String
    ''' <summary>
    ''' The three Is flags are separate strings, and the class does not stop more than one of them
    ''' from being set at the same time.
    ''' </summary>
    Private m_DocTemplateIsWebsite As String
    Private m_DocTemplateIsLinkToComputer As String
    Private m_DocTemplateIsMainCompanyDoc As String
    ''' <summary>
    ''' IsCreatable and the Create fields below are stored independently, so create settings remain
    ''' on an object even when IsCreatable is not set.
    ''' </summary>
    Private m_DocTemplateIsCreatable As String
    ''' <summary>
    ''' Directory and file name are held apart and never joined here; combining them, for example
    ''' "Templates" and "Lease.doc", is left to the caller, separator included.
    ''' </summary>
    Private m_DocTemplateCreateDirectory As String
    Private m_DocTemplateCreateFileName As String
    Private m_DocTemplateCreateDescription As String
    ''' <summary>
    ''' Allowing more than one copy and warning when one exists are separate strings with no rule
    ''' tying them together in this class.
    ''' </summary>
    Private m_DocTemplateCreateAllowMoreThanOneCopy As String
    Private m_DocTemplateCreateWarnIfAlreadyOneCopy As String
    ''' <summary>
    ''' UseCodes, NotesToUser and MergedLabelDocument are carried through unchanged, and no member
    ''' here acts on them.
    ''' </summary>
    Private m_DocTemplateCreateUseCodes As String
    Private m_DocTemplateCreateNotesToUser As String
    Private m_DocTemplateCreateMergedLabelDocument As String
    ''' <summary>
    ''' Deleted is a string marker; the object is not removed or hidden by setting it.
    ''' </summary>
    Private m_DocTemplateDeleted As String
    ''' <summary>
    ''' Audit stamps and login keys are never filled by this class; whoever saves the template sets
    ''' them.
    ''' </summary>
    Private m_DocTemplateDateTimeEntered As String
    Private m_DocTemplateWhoEnteredUserLogin_FK As String
    Private m_DocTemplateDateTimeModified As String
    Private m_DocTemplateWhoModifiedUserLogin_FK As String
    ''' <summary>
    ''' The system type key sits alongside the category and table keys, and none of the three is
    ''' checked against the others.
    ''' </summary>
    Private m_DocTemplateSystemType_FK As String
#End Region

#Region "Properties"

    Public Property DocTemplateUC() As String
        Get
            DocTemplateUC = m_DocTemplateUC
        End Get
        Set(ByVal Value As String)
            m_DocTemplateUC = Value
        End Set
    End Property

    ''' <summary>
    ''' Category and table keys are plain text, and the class keeps no lookup of what they refer to.
    ''' </summary>
    Public Property DocTemplateCategoryUC_FK() As String
        Get
            DocTemplateCategoryUC_FK = m_DocTemplateCategoryUC_FK
        End Get
        Set(ByVal Value As String)
            m_DocTemplateCategoryUC_FK = Value
        End Set
    End Property

    Public Property DocTemplateTableUC_FK() As String
        Get
            DocTemplateTableUC_FK = m_DocTemplateTableUC_FK
        End Get
        Set(ByVal Value As String)
            m_DocTemplateTableUC_FK = Value
        End Set
    End Property

    Public Property DocTemplatePath() As String
        Get
            DocTemplatePath = m_DocTemplatePath
        End Get
        Set(ByVal Value As String)
            m_DocTemplatePath = Value
        End Set
    End Property

    Public Property DocTemplateDescription() As String
        Get
            DocTemplateDescription = m_DocTemplateDescription
        End Get
        Set(ByVal Value As String)
            m_DocTemplateDescription = Value
        End Set
    End Property

    Public Property DocTemplateIsWebsite() As String
        Get
            DocTemplateIsWebsite = m_DocTemplateIsWebsite
        End Get
        Set(ByVal Value As String)
            m_DocTemplateIsWebsite = Value
        End Set
    End Property

    Public Property DocTemplateIsLinkToComputer() As String
        Get
            DocTemplateIsLinkToComputer = m_DocTemplateIsLinkToComputer
        End Get
        Set(ByVal Value As String)
            m_DocTemplateIsLinkToComputer = Value
        End Set
    End Property

    Public Property DocTemplateIsMainCompanyDoc() As String
        Get
            DocTemplateIsMainCompanyDoc = m_DocTemplateIsMainCompanyDoc
        End Get
        Set(ByVal Value As String)
            m_DocTemplateIsMainCompanyDoc = Value
        End Set
    End Property

    ''' <summary>
    ''' Returns the raw flag text, so callers decide which value means creatable.
    ''' </summary>
    Public Property DocTemplateIsCreatable() As String
        Get
            DocTemplateIsCreatable = m_DocTemplateIsCreatable
        End Get
        Set(ByVal Value As String)
            m_DocTemplateIsCreatable = Value
        End Set
    End Property

    Public Property DocTemplateCreateDirectory() As String
        Get
            DocTemplateCreateDirectory = m_DocTemplateCreateDirectory
        End Get
        Set(ByVal Value As String)
            m_DocTemplateCreateDirectory = Value
        End Set
    End Property

    Public Property DocTemplateCreateFileName() As String
        Get
            DocTemplateCreateFileName = m_DocTemplateCreateFileName
        End Get
        Set(ByVal Value As String)
            m_DocTemplateCreateFileName = Value
        End Set
    End Property

    Public Property DocTemplateCreateDescription() As String
        Get
            DocTemplateCreateDescription = m_DocTemplateCreateDescription
        End Get
        Set(ByVal Value As String)
            m_DocTemplateCreateDescription = Value
        End Set
    End Property

    Public Property DocTemplateCreateAllowMoreThanOneCopy() As String
        Get
            DocTemplateCreateAllowMoreThanOneCopy = m_DocTemplateCreateAllowMoreThanOneCopy
        End Get
        Set(ByVal Value As String)
            m_DocTemplateCreateAllowMoreThanOneCopy = Value
        End Set
    End Property

    Public Property DocTemplateCreateWarnIfAlreadyOneCopy() As String
        Get
            DocTemplateCreateWarnIfAlreadyOneCopy = m_DocTemplateCreateWarnIfAlreadyOneCopy
        End Get
        Set(ByVal Value As String)
            m_DocTemplateCreateWarnIfAlreadyOneCopy = Value
        End Set
    End Property

    Public Property DocTemplateCreateUseCodes() As String
        Get
            DocTemplateCreateUseCodes = m_DocTemplateCreateUseCodes
        End Get
        Set(ByVal Value As String)
            m_DocTemplateCreateUseCodes = Value
        End Set
    End Property

    Public Property DocTemplateCreateNotesToUser() As String
        Get
            DocTemplateCreateNotesToUser = m_DocTemplateCreateNotesToUser
        End Get
        Set(ByVal Value As String)
            m_DocTemplateCreateNotesToUser = Value
        End Set
    End Property

    Public Property DocTemplateCreateMergedLabelDocument() As String
        Get
            DocTemplateCreateMergedLabelDocument = m_DocTemplateCreateMergedLabelDocument
        End Get
        Set(ByVal Value As String)
            m_DocTemplateCreateMergedLabelDocument = Value
        End Set
    End Property

    ''' <summary>
    ''' Reading after setting returns the same string, so a caller testing this marker must use the
    ''' same text convention used when setting it.
    ''' </summary>
    Public Property DocTemplateDeleted() As String
        Get
            DocTemplateDeleted = m_DocTemplateDeleted
        End Get
        Set(ByVal Value As String)
            m_DocTemplateDeleted = Value
        End Set
    End Property

    Public Property DocTemplateDateTimeEntered() As String
        Get
            DocTemplateDateTimeEntered = m_DocTemplateDateTimeEntered
        End Get
        Set(ByVal Value As String)
            m_DocTemplateDateTimeEntered = Value
        End Set
    End Property

    Public Property DocTemplateWhoEnteredUserLogin_FK() As String
        Get
            DocTemplateWhoEnteredUserLogin_FK = m_DocTemplateWhoEnteredUserLogin_FK
        End Get
        Set(ByVal Value As String)
            m_DocTemplateWhoEnteredUserLogin_FK = Value
        End Set
    End Property

    Public Property DocTemplateDateTimeModified() As String
        Get
            DocTemplateDateTimeModified = m_DocTemplateDateTimeModified
        End Get
        Set(ByVal Value As String)
            m_DocTemplateDateTimeModified = Value
        End Set
    End Property

    Public Property DocTemplateWhoModifiedUserLogin_FK() As String
        Get
            DocTemplateWhoModifiedUserLogin_FK = m_DocTemplateWhoModifiedUserLogin_FK
        End Get
        Set(ByVal Value As String)
            m_DocTemplateWhoModifiedUserLogin_FK = Value
        End Set
    End Property

    ''' <summary>
    ''' Like the rest, this accepts Nothing or any text.
    ''' </summary>
    Public Property DocTemplateSystemType_FK() As String
        Get
            DocTemplateSystemType_FK = m_DocTemplateSystemType_FK
        End Get
        Set(ByVal Value As String)
            m_DocTemplateSystemType_FK = Value
        End Set
    End Property

    ' Implement a Dispose Method
    Public Sub Dispose()
    End Sub

#End Region

End Class
