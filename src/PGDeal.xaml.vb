' Runs a timed trade-confirmation dialog for a quoted price. SHowPGDeal fills in the price,
' product and lot choices, and sends a StartQuote. It then loads the countdown from the product's
' timeout and starts the timer before showing the window. Each one-second tick counts down, and at
' zero it sends QuoteTimeOut and closes the window. The confirm button builds a
' TransactionWantConfirm from the fields SHowPGDeal stored, while the cancel button sends
' QuoteCancel and closes with a false result; both stop the countdown.
Imports System.Windows
Imports System.Windows.Controls
Imports FXClientUDLL

Partial Public Class PGDeal
    Inherits ChildWindow
#Region "变量声明"
    Public WithEvents timeT As New Windows.Threading.DispatcherTimer
    Public WithEvents pg As PgLLg
    Public CbProductName As String       '按钮名称
    Public DNumber As Long   '单号
    Public mprice As Decimal  '初始价格
    Public boolFT As Boolean  'Bid true/Offer false
    Public IsNewOrder As ISEnumAutoNewPliq.AutoNewPliqtSatus  '是否是新的所单
    ''' <summary>
    ''' Remaining seconds of the quote, set by SHowPGDeal and decremented by Time_Tick.
    ''' </summary>
    Public tt As Integer
#End Region

    Sub New()
        ' 必须调用此调用。
        InitializeComponent()
    End Sub

    '重新交易
    Private Sub OKButton_Click(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs) Handles Button1.Click
        ' The countdown stops only after validation, so invalid lots leave it running and the
        ' quote still times out.
        '验证数据有效
        If SC.CheckValidLotsNewB(cbLots._TextBoxInput.Text, SC.CF.GetClientMaxLots(0, ""), "") = False Then Exit Sub
        timeT.Stop()
        '数据有效
        Dim i = SC.CF.GetProductIndex(Helper.GetCurrencyE(CUrreny.Text))
#Region "设置信息"
        Dim ftx As New FXClientUDLL.FXMessageG.TransactionWantConfirm
        ftx.Currency = Helper.GetCurrencyE(CUrreny.Text)    '商品名称
        ftx.PliqTransacionNumber = DNumber   '所单号码
        ftx.Price = TxtPrice.Text   '价格
        ftx.SourcePrice = mprice    '初始
        ftx.Amount = cbLots._TextBoxInput.Text.ToString    '数量
        ftx.Safe = SC.CF.GetSafe(i)   '备注
        ftx.BuyOrSell = boolFT  '是否是BID
        ftx.User_id = CType(SC.myc, FXClientUDLL.FXProcessLoginAndRC).UserName
        ' A limit order keeps its AutoNewLimit type whichever radio button is checked; only other
        ' orders take Buy or Sell from the radio buttons.
        If IsNewOrder = ISEnumAutoNewPliq.AutoNewPliqtSatus.AutoNewLimit Then
            ftx.TransactionType = ISEnumAutoNewPliq.AutoNewPliqtSatus.AutoNewLimit
        Else
            If RadioButton1.IsChecked = True Then    'Buy Sell Limt NEW 状态
                ftx.TransactionType = ISEnumAutoNewPliq.AutoNewPliqtSatus.Buy
            Else
                ftx.TransactionType = ISEnumAutoNewPliq.AutoNewPliqtSatus.Sell
            End If
        End If
        ftx.IgnoreMargin = False
        ' Send reports success as a Boolean; the cancel button appears only after a successful
        ' send, otherwise a localized disconnect message is shown.
        If SC.myc.Send(ftx) Then
            Button2.Visibility = Windows.Visibility.Visible
        Else
            MessageBox.Show(SF.LW.Disconnected(SF.LW.L))
        End If
#End Region

    End Sub

    '取消订单
    Private Sub CancelButton_Click(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs) Handles Button2.Click

#Region "设置信息"
        Dim tcancel As New FXClientUDLL.FXMessageG.QuoteCancel

        SC.myc.Send(tcancel)
#End Region
        timeT.Stop()

        ' Setting DialogResult closes the ChildWindow with a false result.
        Me.DialogResult = False

    End Sub


#Region "计时器"

    '初始化
    Public Sub PGDeal_onLoad() Handles Me.Loaded
        ' A one-second interval makes tt a count of seconds.
        timeT.Interval = New TimeSpan(0, 0, 1)
        Me.Title = "交易"
    End Sub

    '计时器
    Public Sub Time_Tick() Handles timeT.Tick
        ' The value is shown before it is decremented, so with tt = 30 the ticks show 30, 29 … 1,
        ' and the tick that shows 1 brings tt to 0 and sends the timeout.
        TxtTime.Text = tt.ToString
        tt -= 1
        If tt = 0 Then
            Dim q As New FXClientUDLL.FXMessageG.QuoteTimeOut
            SC.myc.Send(q)
            timeT.Stop()
            Me.Close()
        End If
    End Sub
#End Region


    Public Sub SHowPGDeal(ByVal product As String, ByVal ISEnum As FXClientUDLL.ISEnumAutoNewPliq.AutoNewPliqtSatus, ByVal myprice As Decimal, ByVal t As Decimal, ByVal ask As Decimal, ByVal CLotsLong As Decimal, ByVal bool As Boolean, Optional ByVal integ As Long = 0)


        ' True shows the ask price with a buy label; False shows the bid price t with a sell
        ' label.
        If bool = True Then
            TxtPrice.Text = ask.ToString(SC.CF.CurrencyFormat(product)) '初始化
            Button1.Content = "买入"
        Else
            TxtPrice.Text = t.ToString(SC.CF.CurrencyFormat(product)) '初始化
            Button1.Content = "卖出"
        End If
        CUrreny.Text = Helper.GetCurrencyDisplay(product)
        CbProductName = CUrreny.Text
        IsNewOrder = ISEnum

#Region "设置信息"
        ' Tells the server the quote has started, with both prices, the side and the source price,
        ' before the countdown begins.
        Dim st As New FXClientUDLL.FXMessageG.StartQuote
        st.AskPrice = ask
        st.BidPrice = t
        st.BuyOrSell = bool
        st.Currency = product
        st.SourcePrice = myprice
        SC.myc.Send(st)
#End Region

#Region "一次计时"
        Dim w As Integer = SC.CF.GetProductIndex(product)
        ' The countdown length comes from the product's index in the client settings.
        tt = SC.CF.GetTimeOut(w)
        TxtTime.Text = tt.ToString
#Region "设置数量种类"

        SC.BindingCom(CLotsLong, cbLots)
        TextBlock11.Visibility = Windows.Visibility.Collapsed
#End Region

#End Region


        '单号,初始值,布尔,可回复数据
        DNumber = integ
        TxtNumber.Text = integ   '赋值单号
        mprice = myprice  '赋值初始值
        boolFT = bool
        ' Preselects the first lot item equal to the default deal lots in the first row of
        ' ClientDT; with no match the selection is left as it was bound.
        For x As Integer = 0 To cbLots.Items.Count - 1
            If CDec(cbLots.Items(x)) = SC.myc.ClientDT.Rows(0)(SC.FXSO.clientUser.SettingDealLots.Alias) Then
                cbLots.SelectedIndex = x
                Exit For
            End If
        Next
        ' Buy checks RadioButton1 and the other cases RadioButton2, so a non-limit confirm sends
        ' the default deal type unless the trader picks the other side.
        Select Case ISEnum
            Case ISEnumAutoNewPliq.AutoNewPliqtSatus.Sell
                RadioButton2.IsChecked = True
            Case ISEnumAutoNewPliq.AutoNewPliqtSatus.Buy
                RadioButton1.IsChecked = True
            Case ISEnumAutoNewPliq.AutoNewPliqtSatus.AutoNewLimit
                RadioButton2.IsChecked = True
                ' Limit orders override that default and select the last lot item.
                cbLots.SelectedIndex = cbLots.Items.Count - 1
        End Select

        If bool = True Then
            ' The confirm handler sends TxtPrice.Text as Price, so the product's own format decides
            ' the value sent.
            TxtPrice.Text = ask.ToString(SC.CF.CurrencyFormat(product))
        Else
            TxtPrice.Text = t.ToString(SC.CF.CurrencyFormat(product))
        End If

        ' For limit orders RadioButton1 is disabled, which keeps the side on RadioButton2.
        If ISEnum = ISEnumAutoNewPliq.AutoNewPliqtSatus.AutoNewLimit Then
            RadioButton1.IsEnabled = False
        Else
            Button1.Visibility = Windows.Visibility.Visible
            TxtNumber.Visibility = Windows.Visibility.Visible
        End If

        ' Records in shared state that a new limit order dialog is active, then starts the
        ' countdown and shows the window.
        SC.IsLimitEvent = SC.IsLimiOrderNewOrCanel.NewLimitOrder
        timeT.Start()
        Me.Show()
    End Sub

End Class
