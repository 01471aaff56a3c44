' Replacement for the vendor's FXClientUDLL: CurrencyFunction, the price, spread, P&L, interest,
' lot-rule and switch calculations, all made from the tables the server sent at login.
Imports System.Globalization
Imports Silverlight

Namespace FXClientUDLL

    ''' <summary>
    ''' A product index i is a row index in the price table (SourcePriceDT). Group "" means the
    ''' logged-in client's own group (the first Group- table); user "" means the logged-in client
    ''' (ClientDT row 0). Prices move in points of 10^-Digit.
    ''' </summary>
    Public Class CurrencyFunction
        Private ReadOnly PriceDT As DataTable
        Private ReadOnly SystemSettingDT As DataTable
        Private ReadOnly GroupSettingDT As DataTable()
        Private ReadOnly GroupSettingName As String()
        Private ReadOnly ProductSettingDT As DataTable
        Private ReadOnly InterestGroupDT As DataTable()
        Private ReadOnly InterestGroupName As String()
        Private ReadOnly ClientDT As DataTable

        ' Columns of an open-position row: the Transaction aliases.
        Private Shared ReadOnly Property TProduct() As String
            Get
                Return SF.FXSO.Transaction.Product.Alias
            End Get
        End Property
        Private Shared ReadOnly Property TBuyorSell() As String
            Get
                Return SF.FXSO.Transaction.BuyorSell.Alias
            End Get
        End Property
        Private Shared ReadOnly Property TLots() As String
            Get
                Return SF.FXSO.Transaction.NonSettledLots.Alias
            End Get
        End Property
        Private Shared ReadOnly Property TPrice() As String
            Get
                Return SF.FXSO.Transaction.Price.Alias
            End Get
        End Property
        Private Shared ReadOnly Property TSystemDate() As String
            Get
                Return SF.FXSO.Transaction.SystemDate.Alias
            End Get
        End Property

        Public Sub New(ByVal PriceDT As DataTable, ByVal SystemSettingDT As DataTable, ByVal GroupSettingDT As DataTable(), ByVal GroupSettingName As String(), ByVal ProductSettingDT As DataTable, ByVal InterestGroupDT As DataTable(), ByVal InterestGroupName As String(), ByVal ClientDT As DataTable, ByVal SpecialCaseGroupSettingDT As DataTable(), ByVal SpecialCaseGroupSettingName As String())
            Me.PriceDT = PriceDT
            Me.SystemSettingDT = SystemSettingDT
            Me.GroupSettingDT = If(GroupSettingDT, New DataTable() {})
            Me.GroupSettingName = If(GroupSettingName, New String() {})
            Me.ProductSettingDT = ProductSettingDT
            Me.InterestGroupDT = If(InterestGroupDT, New DataTable() {})
            Me.InterestGroupName = If(InterestGroupName, New String() {})
            Me.ClientDT = ClientDT
        End Sub

#Region "Products and prices"
        ''' <summary>Row index of the product in the price table; -1 when it is not there.</summary>
        Public Function GetProductIndex(ByVal product As Object) As Integer
            If PriceDT Is Nothing OrElse product Is Nothing OrElse product Is DBNull.Value Then Return -1
            Dim p As String = CStr(product).Trim()
            For i As Integer = 0 To PriceDT.Rows.Count - 1
                If SameText(PriceDT.Rows(i)("ProductName"), p) Then Return i
            Next
            Return -1
        End Function

        Public Function GetPriceDataTable() As DataTable
            Return PriceDT
        End Function

        ''' <summary>Raw source price of the product (the "Price" column of the price table).</summary>
        Public Function GetPriceForSource(ByVal product As Object) As Decimal
            Return Dec(ProductValue(GetProductIndex(product), "Price"))
        End Function

        ''' <summary>Price open positions are valued at without a group: the source (middle) price.</summary>
        Public Function GetPriceForCalculate(ByVal product As Object) As Decimal
            Return GetPriceForSource(product)
        End Function

        Public Function DigitNum(ByVal i As Integer) As Integer
            Return CInt(Dec(ProductValue(i, "Digit")))
        End Function

        ''' <summary>Format string with the product's decimals, e.g. "0.0000".</summary>
        Public Function CurrencyFormat(ByVal product As Object) As String
            Dim d As Integer = DigitNum(GetProductIndex(product))
            If d <= 0 Then Return "0"
            Return "0." & New String("0"c, d)
        End Function

        ''' <summary>By product name; price and points may come as text (a dialog's InputString).</summary>
        Public Function AddCurrencyPoint(ByVal product As String, ByVal price As Object, ByVal points As Object) As Decimal
            Return AddCurrencyPoint(GetProductIndex(product), Dec(price), Dec(points))
        End Function

        ''' <summary>price + points x 10^-digits: with 4 digits, 1.2345 plus 2 points is 1.2347.</summary>
        Public Function AddCurrencyPoint(ByVal i As Integer, ByVal price As Decimal, ByVal points As Decimal) As Decimal
            Return price + points / PointsPerUnit(i)
        End Function

        ''' <summary>(a - b) in points of the product.</summary>
        Public Function Different(ByVal i As Integer, ByVal a As Decimal, ByVal b As Decimal) As Integer
            Return CInt(Math.Round((a - b) * PointsPerUnit(i)))
        End Function

        ''' <summary>Dealing price of the own group: True = ask (the client buys), False = bid.</summary>
        Public Function GetBuySellPrice(ByVal i As Integer, ByVal isBuy As Boolean) As Decimal
            Return DealingPrice(i, isBuy, ProductSettingDT, "Price")
        End Function

        ''' <summary>Dealing price with the given group table (Nothing = own group).</summary>
        Public Function GetBuySellPrice(ByVal i As Integer, ByVal isBuy As Boolean, ByVal group As DataTable) As Decimal
            Return DealingPrice(i, isBuy, If(group, ProductSettingDT), "Price")
        End Function

        ''' <summary>Dealing price with the group of that name ("" or unknown = own group).</summary>
        Public Function GetBuySellPrice(ByVal i As Integer, ByVal isBuy As Boolean, ByVal groupName As String) As Decimal
            Return DealingPrice(i, isBuy, If(GetGroup(groupName), ProductSettingDT), "Price")
        End Function

        ''' <summary>Session high or low of the own group's ask (isAsk) or bid price.</summary>
        Public Function GetBuySellHighLowPrice(ByVal i As Integer, ByVal isAsk As Boolean, ByVal isLow As Boolean) As Decimal
            Return DealingPrice(i, isAsk, ProductSettingDT, If(isLow, "Low", "High"))
        End Function

        ''' <summary>Middle of the group's bid and ask, the reference for the limit-price ranges.</summary>
        Public Function GetMarketPrice(ByVal i As Integer, ByVal groupName As String) As Decimal
            Dim g As DataTable = If(GetGroup(groupName), ProductSettingDT)
            Dim m As Decimal = (DealingPrice(i, True, g, "Price") + DealingPrice(i, False, g, "Price")) / 2
            Return Math.Round(m, Math.Max(DigitNum(i), 0))
        End Function

        ''' <summary>Formatted price without its last two digits (the big figure).</summary>
        Public Function GetFront(ByVal i As Integer, ByVal price As Decimal) As String
            Dim s As String = FormatPrice(i, price)
            Return s.Substring(0, s.Length - Math.Min(2, s.Length))
        End Function

        ''' <summary>The last two digits of the formatted price (the pips).</summary>
        Public Function GetBack(ByVal i As Integer, ByVal price As Decimal) As String
            Dim s As String = FormatPrice(i, price)
            Return s.Substring(s.Length - Math.Min(2, s.Length))
        End Function

        ''' <summary>Product whose price converts this product's P&L to the account currency; "" if none.</summary>
        Public Function GetCrossProduct(ByVal product As String) As String
            Dim v As Object = ProductValue(GetProductIndex(product), "CrossProduct")
            If v Is Nothing OrElse v Is DBNull.Value Then Return ""
            Return CStr(v).Trim()
        End Function

        ''' <summary>Allowed slippage of a deal, in points.</summary>
        Public Function GetSafe(ByVal i As Integer) As Decimal
            Return Dec(ProductValue(i, "Safe"))
        End Function

        ''' <summary>Seconds a quote stays valid.</summary>
        Public Function GetTimeOut(ByVal i As Integer) As Integer
            Return CInt(Dec(ProductValue(i, "TimeOut")))
        End Function
#End Region

#Region "P&L and interest"
        ''' <summary>
        ''' Floating P&L of an open position at the group's closing-side price (bid for a buy, ask for
        ''' a sell): (close - open) x lots x contract size, negated for a sell, in account currency.
        ''' </summary>
        Public Function GetPandLFromMarket(ByVal dr As DataRow, ByVal group As DataTable) As Decimal
            Dim i As Integer = GetProductIndex(dr(TProduct))
            If i < 0 Then Return 0
            Dim isBuy As Boolean = Bool(dr(TBuyorSell))
            Return PositionPandL(i, dr, DealingPrice(i, Not isBuy, If(group, ProductSettingDT), "Price"))
        End Function

        ''' <summary>The same at the source price (GetPriceForCalculate).</summary>
        Public Function GetPandLDirectlyFromCalculate(ByVal dr As DataRow) As Decimal
            Dim i As Integer = GetProductIndex(dr(TProduct))
            If i < 0 Then Return 0
            Return PositionPandL(i, dr, Dec(ProductValue(i, "Price")))
        End Function

        ''' <summary>
        ''' P&L of lots of product i bought (isBuy) or sold at openPrice and closed at closePrice: (close - open)
        ''' x lots x contract size, negated for a sell, in account currency. The server settles deals with it.
        ''' </summary>
        Public Function PandL(ByVal i As Integer, ByVal isBuy As Boolean, ByVal openPrice As Decimal, ByVal closePrice As Decimal, ByVal lots As Decimal) As Decimal
            Dim diff As Decimal = closePrice - openPrice
            If Not isBuy Then diff = -diff
            Dim size As Decimal = Dec(ProductValue(i, "ContractSize"))
            Return Math.Round(ToAccountCurrency(i, diff * lots * size), 2)
        End Function

        ''' <summary>
        ''' Interest of an open position: days held (system date - position date) x lots x the interest
        ''' group's BuyInterest or SellInterest of the product. Nothing = own interest group.
        ''' </summary>
        Public Function GetInterest(ByVal dr As DataRow, ByVal interestGroup As DataTable) As Decimal
            Dim t As DataTable = If(interestGroup, GetInterestGroup())
            If t Is Nothing Then Return 0
            Dim product As Object = dr(TProduct)
            Dim opened As Object = dr(TSystemDate)
            If opened Is DBNull.Value Then Return 0
            Dim days As Integer = (SystemDate.Date - CDate(opened).Date).Days
            If days <= 0 Then Return 0
            For Each r As DataRow In t.Rows
                If SameText(r("ProductName"), product) Then
                    Dim rate As Decimal = Dec(r(If(Bool(dr(TBuyorSell)), "BuyInterest", "SellInterest")))
                    Return Math.Round(days * Dec(dr(TLots)) * rate, 2)
                End If
            Next
            Return 0
        End Function
#End Region

#Region "Groups and clients"
        ''' <summary>The client's own group table.</summary>
        Public Function GetGroup() As DataTable
            Return ProductSettingDT
        End Function

        ''' <summary>The group table of that name ("" = own group); Nothing when none arrived.</summary>
        Public Function GetGroup(ByVal name As String) As DataTable
            If name Is Nothing OrElse name.Trim() = "" Then Return ProductSettingDT
            If SameText(TableValue(ProductSettingDT, "GroupName"), name) OrElse SameText(ClientValue("GroupName"), name) Then Return ProductSettingDT
            For k As Integer = 0 To GroupSettingDT.Length - 1
                If k < GroupSettingName.Length AndAlso SameText(GroupSettingName(k), name) Then Return GroupSettingDT(k)
                If SameText(TableValue(GroupSettingDT(k), "GroupName"), name) Then Return GroupSettingDT(k)
            Next
            Return Nothing
        End Function

        ''' <summary>The client's own interest group table.</summary>
        Public Function GetInterestGroup() As DataTable
            For Each t As DataTable In InterestGroupDT
                If t IsNot Nothing Then Return t
            Next
            Return Nothing
        End Function

        ''' <summary>The interest group table of that name ("" = own); Nothing when none arrived.</summary>
        Public Function GetInterestGroup(ByVal name As String) As DataTable
            If name Is Nothing OrElse name.Trim() = "" Then Return GetInterestGroup()
            For k As Integer = 0 To InterestGroupDT.Length - 1
                If k < InterestGroupName.Length AndAlso SameText(InterestGroupName(k), name) Then Return InterestGroupDT(k)
                If SameText(TableValue(InterestGroupDT(k), "InterestGroupName"), name) Then Return InterestGroupDT(k)
            Next
            If SameText(ClientValue("InterestGroupName"), name) Then Return GetInterestGroup()
            Return Nothing
        End Function

        ''' <summary>ClientDT row of the user ("" = the logged-in client); Nothing when not there.</summary>
        Public Function GetClientDR(ByVal userName As String) As DataRow
            If ClientDT Is Nothing OrElse ClientDT.Rows.Count = 0 Then Return Nothing
            If userName Is Nothing OrElse userName.Trim() = "" Then Return ClientDT.Rows(0)
            For Each r As DataRow In ClientDT.Rows
                If SameText(r("User_id"), userName) Then Return r
            Next
            Return Nothing
        End Function

        ''' <summary>Lot step of product i in the user's group.</summary>
        Public Function GetClientLotsMultiplier(ByVal i As Integer, ByVal userName As String) As Decimal
            Return Dec(GroupValue(ClientGroup(userName), i, "LotsMultiplier"))
        End Function

        ''' <summary>Maximum lots per deal of product i in the user's group.</summary>
        Public Function GetClientMaxLots(ByVal i As Integer, ByVal userName As String) As Decimal
            Return Dec(GroupValue(ClientGroup(userName), i, "MaxLots"))
        End Function

        ''' <summary>Minimum lots per deal of product i in the user's group.</summary>
        Public Function GetMinLots(ByVal i As Integer, ByVal userName As String) As Decimal
            Return Dec(GroupValue(ClientGroup(userName), i, "MinLotsPerDeal"))
        End Function

        Public Function GetGroupMinLotsPerDeal(ByVal group As String, ByVal i As Integer) As Decimal
            Return Dec(GroupValue(NamedGroup(group), i, "MinLotsPerDeal"))
        End Function

        ''' <summary>Farthest a limit price may be from the market, in points.</summary>
        Public Function GetGroupLimitOrderMaxAcceptRange(ByVal group As String, ByVal i As Integer) As Integer
            Return CInt(Dec(GroupValue(NamedGroup(group), i, "LimitOrderMaxAcceptRange")))
        End Function

        ''' <summary>Nearest a limit price may be to the market, in points.</summary>
        Public Function GetGroupLimitOrderMinAcceptRange(ByVal group As String, ByVal i As Integer) As Integer
            Return CInt(Dec(GroupValue(NamedGroup(group), i, "LimitOrderMinAcceptRange")))
        End Function

        ''' <summary>Least distance between a limit price and its stop loss / take profit, in points.</summary>
        Public Function GetGroupStopLimitAcceptRange(ByVal group As String, ByVal i As Integer) As Integer
            Return CInt(Dec(GroupValue(NamedGroup(group), i, "StopLimitAcceptRange")))
        End Function

        Public Function GetGroupAllowLimitOrder(ByVal group As String, ByVal i As Integer) As Boolean
            Return Bool(GroupValue(NamedGroup(group), i, "AllowLimitOrder"))
        End Function

        Public Function GetGroupAllowAdvancedLimitOrder(ByVal group As String, ByVal i As Integer) As Boolean
            Return Bool(GroupValue(NamedGroup(group), i, "AllowAdvancedLimitOrder"))
        End Function

        Public Function GetGroupAllowOneDayLimitOrder(ByVal group As String, ByVal i As Integer) As Boolean
            Return Bool(GroupValue(NamedGroup(group), i, "AllowOneDayLimitOrder"))
        End Function

        Public Function GetGroupAllowOneWeekLimitOrder(ByVal group As String, ByVal i As Integer) As Boolean
            Return Bool(GroupValue(NamedGroup(group), i, "AllowOneWeekLimitOrder"))
        End Function
#End Region

#Region "Product and system switches"
        Public Function GetProductAllowDeal(ByVal product As String) As Boolean
            Return Bool(ProductValue(GetProductIndex(product), "AllowDeal"))
        End Function

        Public Function GetProductBackOfficeAllowDeal(ByVal product As String) As Boolean
            Return Bool(ProductValue(GetProductIndex(product), "BackOfficeAllowDeal"))
        End Function

        Public Function GetProductAllowLimitOrder(ByVal product As String) As Boolean
            Return Bool(ProductValue(GetProductIndex(product), "AllowLimitOrder"))
        End Function

        Public Function GetProductAllowAdvancedLimitOrder(ByVal product As String) As Boolean
            Return Bool(ProductValue(GetProductIndex(product), "AllowAdvancedLimitOrder"))
        End Function

        Public Function GetProductAllowOneDayLimitOrder(ByVal product As String) As Boolean
            Return Bool(ProductValue(GetProductIndex(product), "AllowOneDayLimitOrder"))
        End Function

        Public Function GetProductAllowOneWeekLimitOrder(ByVal product As String) As Boolean
            Return Bool(ProductValue(GetProductIndex(product), "AllowOneWeekLimitOrder"))
        End Function

        Public ReadOnly Property LimitOrderAvaliable() As Boolean
            Get
                Return Bool(TableValue(SystemSettingDT, "LimitOrderAvaliable"))
            End Get
        End Property

        Public ReadOnly Property AdvanceLimitOrderAvaliable() As Boolean
            Get
                Return Bool(TableValue(SystemSettingDT, "AdvanceLimitOrderAvaliable"))
            End Get
        End Property

        Public ReadOnly Property OneDayLimitOrderAvaliable() As Boolean
            Get
                Return Bool(TableValue(SystemSettingDT, "OneDayLimitOrderAvaliable"))
            End Get
        End Property

        Public ReadOnly Property OneWeekLimitOrderAvaliable() As Boolean
            Get
                Return Bool(TableValue(SystemSettingDT, "OneWeekLimitOrderAvaliable"))
            End Get
        End Property

        ''' <summary>Trading-system date (SystemSettingDT).</summary>
        Public ReadOnly Property SystemDate() As Date
            Get
                Dim v As Object = TableValue(SystemSettingDT, "SystemDate")
                If v Is Nothing OrElse v Is DBNull.Value Then Return Date.Today
                Return CDate(v).Date
            End Get
        End Property

        ''' <summary>The system date as yyyy-MM-dd.</summary>
        Public ReadOnly Property SystemDateS() As String
            Get
                Return SystemDate.ToString("yyyy-MM-dd", CultureInfo.InvariantCulture)
            End Get
        End Property
#End Region

#Region "Helpers"
        Private Function PositionPandL(ByVal i As Integer, ByVal dr As DataRow, ByVal closePrice As Decimal) As Decimal
            Return PandL(i, Bool(dr(TBuyorSell)), Dec(dr(TPrice)), closePrice, Dec(dr(TLots)))
        End Function

        ''' <summary>
        ''' Amount in the product's quote currency to the account currency through its cross product:
        ''' times the cross price when the cross is quoted in it (EURGBP via GBPUSD), divided when the
        ''' cross quotes it (USDJPY).
        ''' </summary>
        Private Function ToAccountCurrency(ByVal i As Integer, ByVal amount As Decimal) As Decimal
            Dim product As String = CStr(PriceDT.Rows(i)("ProductName")).Trim()
            Dim cross As String = GetCrossProduct(product)
            Dim ci As Integer = GetProductIndex(cross)
            If cross = "" OrElse ci < 0 OrElse product.Length < 6 Then Return amount
            Dim quote As String = product.Substring(product.Length - 3)
            Dim cp As Decimal = Dec(ProductValue(ci, "Price"))
            If cross.StartsWith(quote, StringComparison.OrdinalIgnoreCase) Then Return amount * cp
            If cross.EndsWith(quote, StringComparison.OrdinalIgnoreCase) AndAlso cp <> 0 Then Return amount / cp
            Return amount
        End Function

        ''' <summary>Source price (or High/Low) plus the group's spread: the odd point goes to the ask side.</summary>
        Private Function DealingPrice(ByVal i As Integer, ByVal isAsk As Boolean, ByVal group As DataTable, ByVal priceColumn As String) As Decimal
            If i < 0 OrElse PriceDT Is Nothing OrElse i >= PriceDT.Rows.Count Then Return 0
            Dim source As Decimal = Dec(ProductValue(i, priceColumn))
            Dim spread As Integer = CInt(Dec(GroupValue(group, i, "Spread")))
            Dim bidSide As Integer = spread \ 2
            If isAsk Then Return AddCurrencyPoint(i, source, spread - bidSide)
            Return AddCurrencyPoint(i, source, -bidSide)
        End Function

        Private Function FormatPrice(ByVal i As Integer, ByVal price As Decimal) As String
            Dim d As Integer = DigitNum(i)
            Return price.ToString(If(d <= 0, "0", "0." & New String("0"c, d)), CultureInfo.InvariantCulture)
        End Function

        Private Function PointsPerUnit(ByVal i As Integer) As Decimal
            Dim p As Decimal = 1
            For k As Integer = 1 To DigitNum(i)
                p *= 10
            Next
            Return p
        End Function

        Private Function ProductValue(ByVal i As Integer, ByVal column As String) As Object
            If PriceDT Is Nothing OrElse i < 0 OrElse i >= PriceDT.Rows.Count Then Return DBNull.Value
            Return PriceDT.Rows(i)(column)
        End Function

        ''' <summary>The group's row for product i: the row naming the product.</summary>
        Private Function GroupValue(ByVal group As DataTable, ByVal i As Integer, ByVal column As String) As Object
            If group Is Nothing OrElse PriceDT Is Nothing OrElse i < 0 OrElse i >= PriceDT.Rows.Count Then Return DBNull.Value
            Dim product As Object = PriceDT.Rows(i)("ProductName")
            For Each r As DataRow In group.Rows
                If SameText(r("ProductName"), product) Then Return r(column)
            Next
            Return DBNull.Value
        End Function

        Private Function NamedGroup(ByVal name As String) As DataTable
            Return If(GetGroup(name), ProductSettingDT)
        End Function

        Private Function ClientGroup(ByVal userName As String) As DataTable
            Dim r As DataRow = GetClientDR(userName)
            If r Is Nothing OrElse r("GroupName") Is DBNull.Value Then Return ProductSettingDT
            Return NamedGroup(CStr(r("GroupName")))
        End Function

        Private Function ClientValue(ByVal column As String) As Object
            Dim r As DataRow = GetClientDR("")
            If r Is Nothing OrElse Not ClientDT.Columns.Contains(column) Then Return DBNull.Value
            Return r(column)
        End Function

        Private Shared Function TableValue(ByVal t As DataTable, ByVal column As String) As Object
            If t Is Nothing OrElse t.Rows.Count = 0 OrElse Not t.Columns.Contains(column) Then Return DBNull.Value
            Return t.Rows(0)(column)
        End Function

        Private Shared Function SameText(ByVal a As Object, ByVal b As Object) As Boolean
            If a Is Nothing OrElse a Is DBNull.Value OrElse b Is Nothing OrElse b Is DBNull.Value Then Return False
            Return String.Equals(CStr(a).Trim(), CStr(b).Trim(), StringComparison.OrdinalIgnoreCase)
        End Function

        Private Shared Function Dec(ByVal v As Object) As Decimal
            If v Is Nothing OrElse v Is DBNull.Value Then Return 0
            If TypeOf v Is String Then
                Dim d As Decimal
                If Decimal.TryParse(CStr(v), NumberStyles.Any, CultureInfo.InvariantCulture, d) Then Return d
                Return 0
            End If
            Return CDec(v)
        End Function

        Private Shared Function Bool(ByVal v As Object) As Boolean
            If v Is Nothing OrElse v Is DBNull.Value Then Return False
            Return CBool(v)
        End Function
#End Region
    End Class

End Namespace
