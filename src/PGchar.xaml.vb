' Hosts a price chart window built on Charfrm: InitWindows sets up the StockCharTX chart control
' and fills the product, period and price-style drop-downs, and the drop-down handlers then redraw
' or refresh the chart. Changing the product or period calls Graphsh, which clears the local
' arrays and sends a RemoveAllPrice message, while LastGetGraphPart sends a RequestPrice built
' from Curreny, JPeriod and TickInt. Line studies are added in two steps: a menu item click stores
' its parameter object in LineName and opens a color dialog, and the dialog's OK handler stores
' the color in DefaultColor and adds the study.
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Media
Imports System.Windows.Media.Animation
 
 
Imports ModulusFE
 
Imports ModulusFE.StockChartX_LineStudiesParams
Imports ModulusFE.LineStudies
Imports System
Partial Public Class PGchar
    Inherits Charfrm
    ''' <summary>
    ''' Only while this is True does closing the product drop-down change Curreny and refresh the
    ''' chart.
    ''' </summary>
    Public IsConnection As Boolean = False
    Public Curreny As String = ""
    Public JPeriod As String
    ''' <summary>
    ''' AddItem reads indexes 0 through 14, so this array must hold at least 15 entries.
    ''' </summary>
    Public CharArryStudyA As Array = StockChartX_LineStudiesParams.LineStudiesTypes.ToList().ToArray()  '选择插入线段

    ''' <summary>
    ''' Set by SetLineOut and read by ColorOkLine once the color dialog returns, so the menu click
    ''' must come before the OK.
    ''' </summary>
    Private LineName As StockChartX_LineStudiesParams.LineStudyParams  '直线和其他的线段
    Private DefaultColor As Color
    Public FrmPgf As Charfrm
    ''' <summary>
    ''' Sent as NumberOfHistorical in each RequestPrice.
    ''' </summary>
    Public TickInt As Integer = 300 '设置查询的个数个tick
    Public Sub New()
        InitializeComponent()
    End Sub
    Public Sub PGchar_Load() Handles Me.Loaded
    End Sub

    '初始化表情
    Public Sub InitWindows(ByVal cur As String, ByVal t As String)
        ' JPeriod has to be assigned before AddCurry runs, because AddCurry uses it to choose the
        ' starting period.
        JPeriod = t
        StockCharTX.AppRoot = Me.LayoutRoot
        StackStyle = StockCharTX
        StockCharTX.ClearAll()
        ' The chart's decimal precision comes from the product index of cur.
        StockCharTX.ScalePrecision = SC.CF.DigitNum(SC.CF.GetProductIndex(cur))
        StockCharTX.ThreeDStyle = True
        StockCharTX.DownColor = Colors.Red
        StockCharTX.DisplayTitles = True
        StockCharTX.RealTimeXLabels = True
        StockCharTX.RightChartSpace = 1
        Me.show(0, True, New String() {"210,176,241,103", "210,176,241,103"}, 13001, True)

        ' The product list is filled first so that the item selected on the next line can exist in
        ' it; a display string that matches no item leaves nothing selected.
        AddCurry()
        Ccurry.SelectedItem = Helper.GetCurrencyDisplay(cur)
    End Sub

    ''' <summary>
    ''' Flash is stored in AskAuto before the call is passed to the base Show, with t narrowed to
    ''' Integer; CInt throws if t is outside Integer range.
    ''' </summary>
    Public Overloads Sub show(ByVal i As Integer, ByVal Flash As Boolean, ByVal str As String(), ByVal t As Long, ByVal bo As Boolean)
        AskAuto = Flash
        Me.Show(str, CInt(t), bo)
    End Sub

    Public Sub AddCurry()
        Ccurry.Items.Clear()
        ' Only the rows whose alias is LLGUSD or LLSUSD are added to the product drop-down.
        For i As Integer = 0 To SC.myc.PriceDTI.Rows.Count - 1
            If SC.myc.PriceDTI.Rows(i)(SC.FXSO.Product.ProductName.Alias) = "LLGUSD" Or SC.myc.PriceDTI.Rows(i)(SC.FXSO.Product.ProductName.Alias) = "LLSUSD" Then
                Ccurry.Items.Add(Helper.GetCurrencyDisplay(SC.myc.PriceDTI.Rows(i)(SC.FXSO.Product.ProductName.Alias)))
            End If
        Next
        Cperiod.Items.Clear()
        Cperiod.Items.Add("1s")
        Cperiod.Items.Add("1m")
        Cperiod.Items.Add("1h")
        Cperiod.Items.Add("1d")
        Cperiod.Items.Add("Tick")
        ' This maps the stored period code to a drop-down index, for example "1h" to 2; a code
        ' with no matching case leaves no selection. Setting SelectedIndex here also raises
        ' Cperiod_Selection, which calls Graphsh.
        Select Case JPeriod
            Case "ls"
                Cperiod.SelectedIndex = 0
            Case "lm"
                Cperiod.SelectedIndex = 1
            Case "1h"
                Cperiod.SelectedIndex = 2
            Case "1d"
                Cperiod.SelectedIndex = 3
            Case "Tick"
                Cperiod.SelectedIndex = 4
        End Select


        ' The position of each entry is what Cprice_SelectionChange turns into a price style;
        ' setting index 0 raises that handler and sets the Bar style.
        Cprice.Items.Clear()
        Cprice.Items.Add("折形")
        Cprice.Items.Add("X0形")
        Cprice.Items.Add("扇形")
        Cprice.Items.Add("折形")
        Cprice.SelectedIndex = 0

    End Sub

    '在一个线段上添加幅面
    Public Sub AddItem()
        ' There are 14 headers. Item i takes study i's tag in reverse array order, 13 down to 0,
        ' and the last one takes 14. Items are grouped by index: 0–4 under item1, 5–8 under item2,
        ' 9–11 under item3, and 12–13 under item4.
        Dim bb() As String = {"aa", "bb", "cc", "dd", "cc", "dd", "ee", "dd", "eee", "ww", "qq", "eerre", "uu878", "778"}
        Dim item1 As MenuItem = New MenuItem
        Dim item2 As MenuItem = New MenuItem
        Dim item3 As MenuItem = New MenuItem
        Dim item4 As MenuItem = New MenuItem

        For i As Integer = 0 To bb.Length - 1
            Dim Lineitems As MenuItem = New MenuItem
            Lineitems.Header = bb(i)
            If i = 0 Then Lineitems.Tag = CharArryStudyA(13)
            If i = 1 Then Lineitems.Tag = CharArryStudyA(12)
            If i = 2 Then Lineitems.Tag = CharArryStudyA(10)
            If i = 3 Then Lineitems.Tag = CharArryStudyA(9)
            If i = 4 Then Lineitems.Tag = CharArryStudyA(8)
            If i = 5 Then Lineitems.Tag = CharArryStudyA(7)
            If i = 6 Then Lineitems.Tag = CharArryStudyA(6)
            If i = 7 Then Lineitems.Tag = CharArryStudyA(5)
            If i = 8 Then Lineitems.Tag = CharArryStudyA(4)
            If i = 9 Then Lineitems.Tag = CharArryStudyA(3)
            If i = 10 Then Lineitems.Tag = CharArryStudyA(2)
            If i = 11 Then Lineitems.Tag = CharArryStudyA(1)
            If i = 12 Then Lineitems.Tag = CharArryStudyA(0)
            If i = 13 Then Lineitems.Tag = CharArryStudyA(14)
            AddHandler Lineitems.Click, AddressOf SetLineOut
            If i < 5 Then item1.Items.Add(Lineitems)
            If i >= 5 And i < 9 Then item2.Items.Add(Lineitems)
            If i >= 9 And i < 12 Then item3.Items.Add(Lineitems)
            If i >= 12 Then item4.Items.Add(Lineitems)
        Next

        item1.Header = "平移"
        item2.Header = "其它"
        item3.Header = "简单"
        item4.Header = "圧"

        AddLineStudySet.Items.Add(item1)
        AddLineStudySet.Items.Add(item2)
        AddLineStudySet.Items.Add(item3)
        AddLineStudySet.Items.Add(item4)
    End Sub

    '在一个线段上添加
    Public Sub SetLineOut(ByVal send As Object, ByVal e As RoutedEventArgs)
        ' A new dialog is created on each click, and its OK event leads to ColorOkLine.
        Dim currentColor As New ModulusFE.Controls.ColorDialog
        AddHandler currentColor.OnOK, AddressOf ColorOkLine
        LineName = CType(CType(send, MenuItem).Tag, StockChartX_LineStudiesParams.LineStudyParams)
        With currentColor
            .CurrentColor = StockCharTX.UpColor
            .AppRoot = StockCharTX.AppRoot
            ' The root's height is reduced by 30 before the dialog is shown.
            .AppRoot.Height = StockCharTX.AppRoot.Height - 30
            .Show()
        End With
    End Sub
    Public Sub ColorOkLine(ByVal send As Object, ByVal e As RoutedEventArgs)
        Dim newColor As Color = CType(send, ModulusFE.Controls.ColorDialog).CurrentColor
        DefaultColor = newColor
        LineStudySet(LineName)
    End Sub

    Private Sub LineStudySet(ByVal tempLineString As StockChartX_LineStudiesParams.LineStudyParams)
        Try
            Dim sstype As LineStudy.StudyTypeEnum = CType(tempLineString.StudyTypeEnum, LineStudy.StudyTypeEnum)
            Dim options(0) As Object
            Dim lwThickness As Double = 1

            ' Only cross, image and static-text studies get extra options; the others keep a
            ' one-element array holding Nothing. Static text also gets a thickness of 12.
            Select Case sstype
                Case LineStudy.StudyTypeEnum.CrossStudy
                    ReDim options(3)
                    options = New Object() {False, True, "d"}
                Case LineStudy.StudyTypeEnum.ImageObject
                    ReDim options(1)
                    options = New Object() {"Res/open.png"}
                Case LineStudy.StudyTypeEnum.StaticText
                    ReDim options(1)
                    options = New Object() {"Some text for testing"}
                    lwThickness = 12
                Case Else
            End Select

            Dim lpTempStudy As LineStudy
            ' The id is the study type converted to text. When studies of that type already exist,
            ' their count is appended, so with 2 existing the id ends in "2".
            Dim lsNewLineStudyUID As String = sstype

            Dim existCount As Integer = StockCharTX.GetLineStudyCountByType(sstype)

            If (existCount > 0) Then
                lsNewLineStudyUID &= existCount
            End If

            lpTempStudy = StockCharTX.AddLineStudy(sstype, lsNewLineStudyUID, New SolidColorBrush(DefaultColor), options)
            lpTempStudy.StrokeThickness = lwThickness

            ' These settings are made after the study is created, because AddLineStudy returns the
            ' object that needs adjusting.
            Select Case sstype
                Case LineStudy.StudyTypeEnum.AndrewsPitchfork
                    lpTempStudy.StrokeType = LinePattern.Dot
                Case LineStudy.StudyTypeEnum.ImageObject
                    CType(lpTempStudy, ImageObject).Align = ImageObject.ImageAlign.RightTop
                Case LineStudy.StudyTypeEnum.StaticText
                    CType(lpTempStudy, StaticText).Text = "Some other text for testing"
            End Select
        Catch ex As Exception
            ' Any failure while adding the study is shown in a message box with the prefix "2".
            Helper.MessageBox.Show("2" + ex.ToString())
        End Try
    End Sub





    '选择品种
    Public Sub CCurreny_DropDown(ByVal sender As System.Object, ByVal t As System.Windows.RoutedEventArgs) Handles Ccurry.DropDownClosed

        If (IsConnection = True) Then
            Curreny = Helper.GetCurrencyE(Ccurry.SelectedItem.ToString)
            Graphsh()
        End If
    End Sub

    Public Sub Cperiod_Selection(ByVal sender As System.Object, ByVal t As System.Windows.RoutedEventArgs) Handles Cperiod.SelectionChanged

        ' Graphsh runs on every change of selection, including changes made in code by AddCurry.
        Select Case Cperiod.SelectedIndex
            Case 0 : JPeriod = "ls"
            Case 1 : JPeriod = "lm"
            Case 2 : JPeriod = "1h"
            Case 3 : JPeriod = "1d"
            Case 4 : JPeriod = "Tick"
        End Select
        Graphsh()

    End Sub

    Public Sub Cprice_SelectionChange(ByVal sender As System.Object, ByVal t As System.Windows.RoutedEventArgs) Handles Cprice.SelectionChanged
        Dim i As Integer = Cprice.SelectedIndex
        ' Candle is left only when the index is outside 0–3, for example -1 after the list has
        ' been cleared.
        Dim priceChart As PriceStyleEnum = PriceStyleEnum.Candle
        Select Case i
            Case 0 : priceChart = PriceStyleEnum.Bar
            Case 1 : priceChart = PriceStyleEnum.Line
            Case 2 : priceChart = PriceStyleEnum.MountainsHigh
            Case 3 : priceChart = PriceStyleEnum.Mountains
        End Select

        StockCharTX.PriceStyle = priceChart
        ' The chart is redrawn so the new price style appears straight away.
        StockCharTX.Update()

    End Sub


    '请求数据 和发送数据是在一起的 
    Public Overrides Sub LastGetGraphPart()
        ' The stored tables are cleared before the new request goes out, so old data cannot mix
        ' with the new reply.
        pmsc.RemoveAllDT()
        Dim m As New FXClientUDLL.FXMessageG.RequestPrice
        m.Product = Curreny
        m.Period = JPeriod

        m.NumberOfHistorical = TickInt

        ' JustPeriod is True only for the Tick period.
        If (JPeriod = "Tick") Then
            JustPeriod = True
        Else
            JustPeriod = False
        End If
        pmsc.Send(m)
        JustColor = Colors.Blue
    End Sub
    Public Overrides Sub Graphsh()
        ' The local price, symbol, ratio and record arrays are emptied before RemoveAllPrice is
        ' sent.
        PDT = {}
        PDSymbo = {}
        Ratio = {}
        RecordAdd = {}
        '在发送一个修改数据包
        Dim m As New FXClientUDLL.FXMessageG.RemoveAllPrice

        pmsc.Send(m)
    End Sub



End Class
