Imports System.Windows
Imports System.Windows.Controls
Imports FXClientUDLL

''' <summary>
''' The user's own defaults, kept in the first ClientDT row: deal lots and deal type, limit lots,
''' limit side and limit type (0 upper, 1 lower, 2 both). PGDeal, PgLLg and PgLimter read them.
''' OK stores the edited values into that row; Cancel stores nothing.
''' </summary>
Partial Public Class PGsetting
    Inherits ChildWindow

    Public Sub New()
        InitializeComponent()
        For Each n As String In System.Enum.GetNames(GetType(ISEnumAutoNewPliq.AutoNewPliqtSatus))
            CbDealType.Items.Add(n)
        Next
    End Sub

    Private Sub PGsetting_Loaded(ByVal sender As Object, ByVal e As RoutedEventArgs) Handles Me.Loaded
        Dim dr As Silverlight.DataRow = SC.myc.ClientDT.Rows(0)
        TxtDealLots.Text = dr(SC.FXSO.clientUser.SettingDealLots.Alias).ToString
        CbDealType.SelectedItem = dr(SC.FXSO.clientUser.SettingDealType.Alias).ToString
        TxtLimitLots.Text = dr(SC.FXSO.clientUser.SettingLimitLots.Alias).ToString
        RbLimitBuy.IsChecked = (dr(SC.FXSO.clientUser.SettingLimitBuyOrSell.Alias) = True)
        RbLimitSell.IsChecked = Not RbLimitBuy.IsChecked
        CbLimitType.SelectedIndex = dr(SC.FXSO.clientUser.SettingLimitType.Alias)
    End Sub

    Private Sub OKButton_Click(ByVal sender As Object, ByVal e As RoutedEventArgs) Handles OKButton.Click
        If SC.CheckValidLotsNewB(TxtDealLots.Text, SC.CF.GetClientMaxLots(0, ""), "") = False Then Exit Sub
        If SC.CheckValidLotsNewB(TxtLimitLots.Text, SC.CF.GetClientMaxLots(0, ""), "") = False Then Exit Sub
        Dim dr As Silverlight.DataRow = SC.myc.ClientDT.Rows(0)
        dr(SC.FXSO.clientUser.SettingDealLots.Alias) = CDec(TxtDealLots.Text)
        dr(SC.FXSO.clientUser.SettingDealType.Alias) = CbDealType.SelectedItem
        dr(SC.FXSO.clientUser.SettingLimitLots.Alias) = CDec(TxtLimitLots.Text)
        dr(SC.FXSO.clientUser.SettingLimitBuyOrSell.Alias) = (RbLimitBuy.IsChecked = True)
        dr(SC.FXSO.clientUser.SettingLimitType.Alias) = CbLimitType.SelectedIndex
        Me.DialogResult = True
    End Sub

    Private Sub CancelButton_Click(ByVal sender As Object, ByVal e As RoutedEventArgs) Handles CancelButton.Click
        Me.DialogResult = False
    End Sub

End Class
