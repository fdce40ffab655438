''' <summary>
''' Records the settings and outcome of one import run: the table it targeted, the batch name, the
''' duplicate and quick-add settings, how many records were imported and rejected, the source file,
''' the completion status, when it ran and by whom, and which Excel import map it used. Every value,
''' the counts included, is a String that starts as Nothing, and each property simply stores and
''' returns what it is given. The map key is a plain string, and nothing here checks it against any
''' clsExcelImportMap.
''' </summary>
Public Class clsImportBatch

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
    Private m_ImportBatchUC As String
    Private m_ImportBatchTableUC_FK As String
    Private m_ImportBatchName As String
    ''' <summary>
    ''' The duplicate and quick-add settings are free strings; this class defines no allowed values,
    ''' so the code that writes them and the code that reads them must agree on the codes.
    ''' </summary>
    Private m_ImportBatchDuplicateSetting As String
    Private m_ImportBatchQuickAddSetting As String
    ''' <summary>
    ''' Counts are text, so they must be parsed before they are added: "120" &amp; "5" joins to
    ''' "1205", while CInt("120") + CInt("5") gives 125.
    ''' </summary>
    Private m_ImportBatchNumRecordsImported As String
    Private m_ImportBatchNumRecordsRejected As String
    ''' <summary>
    ''' Only the file name string is kept; this class never opens or checks the file.
    ''' </summary>
    Private m_ImportBatchSourceFileName As String
    ''' <summary>
    ''' The status is not updated as the counts change; it keeps whatever the caller last set, and
    ''' it is Nothing until then.
    ''' </summary>
    Private m_ImportBatchCompletionStatus As String
    Private m_ImportBatchImportDateTime As String
    Private m_ImportBatchImportUserLogin_FK As String
    Private m_ImportBatchExcelImportMapUC_FK As String


    ' *********************
    ' ***  Properties
    Public Property ImportBatchUC() As String
        Get
            ImportBatchUC = m_ImportBatchUC
        End Get
        Set(ByVal Value As String)
            m_ImportBatchUC = Value
        End Set
    End Property

    Public Property ImportBatchTableUC_FK() As String
        Get
            ImportBatchTableUC_FK = m_ImportBatchTableUC_FK
        End Get
        Set(ByVal Value As String)
            m_ImportBatchTableUC_FK = Value
        End Set
    End Property

    Public Property ImportBatchName() As String
        Get
            ImportBatchName = m_ImportBatchName
        End Get
        Set(ByVal Value As String)
            m_ImportBatchName = Value
        End Set
    End Property

    Public Property ImportBatchDuplicateSetting() As String
        Get
            ImportBatchDuplicateSetting = m_ImportBatchDuplicateSetting
        End Get
        Set(ByVal Value As String)
            m_ImportBatchDuplicateSetting = Value
        End Set
    End Property

    Public Property ImportBatchQuickAddSetting() As String
        Get
            ImportBatchQuickAddSetting = m_ImportBatchQuickAddSetting
        End Get
        Set(ByVal Value As String)
            m_ImportBatchQuickAddSetting = Value
        End Set
    End Property

    Public Property ImportBatchNumRecordsImported() As String
        Get
            ImportBatchNumRecordsImported = m_ImportBatchNumRecordsImported
        End Get
        Set(ByVal Value As String)
            m_ImportBatchNumRecordsImported = Value
        End Set
    End Property

    Public Property ImportBatchNumRecordsRejected() As String
        Get
            ImportBatchNumRecordsRejected = m_ImportBatchNumRecordsRejected
        End Get
        Set(ByVal Value As String)
            m_ImportBatchNumRecordsRejected = Value
        End Set
    End Property
    
    Public Property ImportBatchSourceFileName() As String
        Get
            ImportBatchSourceFileName = m_ImportBatchSourceFileName
        End Get
        Set(ByVal Value As String)
            m_ImportBatchSourceFileName = Value
        End Set
    End Property

    Public Property ImportBatchCompletionStatus() As String
        Get
            ImportBatchCompletionStatus = m_ImportBatchCompletionStatus
        End Get
        Set(ByVal Value As String)
            m_ImportBatchCompletionStatus = Value
        End Set
    End Property

    ''' <summary>
    ''' The import time is a string; no conversion to or from Date happens here, so its format is
    ''' whatever the caller supplied.
    ''' </summary>
    Public Property ImportBatchImportDateTime() As String
        Get
            ImportBatchImportDateTime = m_ImportBatchImportDateTime
        End Get
        Set(ByVal Value As String)
            m_ImportBatchImportDateTime = Value
        End Set
    End Property

    Public Property ImportBatchImportUserLogin_FK() As String
        Get
            ImportBatchImportUserLogin_FK = m_ImportBatchImportUserLogin_FK
        End Get
        Set(ByVal Value As String)
            m_ImportBatchImportUserLogin_FK = Value
        End Set
    End Property

    Public Property ImportBatchExcelImportMapUC_FK() As String
        Get
            ImportBatchExcelImportMapUC_FK = m_ImportBatchExcelImportMapUC_FK
        End Get
        Set(ByVal Value As String)
            m_ImportBatchExcelImportMapUC_FK = Value
        End Set
    End Property

End Class
