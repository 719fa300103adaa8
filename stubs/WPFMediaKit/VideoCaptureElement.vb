' Stand-in for the WPFMediaKit DirectShow player and camera library: only the members this program uses.
Namespace WPFMediaKit.DirectShow.Controls

    ''' <summary>A camera view with no camera behind it: it takes its layout space and shows nothing.</summary>
    Public Class VideoCaptureElement
        Inherits FrameworkElement

        ''' <summary>The chosen camera's name; with no camera behind it, it is only kept.</summary>
        Public Shared ReadOnly VideoCaptureSourceProperty As DependencyProperty = DependencyProperty.Register("VideoCaptureSource",
            GetType(String), GetType(VideoCaptureElement))

        Public Property VideoCaptureSource As String
            Get
                Return CStr(GetValue(VideoCaptureSourceProperty))
            End Get
            Set(value As String)
                SetValue(VideoCaptureSourceProperty, value)
            End Set
        End Property
    End Class

End Namespace
