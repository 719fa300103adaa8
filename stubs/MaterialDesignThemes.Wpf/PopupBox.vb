' Stand-in for the MaterialDesignThemes.Wpf control library: only the members this program uses.
Namespace MaterialDesignThemes.Wpf

    ''' <summary>
    ''' A toggle button showing ToggleContent; checking it opens a popup that shows Content.
    ''' Its template is in Themes/Generic.xaml.
    ''' </summary>
    Public Class PopupBox
        Inherits ContentControl

        Public Shared ReadOnly ToggleContentProperty As DependencyProperty =
            DependencyProperty.Register("ToggleContent", GetType(Object), GetType(PopupBox), New PropertyMetadata(Nothing))

        Shared Sub New()
            DefaultStyleKeyProperty.OverrideMetadata(GetType(PopupBox), New FrameworkPropertyMetadata(GetType(PopupBox)))
        End Sub

        Public Property ToggleContent As Object
            Get
                Return GetValue(ToggleContentProperty)
            End Get
            Set(value As Object)
                SetValue(ToggleContentProperty, value)
            End Set
        End Property
    End Class

End Namespace
