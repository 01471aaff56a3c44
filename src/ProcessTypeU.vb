' Connects to a price socket and passes its events to one chart form held from construction. A
' matching version asks the form for its chart graph, and a successful remove-all-prices asks for
' the last graph part. Each arriving DataTable is appended as a new slot across five parallel
' arrays on the form, and then the chart is loaded. Row inserts and updates find their table's
' slot by reference and pass that slot's symbol and ratio to the form, and then the form tries to
' redraw.
Imports FXClientUDLL
Imports SocketManagedU
Imports Silverlight
Imports System.Windows.Controls
Imports System.Windows

Public Class ProccessMessageSocketClientPrice
    Inherits FXChartProcess


    Public FXSO As PriceS
    Dim fr As frmChart

    Public Sub New(ByVal IPAddressString() As String, ByVal port As Integer, ByVal InterfaceControl As UserControl, ByVal MyISystem As FXClientUDLL.InfoSys.ISystem, Optional ByVal EncryptOrNot As Boolean = True)
        ' The casts below need InterfaceControl to be a frmChart and MyISystem to be a PriceS, or
        ' construction throws InvalidCastException.
        MyBase.New(IPAddressString, port, "", CType(InterfaceControl, Control), MyISystem, EncryptOrNot)
        FXSO = CType(MyISystem, FXClientUDLL.PriceS)
        fr = CType(InterfaceControl, frmChart)
    End Sub

    Private Sub ProccessMessageSocketClientPrice_ConnectionCutManuallyIF(ByVal s As SocketManagedU.ConnectionManaged) Handles Me.ConnectionCutManuallyIF
    End Sub
    Private Sub ProccessMessageSocketClientPrice_ConnectionCutSuddenlyIF(ByVal s As SocketManagedU.ConnectionManaged, ByVal e As System.Exception) Handles Me.ConnectionCutSuddenlyIF
    End Sub

    Private Sub ProccessMessageSocketClientPrice_CorrectVersion(ByVal m As SocketManagedU.SystemMessageGroup.CorrectVersion) Handles Me.CorrectVersion
        fr.GetChartGraph()
    End Sub

    'TalkingInterface
    Private Sub ProccessMessageSocketClientPrice_DataTableArrival(ByVal InterfaceDT As DataTable, ByVal name As String) Handles Me.DataTableArrival
        ProcessDataTablePrice.DataTableArrival(InterfaceDT, name, fr)
    End Sub
    Private Sub ProccessMessageSocketClientPrice_IDataTableRowAfterDelete(ByVal d As DataTable, ByVal OldValue() As Object) Handles Me.IDataTableRowAfterDelete
        ProcessDataTablePrice.DataTableRowAfterDelete(d)
    End Sub
    Private Sub ProccessMessageSocketClientPrice_IDataTableRowAfterInsert(ByVal dr As DataRow, ByVal index As Integer) Handles Me.IDataTableRowAfterInsert
        ProcessDataTablePrice.DataTableRowAfterInsert(dr, index, fr)
    End Sub
    Private Sub ProccessMessageSocketClientPrice_IDataTableRowAfterUpdate(ByVal pdr As DataRow, ByVal index As Integer, ByVal c As String) Handles Me.IDataTableRowAfterUpdate
        ProcessDataTablePrice.DataTableRowAfterUpdate(pdr, index, c, fr)
    End Sub

    'FXMessage
    Private Sub ProccessMessageSocketClientPrice_RemoveAllPriceSuccess(ByVal m As FXMessageG.RemoveAllPriceSuccess) Handles Me.RemoveAllPriceSuccess
        fr.LastGetGraphPart()
    End Sub

End Class

Module ProcessDataTablePrice
    ''' <summary>
    ''' Holds only the most recently arrived table; a later arrival replaces it.
    ''' </summary>
    Dim CurrentDT As DataTable
    Public AlreadyComeGroup As Boolean = False
    Public Sub DataTableArrival(ByVal InterfaceDT As DataTable, ByVal n As String, ByVal f As frmChart)
        CurrentDT = InterfaceDT

        'ดูว่าเป็นชื่ออะไร
        Dim PriceGroup() As String = n.Split(CType("-", Char()))

        'ถ้าชื่อ tblPrice/1-1

        ReDim Preserve f.PDT(f.PDT.Length)

        ' Each ReDim Preserve grows an array by one, and the next line fills the new last index,
        ' so PDT, PDTSymbol, Ratio, PDTColor and RecordAdd share one index per table. For example,
        ' with two tables already stored, the length becomes 3 and index 2 is written. The arrays
        ' must already exist, since reading Length on Nothing throws.
        f.PDT(f.PDT.Length - 1) = InterfaceDT

        ReDim Preserve f.PDTSymbol(f.PDTSymbol.Length)

        ' The symbol is the text before the first "-": "A-B" gives "A", and a name with no dash
        ' gives the whole name.
        f.PDTSymbol(f.PDTSymbol.Length - 1) = PriceGroup(0)


        ReDim Preserve f.Ratio(f.Ratio.Length)

        ' New tables start with a ratio of 1.
        f.Ratio(f.Ratio.Length - 1) = 1

        ReDim Preserve f.PDTColor(f.PDTColor.Length)

        f.PDTColor(f.PDTColor.Length - 1) = f.JustColor


        ReDim Preserve f.RecordAdd(f.RecordAdd.Length)
        ' Counts the rows inserted into this slot after arrival, starting from zero.
        f.RecordAdd(f.RecordAdd.Length - 1) = 0

        f.LoadChart()
    End Sub

    Public Sub DataTableRowAfterInsert(ByVal dr As DataRow, ByVal index As Integer, ByVal f As frmChart)
        Try
            Dim i As Integer
            'เอา Record ใน f.PDT ทุกตัวเก็บขึ้นมาดูว่าเป็น table เดียวกับ ที่เพิ่มหรือไม่
            For i = 0 To f.PDT.Length - 1
                ' Is compares references, so only the exact table instance matches. If the same
                ' table were appended twice, both slots would receive the row.
                If f.PDT(i) Is CType(dr.Table, DataTable) Then

                    f.AddRecord(f.PDTSymbol(i), dr, f.Ratio(i))
                    f.RecordAdd(i) += 1
                    f.TryUpdate()

                End If
            Next
        Catch ex As Exception
            ' Any exception stops the loop and is shown in a message box instead of reaching the
            ' socket layer.
            Helper.MessageBox.Show(ex.ToString)
        End Try

    End Sub

    Public Sub DataTableRowAfterUpdate(ByVal dr As DataRow, ByVal index As Integer, ByVal c As String, ByVal f As frmChart)
        Try

            Dim i As Integer
            'เอา Record ใน f.PDT ทุกตัวเก็บขึ้นมาดูว่าเป็น table เดียวกับ ที่อัพเดทหรือไม่
            For i = 0 To f.PDT.Length - 1
                If f.PDT(i) Is CType(dr.Table, DataTable) Then
                    ' Updates reuse the slot's symbol and ratio but leave RecordAdd unchanged.
                    f.EditRecord(f.PDTSymbol(i), dr, f.Ratio(i))
                    f.TryUpdate()

                End If
            Next

        Catch ex As Exception
            Helper.MessageBox.Show(ex.ToString)
        End Try
    End Sub

    Public Sub DataTableRowAfterDelete(ByVal d As DataTable)
    End Sub


    Public Sub ReceiveSystemSetting(ByVal n As String, ByVal v As String)
    End Sub
End Module
