' Stand-in for the WPFMediaKit DirectShow player and camera library: only the members this program uses.
Namespace WPFMediaKit.DirectShow.Controls

    ''' <summary>No capture device is enumerated here, so the list of camera names is always empty.</summary>
    Public NotInheritable Class MultimediaUtil

        Private Sub New()
        End Sub

        Public Shared ReadOnly Property VideoInputNames As String()
            Get
                Return New String() {}
            End Get
        End Property
    End Class

End Namespace
