' Shared helpers for the trading client: one reused message window, translation between English
' product codes and display names in three languages, reshaping of account DataTables into grid
' tables, and restoring hidden buttons. Each translation method finds a name's position in one
' array with FindIndex and reads the same position from a parallel array, so the arrays in each
' group must keep the same length and order. FindIndex returns 0 for an unknown name, so an
' unmatched product maps to the first entry instead of raising an error. ButtonEnable makes
' visible the buttons queued in PriLossButtons, which other code fills, and then empties both
' lists.
Imports System.Windows
Public Class Helper
    ''' <summary>
    ''' Every Show call reuses this single form instance, so a second message overwrites the first
    ''' one's text instead of opening another window.
    ''' </summary>
    Public Shared frmMessageBox As New FrmMessage
    Public Shared lwc As New FXClientUDLL.LWCClass
    Public Shared PriLossButtons As New List(Of Controls.Button)
    ''' <summary>
    ''' Cleared together with PriLossButtons in ButtonEnable.
    ''' </summary>
    Public Shared PriLossBoolen As New List(Of Boolean)
    Public Shared IsDemo As Boolean
    Public Class MessageBox
        Public Shared Sub Show(ByVal MessageContent As String)
            frmMessageBox.MessageConct = MessageContent
            ' The OK caption is looked up from the current language index on each call, so it
            ' follows a language change made after startup.
            frmMessageBox.OKButton.Content = FXClientUDLL.SF.LW.OK(FXClientUDLL.SF.LW.L)
            frmMessageBox.Show()
        End Sub
        Public Shared Sub Show(ByVal MessageContent As String, ByVal Title As String)
            frmMessageBox.MessageConct = MessageContent
            ' Only this overload sets a title; the one-argument overload leaves whatever title the
            ' shared form last showed.
            frmMessageBox.Title = Title
            frmMessageBox.OKButton.Content = FXClientUDLL.SF.LW.OK(FXClientUDLL.SF.LW.L)
            frmMessageBox.Show()
        End Sub
    End Class
    ''' <summary>
    ''' The three arrays are parallel, and position i in each names the same product, for example
    ''' index 1 is USDJPY, 美元/日圆 and 美元/日圓; every conversion below depends on this alignment.
    ''' </summary>
    Public Shared ArrayProductE As String() = {"EURUSD", "USDJPY", "GBPUSD", "USDCHF", "AUDUSD", "AUDJPY", "EURCHF", "EURJPY", "GBPJPY", "USDCAD", "EURGBP", "NZDUSD", "LLGUSD", "LLSUSD", "LKGRMB"}
    Public Shared ArrayProductS As String() = {"欧罗/美元", "美元/日圆", "英镑/美元", "美元/瑞郎", "澳元/美元", "澳元/日圆", "欧罗/瑞郎", "欧罗/日圆", "英镑/日圆", "美元/加元", "欧罗/英镑", "纽元/美元", "伦敦金/美元", "伦敦银/美元", "千克金/人民币"}
    Public Shared ArrayProductT As String() = {"歐羅/美元", "美元/日圓", "英鎊/美元", "美元/瑞郎", "澳元/美元", "澳元/日圓", "歐羅/瑞郎", "歐羅/日圓", "英鎊/日圓", "美元/加元", "歐羅/英鎊", "紐元/美元", "倫敦金/美元", "倫敦銀/美元", "千克金/人民幣"}
    Public Shared Function ProductArray() As String()
        ' The table is chosen from SC.lw, while ProductSixArray uses FXClientUDLL.SF.LW.L instead;
        ' any value not matched here falls back to English.
        If SC.lw = SC.Language.SimpleChinese Then
            Return ArrayProductS
        ElseIf SC.lw = SC.Language.TranditionalChinese Then
            Return ArrayProductT
        ElseIf SC.lw = SC.Language.English Then
            Return ArrayProductE
        Else
            Return ArrayProductE
        End If
    End Function
    ''' <summary>
    ''' Converts a display name in the current language to its English code: in Simplified mode
    ''' "美元/日圆" is found at index 1 and gives "USDJPY", and an unknown name gives "EURUSD" through
    ''' the 0 fallback.
    ''' </summary>
    Public Shared Function GetCurrencyE(ByVal Product As String) As String
        Return ArrayProductE(FindIndex(ProductArray, Product))
    End Function
    ''' <summary>
    ''' Reverse direction: finds the English code's position and returns the current language's name
    ''' at that position.
    ''' </summary>
    Public Shared Function GetCurrencyDisplay(ByVal Product As String) As String
        Return ProductArray(FindIndex(ArrayProductE, Product))
    End Function
    ''' <summary>
    ''' Linear search that returns the first exact match.
    ''' </summary>
    Public Shared Function FindIndex(ByVal Array As String(), ByVal Str As String) As Integer
        For I As Integer = 0 To Array.Length - 1
            If Array(I) = Str Then
                Return I
            End If
        Next
        ' Not found returns 0, which callers cannot tell apart from a real match at the first
        ' position.
        Return 0
    End Function
    ''' <summary>
    ''' A second parallel group for gold against other currencies, translated by the Six methods
    ''' below; LKGRMB appears in both groups.
    ''' </summary>
    Public Shared ArraySixProductE As String() = {"LLGEUR", "LLGJPY", "LLGGBP", "LLGCHF", "LLGAUD", "LKGRMB"}
    Public Shared ArraySixProductS As String() = {"黄金/欧元", "黄金/日圆", "黄金/英镑", "黄金/瑞士", "黄金/澳洲", "千克金/人民币"}
    Public Shared ArraySixProductT As String() = {"黃金/歐元", "黃金/日圓", "黃金/英鎊", "黃金/瑞士", "黃金/澳洲", "千克金/人民幣"}
    Public Shared Function ProductSixArray() As String()
        ' 0 selects English, 1 Traditional, 2 Simplified, and any other value English.
        Select Case FXClientUDLL.SF.LW.L
            Case 0
                Return ArraySixProductE
            Case 1
                Return ArraySixProductT
            Case 2
                Return ArraySixProductS
            Case Else
                Return ArraySixProductE
        End Select
    End Function
    Public Shared Function GetSixCurrencyE(ByVal Product As String) As String
        Return ArraySixProductE(FindIndex(ProductSixArray, Product))
    End Function
    Public Shared Function GetSixCurrencyDisplay(ByVal Product As String) As String
        Return ProductSixArray(FindIndex(ArraySixProductE, Product))
    End Function
    Public Shared Function GetProductByNameWithLanguage(ByVal Product As String) As String
        ' Gives the same result as GetCurrencyE.
        Return ArrayProductE(FindIndex(ProductArray, Product))
    End Function
    ''' <summary>
    ''' Builds a per-product summary of positions. The first pass collects distinct
    ''' Transaction_Product values in first-seen order; the second pass, for each product, scans
    ''' every row again and sums lots and prices separately for buy and sell rows, so the work grows
    ''' with products times rows.
    ''' </summary>
    Public Shared Function SetDataGridInAccount(ByVal tempDT As Silverlight.DataTable) As Silverlight.DataTable
        Dim NewCurrenyNameList As List(Of String) = New List(Of String)
        Dim NewDT As New Silverlight.DataTable
        For i As Integer = 0 To tempDT.Rows.Count - 1
            If (Not NewCurrenyNameList.Contains(tempDT.Rows(i)("Transaction_Product"))) Then
                NewCurrenyNameList.Add(tempDT.Rows(i)("Transaction_Product"))
            End If
        Next
        NewDT.Columns.Add(New Silverlight.DataColumn("Transaction_Product", GetType(String)))
        NewDT.Columns.Add(New Silverlight.DataColumn("BuyIn", GetType(String)))
        NewDT.Columns.Add(New Silverlight.DataColumn("BuyPrice", GetType(String)))
        NewDT.Columns.Add(New Silverlight.DataColumn("SellOut", GetType(String)))
        NewDT.Columns.Add(New Silverlight.DataColumn("SellPrice", GetType(String)))
        For k As Integer = 0 To NewCurrenyNameList.Count - 1
            Dim BuyPrice As Double = 0
            Dim SellPrice As Double = 0
            Dim SellOutNum As Integer = 0
            Dim BuyInNum As Integer = 0
            Dim BuyInLots As Double = 0
            Dim SellOutLots As Double = 0
            Dim NewRow As Silverlight.DataRow = NewDT.NewRow
            NewRow.Item(0) = NewCurrenyNameList(k)
            For W As Integer = 0 To tempDT.Rows.Count - 1
                If NewCurrenyNameList(k).Equals(tempDT.Rows(W)("Transaction_Product")) Then
                    ' A True value in Transaction_BuyorSell counts the row as a buy; anything
                    ' converting to False counts it as a sell.
                    If tempDT.Rows(W)("Transaction_BuyorSell") Then
                        BuyInLots += tempDT.Rows(W)("NonSettledLots")
                        BuyPrice += tempDT.Rows(W)("Price")
                        BuyInNum += 1
                    Else
                        SellOutLots += tempDT.Rows(W)("NonSettledLots")
                        SellPrice += tempDT.Rows(W)("Price")
                        SellOutNum += 1
                    End If
                End If
            Next
            NewRow.Item(1) = BuyInLots
            ' A side with no rows shows "0" rather than dividing by zero.
            If BuyInNum = 0 Then
                NewRow.Item(2) = "0"
            Else
                ' A plain mean of row prices, not weighted by lots, rounded to a whole number by
                ' the "0" format: buy prices 120.4 and 121.0 average 120.7 and display "121".
                NewRow.Item(2) = (BuyPrice / BuyInNum).ToString("0")
            End If
            NewRow.Item(3) = SellOutLots
            If SellOutNum = 0 Then
                NewRow.Item(4) = "0"
            Else
                NewRow.Item(4) = (SellPrice / SellOutNum).ToString("0")
            End If
            NewDT.Rows.Add(NewRow)
        Next
        Return NewDT
    End Function
    ''' <summary>
    ''' Copies settled-history rows into a fixed eight-column layout; Item indexes are positional,
    ''' so they must follow the order of the Columns.Add calls, and Buy receives SettledLots while
    ''' Sell receives SellLots.
    ''' </summary>
    Public Shared Function NewPassAccountStatementDt1(ByVal dt1 As Silverlight.DataTable) As Silverlight.DataTable
        Dim dt As New Silverlight.DataTable
        dt.Columns.Add(New Silverlight.DataColumn("SystemDate", GetType(DateTime)))
        dt.Columns.Add(New Silverlight.DataColumn("TransactionNumber", GetType(String)))
        dt.Columns.Add(New Silverlight.DataColumn("Transaction_Product", GetType(String)))
        dt.Columns.Add(New Silverlight.DataColumn("Buy", GetType(String)))
        dt.Columns.Add(New Silverlight.DataColumn("Sell", GetType(String)))
        dt.Columns.Add(New Silverlight.DataColumn("Price", GetType(String)))
        dt.Columns.Add(New Silverlight.DataColumn("SettledPositionPandL", GetType(String)))
        dt.Columns.Add(New Silverlight.DataColumn("Commission", GetType(String)))
        For i As Integer = 0 To dt1.Rows.Count - 1
            Dim dr As Silverlight.DataRow = dt.NewRow
            dr.Item(0) = dt1.Rows(i)("SystemDate")
            dr.Item(1) = dt1.Rows(i)("TransactionNumber")
            dr.Item(2) = dt1.Rows(i)("Transaction_Product")
            dr.Item(3) = dt1.Rows(i)("SettledLots")
            dr.Item(4) = dt1.Rows(i)("SellLots")
            dr.Item(5) = dt1.Rows(i)("Price")
            dr.Item(6) = dt1.Rows(i)("SettledPositionPandL")
            dr.Item(7) = dt1.Rows(i)("Commission")
            dt.Rows.Add(dr)
        Next
        Return dt
    End Function
    ''' <summary>
    ''' Same reshaping for open positions, whose source column names differ from the settled
    ''' table's; Item indexes again follow the Add order.
    ''' </summary>
    Public Shared Function NewPassAccountStatementDt2(ByVal dt2 As Silverlight.DataTable) As Silverlight.DataTable
        Dim dt As New Silverlight.DataTable
        dt.Columns.Add(New Silverlight.DataColumn("SystemDate", GetType(DateTime)))
        dt.Columns.Add(New Silverlight.DataColumn("TransactionNumber", GetType(String)))
        dt.Columns.Add(New Silverlight.DataColumn("Transaction_Product", GetType(String)))
        dt.Columns.Add(New Silverlight.DataColumn("Buy", GetType(String)))
        dt.Columns.Add(New Silverlight.DataColumn("Sell", GetType(String)))
        dt.Columns.Add(New Silverlight.DataColumn("Price", GetType(String)))
        dt.Columns.Add(New Silverlight.DataColumn("NowPrice", GetType(String)))
        dt.Columns.Add(New Silverlight.DataColumn("Interest", GetType(String)))
        dt.Columns.Add(New Silverlight.DataColumn("pandl", GetType(String)))
        For i As Integer = 0 To dt2.Rows.Count - 1
            Dim dr As Silverlight.DataRow = dt.NewRow
            dr.Item(0) = dt2.Rows(i)("Transaction_SystemDate")
            dr.Item(1) = dt2.Rows(i)("TransactionNonSettledHistoryTransactionNumber")
            dr.Item(2) = dt2.Rows(i)("Transaction_Product")
            dr.Item(3) = dt2.Rows(i)("TransactionNonSettledHistoryNonSettledLots")
            dr.Item(4) = dt2.Rows(i)("SellLots")
            dr.Item(5) = dt2.Rows(i)("Transaction_Price")
            dr.Item(6) = dt2.Rows(i)("TransactionNonSettledHistoryPrice")
            dr.Item(7) = dt2.Rows(i)("Interest")
            dr.Item(8) = dt2.Rows(i)("FloatPandL")
            dt.Rows.Add(dr)
        Next
        Return dt
    End Function

    ''' <summary>
    ''' Makes every queued button visible again, then empties both lists so the next batch starts
    ''' empty.
    ''' </summary>
    Public Shared Sub ButtonEnable()
        Dim BT As Controls.Button
        For Each BT In PriLossButtons
            BT.Visibility = Visibility.Visible
        Next
        PriLossButtons.Clear()
        PriLossBoolen.Clear()
    End Sub
End Class
