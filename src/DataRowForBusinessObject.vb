Imports Silverlight
Imports System.Reflection
Public Class DataRowForBusinessObject
    ''' <summary>
    ''' Makes one t per row with its parameterless constructor, copying each cell to the property
    ''' named like its column; an unmatched column throws. An empty cell sets Nothing, which any
    ''' property type takes. No rows gives an empty list.
    ''' </summary>
    Public Function DataTableToObjectArray(ByVal DT As DataTable, ByVal t As Type) As List(Of Object)
        Dim p As Reflection.PropertyInfo() = t.GetProperties
        Dim MainObj As New List(Of Object)
        Dim InsObj As Object
        For r As Integer = 0 To DT.Rows.Count - 1
            InsObj = t.InvokeMember("Constructor", BindingFlags.CreateInstance, Nothing, Nothing, New Object() {})
            For c As Integer = 0 To DT.Columns.Count - 1
                If DT.Rows(r).Item(c) Is Nothing OrElse DT.Rows(r).Item(c) Is DBNull.Value Then
                    t.GetProperty(DT.Columns(c).ColumnName).SetValue(InsObj, Nothing, Nothing)
                Else
                    t.GetProperty(DT.Columns(c).ColumnName).SetValue(InsObj, DT.Rows(r).Item(c), Nothing)
                End If

            Next
            MainObj.Add(InsObj)
        Next
        Return MainObj
    End Function
End Class
