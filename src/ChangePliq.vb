''' <summary>
''' Turns a "Sell" or "Buy" string into the word taken from LanguageWord.sell or LanguageWord.buy
''' with SC.lw, and returns an empty string for anything else. Conversion back is a pass-through.
''' </summary>
Public Class ChangePliq
    Implements System.Windows.Data.IValueConverter

    Public Function Convert(ByVal value As Object, ByVal targetType As System.Type, ByVal parameter As Object, ByVal culture As System.Globalization.CultureInfo) As Object Implements System.Windows.Data.IValueConverter.Convert
        Dim p As String = ""
        ' Trimming first lets padded values such as " Buy " still match, but the case still has to
        ' agree.
        If value.ToString.Trim = "Sell" Then
            p = LanguageWord.sell(SC.lw)
        ElseIf value.ToString.Trim = "Buy" Then
            p = LanguageWord.buy(SC.lw)
        End If
        Return p

    End Function
    Public Function ConvertBack(ByVal value As Object, ByVal targetType As System.Type, ByVal parameter As Object, ByVal culture As System.Globalization.CultureInfo) As Object Implements System.Windows.Data.IValueConverter.ConvertBack
        Return value
    End Function
End Class
