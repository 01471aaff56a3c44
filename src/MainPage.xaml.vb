' Hosts the trading client's main screen. A login dialog collects credentials, LoginClick opens an
' FXCustomerClient socket connection, and LoginSuccess builds the shared currency calculator in
' SC.CF before AddUserControl and BindData fill the quote panels, position grids and chart. After
' login, the page reacts to the client's row insert, update and delete events: it recomputes
' profit, interest and account totals for open transactions and rebinds whichever grid shows the
' changed table. Toolbar events from TButton open dialogs for limit orders, password change,
' logout, messages and reports, while buttons in pgclient's grids open the deal, stop-loss/profit
' and delete-limit windows for a chosen row. The page stays collapsed from Loaded until a
' successful login, and the PGllg and PGArryQuto arrays stay empty until AddUserControl fills
' them.
Imports FXClientUDLL
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Media
Imports System.Windows.Resources
Imports System
Imports Silverlight
Imports System.Windows.Browser
Imports Stimulsoft.Report
Imports Stimulsoft.Base

Partial Public Class MainPage
    Inherits UserControl

    ''' <summary>
    ''' Host content size read by the latest OnRaise call; only OnRaise uses these two.
    ''' </summary>
    Dim DoubleWidth As Double
    Dim DoubleHight As Double
    ''' <summary>
    ''' Host size at the previous OnRaise call or at construction, used as the denominator of the
    ''' scale factors; a zero value gives an infinite or NaN factor, since Double division does not
    ''' throw.
    ''' </summary>
    Dim widthT As Double
    Dim hightT As Double
    ''' <summary>
    ''' Ratios of new to previous host size, kept from the last OnRaise call.
    ''' </summary>
    Dim ScaleX As Double
    Dim ScaleY As Double



    Sub New()

        ' 该调用是设计器所必需的。
        InitializeComponent()
        ' The Settings button shows its own PGsetting, so that instance is the one whose Closed reprices.
        pgsett = TButton.pgsetting

        ' 在 InitializeComponent() 调用之后添加任何初始化。
        widthT = Application.Current.Host.Content.ActualWidth
        ' This size is the reference the first OnRaise call scales against; each call then keeps
        ' the size it scaled to.
        hightT = Application.Current.Host.Content.ActualHeight

    End Sub


    ''' <summary>
    ''' Rescales the six listed controls by the change in host size since the last call. The factor
    ''' multiplies each control's current Width and Height, so a control whose size is unset (NaN)
    ''' stays NaN. Controls not listed here are not resized by this method.
    ''' </summary>
    Sub OnRaise()
        '设置画面统一缩放

        DoubleWidth = Application.Current.Host.Content.ActualWidth
        DoubleHight = Application.Current.Host.Content.ActualHeight

        ' Factor is current size over the size of the last call, so the controls follow the host
        ' and a second call at the same host size leaves them. Example: width 1000 then 1200 gives
        ' ScaleX 1.2, so a 500-wide control becomes 600.
        ScaleX = DoubleWidth / widthT
        ScaleY = DoubleHight / hightT
        widthT = DoubleWidth
        hightT = DoubleHight

        'pgclent's
        pgclient.Width = pgclient.Width * ScaleX
        pgclient.Height = pgclient.Height * ScaleY

        'pgllg1
        pgllg1.Width = pgllg1.Width * ScaleX
        pgllg1.Height = pgllg1.Height * ScaleY

        'pgllg2
        pgllg2.Height = pgllg2.Height * ScaleY
        pgllg2.Width = pgllg2.Width * ScaleX

        'pgarry
        pgarry.Width = pgarry.Width * ScaleX
        pgarry.Height = pgarry.Height * ScaleY


        'TButton
        TButton.Width = TButton.Width * ScaleX
        TButton.Height = TButton.Height * ScaleY

        'Topmen
        Topmen.Width = Topmen.Width * ScaleX
        Topmen.Height = Topmen.Height * ScaleY

    End Sub


    ''' <summary>
    ''' Declared WithEvents, so every Handles myc.* method follows whichever instance is assigned;
    ''' LoginClick replaces it on each accepted login, and the handlers move to the new connection.
    ''' </summary>
    Public WithEvents myc As FXCustomerClient
    Public WithEvents login As New LoginIn

    ''' <summary>
    ''' Raised by the login dialog. Empty text is checked before trimming, so a name made only of
    ''' spaces passes the check and is sent as an empty string.
    ''' </summary>
    Sub LoginClick(ByVal name As TextBox, ByVal pass As PasswordBox) Handles login.pglogin

        If name.Text = "" Then
            Exit Sub
        End If
        If pass.Password = "" Then
            Exit Sub
        End If
        ' DnsSafeHost of the address the application was loaded from; an empty host falls back to
        ' localhost. Port 4502 is the first port of the range Silverlight sockets may use.
        Dim st = Application.Current.Host.Source.DnsSafeHost
        If st = "" Then
            ' In this local branch only the user id is stored; SC.FXSO, SC.PGmain and the progress
            ' bar are set only in the other branch.
            myc = New FXCustomerClient(New String() {"localhost"}, 4502, 0, True, name.Text.Trim, pass.Password.Trim, Me, SF.FXSO, True)
            SC.ClientUserId = name.Text.Trim
        Else
            myc = New FXCustomerClient(New String() {Application.Current.Host.Source.DnsSafeHost}, 4502, 0, True, name.Text.Trim, pass.Password.Trim, Me, SF.FXSO, True)
            SC.ClientUserId = name.Text.Trim
            SC.FXSO = New FXS(True)
            SC.PGmain = Me
            ' The progress animation runs until LoginSuccess stops it on a failed result.
            login.layout.ProssBar.Storyboard1.Begin()
            login.layout.ProssBar.Visibility = Windows.Visibility.Visible

        End If
    End Sub

    ''' <summary>
    ''' 手动关闭连接
    ''' </summary>
    ''' <param name="s"></param>
    ''' <remarks></remarks>
    Sub myc_ConnectionCutManuallyIF(ByVal s As SocketManagedU.ConnectionManaged) Handles myc.ConnectionCutManuallyIF
        ' Shows the disconnected status in red; the sudden-cut handler below does the same and
        ' does not display its exception.
        Topmen.StateValue.Text = SF.LW.Disconnected(SF.LW.L)
        Topmen.StateValue.Foreground = New SolidColorBrush(Colors.Red)
    End Sub

    ''' <summary>
    ''' 突然掉线
    ''' </summary>
    ''' <param name="s"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Sub myc_ConnectionCutSuddenlyIF(ByVal s As SocketManagedU.ConnectionManaged, ByVal e As System.Exception) Handles myc.ConnectionCutSuddenlyIF
        Topmen.StateValue.Text = SF.LW.Disconnected(SF.LW.L)
        Topmen.StateValue.Foreground = New SolidColorBrush(Colors.Red)
    End Sub

    ''' <summary>
    ''' Only the table named MessageDT is handled; other names are ignored. The table is stored on
    ''' myc first because ReflshMessage reads myc.MessageDTI.
    ''' </summary>
    Sub myc_DataTableArrival(ByVal InterfaceDT As Silverlight.DataTable, ByVal name As String) Handles myc.DataTableArrival
        If name = "MessageDT" Then
            myc.MessageDTI = InterfaceDT
            ReflshMessage()
        End If
    End Sub

    ''' <summary>
    ''' Order matters here. SC.CF and SC.myc must be set before AddUserControl and BindData, since
    ''' the profit, price and chart code reads them. AddUserControl must fill PGllg and PGArryQuto
    ''' before BindData loops over them. The page, collapsed since Loaded, is shown last.
    ''' </summary>
    Sub LoginSuccess(ByVal m As FXClientUDLL.FXMessageG.LoginVerifyResult) Handles myc.LoginVerifyResult
        If m.OK = True Then
            '设置login的显示
            login.Close()
            '创建货币Function
            Dim s2 = myc.PriceDTI
            Dim s3 = myc.SystemSettingDT
            Dim s4 As Silverlight.DataTable() = (myc.GroupSettingDT)
            Dim s5 As String() = (myc.GroupSettingName)
            Dim s8 = myc.ProductSettingDTI
            ' The calculator takes an array of interest-group tables, so the single table is
            ' wrapped; the name list passed after it is empty.
            Dim s6 As Silverlight.DataTable() = {myc.InterestGroupDTI}
            Dim s9 As String() = New String() {}
            SC.CF = New CurrencyFunction(s2, s3, s4, s5, s8, s6, s9, myc.ClientDT, myc.SpecialCaseGroupSettingDT, myc.SpecialCaseGroupSettingName) 'creat new function
            SC.myc = myc
            '把画面显示
            AddUserControl()
            ' Runs after AddUserControl, so this text, built with language index SF.LW.L, replaces
            ' the one AddUserControl set from SC.lw.
            Topmen.StateValue.Text = SF.LW.Good(SF.LW.L)
            Topmen.StateValue.Foreground = New SolidColorBrush(Colors.Green)
            BindData()
            Me.Visibility = Windows.Visibility.Visible
        Else
            ' A failed login hides and stops the progress animation started in LoginClick and
            ' leaves the dialog open.
            login.layout.ProssBar.Visibility = Windows.Visibility.Collapsed
            login.layout.ProssBar.Storyboard1.Stop()
            MessageBox.Show("登录不成功")
        End If

    End Sub

    ''' <summary>
    ''' When the server reports the same user logged in elsewhere, this connection is closed and an
    ''' error is shown; the page itself stays visible.
    ''' </summary>
    Sub DistinctLogin() Handles myc.DuplicateKick
        myc.CloseConnection()
        MessageBox.Show(LanguageWord.LoginError(SC.lw))
    End Sub

    Public WithEvents pgclient As New PgClient
    ''' <summary>
    ''' Both arrays start with zero length (upper bound -1), so loops over them before
    ''' AddUserControl do nothing.
    ''' </summary>
    Public PGllg As PgLLg() = New PgLLg(-1) {}
    Public PGArryQuto As PGsuq() = New PGsuq(-1) {}

    ''' <summary>
    ''' Rebuilds the message list from scratch. A row is shown when its user id is DBNull (a public
    ''' notice) or equals myc.UserName (a private one); rows for other users are skipped. Example:
    ''' with UserName "u1", rows with DBNull, "u1" and "u2" yield two items, tagged public and
    ''' private.
    ''' </summary>
    Sub ReflshMessage()
        Me.Mlistbox.MyList.Items.Clear()
        For i As Integer = 0 To myc.MessageDTI.Rows.Count - 1
            Dim pgmgt As New PgMgTiltAndDate
            Dim dr As Silverlight.DataRow = myc.MessageDTI.Rows(i)
            Dim FG As Boolean = False
            If dr(SC.FXSO.MessageToClient.User_id.Alias) Is DBNull.Value Then
                FG = True
            Else
                If (dr(SC.FXSO.MessageToClient.User_id.Alias) = myc.UserName) Then
                    FG = True
                Else
                    FG = False
                End If
            End If
            If FG = True Then
                If dr(SC.FXSO.MessageToClient.User_id.Alias) Is DBNull.Value Then
                    pgmgt.TxtTitle.Text = "[" + SF.LW.PublicInformation(SF.LW.L) + "]" + dr(SC.FXSO.MessageToClient.Subject.Alias)
                Else
                    pgmgt.TxtTitle.Text = "[" + SF.LW.PrivateMessage(SF.LW.L) + "]" + dr(SC.FXSO.MessageToClient.Subject.Alias)
                End If
                ' SendDate must be convertible with CDate; the shown text uses a 24-hour format.
                pgmgt.TxtDate.Text = CDate(dr(SC.FXSO.MessageToClient.SendDate.Alias)).ToString("yyyy-MM-dd HH:mm:ss")
                pgmgt.pgcontent = dr(SC.FXSO.MessageToClient.MainText.Alias)
                Me.Mlistbox.MyList.Items.Add(New ListBoxItem With {.Content = pgmgt})
            End If
        Next
    End Sub

    Dim listitem As New ListBoxItem

    ''' <summary>
    ''' Must run once, after login: pgclient is added to Layout here, and adding it again would
    ''' throw, because an element can have only one parent.
    ''' </summary>
    Sub AddUserControl()
        Me.Topmen.User.Text = LanguageWord.UserReport(SC.lw)
        Me.Topmen.UserName.Text = SC.ClientUserId
        Topmen.State.Text = LanguageWord.ConnectSatate(SC.lw)
        Topmen.StateValue.Text = SF.LW.Good(SC.lw)
        ' Places the client grid in row 4, first column, spanning four columns of Layout.
        pgclient.SetValue(Grid.RowProperty, 4)
        pgclient.SetValue(Grid.ColumnProperty, 0)
        pgclient.SetValue(Grid.ColumnSpanProperty, 4)
        Layout.Children.Add(pgclient)
        ' ReDim without Preserve creates four empty slots, which are then filled from the page's
        ' four named panels.
        ReDim PGllg(3)
        PGllg(0) = pgllg1

        PGllg(1) = pgllg2
        PGllg(2) = pgllg3
        PGllg(3) = pgllg4
        PGllg(1).Currency = "NZDUSD"
        PGllg(2).Currency = "LLGUSD"
        PGllg(3).Currency = "LLSUSD"
        PGllg(0).Currency = "EURGBP"
        ' Only the third and fourth panels raise ShowChart to this page.
        AddHandler PGllg(2).ShowChart, AddressOf ShowChart
        AddHandler PGllg(3).ShowChart, AddressOf ShowChart
        ' Every panel shares the page's single pgdeal window, which DataRestuUpdate also
        ' refreshes.
        For i As Integer = 0 To PGllg.Length - 1
            PGllg(i).pgdeal = pgdeal
        Next
        ' Ten quote panels come from pgarry; BindData needs PriceDTI to have at least ten rows to
        ' fill them.
        ReDim PGArryQuto(9)
        PGArryQuto(0) = pgarry.SPL1
        PGArryQuto(1) = pgarry.SPL2
        PGArryQuto(2) = pgarry.SPL3
        PGArryQuto(3) = pgarry.SPL4
        PGArryQuto(4) = pgarry.SPL5
        PGArryQuto(5) = pgarry.SPL6
        PGArryQuto(6) = pgarry.SPL7
        PGArryQuto(7) = pgarry.SPL8
        PGArryQuto(8) = pgarry.SPL9
        PGArryQuto(9) = pgarry.SPL10
    End Sub
    ''' <summary>
    ''' Fills every view after login. Totals are computed before ReflshAccount because it displays
    ''' them, and Buy/Sell labels are written into rows before the grids bind to the tables.
    ''' </summary>
    Sub BindData()


        ReflshMessage()
        Dim bindConnector As New Silverlight.Connector
        ' Decimal Nothing is 0. ReflshPandL fills quote with total interest and quote2 with total
        ' profit/loss, in that order, and ReflshAccount receives them in the same order.
        Dim quote, quote2 As Decimal
        quote = Nothing
        quote2 = Nothing
        ReflshPandL(quote, quote2)
        ReflshAccount(quote, quote2)
        UpdateBuyorSell()
        ReflshPgLLG()
        ' Each grid binds to a view of its client table through one shared Connector; DataBindT
        ' later rebinds the same grids one at a time.
        pgclient.NonSettled2.ItemsSource = myc.NonSettledTransactionDTI.GetBindableData(bindConnector)
        pgclient.SettledCTransaction.ItemsSource = myc.SettledTransactionDTI.GetBindableData(bindConnector)
        pgclient.NewLimter.ItemsSource = myc.LimitOrderDTI.GetBindableData(bindConnector)
        pgclient.TodayOrder.ItemsSource = myc.TodayTransactionDTI.GetBindableData(bindConnector)
        pgclient.CanelLimit.ItemsSource = myc.CancelLimitOrderDT.GetBindableData(bindConnector)
        pgclient.OrderLimit.ItemsSource = myc.OKLimitOrderDTI.GetBindableData(bindConnector)
        BindDataNonCount()
        'set pgarraychary' value
        For i As Integer = 0 To PGArryQuto.Length - 1
            ' Panel i shows the product of PriceDTI row i, so panel order follows the row order of
            ' the price table.
            PGArryQuto(i).Ccurreny = myc.PriceDTI.Rows(i).Item(SF.FXSO.Product.ProductName.Alias)
            PGArryQuto(i).RelshPrice()
            PGArryQuto(i).GetPriceHightorLow()
        Next
        'modify language

        pgclient.NonSettled2.Columns(0).Header = "系统日期"
        ' Headers are set by column index, so each index must match the grid's column order at
        ' this point; a grid with fewer columns throws.
        pgclient.NonSettled2.Columns(1).Header = "产品"
        pgclient.NonSettled2.Columns(2).Header = "价格"
        pgclient.NonSettled2.Columns(3).Header = "数量"
        pgclient.NonSettled2.Columns(4).Header = "成交编号"
        pgclient.NonSettled2.Columns(5).Header = "平仓"
        pgclient.NonSettled2.Columns(6).Header = "买卖"
        pgclient.NonSettled2.Columns(7).Header = "止蚀"
        pgclient.NonSettled2.Columns(8).Header = "止赚"
        pgclient.NonSettled2.Columns(9).Header = "利息"
        pgclient.NonSettled2.Columns(10).Header = "现价"

        pgclient.SettledCTransaction.Columns(0).Header = "产品"
        pgclient.SettledCTransaction.Columns(1).Header = "数量"
        pgclient.SettledCTransaction.Columns(2).Header = "买编号"
        pgclient.SettledCTransaction.Columns(3).Header = "买入价"
        pgclient.SettledCTransaction.Columns(4).Header = "卖编号"
        pgclient.SettledCTransaction.Columns(5).Header = "卖入价"
        pgclient.SettledCTransaction.Columns(6).Header = "手续费"
        pgclient.SettledCTransaction.Columns(7).Header = "盈亏"

        pgclient.UserAge.Columns(0).Header = "昨日结余"
        pgclient.UserAge.Columns(1).Header = "出入金"
        pgclient.UserAge.Columns(2).Header = "修正金"
        pgclient.UserAge.Columns(3).Header = "需用保证金"
        pgclient.UserAge.Columns(4).Header = "利息"
        pgclient.UserAge.Columns(5).Header = "盈亏"

        pgclient.NonSettledCount.Columns(0).Header = "产品"
        pgclient.NonSettledCount.Columns(1).Header = "买入价"
        pgclient.NonSettledCount.Columns(2).Header = "买入数量"
        pgclient.NonSettledCount.Columns(3).Header = "卖入价"
        pgclient.NonSettledCount.Columns(4).Header = "卖入数量"

        pgclient.NewLimter.Columns(0).Header = "删除"
        pgclient.NewLimter.Columns(1).Header = "限价单编号"
        pgclient.NewLimter.Columns(2).Header = "货币"
        pgclient.NewLimter.Columns(3).Header = "上限"
        pgclient.NewLimter.Columns(4).Header = "下限"
        pgclient.NewLimter.Columns(5).Header = "买/卖"
        pgclient.NewLimter.Columns(6).Header = "数量"
        pgclient.NewLimter.Columns(7).Header = "到价状态"
        pgclient.NewLimter.Columns(8).Header = "新增日期"
        pgclient.NewLimter.Columns(9).Header = "限价类别"
        pgclient.NewLimter.Columns(10).Header = "止蚀价"
        pgclient.NewLimter.Columns(11).Header = "止赚价"


        pgclient.OrderLimit.Columns(0).Header = "限价单编号"
        pgclient.OrderLimit.Columns(1).Header = "成交日期"
        pgclient.OrderLimit.Columns(2).Header = "价格"
        pgclient.OrderLimit.Columns(3).Header = "产品"

        pgclient.OrderLimit.Columns(4).Header = "上限价"
        pgclient.OrderLimit.Columns(5).Header = "下限价"
        pgclient.OrderLimit.Columns(6).Header = "数量"
        pgclient.OrderLimit.Columns(7).Header = "限价类别"
        pgclient.OrderLimit.Columns(8).Header = "成交编号"
        pgclient.OrderLimit.Columns(9).Header = "新增日期"

        pgclient.CanelLimit.Columns(0).Header = "限价单编号"
        pgclient.CanelLimit.Columns(1).Header = "产品"
        pgclient.CanelLimit.Columns(2).Header = "上限价"
        pgclient.CanelLimit.Columns(3).Header = "下限价"
        pgclient.CanelLimit.Columns(4).Header = "买/卖"
        pgclient.CanelLimit.Columns(5).Header = "数量"
        pgclient.CanelLimit.Columns(6).Header = "到价状态"
        pgclient.CanelLimit.Columns(7).Header = "修改日期"
        pgclient.CanelLimit.Columns(8).Header = "限价类别"
        pgclient.CanelLimit.Columns(9).Header = "止蚀价"
        pgclient.CanelLimit.Columns(10).Header = "止赚价"

        pgclient.TodayOrder.Columns(0).Header = "成交编号"
        pgclient.TodayOrder.Columns(1).Header = "成交日期"
        pgclient.TodayOrder.Columns(2).Header = "产品"
        pgclient.TodayOrder.Columns(3).Header = "数量"
        pgclient.TodayOrder.Columns(4).Header = "价格"
        pgclient.TodayOrder.Columns(5).Header = "交易类别"

        ' The chart starts on LLSUSD with one-minute bars; SetCharOption then gives the chart
        ' module every product's symbol, digits and spread.
        pgchar.AddItem()
        pgchar.InitWindow("LLSUSD", "OneMin")
        SetCharOption()
    End Sub


    ''' <summary>
    ''' Pliq gets the side that would close the position. A row with BuyorSell true, which
    ''' NonSettledCountBind counts as a buy, is labelled "Sell", and a false row is labelled "Buy".
    ''' </summary>
    Sub UpdateBuyorSell()
        For i As Integer = 0 To myc.NonSettledTransactionDTI.Rows.Count - 1
            If myc.NonSettledTransactionDTI.Rows(i).Item(SF.FXSO.Transaction.BuyorSell.Alias) Then
                myc.NonSettledTransactionDTI.Rows(i).Item(AliasString.Pliq) = "Sell"
            Else
                myc.NonSettledTransactionDTI.Rows(i).Item(AliasString.Pliq) = "Buy"
            End If
        Next
    End Sub


    ''' <summary>
    ''' Computes totals over all open transactions. Both ByRef outputs are reset to 0, then each
    ''' row's values are computed, written into the row and added. Example: rows with profit 10 and
    ''' -4 and interest 1 and 2 give pandl 6 and interest 3; an empty table gives 0 and 0.
    ''' </summary>
    Sub ReflshPandL(ByRef interest As Decimal, ByRef pandl As Decimal)
        ' The interest-group and group tables are read once and reused for every row.
        Dim iv = SC.CF.GetInterestGroup
        Dim iv2 = SC.CF.GetGroup
        pandl = Nothing
        interest = Nothing
        For R As Integer = 0 To myc.NonSettledTransactionDTI.Rows.Count - 1
            Dim quote1 As Decimal = Nothing
            Dim quote2 As Decimal = Nothing
            ReflshPandL(myc.NonSettledTransactionDTI.Rows(R), iv, iv2, quote1, quote2)
            pandl = pandl + quote1
            interest = interest + quote2
        Next
    End Sub

    ''' <summary>
    ''' Three-argument form used by DataRestuUpdate for the updated row. Its parameters are ByVal
    ''' Object, so the computed values reach only the row's own columns, not the caller's variables.
    ''' </summary>
    Sub ReflshPandL(ByVal dr As Object, ByVal interest As Object, ByVal pandl As Object)
        Dim vg = SC.CF.GetInterestGroup
        Dim vg2 = SC.CF.GetGroup
        ReflshPandL(dr, vg, vg2, interest, pandl)

    End Sub


    ''' <summary>
    ''' The price is taken for the opposite side (Not BuyorSell), which is the price at which the
    ''' position would close. It is stored in NowPrice next to the row's profit and interest.
    ''' </summary>
    Sub ReflshPandL(ByVal dr As Silverlight.DataRow, ByRef dt As Silverlight.DataTable, ByRef dt2 As Silverlight.DataTable, ByRef interest As Decimal, ByRef pandl As Decimal)

        Dim UQuotation As Decimal = SC.CF.GetBuySellPrice(SC.CF.GetProductIndex(dr(SF.FXSO.Transaction.Product.Alias)), Not dr(SF.FXSO.Transaction.BuyorSell.Alias), dt2)
        pandl = SC.CF.GetPandLFromMarket(dr, dt2)
        interest = SC.CF.GetInterest(dr, dt)
        dr(AliasString.PandL) = pandl
        dr(AliasString.Interest) = interest
        dr(AliasString.NowPrice) = UQuotation
    End Sub

    ''' <summary>
    ''' Uses the first ClientDT row as the account. Deposits are shown net, so in 5000 and out 1200
    ''' give 3800, and commission is night plus day. t and e are the interest and profit totals from
    ''' ReflshPandL.
    ''' </summary>
    Sub ReflshAccount(ByVal t As Decimal, ByVal e As Decimal)
        Dim DR As Silverlight.DataRow = myc.ClientDT.Rows(0)
        pgclient.BindingBala(DR(SF.FXSO.clientUser.PreBalance.Alias), DR(SF.FXSO.clientUser.InDeposit.Alias) - DR(SF.FXSO.clientUser.OutDeposit.Alias), DR(SF.FXSO.clientUser.NetAdjust.Alias), DR(SF.FXSO.clientUser.MarginRequired.Alias), t, e, DR(SF.FXSO.clientUser.NightCommission.Alias) + DR(SF.FXSO.clientUser.DayCommission.Alias), myc.SettledTransactionDTI)
    End Sub

    ''' <summary>
    ''' Reprices each LLG panel; while the array is still empty before login, nothing happens.
    ''' </summary>
    Sub ReflshPgLLG()
        For i As Integer = 0 To PGllg.Length - 1
            PGllg(i).ReflshPrice()
        Next
    End Sub


    ''' <summary>
    ''' Rebuilds the per-transaction count table on each call and binds it with a new Connector.
    ''' </summary>
    Sub BindDataNonCount()
        Dim dtcount As Silverlight.DataTable = NonSettledCountBind(myc.NonSettledTransactionDTI, "", "", False, 0)
        pgclient.NonSettledCount.ItemsSource = dtcount.GetBindableData(New Silverlight.Connector)
    End Sub
    ''' <summary>
    ''' Builds one output row per open transaction in myc.NonSettledTransactionDTI; rows are not
    ''' merged by product. A row with BuyorSell true fills the buy price and lots and sets the sell
    ''' pair to 0; a false row does the opposite. Example: a sell of 2 lots at 1.1 gives sell lots
    ''' 2, sell price 1.1, and buy lots and price 0. All five columns are declared String.
    ''' </summary>
    Function NonSettledCountBind(ByVal NonSettled As Silverlight.DataTable, ByVal User_id As String, ByVal pass As String, ByVal fool As Boolean, ByVal t As Integer) As Silverlight.DataTable
        Dim buylot As String = AliasString.BuyLots
        Dim BuyPriceT As String = AliasString.BuyPrice
        Dim SellLotT As String = AliasString.SellLots
        Dim SellPriceT As String = AliasString.SellPrice
        Dim newt As New Silverlight.DataTable
        newt.Columns.Add(BuyPriceT, GetType(String))
        newt.Columns.Add(buylot, GetType(String))
        newt.Columns.Add(SellPriceT, GetType(String))
        newt.Columns.Add(SellLotT, GetType(String))
        newt.Columns.Add(SF.FXSO.Product.ProductName.Alias, GetType(String))
        For i As Integer = 0 To myc.NonSettledTransactionDTI.Rows.Count - 1
            Dim IFTrue As Boolean = False
            Dim j As Integer = 0
            Dim nsnc As Silverlight.DataRow = myc.NonSettledTransactionDTI.Rows(i)

            If IFTrue = False Then
                Dim NewR As Silverlight.DataRow = newt.NewRow
                NewR(SF.FXSO.Product.ProductName.Alias) = nsnc(SF.FXSO.Transaction.Product.Alias)
                If nsnc(SF.FXSO.Transaction.BuyorSell.Alias) Then
                    NewR(buylot) = nsnc(SF.FXSO.Transaction.NonSettledLots.Alias)
                    NewR(BuyPriceT) = nsnc(SF.FXSO.Transaction.Price.Alias)
                    NewR(SellLotT) = 0
                    NewR(SellPriceT) = 0
                Else
                    NewR(SellLotT) = nsnc(SF.FXSO.Transaction.NonSettledLots.Alias)
                    NewR(SellPriceT) = nsnc(SF.FXSO.Transaction.Price.Alias)
                    NewR(buylot) = 0
                    NewR(BuyPriceT) = 0
                End If
                newt.Rows.Add(NewR)
            End If
        Next
        Return newt
    End Function

    Public WithEvents reportprint As ReportPrint
    Public WithEvents Mlistbox As New PgMymessage

    Public WithEvents pgsett As New PGsetting
    Public WithEvents PgaskNew As PGAskNew

    ''' <summary>
    ''' The settings window's Closed event reprices every LLG panel so new settings show at once;
    ''' before login the array is empty.
    ''' </summary>
    Sub PgSetting() Handles pgsett.Closed
        For i As Integer = 0 To PGllg.Length - 1
            PGllg(i).ReflshPrice()
        Next
    End Sub


    ''' <summary>
    ''' Only an OK result hides the deal window's Button1 and shows the confirmation; other results
    ''' are ignored.
    ''' </summary>
    Sub FXCustomerClient_TransactionDealByDealerClient(ByVal m As FXMessageG.TransactionDealByDealerClient) Handles myc.TransactionDealByDealerClient

        If m.Result = FXClientUDLL.FXMessageG.TransactionReturn.OK Then
            pgdeal.Button1.Visibility = Windows.Visibility.Collapsed
            MessageBox.Show(SF.LW.YourDealHasBeenVerified(SF.LW.L))
        End If
    End Sub

    ''' <summary>
    ''' Runs for inserts into any client table. For the open-transaction table, totals and the
    ''' account are recomputed and row t gets its Buy/Sell label. Every insert then rebinds the
    ''' matching grid and refreshes messages.
    ''' </summary>
    Sub DataRowsInert(ByVal dr As Silverlight.DataRow, ByVal t As Integer) Handles myc.IDataTableRowAfterInsert

        Dim DT As Silverlight.DataTable = dr.Table
        If DT Is myc.NonSettledTransactionDTI Then
            Dim quote1, quote2 As Decimal
            quote1 = Nothing
            quote2 = Nothing

            ReflshPandL(quote1, quote2)
            ReflshAccount(quote1, quote2)
            For i As Integer = 0 To myc.NonSettledTransactionDTI.Rows.Count - 1
                If myc.NonSettledTransactionDTI.Rows(t).Item(SF.FXSO.Transaction.BuyorSell.Alias) Then
                    myc.NonSettledTransactionDTI.Rows(t).Item(AliasString.Pliq) = "Sell"
                Else
                    myc.NonSettledTransactionDTI.Rows(t).Item(AliasString.Pliq) = "Buy"
                End If
            Next
        End If
        DataBindT(DT)
        ReflshMessage()
    End Sub
    ''' <summary>
    ''' Tables are matched by reference against the client's own tables; a table that matches none
    ''' rebinds nothing. The open-transaction case also rebuilds the count grid.
    ''' </summary>
    Sub DataBindT(ByVal dt As Silverlight.DataTable)
        Dim consto As New Connector
        If (dt Is myc.NonSettledTransactionDTI) Then
            pgclient.NonSettled2.ItemsSource = dt.GetBindableData(consto)
            BindDataNonCount()
        End If
        If (dt Is myc.SettledTransactionDTI) Then
            pgclient.SettledCTransaction.ItemsSource = dt.GetBindableData(consto)
        End If
        If (dt Is myc.OKLimitOrderDTI) Then
            pgclient.OrderLimit.ItemsSource = dt.GetBindableData(consto)
        End If
        If (dt Is myc.LimitOrderDTI) Then
            pgclient.NewLimter.ItemsSource = dt.GetBindableData(consto)
        End If
        If (dt Is myc.CancelLimitOrderDT) Then
            pgclient.CanelLimit.ItemsSource = dt.GetBindableData(consto)
        End If
        If (dt Is myc.TodayTransactionDTI) Then
            pgclient.TodayOrder.ItemsSource = dt.GetBindableData(consto)
        End If
    End Sub

    ''' <summary>
    ''' A delete only rebinds the matching grid and refreshes messages.
    ''' </summary>
    Sub DataRestuDelet(ByVal dt As Silverlight.DataTable, ByVal t As Object) Handles myc.IDataTableRowAfterDelete


        DataBindT(dt)
        ReflshMessage()
    End Sub

    ''' <summary>
    ''' t is used as a row index in PriceDTI. LLG and quote panels whose product index equals t
    ''' refresh, and the open deal, stop and limit windows refresh when their product is that row's
    ''' product.
    ''' </summary>
    Sub DataRestuUpdate(ByVal dr As Silverlight.DataRow, ByVal t As Integer, ByVal s As String) Handles myc.IDataTableRowAfterUpdate
        Dim quote1, quote2 As Decimal
        Dim dt As Silverlight.DataTable = dr.Table
        ' A product-setting change reprices all LLG panels.
        If dt Is myc.ProductSettingDTI Then
            ReflshPgLLG()
        End If
        ' quote1 and quote2 start at 0 (the Decimal default) and receive the totals before the
        ' account is redrawn.
        If dt Is myc.NonSettledTransactionDTI Then
            ReflshPandL(quote1, quote2)
            ReflshAccount(quote1, quote2)
            UpdateBuyorSell()
            ReflshPandL(dr, quote1, quote2)
        End If
        For i As Integer = 0 To PGllg.Length - 1

            If PGllg(i).productIndex = t Then
                PGllg(i).ReflshPrice()
            End If
        Next
        For i As Integer = 0 To PGArryQuto.Length - 1


            ' Besides the price, the panel's up/down indicator is updated for product t.
            If PGArryQuto(i).Pindext = t Then
                PGArryQuto(i).RelshPrice()
                PGArryQuto(i).pghightorlower.ShowHightorLower(t)

            End If
        Next

        If pglimiterforstop Is Nothing = False Then
            ' Refreshes the stop window's price when its product name equals the product name of
            ' PriceDTI row t.
            If pglimiterforstop.ProductName = myc.PriceDTI.Rows(t).Item(SF.FXSO.Product.ProductName.Alias) Then
                pglimiterforstop.SetPrice()
            End If
        End If
        If pgdeal Is Nothing = False Then
            ' The deal window holds the display form of the product, so the raw name goes through
            ' Helper.GetCurrencyDisplay before the comparison; its price box gets the side chosen
            ' by boolFT.
            If pgdeal.CbProductName = Helper.GetCurrencyDisplay(myc.PriceDTI.Rows(t).Item(SF.FXSO.Product.ProductName.Alias)) Then
                pgdeal.TxtPrice.Text = SC.CF.GetBuySellPrice(t, pgdeal.boolFT)
                pgdeal.mprice = SC.myc.PriceDTI.Rows(t).Item(AliasString.PriceAlias)
            End If
        End If

        If pglimte Is Nothing = False Then
            ' pglimte stays Nothing until creatLimitOder creates it. CProductName is read through
            ' the type PgLimter, so it is a Shared member, not a value of this instance.
            If PgLimter.CProductName = Helper.GetCurrencyDisplay(myc.PriceDTI.Rows(t).Item(SF.FXSO.Product.ProductName.Alias)) Then
                pglimte.SetPrice(True)
            End If
        End If
        DataBindT(dt)

    End Sub

    ''' <summary>
    ''' Opens the deal window to close an open transaction. Prices for both sides are passed, and
    ''' the side flag is the opposite of the row's, so a buy row (true) is sent as False. Number
    ''' must match an open transaction, because a missing row leaves t as Nothing and the first read
    ''' throws.
    ''' </summary>
    Private Sub BtnNonSettled_CLICK(ByVal Number As String) Handles pgclient.BtnNosett

        Dim t As Silverlight.DataRow = GetNewRow(Number)
        Dim Product As String = t(SC.FXSO.Transaction.Product.Alias)
        Dim Psl As Boolean = t(SC.FXSO.Transaction.BuyorSell.Alias)
        Dim s1 = SC.CF.GetBuySellPrice(SC.CF.GetProductIndex(Product), False)
        Dim s2 = SC.CF.GetBuySellPrice(SC.CF.GetProductIndex(Product), True)


        Dim Lots As Decimal = t(SC.FXSO.Transaction.NonSettledLots.Alias)

        ' The current price comes from the product's PriceDTI row, found by product index.
        Dim currprice As Decimal = SC.myc.PriceDTI.Rows(SC.CF.GetProductIndex(Product)).Item(AliasString.PriceAlias)
        If Psl = True Then


            pgdeal.SHowPGDeal(Product, FXClientUDLL.ISEnumAutoNewPliq.AutoNewPliqtSatus.NewStatus1, currprice, s1, s2, Lots, False, CLng(Number))
        Else
            pgdeal.SHowPGDeal(Product, FXClientUDLL.ISEnumAutoNewPliq.AutoNewPliqtSatus.NewStatus1, currprice, s1, s2, Lots, True, CLng(Number))

        End If
    End Sub

    ''' <summary>
    ''' Linear scan with no early exit, so with duplicate numbers the last matching row wins;
    ''' returns Nothing when no row matches.
    ''' </summary>
    Public Function GetNewRow(ByVal NewNumber As String) As Silverlight.DataRow
        Dim kft As Silverlight.DataRow = Nothing
        For I As Integer = 0 To myc.NonSettledTransactionDTI.Rows.Count - 1
            If myc.NonSettledTransactionDTI.Rows(I).Item(SC.FXSO.Transaction.TransactionNumber.Alias) = NewNumber Then
                kft = myc.NonSettledTransactionDTI.Rows(I)

            End If
        Next
        Return kft
    End Function

    ''' <summary>
    ''' Unlike GetNewRow, returns the first limit order whose number matches, or Nothing.
    ''' </summary>
    Public Function GetNewRowOk(ByVal NewNumber As String) As Silverlight.DataRow
        Dim kft As Silverlight.DataRow = Nothing
        For I As Integer = 0 To myc.LimitOrderDTI.Rows.Count - 1
            If myc.LimitOrderDTI.Rows(I).Item(SC.FXSO.LimitOrder.LimitOrderNumber.Alias) = NewNumber Then
                kft = myc.LimitOrderDTI.Rows(I)
                Return kft
            End If
        Next
        Return kft
    End Function

    ''' <summary>
    ''' bo False means stop-loss (Ist True), and bo True means stop-profit (Ist False). When the
    ''' row's stop column is DBNull, HasQuote is False and EndQuote and StopPandLe keep their
    ''' default 0; otherwise they carry the existing price and its limit order number.
    ''' </summary>
    Private Sub StopLossAndProfit_Click(ByVal number As String, ByVal bo As Boolean, ByVal btn As Button) Handles pgclient.StopLossAndProfit
        Dim t As Silverlight.DataRow = GetNewRow(number)
        Dim Product As String = t(SC.FXSO.Transaction.Product.Alias)

        Dim NoneS As Decimal = t(SC.FXSO.Transaction.NonSettledLots.Alias)
        Dim Pslt As Boolean = t(SC.FXSO.Transaction.BuyorSell.Alias)
        Dim ptran As Long = t(SC.FXSO.Transaction.TransactionNumber.Alias)
        Dim EndQuote As Decimal
        Dim StopPandLe As Long
        Dim HasQuote As Boolean
        Dim Ist As Boolean
        If bo = False Then
            Ist = True
            If t(AliasString.StopLoss) Is DBNull.Value Then
                HasQuote = False
            Else
                HasQuote = True
                EndQuote = t(AliasString.StopLoss)
                StopPandLe = t(SC.FXSO.Transaction.StopLossLimitNumber.Alias)
            End If
        Else
            Ist = False
            If t(AliasString.StopProfit) Is DBNull.Value Then
                HasQuote = False
            Else
                HasQuote = True
                EndQuote = t(AliasString.StopProfit)
                StopPandLe = t(SC.FXSO.Transaction.StopProfitLimitNumber.Alias)
            End If
        End If

        pglimiterforstop.ShowLimterForStop(Product, bo, NoneS, Pslt, number, HasQuote, EndQuote, ptran, StopPandLe, Ist)

    End Sub
    ''' <summary>
    ''' Prepares the shared delete dialog for limit order Number. number is set to -1 when the order
    ''' has no linked transaction, otherwise to that transaction's number. The order must exist in
    ''' LimitOrderDTI, or the DBNull check throws on Nothing.
    ''' </summary>
    Private Sub NewLimteOrderDete(ByVal Number As String) Handles pgclient.BtnDelete
        Dim NewLimterwe As Silverlight.DataRow = GetNewRowOk(Number)

        pgdelte.Title = "删除限价单(" + Number + ")"
        pgdelte.TextBlock1.Text = "你确定要删除限价单" + Number + "?"

        If NewLimterwe(SC.FXSO.LimitOrder.PliqTransactionNumber.Alias) Is DBNull.Value Then
            pgdelte.number = -1
        Else
            pgdelte.number = NewLimterwe(SC.FXSO.LimitOrder.PliqTransactionNumber.Alias)
        End If
        pgdelte.Limitenumber = Number
        pgdelte.Show()

    End Sub

    ''' <summary>
    ''' A single deal window shared by the LLG panels and the open-transaction buttons.
    ''' </summary>
    Public pgdeal As New PGDeal
    Public pglimte As PgLimter

    Public updatepd As UpdatePD
    Public loginout As LoginOut

    ''' <summary>
    ''' Created with the page and reused for every stop-loss/profit request.
    ''' </summary>
    Public pglimiterforstop As New PGLimterForStop
    Public pgdelte As New PGDeleteLimte
    Public pglstop As New PGLimterForStop

    ''' <summary>
    ''' Hides the page until LoginSuccess shows it, opens the login dialog, and gives the plugin
    ''' keyboard focus within the browser page.
    ''' </summary>
    Private Sub MainPage_Loaded(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs) Handles Me.Loaded
        Me.Visibility = Windows.Visibility.Collapsed
        login.Show()
        HtmlPage.Plugin.Focus()

    End Sub
    ''' <summary>
    ''' The message shown depends on SC.IsLimitEvent: a new order gets a message box, and a
    ''' stop-loss/profit order gets text in the stop window. Non-OK results show nothing.
    ''' </summary>
    Sub LimitType(ByVal m As FXMessageG.NewLimitOrderResult) Handles myc.NewLimitOrderResult
        Dim s As String = MakeLimtOrderResult(m)
        Select Case SC.IsLimitEvent
            Case SC.IsLimiOrderNewOrCanel.NewLimitOrder
                If m.Result = FXMessageG.LimitOrderReturn.OK Then
                    MessageBox.Show(SF.LW.CreateAdvanceLimitOrder(1))
                End If
            Case SC.IsLimiOrderNewOrCanel.CreateStopLossAndProfit
                If m.Result = FXMessageG.LimitOrderReturn.OK Then
                    pglimiterforstop.TextBlock1.Text = SF.LW.CreatingLimitOrderIsSuccess(1)
                End If

        End Select
    End Sub
    ''' <summary>
    ''' Delete and cancel requests show the same message, and only when the result is OK.
    ''' </summary>
    Sub LimitType(ByVal m As FXMessageG.CancelLimitResult) Handles myc.CancelLimitResult

        Select Case SC.IsLimitEvent
            Case SC.IsLimiOrderNewOrCanel.DeleteLimit
                If m.SuccessDeletedReached = FXMessageG.LimitOrderReturn.OK Then
                    MessageBox.Show(SF.LW.DeletingLimitOrderIsSuccess(2))
                End If
            Case SC.IsLimiOrderNewOrCanel.CanelLimit
                If m.SuccessDeletedReached = FXMessageG.LimitOrderReturn.OK Then
                    MessageBox.Show(SF.LW.DeletingLimitOrderIsSuccess(2))
                End If
        End Select

    End Sub
    Sub ChangePassword(ByVal m As FXMessageG.ChangePasswordResult) Handles myc.ChangePasswordResult

        If m.OK Then MessageBox.Show(SF.LW.ChangingIsSuccess(SF.LW.L))
    End Sub


    ''' <summary>
    ''' Returns the localized success text for an OK result, otherwise Nothing.
    ''' </summary>
    Public Function MakeLimtOrderResult(ByVal m As FXMessageG.NewLimitOrderResult) As String

        If m.Result = FXMessageG.LimitOrderReturn.OK Then
            Return SF.LW.CreatingLimitOrderIsSuccess(SF.LW.L)
        End If
        Return Nothing
    End Function

    ''' <summary>
    ''' Sizes three chart arrays to PriceDTI's row count and fills them row by row. The spread comes
    ''' from ProductSettingDTI row i, so that table's rows must line up with PriceDTI's. An empty
    ''' price table gives zero-length arrays.
    ''' </summary>
    Sub SetCharOption()

        ReDim CharSC.AllSymbo(SC.myc.PriceDTI.Rows.Count - 1)
        ReDim CharSC.Digits(SC.myc.PriceDTI.Rows.Count - 1)
        ReDim CharSC.Spead(SC.myc.PriceDTI.Rows.Count - 1)
        For i As Integer = 0 To SC.myc.PriceDTI.Rows.Count - 1
            CharSC.AllSymbo(i) = SC.myc.PriceDTI.Rows(i).Item(SF.FXSO.Product.ProductName.Alias)
            CharSC.Digits(i) = SC.myc.PriceDTI.Rows(i).Item(SF.FXSO.Product.Digit.Alias)
            CharSC.Spead(i) = SC.myc.ProductSettingDTI.Rows(i).Item(SF.FXSO.GroupSetting.Spread.Alias)
        Next


    End Sub


    ''' <summary>
    ''' Each toolbar click creates a new window; pglimte then refers to the newest one, which
    ''' DataRestuUpdate refreshes.
    ''' </summary>
    Sub creatLimitOder() Handles TButton.createLimioder
        pglimte = New PgLimter
        pglimte.Show()
    End Sub

    Sub updatepassword() Handles TButton.UpdatePassword
        updatepd = New UpdatePD
        updatepd.Show()
    End Sub

    Sub LoginoutTo() Handles TButton.loginout
        loginout = New LoginOut
        loginout.Show()
    End Sub


    Public rep As New ReportVB


    Private ASA As AccountStatusRecord
    Private Statem As Silverlight.DataTable
    Private statem2 As Silverlight.DataTable
    ''' <summary>
    ''' reportprint is WithEvents, so ShowRepoort handles the Print event of the newest window.
    ''' </summary>
    Sub ReportTo() Handles TButton.ReportPrint
        reportprint = New ReportPrint
        reportprint.Show()

    End Sub
    ''' <summary>
    ''' Passes the user and the date range held in SC to Statement.PassAccountStatement together
    ''' with Statem, statem2 and ASA. It then renders ASA in the watermarked report, with the two
    ''' tables wrapped as its data source.
    ''' </summary>
    Sub ShowRepoort() Handles reportprint.Print

        Statement.PassAccountStatement(SC.myc.UserName, SC.userstatrdate, SC.userenddate, Statem, statem2, ASA)

        ShowRepoortVB(New PassAccountStatementMrtWaterMarkWithHead(ASA), New TextModeOne(Helper.NewPassAccountStatementDt1(Statem), Helper.NewPassAccountStatementDt2(statem2)))

    End Sub
    ''' <summary>
    ''' Registers sender as the business object "Data", renders the report, and shows it in the
    ''' shared rep window sized to Layout. The viewer inside is 20 pixels smaller than Layout in
    ''' each dimension and opens at zoom 30.
    ''' </summary>
    Sub ShowRepoortVB(ByVal stip As StiReport, ByVal sender As Object)
        Dim report As StiReport = stip
        report.RegBusinessObject("Data", "Data", sender)
        report.CalculationMode = StiCalculationMode.Compilation
        report.Render()
        rep.Width = Layout.ActualWidth
        rep.Height = Layout.ActualHeight
        rep.ReportTo.Width = Layout.ActualWidth - 20
        rep.ReportTo.Height = Layout.ActualHeight - 20
        rep.ReportTo.Report = report
        rep.ReportTo.ReportZoom = 30
        rep.Show()
    End Sub

    Sub MylistBox_Click() Handles TButton.mylist
        ' A new message window is created each time, and ReflshMessage fills its list.
        Mlistbox = New PgMymessage
        ReflshMessage()

        Mlistbox.Show()
    End Sub

    ''' <summary>
    ''' Opens a new ask window with its date field hidden.
    ''' </summary>
    Sub PGAskNew_Click() Handles TButton.AskNew
        PgaskNew = New PGAskNew
        PgaskNew.SPdate.Visibility = Windows.Visibility.Collapsed
        PgaskNew.Show()
    End Sub


    ''' <summary>
    ''' Called by the third and fourth LLG panels; points the chart and its selector at the product,
    ''' then redraws.
    ''' </summary>
    Sub ShowChart(ByVal pname As String)
        pgchar.Currency = pname
        pgchar.setCbCurrencySelectValue(pname)
        pgchar.GetChartGraph()
    End Sub
End Class
