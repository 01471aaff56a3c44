' A dialog that places a stop-profit or stop-loss order against an open transaction, or cancels an
' existing one. ShowLimterForStop must run first. It stores the product, transaction number,
' direction and mode in the public fields, fills the form with a suggested price from SetPrice,
' and shows the window. OKButton_Click reads those fields and either sends a cancel message or
' fills SC.FXSO.LimitOrder. In the second case it validates the order with field checks, range
' checks and CheckLimitOrder, then sends it packed in a NewStopLimit message. After either send,
' OK and Cancel are hidden and only Button1 remains, which closes the dialog.
Partial Public Class PGLimterForStop
    Inherits System.Windows.Controls.ChildWindow
    ''1-20141225修3:增加限价转止损修改止损限价功能。
    Public WithEvents timeT As New System.Windows.Threading.DispatcherTimer
    ''' <summary>
    ''' When True, OK sends the order with limit order number 0; it starts True and no shown code
    ''' changes it.
    ''' </summary>
    Public isNewOrEdit As Boolean = True
    Public tt As Integer
    Public index As Integer
    Public ProductName As String
    ''' <summary>
    ''' Chooses the OK path: True cancels the order numbered LNumberStop, False builds a new order.
    ''' </summary>
    Public Cancel As Boolean
    Public TNumber As String
    Public LNumber As Long
    Public LNumberStop As Long
    Public BuySell As Boolean
    Public boo As Boolean
    ''' <summary>
    ''' StopLP is used only by comparing it with BuySell: when they are equal the price is a lower
    ''' limit and the label reads "below", otherwise an upper limit and "above".
    ''' </summary>
    Public StopLP As Boolean
    Public Lots As Decimal
    Public Sub New()
        ' 在此点之下插入创建对象所需的代码。
        Me.InitializeComponent()
    End Sub
    ''' <summary>
    ''' Only one send happens per click, and a validation failure exits before sending.
    ''' </summary>
    Private Sub OKButton_Click(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs) Handles OKButton.Click
        If Cancel = True Then
            '取消止损限价
            Dim mb As New FXClientUDLL.FXMessageG.CancelLimitR
            mb.Response = True
            mb.TransactionNumber = TNumber
            mb.LimitOrder = LNumberStop
            Dim Problems As Boolean = SC.myc.Send(mb)
            ' Hiding OK and Cancel stops the same request from being sent twice from this dialog.
            OKButton.Visibility = Windows.Visibility.Collapsed
            CancelButton.Visibility = Windows.Visibility.Collapsed
            Button1.Visibility = Windows.Visibility.Visible
        Else
            '新建止损/止盈
            Dim LO As FXClientUDLL.LimitOrder = SC.FXSO.LimitOrder
            LO.Product.InputString = ProductName
            LO.Lots.InputString = CDec(TxtLots_.Text)
            LO.Duration.EnumValue = FXClientUDLL.ISEnumDuration.Duration.T_GoodTillCancel
            LO.User_id.InputString = SC.myc.UserName
            LO.ReachStatus.EnumValue = FXClientUDLL.ISEnumReachStatus.ReachStatus.T_WaitingToBeReached
            LO.FinalTransactionNumber.InputString = Nothing
            ' TNumber must parse as a whole number or CLng throws; for example "00123" is sent as
            ' "123".
            LO.PliqTransactionNumber.InputString = CStr(CLng(TNumber))
            LO.LimitOrderType.EnumValue = FXClientUDLL.ISEnumAutoNewPliq.AutoNewPliqtSatus.T_AutoNewPliq_NotProcessed
            LO.StopLossLimit.InputString = Nothing
            LO.StopProfitLimit.InputString = Nothing
            LO.PlaceDate.InputString = Nothing
            LO.ReachedDate1.InputString = Nothing
            LO.ReachedDate2.InputString = Nothing
            ' Example: BuySell True and StopLP True puts TextBox1's price in LowerLimit, matching
            ' the "below" label and the minus offset in SetPrice.
            If BuySell = StopLP Then
                LO.LowerLimit.InputString = Me.TextBox1.Text
                LO.UpperLimit.InputString = Nothing
            Else
                LO.LowerLimit.InputString = Nothing
                LO.UpperLimit.InputString = Me.TextBox1.Text
            End If
            ' The order takes the opposite side of the transaction: True (as passed in buyorsell)
            ' gives BuyorSell "false".
            If BuySell = True Then
                LO.BuyorSell.InputString = "false"
            Else
                LO.BuyorSell.InputString = "true"
            End If
            If isNewOrEdit = True Then LO.LimitOrderNumber.InputString = 0
            ' On a field error the method exits with the buttons still visible, so the user can
            ' correct the input and press OK again.
            If LO.VerifyTableFields(True, Nothing).ListError() Then Exit Sub
            ' Each limit that was set must fall in the product's accepted range, or nothing is
            ' sent.
            If LO.LowerLimit.InputString IsNot Nothing Then
                If SC.CheckRange(ProductName, "", LO.LowerLimit.InputString, FXClientUDLL.SF.LW.LowerLimitPrice(FXClientUDLL.SF.LW.L)) = False Then Exit Sub
            End If
            If LO.UpperLimit.InputString IsNot Nothing Then
                If SC.CheckRange(ProductName, "", LO.UpperLimit.InputString, FXClientUDLL.SF.LW.UpperLimitPrice(FXClientUDLL.SF.LW.L)) = False Then Exit Sub
            End If
            If LO.StopProfitLimit.InputString IsNot Nothing Then
                If SC.CheckRange(ProductName, "", LO.StopProfitLimit.InputString, FXClientUDLL.SF.LW.StopProfit(FXClientUDLL.SF.LW.L)) = False Then Exit Sub
            End If
            If LO.StopLossLimit.InputString IsNot Nothing Then
                If SC.CheckRange(ProductName, "", LO.StopLossLimit.InputString, FXClientUDLL.SF.LW.StopProfit(FXClientUDLL.SF.LW.L)) = False Then Exit Sub
            End If
            ' Argument 1 is passed as NewStopEdit; on failure CheckLimitOrder has already shown
            ' the message.
            If CheckLimitOrder(1) = False Then Exit Sub
            Dim nsl As New FXClientUDLL.FXMessageG.NewStopLimit
            nsl.TransactionNumber = TNumber
            nsl.InputString = FXClientUDLL.SF.PackToInputStringToArray(SC.FXSO.LimitOrder)
            Dim Problems As Boolean = SC.myc.Send(nsl)
            OKButton.Visibility = Windows.Visibility.Collapsed
            CancelButton.Visibility = Windows.Visibility.Collapsed
            Button1.Visibility = Windows.Visibility.Visible
        End If
    End Sub

    Private Sub CancelButton_Click(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs) Handles CancelButton.Click
        Me.DialogResult = False
    End Sub
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs) Handles Button1.Click
        Me.DialogResult = False
    End Sub
    Public Sub PGLimter_Loaded() Handles Me.Loaded
        timeT.Interval = New TimeSpan(0, 0, 1)
    End Sub
    Sub timet_Tick() Handles timeT.Tick
    End Sub
    ''' <summary>
    ''' Opens the dialog and sets all state that OK relies on. bool True selects the stop-profit
    ''' titles and False the stop-loss ones, and buyorsell True gives the sell variants.
    ''' </summary>
    Public Sub ShowLimterForStop(ByVal product As String, ByVal bool As Boolean, ByVal lotSize As Decimal, ByVal buyorsell As Boolean, ByVal TN As String, ByVal Iscancel As Boolean, ByVal limterprice As Decimal, ByVal limternumber As Long, ByVal stoplossandprofitnum As Long, ByVal stopprofit As Boolean)
        If bool = True And buyorsell = True Then
            Me.Title = "止赚-卖出"
        ElseIf bool = True And buyorsell = False Then
            Me.Title = "止赚-买入"
        ElseIf bool = False And buyorsell = True Then
            Me.Title = "止蚀-卖出"
        Else
            Me.Title = "止蚀-买入"
        End If

        TxtProduct_.Text = Helper.GetCurrencyDisplay(product)
        ProductName = product
        TNumber = TN
        TxtNum_.Text = TN
        TxtLots_.Text = lotSize.ToString("0.0")
        ' index, StopLP and BuySell must be set before SetPrice, which reads them.
        index = SC.CF.GetProductIndex(product)
        StopLP = stopprofit
        BuySell = buyorsell
        SetPrice()
        TextBox1.Text = TxtPrice_.Text
        If buyorsell = stopprofit Then
            TextBlock7.Text = "低于"
        Else
            TextBlock7.Text = "高于"
        End If
        Cancel = Iscancel
        ' In cancel mode the box shows the existing limit price read-only, and SC.IsLimitEvent
        ' records which kind of request this dialog is making.
        If Iscancel = True Then
            TextBox1.IsEnabled = False
            TextBox1.Text = limterprice
            SC.IsLimitEvent = SC.IsLimiOrderNewOrCanel.CanelLimit
        Else
            TextBox1.IsEnabled = True
            TextBox1.Text = TxtPrice_.Text
            SC.IsLimitEvent = SC.IsLimiOrderNewOrCanel.CreateStopLossAndProfit
        End If
        boo = bool

        LNumber = limternumber
        LNumberStop = stoplossandprofitnum

        ' Restores the OK/Cancel state, since a previous send leaves only Button1 visible.
        Button1.Visibility = Windows.Visibility.Collapsed
        CancelButton.Visibility = Windows.Visibility.Visible
        OKButton.Visibility = Windows.Visibility.Visible
        Me.Show()
    End Sub

    ''' <summary>
    ''' Suggests a price offset from the current quote by the group's minimum accepted range.
    ''' Example: av = 5 with StopLP equal to BuySell gives the quote moved by −5 points, formatted
    ''' for the product; otherwise +5.
    ''' </summary>
    Sub SetPrice()
        Dim av As Integer = SC.CF.GetGroupLimitOrderMinAcceptRange("", index)
        Dim Price As Decimal = SC.CF.GetBuySellPrice(index, Not BuySell)
        If StopLP = BuySell Then
            TxtPrice_.Text = SC.CF.AddCurrencyPoint(ProductName, Price, -av).ToString(SC.CF.CurrencyFormat(ProductName))
        Else
            TxtPrice_.Text = SC.CF.AddCurrencyPoint(ProductName, Price, av).ToString(SC.CF.CurrencyFormat(ProductName))
        End If
    End Sub

    ''' <summary>
    ''' Calls CommonOperation.CheckLimitOrder with the limit-order, client and unsettled-transaction
    ''' tables; a nonzero code is turned into a message and gives False.
    ''' </summary>
    Public Shared Function CheckLimitOrder(ByVal NewStopEdit As Integer) As Boolean
        Dim lr As Silverlight.DataRow = Nothing
        Dim UpdatedLimitKey As Integer
        Dim FinalTransactionNumber As Integer
        Dim Lor As FXClientUDLL.FXMessageG.LimitOrderReturn
        Lor = CommonOperation.CheckLimitOrder(SC.myc.LimitOrderDTI, SC.myc.ClientDT, SC.myc.NonSettledTransactionDTI, False, NewStopEdit, lr, UpdatedLimitKey, FinalTransactionNumber, SC.FXSO.LimitOrder)
        If Lor <> 0 Then
            Helper.MessageBox.Show(CommonOperation.MakeLimitOrderString(Lor))
            Return False
        Else
            Return True
        End If
    End Function

End Class
