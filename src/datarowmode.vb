''' <summary>
''' Maps each row of a Silverlight.DataTable to a new instance of type t, created through its
''' parameterless constructor. It sets the property whose name equals each column name and returns
''' the objects in row order.
''' </summary>
Public Class DataRowMode

#Region "DataTable To List(Of Object)"
    Function DataTableToObjectArray(ByVal DT As Silverlight.DataTable, ByVal t As Type) As List(Of Object)
        Dim ReturnList As New List(Of Object)
        Dim x As Object
        For j As Integer = 0 To DT.Rows.Count - 1 Step 1
            x = t.InvokeMember("Constructor", Reflection.BindingFlags.CreateInstance, Nothing, Nothing, New Object(-1) {})
            ' Every column needs a matching writable property on t whose type accepts the cell
            ' value.
            For i As Integer = 0 To DT.Columns.Count - 1
                ' Empty cells are stored as Nothing, which a String or DateTime property takes too.
                If DT.Rows(j)(i) Is Nothing OrElse DT.Rows(j)(i) Is DBNull.Value Then
                    t.GetProperty(DT.Columns(i).ColumnName).SetValue(x, Nothing, Nothing)
                Else
                    t.GetProperty(DT.Columns(i).ColumnName).SetValue(x, DT.Rows(j)(i), Nothing)
                End If
            Next

            ReturnList.Add(x)
        Next
        Return ReturnList
    End Function
#End Region

End Class
