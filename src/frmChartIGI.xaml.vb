' Drives one chart window. InitWindow configures the StockChartXIGI control, connects through
' show, and fills the currency and period combo boxes from the current Currency and JustPeriod.
' When the user picks a new currency or period, those fields change and GetChartGraph runs: it
' clears the per-series arrays and sends a RemoveAllPrice message. The LastGetGraphPart override
' requests TickInt historical records for that product and period. AddItem builds nested
' line-study and indicator menus whose clicks reach LineStudySet (through a color dialog that sets
' DefaultColor) and BtnApplyIndicatorA, and the toolbar handlers toggle chart options, zoom, save,
' delete objects or recolor through ColorDialog OnOK callbacks.
Imports System.Linq
Imports System.Windows.Controls
Imports System.Windows.Threading
Imports System.Windows.Media
Imports System.Windows.Input
Imports ModulusFE
Imports ModulusFE.Controls
Imports ModulusFE.Indicators
Imports ModulusFE.LineStudies
Imports ModulusFE.StockChartX
Imports System.Windows.Media.Imaging
Imports System.Windows
Imports FXClientUDLL

Partial Public Class frmChartIGI
    Inherits frmChart

#Region "Variable"
    ''' <summary>
    ''' Bound to the same client object C in the parameterless constructor; no handlers for its
    ''' events appear in this class.
    ''' </summary>
    Private WithEvents ChartSC As ProccessMessageSocketClientPrice

    Public WantDrawTradeLine As Boolean = True
    Public WantDrawLimitLine As Boolean = True
    Public StempString As String = Nothing
    ''' <summary>
    ''' Ticks every second once TimerStart runs, and AfterConnectionCut stops it.
    ''' </summary>
    Dim WithEvents timer As New DispatcherTimer

    ''' <summary>
    ''' Indicator parameters sorted by IndicatorRealName, without the one type that
    ''' BtnApplyIndicatorA also rejects. Menu items built in AddItem store only an index into this
    ''' array, so its order must match the order of the indicator word list.
    ''' </summary>
    Public tempIndicatorsArray As Array = (From indicator In StockChartX_IndicatorsParameters.Indicators Where indicator.IndicatorType <> CType(63, IndicatorType) Order By indicator.IndicatorRealName Select indicator).ToList().ToArray()
    ''' <summary>
    ''' Line-study parameter sets in library order. AddItem hard-codes indices into this array, so a
    ''' change in that order changes which study each menu item draws.
    ''' </summary>
    Public tempLineStudiesParamsArray As Array = StockChartX_LineStudiesParams.LineStudiesTypes.ToList().ToArray()
    Public ColorMenuItem As System.Windows.Controls.MenuItem
    Public ColorRadioButton As System.Windows.Controls.RadioButton()
    Public ColorsName As String()
    ''' <summary>
    ''' Holds the study picked from the menu between SetLineStudyMethod and the color dialog's OK. A
    ''' later menu click before OK replaces it.
    ''' </summary>
    Public LineStudyTemp As StockChartX_LineStudiesParams.LineStudyParams
    ''' <summary>
    ''' Brush color for the next study drawn by LineStudySet, overwritten by each OK of the
    ''' line-study color dialog.
    ''' </summary>
    Public DefaultColor As Color = Colors.Red
    Public Currency As String = ""
    Dim ChartNum As Integer
    ''' <summary>
    ''' Number of historical records asked for in LastGetGraphPart, also copied into JustCount.
    ''' </summary>
    Public TickInt As Integer = 300
#End Region

    Public Sub New(ByVal myc As FXCustomerClient)
        InitializeComponent()

    End Sub

    ''' <summary>
    ''' Links ChartSC to C, so the WithEvents field and the sending calls (C.Send) use the same
    ''' client object.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
        ChartSC = C
    End Sub

    ''' <summary>
    ''' One-second interval; the timer keeps running until AfterConnectionCut stops it.
    ''' </summary>
    Public Overrides Sub TimerStart()
        timer.Interval = New TimeSpan(0, 0, 1)
        timer.Start()
    End Sub
    ''' <summary>
    ''' Runs the base handling first, then stops the one-second timer so it does not keep ticking
    ''' without a connection.
    ''' </summary>
    Protected Overrides Sub AfterConnectionCut()
        MyBase.AfterConnectionCut()
        timer.Stop()
    End Sub

    ''' <summary>
    ''' Tooltips are set on Loaded so the language-specific words from SF.LW.L are in place when the
    ''' toolbar first appears.
    ''' </summary>
    Private Sub frmChartIGI_Loaded(ByVal sender As Object, ByVal e As System.Windows.RoutedEventArgs) Handles MyBase.Loaded
        setMenuImagesToolTip()

    End Sub

    ''' <summary>
    ''' Rebuilds the currency and period lists and selects the period that matches JustPeriod, so
    ''' InitWindow sets JustPeriod before calling this.
    ''' </summary>
    Public Sub AddCurrency()
        CbCurrency.Items.Clear()
        For I As Integer = 0 To SC.myc.PriceDTI.Rows.Count - 1
            ' With ProductAvaliableName "LLG" only the two listed aliases are offered, with "FX"
            ' every price row is, and with any other value the currency list stays empty.
            If SC.PGmain.myc.ProductAvaliableName = "LLG" Then
                If SC.myc.PriceDTI.Rows(I)(FXSO.Product.ProductName.Alias) = "LLGUSD" Or SC.myc.PriceDTI.Rows(I)(FXSO.Product.ProductName.Alias) = "LLSUSD" Then
                    CbCurrency.Items.Add(Helper.GetCurrencyDisplay(SC.myc.PriceDTI.Rows(I)(FXSO.Product.ProductName.Alias).ToString))
                End If
            ElseIf SC.PGmain.myc.ProductAvaliableName = "FX" Then
                CbCurrency.Items.Add(Helper.GetCurrencyDisplay(SC.myc.PriceDTI.Rows(I)(FXSO.Product.ProductName.Alias).ToString))
            End If
        Next
        ' The order of these nine items must match the index mapping in CbPeriod_SelectionChanged
        ' and the Select Case below, e.g. index 8 is "Tick".
        CbPeriod.Items.Clear()
        CbPeriod.Items.Add(LanguageWord.OneMin(SF.LW.L))
        CbPeriod.Items.Add(LanguageWord.FiveMin(SF.LW.L))
        CbPeriod.Items.Add(LanguageWord.FifteenMin(SF.LW.L))
        CbPeriod.Items.Add(LanguageWord.ThirtyMin(SF.LW.L))
        CbPeriod.Items.Add(LanguageWord.OneHour(SF.LW.L))
        CbPeriod.Items.Add(SF.LW.OneDay(SF.LW.L))
        CbPeriod.Items.Add(SF.LW.OneWeek(SF.LW.L))
        CbPeriod.Items.Add(LanguageWord.OneMonth(SF.LW.L))
        CbPeriod.Items.Add(LanguageWord.PriceRecord(SF.LW.L))

        ' A JustPeriod outside these cases leaves CbPeriod without a selection after the Clear
        ' above. Setting SelectedIndex raises CbPeriod_SelectionChanged, which reloads data if
        ' already connected.
        Select Case JustPeriod
            Case "OneMin"
                CbPeriod.SelectedIndex = 0
            Case "FiveMin"
                CbPeriod.SelectedIndex = 1
            Case "FifteenMin"
                CbPeriod.SelectedIndex = 2
            Case "ThirtyMin"
                CbPeriod.SelectedIndex = 3
            Case "OneHour"
                CbPeriod.SelectedIndex = 4
            Case "OneDay"
                CbPeriod.SelectedIndex = 5
            Case "OneWeek"
                CbPeriod.SelectedIndex = 6
            Case "OneMonth"
                CbPeriod.SelectedIndex = 7
            Case "Tick"
                CbPeriod.SelectedIndex = 8
        End Select
        CbPriceStyle.SelectedIndex = 0
    End Sub

    ''' <summary>
    ''' Builds the two dropdown menus and the price-style list in the current language. Each item
    ''' keeps in Tag what its click handler needs: a line-study parameter set, or an indicator index
    ''' as text.
    ''' </summary>
    Public Sub AddItem()
        ' add line study
        Dim LwcC As New LWCClass
        ' Fourteen localized study names. The Select-like chain below ties each one to a fixed
        ' index in tempLineStudiesParamsArray, e.g. name 0 gets entry 13 and name 12 gets entry 0.
        Dim lineStudyWords(13) As String
        lineStudyWords(0) = LwcC.TrendLine(SF.LW.L)
        lineStudyWords(1) = LwcC.HorizontalLine(SF.LW.L)
        lineStudyWords(2) = LwcC.SpeedLines(SF.LW.L)
        lineStudyWords(3) = LwcC.GannFan(SF.LW.L)
        lineStudyWords(4) = LwcC.QuadrantLines(SF.LW.L)
        lineStudyWords(5) = LwcC.Arcs(SF.LW.L)
        lineStudyWords(6) = LwcC.Fan(SF.LW.L)
        lineStudyWords(7) = LwcC.Retracements(SF.LW.L)
        lineStudyWords(8) = LwcC.TimeZones(SF.LW.L)
        lineStudyWords(9) = LwcC.ErrorChannels(SF.LW.L)
        lineStudyWords(10) = LwcC.TironeLevels(SF.LW.L)
        lineStudyWords(11) = LwcC.RaffRegression(SF.LW.L)
        lineStudyWords(12) = LwcC.Ellipse(SF.LW.L)
        lineStudyWords(13) = LwcC.Rectangle(SF.LW.L)
        Dim LineStudySetLineMenu = New MenuItem()
        Dim LineStudySetFibonacciMenu = New MenuItem()
        Dim LineStudySetChannelMenu = New MenuItem()
        Dim LineStudySetOtherMenu = New MenuItem()
        LineStudySetLineMenu.Header = LwcC.Line(SF.LW.L)
        LineStudySetFibonacciMenu.Header = LwcC.Fibonacci(SF.LW.L)
        LineStudySetChannelMenu.Header = LwcC.Channel(SF.LW.L)
        LineStudySetOtherMenu.Header = LwcC.Other(SF.LW.L)
        For I As Integer = 0 To lineStudyWords.Length - 1
            Dim item = New MenuItem()
            item.Header = lineStudyWords(I)
            If I = 0 Then
                item.Tag = tempLineStudiesParamsArray(13)
            End If
            If I = 1 Then
                item.Tag = tempLineStudiesParamsArray(7)
            End If
            If I = 2 Then
                item.Tag = tempLineStudiesParamsArray(11)
            End If
            If I = 3 Then
                item.Tag = tempLineStudiesParamsArray(6)
            End If
            If I = 4 Then
                item.Tag = tempLineStudiesParamsArray(8)
            End If
            If I = 5 Then
                item.Tag = tempLineStudiesParamsArray(2)
            End If
            If I = 6 Then
                item.Tag = tempLineStudiesParamsArray(3)
            End If
            If I = 7 Then
                item.Tag = tempLineStudiesParamsArray(4)
            End If
            If I = 8 Then
                item.Tag = tempLineStudiesParamsArray(5)
            End If
            If I = 9 Then
                item.Tag = tempLineStudiesParamsArray(1)
            End If
            If I = 10 Then
                item.Tag = tempLineStudiesParamsArray(12)
            End If
            If I = 11 Then
                item.Tag = tempLineStudiesParamsArray(9)
            End If
            If I = 12 Then
                item.Tag = tempLineStudiesParamsArray(0)
            End If
            If I = 13 Then
                item.Tag = tempLineStudiesParamsArray(10)
            End If
            AddHandler item.Click, AddressOf Me.SetLineStudyMethod
            ' Grouping by position: names 0 to 4 go under Line, 5 to 8 under Fibonacci, 9 to 11
            ' under Channel, and 12 and 13 under Other.
            If I < 5 Then
                LineStudySetLineMenu.Add(item)
            End If
            If I < 9 And I > 4 Then
                LineStudySetFibonacciMenu.Add(item)
            End If
            If I > 8 And I < 12 Then
                LineStudySetChannelMenu.Add(item)
            End If
            If I > 11 Then
                LineStudySetOtherMenu.Add(item)
            End If
        Next
        Me.AddLineStudySet.Add(LineStudySetLineMenu)
        Me.AddLineStudySet.Add(LineStudySetFibonacciMenu)
        Me.AddLineStudySet.Add(LineStudySetChannelMenu)
        Me.AddLineStudySet.Add(LineStudySetOtherMenu)
        ' The submenus stay reachable through AddLineStudySet; clearing the locals only drops
        ' these extra references.
        LineStudySetLineMenu = Nothing
        LineStudySetFibonacciMenu = Nothing
        LineStudySetChannelMenu = Nothing
        LineStudySetOtherMenu = Nothing
        ' add indicator
        Dim idTypeLine = New MenuItem()
        Dim idTypeOsc = New MenuItem()
        Dim idTypeIndex = New MenuItem()
        Dim idTypeOther = New MenuItem()
        idTypeLine.Header = LwcC.Trend(SF.LW.L)
        idTypeOsc.Header = LwcC.Oscillator(SF.LW.L)
        idTypeIndex.Header = LwcC.Index(SF.LW.L)
        idTypeOther.Header = LwcC.Other(SF.LW.L)
        ' The loop count comes from LwcC.IndicatorWords and each header from
        ' Helper.lwc.IndicatorWords at the same index. The Tag index must line up with the sorted
        ' tempIndicatorsArray.
        For I As Integer = 0 To LwcC.IndicatorWords.Length - 1
            Dim item = New MenuItem()
            item.Cursor = Cursors.Hand
            item.Tag = I.ToString
            AddHandler item.Click, AddressOf Me.SetIndicatorsMethod

            item.Height = 20
            item.Header = Helper.lwc.IndicatorWords(I)(SF.LW.L)
            ' Split by index: 0 to 14 Trend, 15 to 31 Oscillator, 32 to 44 Index, and 45 and above
            ' Other.
            If I < 15 Then
                idTypeLine.Add(item)
            End If
            If I < 32 And I > 14 Then
                idTypeOsc.Add(item)
            End If
            If I < 45 And I > 31 Then
                idTypeIndex.Add(item)
            End If
            If I > 44 Then
                idTypeOther.Add(item)
            End If
        Next
        Me.AddIndicatorSet.Add(idTypeLine)
        Me.AddIndicatorSet.Add(idTypeOsc)
        Me.AddIndicatorSet.Add(idTypeIndex)
        Me.AddIndicatorSet.Add(idTypeOther)

        ' The order of these five items is what CbPriceStyle_SelectionChanged maps from index to
        ' price style.
        CbPriceStyle.Items.Clear()
        CbPriceStyle.Items.Add(LanguageWord.standard(SF.LW.L))
        CbPriceStyle.Items.Add(LanguageWord.Kagi(SF.LW.L))
        CbPriceStyle.Items.Add(LanguageWord.PointFigure(SF.LW.L))
        CbPriceStyle.Items.Add(LanguageWord.Renko(SF.LW.L))
        CbPriceStyle.Items.Add(LanguageWord.ThreeLineBreak(SF.LW.L))
        CbPriceStyle.SelectedIndex = 0

        AddLineStudySet.Header = LanguageWord.AddLineStudySet(SF.LW.L)
        AddIndicatorSet.Header = LanguageWord.AddIndicatorSet(SF.LW.L)
    End Sub

    ''' <summary>
    ''' Converts the menu item's Tag text back to an integer, e.g. "16" selects
    ''' tempIndicatorsArray(16), and hands those parameters to BtnApplyIndicatorA.
    ''' </summary>
    Sub SetIndicatorsMethod(ByVal sender As Object, ByVal e As System.Windows.RoutedEventArgs)
        BtnApplyIndicatorA(DirectCast(tempIndicatorsArray(CInt(CType(sender, System.Windows.Controls.MenuItem).Tag)), StockChartX_IndicatorsParameters.IndicatorParameters))
    End Sub

    ''' <summary>
    ''' The study is not drawn here. It is stored in LineStudyTemp and drawn by
    ''' LineStudyColorDialogOK once the user confirms a color.
    ''' </summary>
    Sub SetLineStudyMethod(sender As Object, e As System.Windows.RoutedEventArgs)
        Dim tempColorDailog As New ColorDialog()
        AddHandler tempColorDailog.OnOK, New EventHandler(AddressOf LineStudyColorDialogOK)

        LineStudyTemp = CType(CType(sender, MenuItem).Tag, StockChartX_LineStudiesParams.LineStudyParams)
        ' The dialog opens on the chart's current up color, not on DefaultColor.
        Dim tempColor As Color = StockChartXIGI.UpColor
        tempColorDailog.CurrentColor = tempColor
        tempColorDailog.AppRoot = StockChartX1.AppRoot
        tempColorDailog.Show(CType(0, Dialog.DialogStyle))

    End Sub

    ''' <summary>
    ''' Runs only on OK: it stores the chosen color in DefaultColor, which LineStudySet reads for
    ''' the brush, then draws the stored study.
    ''' </summary>
    Sub LineStudyColorDialogOK(ByVal sender As Object, ByVal e As System.EventArgs)

        Dim tempColor As Color = DirectCast(sender, ColorDialog).CurrentColor
        DefaultColor = tempColor
        LineStudySet(LineStudyTemp)

    End Sub
    ''' <summary>
    ''' Order matters: Currency and JustPeriod are set first because AddCurrency and later data
    ''' requests read them, and the chart is configured before show connects.
    ''' </summary>
    Public Sub InitWindow(ByVal currencyName As String, ByVal period As String)
        Currency = currencyName
        JustPeriod = period
        ' Aliasing StockChartX1 to this control means code that uses StockChartX1 (price style,
        ' background color, color dialog root) acts on the same chart.
        StockChartX1 = StockChartXIGI
        StockChartXIGI.ClearAll()
        ' Decimal places on the price scale come from the digit count of the chosen product's
        ' index.
        StockChartXIGI.ScalePrecision = SC.CF.DigitNum(SC.CF.GetProductIndex(currencyName))
        StockChartXIGI.ThreeDStyle = True
        StockChartXIGI.DownColor = Colors.Red
        StockChartXIGI.DisplayTitles = True
        StockChartXIGI.RealTimeXLabels = True
        StockChartXIGI.RightChartSpace = 1
        StockChartXIGI.AppRoot = LayoutRoot
        StockChartXIGI.ApplyTemplate()
        show(0, True, {"203,0,113,10", "203,0,113,10"}, 13001, True)
        AddCurrency()
        ' The display text must equal what AddCurrency added through the same
        ' Helper.GetCurrencyDisplay, or no item gets selected.
        CbCurrency.SelectedItem = Helper.GetCurrencyDisplay(currencyName)
    End Sub

    ''' <summary>
    ''' Records the chart number and the ask/bid flag in fields before calling the base Show with
    ''' the connection arguments.
    ''' </summary>
    Public Overloads Sub show(ByVal num As Integer, ByVal AskOrBid As Boolean, ByVal IPString As String(), ByVal port As Integer, ByVal Isdemo As Boolean)
        ChartNum = num
        AskRadioBool = AskOrBid
        Show(IPString, port, Isdemo)
    End Sub


    ''' <summary>
    ''' Called after a currency or period change and after DeleteAll. It empties the per-series
    ''' arrays and tells the server to drop all price data; a send failure only shows a generic
    ''' message.
    ''' </summary>
    Public Overrides Sub GetChartGraph()
        If (PDT.Length = 1) Then
        End If
        PDT = New Silverlight.DataTable() {}
        PDTSymbol = New String() {}
        Ratio = New Decimal() {}
        RecordAdd = New Integer() {}

        Dim FXMSorder As New FXClientUDLL.FXMessageG.RemoveAllPrice
        Try
            C.Send(FXMSorder)
        Catch ex As Exception
            MessageBox.Show("something error!")
        End Try
    End Sub


    Public Sub SaveChartTemplate()
    End Sub


    ''' <summary>
    ''' Clears the client's stored tables, then requests TickInt records of Currency at JustPeriod.
    ''' JustIsTick is true only when the period is "Tick", and JustCount repeats the requested
    ''' count.
    ''' </summary>
    Public Overrides Sub LastGetGraphPart()
        C.RemoveAllDT()
        Dim FXMSorder As New FXClientUDLL.FXMessageG.RequestPrice
        FXMSorder.NumberOfHistorical = TickInt
        FXMSorder.Product = Currency
        FXMSorder.Period = JustPeriod
        If JustPeriod = "Tick" Then
            JustIsTick = True
        Else
            JustIsTick = False
        End If
        JustCount = FXMSorder.NumberOfHistorical
        JustColor = Colors.Blue
        C.Send(FXMSorder)
    End Sub


    ''' <summary>
    ''' Each click zooms by a factor of 2; Reset_MouseLeftButtonDown restores the full view.
    ''' </summary>
    Private Sub ZoomIn_MouseLeftButtonDown() Handles ZoomIn.MyClick
        StockChartXIGI.ZoomIn(2)
    End Sub

    Private Sub ZoomOut_MouseLeftButtonDown() Handles ZoomOut.MyClick
        StockChartXIGI.ZoomOut(2)
    End Sub

    Private Sub Save_MouseLeftButtonDown() Handles Save.MyClick
        StockChartXIGI.SaveToFile(CType(0, ImageExportType))
    End Sub

    Private Sub Print_MouseLeftButtonDown(ByVal sender As Object, ByVal e As System.Windows.Input.MouseButtonEventArgs)

    End Sub

    Private Sub Reset_MouseLeftButtonDown() Handles Reset.MyClick
        StockChartXIGI.ResetZoom()
    End Sub


    ''' <summary>
    ''' Same steps as LineStudySet, but the study type comes from the combo's selected parameter set
    ''' and the brush from the picker's SelectedColor.
    ''' </summary>
    Private Sub BtnOK_Click(ByVal CbLines As ComboBox, ByVal ColorPic As ColorPicker)
        Try
            Dim studyType As LineStudy.StudyTypeEnum = CType(CbLines.SelectedItem, StockChartX_LineStudiesParams.LineStudyParams).StudyTypeEnum
            Dim parameters = New [Object](0) {}
            Dim lineWidth As Double = 1
            Select Case studyType
                Case CType(15, LineStudy.StudyTypeEnum)
                    parameters = New [Object](3) {}
                    parameters = {False, True, "d"}
                Case CType(16, LineStudy.StudyTypeEnum)
                    parameters = New [Object](1) {}
                    parameters = {"Res/open.png"}
                Case CType(17, LineStudy.StudyTypeEnum)
                    parameters = New [Object](1) {}
                    parameters = {"Some text for testing"}
                    lineWidth = 12
            End Select

            ' Unique name: the type as text plus the count of existing studies of that type, e.g.
            ' with two present the name ends in "2", and with none it has no suffix.
            Dim newName As String = studyType
            Dim foundCount As Integer = StockChartXIGI.GetLineStudyCountByType(studyType)
            If foundCount > 0 Then
                newName &= foundCount
            End If
            Dim ls As LineStudy = StockChartXIGI.AddLineStudy(studyType, newName, New SolidColorBrush(ColorPic.SelectedColor), parameters)
            ls.StrokeThickness = lineWidth

            Select Case studyType
                Case CType(14, LineStudy.StudyTypeEnum)
                    ls.StrokeType = CType(4, LinePattern)
                Case CType(16, LineStudy.StudyTypeEnum)
                    DirectCast(ls, ImageObject).Align = CType(8, ImageObject.ImageAlign)
                Case CType(17, LineStudy.StudyTypeEnum)
                    DirectCast(ls, StaticText).Text = "Some other text for testing"
            End Select
        Catch ex As Exception
            Helper.MessageBox.Show(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Panel 0 holds the price series and receives overlay indicators in BtnApplyIndicatorA, so
    ''' closing it is always cancelled.
    ''' </summary>
    Private Sub StockChartXIGI_ChartPanelBeforeClose(ByVal sender As Object, ByVal e As ChartPanelBeforeCloseEventArgs) Handles StockChartXIGI.ChartPanelBeforeClose
        If e.ChartPanel.Index = 0 Then
            e.CancelClose = True
        End If
    End Sub

    ''' <summary>
    ''' Set by BtnApplyIndicatorA and read by IndicatorAddComplete to refresh after a cancelled add
    ''' that had already made a panel.
    ''' </summary>
    Private _newPanelCreated As Boolean
    ''' <summary>
    ''' Counts successful indicator adds of any type and is used only to make names unique.
    ''' </summary>
    Private _indicatorCount As Integer
    Private Sub StockChartXIGI_IndicatorAddComplete(ByVal sender As Object, ByVal e As IndicatorAddCompletedEventArgs)
        If e.CanceledByUser And _newPanelCreated Then
            StockChartXIGI.Update()
        End If
    End Sub
    Public Event CurrencyChanged(ByVal currency As String)
    ''' <summary>
    ''' Shows the value at index 1 of the double-clicked series.
    ''' </summary>
    Private Sub StockChartXIGI_SeriesDoubleClick(ByVal sender As Object, ByVal e As SeriesDoubleClickEventArgs) Handles StockChartXIGI.SeriesDoubleClick
        MessageBox.Show(e.Series(1).Value.ToString)
    End Sub

#Region "Function"

    ''' <summary>
    ''' Draws the given study in DefaultColor. The parameter array defaults to one empty slot, and
    ''' three type values get their own arguments: two flags and a letter, an image path, or a text
    ''' with a line width of 12.
    ''' </summary>
    Private Sub LineStudySet(ByVal tempLineString As StockChartX_LineStudiesParams.LineStudyParams)
        Try
            Dim studyType As LineStudy.StudyTypeEnum = tempLineString.StudyTypeEnum
            Dim parameters = New [Object](0) {}
            Dim lineWidth As Double = 1
            Select Case studyType
                Case CType(15, LineStudy.StudyTypeEnum)
                    parameters = New [Object](3) {}
                    parameters = {False, True, "d"}
                Case CType(16, LineStudy.StudyTypeEnum)
                    parameters = New [Object](1) {}
                    parameters = {"Res/open.png"}
                Case CType(17, LineStudy.StudyTypeEnum)
                    parameters = New [Object](1) {}
                    parameters = {"Some text for testing"}
                    lineWidth = 12
            End Select

            Dim newName As String = studyType
            Dim foundCount As Integer = StockChartXIGI.GetLineStudyCountByType(studyType)
            If foundCount > 0 Then
                newName &= foundCount
            End If
            Dim ls As LineStudy = StockChartXIGI.AddLineStudy(studyType, newName, New SolidColorBrush(DefaultColor), parameters)
            ls.StrokeThickness = lineWidth

            ' Type-specific changes after creation: a line pattern, an image alignment, or
            ' replacing the text. These casts rely on the study type deciding the object's class.
            Select Case studyType
                Case CType(14, LineStudy.StudyTypeEnum)
                    ls.StrokeType = CType(4, LinePattern)
                Case CType(16, LineStudy.StudyTypeEnum)
                    DirectCast(ls, ImageObject).Align = CType(8, ImageObject.ImageAlign)
                Case CType(17, LineStudy.StudyTypeEnum)
                    DirectCast(ls, StaticText).Text = "Some other text for testing"
            End Select
        Catch ex As Exception
            ' The leading "2" tells this error apart from the same message in BtnOK_Click.
            Helper.MessageBox.Show("2" + ex.ToString())
        End Try
    End Sub

    ''' <summary>
    ''' Rejects null parameters and the excluded type with a message, then puts overlay indicators
    ''' on panel 0 and any others on a new panel.
    ''' </summary>
    Private Sub BtnApplyIndicatorA(ByVal tempIndicatorString As StockChartX_IndicatorsParameters.IndicatorParameters)
        Dim parameters As StockChartX_IndicatorsParameters.IndicatorParameters = tempIndicatorString
        If parameters Is Nothing Then
            Helper.MessageBox.Show("Could not get indicator")
            Exit Sub
        ElseIf parameters.IndicatorType = CType(63, IndicatorType) Then
            Helper.MessageBox.Show("Custom indicator can't be added via this. Use menu point [Data/Add Custom Indicator]", "Error")
            Exit Sub
        End If
        ' need new panel?
        _newPanelCreated = Not StockChartXIGI.IsOverlayIndicator(parameters.IndicatorType)
        ' The first indicator gets its real name unchanged; later ones add the running count, e.g.
        ' the second added gets the suffix "1".
        Dim indicatorName As String
        If _indicatorCount > 0 Then
            indicatorName = parameters.IndicatorRealName & _indicatorCount.ToString()
        Else
            indicatorName = parameters.IndicatorRealName
        End If

        ' AddChartPanel can return Nothing when there is no room, which is handled by the message
        ' below.
        Dim targetPanel = If(Not _newPanelCreated, StockChartXIGI.GetPanelByIndex(0), StockChartXIGI.AddChartPanel())
        If targetPanel Is Nothing Then
            Helper.MessageBox.Show("Chart does not have enough place for a new panel. Resize existings or remove some.", "Not enough space")
            Exit Sub
        End If
        ' Only a newly created panel takes the shared panel brush; panel 0 keeps its own
        ' background.
        If _newPanelCreated Then
            targetPanel.Background = _chartPanelsBrush
        End If
        Try

            StockChartXIGI.AddIndicator(parameters.IndicatorType, indicatorName, targetPanel, True)
            StockChartXIGI.Update()
            ' The counter only grows after AddIndicator and Update succeed, so a failed add does
            ' not use up a suffix.
            _indicatorCount += 1
        Catch ex As Exception
            Helper.MessageBox.Show(ex.ToString)
        End Try
    End Sub


#Region "Change Color And Style"



    Public Sub DefaultAddIndicator()

    End Sub

    ''' <summary>
    ''' Sets scale precision to 2 and price style value 3, then redraws; no background is touched.
    ''' </summary>
    Public Sub SetChartBg(ByVal sender As Object, ByVal e As System.Windows.RoutedEventArgs)
        StockChartXIGI.ScalePrecision = 2
        StockChartXIGI.PriceStyle = CType(3, PriceStyleEnum)
        StockChartXIGI.Update()
    End Sub


    ''' <summary>
    ''' Selects by display text, so the name must convert to the same text AddCurrency added.
    ''' </summary>
    Public Sub setCbCurrencySelectValue(ByVal currencyName As String)
        CbCurrency.SelectedItem = Helper.GetCurrencyDisplay(currencyName)
    End Sub

    Public Event CreatNewChart_event()
    ''' <summary>
    ''' Leaves the creation of another chart window to whoever handles CreatNewChart_event.
    ''' </summary>
    Private Sub AddNewChart(sender As Object, e As RoutedEventArgs)
        RaiseEvent CreatNewChart_event()
    End Sub
#End Region

    ''' <summary>
    ''' Each toolbar control gets a tooltip in the language selected by SF.LW.L.
    ''' </summary>
    Sub setMenuImagesToolTip()
        NormalCursor.SetValue(ToolTipService.ToolTipProperty, LanguageWord.NormalCursor(SF.LW.L))
        Cross.SetValue(ToolTipService.ToolTipProperty, Helper.lwc.ShowCrossHairs(SF.LW.L))
        XGrid.SetValue(ToolTipService.ToolTipProperty, Helper.lwc.ShowXGrid(SF.LW.L))
        YGrid.SetValue(ToolTipService.ToolTipProperty, Helper.lwc.ShowYGrid(SF.LW.L))
        DarvasBox.SetValue(ToolTipService.ToolTipProperty, LanguageWord.ShowDarvasBox(SF.LW.L))
        ZoomIn.SetValue(ToolTipService.ToolTipProperty, Helper.lwc.ZoomIn(SF.LW.L))
        ZoomOut.SetValue(ToolTipService.ToolTipProperty, Helper.lwc.ZoomOut(SF.LW.L))
        Save.SetValue(ToolTipService.ToolTipProperty, Helper.lwc.SaveAsPicture(SF.LW.L))
        Reset.SetValue(ToolTipService.ToolTipProperty, Helper.lwc.ResetZoom(SF.LW.L))
        Delete.SetValue(ToolTipService.ToolTipProperty, SF.LW.Delete(SF.LW.L))
        DeleteAll.SetValue(ToolTipService.ToolTipProperty, LanguageWord.DeleteAll(SF.LW.L))
        UpperColor.SetValue(ToolTipService.ToolTipProperty, LanguageWord.UpperColor(SF.LW.L))
        DownColor.SetValue(ToolTipService.ToolTipProperty, LanguageWord.DownColor(SF.LW.L))
        BackColor.SetValue(ToolTipService.ToolTipProperty, LanguageWord.BackColor(SF.LW.L))
        [Function].SetValue(ToolTipService.ToolTipProperty, LanguageWord.Customizebar(SF.LW.L))
    End Sub
#Region "ComboBox_Function"
    ''' <summary>
    ''' Ignored while disconnected. Otherwise the display text is converted back to a product name
    ''' before reloading.
    ''' </summary>
    Private Sub CbCurrency_DropDownClosed(ByVal sender As Object, ByVal e As System.EventArgs) Handles CbCurrency.DropDownClosed
        If IsConnected Then
            Currency = Helper.GetProductByNameWithLanguage(CbCurrency.SelectedItem.ToString)
            GetChartGraph()
        End If
    End Sub

    ''' <summary>
    ''' Index-to-period mapping must mirror the item order built in AddCurrency; any index outside 0
    ''' to 8 keeps the old JustPeriod but still reloads.
    ''' </summary>
    Private Sub CbPeriod_SelectionChanged(ByVal sender As System.Object, ByVal e As System.Windows.Controls.SelectionChangedEventArgs) Handles CbPeriod.SelectionChanged
        If IsConnected Then
            Select Case CbPeriod.SelectedIndex
                Case 0
                    JustPeriod = "OneMin"
                Case 1
                    JustPeriod = "FiveMin"
                Case 2
                    JustPeriod = "FifteenMin"
                Case 3
                    JustPeriod = "ThirtyMin"
                Case 4
                    JustPeriod = "OneHour"
                Case 5
                    JustPeriod = "OneDay"
                Case 6
                    JustPeriod = "OneWeek"
                Case 7
                    JustPeriod = "OneMonth"
                Case 8
                    JustPeriod = "Tick"
            End Select
            GetChartGraph()
        End If
    End Sub

    ''' <summary>
    ''' The index is not the enum value: e.g. index 1 gives style value 3 with params 0 set to 0 and
    ''' 1 set to 1, while index 3 gives value 2 with param 0 set to 1. Any other index falls back to
    ''' value 0.
    ''' </summary>
    Private Sub CbPriceStyle_SelectionChanged(ByVal sender As System.Object, ByVal e As System.Windows.Controls.SelectionChangedEventArgs) Handles CbPriceStyle.SelectionChanged
        If IsConnected Then
            Dim tempType As Integer = CbPriceStyle.SelectedIndex
            Dim tempPriceStyleEN = CType(0, PriceStyleEnum)
            Select Case tempType
                Case 0
                    tempPriceStyleEN = CType(0, PriceStyleEnum)
                Case 1
                    tempPriceStyleEN = CType(3, PriceStyleEnum)
                    StockChartX1.SetPriceStyleParam(0, 0)
                    StockChartX1.SetPriceStyleParam(1, 1)
                Case 2
                    tempPriceStyleEN = CType(1, PriceStyleEnum)
                Case 3
                    tempPriceStyleEN = CType(2, PriceStyleEnum)
                    StockChartX1.SetPriceStyleParam(0, 1)
                Case 4
                    tempPriceStyleEN = CType(4, PriceStyleEnum)
                    StockChartX1.SetPriceStyleParam(0, 3)
                Case Else
                    tempPriceStyleEN = CType(0, PriceStyleEnum)
            End Select
            StockChartX1.PriceStyle = tempPriceStyleEN
            StockChartX1.Update()
        End If
    End Sub

#End Region

    ''' <summary>
    ''' Turns crosshairs off and unchecks the Cross button so the two buttons never both look
    ''' active.
    ''' </summary>
    Private Sub NormalCursor_MouseLeftButtonDown() Handles NormalCursor.MyClick
        StockChartXIGI.CrossHairs = False
        Cross.IsChecked = False
    End Sub

    ''' <summary>
    ''' Toggles crosshairs and keeps NormalCursor checked exactly when crosshairs are off.
    ''' </summary>
    Private Sub Cross_MouseLeftButtonDown() Handles Cross.MyClick
        StockChartXIGI.CrossHairs = Not StockChartXIGI.CrossHairs
        NormalCursor.IsChecked = Not StockChartXIGI.CrossHairs
    End Sub

    Private Sub XGrid_MouseLeftButtonDown() Handles XGrid.MyClick
        StockChartXIGI.XGrid = Not StockChartXIGI.XGrid
    End Sub

    Private Sub YGrid_MouseLeftButtonDown() Handles YGrid.MyClick
        StockChartXIGI.YGrid = Not StockChartXIGI.YGrid
    End Sub

    ''' <summary>
    ''' After clearing every series and object, the price data is requested again through
    ''' GetChartGraph.
    ''' </summary>
    Private Sub DeleteAll_MouseLeftButtonDown() Handles DeleteAll.MyClick
        StockChartXIGI.ClearAll()
        GetChartGraph()
    End Sub

    Private Sub DarvasBox_MouseLeftButtonDown() Handles DarvasBox.MyClick
        StockChartXIGI.DarvasBoxes = Not StockChartXIGI.DarvasBoxes
    End Sub

    ''' <summary>
    ''' Toggles the toolbar and swaps the icon: Close.png while shown, Open.png while collapsed.
    ''' </summary>
    Private Sub Function_Click(ByVal sender As System.Object, ByVal e As System.Windows.RoutedEventArgs)
        If ToolBar.Visibility = Windows.Visibility.Collapsed Then
            ToolBar.Visibility = Visibility
            ImageFunction.Source = New BitmapImage(New Uri("Images/Close.png", System.UriKind.RelativeOrAbsolute))
        Else
            ToolBar.Visibility = Windows.Visibility.Collapsed
            ImageFunction.Source = New BitmapImage(New Uri("Images/Open.png", System.UriKind.RelativeOrAbsolute))
        End If
    End Sub
    ''' <summary>
    ''' Selected indicators are removed as series and line studies as objects; only removing an
    ''' indicator needs the chart Update below.
    ''' </summary>
    Private Sub Delete_MouseLeftButtonDown() Handles Delete.MyClick
        Dim needToUpdate As Boolean = False
        For Each tempObj As Object In StockChartXIGI.SelectedObjectsCollection
            If TypeOf tempObj Is ModulusFE.Indicators.Indicator Then
                needToUpdate = True
                StockChartXIGI.RemoveSeries(DirectCast(tempObj, Series))
            ElseIf TypeOf tempObj Is ModulusFE.LineStudies.LineStudy Then
                StockChartXIGI.RemoveObject(DirectCast(tempObj, ModulusFE.LineStudies.LineStudy))
            End If
        Next
        If needToUpdate Then
            StockChartXIGI.Update()
        End If
    End Sub
    ''' <summary>
    ''' The dialog starts on white whatever the current background is; the choice is applied in
    ''' BackColorDialogOK.
    ''' </summary>
    Private Sub BackColor_MyClick() Handles BackColor.MyClick
        Dim tempColorDailog As New ColorDialog()
        AddHandler tempColorDailog.OnOK, New EventHandler(AddressOf BackColorDialogOK)
        tempColorDailog.CurrentColor = Colors.White
        tempColorDailog.Show(CType(1, Dialog.DialogStyle))
    End Sub

    ''' <summary>
    ''' Recolors only the first panel through StockChartX1, which InitWindow set to this chart.
    ''' </summary>
    Sub BackColorDialogOK(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim tempColor As Color = DirectCast(sender, ColorDialog).CurrentColor
        ' background
        StockChartX1.PanelsCollection.ElementAtOrDefault(0).Background = New SolidColorBrush(tempColor)
    End Sub

    ''' <summary>
    ''' The dialog starts on the chart's current down color, so cancelling leaves it unchanged; OK
    ''' writes the choice back.
    ''' </summary>
    Private Sub DownColor_MyClick() Handles DownColor.MyClick
        Dim tempColorDailog As New ColorDialog()
        AddHandler tempColorDailog.OnOK, New EventHandler(AddressOf DownColorDialogOK)
        ' down color
        tempColorDailog.CurrentColor = StockChartXIGI.DownColor
        tempColorDailog.Show(CType(1, Dialog.DialogStyle))
    End Sub

    Sub DownColorDialogOK(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim tempColor As Color = DirectCast(sender, ColorDialog).CurrentColor
        StockChartXIGI.DownColor = tempColor
    End Sub
    ''' <summary>
    ''' Same pattern as DownColor_MyClick, for the up color read by SetLineStudyMethod.
    ''' </summary>
    Private Sub UpperColor_MyClick() Handles UpperColor.MyClick
        Dim tempColorDailog As New ColorDialog()
        AddHandler tempColorDailog.OnOK, New EventHandler(AddressOf UpperColorDialogOK)
        ' up color
        tempColorDailog.CurrentColor = StockChartXIGI.UpColor
        tempColorDailog.Show(CType(1, Dialog.DialogStyle))
    End Sub

    Sub UpperColorDialogOK(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim tempColor As Color = DirectCast(sender, ColorDialog).CurrentColor
        StockChartXIGI.UpColor = tempColor
    End Sub

    ''' <summary>
    ''' Closes the PPDisplay popup without reading any of its inputs.
    ''' </summary>
    Private Sub BtnOK_Click1(ByVal sender As Object, ByVal e As System.Windows.RoutedEventArgs) Handles BtnOK.Click
        PPDisplay.IsOpen = False
    End Sub

#End Region


End Class
