''' <summary>
''' Formats a bound value for display by turning it into a string and passing it through
''' Helper.GetCurrencyDisplay. Conversion back returns the value untouched.
''' </summary>
Public Class Change
    Implements System.Windows.Data.IValueConverter

    Public Function Convert(ByVal value As Object, ByVal targetType As System.Type, ByVal parameter As Object, ByVal culture As System.Globalization.CultureInfo) As Object Implements System.Windows.Data.IValueConverter.Convert
        ' The value must not be Nothing, because ToString is called on it directly.
        Return Helper.GetCurrencyDisplay(value.ToString)
    End Function
    Public Function ConvertBack(ByVal value As Object, ByVal targetType As System.Type, ByVal parameter As Object, ByVal culture As System.Globalization.CultureInfo) As Object Implements System.Windows.Data.IValueConverter.ConvertBack
        Return value
    End Function
End Class
