Imports System.Globalization
Imports System.Windows
Imports System.Windows.Documents
Imports System.Windows.Media

''' <summary>
''' Shows over a displayed element the mode its mouse handlers are in: 1 pan, 2 rotate, 3 zoom.
''' </summary>
Public Class ClsDisplayAreaAdorner
    Inherits Adorner

    Private intFlag4ShowMode As Integer

    Public Sub New(ByVal adornedElement As UIElement)
        MyBase.New(adornedElement)
        ' Hit testing is off so presses and wheel turns reach the adorned element, whose handlers
        ' set the mode.
        IsHitTestVisible = False
    End Sub

    Public Property Flag4ShowMode As Integer
        Get
            Return intFlag4ShowMode
        End Get
        Set(ByVal value As Integer)
            intFlag4ShowMode = value
            ' Invalidating makes OnRender run again, so a new mode shows without any other call.
            InvalidateVisual()
        End Set
    End Property

    Protected Overrides Sub OnRender(ByVal drawingContext As DrawingContext)
        Dim strMode As String
        Select Case intFlag4ShowMode
            Case 1
                strMode = "✥"
            Case 2
                strMode = "⟳"
            Case 3
                strMode = "🔍"
            Case Else
                ' Any other value, including the initial 0, draws nothing, not even the frame.
                Return
        End Select
        ' The frame takes the element's rendered size at draw time, from its own origin.
        Dim rect As New Rect(AdornedElement.RenderSize)
        drawingContext.DrawRectangle(Nothing, New Pen(Brushes.OrangeRed, 1), rect)
        Dim text As New FormattedText(strMode, CultureInfo.CurrentUICulture, FlowDirection.LeftToRight, New Typeface("Segoe UI Symbol"), 20, Brushes.OrangeRed)
        ' The size-20 symbol sits 4 right and 2 down from the frame's corner.
        drawingContext.DrawText(text, New Point(rect.Left + 4, rect.Top + 2))
    End Sub
End Class
