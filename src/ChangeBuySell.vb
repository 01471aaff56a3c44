''' <summary>
''' Maps the exact string "Buy" to one Chinese trade label and every other value to the other.
''' Conversion back passes the value through.
''' </summary>
Public Class ChangeBuySell
    Implements System.Windows.Data.IValueConverter

    Public Function Convert(ByVal value As Object, ByVal targetType As System.Type, ByVal parameter As Object, ByVal culture As System.Globalization.CultureInfo) As Object Implements System.Windows.Data.IValueConverter.Convert
        ' The comparison is case-sensitive and untrimmed, so " Buy" or "buy" falls to the Else
        ' branch, as do "Sell" and an empty string.
        If value.ToString = "Buy" Then
            Return "卖出"
        Else
            Return "买入"
        End If
    End Function
    Public Function ConvertBack(ByVal value As Object, ByVal targetType As System.Type, ByVal parameter As Object, ByVal culture As System.Globalization.CultureInfo) As Object Implements System.Windows.Data.IValueConverter.ConvertBack
        Return value
    End Function
End Class
