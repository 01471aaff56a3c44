' Stand-in for the ModulusFE StockChartX chart control: panels, series on one shared time axis,
' indicators and line studies kept in lists; nothing is drawn, ToString describes the chart.
Imports System.Collections.Generic
Imports System.Globalization
Imports System.Linq
Imports System.Windows.Controls
Imports System.Windows.Media
Imports ModulusFE.Indicators
Imports ModulusFE.LineStudies

Namespace ModulusFE

    Public Enum SeriesTypeEnum
        stLineChart = 0
        stCandleChart = 4
    End Enum

    ' The library's styles (0-4) and the older names the PGchar page uses.
    Public Enum PriceStyleEnum
        psStandard = 0
        psPointAndFigure = 1
        psRenko = 2
        psKagi = 3
        psThreeLineBreak = 4
        Candle = 5
        Bar = 6
        Line = 7
        MountainsHigh = 8
        Mountains = 9
    End Enum

    Public Enum InfoPanelPositionEnum
        Hidden = 0
        FixedPosition = 1
        FollowMouse = 2
    End Enum

    Public Enum LinePattern
        Solid = 0
        Dash = 1
        Dot = 3
        DashDot = 4
    End Enum

    Public Enum ImageExportType
        Png = 0
        Jpeg = 1
    End Enum

    Public Class ChartPanel
        Public Enum PositionType
            None = 0
            AlignTop = 1
            AlignBottom = 2
        End Enum

        Friend Chart As StockChartX
        Public Property Background As Brush
        Friend Position As PositionType
        Friend Height As Double

        ''' <summary>Position of the panel in the chart's panel list.</summary>
        Public ReadOnly Property Index As Integer
            Get
                Return Chart.Panels.IndexOf(Me)
            End Get
        End Property
    End Class

    Public Class DataEntry
        Public Property TimeStamp As Date
        Public Property Value As Double?
    End Class

    ''' <summary>
    ''' One line of values; Values runs parallel to the chart's time axis (Nothing = no value at that record).
    ''' </summary>
    Public Class Series
        Friend Chart As StockChartX
        Friend Values As New List(Of Double?)
        Public Property Name As String
        Friend SeriesType As SeriesTypeEnum
        Friend Panel As ChartPanel
        Friend Color As Color
        Public Property ShowInHeatMap As Boolean
        ''' <summary>Set by the user's click on the chart.</summary>
        Public Property Selected As Boolean

        ''' <summary>The user's click on the series: it becomes the chart's one selected object.</summary>
        Public Sub PerformClick()
            Chart.SelectOnly(Me)
        End Sub

        ''' <summary>The user's double click on the series: raises the chart's SeriesDoubleClick.</summary>
        Public Sub PerformDoubleClick()
            Chart.RaiseSeriesDoubleClick(Me)
        End Sub

        Default Public ReadOnly Property Item(ByVal index As Integer) As DataEntry
            Get
                Return New DataEntry With {.TimeStamp = Chart.TimeAxis(index), .Value = Values(index)}
            End Get
        End Property

        Friend ReadOnly Property LastValue As Double?
            Get
                For i As Integer = Values.Count - 1 To 0 Step -1
                    If Values(i).HasValue Then Return Values(i)
                Next
                Return Nothing
            End Get
        End Property

        Public Overrides Function ToString() As String
            Return Name
        End Function
    End Class

    Public Class ChartPanelBeforeCloseEventArgs
        Inherits EventArgs
        Public Property ChartPanel As ChartPanel
        Public Property CancelClose As Boolean
    End Class

    Public Class SeriesDoubleClickEventArgs
        Inherits EventArgs
        Public Property Series As Series
    End Class

    Public Class IndicatorAddCompletedEventArgs
        Inherits EventArgs
        Public Property CanceledByUser As Boolean
    End Class

    Public Class StockChartX
        Inherits Control

        Friend TimeAxis As New List(Of Date)
        Friend Panels As New List(Of ChartPanel)
        Private _series As New List(Of Series)
        Private _studies As New List(Of LineStudy)
        Private _priceStyleParams(9) As Double

        Public Event ChartPanelBeforeClose As EventHandler(Of ChartPanelBeforeCloseEventArgs)
        Public Event SeriesDoubleClick As EventHandler(Of SeriesDoubleClickEventArgs)
        Public Event IndicatorAddCompleted As EventHandler(Of IndicatorAddCompletedEventArgs)

        Public Property Symbol As String = ""
        Public Property ScalePrecision As Integer = 2
        Public Property FirstVisibleRecord As Integer
        Public Property PriceStyle As PriceStyleEnum = PriceStyleEnum.psStandard
        Public Property UpColor As Color = Color.FromArgb(255, 0, 128, 0)
        Public Property DownColor As Color = Color.FromArgb(255, 255, 0, 0)
        Public Property GridStroke As Brush
        Public Property AppRoot As Panel
        Public Property RealTimeXLabels As Boolean
        Public Property ThreeDStyle As Boolean
        Public Property OptimizePainting As Boolean
        Public Property DisplayTitles As Boolean
        Public Property CrossHairs As Boolean
        Public Property XGrid As Boolean = True
        Public Property YGrid As Boolean = True
        Public Property DarvasBoxes As Boolean
        Public Property RightChartSpace As Integer
        Public Property InfoPanelPosition As InfoPanelPositionEnum = InfoPanelPositionEnum.FollowMouse
        Public Property VolumePostfixLetter As String = ""

        Public ReadOnly Property PanelsCollection As IEnumerable(Of ChartPanel)
            Get
                Return Panels
            End Get
        End Property

        Public ReadOnly Property SelectedObjectsCollection As IEnumerable
            Get
                Dim l As New List(Of Object)
                l.AddRange(_series.Where(Function(s) s.Selected))
                l.AddRange(_studies.Where(Function(s) s.Selected))
                Return l
            End Get
        End Property

        ''' <summary>The series (indicators among them), then the line studies: the objects a user can click, in the host's CHART[i] order.</summary>
        Public ReadOnly Property Objects As List(Of Object)
            Get
                Return _series.Cast(Of Object)().Concat(_studies).ToList()
            End Get
        End Property

        Friend Sub SelectOnly(ByVal obj As Object)
            For Each s In _series
                s.Selected = s Is obj
            Next
            For Each s In _studies
                s.Selected = s Is obj
            Next
        End Sub

        Friend Sub RaiseSeriesDoubleClick(ByVal s As Series)
            RaiseEvent SeriesDoubleClick(Me, New SeriesDoubleClickEventArgs With {.Series = s})
        End Sub

        ''' <summary>Removes every series, value, panel, indicator and line study.</summary>
        Public Sub ClearAll()
            TimeAxis.Clear()
            Panels.Clear()
            _series.Clear()
            _studies.Clear()
        End Sub

        Public Function AddChartPanel() As ChartPanel
            Return AddChartPanel(ChartPanel.PositionType.None)
        End Function

        Public Function AddChartPanel(ByVal position As ChartPanel.PositionType) As ChartPanel
            Dim p As New ChartPanel With {.Chart = Me, .Position = position}
            Panels.Add(p)
            Return p
        End Function

        Public Function GetPanelByIndex(ByVal index As Integer) As ChartPanel
            If index < 0 Or index >= Panels.Count Then Return Nothing
            Return Panels(index)
        End Function

        Public Sub SetPanelHeight(ByVal index As Integer, ByVal height As Double)
            Dim p = GetPanelByIndex(index)
            If p IsNot Nothing Then p.Height = height
        End Sub

        Private Function FirstPanel() As ChartPanel
            If Panels.Count = 0 Then AddChartPanel()
            Return Panels(0)
        End Function

        Private Function NewSeries(ByVal s As Series, ByVal name As String, ByVal type As SeriesTypeEnum, ByVal panel As ChartPanel) As Series
            s.Chart = Me
            s.Name = name
            s.SeriesType = type
            s.Panel = If(panel, FirstPanel())
            For i As Integer = 1 To TimeAxis.Count
                s.Values.Add(Nothing)
            Next
            _series.Add(s)
            Return s
        End Function

        Public Function AddSeries(ByVal name As String, ByVal type As SeriesTypeEnum) As Series
            Return NewSeries(New Series, name, type, Nothing)
        End Function

        ''' <summary>Creates name.open, name.high, name.low and name.close on the panel.</summary>
        Public Function AddOHLCSeries(ByVal name As String, ByVal panelIndex As Integer) As Series()
            Dim p = GetPanelByIndex(panelIndex)
            Dim r As New List(Of Series)
            For Each part In {".open", ".high", ".low", ".close"}
                r.Add(NewSeries(New Series, name & part, SeriesTypeEnum.stCandleChart, p))
            Next
            Return r.ToArray()
        End Function

        Friend Function GetSeriesByName(ByVal name As String) As Series
            Return _series.FirstOrDefault(Function(s) String.Equals(s.Name, name, StringComparison.OrdinalIgnoreCase))
        End Function

        Private Function SeriesNamed(ByVal name As String) As Series
            Dim s = GetSeriesByName(name)
            If s Is Nothing Then Throw New ArgumentException("No series named " & name)
            Return s
        End Function

        Public Sub SeriesColor(ByVal name As String, ByVal color As Color)
            SeriesNamed(name).Color = color
        End Sub

        ''' <summary>Index of the time stamp on the axis; a new time stamp is inserted in order, every series getting an empty value there.</summary>
        Private Function RecordOf(ByVal timeStamp As Date) As Integer
            Dim i As Integer = TimeAxis.BinarySearch(timeStamp)
            If i >= 0 Then Return i
            i = Not i
            TimeAxis.Insert(i, timeStamp)
            For Each s In _series
                s.Values.Insert(i, Nothing)
            Next
            Return i
        End Function

        ''' <summary>Sets the series' value at the time stamp; an existing time stamp is overwritten.</summary>
        Public Sub AppendValue(ByVal name As String, ByVal timeStamp As Date, ByVal value As Double?)
            Dim s = SeriesNamed(name)
            s.Values(RecordOf(timeStamp)) = value
        End Sub

        Public Sub AppendOHLCValues(ByVal name As String, ByVal timeStamp As Date, ByVal open As Double?, ByVal high As Double?, ByVal low As Double?, ByVal close As Double?)
            Dim parts = {SeriesNamed(name & ".open"), SeriesNamed(name & ".high"), SeriesNamed(name & ".low"), SeriesNamed(name & ".close")}
            Dim i As Integer = RecordOf(timeStamp)
            parts(0).Values(i) = open
            parts(1).Values(i) = high
            parts(2).Values(i) = low
            parts(3).Values(i) = close
        End Sub

        ''' <summary>Changes the value at an existing time stamp; an unknown time stamp changes nothing.</summary>
        Public Sub EditValue(ByVal name As String, ByVal timeStamp As Date, ByVal value As Double?)
            Dim s = SeriesNamed(name)
            Dim i As Integer = TimeAxis.BinarySearch(timeStamp)
            If i >= 0 Then s.Values(i) = value
        End Sub

        ''' <summary>Changes the value at a record index; an index outside the axis changes nothing.</summary>
        Public Sub EditValueByRecord(ByVal name As String, ByVal record As Integer, ByVal value As Double?)
            Dim s = SeriesNamed(name)
            If record >= 0 And record < TimeAxis.Count Then s.Values(record) = value
        End Sub

        ''' <summary>Redraws: recalculates every indicator from the price series.</summary>
        Public Sub Update()
            ' Nothing is drawn here; the only work is recalculating each indicator series, whereas
            ' StockChartX's Update repaints the chart.
            For Each ind In _series.OfType(Of Indicator)()
                ind.Calculate(Me)
            Next
        End Sub

        Public Sub SetPriceStyleParam(ByVal index As Integer, ByVal value As Double)
            ' The value is only stored, and nothing in this stub reads it back, so PriceStyle
            ' output never depends on it; in StockChartX these values configure the selected price
            ' style.
            _priceStyleParams(index) = value
        End Sub

        ''' <summary>Zooms in by hiding the given number of records on the left.</summary>
        Public Sub ZoomIn(ByVal records As Integer)
            FirstVisibleRecord = Math.Max(0, Math.Min(FirstVisibleRecord + records, TimeAxis.Count - 1))
        End Sub

        Public Sub ZoomOut(ByVal records As Integer)
            FirstVisibleRecord = Math.Max(0, FirstVisibleRecord - records)
        End Sub

        Public Sub ResetZoom()
            FirstVisibleRecord = 0
        End Sub

        ''' <summary>There is no picture to save without a renderer: accepted, nothing is written.</summary>
        Public Sub SaveToFile(ByVal type As ImageExportType)
        End Sub

        ' ---- indicators ----

        Public Function IsOverlayIndicator(ByVal type As IndicatorType) As Boolean
            Return StockChartX_IndicatorsParameters.Find(type).Overlay
        End Function

        ''' <summary>
        ''' Adds an indicator series on the panel. A name already in use adds nothing and returns Nothing.
        ''' No parameter dialog is shown: the catalogue's defaults are used.
        ''' </summary>
        Public Function AddIndicator(ByVal type As IndicatorType, ByVal name As String, ByVal panel As ChartPanel, ByVal userParams As Boolean) As Indicator
            If GetSeriesByName(name) IsNot Nothing Then Return Nothing
            Dim ind As New Indicator With {.IndicatorType = type}
            NewSeries(ind, name, SeriesTypeEnum.stLineChart, panel)
            RaiseEvent IndicatorAddCompleted(Me, New IndicatorAddCompletedEventArgs)
            Return ind
        End Function

        ''' <summary>Removes a series; a panel left empty closes unless ChartPanelBeforeClose cancels it.</summary>
        Public Sub RemoveSeries(ByVal s As Series)
            If Not _series.Remove(s) Then Return
            Dim p = s.Panel
            If p Is Nothing OrElse Not Panels.Contains(p) Then Return
            If _series.Any(Function(x) x.Panel Is p) OrElse _studies.Any(Function(x) x.Panel Is p) Then Return
            Dim e As New ChartPanelBeforeCloseEventArgs With {.ChartPanel = p}
            RaiseEvent ChartPanelBeforeClose(Me, e)
            If Not e.CancelClose Then Panels.Remove(p)
        End Sub

        ' ---- line studies ----

        Public Function AddLineStudy(ByVal type As LineStudy.StudyTypeEnum, ByVal key As String, ByVal stroke As Brush, ByVal args As Object()) As LineStudy
            Dim ls As LineStudy
            Select Case type
                Case LineStudy.StudyTypeEnum.ImageObject
                    ls = New ImageObject
                Case LineStudy.StudyTypeEnum.StaticText
                    ls = New StaticText With {.Text = If(args IsNot Nothing AndAlso args.Length > 0, CStr(args(0)), "")}
                Case Else
                    ls = New LineStudy
            End Select
            ls.StudyType = type
            ls.Key = key
            ls.Stroke = stroke
            ls.Parameters = args
            ls.Panel = FirstPanel()
            _studies.Add(ls)
            Return ls
        End Function

        Public Function GetLineStudyCountByType(ByVal type As LineStudy.StudyTypeEnum) As Integer
            Return _studies.Where(Function(s) s.StudyType = type).Count()
        End Function

        Public Sub RemoveObject(ByVal ls As LineStudy)
            _studies.Remove(ls)
        End Sub

        ' ---- text form ----

        Private Function Num(ByVal v As Double?) As String
            If Not v.HasValue Then Return "-"
            Return v.Value.ToString("F" & Math.Max(0, ScalePrecision), CultureInfo.InvariantCulture)
        End Function

        Private Shared Function Hex(ByVal c As Color) As String
            Return "#" & c.A.ToString("X2") & c.R.ToString("X2") & c.G.ToString("X2") & c.B.ToString("X2")
        End Function

        Private Shared Function List(ByVal items As IEnumerable(Of String)) As String
            Return If(items.Any(), String.Join(", ", items), "none")
        End Function

        Private Shared Function OnOff(ByVal b As Boolean) As String
            Return If(b, "on", "off")
        End Function

        ''' <summary>
        ''' What the chart shows: symbol, bar count and time range, each price series and indicator with
        ''' its last value, the line studies and the display settings.
        ''' </summary>
        Public Overrides Function ToString() As String
            Dim sb As New System.Text.StringBuilder
            sb.Append("chart " & If(Symbol = "", "(none)", Symbol) & ": " & TimeAxis.Count & " bars")
            If TimeAxis.Count > 0 Then
                sb.Append(" " & TimeAxis(0).ToString("yyyy-MM-dd HH:mm:ss", CultureInfo.InvariantCulture) & " to " & TimeAxis(TimeAxis.Count - 1).ToString("yyyy-MM-dd HH:mm:ss", CultureInfo.InvariantCulture))
            End If
            sb.Append("; series: " & List(_series.Where(Function(s) Not TypeOf s Is Indicator).Select(Function(s) s.Name & " " & Num(s.LastValue))))
            sb.Append("; indicators: " & List(_series.OfType(Of Indicator)().Select(Function(s) s.Name & " " & Num(s.LastValue) & " (panel " & s.Panel.Index & ")")))
            sb.Append("; line studies: " & List(_studies.Select(Function(s) s.ToString())))
            sb.Append("; panels " & Panels.Count)
            sb.Append("; price style " & PriceStyle.ToString())
            sb.Append("; cross-hairs " & OnOff(CrossHairs) & ", x grid " & OnOff(XGrid) & ", y grid " & OnOff(YGrid) & ", darvas boxes " & OnOff(DarvasBoxes))
            sb.Append("; first visible record " & FirstVisibleRecord)
            sb.Append("; up " & Hex(UpColor) & ", down " & Hex(DownColor))
            If Panels.Count > 0 AndAlso TypeOf Panels(0).Background Is SolidColorBrush Then
                sb.Append(", background " & Hex(CType(Panels(0).Background, SolidColorBrush).Color))
            End If
            Return sb.ToString()
        End Function
    End Class

End Namespace
