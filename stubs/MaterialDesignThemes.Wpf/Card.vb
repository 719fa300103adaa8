' Stand-in for the MaterialDesignThemes.Wpf control library: only the members this program uses.
Namespace MaterialDesignThemes.Wpf

    ''' <summary>A plain bordered content host. Its template is in Themes/Generic.xaml.</summary>
    Public Class Card
        Inherits ContentControl

        Shared Sub New()
            DefaultStyleKeyProperty.OverrideMetadata(GetType(Card), New FrameworkPropertyMetadata(GetType(Card)))
        End Sub
    End Class

End Namespace
