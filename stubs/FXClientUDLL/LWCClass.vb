' Replacement for the vendor's FXClientUDLL: LWCClass, the chart menu and tooltip words in three
' languages (0 English, 1 Traditional Chinese, 2 Simplified Chinese) and the indicator captions.
Imports System.Collections.Generic

Namespace FXClientUDLL

    Public Class LWCClass
        Public TrendLine As String() = {"Trend Line", "趨勢線", "趋势线"}
        Public HorizontalLine As String() = {"Horizontal Line", "水平線", "水平线"}
        Public SpeedLines As String() = {"Speed Lines", "速度線", "速度线"}
        Public GannFan As String() = {"Gann Fan", "江恩角度線", "江恩角度线"}
        Public QuadrantLines As String() = {"Quadrant Lines", "四分位線", "四分位线"}
        Public Arcs As String() = {"Fibonacci Arcs", "斐波那契弧線", "斐波那契弧线"}
        Public Fan As String() = {"Fibonacci Fan", "斐波那契扇形線", "斐波那契扇形线"}
        Public Retracements As String() = {"Fibonacci Retracements", "斐波那契回調線", "斐波那契回调线"}
        Public TimeZones As String() = {"Fibonacci Time Zones", "斐波那契時間週期", "斐波那契时间周期"}
        Public ErrorChannels As String() = {"Error Channels", "誤差通道", "误差通道"}
        Public TironeLevels As String() = {"Tirone Levels", "蒂羅恩水平線", "蒂罗恩水平线"}
        Public RaffRegression As String() = {"Raff Regression", "拉夫回歸通道", "拉夫回归通道"}
        Public Ellipse As String() = {"Ellipse", "橢圓", "椭圆"}
        Public Rectangle As String() = {"Rectangle", "矩形", "矩形"}
        Public Line As String() = {"Lines", "線條", "线条"}
        Public Fibonacci As String() = {"Fibonacci", "斐波那契", "斐波那契"}
        Public Channel As String() = {"Channels", "通道", "通道"}
        Public Other As String() = {"Other", "其他", "其他"}
        Public Trend As String() = {"Trend", "趨勢指標", "趋势指标"}
        Public Oscillator As String() = {"Oscillators", "震盪指標", "震荡指标"}
        Public Index As String() = {"Indices", "指數", "指数"}
        Public ShowCrossHairs As String() = {"Show Cross Hairs", "顯示十字線", "显示十字线"}
        Public ShowXGrid As String() = {"Show X Grid", "顯示縱向格線", "显示纵向网格"}
        Public ShowYGrid As String() = {"Show Y Grid", "顯示橫向格線", "显示横向网格"}
        Public ZoomIn As String() = {"Zoom In", "放大", "放大"}
        Public ZoomOut As String() = {"Zoom Out", "縮小", "缩小"}
        Public SaveAsPicture As String() = {"Save as Picture", "另存為圖片", "另存为图片"}
        Public ResetZoom As String() = {"Reset Zoom", "重設縮放", "重设缩放"}

        ''' <summary>
        ''' One caption set per chart indicator (the 63 of the chart control's catalogue, the custom
        ''' indicator left out), in the order the chart code lists them: sorted by the English name
        ''' with the default string comparer, as its Order By IndicatorRealName does.
        ''' </summary>
        Public IndicatorWords As String()()

        Private Shared ReadOnly IndicatorNames As String()() = {
            New String() {"Simple Moving Average", "簡單移動平均線", "简单移动平均线"},
            New String() {"Exponential Moving Average", "指數移動平均線", "指数移动平均线"},
            New String() {"Time Series Moving Average", "時間序列移動平均線", "时间序列移动平均线"},
            New String() {"Triangular Moving Average", "三角移動平均線", "三角移动平均线"},
            New String() {"Variable Moving Average", "可變移動平均線", "可变移动平均线"},
            New String() {"Vidya", "動態指數平均線 (VIDYA)", "动态指数平均线 (VIDYA)"},
            New String() {"Welles Wilder Smoothing", "威爾德平滑線", "威尔德平滑线"},
            New String() {"Weighted Moving Average", "加權移動平均線", "加权移动平均线"},
            New String() {"Williams Percent R", "威廉指標 %R", "威廉指标 %R"},
            New String() {"Williams Accumulation Distribution", "威廉累積派發", "威廉累积派发"},
            New String() {"Volume Oscillator", "成交量震盪指標", "成交量震荡指标"},
            New String() {"Vertical Horizontal Filter", "垂直水平過濾", "垂直水平过滤"},
            New String() {"Ultimate Oscillator", "終極震盪指標", "终极震荡指标"},
            New String() {"True Range", "真實波幅", "真实波幅"},
            New String() {"Trix", "三重指數平滑 (TRIX)", "三重指数平滑 (TRIX)"},
            New String() {"Rainbow Oscillator", "彩虹震盪指標", "彩虹震荡指标"},
            New String() {"Price Oscillator", "價格震盪指標", "价格震荡指标"},
            New String() {"Parabolic SAR", "拋物線轉向 (SAR)", "抛物线转向 (SAR)"},
            New String() {"Momentum Oscillator", "動量震盪指標", "动量震荡指标"},
            New String() {"MACD", "平滑異同移動平均線 (MACD)", "平滑异同移动平均线 (MACD)"},
            New String() {"Ease Of Movement", "簡易波動指標", "简易波动指标"},
            New String() {"Directional Movement System", "動向指標 (DMI)", "动向指标 (DMI)"},
            New String() {"Detrended Price Oscillator", "去趨勢價格震盪指標", "去趋势价格震荡指标"},
            New String() {"Chande Momentum Oscillator", "錢德動量擺動指標", "钱德动量摆动指标"},
            New String() {"Chaikin Volatility", "蔡金波動率", "蔡金波动率"},
            New String() {"Aroon", "阿隆指標", "阿隆指标"},
            New String() {"Aroon Oscillator", "阿隆震盪指標", "阿隆震荡指标"},
            New String() {"Linear Regression R Squared", "線性回歸 R 平方", "线性回归 R 平方"},
            New String() {"Linear Regression Forecast", "線性回歸預測", "线性回归预测"},
            New String() {"Linear Regression Slope", "線性回歸斜率", "线性回归斜率"},
            New String() {"Linear Regression Intercept", "線性回歸截距", "线性回归截距"},
            New String() {"Price Volume Trend", "價量趨勢", "价量趋势"},
            New String() {"Performance Index", "表現指數", "表现指数"},
            New String() {"Commodity Channel Index", "順勢指標 (CCI)", "顺势指标 (CCI)"},
            New String() {"Chaikin Money Flow", "蔡金資金流量", "蔡金资金流量"},
            New String() {"Weighted Close", "加權收市價", "加权收盘价"},
            New String() {"Volume ROC", "成交量變動率", "成交量变动率"},
            New String() {"Typical Price", "典型價格", "典型价格"},
            New String() {"Standard Deviation", "標準差", "标准差"},
            New String() {"Price ROC", "價格變動率", "价格变动率"},
            New String() {"Median Price", "中位價", "中位价"},
            New String() {"High Minus Low", "最高減最低", "最高减最低"},
            New String() {"Bollinger Bands", "保力加通道", "布林带"},
            New String() {"Fractal Chaos Bands", "分形混沌通道", "分形混沌通道"},
            New String() {"High Low Bands", "高低通道", "高低通道"},
            New String() {"Moving Average Envelope", "移動平均包絡線", "移动平均包络线"},
            New String() {"Swing Index", "擺動指數", "摆动指数"},
            New String() {"Accumulative Swing Index", "累積擺動指數", "累积摆动指数"},
            New String() {"Comparative Relative Strength", "比較相對強弱", "比较相对强弱"},
            New String() {"Mass Index", "梅斯線", "梅斯线"},
            New String() {"Money Flow Index", "資金流量指數", "资金流量指数"},
            New String() {"Negative Volume Index", "負成交量指數", "负成交量指数"},
            New String() {"On Balance Volume", "能量潮 (OBV)", "能量潮 (OBV)"},
            New String() {"Positive Volume Index", "正成交量指數", "正成交量指数"},
            New String() {"Relative Strength Index", "相對強弱指數 (RSI)", "相对强弱指数 (RSI)"},
            New String() {"Trade Volume Index", "交易量指數", "交易量指数"},
            New String() {"Stochastic Oscillator", "隨機指標", "随机指标"},
            New String() {"Stochastic Momentum Index", "隨機動量指數", "随机动量指数"},
            New String() {"Fractal Chaos Oscillator", "分形混沌震盪指標", "分形混沌震荡指标"},
            New String() {"Prime Number Oscillator", "質數震盪指標", "质数震荡指标"},
            New String() {"Prime Number Bands", "質數通道", "质数通道"},
            New String() {"Historical Volatility", "歷史波動率", "历史波动率"},
            New String() {"MACD Histogram", "MACD 柱狀圖", "MACD 柱状图"}}

        Public Sub New()
            Dim l As New List(Of String())(IndicatorNames)
            l.Sort(Function(a, b) Comparer(Of String).Default.Compare(a(0), b(0)))
            IndicatorWords = l.ToArray()
        End Sub
    End Class

End Namespace
