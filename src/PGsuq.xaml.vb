' Shows one product's live bid and ask, with an arrow and colours that follow the bid's direction.
' Setting Ccurreny resolves the product's index and display name. RelshPrice then reads both
' prices through that index and redraws only when either has changed, with mybid and myaid holding
' the last values shown. GetPriceHightorLow fills the four high and low figures, and clicking the
' product name opens a shared high/low window.
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Media
Imports System.Windows.Controls.Primitives
Imports ModulusFE
Imports System.Security.Cryptography
Imports FloatableWindow

Public Class PGsuq
    Inherits UserControl

    Public CproductName As String
    ''' <summary>
    ''' Index from GetProductIndex, and 0 until Ccurreny is first set; RelshPrice does nothing while
    ''' it is -1.
    ''' </summary>
    Public Pindext As Integer
    ''' <summary>
    ''' Last bid and ask drawn. Both being zero means nothing has been drawn yet, which Display
    ''' treats as the first time and leaves colours and arrows untouched.
    ''' </summary>
    Public mybid As Decimal = 0
    Public myaid As Decimal = 0
    ''' <summary>
    ''' Created once with the control, so every click reuses the same window.
    ''' </summary>
    Public pghightorlower As New PGHightorLower
    Public Sub New()
        InitializeComponent()

    End Sub
    Public Sub PGsuq_Load() Handles Me.Loaded
        TxtBuy.Text = LanguageWord.buy(SC.lw)
        TxtSell.Text = LanguageWord.sell(SC.lw)
    End Sub
    Public Property Ccurreny As Object
        Get
            Return CproductName
        End Get
        Set(ByVal value As Object)
            CproductName = value
            ' Nothing is still stored, but Pindext and the product text keep their old values.
            If value IsNot Nothing Then
                Pindext = SC.CF.GetProductIndex(value)
                TxtProduct.Text = Helper.GetCurrencyDisplay(value)
            End If
        End Set
    End Property

    Public Sub RelshPrice()
        If Not (Pindext = -1) Then
            Dim Ask As Decimal, Bid As Decimal
            Bid = SC.CF.GetBuySellPrice(Pindext, False)
            Ask = SC.CF.GetBuySellPrice(Pindext, True)
            ' mybid and myaid are updated only after Display, because Display compares the new bid
            ' with the previous one to pick the arrow.
            If Not Bid = mybid Or Not Ask = myaid Then
                Display(Bid, Ask)
                mybid = Bid
                myaid = Ask
            End If
        End If
    End Sub
    Public Sub GetPriceHightorLow()
        Dim LowBid As Decimal = SC.CF.GetBuySellHighLowPrice(Pindext, False, True)
        Dim HightBid As Decimal = SC.CF.GetBuySellHighLowPrice(Pindext, False, False)
        Dim LowAsk As Decimal = SC.CF.GetBuySellHighLowPrice(Pindext, True, True)
        Dim HightAsk As Decimal = SC.CF.GetBuySellHighLowPrice(Pindext, True, False)
        ' Each figure is the GetFront and GetBack text of the same value joined together.
        TextBlock11.Text = SC.CF.GetFront(Pindext, HightAsk) + SC.CF.GetBack(Pindext, HightAsk)
        TextBlock8.Text = SC.CF.GetFront(Pindext, LowAsk) + SC.CF.GetBack(Pindext, LowAsk)

        TextBlock10.Text = SC.CF.GetFront(Pindext, LowBid) + SC.CF.GetBack(Pindext, LowBid)
        TextBlock13.Text = SC.CF.GetFront(Pindext, HightBid) + SC.CF.GetBack(Pindext, HightBid)
    End Sub
    Public Sub Display(ByVal b As Decimal, ByVal a As Decimal)
        ' The first true case wins. A bid falling from 1.2500 to 1.2490 shows PtDown in green, and
        ' a rising bid shows PtUp in red. An unchanged bid with a changed ask matches no case and
        ' keeps the old arrow and colours.
        Select Case True
            Case mybid = 0 And myaid = 0
                '1st time
            Case mybid > b
                PtUp.Visibility = Visibility.Collapsed
                PtDown.Visibility = Visibility.Visible
                TxtProduct.Foreground = New SolidColorBrush(Colors.Green)
                TextBlock2.Foreground = New SolidColorBrush(Colors.Green)

                TxtBuy.Foreground = New SolidColorBrush(Colors.Green)
                TextBlock5.Foreground = New SolidColorBrush(Colors.Green)
                TxtSell.Foreground = New SolidColorBrush(Colors.Green)
            Case mybid < b
                PtDown.Visibility = Visibility.Collapsed
                PtUp.Visibility = Visibility.Visible
                TxtProduct.Foreground = New SolidColorBrush(Colors.Red)
                TextBlock2.Foreground = New SolidColorBrush(Colors.Red)

                TxtBuy.Foreground = New SolidColorBrush(Colors.Red)
                TextBlock5.Foreground = New SolidColorBrush(Colors.Red)
                TxtSell.Foreground = New SolidColorBrush(Colors.Red)
        End Select
        ' Both texts are rewritten on every call, including the first.
        TextBlock5.Text = SC.CF.GetFront(Pindext, b) + SC.CF.GetBack(Pindext, b)
        TextBlock2.Text = SC.CF.GetFront(Pindext, a) + SC.CF.GetBack(Pindext, a)
    End Sub

    Private Sub TxtProduct_MouseLeftButtonDown(sender As System.Object, e As System.Windows.Input.MouseButtonEventArgs) Handles TxtProduct.MouseLeftButtonDown
        ' The window gets the index before its parent layout and title are set, and is shown last.
        pghightorlower.ShowHightorLower(Pindext)
        pghightorlower.ParentLayoutRoot = SC.PGmain.MainLayout
        pghightorlower.Title = Helper.GetCurrencyDisplay(Helper.ArrayProductE(Pindext))
        pghightorlower.Show()
    End Sub
End Class
