' Stand-in for the MaterialDesignThemes.Wpf control library: only the members this program uses.
Namespace MaterialDesignThemes.Wpf

    ''' <summary>The icon kinds this program's view uses.</summary>
    Public Enum PackIconKind
        ChartBar
        PictureInPictureBottomRightOutline
        Sort
        SquareEditOutline
    End Enum

    ''' <summary>Draws one symbol glyph for its Kind, in its Foreground, 16 by 16 by default.</summary>
    Public Class PackIcon
        Inherits Control

        Public Shared ReadOnly KindProperty As DependencyProperty =
            DependencyProperty.Register("Kind", GetType(PackIconKind), GetType(PackIcon),
                New FrameworkPropertyMetadata(PackIconKind.ChartBar, FrameworkPropertyMetadataOptions.AffectsRender))

        Public Property Kind As PackIconKind
            Get
                Return GetValue(KindProperty)
            End Get
            Set(value As PackIconKind)
                SetValue(KindProperty, value)
            End Set
        End Property

        Private Shared Function GlyphOf(kind As PackIconKind) As String
            Select Case kind
                Case PackIconKind.ChartBar : Return Char.ConvertFromUtf32(&H1F4CA)        ' bar chart
                Case PackIconKind.PictureInPictureBottomRightOutline : Return ChrW(&H25F2) ' square, lower right quarter
                Case PackIconKind.Sort : Return ChrW(&H21C5)                               ' up and down arrows
                Case PackIconKind.SquareEditOutline : Return ChrW(&H270E)                  ' pencil
                Case Else : Return "?"
            End Select
        End Function

        Protected Overrides Sub OnPropertyChanged(e As DependencyPropertyChangedEventArgs)
            MyBase.OnPropertyChanged(e)
            If e.Property Is ForegroundProperty Then InvalidateVisual()
        End Sub

        Protected Overrides Function MeasureOverride(constraint As Size) As Size
            Return New Size(16, 16)
        End Function

        Protected Overrides Function ArrangeOverride(arrangeBounds As Size) As Size
            Return arrangeBounds
        End Function

        ''' <summary>
        ''' The library's PackIcon draws each kind from vector path data; this stub instead draws a
        ''' Segoe UI Symbol character at about 80 percent of the smaller side, and any kind outside
        ''' its four shows a question mark.
        ''' </summary>
        Protected Overrides Sub OnRender(dc As DrawingContext)
            Dim text As New FormattedText(GlyphOf(Kind), CultureInfo.CurrentUICulture, FlowDirection.LeftToRight,
                                          New Typeface("Segoe UI Symbol"), 0.8 * Math.Min(ActualWidth, ActualHeight) + 1,
                                          Foreground, VisualTreeHelper.GetDpi(Me).PixelsPerDip)
            dc.DrawText(text, New Point((ActualWidth - text.Width) / 2, (ActualHeight - text.Height) / 2))
        End Sub
    End Class

End Namespace
