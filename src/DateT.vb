''' <summary>
''' Formats a date value as year-month-day text unless SC.lw is 2, in which case the original value
''' is returned. Empty input yields Nothing.
''' </summary>
Public Class DateT
    Implements System.Windows.Data.IValueConverter

    Public Function Convert(ByVal value As Object, ByVal targetType As System.Type, ByVal parameter As Object, ByVal culture As System.Globalization.CultureInfo) As Object Implements System.Windows.Data.IValueConverter.Convert
        If value.ToString = "" Then
            Return Nothing
        Else
            ' CDate runs before the SC.lw check, so an unparsable value throws even when it would
            ' have been returned unchanged.
            Dim d As Date = CDate(value)
            If SC.lw = 2 Then
                Return value
            Else
                ' The format string ends with a space, so the result carries a trailing blank. The
                ' binding's culture is the format provider.
                Return d.ToString("yyyy-MM-dd ", culture)
            End If
        End If

    End Function
    Public Function ConvertBack(ByVal value As Object, ByVal targetType As System.Type, ByVal parameter As Object, ByVal culture As System.Globalization.CultureInfo) As Object Implements System.Windows.Data.IValueConverter.ConvertBack
        Return value
    End Function
End Class
