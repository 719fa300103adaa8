' Stand-in for the WPFMediaKit DirectShow player and camera library: only the members this program uses.
Namespace WPFMediaKit.DirectShow.Controls

    ''' <summary>
    ''' A media player element that hosts a WPF MediaElement (LoadedBehavior Manual) and forwards to
    ''' it. MediaPosition and MediaDuration are in 100-nanosecond units (TimeSpan ticks).
    ''' </summary>
    Public Class MediaUriElement
        Inherits Decorator

        ''' <summary>
        ''' The library plays media through a DirectShow graph, while this stub hands all playback
        ''' to a WPF MediaElement, so what opens and plays here is whatever MediaElement supports.
        ''' </summary>
        Private ReadOnly mMedia As New MediaElement With {.LoadedBehavior = MediaState.Manual}
        Private ReadOnly mPlayer As New MediaSeekingPlayer()
        Private ReadOnly mTimer As New DispatcherTimer With {.Interval = TimeSpan.FromMilliseconds(250)}
        ' The last position handed out, so that writing back the same value does not seek.
        Private mLastPosition As Long
        ' Set by MediaEnded, so that Play starts again from the beginning.
        Private mEnded As Boolean

        Public Event MediaOpened As RoutedEventHandler
        Public Event MediaEnded As RoutedEventHandler
        Public Event MediaFailed As EventHandler(Of MediaFailedEventArgs)

        Public Sub New()
            Child = mMedia
            AddHandler mTimer.Tick, Sub(s, e) mPlayer.OnMediaPositionChanged()
            AddHandler mMedia.MediaOpened, Sub(s, e) RaiseEvent MediaOpened(Me, New RoutedEventArgs())
            AddHandler mMedia.MediaEnded, Sub(s, e)
                                              mTimer.Stop()
                                              mEnded = True
                                              RaiseEvent MediaEnded(Me, New RoutedEventArgs())
                                          End Sub
            AddHandler mMedia.MediaFailed, Sub(s, e)
                                               mTimer.Stop()
                                               ' The library's MediaFailedEventArgs carry the error
                                               ' message and exception, but this stub raises empty
                                               ' arguments, so the MediaElement's error in e is
                                               ' dropped.
                                               RaiseEvent MediaFailed(Me, New MediaFailedEventArgs())
                                           End Sub
        End Sub

        ''' <summary>Setting the same Uri again reloads the media.</summary>
        Public Property Source As Uri
            Get
                Return mMedia.Source
            End Get
            Set(value As Uri)
                If value IsNot Nothing AndAlso value.Equals(mMedia.Source) Then mMedia.Source = Nothing
                mEnded = False
                mMedia.Source = value
            End Set
        End Property

        Public Shared ReadOnly VolumeProperty As DependencyProperty = DependencyProperty.Register("Volume", GetType(Double),
            GetType(MediaUriElement), New PropertyMetadata(0.5, Sub(d, e) DirectCast(d, MediaUriElement).mMedia.Volume = CDbl(e.NewValue)))

        Public Property Volume As Double
            Get
                Return CDbl(GetValue(VolumeProperty))
            End Get
            Set(value As Double)
                SetValue(VolumeProperty, value)
            End Set
        End Property

        Public Shared ReadOnly SpeedRatioProperty As DependencyProperty = DependencyProperty.Register("SpeedRatio", GetType(Double),
            GetType(MediaUriElement), New PropertyMetadata(1.0, Sub(d, e) DirectCast(d, MediaUriElement).mMedia.SpeedRatio = CDbl(e.NewValue)))

        Public Property SpeedRatio As Double
            Get
                Return CDbl(GetValue(SpeedRatioProperty))
            End Get
            Set(value As Double)
                SetValue(SpeedRatioProperty, value)
            End Set
        End Property

        Public ReadOnly Property MediaUriPlayer As MediaSeekingPlayer
            Get
                Return mPlayer
            End Get
        End Property

        Public Property MediaPosition As Long
            Get
                mLastPosition = mMedia.Position.Ticks
                Return mLastPosition
            End Get
            Set(value As Long)
                If value = mLastPosition Then Return
                mEnded = False
                mMedia.Position = TimeSpan.FromTicks(value)
            End Set
        End Property

        Public ReadOnly Property MediaDuration As Long
            Get
                Return If(mMedia.NaturalDuration.HasTimeSpan, mMedia.NaturalDuration.TimeSpan.Ticks, 0L)
            End Get
        End Property

        Public ReadOnly Property NaturalVideoWidth As Integer
            Get
                Return mMedia.NaturalVideoWidth
            End Get
        End Property

        Public ReadOnly Property NaturalVideoHeight As Integer
            Get
                Return mMedia.NaturalVideoHeight
            End Get
        End Property

        Public Sub Play()
            If mEnded Then mMedia.Position = TimeSpan.Zero
            mEnded = False
            mMedia.Play()
            mTimer.Start()
        End Sub

        Public Sub Pause()
            mMedia.Pause()
            mTimer.Stop()
        End Sub

        Public Sub [Stop]()
            mMedia.Stop()
            mTimer.Stop()
        End Sub
    End Class

End Namespace
