' Holds named text values, one per public shared field, for code elsewhere to use as keys or
' aliases. Most values repeat their field name, but a few differ in case or spelling, and some
' fields share a value. The fields are mutable shared fields rather than constants, so an
' assignment anywhere changes the value for every later reader.
Partial Public Class AliasString
    Public Shared InAdjust As String = "InAdjust"
    Public Shared OutAdjust As String = "OutAdjust"
    Public Shared Balance As String = "Balance"
    Public Shared OKStatus As String = "OKStatus"
    Public Shared Floating As String = "Floating"
    Public Shared Interest As String = "Interest"
    Public Shared Percentage As String = "Percentage"
    Public Shared Equity As String = "Equity"
    Public Shared Commission As String = "Commission"
    Public Shared InDeposit As String = "InDeposit"
    Public Shared OutDeposit As String = "OutDeposit"
    Public Shared Deposit As String = "Deposit"
    Public Shared Adjust As String = "Adjust"
    Public Shared MonthlyDeposit As String = "MonthlyDeposit"
    Public Shared MonthlyAdjust As String = "MonthlyAdjust"
    Public Shared AllDeposit As String = "AllDeposit"
    Public Shared AllAdjust As String = "AllAdjust"
    'level2 group columns
    Public Shared MonthlySettled As String = "MonthlySettled"
    Public Shared MonthlyFXSettled As String = "MonthlyFXSettled"
    Public Shared MonthlyMetalSettled As String = "MonthlyMetalSettled"
    Public Shared SettledCount As String = "SettledCount"
    Public Shared NonSettledCount As String = "NonSettledCount"
    Public Shared ValidMargin As String = "ValidMargin"

    Public Shared LimitSorting As String = "LimitSorting"
    ''' <summary>
    ''' The value is "Price", not "PriceAlias", so the field name cannot be used to guess the text.
    ''' </summary>
    Public Shared PriceAlias As String = "Price"
    Public Shared BuyLots As String = "BuyLots"
    Public Shared SellLots As String = "SellLots"
    Public Shared BuyPrice As String = "BuyPrice"
    Public Shared SellPrice As String = "SellPrice"
    Public Shared NowPrice As String = "NowPrice"
    Public Shared NetLots As String = "NetLots"
    Public Shared SpotPrice As String = "SpotPrice"

    ''' <summary>
    ''' Holds the same text as BuyLots' sibling SellLots, so lookups through either field reach the
    ''' same key.
    ''' </summary>
    Public Shared SellAlias As String = "SellLots"
    Public Shared SettledLotsAlias As String = "SettledLots"
    ''' <summary>
    ''' Duplicates the value of NonSettledCount, so the two fields only stay interchangeable while
    ''' neither is reassigned.
    ''' </summary>
    Public Shared NonSettledCountS As String = "NonSettledCount"
    ''' <summary>
    ''' The trailing S in these field names is not part of their values, unlike SDepositS and
    ''' SAdjustS below.
    ''' </summary>
    Public Shared BuyCountS As String = "BuyCount"
    Public Shared SellCountS As String = "SellCount"
    Public Shared LockCountS As String = "LockCount"
    Public Shared SDepositS As String = "SDepositS"
    Public Shared SAdjustS As String = "SAdjustS"

    Public Shared Liqdate As String = "Liqdate"
    Public Shared Count As String = "Count"
    Public Shared StopProfit As String = "StopProfit"
    Public Shared StopLoss As String = "StopLoss"
    ''' <summary>
    ''' PandL, Pliq and Color hold lowercase text, unlike most fields here, so any case-sensitive
    ''' comparison must use this exact spelling.
    ''' </summary>
    Public Shared PandL As String = "pandl"
    Public Shared WrongPasswordChanges As String = "WrongPasswordChanges"
    Public Shared Pliq As String = "pliq"
    Public Shared Color As String = "color"

    ''' <summary>
    ''' 买信号开仓变量
    ''' </summary>
    ''' <remarks></remarks>
    Public Shared GIGBuy As String = "Buy"
    ''' <summary>
    ''' 卖信号开仓变量
    ''' </summary>
    ''' <remarks></remarks>
    Public Shared GIGSell As String = "Sell"
    Public Shared SmallTransactionNumberAlias As String = "SmallTransactionNumber"
    Public Shared SmallBuyTransactionNumberAlias As String = "SmallBuyTransactionNumber"
    Public Shared SmallSellTransactionNumberAlias As String = "SmallSellTransactionNumber"
    Public Shared SmallFinalTransactionNumberAlias As String = "SmallFinalTransactionNumber"
    Public Shared SmallPliqTransactionNumberAlias As String = "SmallPliqTransactionNumber"

    Public Shared Seq As String = "Seq"
    ''' <summary>
    ''' Repeats the value of Commission, so both fields name the same key.
    ''' </summary>
    Public Shared CommissionAlias As String = "Commission"

End Class
