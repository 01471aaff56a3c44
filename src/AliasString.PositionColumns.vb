' Holds public shared strings used as column names and lookup keys for position and
' profit-and-loss tables. Every value equals its own field name, so a column created with one of
' these can be found by the same text anywhere. The members are shared fields rather than
' constants, so an assignment to one at run time changes the key for every later reader.
Partial Public Class AliasString
    ''' <summary>
    ''' Code looks columns up by these strings, so a changed value must also be changed wherever
    ''' that same text was already stored in existing tables.
    ''' </summary>
    Public Shared CurrencySum As String = "CurrencySum"
    Public Shared CurrencyLots As String = "CurrencyLots"
    Public Shared lastPrice As String = "lastPrice"
    Public Shared Lots As String = "Lots"
    Public Shared PLCCY As String = "PLCCY"
    Public Shared ByInPrice As String = "ByInPrice" 'byin price
    Public Shared SellOutPrice As String = "SellOutPrice" 'sellout price
    Public Shared ByInLots As String = "ByInLots" 'byin Lots
    Public Shared SellOutLots As String = "SellOutLots" 'sellout Lots
    Public Shared UnSettledByInLots As String = "UnSettledByInLots"
    Public Shared UnSettledSellOutLots As String = "UnSettledSellOutLots"
    Public Shared Date_SellOut As String = "Date_SellOut"
    Public Shared Date_ByIn As String = "Date_ByIn"
    Public Shared Price_buy As String = "Price_buy"
    Public Shared Price_sell As String = "Price_sell"
    Public Shared Price_In As String = "Price_In"
    Public Shared Lots_MarginRequired As String = "Lots_MarginRequired"
    Public Shared Price_Out As String = "Price_Out"
    Public Shared Lots_BuyIn As String = "Lots_BuyIn"
    Public Shared Lots_SellOut As String = "Lots_SellOut"
    Public Shared NonSettledLots As String = "NonSettledLots"
    Public Shared PreBalance As String = "PreBalance"
    Public Shared TotalPandLUptoDate As String = "TotalPandLUptoDate"
    Public Shared PandLControl As String = "PandLControl"
    Public Shared NowPandLControl As String = "NowPandLControl"
    Public Shared CurrentPriceControl As String = "CurrentPriceControl"
    Public Shared NetAdjust As String = "NetAdjust"
    Public Shared Pliq_Out As String = "Pliq_Out"
    Public Shared Pliq_ByIn As String = "Pliq_ByIn"
    Public Shared Remark As String = "Remark"
    Public Shared No As String = "No"

End Class
