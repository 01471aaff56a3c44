' Draws one or more price histories on a StockChartX chart and opens a price socket connection for
' it. The caller fills the parallel arrays PDT, PDSymbo, Ratio and RecordAdd, sets StackStyle,
' JustPeriod and AskAuto, then calls LoadChart. LoadChart builds one series per table through
' AddRecord, and EditRecord changes points that are already plotted. Both pass every price through
' GetPrice, which shifts it by part of the symbol's spread using the CharSC tables. TryUpdate
' redraws only when every series holds the same number of records.
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Ink
Imports System.Windows.Media
Imports System.Windows.Media.Animation
Imports Silverlight
Imports ModulusFE
Imports FXClientUDLL
Imports SocketManagedU
Public Class Charfrm
    Inherits UserControl
    Public Enum AddindicatorState
        BeforeShowDialog = 0
        DialogShowing = 1
        DialogClose = 2
    End Enum
    ''' <summary>
    ''' These arrays are indexed by series position j. LoadChart writes Ratio(j) and RecordAdd(j)
    ''' for every table in PDT, so both must be at least as long as PDT before it runs.
    ''' </summary>
    Public PDT() As DataTable = New DataTable() {}
    Public PDSymbo() As String = New String() {}
    Public Ratio() As Decimal = New Decimal() {}
    Public RecordAdd() As Integer = New Integer() {}
    Public PDTColor() As Color = New Color() {}
    Public StackStyle As StockChartX
    Public JustPeriod As Boolean
    Public AskAuto As Boolean
    Public JustColor As Color
    Public Ip() As String
    Public Port As Integer
    Public Demo As Boolean
    Public Sub Show(ByVal ipAddresses() As String, ByVal t As Integer, ByVal isDemo As Boolean)
        Me.Ip = ipAddresses
        Me.Port = t
        Me.Demo = isDemo
        GetConnection()
    End Sub
    Public WithEvents pmsc As ProccessMessageSocketClientPrice
    Public FXSO As FXClientUDLL.PriceS
    ''' <summary>
    ''' The address comes from the hosting page's DNS name, or "localhost" when that name is empty,
    ''' and the port is always 4507. The control itself and a fresh PriceS are passed to the client.
    ''' </summary>
    Public Sub GetConnection()
        FXSO = New PriceS(True)
        If Application.Current.Host.Source.DnsSafeHost = "" Then
            pmsc = New ProccessMessageSocketClientPrice(New String() {"localhost"}, 4507, Me, FXSO, True)
        Else
            pmsc = New ProccessMessageSocketClientPrice(New String() {Application.Current.Host.Source.DnsSafeHost}, 4507, Me, FXSO, True)
        End If
    End Sub
    ''' <summary>
    ''' Runs after each connection attempt. Nothing is shown when the status is Ready. Otherwise two
    ''' messages appear, plus a third when IsLastTime marks the final attempt.
    ''' </summary>
    Private Sub C_ConnectResultEvent(ByVal IsLastTime As Boolean) Handles pmsc.ConnectResultEvent
        If pmsc.ConnectionStatus <> SocketManagedU.ClientProcess.EnumConnectionStatus.Ready Then
            Helper.MessageBox.Show(pmsc.ConnectErrorMessage)
            Helper.MessageBox.Show(SF.LW.ConnectTo(SF.LW.L) & pmsc.IPA & SF.LW.UnsuccesssfulSystemMessage(SF.LW.L))
            If IsLastTime Then
                Helper.MessageBox.Show(SF.LW.ConnectingServerErrorContactyourProvider(SF.LW.L))
            End If
        End If
    End Sub

    Public _chartPanelsBrush As SolidColorBrush

    ''' <summary>
    ''' Splits the spread into a lower half u and an upper part bpoint. The ask side adds bpoint
    ''' points and the bid side subtracts u. For example, Spead(1)=5 gives u=2 and bpoint=3.
    ''' </summary>
    Public Function GetPrice(ByVal Symbol As Integer, ByVal Price As Decimal) As Decimal
        Dim u As Integer = Math.Floor(CharSC.Spead(Symbol) / 2)
        Dim bpoint As Integer = CharSC.Spead(Symbol) - u
        If AskAuto Then
            Return AddCurrencyPoint(Symbol, Price, bpoint)
        Else
            Return AddCurrencyPoint(Symbol, Price, -u)
        End If
    End Function
    ''' <summary>
    ''' Moves v by point units of its last decimal place. For example, Digits(1)=2 gives Mul=100, so
    ''' 1.50 with point 3 becomes (150+3)/100 = 1.53.
    ''' </summary>
    Public Function AddCurrencyPoint(ByVal cur As Integer, ByVal v As Decimal, ByVal point As Integer) As Decimal
        Dim Mul As Integer = Math.Pow(10, CharSC.Digits(cur))
        Dim vm As Decimal = v * Mul
        vm = vm + point
        Return vm / Mul
    End Function
    ''' <summary>
    ''' Rebuilds the chart from scratch. Each call clears existing series and resets RecordAdd.
    ''' </summary>
    Public Sub LoadChart()
        _chartPanelsBrush = New SolidColorBrush(Colors.White)

        StackStyle.ClearAll()

        StackStyle.Symbol = PDSymbo(0)


        Dim mainPanel As ChartPanel = StackStyle.AddChartPanel()
        StackStyle.RightChartSpace = 20
        mainPanel.Background = _chartPanelsBrush
        Dim timefirst As DateTime
        Dim timeE As Decimal

        ' The common start is the latest first-row date across all tables, so every series begins
        ' at a date that all of them cover. Rows are assumed to be in date order.
        If Not JustPeriod Then
            timefirst = PDT(0).Rows(0)(FXSO.PriceRecord.PriceDate.Alias)
            For j As Integer = 0 To PDT.Length - 1
                If timefirst < PDT(j).Rows(0)(FXSO.PriceRecord.PriceDate.Alias) Then
                    timefirst = PDT(j).Rows(0)(FXSO.PriceRecord.PriceDate.Alias)
                End If
            Next
        End If

        For j As Integer = 0 To PDT.Length - 1
            Dim ohlcSeries As Series()
            RecordAdd(j) = 0

            ' Several tables or a period view are drawn as single lines. One table otherwise gets
            ' an OHLC series in the main panel.
            If JustPeriod Or PDT.Length > 1 Then
                StackStyle.AddSeries(PDSymbo(j), SeriesTypeEnum.stLineChart)
                StackStyle.SeriesColor(PDSymbo(j), Colors.Red)

            Else
                ohlcSeries = StackStyle.AddOHLCSeries(PDSymbo(j), mainPanel.Index)
                StackStyle.SeriesColor(PDSymbo(j) & ".close", Colors.Blue)
                ohlcSeries(0).ShowInHeatMap = True
            End If

            Dim tempDr As DataRow
            If Not JustPeriod Then
                For i As Integer = 0 To PDT(j).Rows.Count - 1
                    tempDr = PDT(j).Rows(i)
                    If tempDr(FXSO.PriceRecord.PriceDate.Alias) >= timefirst Then
                        ' At the common start, table 0's opening ask becomes the reference and
                        ' each table's ratio scales its own open to match it. For example, 1.20
                        ' against 0.80 gives a ratio of 1.5. If no row has exactly that date,
                        ' Ratio(j) keeps its previous value.
                        If tempDr(FXSO.PriceRecord.PriceDate.Alias) = timefirst Then
                            If j = 0 Then
                                timeE = tempDr(FXSO.PriceRecord.OpenAsk.Alias)
                            End If
                            Ratio(j) = timeE / tempDr(FXSO.PriceRecord.OpenAsk.Alias)
                        End If
                        AddRecord(PDSymbo(j), tempDr, Ratio(j))
                        RecordAdd(j) += 1
                    End If
                Next
            Else
                For i As Integer = 0 To PDT(j).Rows.Count - 1
                    tempDr = PDT(j).Rows(i)
                    AddRecord(PDSymbo(j), tempDr, 1)
                    RecordAdd(j) += 1
                Next
            End If

        Next
        If JustPeriod = "OneDay" Or JustPeriod = "OneWeek" Or JustPeriod = "OneMonth" Then
            StackStyle.RealTimeXLabels = False
        Else
            StackStyle.RealTimeXLabels = True
        End If
        ' The chart shows record 50 first, so earlier records are scrolled out of view.
        StackStyle.GridStroke = New SolidColorBrush(Color.FromArgb(255, 187, 187, 187))
        StackStyle.ThreeDStyle = False
        StackStyle.OptimizePainting = True
        StackStyle.InfoPanelPosition = InfoPanelPositionEnum.FollowMouse
        StackStyle.FirstVisibleRecord = 50
        TryUpdate()

    End Sub
    ''' <summary>
    ''' SymBol must appear in CharSC.AllSymbo, because its index l selects the Digits and Spead
    ''' entries.
    ''' </summary>
    Public Sub AddRecord(ByVal SymBol As String, ByVal dr As DataRow, ByVal r As Decimal)
        Dim _priceRecord As New FXClientUDLL.PriceRecord(Nothing)
        Dim _priceTickRecord As New FXClientUDLL.PriceTickRecord(Nothing)
        Dim l As Integer

        ' The scale precision follows the symbol's digit count, using the last matching entry.
        For i = 0 To CharSC.AllSymbo.Length - 1
            If CharSC.AllSymbo(i) = SymBol Then
                StackStyle.ScalePrecision = CharSC.Digits(i)
            End If
        Next
        For l = 0 To CharSC.AllSymbo.Length - 1
            If CharSC.AllSymbo(l) = SymBol Then
                Exit For
            End If
        Next
        If JustPeriod Or PDT.Length > 1 Then
            ' Period views plot the tick open price, while multi-table views plot the close. Both
            ' are multiplied by the series ratio r.
            If JustPeriod Then
                If AskAuto Then
                    StackStyle.AppendValue(SymBol, dr(_priceRecord.PriceDate.Alias), GetPrice(l, dr(_priceTickRecord.OpenAsk.Alias)) * r)
                Else
                    StackStyle.AppendValue(SymBol, dr(_priceRecord.PriceDate.Alias), GetPrice(l, dr(_priceTickRecord.OpenBid.Alias)) * r)
                End If
            Else
                If AskAuto Then
                    StackStyle.AppendValue(SymBol, dr(_priceRecord.PriceDate.Alias), GetPrice(l, dr(_priceRecord.CloseAsk.Alias)) * r)
                Else
                    StackStyle.AppendValue(SymBol, dr(_priceRecord.PriceDate.Alias), GetPrice(l, dr(_priceRecord.CloseBid.Alias)) * r)
                End If
            End If

        Else
            ' OHLC bars ignore r, because this branch is reached only with a single table.
            If AskAuto Then
                StackStyle.AppendOHLCValues(SymBol, dr(_priceRecord.PriceDate.Alias), GetPrice(l, dr(_priceRecord.OpenAsk.Alias)), GetPrice(l, dr(_priceRecord.HighAsk.Alias)), GetPrice(l, dr(_priceRecord.LowAsk.Alias)), GetPrice(l, dr(_priceRecord.CloseAsk.Alias)))
            Else
                StackStyle.AppendOHLCValues(SymBol, dr(_priceRecord.PriceDate.Alias), GetPrice(l, dr(_priceRecord.OpenBid.Alias)), GetPrice(l, dr(_priceRecord.HighBid.Alias)), GetPrice(l, dr(_priceRecord.LowBid.Alias)), GetPrice(l, dr(_priceRecord.CloseBid.Alias)))
            End If
        End If

    End Sub
    ''' <summary>
    ''' Applies the same price choice as AddRecord, but to points already on the chart rather than
    ''' new ones.
    ''' </summary>
    Public Sub EditRecord(ByVal SymBol As String, ByVal dr As DataRow, ByVal r As Decimal)
        Dim _priceRecord As New FXClientUDLL.PriceRecord(Nothing)
        Dim _priceTickRecord As New FXClientUDLL.PriceTickRecord(Nothing)
        Dim l As Integer


        For l = 0 To CharSC.AllSymbo.Length - 1
            If CharSC.AllSymbo(l) = SymBol Then
                Exit For
            End If
        Next
        If JustPeriod Or PDT.Length > 1 Then
            If JustPeriod Then
                ' If dr is not found, k ends at the row count.
                Dim k As Integer
                ' The record index is the position of dr in its own table, found by reference.
                For k = 0 To dr.Table.Rows.Count - 1
                    If dr.Table.Rows(k) Is dr Then
                        Exit For
                    End If
                Next
                If AskAuto Then
                    StackStyle.EditValueByRecord(SymBol, k, GetPrice(l, dr(_priceTickRecord.OpenAsk.Alias)) * r)
                Else
                    StackStyle.EditValueByRecord(SymBol, k, GetPrice(l, dr(_priceTickRecord.OpenBid.Alias)) * r)
                End If
            Else
                If AskAuto Then
                    StackStyle.EditValue(SymBol, dr(_priceRecord.PriceDate.Alias), GetPrice(l, dr(_priceRecord.CloseAsk.Alias)) * r)
                Else
                    StackStyle.EditValue(SymBol, dr(_priceRecord.PriceDate.Alias), GetPrice(l, dr(_priceRecord.CloseBid.Alias)) * r)
                End If
            End If

        Else
            ' The bar at the row's date is edited in place, one part at a time.
            If AskAuto Then
                StackStyle.EditValue(SymBol & ".open", dr(_priceRecord.PriceDate.Alias), GetPrice(l, dr(_priceRecord.OpenAsk.Alias)))
                StackStyle.EditValue(SymBol & ".high", dr(_priceRecord.PriceDate.Alias), GetPrice(l, dr(_priceRecord.HighAsk.Alias)))
                StackStyle.EditValue(SymBol & ".low", dr(_priceRecord.PriceDate.Alias), GetPrice(l, dr(_priceRecord.LowAsk.Alias)))
                StackStyle.EditValue(SymBol & ".close", dr(_priceRecord.PriceDate.Alias), GetPrice(l, dr(_priceRecord.CloseAsk.Alias)))
            Else
                StackStyle.EditValue(SymBol & ".open", dr(_priceRecord.PriceDate.Alias), GetPrice(l, dr(_priceRecord.OpenBid.Alias)))
                StackStyle.EditValue(SymBol & ".high", dr(_priceRecord.PriceDate.Alias), GetPrice(l, dr(_priceRecord.HighBid.Alias)))
                StackStyle.EditValue(SymBol & ".low", dr(_priceRecord.PriceDate.Alias), GetPrice(l, dr(_priceRecord.LowBid.Alias)))
                StackStyle.EditValue(SymBol & ".close", dr(_priceRecord.PriceDate.Alias), GetPrice(l, dr(_priceRecord.CloseBid.Alias)))
            End If
        End If

    End Sub
    ''' <summary>
    ''' When there are several tables, nothing is redrawn until all RecordAdd counts match. For
    ''' example, counts 120, 120 and 119 return without calling Update.
    ''' </summary>
    Public Sub TryUpdate()
        InS = AddindicatorState.DialogShowing
        If PDT.Length = 1 Then
            StackStyle.Update()
        Else
            For k As Integer = 0 To PDT.Length - 2
                If RecordAdd(k) <> RecordAdd(k + 1) Then
                    Return
                End If
            Next

            StackStyle.Update()
        End If
    End Sub
    ''' <summary>
    ''' Starts as DialogClose, and TryUpdate sets it to DialogShowing.
    ''' </summary>
    Dim InS As AddindicatorState = AddindicatorState.DialogClose
    Public Sub New()
        InitializeComponent()
    End Sub
    ''' <summary>
    ''' This hook and LastGetGraphPart do nothing here, and derived classes may override them.
    ''' </summary>
    Public Overridable Sub Graphsh()
    End Sub

    Public Overridable Sub LastGetGraphPart()
    End Sub
End Class
''' <summary>
''' Parallel lookup tables indexed by symbol position: AllSymbo holds the names, Digits the decimal
''' places and Spead the spread in points.
''' </summary>
Public Class CharSC


    Public Shared AllSymbo() As String = {"LLSUSD", "LLGUSD"}
    Public Shared Digits() As Integer = {1, 2}

    Public Shared Spead() As Integer = {3, 5}
End Class
