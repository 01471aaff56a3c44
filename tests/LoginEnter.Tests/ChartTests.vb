Imports System.Globalization
Imports System.Text.RegularExpressions
Imports System.Windows.Controls
Imports FXClientUDLL
Imports ModulusFE
Imports Xunit

''' <summary>The price chart.</summary>
Public Class ChartTests

    ''' <summary>Bar count, first and last bar time and last close, as the chart shows them.</summary>
    Private Shared Function Shown(ByVal chart As StockChartX) As (Bars As Integer, First As Date, Last As Date, Close As Decimal)
        ' The chart's ToString text is parsed here. The \1 back-reference makes the close figure
        ' come from the series named after the chart itself, not from an indicator series.
        Dim m = Regex.Match(chart.ToString(), "^chart (\w+): (\d+) bars (\S+ \S+) to (\S+ \S+); series: .*?\1\.close ([\d.]+)")
        ' When nothing matches, the result is zero bars, which Follows treats as not following
        ' yet.
        If Not m.Success Then Return (0, Nothing, Nothing, 0)
        Return (CInt(m.Groups(2).Value), Date.Parse(m.Groups(3).Value, CultureInfo.InvariantCulture),
                Date.Parse(m.Groups(4).Value, CultureInfo.InvariantCulture), Decimal.Parse(m.Groups(5).Value, CultureInfo.InvariantCulture))
    End Function

    ''' <summary>The product's ask now: its price in SC.myc.PriceDTI plus the ask share of its spread.</summary>
    Private Shared Function Ask(ByVal product As String) As Decimal
        ' Applies the same ask rule as the spread split: the price plus the larger half of the
        ' spread, in points. PriceDTI and ProductSettingDTI are read at the same row index.
        For i As Integer = 0 To SC.myc.PriceDTI.Rows.Count - 1
            Dim r = SC.myc.PriceDTI.Rows(i)
            If r(SF.FXSO.Product.ProductName.Alias) = product Then
                Dim spread As Integer = SC.myc.ProductSettingDTI.Rows(i)(SF.FXSO.GroupSetting.Spread.Alias)
                Return CDec(r(SF.FXSO.Product.Price.Alias)) + (spread - spread \ 2) * CDec(Math.Pow(10, -CInt(r(SF.FXSO.Product.Digit.Alias))))
            End If
        Next
        ' An unknown product throws instead of returning some price to compare against.
        Throw New ArgumentException(product)
    End Function

    ''' <summary>
    ''' Polls until the chart shows the product with at least 300 bars spaced exactly one period
    ''' apart and a last close equal to the current ask. For example, 300 five-minute bars must span
    ''' exactly 1495 minutes, so a gap or a wrong period fails the check.
    ''' </summary>
    Private Shared Function Follows(ByVal w As World, ByVal chart As StockChartX, ByVal product As String, ByVal minutes As Integer) As Boolean
        Return w.WaitFor(Function()
                             Dim s = Shown(chart)
                             Return chart.Symbol = product AndAlso s.Bars >= 300 AndAlso (s.Last - s.First).TotalMinutes = (s.Bars - 1) * minutes AndAlso s.Close = Ask(product)
                         End Function)
    End Function

    <Fact>
    Public Sub ChartFollowsThePriceSwitchesProductPeriodStyleAndTakesToolbarAndIndicators()
        Using w As New World
            w.Login()
            Dim chart = w.Find(Of StockChartX)("pgchar.StockChartXIGI")
            ' Right after login the chart shows LLSUSD at one minute per bar.
            Assert.True(Follows(w, chart, "LLSUSD", 1))
            Dim close As Decimal = Shown(chart).Close
            ' The close must change with a later tick and still equal the ask, which proves the
            ' chart keeps moving with the price.
            Assert.True(w.WaitFor(Function() Shown(chart).Close <> close AndAlso Shown(chart).Close = Ask("LLSUSD")))

            ' Clicking the LLGUSD quote panel switches the chart and also its product combo.
            w.Run("click pgllg3.TxtImg")
            Assert.True(Follows(w, chart, "LLGUSD", 1))
            Assert.Equal(Helper.GetCurrencyDisplay("LLGUSD"), CStr(w.Find(Of ComboBox)("pgchar.CbCurrency").SelectedItem))
            ' Combo values are chosen by their wording in the current language, SF.LW.L.
            w.Run("set pgchar.CbPeriod " & LanguageWord.FiveMin(SF.LW.L))
            Assert.True(Follows(w, chart, "LLGUSD", 5))
            w.Run("set pgchar.CbPriceStyle " & LanguageWord.Kagi(SF.LW.L))
            Assert.Equal(PriceStyleEnum.psKagi, chart.PriceStyle)

            ' The zoom steps are measured against this first visible record. Zoom in moves it 2
            ' bars forward, zoom out brings it back and reset sets it to 0.
            Dim first As Integer = chart.FirstVisibleRecord
            w.Run("click pgchar.Cross.BtnTool", "click pgchar.XGrid.BtnTool", "click pgchar.YGrid.BtnTool", "click pgchar.ZoomIn.BtnTool")
            Assert.True(chart.CrossHairs)
            ' After the toolbar clicks, the crosshair is on and both grids are off.
            Assert.False(chart.XGrid Or chart.YGrid)
            Assert.Equal(first + 2, chart.FirstVisibleRecord)
            w.Run("click pgchar.ZoomOut.BtnTool")
            Assert.Equal(first, chart.FirstVisibleRecord)
            w.Run("click pgchar.Reset.BtnTool")
            Assert.Equal(0, chart.FirstVisibleRecord)

            ' Simple Moving Average from the technical-analysis menu; selected on the chart, Delete removes it.
            Dim smaName As String = Helper.lwc.IndicatorWords.Single(Function(n) n(0) = "Simple Moving Average")(SF.LW.L)
            ' Builds one list of item captions per indicator submenu, so the menu path
            ' [submenu][item] can be found from the localized name.
            Dim groups = w.Find(Of MenuItem)("pgchar.AddIndicatorSet").Items.Cast(Of MenuItem)().Select(Function(g) g.Items.Cast(Of MenuItem)().Select(Function(i) CStr(i.Header)).ToList()).ToList()
            Dim group As Integer = groups.FindIndex(Function(g) g.Contains(smaName))
            w.Run("click pgchar.AddIndicatorSet[" & group & "][" & groups(group).IndexOf(smaName) & "]")
            Assert.Matches("indicators: Simple Moving Average \d", chart.ToString())
            ' The indicator is first selected by clicking its index among the chart's objects,
            ' because Delete acts on the selection.
            w.Run("click pgchar.StockChartXIGI[" & chart.Objects.FindIndex(Function(o) o.ToString() = "Simple Moving Average") & "]", "click pgchar.Delete.BtnTool")
            Assert.Contains("indicators: none", chart.ToString())

            ' A trend line from the line-study menu, in the colour typed into the colour dialog.
            w.Run("click pgchar.AddLineStudySet[0][0]", "set ColorValue #FF0000FF", "click OKButton")
            Assert.Matches("line studies: TrendLine \S+ #FF0000FF;", chart.ToString())
            ' A second one of that type takes the type's ID followed by the count, here 1.
            w.Run("click pgchar.AddLineStudySet[0][0]", "click OKButton")
            Dim ids = Regex.Match(chart.ToString(), "line studies: TrendLine (\d+) \S+, TrendLine (\d+) ").Groups
            ' The second ID is the first one with the count appended, so an ID of 5 makes the
            ' second one 51.
            Assert.Equal(ids(1).Value & "1", ids(2).Value)
            w.Run("click pgchar.DeleteAll.BtnTool")
            Assert.Contains("line studies: none", chart.ToString())
            ' None of the style, zoom or drawing changes stop the chart from following the
            ' 5-minute LLGUSD price.
            Assert.True(Follows(w, chart, "LLGUSD", 5))
        End Using
    End Sub
End Class
