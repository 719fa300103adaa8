' Stand-in for the WPFMediaKit DirectShow player and camera library: only the members this program uses.
Namespace WPFMediaKit.DirectShow.Controls

    ''' <summary>A camera view with no camera behind it: it takes its layout space and shows nothing.</summary>
    Public Class VideoCaptureElement
        Inherits FrameworkElement
    End Class

End Namespace
