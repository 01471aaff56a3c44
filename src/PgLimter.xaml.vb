' Shows a dialog for placing a limit order. On load it fills the product and lot pickers from the
' client's tables and preselects direction, deal type and limit type from the client's saved
' settings. It then derives default upper and lower limit prices from the current price.
' Radio-button and checkbox handlers switch which limit boxes and stop controls can be used, and
' the text-change handlers recompute suggested stop prices around the entered limit. On OK the
' form is written into SC.FXSO.LimitOrder, validated, packed into a NewLimitOrder message and
' sent. The shared CProductName must be set by the product SelectionChanged handler before
' SetPrice or the text-change handlers run.
Imports System.Windows
Imports System.Windows.Controls
Imports FXClientUDLL
Imports FXClientUDLL.FXMessageG


Partial Public Class PgLimter
    Inherits ChildWindow
    ''' <summary>
    ''' Shared by every instance of the dialog. Holds the display text of the selected product, and
    ''' Helper.GetCurrencyE turns it back into the product code wherever prices are computed.
    ''' </summary>
    Public Shared CProductName As String
    Public Sub New()
        InitializeComponent()
    End Sub
    Private Sub OKButton_Click(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs) Handles OKButton.Click

        ' The freshly built object is replaced at once by SC.FXSO.LimitOrder. CheckLimitOrder and
        ' the packing step below both read SC.FXSO.LimitOrder directly, not LimitOrderCls.
        Dim LimitOrderCls As New LimitOrder(Nothing)
        '复制Limitorder
        LimitOrderCls = SC.FXSO.LimitOrder
        '基本信息
        If RadioButton4.IsChecked = True Then

            LimitOrderCls.BuyorSell.InputString = "True"

        Else

            LimitOrderCls.BuyorSell.InputString = "False"


        End If

        ' The input string is cleared so that the enum value is what defines the duration, which
        ' is always good-till-cancel here.
        LimitOrderCls.Duration.InputString = ""
        LimitOrderCls.Duration.EnumValue = ISEnumDuration.Duration.GoodTillCancel
        ' Lots come from the combo's inner text box, so a typed amount that is not in the list is
        ' still used.
        LimitOrderCls.Lots.InputString = CbLots._TextBoxInput.Text
        LimitOrderCls.Product.InputString = Helper.GetCurrencyE(CbProduct.SelectedItem.ToString())
        LimitOrderCls.User_id.InputString = CType(SC.myc, FXClientUDLL.FXProcessLoginAndRC).UserName()
        LimitOrderCls.FinalTransactionNumber.InputString = Nothing
        LimitOrderCls.PliqTransactionNumber.InputString = Nothing

        ' RadioButton1 means upper only, RadioButton2 means lower only and RadioButton3 means
        ' both. A limit that is not in use is set to Nothing so that its range check below is
        ' skipped.
        If (RadioButton1.IsChecked = True Or RadioButton3.IsChecked = True) Then

            LimitOrderCls.UpperLimit.InputString = TextBox1.Text

        Else

            LimitOrderCls.UpperLimit.InputString = Nothing

        End If

        If (RadioButton2.IsChecked = True Or RadioButton3.IsChecked = True) Then

            LimitOrderCls.LowerLimit.InputString = TextBox2.Text

        Else

            LimitOrderCls.LowerLimit.InputString = Nothing

        End If
        '可暂时不赋值
        LimitOrderCls.DeleteDate.InputString = Nothing
        LimitOrderCls.UpdateDate.IncludeTime = False
        LimitOrderCls.PlaceDate.InputString = Nothing
        LimitOrderCls.ReachedDate1.InputString = Nothing
        LimitOrderCls.ReachedDate2.InputString = Nothing
        LimitOrderCls.ReachStatus.EnumValue = ISEnumReachStatus.ReachStatus.Price1ReachedandPrice1NotReached


        '建仓，平仓选择
        If (CheckProfit.IsChecked = True Or CheckLoss.IsChecked = True) Then

            LimitOrderCls.LimitOrderType.EnumValue = ISEnumAutoNewPliq.AutoNewPliqtSatus.NewPliq

        ElseIf RadioButton6.IsChecked = True Then

            LimitOrderCls.LimitOrderType.EnumValue = ISEnumAutoNewPliq.AutoNewPliqtSatus.NewPliq

        Else
            LimitOrderCls.LimitOrderType.EnumValue = ISEnumAutoNewPliq.AutoNewPliqtSatus.AutoNewPliq

        End If
        '前面未定义，止盈止损默认空
        LimitOrderCls.StopLossLimit.InputString = Nothing
        LimitOrderCls.StopProfitLimit.InputString = Nothing
        '止盈止损赋值,包括勾选和选择建仓，平仓

        If (CheckLoss.IsChecked = True) Then
            If Not (TextBox3.Text = "") Then
                LimitOrderCls.StopLossLimit.InputString = TextBox3.Text
            End If

        End If

        If (CheckProfit.IsChecked = True) Then
            If Not (TextBox4.Text = "") Then
                LimitOrderCls.StopProfitLimit.InputString = TextBox4.Text
            End If

        End If

        ' Runs the common order checks first. On failure the message has already been shown and
        ' nothing is sent.
        If Not CheckLimitOrder(0) Then Return

        ' Each price that is set is checked against its SF.LW bound in the order lower, upper,
        ' stop profit, stop loss. The first failure returns without sending.
        If Not LimitOrderCls.LowerLimit.InputString Is Nothing Then
            If Not SC.CheckRange(Helper.GetCurrencyE(CbProduct.SelectedItem.ToString()), "", LimitOrderCls.LowerLimit.InputString, SF.LW.LowerLimitPrice(SF.LW.L)) Then
                Return
            End If
        End If
        If Not LimitOrderCls.UpperLimit.InputString Is Nothing Then
            If Not SC.CheckRange(Helper.GetCurrencyE(CbProduct.SelectedItem.ToString()), "", LimitOrderCls.UpperLimit.InputString, SF.LW.UpperLimitPrice(SF.LW.L)) Then
                Return
            End If
        End If
        If Not LimitOrderCls.StopProfitLimit.InputString Is Nothing Then
            If Not SC.CheckRange(Helper.GetCurrencyE(CbProduct.SelectedItem.ToString()), "", LimitOrderCls.StopProfitLimit.InputString, SF.LW.StopProfit(SF.LW.L)) Then
                Return
            End If
        End If
        If Not LimitOrderCls.StopLossLimit.InputString Is Nothing Then
            If Not SC.CheckRange(Helper.GetCurrencyE(CbProduct.SelectedItem.ToString()), "", LimitOrderCls.StopLossLimit.InputString, SF.LW.StopLoss(SF.LW.L)) Then
                Return
            End If
        End If


        Dim LimitMsg = New FXClientUDLL.FXMessageG.NewLimitOrder

        ' Packs SC.FXSO.LimitOrder, the object the checks above validated.
        LimitMsg.InputString = SF.PackToInputStringToArray(SC.FXSO.LimitOrder)

        Dim sendmsg As Boolean
        sendmsg = SC.myc.Send(LimitMsg)
        ' After a successful send, OK, Cancel and the product picker are locked, so Button1
        ' becomes the only way to close. If the send fails, the form stays editable.
        If sendmsg Then
            OKButton.IsEnabled = False
            CancelButton.IsEnabled = False
            CbProduct.IsEnabled = False
            Button1.Visibility = Visibility.Visible
        End If


        ' Marks the pending event as a new limit order whether or not the send succeeded.
        SC.IsLimitEvent = SC.IsLimiOrderNewOrCanel.NewLimitOrder

    End Sub


    ''' <summary>
    ''' Wraps CommonOperation.CheckLimitOrder using the client's limit order, client and non-settled
    ''' transaction tables plus the shared order. NotProcessed is the only result treated as
    ''' passing. Any other code is turned into text by MakeLimitOrderString, shown, and makes the
    ''' function return False. OKButton_Click passes 0 for NewStopEdit.
    ''' </summary>
    Public Shared Function CheckLimitOrder(ByVal NewStopEdit As Integer) As Boolean
        Dim CalcuMarginDatarow As Silverlight.DataRow
        Dim CalcuMargin As Integer
        Dim TotalPara As Integer

        Dim ReturnNoc As LimitOrderReturn
        ReturnNoc = CommonOperation.CheckLimitOrder( _
            SC.myc.LimitOrderDTI _
            , SC.myc.ClientDT _
            , SC.myc.NonSettledTransactionDTI _
             , False _
             , NewStopEdit _
             , CalcuMarginDatarow _
             , CalcuMargin _
              , TotalPara _
              , SC.FXSO.LimitOrder)
        If Not ReturnNoc = LimitOrderReturn.NotProcessed Then
            Helper.MessageBox.Show(CommonOperation.MakeLimitOrderString(ReturnNoc))
            Return False
        Else
            Return True
        End If
    End Function

    ''' <summary>
    ''' Closes with a negative result. This button is disabled once an order has been sent.
    ''' </summary>
    Private Sub CancelButton_Click(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs) Handles CancelButton.Click
        DialogResult = False
    End Sub
    ''' <summary>
    ''' Button1 is made visible only after a successful send, and closes the dialog the same way
    ''' Cancel does.
    ''' </summary>
    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs) Handles Button1.Click
        DialogResult = False
    End Sub
    '加载控件
    Public Sub PGlimter_Loaded() Handles Me.Loaded
        Me.Title = "限价单"
        OrderLimit.Text = "下限价单"
        ' Fills the lot choices up to the client's maximum lots.
        SC.BindingCom(SC.CF.GetClientMaxLots(0, ""), CbLots)
        CbProduct.Items.Clear()
        ' Only products whose name alias is LLGUSD or LLSUSD are listed, converted to display
        ' text. GetCurrencyE reverses this conversion wherever the selection is read.
        For i = 0 To SC.myc.ProductAvaliableDTI.Rows.Count - 1
            If SC.myc.ProductAvaliableDTI.Rows(i)(SC.FXSO.ProductAvaliableGroupSetting.ProductName.Alias) = "LLGUSD" Or SC.myc.ProductAvaliableDTI.Rows(i)(SC.FXSO.ProductAvaliableGroupSetting.ProductName.Alias) = "LLSUSD" Then
                CbProduct.Items.Add(Helper.GetCurrencyDisplay(SC.myc.ProductAvaliableDTI.Rows(i)(SC.FXSO.ProductAvaliableGroupSetting.ProductName.Alias)))
            End If
        Next
        ' Selecting the first item raises SelectionChanged, which sets CProductName and calls
        ' SetPrice. The price calls at the end of this method depend on that happening here.
        CbProduct.SelectedIndex = 0


        ' The saved default lots appear in the text box even when the loop below neither finds nor
        ' inserts a matching item.
        CbLots._TextBoxInput.Text = SC.myc.ClientDT.Rows(0)(SC.FXSO.clientUser.SettingLimitLots.Alias).ToString

        ' An exact match selects the saved lot size. Otherwise the value is inserted between the
        ' neighbours it falls strictly between. For example, with items 1, 2, 5 and a saved 3: at
        ' i = 1, 2 < 3 and 5 > 3, so 3 is inserted at index 2 and selected. A value below the
        ' first item or above the last is neither inserted nor selected.
        For i = 0 To CbLots.Items.Count - 1
            If CDec(CbLots.Items.Item(i).ToString) = SC.myc.ClientDT.Rows(0)(SC.FXSO.clientUser.SettingLimitLots.Alias).ToString Then
                CbLots.SelectedIndex = i
                Exit For
            ElseIf CDec(CbLots.Items.Item(i).ToString) <> SC.myc.ClientDT.Rows(0)(SC.FXSO.clientUser.SettingLimitLots.Alias) Then
                If i < CbLots.Items.Count - 1 Then
                    If CDec(CbLots.Items.Item(i).ToString) < SC.myc.ClientDT.Rows(0)(SC.FXSO.clientUser.SettingLimitLots.Alias) And CDec(CbLots.Items.Item(i + 1).ToString) > SC.myc.ClientDT.Rows(0)(SC.FXSO.clientUser.SettingLimitLots.Alias) Then
                        CbLots.Items.Insert(i + 1, SC.myc.ClientDT.Rows(0)(SC.FXSO.clientUser.SettingLimitLots.Alias))
                        CbLots.SelectedIndex = i + 1
                        Exit For
                    End If
                End If
            End If
        Next

        ' A saved deal type of Pliq preselects RadioButton7; any other value preselects
        ' RadioButton6.
        If SC.myc.ClientDT.Rows(0)(SC.FXSO.clientUser.SettingDealType.Alias) = ISEnumAutoNewPliq.AutoNewPliqtSatus.Pliq.ToString Then
            RadioButton7.IsChecked = True
        Else
            RadioButton6.IsChecked = True
        End If

        If SC.myc.ClientDT.Rows(0)(SC.FXSO.clientUser.SettingLimitBuyOrSell.Alias) = True Then
            RadioButton4.IsChecked = True
        Else
            RadioButton5.IsChecked = True
        End If


        ' A saved limit type of 0 selects upper only and 1 selects lower only. Any other value
        ' selects both.
        If SC.myc.ClientDT.Rows(0)(SC.FXSO.clientUser.SettingLimitType.Alias) = 0 Then
            RadioButton1.IsChecked = True
        ElseIf SC.myc.ClientDT.Rows(0)(SC.FXSO.clientUser.SettingLimitType.Alias) = 1 Then
            RadioButton2.IsChecked = True
        Else
            RadioButton3.IsChecked = True
        End If


        ' First the control states are synced to the preselected radios. Then both limit boxes are
        ' refilled from the live price, and finally the stops are recomputed for whichever
        ' single-limit mode is active.
        radioButtonFlesh()
        SetPrice(False)
        TextBox1Change(Nothing, Nothing)
        TextBox2Change(Nothing, Nothing)



    End Sub
    ''' <summary>
    ''' Brings dependent controls in line with the radios. It disables the unused limit box and
    ''' resets it to its computed default, and sets the comparison labels for the chosen direction.
    ''' The final branch decides whether the stop checkboxes are enabled, overriding the earlier
    ''' assignments.
    ''' </summary>
    Public Sub radioButtonFlesh()
        If RadioButton1.IsChecked = True Then
            TextBox2.IsEnabled = False
            TextBox2.Text = TxtLowerLimit.Text
            CheckLoss.IsEnabled = True
            CheckProfit.IsEnabled = True
        End If

        If RadioButton2.IsChecked = True Then
            TextBox1.IsEnabled = False
            TextBox1.Text = TxtUpperLimit.Text
            CheckLoss.IsEnabled = True
            CheckProfit.IsEnabled = True
        End If

        ' For RadioButton4 the labels read higher than on TextBlock13 and lower than on
        ' TextBlock9. RadioButton5 swaps them.
        If RadioButton4.IsChecked = True Then
            TextBlock13.Text = "高于"
            TextBlock9.Text = "低于"
        End If


        If RadioButton5.IsChecked = True Then
            TextBlock9.Text = "高于"
            TextBlock13.Text = "低于"
        End If

        If RadioButton3.IsChecked = True Then
            CheckLoss.IsEnabled = False
            CheckProfit.IsEnabled = False
        Else
            CheckLoss.IsEnabled = True
            CheckProfit.IsEnabled = True

        End If

        TextBox1Change(Nothing, Nothing)
        TextBox2Change(Nothing, Nothing)

    End Sub
    ''' <summary>
    ''' Checking stop-loss hides the both-limits option, locks the deal-type radios (OK then forces
    ''' NewPliq) and collapses RgStopLoss. Unchecking restores all of them.
    ''' </summary>
    Public Sub CheckStopLoss_SelectionChange(ByVal sender As Object, ByVal t As RoutedEventArgs) Handles CheckLoss.Click
        If CheckLoss.IsChecked = True Then
            RadioButton3.Visibility = Visibility.Collapsed
            RadioButton6.IsEnabled = False
            RadioButton7.IsEnabled = False
            RgStopLoss.Visibility = Visibility.Collapsed
        Else
            RadioButton3.Visibility = Visibility.Visible
            RadioButton6.IsEnabled = True
            RadioButton7.IsEnabled = True
            RgStopLoss.Visibility = Visibility.Visible

        End If
    End Sub

    ''' <summary>
    ''' Mirrors the stop-loss handler for stop-profit, collapsing RgStopProfit instead.
    ''' </summary>
    Public Sub CheckStopProfit_SelectionChange(ByVal sender As Object, ByVal t As RoutedEventArgs) Handles CheckProfit.Click


        If CheckProfit.IsChecked = True Then
            RadioButton3.Visibility = Visibility.Collapsed
            RadioButton6.IsEnabled = False
            RadioButton7.IsEnabled = False
            RgStopProfit.Visibility = Visibility.Collapsed
        Else
            RadioButton3.Visibility = Visibility.Visible
            RadioButton6.IsEnabled = True
            RadioButton7.IsEnabled = True
            RgStopProfit.Visibility = Visibility.Visible
        End If
    End Sub
    ''' <summary>
    ''' Changing direction changes which price SetPrice reads. Its refill of both limit boxes raises
    ''' TextChanged, which recomputes the stops.
    ''' </summary>
    Public Sub BuyorSellBuy_Change(ByVal sender As Object, ByVal t As RoutedEventArgs) Handles RadioButton4.Click
        If RadioButton4.IsChecked = True Then

            TextBlock13.Text = "高于"
            TextBlock9.Text = "低于"

            SetPrice(False)

        End If

    End Sub
    Public Sub BuyorSellSell_Change(ByVal sender As Object, ByVal t As RoutedEventArgs) Handles RadioButton5.Click

        If RadioButton5.IsChecked = True Then

            TextBlock9.Text = "高于"
            TextBlock13.Text = "低于"

            SetPrice(False)
        End If

    End Sub
    ''' <summary>
    ''' Upper-only mode: only TextBox1 is editable, and the lower box is reset to the computed lower
    ''' default.
    ''' </summary>
    Public Sub UpperRadio_Click(ByVal sender As Object, ByVal t As RoutedEventArgs) Handles RadioButton1.Click

        If RadioButton1.IsChecked = True Then
            TextBox2.IsEnabled = False
            TextBox1.IsEnabled = True
            TextBox2.Text = TxtLowerLimit.Text
            CheckLoss.IsEnabled = True
            CheckProfit.IsEnabled = True
        Else
            TextBox2.IsEnabled = True
            TextBox1.IsEnabled = False
            TextBox2.Text = TxtLowerLimit.Text
        End If

    End Sub

    ''' <summary>
    ''' Lower-only mode: only TextBox2 is editable, and the upper box is reset to the computed upper
    ''' default.
    ''' </summary>
    Public Sub DownRadio_Click(ByVal sender As Object, ByVal t As RoutedEventArgs) Handles RadioButton2.Click
        If RadioButton2.IsChecked = True Then
            TextBox1.IsEnabled = False
            TextBox2.IsEnabled = True
            TextBox1.Text = TxtUpperLimit.Text

            CheckLoss.IsEnabled = True
            CheckProfit.IsEnabled = True
        Else
            TextBox1.IsEnabled = True
            TextBox2.IsEnabled = False
            TextBox1.Text = TxtUpperLimit.Text
        End If

    End Sub
    ''' <summary>
    ''' Both limits become editable and are reset to their defaults. The stop checkboxes are
    ''' disabled in this mode.
    ''' </summary>
    Public Sub UpperAndDown_Click() Handles RadioButton3.Click
        If RadioButton3.IsChecked = True Then
            TextBox1.IsEnabled = True
            TextBox2.IsEnabled = True
            TextBox1.Text = TxtUpperLimit.Text
            TextBox2.Text = TxtLowerLimit.Text
            CheckLoss.IsEnabled = False
            CheckProfit.IsEnabled = False
        End If

    End Sub

    ''' <summary>
    ''' Records the newly selected product and recomputes default prices for it.
    ''' </summary>
    Public Sub CproductName_Change(ByVal sender As Object, ByVal e As RoutedEventArgs) Handles CbProduct.SelectionChanged
        CProductName = CbProduct.SelectedItem.ToString()
        SetPrice(False)
    End Sub
    ''' <summary>
    ''' Acts only in upper-only mode. The entered upper limit is read with Val, so "1300.5x" gives
    ''' 1300.5 and non-numeric text gives 0. It is shifted up and down by the group's stop-limit
    ''' accept range in points. A buy order puts the upward value into TextBox3 and TBStopLoss and
    ''' the downward one into TextBox4 and TBStopProfit; a sell order swaps them.
    ''' </summary>
    Public Sub TextBox1Change(ByVal sender As Object, ByVal e As RoutedEventArgs) Handles TextBox1.TextChanged
        Dim StopProfitR As Integer
        Dim StopProfit, StopLoss As Decimal
        If RadioButton1.IsChecked = True Then
            Dim Curr = Helper.GetCurrencyE(CProductName)

            Dim CurrIndex = SC.CF.GetProductIndex(Curr)

            StopProfitR = SC.CF.GetGroupStopLimitAcceptRange("", CurrIndex)
            StopProfit = SC.CF.AddCurrencyPoint(CurrIndex, CDec(Val(TextBox1.Text)), StopProfitR)
            ' Formatting to the product's currency format and parsing back rounds the value to
            ' that product's decimal places.
            StopProfit = CDec(StopProfit.ToString(SC.CF.CurrencyFormat(Curr)))

            StopLoss = SC.CF.AddCurrencyPoint(CurrIndex, CDec(Val(TextBox1.Text)), -StopProfitR)
            StopLoss = CDec(StopLoss.ToString(SC.CF.CurrencyFormat(Curr)))

            If RadioButton4.IsChecked = True Then
                TextBox3.Text = StopProfit.ToString("0.00")
                TextBox4.Text = StopLoss.ToString("0.00")
                TBStopLoss.Text = StopProfit.ToString("0.00")
                TBStopProfit.Text = StopLoss.ToString("0.00")
            End If

            If RadioButton5.IsChecked = True Then
                TextBox3.Text = StopLoss.ToString()
                TextBox4.Text = StopProfit.ToString()
                TBStopLoss.Text = StopLoss.ToString()
                TBStopProfit.Text = StopProfit.ToString()
            End If

        End If

    End Sub

    ''' <summary>
    ''' Same computation as TextBox1Change, applied to the lower limit when lower-only mode is
    ''' active.
    ''' </summary>
    Public Sub TextBox2Change(ByVal sender As Object, ByVal e As RoutedEventArgs) Handles TextBox2.TextChanged

        Dim StopProfitR As Integer
        Dim StopProfit, StopLoss As Decimal
        If RadioButton2.IsChecked = True Then
            Dim Curr = Helper.GetCurrencyE(CProductName)
            Dim CurrIndex = SC.CF.GetProductIndex(Curr)
            StopProfitR = SC.CF.GetGroupStopLimitAcceptRange("", CurrIndex)
            StopProfit = SC.CF.AddCurrencyPoint(Curr, CDec(Val(TextBox2.Text)), StopProfitR)
            StopProfit = CDec(StopProfit.ToString(SC.CF.CurrencyFormat(Curr)))

            StopLoss = SC.CF.AddCurrencyPoint(Curr, CDec(Val(TextBox2.Text)), -StopProfitR)
            StopLoss = CDec(StopLoss.ToString(SC.CF.CurrencyFormat(Curr)))

            If RadioButton4.IsChecked = True Then

                TextBox3.Text = StopProfit.ToString("0.00")
                TextBox4.Text = StopLoss.ToString("0.00")
                TBStopLoss.Text = StopProfit.ToString("0.00")
                TBStopProfit.Text = StopLoss.ToString("0.00")


            End If

            If RadioButton5.IsChecked = True Then
                TextBox3.Text = StopLoss.ToString()
                TextBox4.Text = StopProfit.ToString()
                TBStopLoss.Text = StopLoss.ToString()
                TBStopProfit.Text = StopProfit.ToString()
            End If
        End If

    End Sub

    ''' <summary>
    ''' Reads the live price for the product, using the price flag True when RadioButton4 is checked
    ''' and False otherwise. It then offsets that price up and down by the group's minimum
    ''' limit-order accept range to produce TxtUpperLimit and TxtLowerLimit. These two values are
    ''' also the defaults that the limit boxes are reset to.
    ''' </summary>
    Public Sub SetPrice(ByVal LossProfit As Boolean)
        Dim Curr = Helper.GetCurrencyE(CProductName)
        Dim CurrIndex = SC.CF.GetProductIndex(Curr)
        Dim BidrAskr As Integer
        BidrAskr = SC.CF.GetGroupLimitOrderMinAcceptRange("", CurrIndex)

        Dim Bidorask As Decimal

        If RadioButton4.IsChecked = True Then
            Bidorask = SC.CF.GetBuySellPrice(CurrIndex, True)
        Else
            Bidorask = SC.CF.GetBuySellPrice(CurrIndex, False)
        End If
        TxtUpperLimit.Text = SC.CF.AddCurrencyPoint(CurrIndex, Bidorask, BidrAskr).ToString(SC.CF.CurrencyFormat(Curr))
        TxtLowerLimit.Text = SC.CF.AddCurrencyPoint(CurrIndex, Bidorask, -BidrAskr).ToString(SC.CF.CurrencyFormat(Curr))
        ' Copying into TextBox1 and TextBox2 raises their TextChanged handlers, so the stop
        ' suggestions follow. Every caller shown passes False.
        If Not LossProfit Then
            TextBox1.Text = TxtUpperLimit.Text
            TextBox2.Text = TxtLowerLimit.Text

        End If

    End Sub

End Class
