' Shows one product's live bid and ask, each split into front and back text, and opens a deal
' window when those texts are clicked for two products. Currency must be set first so that
' productIndex is resolved. ReflshPrice reads the shared prices through SC and calls Display only
' when bid or ask changed. It stores the new values only after Display, because Display compares
' against the previous bid to pick red or green. A storyboard's Completed handler, attached on
' load, turns the back texts black again.
Imports System.Windows.Controls
Imports System.Windows
Imports System.Windows.Input
Imports System.Windows.Media
Imports System.Windows.Media.Animation
Imports FXClientUDLL
Public Class PgLLg
    Public mybid As Decimal
    Public myask As Decimal
    Public pname As String
    Public productIndex As Integer
    Public myprice As Decimal
    Public pgdeal As PGDeal
    Private WithEvents StoryBoardColorBack As New Storyboard
    Private Dur As Duration
    Public Property Currency() As String
        Get
            Return pname
        End Get
        Set(ByVal value As String)
            pname = value
            ' For Nothing, only pname changes, and productIndex and the displayed name keep their
            ' earlier values.
            If Not value Is Nothing Then
                productIndex = SC.CF.GetProductIndex(value)
                Me.ProductName.Text = Helper.GetCurrencyDisplay(value)
            End If
        End Set
    End Property

    Public Sub ReflshPrice()
        Dim bid, ask As Decimal

        ' A -1 index has no price row, so nothing is read or shown.
        If Me.productIndex = -1 Then
            Exit Sub
        End If

        ' myprice is refreshed on every call, even when neither bid nor ask has moved.
        myprice = SC.myc.PriceDTI.Rows(productIndex).Item(AliasString.PriceAlias)


        bid = SC.CF.GetBuySellPrice(productIndex, False)
        ask = SC.CF.GetBuySellPrice(productIndex, True)
        ' For example, a stored bid of 1.2000 against a new bid of 1.2005 reaches Display while
        ' mybid still holds 1.2000, so both back texts turn green.
        If Not (bid = Me.mybid) Or Not (ask = Me.myask) Then
            Me.Display(bid, ask)
            mybid = bid
            myask = ask

        End If
    End Sub
    Public Sub Display(ByVal b As Decimal, ByVal a As Decimal)
        ' On the first prices, both stored values are still zero, so the colours are left
        ' unchanged. After that, only the bid's direction decides the colour of both bid and ask.
        If True = ((mybid = 0) And (myask = 0)) Then
        ElseIf True = (mybid > b) Then
            TextBlock2.Foreground = New SolidColorBrush(Colors.Red)
            TextBlock5.Foreground = New SolidColorBrush(Colors.Red)
        ElseIf True = (mybid < b) Then
            TextBlock2.Foreground = New SolidColorBrush(Colors.Green)
            TextBlock5.Foreground = New SolidColorBrush(Colors.Green)

        End If

        Me.TextBlock1.Text = SC.CF.GetFront(productIndex, b)
        Me.TextBlock2.Text = SC.CF.GetBack(productIndex, b)
        Me.TextBlock4.Text = SC.CF.GetFront(productIndex, a)
        Me.TextBlock5.Text = SC.CF.GetBack(productIndex, a)
        ' Each change restarts the storyboard, and its completion resets the colour to black.
        StoryBoardColorBack.Begin()

    End Sub

    Private Sub PgLLg_Loaded(ByVal sender As Object, ByVal e As System.Windows.RoutedEventArgs) Handles Me.Loaded
        StoryBoardColorBack.Duration = Dur
        AddHandler StoryBoardColorBack.Completed, AddressOf RePlayStory
    End Sub

    Private Sub RePlayStory()
        TextBlock2.Foreground = New SolidColorBrush(Colors.Black)
        TextBlock5.Foreground = New SolidColorBrush(Colors.Black)
    End Sub

    Private Sub TextBlock5_MouseLeftButtonDown(ByVal sender As System.Object, ByVal e As System.Windows.Input.MouseButtonEventArgs) Handles TextBlock5.MouseLeftButtonDown, ProductSell.MouseLeftButtonDown

        ' Only LLGUSD and LLSUSD open the deal window, and clicks on other products do nothing.
        ' The sell side passes False and the buy side passes True.
        If (Helper.ArrayProductE(SC.CF.GetProductIndex(Me.Currency)) = "LLGUSD" Or Helper.ArrayProductE(SC.CF.GetProductIndex(Me.Currency)) = "LLSUSD") Then

            Me.pgdeal.SHowPGDeal(Me.Currency, CType(SC.FXSO.clientUser.SettingDealType.getIntegerValue(CType(SC.myc.ClientDT.Rows(0).Item(SC.FXSO.clientUser.SettingDealType.Alias), String)), ISEnumAutoNewPliq.AutoNewPliqtSatus), Me.myprice, Me.mybid, Me.myask, SC.CF.GetClientMaxLots(0, ""), False, 0)
            Return
        End If

    End Sub

    Private Sub TextBlock2_MouseLeftButtonDown(ByVal sender As System.Object, ByVal e As System.Windows.Input.MouseButtonEventArgs) Handles TextBlock2.MouseLeftButtonDown, ProductBuy.MouseLeftButtonDown

        If (Helper.ArrayProductE(SC.CF.GetProductIndex(Me.Currency)) = "LLGUSD" Or Helper.ArrayProductE(SC.CF.GetProductIndex(Me.Currency)) = "LLSUSD") Then

            Me.pgdeal.SHowPGDeal(Me.Currency, CType(SC.FXSO.clientUser.SettingDealType.getIntegerValue(CType(SC.myc.ClientDT.Rows(0).Item(SC.FXSO.clientUser.SettingDealType.Alias), String)), ISEnumAutoNewPliq.AutoNewPliqtSatus), Me.myprice, Me.mybid, Me.myask, SC.CF.GetClientMaxLots(0, ""), True, 0)
            Return
        End If

    End Sub
    Public Event ShowChart(ByVal PName As String)

    Private Sub TextBlock3_MouseLeftButtonUp(ByVal sender As System.Object, ByVal e As System.Windows.Input.MouseButtonEventArgs) Handles TxtImg.MouseLeftButtonDown
        ' Raises ShowChart with the product name that was last set through Currency.
        RaiseEvent ShowChart(pname)
    End Sub

End Class
