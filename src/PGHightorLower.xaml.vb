' Fills four text blocks with the buy and sell prices that SC.CF.GetBuySellHighLowPrice returns
' for one index t. ShowHightorLower must be called with that index, because the Loaded handler
' does nothing. OK closes with a True result.
Imports System.Windows
Imports System.Windows.Controls

Partial Public Class PGHightorLower
    Inherits FloatableWindow
     
    Public indext as string
    Public Sub New()
        ' This call is required by the designer.
        InitializeComponent()
        
        ' Add any initialization after the InitializeComponent() call.

    End Sub

    Private Sub OKButton_Click(ByVal sender As Object, ByVal e As RoutedEventArgs)
        Me.DialogResult = true
    End Sub

    Public Sub PGhightorlower_Load() Handles Me.Loaded
    End Sub

  Public Sub ShowHightorLower(byval t as integer)
  ' The four calls differ only in their two Boolean arguments and cover all four combinations of
  ' them.
  Dim buys As Decimal = SC.CF.GetBuySellHighLowPrice(t, False, True)
  Dim buyl As Decimal = SC.CF.GetBuySellHighLowPrice(t, False, False)
  Dim sells As Decimal = SC.CF.GetBuySellHighLowPrice(t, True, True)
  Dim selll As Decimal = SC.CF.GetBuySellHighLowPrice(t, True, False)
  ' Each text block shows GetFront and GetBack for the same price, joined with no separator.
  TextBlock11.Text = SC.CF.GetFront(t, selll) & SC.CF.GetBack(t, selll)
  TextBlock8.Text = SC.CF.GetFront(t, sells) & SC.CF.GetBack(t, sells)
  TextBlock10.Text = SC.CF.GetFront(t, buys) & SC.CF.GetBack(t, buys)
  TextBlock13.Text = SC.CF.GetFront(t, buyl) & SC.CF.GetBack(t, buyl)
End Sub

End Class
