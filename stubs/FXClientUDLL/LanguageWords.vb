' Replacement for the vendor's FXClientUDLL: the language words (SF.LW), the date format provider and
' SF.CalculatePerformance. Every word holds three texts: 0 English, 1 Traditional Chinese, 2 Simplified Chinese.
Imports System.Globalization

Namespace FXClientUDLL

    Partial Public Class SF

        ''' <summary>Gregorian, culture-independent format for the yyyy-MM-dd dates sent in queries.</summary>
        Public Shared Function GetDateCalendarFormat() As IFormatProvider
            Return CultureInfo.InvariantCulture.DateTimeFormat
        End Function

        ''' <summary>Marker object the statement code creates; it carries no state.</summary>
        Public Class CalculatePerformance
            Public Sub New()
            End Sub
        End Class

        Public Class LW
            ''' <summary>Language of the words: 0 English, 1 Traditional Chinese, 2 Simplified Chinese.</summary>
            Public Shared L As Integer = 0
            ''' <summary>Separator between a caption and its value in messages.</summary>
            Public Shared M As String = ": "

#Region "Captions and column titles"
            Public Shared AccountBalance As String() = {"Account Balance", "帳戶結餘", "账户结余"}
            Public Shared Adjustment As String() = {"Adjustment", "調整", "调整"}
            Public Shared Balance As String() = {"Balance", "結餘", "结余"}
            Public Shared Buy As String() = {"Buy", "買入", "买入"}
            Public Shared BuyIn As String() = {"Buy In", "買入", "买入"}
            Public Shared BuyLots As String() = {"Buy Lots", "買入手數", "买入手数"}
            Public Shared BuyOrSell As String() = {"Buy/Sell", "買/賣", "买/卖"}
            Public Shared BuyPrice As String() = {"Buy Price", "買入價", "买入价"}
            Public Shared Commission As String() = {"Commission", "佣金", "佣金"}
            Public Shared DealPrice As String() = {"Deal Price", "成交價", "成交价"}
            Public Shared Delete As String() = {"Delete", "刪除", "删除"}
            Public Shared DeleteByClient As String() = {"Deleted by Client", "客戶刪除", "客户删除"}
            Public Shared DeleteByDealer As String() = {"Deleted by Dealer", "交易員刪除", "交易员删除"}
            Public Shared DeleteByPliq As String() = {"Deleted by Liquidation", "平倉刪除", "平仓删除"}
            Public Shared Equity As String() = {"Equity", "資產淨值", "资产净值"}
            Public Shared FloatingPandL As String() = {"Floating P&L", "浮動盈虧", "浮动盈亏"}
            Public Shared Good As String() = {"Good", "良好", "良好"}
            Public Shared Interest As String() = {"Interest", "利息", "利息"}
            Public Shared Lots As String() = {"Lots: ", "手數：", "手数："}
            Public Shared Lower As String() = {"Lower Limit Reached", "到達下限", "到达下限"}
            Public Shared LowerLimitPrice As String() = {"Lower Limit Price", "下限價", "下限价"}
            Public Shared MarginRequired As String() = {"Margin Required", "所需保證金", "所需保证金"}
            Public Shared NetDeposit As String() = {"Net Deposit", "淨存款", "净存款"}
            Public Shared NetLots As String() = {"Net Lots", "淨手數", "净手数"}
            Public Shared NewOrder As String() = {"New Order", "新單", "新单"}
            Public Shared NonSettledContract As String() = {"Open Positions", "未平倉合約", "未平仓合约"}
            Public Shared NonSettledLots As String() = {"Open Lots", "未平倉手數", "未平仓手数"}
            Public Shared NowPrice As String() = {"Current Price", "現價", "现价"}
            Public Shared OK As String() = {"OK", "確定", "确定"}
            Public Shared OKStatus As String() = {"Status", "狀態", "状态"}
            Public Shared OneDay As String() = {"One Day", "一天", "一天"}
            Public Shared OneWeek As String() = {"One Week", "一星期", "一星期"}
            Public Shared PandL As String() = {"P&L", "盈虧", "盈亏"}
            Public Shared Percentage As String() = {"Percentage", "百分比", "百分比"}
            Public Shared Pliq As String() = {"Liquidate", "平倉", "平仓"}
            Public Shared PreBalance As String() = {"Previous Balance", "上日結餘", "上日结余"}
            Public Shared Price As String() = {"Price", "價格", "价格"}
            Public Shared PrivateMessage As String() = {"Private Message", "私人訊息", "私人信息"}
            Public Shared Product As String() = {"Product", "產品", "产品"}
            Public Shared PublicInformation As String() = {"Public Information", "公告", "公告"}
            Public Shared Sell As String() = {"Sell", "賣出", "卖出"}
            Public Shared SellLots As String() = {"Sell Lots", "賣出手數", "卖出手数"}
            Public Shared SellOut As String() = {"Sell Out", "賣出", "卖出"}
            Public Shared SellPrice As String() = {"Sell Price", "賣出價", "卖出价"}
            Public Shared SettledContract As String() = {"Settled Positions", "已平倉合約", "已平仓合约"}
            Public Shared SettledCount As String() = {"Settled Lots", "已平倉手數", "已平仓手数"}
            Public Shared SpotPrice As String() = {"Spot Price", "即時價", "即时价"}
            Public Shared Statement As String() = {"Account Statement", "結單", "结单"}
            Public Shared StopProfit As String() = {"Take Profit", "止賺", "止盈"}
            Public Shared StopLoss As String() = {"Stop Loss", "止蝕", "止损"}
            Public Shared StopSimple As String() = {"Stop", "止蝕/止賺", "止损/止盈"}
            Public Shared SystemDate As String() = {"System Date", "系統日期", "系统日期"}
            Public Shared TransactionNumber As String() = {"Transaction No.", "交易編號", "交易编号"}
            Public Shared Upper As String() = {"Upper Limit Reached", "到達上限", "到达上限"}
            Public Shared UpperLimitPrice As String() = {"Upper Limit Price", "上限價", "上限价"}
            Public Shared User_id As String() = {"User ID", "用戶編號", "用户编号"}
            Public Shared ValidMargin As String() = {"Usable Margin", "可用保證金", "可用保证金"}
#End Region

#Region "Messages"
            Public Shared AccountLock As String() = {"The account is locked.", "帳戶已被鎖定。", "账户已被锁定。"}
            Public Shared CannotCancelOrEditWhenStatusIsNotPending As String() = {"Only a pending order can be cancelled or edited.", "只可取消或修改等待中的限價單。", "只可取消或修改等待中的限价单。"}
            Public Shared CannotOperateLimitOrderWhileVerifying As String() = {"The order cannot be changed while it is being verified.", "限價單審核中，暫不能操作。", "限价单审核中，暂不能操作。"}
            Public Shared ChangingIsSuccess As String() = {"The password has been changed.", "密碼修改成功。", "密码修改成功。"}
            Public Shared ConnectingServerErrorContactyourProvider As String() = {"Error connecting to the server. Please contact your provider.", "連接伺服器出錯，請聯絡您的服務商。", "连接服务器出错，请联系您的服务商。"}
            Public Shared ConnectTo As String() = {"Connection to ", "連接 ", "连接 "}
            Public Shared UnsuccesssfulSystemMessage As String() = {" was unsuccessful. Please try again later.", " 不成功，請稍後再試。", " 不成功，请稍后再试。"}
            Public Shared CreateAdvanceLimitOrder As String() = {"The advanced limit order has been placed.", "進階限價單已建立。", "高级限价单已建立。"}
            Public Shared CreatingLimitOrderIsFail As String() = {"Placing the limit order failed.", "建立限價單失敗。", "建立限价单失败。"}
            Public Shared CreatingLimitOrderIsSuccess As String() = {"The limit order has been placed.", "建立限價單成功。", "建立限价单成功。"}
            Public Shared DealFail As String() = {"Deal failed", "交易失敗", "交易失败"}
            Public Shared DealRejected As String() = {"The deal was rejected.", "交易被拒絕。", "交易被拒绝。"}
            Public Shared DealStop As String() = {"Dealing is stopped.", "暫停交易。", "暂停交易。"}
            Public Shared DeleteLimitOrderRejected As String() = {"Deleting the limit order was rejected.", "刪除限價單被拒絕。", "删除限价单被拒绝。"}
            Public Shared DeleteLimitOrderVerifying As String() = {"Deleting the limit order is being verified.", "刪除限價單審核中。", "删除限价单审核中。"}
            Public Shared DeletingLimitOrderIsFail As String() = {"Deleting the limit order failed.", "刪除限價單失敗。", "删除限价单失败。"}
            Public Shared DeletingLimitOrderIsSuccess As String() = {"The limit order has been deleted.", "刪除限價單成功。", "删除限价单成功。"}
            Public Shared Disconnected As String() = {"The connection has been lost.", "連線已中斷。", "连接已中断。"}
            Public Shared EditingLimitOrderIsSuccess As String() = {"The limit order has been changed.", "修改限價單成功。", "修改限价单成功。"}
            Public Shared EditLimitOrderRejected As String() = {"Changing the limit order was rejected.", "修改限價單被拒絕。", "修改限价单被拒绝。"}
            Public Shared EditLimitOrderVerifying As String() = {"Changing the limit order is being verified.", "修改限價單審核中。", "修改限价单审核中。"}
            Public Shared GroupNotAllowAdvancedLimitOrder As String() = {"Your group does not allow advanced limit orders.", "您的組別不允許進階限價單。", "您的组别不允许高级限价单。"}
            Public Shared GroupNotAllowLimitOrder As String() = {"Your group does not allow limit orders.", "您的組別不允許限價單。", "您的组别不允许限价单。"}
            Public Shared GroupNotAllowOneDayLimitOrder As String() = {"Your group does not allow one-day limit orders.", "您的組別不允許當日限價單。", "您的组别不允许当日限价单。"}
            Public Shared GroupNotAllowOneWeekLimitOrder As String() = {"Your group does not allow one-week limit orders.", "您的組別不允許一星期限價單。", "您的组别不允许一星期限价单。"}
            Public Shared GroupPositionLockNotAllow As String() = {"Positions of your group are locked.", "您的組別持倉已被鎖定。", "您的组别持仓已被锁定。"}
            Public Shared LargeDifferentFromCurrentPrice As String() = {"The price differs too much from the current price.", "價格與現價相差太大。", "价格与现价相差太大。"}
            Public Shared LimitOrderNumberNotFound As String() = {"The limit order number was not found.", "找不到限價單編號。", "找不到限价单编号。"}
            Public Shared LimitOrderNumberShouldBeZero As String() = {"A new limit order must not have a number.", "新限價單不應有編號。", "新限价单不应有编号。"}
            Public Shared LotNumberInputIncorrectly As String() = {"The lots are entered incorrectly.", "手數輸入不正確。", "手数输入不正确。"}
            Public Shared LotShouldBeLargerThan As String() = {"The lots must be at least ", "手數不可少於 ", "手数不可少于 "}
            Public Shared LotShouldbeNumeric As String() = {"The lots must be a number.", "手數必須為數字。", "手数必须为数字。"}
            Public Shared LotShouldBePositiveNumber As String() = {"The lots must be a positive number.", "手數必須為正數。", "手数必须为正数。"}
            Public Shared LotShouldbeTheMultiplierOf1 As String() = {"The lots must be a multiple of ", "手數必須為 ", "手数必须为 "}
            Public Shared LotShouldbeTheMultiplierOf2 As String() = {".", " 的倍數。", " 的倍数。"}
            Public Shared LotShouldNotBeLargerThan As String() = {"The lots must not be more than ", "手數不可多於 ", "手数不可多于 "}
            Public Shared LotsIncorrectWithMaxLots As String() = {"The lots are more than the maximum.", "手數超過上限。", "手数超过上限。"}
            Public Shared LotsIncorrectWithMinLots As String() = {"The lots are less than the minimum.", "手數少於下限。", "手数少于下限。"}
            Public Shared LotsIncorrectWithMultiplier As String() = {"The lots are not a multiple of the lot step.", "手數不是每手單位的倍數。", "手数不是每手单位的倍数。"}
            Public Shared LotsNumberNotValid As String() = {"The lots are not valid.", "手數無效。", "手数无效。"}
            Public Shared LowerLimitMustNumber As String() = {"The lower limit must be a number.", "下限價必須為數字。", "下限价必须为数字。"}
            Public Shared LowerLimitTooCloseFromMarket As String() = {"The lower limit is too close to the market price.", "下限價太接近市價。", "下限价太接近市价。"}
            Public Shared LowerLimitTooFarFromMarket As String() = {"The lower limit is too far from the market price.", "下限價離市價太遠。", "下限价离市价太远。"}
            Public Shared MustEditLowerLimitOnly As String() = {"Only the lower limit can be changed.", "只可修改下限價。", "只可修改下限价。"}
            Public Shared MustEditUpperLimitOnly As String() = {"Only the upper limit can be changed.", "只可修改上限價。", "只可修改上限价。"}
            Public Shared NewLimitOrderRejected As String() = {"The new limit order was rejected.", "新限價單被拒絕。", "新限价单被拒绝。"}
            Public Shared NewLimitOrderVerifying As String() = {"The new limit order is being verified.", "新限價單審核中。", "新限价单审核中。"}
            Public Shared NormalLimitCannotChangeToStopLimit As String() = {"A normal limit order cannot become a stop order.", "普通限價單不可改為止蝕/止賺單。", "普通限价单不可改为止损/止盈单。"}
            Public Shared NormalLimitDontSupportPliqLimitOrderType As String() = {"A normal limit order cannot liquidate a position.", "普通限價單不支援平倉類型。", "普通限价单不支持平仓类型。"}
            Public Shared NotEnoughLotsForPliq As String() = {"Not enough open lots to liquidate.", "未平倉手數不足以平倉。", "未平仓手数不足以平仓。"}
            Public Shared NotEnoughMargin As String() = {"Not enough margin.", "保證金不足。", "保证金不足。"}
            Public Shared NotEnoughMarginInLimitOrder As String() = {"Not enough margin for the limit order.", "限價單保證金不足。", "限价单保证金不足。"}
            Public Shared NoUserRecordDateShouldBetweenTheAccountValidDateAndSystemDate As String() = {"No record for this user: the date must be between the account's start date and the system date.", "沒有用戶記錄：日期須在帳戶生效日與系統日期之間。", "没有用户记录：日期须在账户生效日与系统日期之间。"}
            Public Shared OrderTypeShouldBeEmpty As String() = {"The order type must be empty.", "訂單類型應為空。", "订单类型应为空。"}
            Public Shared OtherRequestIsWaiting As String() = {"Another request is waiting.", "另一請求正在等待處理。", "另一请求正在等待处理。"}
            Public Shared OverSafeFromLastDeal As String() = {"The price has moved beyond the allowed range since the quote.", "價格變動超出報價容許範圍。", "价格变动超出报价容许范围。"}
            Public Shared PliqBuyorSellError As String() = {"The liquidation must be on the opposite side of the position.", "平倉買賣方向錯誤。", "平仓买卖方向错误。"}
            Public Shared PliqTransactionNumberNotFound As String() = {"The position to liquidate was not found.", "找不到要平倉的交易編號。", "找不到要平仓的交易编号。"}
            Public Shared PriceInconsistent As String() = {"The price is inconsistent.", "價格不一致。", "价格不一致。"}
            Public Shared PriceNumberInputIncorrectly As String() = {"The price is entered incorrectly.", "價格輸入不正確。", "价格输入不正确。"}
            Public Shared PriceShouldbeNumeric As String() = {"The price must be a number.", "價格必須為數字。", "价格必须为数字。"}
            Public Shared PriceShouldBePositiveNumber As String() = {"The price must be a positive number.", "價格必須為正數。", "价格必须为正数。"}
            Public Shared ProductNotAllowAdvancedLimitOrder As String() = {"This product does not allow advanced limit orders.", "此產品不允許進階限價單。", "此产品不允许高级限价单。"}
            Public Shared ProductNotAllowLimitOrder As String() = {"This product does not allow limit orders.", "此產品不允許限價單。", "此产品不允许限价单。"}
            Public Shared ProductNotAllowOneDayLimitOrder As String() = {"This product does not allow one-day limit orders.", "此產品不允許當日限價單。", "此产品不允许当日限价单。"}
            Public Shared ProductNotAllowOneWeekLimitOrder As String() = {"This product does not allow one-week limit orders.", "此產品不允許一星期限價單。", "此产品不允许一星期限价单。"}
            Public Shared ProductNotAvaliable As String() = {"The product is not available.", "產品暫不可交易。", "产品暂不可交易。"}
            Public Shared ProductNotExist As String() = {"The product does not exist.", "產品不存在。", "产品不存在。"}
            Public Shared ProductPositionLockNotAllow As String() = {"Positions of this product are locked.", "此產品持倉已被鎖定。", "此产品持仓已被锁定。"}
            Public Shared ReachStatusInvalid As String() = {"The order status is not valid.", "限價單狀態無效。", "限价单状态无效。"}
            Public Shared StopLimitCannotChangeToNormalLimit As String() = {"A stop order cannot become a normal limit order.", "止蝕/止賺單不可改為普通限價單。", "止损/止盈单不可改为普通限价单。"}
            Public Shared StopLimitDontHaveStopLossOrStopProfit As String() = {"A stop order cannot have its own stop loss or take profit.", "止蝕/止賺單不可再設止蝕或止賺。", "止损/止盈单不可再设止损或止盈。"}
            Public Shared StopLimitOnlyHasUpperOrLower As String() = {"A stop order has either an upper or a lower limit.", "止蝕/止賺單只可設上限或下限其一。", "止损/止盈单只可设上限或下限其一。"}
            Public Shared StopLimitOnlySupportPliqLimitOrderType As String() = {"A stop order can only liquidate a position.", "止蝕/止賺單只支援平倉類型。", "止损/止盈单只支持平仓类型。"}
            Public Shared StopLossMustNumber As String() = {"The stop loss must be a number.", "止蝕價必須為數字。", "止损价必须为数字。"}
            Public Shared StopLossOrStopProfitCannotBePliqLimitOrder As String() = {"A stop loss or take profit cannot be set on a liquidating order.", "平倉限價單不可設止蝕或止賺。", "平仓限价单不可设止损或止盈。"}
            Public Shared StopLossTooCloseFromLimit As String() = {"The stop loss is too close to the limit price.", "止蝕價太接近限價。", "止损价太接近限价。"}
            Public Shared StopLossTooFarFromLimit As String() = {"The stop loss is too far from the limit price.", "止蝕價離限價太遠。", "止损价离限价太远。"}
            Public Shared StopProfitMustNumber As String() = {"The take profit must be a number.", "止賺價必須為數字。", "止盈价必须为数字。"}
            Public Shared StopProfitTooCloseFromLimit As String() = {"The take profit is too close to the limit price.", "止賺價太接近限價。", "止盈价太接近限价。"}
            Public Shared StopProfitTooFarFromLimit As String() = {"The take profit is too far from the limit price.", "止賺價離限價太遠。", "止盈价离限价太远。"}
            Public Shared SystemNotAllowAdvancedLimitOrder As String() = {"Advanced limit orders are closed now.", "系統暫不接受進階限價單。", "系统暂不接受高级限价单。"}
            Public Shared SystemNotAllowLimitOrder As String() = {"Limit orders are closed now.", "系統暫不接受限價單。", "系统暂不接受限价单。"}
            Public Shared SystemNotAllowOneDayLimitOrder As String() = {"One-day limit orders are closed now.", "系統暫不接受當日限價單。", "系统暂不接受当日限价单。"}
            Public Shared SystemNotAllowOneWeekLimitOrder As String() = {"One-week limit orders are closed now.", "系統暫不接受一星期限價單。", "系统暂不接受一星期限价单。"}
            Public Shared ThankYou As String() = {"Thank you.", "多謝。", "谢谢。"}
            Public Shared TradingLimitExcess As String() = {"The trading limit is exceeded.", "超出交易限額。", "超出交易限额。"}
            Public Shared TradingLimitExcessInLimitOrder As String() = {"The trading limit is exceeded by the limit orders.", "限價單超出交易限額。", "限价单超出交易限额。"}
            Public Shared TransactionTypeWrong As String() = {"The transaction type is wrong.", "交易類型錯誤。", "交易类型错误。"}
            Public Shared Unknown As String() = {"Unknown error.", "未知錯誤。", "未知错误。"}
            Public Shared UpperAndLowerLimitDontHaveStopLossOrStopProfit As String() = {"An order with both limits cannot have a stop loss or take profit.", "同時設上下限的限價單不可設止蝕或止賺。", "同时设上下限的限价单不可设止损或止盈。"}
            Public Shared UpperLimitMustNumber As String() = {"The upper limit must be a number.", "上限價必須為數字。", "上限价必须为数字。"}
            Public Shared UpperLimitOrLowerLimitMustHaveValue As String() = {"Enter an upper or a lower limit.", "必須輸入上限價或下限價。", "必须输入上限价或下限价。"}
            Public Shared UpperLimitTooCloseFromMarket As String() = {"The upper limit is too close to the market price.", "上限價太接近市價。", "上限价太接近市价。"}
            Public Shared UpperLimitTooFarFromMarket As String() = {"The upper limit is too far from the market price.", "上限價離市價太遠。", "上限价离市价太远。"}
            Public Shared UserIsNotFound As String() = {"The user is not found.", "找不到用戶。", "找不到用户。"}
            Public Shared UserNotExist As String() = {"The user does not exist.", "用戶不存在。", "用户不存在。"}
            Public Shared UserNotFound As String() = {"The user was not found.", "找不到用戶。", "找不到用户。"}
            Public Shared YourDealHasBeenVerified As String() = {"Deal verified.", "交易已確認。", "交易已确认。"}
#End Region
        End Class

    End Class

End Namespace
