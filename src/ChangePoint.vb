''' <summary>
''' Shows a sign character for a boolean-like value: "+" when it converts to True and "-" otherwise.
''' Conversion back returns the input.
''' </summary>
Public Class ChangePoint
    Implements System.Windows.Data.IValueConverter

    Public Function Convert(ByVal value As Object, ByVal targetType As System.Type, ByVal parameter As Object, ByVal culture As System.Globalization.CultureInfo) As Object Implements System.Windows.Data.IValueConverter.Convert
        ' CBool treats 0 and Nothing as False, so 0 gives "-" while 5 or True gives "+". A string
        ' such as "abc" throws instead.
        If CBool(value) Then
            Return "+"
        Else
            Return "-"
        End If
    End Function
    Public Function ConvertBack(ByVal value As Object, ByVal targetType As System.Type, ByVal parameter As Object, ByVal culture As System.Globalization.CultureInfo) As Object Implements System.Windows.Data.IValueConverter.ConvertBack
        Return value
    End Function
End Class
