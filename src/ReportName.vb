''' <summary>
''' Turns a Silverlight.DataTable into the TEST list by passing ReportText as the row type to the
''' inherited DataTableToObjectArray.
''' </summary>
Public Class ReportName
    Inherits DataRowMode
    Public Sub New(DT As Silverlight.DataTable)
        TEST = DataTableToObjectArray(DT, GetType(ReportText))
    End Sub

    Public Class ReportText
        Public Property Name() As Object
    End Class
    Public Property TEST() As List(Of Object)
End Class
