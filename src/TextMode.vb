' Three classes each build a one-row sample Silverlight.DataTable with fixed values in their
' constructor. The first is a settled-trade layout with commission, the second an open-position
' layout with current price, interest and profit, and the third a single Name column. Dates come
' from SC.CF.SystemDate, so SC.CF must be set before the first two are constructed.
Imports System.Xml.XPath
Public Class TextMode
    Public dr As New Silverlight.DataTable
    Public Sub New()
        dr.Columns.Add("SystemDate", GetType(DateTime))
        dr.Columns.Add("TransactionNumber", GetType(String))
        dr.Columns.Add("Transaction_Product", GetType(String))
        dr.Columns.Add("Buy", GetType(String))
        dr.Columns.Add("Sell", GetType(String))
        dr.Columns.Add("Price", GetType(String))
        dr.Columns.Add("SettledPositionPandL", GetType(String))
        dr.Columns.Add("Commission", GetType(String))

        Dim row As Silverlight.DataRow
        row = dr.NewRow
        row("SystemDate") = SC.CF.SystemDate.AddDays(-1)
        row("TransactionNumber") = "12334"
        row("Transaction_Product") = "chpi"
        ' Buy and Sell hold the text "True"/"False" because their columns are String typed.
        row("Buy") = "True"
        row("Sell") = "False"
        row("Price") = "45656.33"
        row("SettledPositionPandL") = "23.77"
        row("Commission") = "444.4"

        dr.Rows.Add(row)

    End Sub
End Class

Public Class TextMode2
    Public dr As New Silverlight.DataTable
    Public Sub New()
        dr.Columns.Add("SystemDate", GetType(DateTime))
        dr.Columns.Add("TransactionNumber", GetType(String))
        dr.Columns.Add("Transaction_Product", GetType(String))
        dr.Columns.Add("Buy", GetType(String))
        dr.Columns.Add("Sell", GetType(String))
        dr.Columns.Add("Price", GetType(String))
        dr.Columns.Add("NowPrice", GetType(String))
        dr.Columns.Add("Interest", GetType(String))
        dr.Columns.Add("pandl", GetType(String))

        Dim row As Silverlight.DataRow
        row = dr.NewRow
        ' Cells are filled by position, so these indexes must follow the Columns.Add order above.
        row(0) = SC.CF.SystemDate.AddDays(-2)
        row(1) = "1223"
        row(2) = "bbb"
        row(3) = "true"
        row(4) = "false"
        row(5) = "12.22"
        row(6) = "13.11"
        row(7) = "11.22"
        row(8) = "12.33"

        dr.Rows.Add(row)
    End Sub
End Class


Public Class TextMode3
    Public dt As Silverlight.DataTable
    ''' <summary>
    ''' Keeps the single row in a private field after it has been added to dt.
    ''' </summary>
    Private dr As Silverlight.DataRow
    Public Sub New()
        dt = New Silverlight.DataTable

        dt.Columns.Add("Name", GetType(String))


        dr = dt.NewRow
        dr.Item("Name") = "testname"

        dt.Rows.Add(dr)

    End Sub
End Class
