' Loads two statement tables into typed report rows. The constructor passes the first table
' through the inherited DataTableToObjectArray as settled rows and the second as non-settled rows,
' so each table's column names must match the properties of its nested class.
Imports Silverlight
Public Class PassAccountStatementData
    Inherits DataRowForBusinessObject
    Public Property PassAccountStatementSettled As List(Of Object)
    Public Property PassAccountStatementNonSettled As List(Of Object)
    Public Sub New(ByVal DT1 As DataTable, ByVal DT2 As DataTable)
        PassAccountStatementSettled = DataTableToObjectArray(DT1, GetType(PassAccountStatementSettledReport))
        PassAccountStatementNonSettled = DataTableToObjectArray(DT2, GetType(PassAccountStatementNonSettledReport))
    End Sub

    Public Class PassAccountStatementSettledReport
        ''' <summary>
        ''' Most columns map to Object properties and take any cell value. SystemDate and
        ''' Transaction_Product are typed, so their cells must already hold a DateTime and a String,
        ''' since SetValue does no conversion.
        ''' </summary>
        Public Property SystemDate As DateTime
        Public Property TransactionNumber As Object
        Public Property Transaction_Product As String
        Public Property Buy As Object
        Public Property Sell As Object
        Public Property Price As Object
        Public Property Commission As Object
        Public Property SettledPositionPandL As Object
    End Class
    Public Class PassAccountStatementNonSettledReport
        Public Property SystemDate As DateTime
        Public Property TransactionNumber As Object
        Public Property Transaction_Product As String
        Public Property Buy As Object
        Public Property Sell As Object
        Public Property Price As Object
        Public Property NowPrice As Object
        Public Property Interest As Object
        Public Property pandl As Object
    End Class

End Class
