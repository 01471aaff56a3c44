' Replacement for the vendor's FXClientUDLL: the FXMessageG messages that travel between the client and the
' dealing / price server (see Wire.vb for how they are written). Public fields only, so the wire codec can copy them.
Imports Silverlight

Namespace FXClientUDLL.FXMessageG

    ''' <summary>Base of every message; Send accepts any object, this only groups them.</summary>
    Public MustInherit Class FXMessage
    End Class

#Region "Client to server"
    Public Class Login
        Inherits FXMessage
        Public UserName As String
        Public Password As String
    End Class

    Public Class NewLimitOrder
        Inherits FXMessage
        ''' <summary>InputStrings of the LimitOrder fields, in field order (SF.PackToInputStringToArray).</summary>
        Public InputString As String()
    End Class

    Public Class NewStopLimit
        Inherits FXMessage
        Public TransactionNumber As Long
        Public InputString As String()
    End Class

    Public Class CancelLimitR
        Inherits FXMessage
        Public Response As Boolean
        ''' <summary>Position the stop belongs to; -1 = a normal limit order.</summary>
        Public TransactionNumber As Long
        Public LimitOrder As Long
    End Class

    Public Class TransactionWantConfirm
        Inherits FXMessage
        Public Currency As String
        Public PliqTransacionNumber As Long
        Public Price As Decimal
        Public SourcePrice As Decimal
        Public Amount As Decimal
        Public Safe As Decimal
        Public BuyOrSell As Boolean
        Public User_id As String
        Public TransactionType As ISEnumAutoNewPliq.AutoNewPliqtSatus
        Public IgnoreMargin As Boolean
    End Class

    Public Class QuoteCancel
        Inherits FXMessage
    End Class

    Public Class QuoteTimeOut
        Inherits FXMessage
    End Class

    Public Class StartQuote
        Inherits FXMessage
        Public AskPrice As Decimal
        Public BidPrice As Decimal
        Public BuyOrSell As Boolean
        Public Currency As String
        Public SourcePrice As Decimal
    End Class

    Public Class ChangePassowrd
        Inherits FXMessage
        Public password As String
    End Class

    Public Class RequestPrice
        Inherits FXMessage
        Public NumberOfHistorical As Integer
        Public Product As String
        ''' <summary>OneMin, FiveMin, FifteenMin, ThirtyMin, OneHour, OneDay, OneWeek, OneMonth or Tick.</summary>
        Public Period As String
    End Class

    Public Class RemoveAllPrice
        Inherits FXMessage
    End Class
#End Region

#Region "Server to client"
    Public Class LoginVerifyResult
        Inherits FXMessage
        Public OK As Boolean
        Public ProductPosition As DataTable
    End Class

    Public Class DuplicateKick
        Inherits FXMessage
    End Class

    Public Class ChangePasswordResult
        Inherits FXMessage
        Public OK As Boolean
    End Class

    Public Class TransactionDealByDealerClient
        Inherits FXMessage
        Public Result As TransactionReturn
        Public TransactionNumber As Long
        Public Product As String
        Public Price As Decimal
        Public BuyOrSell As Boolean
        Public Lots As Decimal
    End Class

    Public Class NewLimitOrderResult
        Inherits FXMessage
        Public Result As LimitOrderReturn
    End Class

    Public Class CancelLimitResult
        Inherits FXMessage
        Public SuccessDeletedReached As LimitOrderReturn
    End Class

    Public Class CancelLimitResultNew
        Inherits FXMessage
        Public Result As LimitOrderReturn
    End Class

    Public Class EditLimitOrderResultNew
        Inherits FXMessage
        Public Result As LimitOrderReturn
    End Class

    Public Class RemoveAllPriceSuccess
        Inherits FXMessage
    End Class
#End Region

    ''' <summary>OK, Success and NotProcessed all mean "passed" to the callers, so they share 0.</summary>
    Public Enum LimitOrderReturn
        OK = 0
        Success = 0
        NotProcessed = 0
        Unknown = 1
        UserNotExist
        NotEnoughMargin
        LimitOrderNumberShouldBeZero
        LimitOrderNumberNotFound
        OrderTypeShouldBeEmpty
        ProductNotExist
        ProductNotAvaliable
        ProductNotAllowLimitOrder
        ProductNotAllowAdvancedLimitOrder
        ProductNotAllowOneDayLimitOrder
        ProductNotAllowOneWeekLimitOrder
        GroupNotAllowLimitOrder
        GroupNotAllowAdvancedLimitOrder
        GroupNotAllowOneDayLimitOrder
        GroupNotAllowOneWeekLimitOrder
        SystemNotAllowLimitOrder
        SystemNotAllowAdvancedLimitOrder
        SystemNotAllowOneDayLimitOrder
        SystemNotAllowOneWeekLimitOrder
        PliqTransactionNumberNotFound
        PliqBuyorSellError
        UpperLimitOrLowerLimitMustHaveValue
        UpperAndLowerLimitDontHaveStopLossOrStopProfit
        StopLossOrStopProfitCannotBePliqLimitOrder
        StopLimitDontHaveStopLossOrStopProfit
        StopLimitOnlyHasUpperOrLower
        StopLimitOnlySupportPliqLimitOrderType
        MustEditUpperLimitOnly
        MustEditLowerLimitOnly
        UpperLimitMustNumber
        UpperLimitTooFarFromMarket
        UpperLimitTooCloseFromMarket
        LowerLimitMustNumber
        LowerLimitTooFarFromMarket
        LowerLimitTooCloseFromMarket
        StopProfitMustNumber
        StopProfitTooFarFromLimit
        StopProfitTooCloseFromLimit
        StopLossMustNumber
        StopLossTooFarFromLimit
        StopLossTooCloseFromLimit
        LotsNumberNotValid
        CannotCancelOrEditWhenStatusIsNotPending
        ReachStatusInvalid
        ReachStatusNotExist
        DurationInvalid
        LimitOrderTypeInvalid
        StopLimitCannotChangeToNormalLimit
        NormalLimitCannotChangeToStopLimit
        NormalLimitDontSupportPliqLimitOrderType
        NewLimitOrderRejected
        DeleteLimitOrderRejected
        EditLimitOrderRejected
        NewLimitOrderVerifying
        DeleteLimitOrderVerifying
        EditLimitOrderVerifying
        CannotOperateLimitOrderWhileVerifying
    End Enum

    ''' <summary>OK and Success are the same "deal done" code.</summary>
    Public Enum TransactionReturn
        OK = 0
        Success = 0
        Unknown = 1
        DealRejected
        OverSafe
        LargeDifferentFromCurrentPrice
        NotEnoughMargin
        DealStop
        TradingLimitExcess
        NotEnoughMarginInLimitOrder
        TradingLimitExcessInLimitOrder
        AccountLock
        NotEnoughLotsForPliq
        PriceInconsistent
        ProductNotAvaliable
        LotsIncorrectWithMultiplier
        LotsIncorrectWithMaxLots
        LotsIncorrectWithMinLots
        UserNotFound
        OtherRequestIsWaiting
        TransactionTypeWrong
        GroupPositionLockNotAllow
        ProductPositionLockNotAllow
    End Enum

End Namespace
