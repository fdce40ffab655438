''' <summary>
''' One row of an Excel import map, pairing a spreadsheet column name with a target field name and
''' carrying the key of the map it belongs to. All four values are plain strings that start as
''' Nothing, and nothing here checks the map key against any clsExcelImportMap's ExcelImportMapUC.
''' </summary>
Public Class clsExcelImportMapEntry

#Region "Constructors"
#End Region

#Region "Destructors"
    Public Sub Dispose()
    End Sub
#End Region

    ' ************************
    ' ***  Module Variables
    Private m_ExcelImportMapEntryUC As String
    Private m_ExcelImportMapUC_FK As String
    Private m_ExcelImportMapExcelColumnName As String
    Private m_ExcelImportMapExcelSRFieldName As String


    ' *********************
    ' ***  Properties
    Public Property ExcelImportMapEntryUC() As String
        Get
            ExcelImportMapEntryUC = m_ExcelImportMapEntryUC
        End Get
        Set(ByVal Value As String)
            m_ExcelImportMapEntryUC = Value
        End Set
    End Property

    Public Property ExcelImportMapUC_FK() As String
        Get
            ExcelImportMapUC_FK = m_ExcelImportMapUC_FK
        End Get
        Set(ByVal Value As String)
            m_ExcelImportMapUC_FK = Value
        End Set
    End Property

    ''' <summary>
    ''' Column names are stored exactly as given, with no case folding or trimming, so matching them
    ''' against a sheet header depends on how the caller compares.
    ''' </summary>
    Public Property ExcelImportMapExcelColumnName() As String
        Get
            ExcelImportMapExcelColumnName = m_ExcelImportMapExcelColumnName
        End Get
        Set(ByVal Value As String)
            m_ExcelImportMapExcelColumnName = Value
        End Set
    End Property

    Public Property ExcelImportMapExcelSRFieldName() As String
        Get
            ExcelImportMapExcelSRFieldName = m_ExcelImportMapExcelSRFieldName
        End Get
        Set(ByVal Value As String)
            m_ExcelImportMapExcelSRFieldName = Value
        End Set
    End Property

End Class
