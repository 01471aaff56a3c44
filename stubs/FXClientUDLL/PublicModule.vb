' Replacement for the vendor's FXClientUDLL: PublicModule (table cast, range search and sorts over DataTables).
Imports FXClientUDLL.InfoSys
Imports Silverlight

Namespace FXClientUDLL

    Public Module PublicModule

        ''' <summary>A schema table as the common table base (GenerateISSelect ...).</summary>
        Public Function CTC(ByVal table As Object) As ISTable
            Return CType(table, ISTable)
        End Function

        ''' <summary>
        ''' On dt sorted by cols, b and e become the first and last row index whose columns equal vals;
        ''' with no match b = 0 and e = -1.
        ''' </summary>
        Public Sub DataTableRangeSelect(ByVal dt As DataTable, ByVal cols As String(), ByVal vals As Object(), ByRef b As Integer, ByRef e As Integer)
            b = 0
            e = -1
            Dim found = False
            For i = 0 To dt.Rows.Count - 1
                Dim same = True
                For c = 0 To cols.Length - 1
                    If CompareValues(dt.Rows(i)(cols(c)), vals(c)) <> 0 Then
                        same = False
                        Exit For
                    End If
                Next
                If same Then
                    If Not found Then b = i
                    found = True
                    e = i
                ElseIf found Then
                    Exit For
                End If
            Next
        End Sub

        ''' <summary>Sorts the rows of dt in place, ascending by cols (DBNull first); the rows stay Unchanged.</summary>
        Public Sub QuickSortDT(ByVal dt As DataTable, ByVal cols As String())
            Dim rows As New List(Of Object())
            For i = 0 To dt.Rows.Count - 1
                rows.Add(dt.Rows(i).ItemArray)
            Next
            Dim idx As New List(Of Integer)
            For Each c In cols
                idx.Add(dt.Columns.IndexOf(c))
            Next
            Dim sorted = rows.OrderBy(Function(r) r, Comparer(Of Object()).Create(
                Function(x, y)
                    For Each k In idx
                        Dim d = CompareValues(x(k), y(k))
                        If d <> 0 Then Return d
                    Next
                    Return 0
                End Function)).ToList()
            For i = 0 To sorted.Count - 1
                dt.Rows(i).ItemArray = sorted(i)
            Next
            dt.AcceptChanges()
        End Sub

        ''' <summary>Sorts the array in place (ordinal string order).</summary>
        Public Sub QuickSort(ByVal arr As String(), ByVal aux As Object)
            Array.Sort(arr, StringComparer.Ordinal)
        End Sub

        Private Function CompareValues(ByVal a As Object, ByVal b As Object) As Integer
            Dim an = a Is Nothing OrElse a Is DBNull.Value
            Dim bn = b Is Nothing OrElse b Is DBNull.Value
            If an OrElse bn Then Return If(an, 0, 1) - If(bn, 0, 1)
            If TypeOf a Is Date AndAlso TypeOf b Is Date Then Return CDate(a).CompareTo(CDate(b))
            If IsNumeric(a) AndAlso IsNumeric(b) Then Return Convert.ToDecimal(a).CompareTo(Convert.ToDecimal(b))
            Return String.CompareOrdinal(Convert.ToString(a), Convert.ToString(b))
        End Function

    End Module

End Namespace
