Option Strict On
Option Explicit On


<Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class PgMymessage
    Inherits System.Windows.Controls.ChildWindow

    Friend WithEvents MyList As System.Windows.Controls.ListBox

    Private _contentLoaded As Boolean

    ''' <summary>
    ''' InitializeComponent
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Public Sub InitializeComponent()
        If _contentLoaded Then
            Return
        End If
        _contentLoaded = True
        System.Windows.Application.LoadComponent(Me, New System.Uri("/LoginEnter;component/PgMymessage.xaml", System.UriKind.Relative))
        Me.MyList = CType(Me.FindName("MyList"),System.Windows.Controls.ListBox)
    End Sub
End Class
