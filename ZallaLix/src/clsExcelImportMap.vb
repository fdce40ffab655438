''' <summary>
''' Describes a saved Excel import map: its key, owning table key, name, timestamp and user, plus
''' the list of column-to-field entries that belong to it. Each instance creates its own empty
''' clsExcelImportMapEntryCollection when it is constructed, so entries can be added at once without
''' first assigning a collection.
''' </summary>
Public Class clsExcelImportMap

#Region "Constructors"
#End Region

#Region "Destructors"
    'most class variables will take care of themselves, but if you
    'have arrays or collections you may need to redim or set to
    'nothing (think of this sub as the class terminate sub)
    Public Sub Dispose()
        ' After Dispose, MapEntryCollection returns Nothing, and any later Add or Count on it
        ' throws NullReferenceException; call Dispose only when the map is no longer used.
        m_MapEntryCollection = Nothing
    End Sub

#End Region

    ' ************************
    ' ***  Module Variables
    Private m_ExcelImportMapUC As String
    Private m_ExcelImportMapTableUC_FK As String
    Private m_ExcelImportMapName As String
    Private m_ExcelImportMapDateTime As String
    Private m_ExcelImportMapUserLogin_FK As String
    Private m_MapEntryCollection As New clsExcelImportMapEntryCollection


    ' *********************
    ' ***  Properties
    Public Property ExcelImportMapUC() As String
        Get
            ExcelImportMapUC = m_ExcelImportMapUC
        End Get
        Set(ByVal Value As String)
            m_ExcelImportMapUC = Value
        End Set
    End Property

    Public Property ExcelImportMapTableUC_FK() As String
        Get
            ExcelImportMapTableUC_FK = m_ExcelImportMapTableUC_FK
        End Get
        Set(ByVal Value As String)
            m_ExcelImportMapTableUC_FK = Value
        End Set
    End Property

    Public Property ExcelImportMapName() As String
        Get
            ExcelImportMapName = m_ExcelImportMapName
        End Get
        Set(ByVal Value As String)
            m_ExcelImportMapName = Value
        End Set
    End Property

    Public Property ExcelImportMapDateTime() As String
        Get
            ExcelImportMapDateTime = m_ExcelImportMapDateTime
        End Get
        Set(ByVal Value As String)
            m_ExcelImportMapDateTime = Value
        End Set
    End Property

    Public Property ExcelImportMapUserLogin_FK() As String
        Get
            ExcelImportMapUserLogin_FK = m_ExcelImportMapUserLogin_FK
        End Get
        Set(ByVal Value As String)
            m_ExcelImportMapUserLogin_FK = Value
        End Set
    End Property

    Public Property MapEntryCollection() As clsExcelImportMapEntryCollection
        Get
            MapEntryCollection = m_MapEntryCollection
        End Get
        Set(ByVal Value As clsExcelImportMapEntryCollection)
            ' The setter keeps the caller's collection by reference and replaces the one created
            ' at construction, so later changes made through either reference are seen by both.
            m_MapEntryCollection = Value
        End Set
    End Property

End Class
