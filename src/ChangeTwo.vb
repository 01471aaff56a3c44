Imports Silverlight

''' <summary>
''' As an IValueConverter, Convert runs when the bound source value flows to the target, and
''' ConvertBack runs when the target value flows back to the source.
''' </summary>
Public Class ChangeTwo
    Implements System.Windows.Data.IValueConverter

    ''' <summary>
    ''' The culture and parameter arguments are not used, so Format takes the decimal separator from
    ''' the thread's current culture.
    ''' </summary>
    Public Function Convert(ByVal value As Object, ByVal targetType As System.Type, ByVal parameter As Object, ByVal culture As System.Globalization.CultureInfo) As Object Implements System.Windows.Data.IValueConverter.Convert

        ' Always two decimals with rounding: 3.456 shows "3.46", 5 shows "5.00". ConvertBack
        ' returns the formatted text unchanged.
        Return Format(value, "0.00")
    End Function
    Public Function ConvertBack(ByVal value As Object, ByVal targetType As System.Type, ByVal parameter As System.Object, ByVal culture As System.Globalization.CultureInfo) As Object Implements System.Windows.Data.IValueConverter.ConvertBack
        Return value
    End Function
End Class
