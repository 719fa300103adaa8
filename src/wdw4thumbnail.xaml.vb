' A WPF window around the MediaElement ME4VideoThumb that runs in several modes, chosen by
' properties set before it is shown. Loaded tries them in a fixed order: resolution probe, stage
' mode, background music, then fullscreen playback or thumbnail capture. For a thumbnail it seeks
' to 时间点 seconds, pauses, and polls a 0.3 s timer until the element has a width. It then writes a
' PNG and raises Even_ThumbnailDone("DONE"), or raises EvenOverTime on timeout or media failure.
' In background-music mode the folder's .mp3 and .wav files form a playlist that MediaEnded
' repeats, advances or jumps through, as set by SetPlayMode.
Imports System.IO
Imports System.Windows
Imports System.Windows.Input
Imports System.Windows.Media
Imports System.Windows.Media.Animation
Imports System.Windows.Threading

Public Class Wdw4thumbnail
    Public Event EvenDone()
    Public Event Even_ThumbnailDone(MsgString As String)
    Public Event EvenOverTime()

    Public Event Event4InfoMe(MsgString As String)
    ''' <summary>
    ''' Remaining timer ticks before a thumbnail capture gives up. With 10, the eleventh tick
    ''' without a width times out, about 3.3 s after Loaded.
    ''' </summary>
    Dim IntTimecount As Integer = 10

    Sub CauseInfoEvent(MsgString As String)
        RaiseEvent Even_ThumbnailDone(MsgString)
    End Sub

    Sub CauseOverTimeEvent()
        RaiseEvent EvenOverTime()
    End Sub
    Dim bnl舞台模式 As Boolean = False
    Property 舞台模式 As Boolean
        Get
            Return bnl舞台模式
        End Get
        Set(value As Boolean)
            bnl舞台模式 = value
        End Set
    End Property

    Public Sub DoReadyShowFromBeginNow(VideoUri As Uri)
        视频文件uri = VideoUri
        ' Loads the media hidden and paused at the start, so DoPlayShowNow or
        ' DoPlayAndShowVisibleNow can begin it later. The uri goes through 视频文件uri, which also
        ' rebuilds the playlist in music mode.
        ME4VideoThumb.Visibility = Windows.Visibility.Hidden
        ME4VideoThumb.Stop()
        ME4VideoThumb.Source = str视频文件uri
        ME4VideoThumb.Position = TimeSpan.Zero
        ME4VideoThumb.Pause()
    End Sub

    Public Sub DoPlayShowNow()
        ME4VideoThumb.Play()
    End Sub
    Public Sub DoPauseShowNow()
        ME4VideoThumb.Pause()
    End Sub

    Public Sub DoPlayAndShowVisibleNow()
        ME4VideoThumb.Visibility = Windows.Visibility.Visible
        ME4VideoThumb.Play()
    End Sub

    Public Sub DoPauseAndHideShowNow()
        ME4VideoThumb.Visibility = Windows.Visibility.Hidden
        ME4VideoThumb.Pause()
    End Sub

    Public Sub DoChangeBKGrounDImageShowNow(图片文件 As Uri)
        背景图片uri = 图片文件
    End Sub

    Dim str背景图片文件uri As Uri
    Property 背景图片uri As Uri
        Get
            Return str背景图片文件uri
        End Get
        Set(value As Uri)
            str背景图片文件uri = value
            ' If the image cannot be loaded, the exception is swallowed and the old background
            ' stays, while the property already holds the new Uri.
            Try
                If value Is Nothing Then
                    Me.Background = Nothing
                Else
                    Me.Background = New ImageBrush(New Windows.Media.Imaging.BitmapImage(value))
                End If
            Catch ex As Exception

            End Try
        End Set
    End Property


    Dim bnl取视频分辨率 As Boolean = False
    Property 取视频分辨率 As Boolean
        Get
            Return bnl取视频分辨率
        End Get
        Set(value As Boolean)
            bnl取视频分辨率 = value
        End Set
    End Property

    Dim siz视频分辨率 As New Size
    Property 视频分辨率 As Size
        Get
            Return siz视频分辨率
        End Get
        Set(value As Size)
            siz视频分辨率 = value
        End Set
    End Property

    Dim bnl背景音乐模式 As Boolean = False
    Property 背景音乐模式 As Boolean
        Get
            Return bnl背景音乐模式
        End Get
        Set(value As Boolean)
            bnl背景音乐模式 = value
        End Set
    End Property

    Property SoundValue() As Double
        Get
            Return ME4VideoThumb.Volume
        End Get
        Set(value As Double)
            ' Setting a volume also unmutes, so a window muted by Loaded becomes audible.
            If ME4VideoThumb.IsMuted = True Then ME4VideoThumb.IsMuted = False
            ME4VideoThumb.Volume = value
        End Set
    End Property

    ''' <summary>
    ''' Stays Nothing until creatFileList4play runs, which needs music mode and a uri.
    ''' </summary>
    Dim MediaFilesList As List(Of FileInfo) = Nothing
    Dim intFileListIndex As Integer = 0


    Private Sub creatFileList4play(文件uri As Uri)
        ' The folder comes from the uri's OriginalString. Only top-level files are listed, with
        ' extensions matched case-insensitively.
        Dim Folderinfo As DirectoryInfo = New DirectoryInfo(Path.GetDirectoryName(文件uri.OriginalString))
        Dim FilesList As List(Of FileInfo)
        MediaFilesList = Nothing
        FilesList = (From FileT As FileInfo In Folderinfo.GetFiles("*.*", SearchOption.TopDirectoryOnly)
                     Where (FileT.Extension.ToLower = ".mp3") Or (FileT.Extension.ToLower = ".wav")).ToList
        MediaFilesList = FilesList
        ' If the given file isn't in the list, for example because of another extension,
        ' intFileListIndex keeps its previous value.
        For i As Integer = 0 To MediaFilesList.Count - 1
            ' Case-insensitive full-path match, so OriginalString has to be written as the same
            ' full path as FileInfo.FullName.
            If 文件uri.OriginalString.ToLower = MediaFilesList(i).FullName.ToLower Then
                intFileListIndex = i
                Exit For
            End If
        Next
    End Sub

    Public Sub RefreshFolder(Folder1stMusicFile As String)
        creatFileList4play(New Uri(Folder1stMusicFile))

        ' Starting at -1 makes NextOne step to index 0, so the first file in the folder plays. An
        ' empty folder plays nothing.
        intFileListIndex = -1
        NextOne()
    End Sub

    ''' <summary>
    ''' 0 repeats one track, 1 plays the list in order and wraps, 2 jumps at random.
    ''' </summary>
    Dim intPlayMode As Integer = 0

    Public Sub SetPlayMode(bnlSingleRecycle As Boolean, bnlOrderRecycle As Boolean, bnlOrder2End As Boolean)
        ' Single repeat wins if both flags are set. With neither flag set, mode 2 (random) is
        ' chosen.
        If bnlSingleRecycle Then
            intPlayMode = 0
        ElseIf bnlOrderRecycle Then
            intPlayMode = 1
        Else
            intPlayMode = 2
        End If

    End Sub

    Public Sub NextOne()
        Dim strFileName As String
        If MediaFilesList.Count = 0 Then
            Exit Sub
        End If
        ' After the last file it wraps to index 0, so the list loops.
        If MediaFilesList.Count - 1 = intFileListIndex Then
            intFileListIndex = 0
        Else
            intFileListIndex = intFileListIndex + 1
        End If
        strFileName = MediaFilesList(intFileListIndex).FullName

        ME4VideoThumb.Stop()
        ME4VideoThumb.Source = New Uri(strFileName)
        ME4VideoThumb.Position = TimeSpan.Zero
        ME4VideoThumb.Play()
    End Sub

    Public Sub HoldPlay()
        ME4VideoThumb.Play()
    End Sub

    Public Sub HoldPause()
        ME4VideoThumb.Pause()
    End Sub

    Public Sub EndClose()
        ME4VideoThumb.Stop()
        ME4VideoThumb.Source = Nothing
        Me.Close()
    End Sub

    Private Sub ME4VideoThumb_MediaEnded(sender As Object, e As RoutedEventArgs) Handles ME4VideoThumb.MediaEnded
        ' End of media is ignored unless the window is in background-music mode.
        If bnl背景音乐模式 = False Then Exit Sub
        If intPlayMode = 0 Then
            ' Stop rewinds to the start, so Play restarts the same track.
            ME4VideoThumb.Stop()
            ME4VideoThumb.Play()
        ElseIf intPlayMode = 1 Then
            NextOne()
        Else
            ' NextOne plays the index after this one. For example, with 5 files and Rnd 0.6,
            ' CInt(2.4) gives 2, so index 3 plays. A result of 4 wraps to index 0.
            intFileListIndex = CInt(Rnd() * (MediaFilesList.Count - 1))
            NextOne()
        End If

    End Sub
    Dim bnl全屏 As Boolean = False

    Property 全屏 As Boolean
        Get
            Return bnl全屏
        End Get
        Set(value As Boolean)
            bnl全屏 = value
        End Set
    End Property

    Dim str输出文件全路径 As String = ""
    Property 输出文件全路径 As String
        Get
            Return str输出文件全路径
        End Get
        Set(value As String)
            str输出文件全路径 = value
        End Set
    End Property

    Dim bnl隐藏属性 As Boolean = True
    Property 隐藏属性 As Boolean
        Get
            Return bnl隐藏属性
        End Get
        Set(value As Boolean)
            bnl隐藏属性 = value
        End Set
    End Property


    Dim str视频文件uri As Uri
    Property 视频文件uri As Uri
        Get
            Return str视频文件uri
        End Get
        Set(value As Uri)
            str视频文件uri = value
            ' Background-music mode must already be on when the uri is set, otherwise no playlist
            ' is built.
            If 背景音乐模式 And value IsNot Nothing Then
                creatFileList4play(str视频文件uri)
            End If
        End Set
    End Property

    Dim str时间点 As String = "1"
    Property 时间点 As String
        Get
            Return str时间点
        End Get
        Set(value As String)
            str时间点 = value
        End Set
    End Property

    Dim str宽 As String = "1"
    Property 宽 As String
        Get
            Return str宽
        End Get
        Set(value As String)
            str宽 = value
        End Set
    End Property

    Dim str高 As String = "1"
    Property 高 As String
        Get
            Return str高
        End Get
        Set(value As String)
            str高 = value
        End Set
    End Property

    Private Sub ExitFromFullScreen()
        ' Reports the stop position as a seconds string, for example "12.5", so the receiver can
        ' resume from there. Its format follows the current culture.
        CauseInfoEvent(ME4VideoThumb.Position.TotalSeconds.ToString)
        Me.Close()
    End Sub

    ''' <summary>
    ''' In fullscreen, releasing any key leaves.
    ''' </summary>
    Private Sub Wdw4thumbnail_KeyUp(sender As Object, e As System.Windows.Input.KeyEventArgs) Handles Me.KeyUp
        If 全屏 = True Then
            ExitFromFullScreen()
        End If
    End Sub

    Private Sub ME4VideoThumb_MouseLeftButtonUp(sender As Object, e As MouseButtonEventArgs) Handles ME4VideoThumb.MouseLeftButtonUp
        If 全屏 = True And e.ClickCount = 2 Then
            ExitFromFullScreen()
        End If
    End Sub

    Private Sub Wdw4thumbnail_MouseUp(sender As Object, e As MouseButtonEventArgs) Handles Me.MouseUp
        If 全屏 = True And e.ClickCount = 2 Then
            ExitFromFullScreen()
        End If
    End Sub



    Private Sub btnExitFullScreen()
        ExitFromFullScreen()
    End Sub

    Private Sub btnPlayAndPause()
        ' The header text doubles as the play state: "暂停" shown means the media is currently
        ' playing.
        If MenuItem4PlayAndPause.Header = "暂停" Then
            MenuItem4PlayAndPause.Header = "播放"
            ME4VideoThumb.Pause()
        Else
            MenuItem4PlayAndPause.Header = "暂停"
            ME4VideoThumb.Play()
        End If
    End Sub


    ''' <summary>
    ''' Only the first matching mode runs. The probe, stage and music branches exit early, so only
    ''' the last branch reaches the fullscreen or thumbnail block below.
    ''' </summary>
    Private Sub Wdw4thumbnail_Loaded(sender As Object, e As RoutedEventArgs) Handles Me.Loaded
        If 取视频分辨率 = True Then
            ME4VideoThumb.Stop()
            ME4VideoThumb.Source = str视频文件uri
            ME4VideoThumb.IsMuted = True
            ME4VideoThumb.Position = TimeSpan.Zero
            ME4VideoThumb.Play()
            ME4VideoThumb.Pause()
            Exit Sub
        ElseIf bnl舞台模式 Then
            ME4VideoThumb.Stop()
            ME4VideoThumb.Source = str视频文件uri
            ME4VideoThumb.Position = TimeSpan.Zero
            ME4VideoThumb.Play()
            ME4VideoThumb.Pause()
            Exit Sub
        ElseIf bnl背景音乐模式 Then
            ME4VideoThumb.Stop()
            ME4VideoThumb.Source = str视频文件uri
            ' 时间点 is parsed with CDbl. The default "1" seeks to 1 second, and text that is not
            ' numeric throws here.
            ME4VideoThumb.Position = TimeSpan.FromSeconds(CDbl(str时间点))
            ME4VideoThumb.Play()
            Exit Sub
        Else
            ME4VideoThumb.Source = str视频文件uri
            ME4VideoThumb.Stop()
            ME4VideoThumb.Position = TimeSpan.FromSeconds(CDbl(str时间点))
            ME4VideoThumb.Play()
            ME4VideoThumb.Pause()
        End If

        If 全屏 = True Then
            Me.WindowState = WindowState.Maximized
            ME4VideoThumb.IsMuted = False
            ME4VideoThumb.Play()
        Else
            ME4VideoThumb.IsMuted = True
            ' Shrinks the window to 宽 by 高, which is 1 by 1 by default. The same flag later marks
            ' the PNG hidden.
            If 隐藏属性 Then
                Me.Width = CDbl(str宽)
                Me.Height = CDbl(str高)
            End If

            ME4VideoThumb.Pause()

            ' The handler is added here rather than at declaration, so the timer only drives
            ' capture in thumbnail mode.
            AddHandler tmr4ThumbnailCapture.Tick, AddressOf AVThumbnail_Tick  '截图
            tmr4ThumbnailCapture.Interval = TimeSpan.FromSeconds(0.3)
            tmr4ThumbnailCapture.Start()
        End If
    End Sub

    Private Sub Wdw4thumbnail_Closed(sender As Object, e As EventArgs)
    End Sub

    Private Sub InitMe4VideoFullScreen()
        ME4VideoThumb.Source = str视频文件uri
        ME4VideoThumb.Play()
    End Sub

    Private Sub ME4VideoThumb_Loaded(sender As Object, e As RoutedEventArgs)
    End Sub

    Private Sub CauseSnapInfoEvent(strMessage As String)
        RaiseEvent Event4InfoMe(strMessage)
    End Sub

    Dim tmr4ThumbnailCapture As New DispatcherTimer()
    Dim tsTimeSpan As New TimeSpan
    Dim ThumbnailCount As Integer = 0
    Private Sub AVThumbnail_Tick(sender As Object, e As EventArgs)
        ' A nonzero render width means the element has been laid out and can be rendered. Capture,
        ' stop and close happen on the same tick.
        If ME4VideoThumb.RenderSize.Width <> 0 Then
            DoCaptureThumbnail()
            tmr4ThumbnailCapture.Stop()
            CauseInfoEvent("DONE")
            Me.Close()
            Exit Sub
        End If
        ' Fullscreen never times out here.
        If 全屏 Then
            Exit Sub
        End If
        IntTimecount -= 1
        If IntTimecount < 0 Then
            tmr4ThumbnailCapture.Stop()
            CauseOverTimeEvent()
            Me.Close()
        End If

    End Sub


    ''' <summary>
    ''' A media failure is reported the same way as a timeout, so listeners handle one failure
    ''' event.
    ''' </summary>
    Private Sub ME4VideoThumb_MediaFailed(sender As Object, e As ExceptionRoutedEventArgs) Handles ME4VideoThumb.MediaFailed
        tmr4ThumbnailCapture.Stop()
        CauseOverTimeEvent()
        Me.Close()
    End Sub

    Private Sub DoCaptureThumbnail()
        Dim MediaFileFullPath As String = 视频文件uri.OriginalString
        Dim strPngFileName As String
        strPngFileName = 输出文件全路径

        ' An existing file is never overwritten: capture is skipped, but AVThumbnail_Tick still
        ' reports "DONE".
        If System.IO.File.Exists(strPngFileName) = False Then
            ' The width comes from the window and the height from the element. At 96 DPI
            ' device-independent units equal pixels, so for example 320.6 by 180 becomes a 321 by
            ' 180 image.
            Dim renderTargetBitmap = New System.Windows.Media.Imaging.RenderTargetBitmap(CInt(Me.ActualWidth), CInt(ME4VideoThumb.RenderSize.Height), 96.0, 96.0, System.Windows.Media.PixelFormats.[Default])
            renderTargetBitmap.Render(ME4VideoThumb)
            Dim pngImage = New System.Windows.Media.Imaging.PngBitmapEncoder()
            pngImage.Frames.Add(System.Windows.Media.Imaging.BitmapFrame.Create(renderTargetBitmap))

            Dim fs As System.IO.FileStream
            fs = System.IO.File.Open(strPngFileName, System.IO.FileMode.Create)
            pngImage.Save(fs)
            fs.Close()
            fs.Dispose()
            renderTargetBitmap = Nothing

            If 隐藏属性 Then
                File.SetAttributes(strPngFileName, FileAttributes.Hidden)
            End If

        End If

    End Sub

End Class
