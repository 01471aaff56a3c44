' Localized interface text, held as shared string arrays with one element for each of three
' languages, picked elsewhere by a language index. The login, status, account, validation, popup
' and line-panel texts are ordered Simplified, Traditional, English, while the chart context-menu
' texts are ordered English, Traditional, Simplified, which is the 0, 1, 2 order that
' Helper.ProductSixArray uses. Adding a language means extending every array at the same position
' in that array's own order.
Imports FXClientUDLL
Public Class LanguageWord
#Region "登录界面文字"
    ''' <summary>
    ''' Login screen labels, ordered Simplified, Traditional, English.
    ''' </summary>
    Public Shared UserName As String() = {"用户名:", "用戶名:", "UserName:"}
    Public Shared PassWord As String() = {"密码:", "密碼:", "PassWord:"}
    Public Shared Demo As String() = {"模拟登录", "模擬登錄", "DemoLogin"}
    Public Shared Real As String() = {"真实登录", "真實登錄", "RealLogin"}
    Public Shared Cancel As String() = {"取消", "取消", "Cancel"}
    Public Shared LoginError As String() = {"同一用户己登入", "同壹用戶已登", "The same user has logged in"}
#End Region

    Public Shared UserReport As String() = {"用户代号:", "用戶代號:", "UserCode:"}
    Public Shared ConnectSatate As String() = {"连接状态:", "連接狀態:", "ConnectSatate:"}

    Public Shared nonsettled As String() = {"未平仓合约", "未平倉合約", "open commitment"}
    Public Shared nonsettledcount As String() = {"未平仓总览", "未平倉總覽", "Open Directory "}
    Public Shared settled As String() = {"平仓合约", "平倉合約", "contract for settlement "}

#Region "账户信息页面"
    ''' <summary>
    ''' Trade direction words, in the same Simplified, Traditional, English order.
    ''' </summary>
    Public Shared buy As String() = {"买", "買", "Buy"}
    Public Shared sell As String() = {"卖", "賣", "Sell"}

#End Region

#Region "Public文字"
    ''' <summary>
    ''' These English entries are the same codes as LLGUSD and LLSUSD in Helper's product tables.
    ''' </summary>
    Public Shared productnameG As String() = {"伦敦金/美元", "倫敦金/美元", "LLGUSD"}
    Public Shared productnameS As String() = {"伦敦银/美元", "倫敦銀/美元", "LLSUSD"}
#End Region

#Region "系统性提示"
    ''' <summary>
    ''' Input validation messages for numeric fields, in Simplified, Traditional, English order.
    ''' </summary>
    Public Shared ZerroZm As String() = {"请输入数字", "請輸入數字", "Please input Number"}
    Public Shared ZerroZm2 As String() = {"请输入0.01的倍数", "請輸入0.01的倍數", "Please input the multiples of 0.01"}
    Public Shared ZerroZm3 As String() = {"请输入非零的数", "請輸入非零的數", "Please enter a non-zero number"}
    Public Shared ZerroZm4 As String() = {"请输入0.1的倍数", "請輸入0.1的倍數", "Please input the multiples of 0.1"}
    ''' <summary>
    ''' ZerroZm5 and ZerroZm6 hold sentence fragments, "please input" and "the multiples of", rather
    ''' than complete messages.
    ''' </summary>
    Public Shared ZerroZm5 As String() = {"请输入", "請輸入", "Please input"}
    Public Shared ZerroZm6 As String() = {"的倍数", "的倍數", "the multiples of"}
    Public Shared ZerroZm7 As String() = {"请输入大于零的数", "請輸入大于零的數", "Please enter a number greater than 0"}
    Public Shared ZerroZm8 As String() = {"", "", ""}
#End Region

#Region "弹出窗体"
    Public Shared loginout As String() = {"你确定要登出吗?", "你確定要登出嗎?", "Are you sure you want to log out what"}
#End Region


#Region "折线设置面板"
    Public Shared MyAuto As String() = {"自动", "自動", "Auto"}
    Public Shared Wating As String() = {"等待中", "等待中", "In waiting"}
#End Region

#Region "图表右键"
    ''' <summary>
    ''' From here on the order is English, Traditional, Simplified, unlike the regions above, so an
    ''' index taken from one region does not select the same language in the other.
    ''' </summary>
    Public Shared FiveMin As String() = {"FiveMin", "五分鐘", "五分钟"}
    Public Shared FifteenMin As String() = {"FifteenMin", "十五分鐘", "十五分钟"}
    Public Shared ThirtyMin As String() = {"ThirtyMin", "三十分鐘", "三十分钟"}
    Public Shared OneHour As String() = {"OneHour", "一小時", "一小时"}
    Public Shared OneMonth As String() = {"OneMonth", "一個月", "一个月"}
    Public Shared OneMin As String() = {"OneMin", "一分鐘", "一分钟"}
    Public Shared PriceRecord As String() = {"Price Record", "價格記錄", "价格记录"}
    Public Shared AddIndicatorSet As String() = {"TechnicalAnalysis", "技術分析", "技术分析"}
    Public Shared AddLineStudySet As String() = {"AssistantLines", "輔助線", "辅助线"}
    Public Shared ThreeLineBreak As String() = {"Three Line Break", "三值圖", "三值图"}
    Public Shared HeikinAshi As String() = {"Heikin-Ashi", "燭圖", "烛图"}
    Public Shared Renko As String() = {"Renko", "磚形圖", "砖形图"}
    Public Shared PointFigure As String() = {"Point&Figure", "XO圖", "XO图"}
    Public Shared Kagi As String() = {"Kagi", "折線圖", "折线图 "}
    Public Shared standard As String() = {"standard", "標准圖", "标准图"}
    Public Shared NormalCursor As String() = {"Normal Cursor", "正常鼠標", "正常鼠标"}
    Public Shared ShowDarvasBox As String() = {"Show/Hide DarvasBox", "顯示/隱藏達瓦斯盒", "显示/隐藏达瓦斯盒"}
    Public Shared DeleteAll As String() = {"Delete All", "全部刪除", "全部删除"}
    Public Shared TradeLine As String() = {"Show/Hide TradeLine", "顯示/隱藏交易線", "显示/隐藏交易线"}
    Public Shared LimitLine As String() = {"Show/Hide LimitLine", "顯示/隱藏限價線", "显示/隐藏限价线"}
    Public Shared ColorPick As String() = {"Color Picked panel", "拾色板", "拾色板"}
    Public Shared Customizebar As String() = {"Show/Hide Toolbars", "顯示/隱藏工具條", "显示/隐藏工具条"}
    Public Shared UpperColor As String() = {"Upper Color", "上漲顔色", "上涨颜色"}
    Public Shared DownColor As String() = {"Down Color", "下跌顔色", "下跌颜色"}
    Public Shared BackColor As String() = {"BackGround Color", "背景顔色", "背景颜色"}
    Public Shared Bar As String() = {"Toolbars", "工具條", "工具条"}
    Public Shared More As String() = {"More..", "更多..", "更多.."}
#End Region
End Class
