''' <summary>
''' Converts two Silverlight.DataTable inputs, each through the inherited DataTableToObjectArray,
''' into separate lists. The first table is paired with ReportNew and fills
''' PassAccountStatementSettled. The second is paired with ReportNew2 and fills
''' PassAccountStatementNonSettled.
''' </summary>
Public Class TextModeOne
    Inherits DataRowMode
    Public Sub New(dr As Silverlight.DataTable, dr2 As Silverlight.DataTable)
        PassAccountStatementSettled = DataTableToObjectArray(dr, GetType(ReportNew))
        ' The constructor's argument order fixes which row type each table gets, so passing the
        ' tables swapped would pair each with the other's type.
        PassAccountStatementNonSettled = DataTableToObjectArray(dr2, GetType(ReportNew2))
    End Sub

    Public Class ReportNew
        Public Property SystemDate() As DateTime
        Public Property TransactionNumber() As Object
        Public Property Transaction_Product() As String
        Public Property Buy() As Object
        Public Property Sell() As Object
        Public Property Price() As Object
        Public Property Commission() As Object
        Public Property SettledPositionPandL() As Object
    End Class
    Public Class ReportNew2
        Public Property SystemDate() As DateTime
        Public Property TransactionNumber() As Object
        Public Property Transaction_Product() As String
        Public Property Buy() As Object
        Public Property Sell() As Object
        Public Property Price() As Object
        ''' <summary>
        ''' ReportNew2 shares ReportNew's first six properties and then differs, using NowPrice,
        ''' Interest and pandl in place of Commission and SettledPositionPandL.
        ''' </summary>
        Public Property NowPrice() As Object
        Public Property Interest() As Object
        Public Property pandl() As Object
    End Class
    Public Property PassAccountStatementSettled() As List(Of Object)
    Public Property PassAccountStatementNonSettled() As List(Of Object)
End Class
