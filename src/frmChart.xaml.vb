' Builds a Silverlight price chart: it opens a socket price client to the page's host on port
' 4507, then loads one or more price tables into a StockChartX control and edits their points as
' rows change. Show stores the connection settings and calls GoToConnect; connection events set
' IsConnected and call overridable hooks. Before LoadChart, callers fill the parallel arrays PDT,
' PDTSymbol, PDTColor, Ratio and RecordAdd. LoadChart appends every row through AddRecord, and
' later changes go through EditRecord, both of which pick the same line-or-bar layout. TryUpdate
' redraws only once every table holds the same number of appended records.
Imports System.Windows
Imports System.Windows.Automation
Imports System.Windows.Automation.Peers
Imports System.Windows.Media
Partial Public Class frmChart

    ''' <summary>
    ''' Tracks the indicator dialog; TryUpdate waits while InS is DialogShowing.
    ''' </summary>
    Public Enum AddindicatorState
        BeforeShowDialog
        DialogShowing
        DialogClose
    End Enum

    ''' <summary>
    ''' Starts at DialogClose, so TryUpdate does not wait until the state is changed.
    ''' </summary>
    Private InS As AddindicatorState = AddindicatorState.DialogClose

    ''' <summary>
    ''' PDT, PDTSymbol, PDTColor, Ratio and RecordAdd are indexed together by table. All start
    ''' empty, so each must hold at least PDT.Length entries before LoadChart runs, or indexing
    ''' fails.
    ''' </summary>
    Public PDT As Silverlight.DataTable() = {}
    Public PDTSymbol As String() = {}
    Public Ratio As Decimal() = {}
    Public PDTColor As Color() = {}
    Public RecordAdd As Integer() = {}
    ''' <summary>
    ''' Daily, weekly and monthly values of JustPeriod turn off real-time X labels in LoadChart.
    ''' </summary>
    Public JustPeriod As String
    Public JustCount As Integer
    ''' <summary>
    ''' When set, rows are read as tick records: every row is appended with ratio 1 and no date
    ''' alignment, and tick edits go by row position.
    ''' </summary>
    Public JustIsTick As Boolean
    Public JustColor As Color

    Public WithEvents StockChartX1 As ModulusFE.StockChartX
    Public WithEvents ConnectionStatusValue As System.Windows.Controls.TextBlock

    ''' <summary>
    ''' Chooses ask or bid columns, and in GetPrice which side of the spread is added.
    ''' </summary>
    Protected AskRadioBool As Boolean


    Friend IP() As String
    Friend Port As Integer
    Friend IsDemo As Boolean
    Friend HTTP As String


    Public WithEvents C As ProccessMessageSocketClientPrice

    Public FXSO As FXClientUDLL.PriceS
    Public IsConnected As Boolean = False

    ''' <summary>
    ''' Only a single non-tick table with a type other than 0 is drawn as OHLC bars; every other
    ''' case gets one line series per table.
    ''' </summary>
    Public CurrentSeriesType As ModulusFE.SeriesTypeEnum = CType(4, ModulusFE.SeriesTypeEnum)

    Public _chartPanelsBrush As System.Windows.Media.SolidColorBrush
    ''' <summary>
    ''' LoadChart sets FirstVisibleRecord to this, so that many leading records start out of view.
    ''' </summary>
    Public LoadingBuffer As Integer = 50
    Sub New()
        InitializeComponent()
    End Sub
    Public Sub Show(ByVal IP() As String, ByVal Port As Integer, ByVal IsDemo As Boolean)
        Me.IP = IP
        Me.Port = Port
        Me.IsDemo = IsDemo
        GoToConnect()
    End Sub

    Public Sub GoToConnect()
        Try
            ' Errors are shown and not rethrown, so the client below is still constructed with
            ' whatever FXSO holds.
            FXSO = New FXClientUDLL.PriceS(True)
        Catch ex As Exception
            MessageBox.Show(ex.ToString)
        End Try


        Try
            ' A page with an empty host name connects to localhost instead.
            If Application.Current.Host.Source.DnsSafeHost = "" Then
                C = New ProccessMessageSocketClientPrice(New String() {("localhost")}, 4507, Me, FXSO, True)
            Else
                C = New ProccessMessageSocketClientPrice(New String() {(Application.Current.Host.Source.DnsSafeHost)}, 4507, Me, FXSO, True)
            End If


        Catch ex As Exception
            MessageBox.Show("in GoToConnect " & ex.ToString)
        End Try
    End Sub

    Protected Sub BeforeShowDialog()
        InS = AddindicatorState.BeforeShowDialog
    End Sub

    ''' <summary>
    ''' Manual and sudden cuts share one path, so overrides of AfterConnectionCut see both.
    ''' </summary>
    Private Sub C_ConnectionCutManuallyIF(ByVal s As SocketManagedU.ConnectionManaged) Handles C.ConnectionCutManuallyIF
        AfterConnectionCut()
    End Sub

    Private Sub C_ConnectionCutSuddenlyIF(ByVal s As SocketManagedU.ConnectionManaged, ByVal e As Exception) Handles C.ConnectionCutSuddenlyIF
        AfterConnectionCut()
    End Sub
    ''' <summary>
    ''' Overrides should call this base method, or IsConnected stays True after a cut.
    ''' </summary>
    Protected Overridable Sub AfterConnectionCut()
        IsConnected = False
    End Sub


    Public Overridable Sub TimerStart()

    End Sub

    Protected Overridable Sub AfterConnected()

    End Sub
    ''' <summary>
    ''' A reconnect result only restarts the timer; AfterConnected and IsConnected are handled only
    ''' in ConnectResultEvent.
    ''' </summary>
    Private Sub C_ReConnectResultEvent(ByVal IsLastTime As Boolean) Handles C.ReConnectResultEvent
        TimerStart()
    End Sub
    ''' <summary>
    ''' TimerStart runs whether or not the connection succeeded. AfterConnected runs before
    ''' IsConnected is set, so an override still sees the flag's earlier value.
    ''' </summary>
    Private Sub C_ConnectResultEvent(ByVal IsLastTime As Boolean) Handles C.ConnectResultEvent

        TimerStart()

        If C.ConnectionStatus = SocketManagedU.ClientProcess.EnumConnectionStatus.Ok Then
            AfterConnected()

            IsConnected = True
        End If

        ' On failure, the client's error is shown first, then the address that could not be
        ' reached, and on the last attempt a third message.
        If C.ConnectionStatus <> SocketManagedU.ClientProcess.EnumConnectionStatus.Ok Then
            Helper.MessageBox.Show(C.ConnectErrorMessage)
            Helper.MessageBox.Show(FXClientUDLL.SF.LW.ConnectTo(FXClientUDLL.SF.LW.L) & C.IPA & FXClientUDLL.SF.LW.UnsuccesssfulSystemMessage(FXClientUDLL.SF.LW.L))
            If IsLastTime Then
                Helper.MessageBox.Show(FXClientUDLL.SF.LW.ConnectingServerErrorContactyourProvider(FXClientUDLL.SF.LW.L))
            End If

        End If
    End Sub

    Public Event AfterLoadData()
    Public Event AfterUpdateChart()
    Public Function GetJDate(ByVal szDate As String) As Double
        On Error GoTo errHand
        Dim d As DateTime = DateTime.Parse(szDate)
        Dim h As Integer = d.Hour
        Dim m As Integer = d.Minute
        Dim s As Integer = d.Second
errHand:
    End Function

    Protected Structure BarData
        Public jDate As Double
        Public OpenPrice As Double
        Public HighPrice As Double
        Public LowPrice As Double
        Public ClosePrice As Double
        Public Volume As Double
    End Structure
    ''' <summary>
    ''' Splits the symbol's spread in points around the price: s1 = floor(spread / 2) and s2 =
    ''' spread - s1. With a spread of 3, s1 = 1 and s2 = 2, so an ask price rises by 2 points and a
    ''' bid falls by 1. Symbol is an index into the CharSC arrays.
    ''' </summary>
    Public Function GetPrice(ByVal Symbol As Integer, ByVal Price As Decimal) As Decimal
        Dim s1, s2 As Integer
        s1 = Math.Floor(CharSC.Spead(Symbol) / 2)
        s2 = CharSC.Spead(Symbol) - s1
        If AskRadioBool Then
            Return AddCurrencyPoint(Symbol, Price, s2)
        Else
            Return AddCurrencyPoint(Symbol, Price, -s1)
        End If
    End Function
    ''' <summary>
    ''' Moves v by a number of smallest price units. With 4 digits, DV = 10000: 1.2345 becomes
    ''' 12345, plus 2 gives 12347, and dividing gives 1.2347.
    ''' </summary>
    Public Function AddCurrencyPoint(ByVal cur As Integer, ByVal v As Decimal, ByVal point As Integer) As Decimal
        Dim DV As Integer = 10 ^ CharSC.Digits(cur)
        v = v * DV
        v = v + point
        Return v / DV
    End Function
    ''' <summary>
    ''' Sets up a black two-panel layout with an OHLC series for the first symbol but appends no
    ''' data. The top panel takes 75% of the control's height.
    ''' </summary>
    Public Sub LoadChart2()
        _chartPanelsBrush = New System.Windows.Media.SolidColorBrush(Colors.Black)
        StockChartX1.ClearAll()
        StockChartX1.Symbol = PDTSymbol(0)
        Dim Chartind1 As ModulusFE.ChartPanel = StockChartX1.AddChartPanel()
        Dim Chartind2 As ModulusFE.ChartPanel = StockChartX1.AddChartPanel(CType(1, ModulusFE.ChartPanel.PositionType))
        Chartind1.Background = _chartPanelsBrush
        Dim ser() As ModulusFE.Series = StockChartX1.AddOHLCSeries(StockChartX1.Symbol, Chartind1.Index)

        Dim ev As New System.Threading.ManualResetEvent(False)

        StockChartX1.VolumePostfixLetter = "M"
        StockChartX1.RightChartSpace = 0
        StockChartX1.RealTimeXLabels = True
        StockChartX1.SetPanelHeight(0, StockChartX1.ActualHeight * 0.75)
        StockChartX1.ThreeDStyle = False
        StockChartX1.OptimizePainting = True

        StockChartX1.Update()
    End Sub
    Public Delegate Sub LoadChartCallback()
    ''' <summary>
    ''' Clears the chart and rebuilds it from PDT, then raises AfterLoadData, tries a redraw, and
    ''' raises AfterUpdateChart even if the redraw was skipped.
    ''' </summary>
    Public Sub LoadChart()
        _chartPanelsBrush = New System.Windows.Media.SolidColorBrush(Colors.White)
        StockChartX1.ClearAll()
        StockChartX1.Symbol = PDTSymbol(0)

        Dim Chartind1 As ModulusFE.ChartPanel = StockChartX1.AddChartPanel()
        StockChartX1.RightChartSpace = 20
        Chartind1.Background = _chartPanelsBrush
        Dim _MinStart As Date
        ' _MinStart becomes the latest first date among the tables, so every series starts from a
        ' date that all tables share.
        If Not JustIsTick Then
            _MinStart = CDate(PDT(0).Rows(0)(FXSO.PriceRecord.PriceDate.Alias))
            For i = 0 To (PDT.Length - 1)
                If _MinStart < PDT(i).Rows(0)(FXSO.PriceRecord.PriceDate.Alias) Then

                    _MinStart = CDate(PDT(i).Rows(0)(FXSO.PriceRecord.PriceDate.Alias))
                End If
            Next
        End If
        Dim ser() As ModulusFE.Series
        Dim i2 As Integer
        For i = 0 To (PDT.Length - 1)
            RecordAdd(i) = 0
            ' This test must match the ones in AddRecord and EditRecord, since they decide whether
            ' values go to a line series or to OHLC parts.
            If (JustIsTick Or PDT.Length > 1) Or CType(0, ModulusFE.SeriesTypeEnum) = CurrentSeriesType Then
                Dim ST As ModulusFE.SeriesTypeEnum = CType(0, ModulusFE.SeriesTypeEnum)
                StockChartX1.AddSeries(PDTSymbol(i), ST)
                StockChartX1.SeriesColor(PDTSymbol(i), PDTColor(i))
            Else
                Dim ST As ModulusFE.SeriesTypeEnum = CurrentSeriesType
                ST = CType(0, ModulusFE.SeriesTypeEnum)
                ser = StockChartX1.AddOHLCSeries(PDTSymbol(i), Chartind1.Index)
                ' OHLC series are addressed by suffixed names such as ".close", which EditRecord
                ' also relies on.
                StockChartX1.SeriesColor(PDTSymbol(i) & ".close", Colors.Blue)

                ser(0).ShowInHeatMap = True
            End If


            If Not JustIsTick Then
                For i2 = 0 To PDT(i).Rows.Count - 1
                    Dim dr As Silverlight.DataRow = PDT(i).Rows(i2)
                    ' Rows dated before _MinStart are skipped, and RecordAdd counts only the rows
                    ' appended.
                    If dr(FXSO.PriceRecord.PriceDate.Alias) >= _MinStart Then
                        ' At the shared start date, Ratio(i) = open ask of table 0 / open ask of
                        ' table i. _d keeps its value across loop passes, as VB block locals
                        ' without an initializer do, so tables after 0 reuse table 0's price. For
                        ' example, 1.2000 / 1.5000 gives 0.8, and Ratio(0) is 1. A table with no
                        ' row at exactly _MinStart keeps its previous Ratio value.
                        If dr(FXSO.PriceRecord.PriceDate.Alias) = _MinStart Then
                            Dim _d As Decimal
                            If i = 0 Then
                                _d = (dr(FXSO.PriceRecord.OpenAsk.Alias))

                            End If
                            Ratio(i) = _d / dr(FXSO.PriceRecord.OpenAsk.Alias)
                        End If
                        AddRecord(PDTSymbol(i), dr, Ratio(i))
                        RecordAdd(i) += 1
                    End If
                Next
            Else
                For i2 = 0 To PDT(i).Rows.Count - 1
                    Dim dr As Silverlight.DataRow = PDT(i).Rows(i2)
                    AddRecord(PDTSymbol(i), dr, 1)
                    RecordAdd(i) += 1
                Next
            End If
        Next
        ' Daily and longer periods turn off real-time X labels; every other value turns them on.
        If JustPeriod = "OneDay" Or JustPeriod = "OneWeek" Or JustPeriod = "OneMonth" Then
            StockChartX1.RealTimeXLabels = False

        Else
            StockChartX1.RealTimeXLabels = True
        End If
        StockChartX1.GridStroke = New SolidColorBrush(System.Windows.Media.Color.FromArgb(&HFF, 187, 187, 187))
        StockChartX1.ThreeDStyle = False
        StockChartX1.OptimizePainting = True
        StockChartX1.InfoPanelPosition = CType(1, ModulusFE.InfoPanelPositionEnum)
        StockChartX1.FirstVisibleRecord = LoadingBuffer
        RaiseEvent AfterLoadData()
        TryUpdate()
        RaiseEvent AfterUpdateChart()
    End Sub
    ''' <summary>
    ''' Appends one row to the named series: a line point scaled by r, or an OHLC bar with r
    ''' ignored.
    ''' </summary>
    Public Sub AddRecord(ByVal SymBol As String, ByVal dr As Silverlight.DataRow, ByVal r As Decimal)
        Dim i, i2 As Integer
        ' These records are built only to read their column aliases.
        Dim pr As New FXClientUDLL.PriceRecord(Nothing)
        Dim pr2 As New FXClientUDLL.PriceTickRecord(Nothing)
        ' If several entries match, the last one sets the precision. The second loop finds the
        ' symbol's index for GetPrice; when nothing matches, i2 ends equal to AllSymbo.Length.
        For i = 0 To CharSC.AllSymbo.Length - 1
            If CharSC.AllSymbo(i) = SymBol Then
                StockChartX1.ScalePrecision = CharSC.Digits(i)
            End If
        Next
        For i2 = 0 To CharSC.AllSymbo.Length - 1
            If CharSC.AllSymbo(i2) = SymBol Then
                Exit For
            End If

        Next

        If JustIsTick Or PDT.Length > 1 Or CType(0, ModulusFE.SeriesTypeEnum) = CurrentSeriesType Then
            ' Tick rows plot the tick record's open price, while bar rows on a line series plot
            ' the close.
            If JustIsTick Then
                If AskRadioBool Then
                    StockChartX1.AppendValue(SymBol, dr(pr.PriceDate.Alias), GetPrice(i2, dr(pr2.OpenAsk.Alias)) * r)
                Else
                    StockChartX1.AppendValue(SymBol, dr(pr.PriceDate.Alias), GetPrice(i2, dr(pr2.OpenBid.Alias)) * r)
                End If
            Else
                If AskRadioBool Then
                    StockChartX1.AppendValue(SymBol, dr(pr.PriceDate.Alias), GetPrice(i2, dr(pr.CloseAsk.Alias)) * r)
                Else
                    StockChartX1.AppendValue(SymBol, dr(pr.PriceDate.Alias), GetPrice(i2, dr(pr.CloseBid.Alias)) * r)
                End If
            End If
        Else
            If AskRadioBool Then
                StockChartX1.AppendOHLCValues(SymBol, dr(pr.PriceDate.Alias), GetPrice(i2, dr(pr.OpenAsk.Alias)), GetPrice(i2, dr(pr.HighAsk.Alias)), GetPrice(i2, dr(pr.LowAsk.Alias)), GetPrice(i2, dr(pr.CloseAsk.Alias)))
            Else
                StockChartX1.AppendOHLCValues(SymBol, dr(pr.PriceDate.Alias), GetPrice(i2, dr(pr.OpenBid.Alias)), GetPrice(i2, dr(pr.HighBid.Alias)), GetPrice(i2, dr(pr.LowBid.Alias)), GetPrice(i2, dr(pr.CloseBid.Alias)))

            End If
        End If
    End Sub
    ''' <summary>
    ''' Changes an existing point instead of appending one, using the same layout test as AddRecord.
    ''' Line points are matched by date, or by row position for ticks.
    ''' </summary>
    Public Sub EditRecord(ByVal SymBol As String, ByVal dr As Silverlight.DataRow, ByVal r As Decimal)
        Dim i, i2 As Integer
        Dim pr As New FXClientUDLL.PriceRecord(Nothing)
        Dim pr2 As New FXClientUDLL.PriceTickRecord(Nothing)
        ' i ends at the symbol's index, or at AllSymbo.Length when no entry matches.
        For i = 0 To CharSC.AllSymbo.Length - 1
            If CharSC.AllSymbo(i) = SymBol Then
                Exit For
            End If
        Next

        If JustIsTick Or PDT.Length > 1 Or CType(0, ModulusFE.SeriesTypeEnum) = CurrentSeriesType Then
            If JustIsTick Then
                Dim j As Integer
                ' Tick edits are keyed by the row's position in its own table, found by
                ' reference.
                For j = 0 To dr.Table.Rows.Count - 1

                    ' If dr is not found in its table, j ends equal to the row count.
                    If dr.Table.Rows(j) Is dr Then
                        Exit For
                    End If
                Next

                If AskRadioBool Then
                    StockChartX1.EditValueByRecord(SymBol, j, GetPrice(i, dr(pr2.OpenAsk.Alias)) * r)
                Else
                    StockChartX1.EditValueByRecord(SymBol, j, GetPrice(i, dr(pr2.OpenBid.Alias)) * r)
                End If
            Else
                If AskRadioBool Then
                    StockChartX1.EditValue(SymBol, dr(pr.PriceDate.Alias), GetPrice(i, dr(pr.CloseAsk.Alias)) * r)
                Else
                    StockChartX1.EditValue(SymBol, dr(pr.PriceDate.Alias), GetPrice(i, dr(pr.CloseBid.Alias)) * r)
                End If
            End If
        Else
            ' The bar at the row's date is edited in place, one part at a time.
            If AskRadioBool Then
                StockChartX1.EditValue(SymBol & ".open", dr(pr.PriceDate.Alias), GetPrice(i, dr(pr.OpenAsk.Alias)))
                StockChartX1.EditValue(SymBol & ".high", dr(pr.PriceDate.Alias), GetPrice(i, dr(pr.HighAsk.Alias)))
                StockChartX1.EditValue(SymBol & ".low", dr(pr.PriceDate.Alias), GetPrice(i, dr(pr.LowAsk.Alias)))
                StockChartX1.EditValue(SymBol & ".close", dr(pr.PriceDate.Alias), GetPrice(i, dr(pr.CloseAsk.Alias)))
            Else
                StockChartX1.EditValue(SymBol & ".open", dr(pr.PriceDate.Alias), GetPrice(i, dr(pr.OpenBid.Alias)))
                StockChartX1.EditValue(SymBol & ".high", dr(pr.PriceDate.Alias), GetPrice(i, dr(pr.HighBid.Alias)))
                StockChartX1.EditValue(SymBol & ".low", dr(pr.PriceDate.Alias), GetPrice(i, dr(pr.LowBid.Alias)))
                StockChartX1.EditValue(SymBol & ".close", dr(pr.PriceDate.Alias), GetPrice(i, dr(pr.CloseBid.Alias)))

            End If
        End If


    End Sub
    ''' <summary>
    ''' Loops without yielding for as long as InS is DialogShowing.
    ''' </summary>
    Public Sub TryUpdate()
        Do While InS = AddindicatorState.DialogShowing

        Loop
        ' With several tables, the chart is redrawn only when every RecordAdd count is equal.
        ' Counts of 120, 120 and 118 skip the redraw. An empty PDT runs no comparisons and
        ' redraws.
        If PDT.Length = 1 Then
            StockChartX1.Update()
        Else
            Dim i As Integer
            For i = 0 To PDT.Length - 2
                If RecordAdd(i) <> RecordAdd(i + 1) Then
                    Exit Sub
                End If
            Next
            StockChartX1.Update()
        End If

    End Sub
    Public Overridable Sub GetChartGraph()

    End Sub

    Public Overridable Sub LastGetGraphPart()

    End Sub
End Class
