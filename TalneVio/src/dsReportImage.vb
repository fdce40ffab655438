''' <summary>
''' The data of the property snapshot reports: the property's data, its photos and the logo,
''' merged in from the report procedures with the tables they bring.
''' </summary>
Public Class dsReportImage
    Inherits System.Data.DataSet

    Public Sub New()
        MyBase.New()
        Me.DataSetName = "dsReportImage"
    End Sub
End Class
