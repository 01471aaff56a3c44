' Collects the data tables delivered through the base class's DataTableArrival event and files
' each one into a public field by the name it arrives under. The constructor forwards connection
' and login details to FXClientProcess and starts every table array empty, and
' DTSS_DataTableArrival then runs once per incoming table. Arrival order matters: a
' "SystemSettingDT" table clears the group arrays and the AlreadyComeGroup flag, after which the
' first "Group-" table becomes the product setting table and later ones are appended. The login
' result handler separately keeps the product position table.
Imports SocketManagedU
Imports Silverlight
Public Class FXCustomerClient
    Inherits FXClientUDLL.FXClientProcess
    Public Sub New(ByVal IPAddressString() As String, ByVal port As Integer, ByVal FirstTry As Integer, ByVal TryAllIP As Boolean, ByVal UserName As String, ByVal Password As String, ByVal CurrentForm As System.Windows.Controls.Control, ByVal MyISystem As FXClientUDLL.InfoSys.ISystem, Optional ByVal EncryptOrNot As Boolean = True)
        MyBase.New(IPAddressString, port, FirstTry, TryAllIP, "", UserName, Password, CurrentForm, MyISystem, New String() {}, True, True)
        ' ReDim to -1 makes zero-length arrays rather than Nothing, so the Length-based growth in
        ' DTSS_DataTableArrival starts at index 0.
        ReDim GroupSettingDT(-1)
        ReDim GroupSettingName(-1)
        ReDim SpecialCaseGroupSettingDT(-1)
        ReDim SpecialCaseGroupSettingName(-1)
        AlreadyComeGroup = False
    End Sub
    ''' <summary>
    ''' WithEvents lets Handles clauses bind to this table's events, and assigning a new table moves
    ''' those bindings to it.
    ''' </summary>
    Public WithEvents ProductSettingDTI As DataTable
    Public WithEvents SystemSettingDT As DataTable
    Public GroupSettingDT() As DataTable
    Public GroupSettingName() As String
    Public ProductSettingDTName As String
    Public InterestGroupDTI As DataTable
    Public ProductAvaliableDTI As DataTable
    Public ProductAvaliableName As String
    Public WithEvents PriceDTI As DataTable
    Public WithEvents ClientDT As DataTable
    Public NonSettledTransactionDTI As DataTable
    Public SettledTransactionDTI As DataTable
    Public LimitOrderDTI As DataTable
    Public OKLimitOrderDTI As DataTable
    Public CancelLimitOrderDT As DataTable
    Public MessageDTI As DataTable
    Public TodayTransactionDTI As DataTable
    Public SpecialCaseGroupSettingDT() As DataTable
    Public SpecialCaseGroupSettingName() As String
    Public AlreadyComeGroup As Boolean
    Private Sub FXCustomerClient_ChangePasswordResult(ByVal m As FXClientUDLL.FXMessageG.ChangePasswordResult) Handles MyBase.ChangePasswordResult
    End Sub
    Private Sub FXCustomerClient_ConnectionCutManuallyIF(ByVal connection As SocketManagedU.ConnectionManaged) Handles S.ConnectionCutManuallyIF
    End Sub
    Private Sub FXCustomerClient_ConnectionCutSuddenlyIF(ByVal connection As SocketManagedU.ConnectionManaged, ByVal e As System.Exception) Handles S.ConnectionCutSuddenlyIF
    End Sub
    Public ProductPosition As DataTable
    ''' <summary>
    ''' Each If below is tested on its own against the name n. The length guards keep Substring from
    ''' throwing on names shorter than the prefix.
    ''' </summary>
    Public Sub DTSS_DataTableArrival(ByVal interfacedt As Silverlight.DataTable, ByVal n As String) Handles MyBase.DataTableArrival
        ' Any exception stops the remaining checks for this table and is discarded by the empty
        ' Catch, so the event never passes it on.
        Try
            If n.Length >= 6 Then
                If n.Substring(0, 6) = "Group-" Then
                    System.Console.WriteLine("Group")
                    ' Example: after "SystemSettingDT", "Group-A" becomes ProductSettingDTI named
                    ' "A", then "Group-B" and "Group-C" fill GroupSettingDT at indexes 0 and 1.
                    If Not AlreadyComeGroup Then
                        Me.ProductSettingDTI = interfacedt
                        Me.ProductSettingDTName = n.Substring(6)
                        ReDim GroupSettingDT(-1)
                        ReDim GroupSettingName(-1)
                        AlreadyComeGroup = True
                    Else
                        ' ReDim Preserve with the current Length as the new upper bound grows the
                        ' array by one and keeps its contents: length 2 becomes 3, and the new
                        ' table goes to index 2.
                        ReDim Preserve Me.GroupSettingDT(Me.GroupSettingDT.Length)
                        ReDim Preserve Me.GroupSettingName(Me.GroupSettingName.Length)
                        Me.GroupSettingDT(Me.GroupSettingDT.Length - 1) = interfacedt
                        ' Both arrays grow in step, so GroupSettingDT's length also indexes the
                        ' name array.
                        Me.GroupSettingName(Me.GroupSettingDT.Length - 1) = n.Substring(6)
                    End If
                End If
            End If
            If n.Length >= 14 Then
                If n.Substring(0, 14) = "InterestGroup-" Then
                    ' Only the latest InterestGroup- table is kept, and its name suffix is not
                    ' stored.
                    Me.InterestGroupDTI = interfacedt
                End If
            End If
            If n.Length >= 22 Then
                If n.Substring(0, 22) = "ProductAvaliableGroup-" Then
                    Me.ProductAvaliableDTI = interfacedt
                    Me.ProductAvaliableName = n.Substring(22)
                End If
            End If
            If n.Length >= 17 Then
                If n.Substring(0, 17) = "SpecialCaseGroup-" Then
                    ' Special-case groups are appended on every arrival with no first-table rule.
                    ' Only SystemSettingDT or the constructor empties them.
                    ReDim Preserve Me.SpecialCaseGroupSettingDT(Me.SpecialCaseGroupSettingDT.Length)
                    ReDim Preserve Me.SpecialCaseGroupSettingName(Me.SpecialCaseGroupSettingName.Length)
                    Me.SpecialCaseGroupSettingDT(Me.SpecialCaseGroupSettingDT.Length - 1) = interfacedt
                    Me.SpecialCaseGroupSettingName(Me.SpecialCaseGroupSettingName.Length - 1) = n.Substring(17)
                End If
            End If

            If n = "SourcePriceDT" Then
                System.Console.WriteLine("SourcePriceDT")
                Me.PriceDTI = interfacedt
            End If
            If n = "SystemSettingDT" Then
                ' Resetting the flag and arrays here starts a fresh group cycle, so group tables
                ' from an earlier round never mix with the new ones.
                AlreadyComeGroup = False
                System.Console.WriteLine("SystemSettingDT")
                Me.SystemSettingDT = interfacedt
                ReDim GroupSettingDT(-1)
                ReDim GroupSettingName(-1)
                ReDim SpecialCaseGroupSettingDT(-1)
                ReDim SpecialCaseGroupSettingName(-1)
            End If
            If n = "ClientDT" Then
                Me.ClientDT = interfacedt
            End If
            If n = "NonSettledTransactionDT" Then
                Me.NonSettledTransactionDTI = interfacedt
                ' The received table gains the AliasString.PandL, Pliq, Interest and NowPrice
                ' columns, all typed Decimal except Pliq, which is String.
                interfacedt.Columns.Add(New Silverlight.DataColumn(AliasString.PandL, GetType(System.Decimal)))
                System.Console.WriteLine("finish add pandl")
                interfacedt.Columns.Add(New Silverlight.DataColumn(AliasString.Pliq, GetType(System.String)))
                interfacedt.Columns.Add(New Silverlight.DataColumn(AliasString.Interest, GetType(System.Decimal)))
                interfacedt.Columns.Add(New Silverlight.DataColumn(AliasString.NowPrice, GetType(System.Decimal)))
            End If
            If n = "SettledTransactionDT" Then
                Me.SettledTransactionDTI = interfacedt
            End If
            If n = "OKLimitOrderDT" Then
                Me.OKLimitOrderDTI = interfacedt
            End If
            If n = "CancelLimitOrderDT" Then
                Me.CancelLimitOrderDT = interfacedt
            End If
            If n = "LimitOrderDT" Then
                Me.LimitOrderDTI = interfacedt
            End If
            If n = "MessageDT" Then
                Me.MessageDTI = interfacedt
            End If
            If n = "TodayTransactionDT" Then
                Me.TodayTransactionDTI = interfacedt
            End If
        Catch ex As Exception
        End Try

    End Sub
    Private Sub FXCustomerClient_LoginVerifyResult(ByVal m As FXClientUDLL.FXMessageG.LoginVerifyResult) Handles MyBase.LoginVerifyResult
        ' Replaces ProductPosition with the table carried by each login verification result.
        Me.ProductPosition = m.ProductPosition
    End Sub
End Class
