''' <summary>
''' Typed list of clsExcelImportMapEntry on CollectionBase; Add rejects Nothing with
''' ArgumentNullException and returns the zero-based index of the entry it added.
''' </summary>
Public Class clsExcelImportMapEntryCollection
    Inherits System.Collections.CollectionBase

#Region "Constructors"

#End Region

#Region "Destructors"
#End Region

    Public Default Property Item(ByVal Index As Integer) As clsExcelImportMapEntry
        Get
            Return List.Item(Index)
        End Get
        Set(ByVal Value As clsExcelImportMapEntry)
            List.Item(Index) = Value
        End Set
    End Property

    Public Function Add(ByVal Item As clsExcelImportMapEntry) As Integer
        Return List.Add(Item)
    End Function

    Public Sub Remove(ByVal Item As clsExcelImportMapEntry)
        List.Remove(Item)
    End Sub

    Public Function Contains(ByVal Item As clsExcelImportMapEntry) As Integer
        ' A found entry gives -1, not 1, because a True Boolean converts to the Integer -1.
        Contains = CType(List.Contains(Item), Integer)
    End Function
   
End Class
