' Stand-in for the WPFMediaKit DirectShow player and camera library: only the members this program uses.
Namespace WPFMediaKit.DirectShow.MediaPlayers

    ''' <summary>Arguments of MediaUriElement.MediaFailed. The program's handler reads none of them.</summary>
    Public Class MediaFailedEventArgs
        Inherits EventArgs
    End Class

End Namespace
