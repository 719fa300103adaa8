' Stand-in for the WPFMediaKit DirectShow player and camera library: only the members this program uses.
Namespace WPFMediaKit.DirectShow.MediaPlayers

    ''' <summary>
    ''' The player object behind a MediaUriElement (its MediaUriPlayer). It raises MediaPositionChanged
    ''' while the element plays; the element drives it.
    ''' </summary>
    Public Class MediaSeekingPlayer

        Public Event MediaPositionChanged As EventHandler

        Friend Sub New()
        End Sub

        Friend Sub OnMediaPositionChanged()
            RaiseEvent MediaPositionChanged(Me, EventArgs.Empty)
        End Sub
    End Class

End Namespace
