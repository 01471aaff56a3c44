' Stand-in for the ModulusFE StockChartX indicators: the indicator catalogue and the indicator series,
' calculated from the chart's price series on Update.
Imports System.Collections.Generic
Imports System.Linq
Imports ModulusFE.Indicators

Namespace ModulusFE

    Public Enum IndicatorType
        SimpleMovingAverage = 0
        ExponentialMovingAverage = 1
        TimeSeriesMovingAverage = 2
        TriangularMovingAverage = 3
        VariableMovingAverage = 4
        VIDYA = 5
        WellesWilderSmoothing = 6
        WeightedMovingAverage = 7
        WilliamsPctR = 8
        WilliamsAccumulationDistribution = 9
        VolumeOscillator = 10
        VerticalHorizontalFilter = 11
        UltimateOscillator = 12
        TrueRange = 13
        TRIX = 14
        RainbowOscillator = 15
        PriceOscillator = 16
        ParabolicSAR = 17
        MomentumOscillator = 18
        MACD = 19
        EaseOfMovement = 20
        DirectionalMovementSystem = 21
        DetrendedPriceOscillator = 22
        ChandeMomentumOscillator = 23
        ChaikinVolatility = 24
        Aroon = 25
        AroonOscillator = 26
        LinearRegressionRSquared = 27
        LinearRegressionForecast = 28
        LinearRegressionSlope = 29
        LinearRegressionIntercept = 30
        PriceVolumeTrend = 31
        PerformanceIndex = 32
        CommodityChannelIndex = 33
        ChaikinMoneyFlow = 34
        WeightedClose = 35
        VolumeROC = 36
        TypicalPrice = 37
        StandardDeviation = 38
        PriceROC = 39
        MedianPrice = 40
        HighMinusLow = 41
        BollingerBands = 42
        FractalChaosBands = 43
        HighLowBands = 44
        MovingAverageEnvelope = 45
        SwingIndex = 46
        AccumulativeSwingIndex = 47
        ComparativeRelativeStrength = 48
        MassIndex = 49
        MoneyFlowIndex = 50
        NegativeVolumeIndex = 51
        OnBalanceVolume = 52
        PositiveVolumeIndex = 53
        RelativeStrengthIndex = 54
        TradeVolumeIndex = 55
        StochasticOscillator = 56
        StochasticMomentumIndex = 57
        FractalChaosOscillator = 58
        PrimeNumberOscillator = 59
        PrimeNumberBands = 60
        HistoricalVolatility = 61
        MACDHistogram = 62
        CustomIndicator = 63
    End Enum

    ''' <summary>
    ''' The indicator catalogue. The chart code sorts it by IndicatorRealName; the names use only letters
    ''' and spaces, and no word differs from another in case alone, so ordinal and linguistic sorts agree.
    ''' </summary>
    Public NotInheritable Class StockChartX_IndicatorsParameters
        Public Class IndicatorParameters
            Public Property IndicatorType As IndicatorType
            Public Property IndicatorRealName As String
            Friend Overlay As Boolean
            Public Overrides Function ToString() As String
                Return IndicatorRealName
            End Function
        End Class

        Private Shared ReadOnly _list As IndicatorParameters() = Make()

        Private Shared Function Make() As IndicatorParameters()
            ' name | overlay (drawn on the price panel)
            Dim rows As String() = {
                "Simple Moving Average|1", "Exponential Moving Average|1", "Time Series Moving Average|1",
                "Triangular Moving Average|1", "Variable Moving Average|1", "Vidya|1", "Welles Wilder Smoothing|1",
                "Weighted Moving Average|1", "Williams Percent R|0", "Williams Accumulation Distribution|0",
                "Volume Oscillator|0", "Vertical Horizontal Filter|0", "Ultimate Oscillator|0", "True Range|0", "Trix|0",
                "Rainbow Oscillator|0", "Price Oscillator|0", "Parabolic SAR|1", "Momentum Oscillator|0", "MACD|0",
                "Ease Of Movement|0", "Directional Movement System|0", "Detrended Price Oscillator|0",
                "Chande Momentum Oscillator|0", "Chaikin Volatility|0", "Aroon|0", "Aroon Oscillator|0",
                "Linear Regression R Squared|0", "Linear Regression Forecast|1", "Linear Regression Slope|0",
                "Linear Regression Intercept|1", "Price Volume Trend|0", "Performance Index|0", "Commodity Channel Index|0",
                "Chaikin Money Flow|0", "Weighted Close|1", "Volume ROC|0", "Typical Price|1", "Standard Deviation|0",
                "Price ROC|0", "Median Price|1", "High Minus Low|0", "Bollinger Bands|1", "Fractal Chaos Bands|1",
                "High Low Bands|1", "Moving Average Envelope|1", "Swing Index|0", "Accumulative Swing Index|0",
                "Comparative Relative Strength|0", "Mass Index|0", "Money Flow Index|0", "Negative Volume Index|0",
                "On Balance Volume|0", "Positive Volume Index|0", "Relative Strength Index|0", "Trade Volume Index|0",
                "Stochastic Oscillator|0", "Stochastic Momentum Index|0", "Fractal Chaos Oscillator|0",
                "Prime Number Oscillator|0", "Prime Number Bands|1", "Historical Volatility|0", "MACD Histogram|0",
                "Custom Indicator|0"}
            Dim l As New List(Of IndicatorParameters)
            For i As Integer = 0 To rows.Length - 1
                Dim f = rows(i).Split("|"c)
                l.Add(New IndicatorParameters With {.IndicatorType = CType(i, IndicatorType), .IndicatorRealName = f(0), .Overlay = f(1) = "1"})
            Next
            Return l.ToArray()
        End Function

        Public Shared ReadOnly Property Indicators As IEnumerable(Of IndicatorParameters)
            Get
                Return _list
            End Get
        End Property

        Friend Shared Function Find(ByVal type As IndicatorType) As IndicatorParameters
            Return _list.First(Function(p) p.IndicatorType = type)
        End Function
    End Class

End Namespace

Namespace ModulusFE.Indicators

    ''' <summary>
    ''' An indicator series. Update recalculates it from the chart's price series (Symbol.close/.high/.low,
    ''' or the series named Symbol in line mode) with the library's usual default periods. Indicators that
    ''' need volume or a second symbol, and a few others (see Calculate), have no values in the stand-in.
    ''' </summary>
    Public Class Indicator
        Inherits Series

        Public Property IndicatorType As IndicatorType

        Friend Sub Calculate(ByVal chart As StockChartX)
            Dim src = If(chart.GetSeriesByName(chart.Symbol & ".close"), chart.GetSeriesByName(chart.Symbol))
            For i As Integer = 0 To Values.Count - 1
                Values(i) = Nothing
            Next
            If src Is Nothing Then Return
            Dim hi = If(chart.GetSeriesByName(chart.Symbol & ".high"), src)
            Dim lo = If(chart.GetSeriesByName(chart.Symbol & ".low"), src)
            ' records where the source has a value
            Dim rec = Enumerable.Range(0, src.Values.Count).Where(Function(i) src.Values(i).HasValue).ToArray()
            Dim c = rec.Select(Function(i) src.Values(i)).ToArray()
            Dim h = rec.Select(Function(i) If(hi.Values(i), src.Values(i))).ToArray()
            Dim l = rec.Select(Function(i) If(lo.Values(i), src.Values(i))).ToArray()
            Dim r = Formula(c, h, l)
            If r Is Nothing Then Return
            For k As Integer = 0 To rec.Length - 1
                Values(rec(k)) = r(k)
            Next
        End Sub

        Private Function Formula(ByVal c As Double?(), ByVal h As Double?(), ByVal l As Double?()) As Double?()
            ' The periods are fixed in this stub: 14 unless a case uses its own literal. The
            ' library takes them from each indicator's parameters, which can be set per indicator.
            Const n As Integer = 14
            Select Case IndicatorType
                Case IndicatorType.SimpleMovingAverage
                    Return Sma(c, n)
                Case IndicatorType.ExponentialMovingAverage
                    Return Ema(c, n, 2 / (n + 1))
                Case IndicatorType.WellesWilderSmoothing
                    Return Ema(c, n, 1 / n)
                Case IndicatorType.WeightedMovingAverage
                    Return Map(c, n, Function(w) Enumerable.Range(0, w.Length).Sum(Function(j) w(j) * (j + 1)) / (w.Length * (w.Length + 1) / 2))
                Case IndicatorType.TriangularMovingAverage
                    Return Sma(Sma(c, n \ 2), n \ 2 + 1)
                Case IndicatorType.TimeSeriesMovingAverage, IndicatorType.LinearRegressionForecast
                    Return Map(c, n, Function(w) Regression(w)(0) + Regression(w)(1) * (w.Length - 1))
                Case IndicatorType.LinearRegressionIntercept
                    Return Map(c, n, Function(w) Regression(w)(0))
                Case IndicatorType.LinearRegressionSlope
                    Return Map(c, n, Function(w) Regression(w)(1))
                Case IndicatorType.LinearRegressionRSquared
                    Return Map(c, n, Function(w) Regression(w)(2))
                ' This stub gives Bollinger Bands a single series. The library's indicator also
                ' has the median and bottom bands.
                Case IndicatorType.BollingerBands
                    ' the top band: 20-record average plus two standard deviations
                    Return Zip(Sma(c, 20), Map(c, 20, AddressOf StdDev), Function(a, b) a + 2 * b)
                Case IndicatorType.MovingAverageEnvelope
                    ' the top envelope: 20-record average plus 5 %
                    Return Map(c, 20, Function(w) w.Average() * 1.05)
                Case IndicatorType.StandardDeviation
                    Return Map(c, n, AddressOf StdDev)
                Case IndicatorType.MedianPrice
                    Return Zip(h, l, Function(a, b) (a + b) / 2)
                Case IndicatorType.TypicalPrice
                    Return Typical(c, h, l)
                Case IndicatorType.WeightedClose
                    Return Zip(Zip(h, l, Function(a, b) a + b), c, Function(a, b) (a + 2 * b) / 4)
                Case IndicatorType.HighMinusLow
                    Return Zip(h, l, Function(a, b) a - b)
                Case IndicatorType.TrueRange
                    Return TrueRange(c, h, l)
                Case IndicatorType.MomentumOscillator
                    Return Zip(c, Shift(c, n), Function(a, b) a / b * 100)
                Case IndicatorType.PriceROC
                    Return Zip(c, Shift(c, n), Function(a, b) (a - b) / b * 100)
                Case IndicatorType.PerformanceIndex
                    Return If(c.Length = 0, c, c.Select(Function(v) CType(v / c(0) * 100, Double?)).ToArray())
                ' Only the MACD line is produced here. The library's MACD indicator also carries a
                ' signal line, which this stub builds, as a 9-record EMA, only inside the
                ' MACDHistogram case.
                Case IndicatorType.MACD
                    Return Macd(c)
                Case IndicatorType.MACDHistogram
                    Dim m = Macd(c)
                    Return Zip(m, Ema(m, 9, 2 / 10), Function(a, b) a - b)
                Case IndicatorType.TRIX
                    Dim t = Ema(Ema(Ema(c, n, 2 / (n + 1)), n, 2 / (n + 1)), n, 2 / (n + 1))
                    Return Zip(t, Shift(t, 1), Function(a, b) (a - b) / b * 100)
                Case IndicatorType.PriceOscillator
                    Return Zip(Sma(c, 9), Sma(c, 18), Function(a, b) a - b)
                Case IndicatorType.DetrendedPriceOscillator
                    Return Zip(c, Shift(Sma(c, n), n \ 2 + 1), Function(a, b) a - b)
                Case IndicatorType.RelativeStrengthIndex
                    Dim up = Ema(Zip(c, Shift(c, 1), Function(a, b) Math.Max(a - b, 0)), n, 1 / n)
                    Dim dn = Ema(Zip(c, Shift(c, 1), Function(a, b) Math.Max(b - a, 0)), n, 1 / n)
                    Return Zip(up, dn, Function(a, b) If(b = 0, 100, 100 - 100 / (1 + a / b)))
                Case IndicatorType.ChandeMomentumOscillator
                    Dim d = Zip(c, Shift(c, 1), Function(a, b) a - b)
                    Return Map(d, n, Function(w) If(w.Sum(Function(x) Math.Abs(x)) = 0, 0, w.Sum() / w.Sum(Function(x) Math.Abs(x)) * 100))
                ' Only the raw %K is produced here, with no slowing and no %D line. The library's
                ' stochastic oscillator computes both of those as well.
                Case IndicatorType.StochasticOscillator
                    Return Zip(Zip(c, Map(l, n, Function(w) w.Min()), Function(a, b) a - b),
                               Zip(Map(h, n, Function(w) w.Max()), Map(l, n, Function(w) w.Min()), Function(a, b) a - b),
                               Function(a, b) If(b = 0, 0, a / b * 100))
                Case IndicatorType.WilliamsPctR
                    Return Zip(Zip(Map(h, n, Function(w) w.Max()), c, Function(a, b) a - b),
                               Zip(Map(h, n, Function(w) w.Max()), Map(l, n, Function(w) w.Min()), Function(a, b) a - b),
                               Function(a, b) If(b = 0, 0, -a / b * 100))
                Case IndicatorType.CommodityChannelIndex
                    Dim tp = Typical(c, h, l)
                    Return Map(tp, 20, Function(w) CciOf(w))
                Case IndicatorType.Aroon
                    ' Aroon up: 100 * (n - records since the highest high) / n
                    Return Map(h, n + 1, Function(w) 100 * Array.LastIndexOf(w, w.Max()) / n)
                Case IndicatorType.AroonOscillator
                    Return Zip(Map(h, n + 1, Function(w) 100 * Array.LastIndexOf(w, w.Max()) / n),
                               Map(l, n + 1, Function(w) 100 * Array.LastIndexOf(w, w.Min()) / n), Function(a, b) a - b)
                Case IndicatorType.VerticalHorizontalFilter
                    Dim d = Zip(c, Shift(c, 1), Function(a, b) Math.Abs(a - b))
                    Return Zip(Map(c, n, Function(w) w.Max() - w.Min()), Map(d, n, Function(w) w.Sum()), Function(a, b) If(b = 0, 0, a / b))
                Case IndicatorType.ChaikinVolatility
                    Dim e = Ema(Zip(h, l, Function(a, b) a - b), 10, 2 / 11)
                    Return Zip(e, Shift(e, 10), Function(a, b) If(b = 0, 0, (a - b) / b * 100))
                Case IndicatorType.HistoricalVolatility
                    Dim lr = Zip(c, Shift(c, 1), Function(a, b) Math.Log(a / b))
                    Return Map(lr, n, Function(w) StdDev(w) * Math.Sqrt(365) * 100)
                Case IndicatorType.MassIndex
                    Dim e1 = Ema(Zip(h, l, Function(a, b) a - b), 9, 0.2)
                    Return Map(Zip(e1, Ema(e1, 9, 0.2), Function(a, b) If(b = 0, 0, a / b)), 25, Function(w) w.Sum())
                Case IndicatorType.WilliamsAccumulationDistribution
                    Dim r(c.Length - 1) As Double?
                    Dim total As Double = 0
                    For i As Integer = 1 To c.Length - 1
                        If c(i) > c(i - 1) Then total += c(i).Value - Math.Min(l(i).Value, c(i - 1).Value)
                        If c(i) < c(i - 1) Then total += c(i).Value - Math.Max(h(i).Value, c(i - 1).Value)
                        r(i) = total
                    Next
                    Return r
            End Select
            Return Nothing
        End Function

        ' ---- helpers; a Nothing in the input gives Nothing in the output ----

        Private Shared Function Window(ByVal x As Double?(), ByVal i As Integer, ByVal n As Integer) As Double()
            If n < 1 Or i - n + 1 < 0 Then Return Nothing
            Dim w(n - 1) As Double
            For j As Integer = 0 To n - 1
                If Not x(i - n + 1 + j).HasValue Then Return Nothing
                w(j) = x(i - n + 1 + j).Value
            Next
            Return w
        End Function

        Private Shared Function Map(ByVal x As Double?(), ByVal n As Integer, ByVal f As Func(Of Double(), Double)) As Double?()
            Dim r(x.Length - 1) As Double?
            For i As Integer = 0 To x.Length - 1
                Dim w = Window(x, i, n)
                If w IsNot Nothing Then r(i) = f(w)
            Next
            Return r
        End Function

        Private Shared Function Zip(ByVal a As Double?(), ByVal b As Double?(), ByVal f As Func(Of Double, Double, Double)) As Double?()
            Dim r(a.Length - 1) As Double?
            For i As Integer = 0 To a.Length - 1
                If a(i).HasValue And b(i).HasValue Then r(i) = f(a(i).Value, b(i).Value)
            Next
            Return r
        End Function

        Private Shared Function Shift(ByVal x As Double?(), ByVal n As Integer) As Double?()
            Dim r(x.Length - 1) As Double?
            For i As Integer = n To x.Length - 1
                r(i) = x(i - n)
            Next
            Return r
        End Function

        Private Shared Function Sma(ByVal x As Double?(), ByVal n As Integer) As Double?()
            Return Map(x, n, Function(w) w.Average())
        End Function

        ''' <summary>Exponential smoothing with factor k, started from the first full n-record average.</summary>
        Private Shared Function Ema(ByVal x As Double?(), ByVal n As Integer, ByVal k As Double) As Double?()
            Dim seed = Sma(x, n)
            Dim r(x.Length - 1) As Double?
            Dim prev As Double? = Nothing
            For i As Integer = 0 To x.Length - 1
                If Not prev.HasValue Then
                    prev = seed(i)
                ElseIf x(i).HasValue Then
                    prev = prev.Value + k * (x(i).Value - prev.Value)
                End If
                r(i) = prev
            Next
            Return r
        End Function

        Private Shared Function Macd(ByVal c As Double?()) As Double?()
            Return Zip(Ema(c, 12, 2 / 13), Ema(c, 26, 2 / 27), Function(a, b) a - b)
        End Function

        Private Shared Function Typical(ByVal c As Double?(), ByVal h As Double?(), ByVal l As Double?()) As Double?()
            Return Zip(Zip(h, l, Function(a, b) a + b), c, Function(a, b) (a + b) / 3)
        End Function

        Private Shared Function TrueRange(ByVal c As Double?(), ByVal h As Double?(), ByVal l As Double?()) As Double?()
            Dim pc = Shift(c, 1)
            Dim r(c.Length - 1) As Double?
            For i As Integer = 0 To c.Length - 1
                If i = 0 Then
                    r(i) = h(i) - l(i)
                Else
                    r(i) = Math.Max(h(i).Value, pc(i).Value) - Math.Min(l(i).Value, pc(i).Value)
                End If
            Next
            Return r
        End Function

        Private Shared Function StdDev(ByVal w As Double()) As Double
            Dim m = w.Average()
            Return Math.Sqrt(w.Sum(Function(x) (x - m) * (x - m)) / w.Length)
        End Function

        Private Shared Function CciOf(ByVal w As Double()) As Double
            Dim m = w.Average()
            Dim md = w.Average(Function(x) Math.Abs(x - m))
            Return If(md = 0, 0, (w(w.Length - 1) - m) / (0.015 * md))
        End Function

        ''' <summary>Least-squares line through the window: intercept, slope, r squared.</summary>
        Private Shared Function Regression(ByVal w As Double()) As Double()
            Dim n = w.Length
            Dim sx As Double = 0, sy As Double = 0, sxy As Double = 0, sxx As Double = 0, syy As Double = 0
            For i As Integer = 0 To n - 1
                sx += i : sy += w(i) : sxy += i * w(i) : sxx += i * i : syy += w(i) * w(i)
            Next
            Dim d = n * sxx - sx * sx
            Dim b = If(d = 0, 0, (n * sxy - sx * sy) / d)
            Dim a = (sy - b * sx) / n
            Dim q = d * (n * syy - sy * sy)
            Dim r2 = If(q <= 0, 0, (n * sxy - sx * sy) ^ 2 / q)
            Return {a, b, r2}
        End Function
    End Class

End Namespace
