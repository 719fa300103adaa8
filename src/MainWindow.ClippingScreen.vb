' Handles three areas of the main window: queuing new tasks into the user-config XML and clearing
' the task bar, playing a file on secondary screen II with pan, zoom and a position slider, and
' moving or resizing the clipping rectangle over the file being shown. Handlers never touch
' controls for layout directly; they write window properties such as V截取屏坐标X, V截取屏W or V副屏IIX缩放,
' which other code turns into what is on screen. Boolean fields pair up handlers: one handler sets
' a drag or update flag and a later handler clears it, so the mouse-down, move and up events, and
' the slider and player events, must run in that order.
Imports System.ComponentModel
Imports System.IO
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Controls.Primitives
Imports System.Windows.Input
Imports System.Windows.Media

Partial Public Class MainWindow
    Inherits Window
    Implements INotifyPropertyChanged

#Region " 创建任务处理部分 "

    ''' <summary>
    ''' Queues a task node under TasksList when there is room. The count is read before the node is
    ''' added, so a count of 0 means this node is the first one. For example, with a limit of 10 and
    ''' 9 queued, the node is accepted and the list reaches 10; the next call sees 10 and is refused
    ''' with the failure sound and a message.
    ''' </summary>
    Private Sub AskTaskCrab2TakeANewMission(ByVal xmlANewTaskDataNode As Xml.XmlElement)
        Dim nNumberOfNowTasks = DirectCast(Module4GlobalData.XmlDoc4UserConfig.DocumentElement.SelectSingleNode("/AppUserConofig/MainWinUI/TaskManagerBar/TasksList"), Xml.XmlElement).ChildNodes().Count
        If nNumberOfNowTasks < intWaitingTaskListMaxNumber Then
            VTaskItemsNumber2Do += 1
            InfoSound(New Uri("pack://application:,,,/SoundFiles/LASER.WAV"))
            AddAXMLNode2XmlNodeQuery("/AppUserConofig/MainWinUI/TaskManagerBar/TasksList", xmlANewTaskDataNode)
            ' Only a list that was empty starts DealWithTheTasksList, and only while
            ' VTaskCrabIsRunningTask is set. With a non-empty list, the queue is left to pick up
            ' the new node by itself.
            If nNumberOfNowTasks = 0 And VTaskCrabIsRunningTask Then
                DealWithTheTasksList()
            End If
        Else
            InfoSound(New Uri("pack://application:,,,/SoundFiles/Donefailed.WAV"))
            MsgBox($"已经到达任务最大限额{intWaitingTaskListMaxNumber}，任务添加不上了。")
        End If
    End Sub
#End Region

#Region "  任务栏处理部分 "
    ''' <summary>
    ''' Plays a packed WAV resource through the shared AppPublicHorn player. It sounds only when
    ''' VTaskInfoSoundMute is True, and does nothing otherwise.
    ''' </summary>
    Private Sub InfoSound(ByVal uriWavSoundFile As Uri)
        If VTaskInfoSoundMute Then
            AppPublicHorn.Stream = Application.GetResourceStream(uriWavSoundFile).Stream
            AppPublicHorn.Play()
        End If
    End Sub

    ''' <summary>
    ''' Resets the done counter. The doing counter keeps its value unless it has gone below zero, in
    ''' which case it is set to zero.
    ''' </summary>
    Private Sub btn4ClearTaskCounter_Click(sender As Object, e As RoutedEventArgs) Handles btn4ClearTaskCounter.Click
        VTaskItemsNumber4Done = 0
        If VTaskItemsNumber2Doing < 0 Then
            VTaskItemsNumber2Doing = 0
        End If

    End Sub

    ''' <summary>
    ''' Empties the pending, running and done lists. XmlElement.RemoveAll drops attributes as well
    ''' as children, so each list's MaxTaskNumber attribute is written back straight afterwards from
    ''' the defaults.
    ''' </summary>
    Private Sub btn4ClearTaskList_Click(sender As Object, e As RoutedEventArgs) Handles btn4ClearTaskList.Click
        Dim xmlTaskList = DirectCast(XmlDoc4UserConfig.DocumentElement.SelectSingleNode("/AppUserConofig/MainWinUI/TaskManagerBar/TasksList"), Xml.XmlElement)
        xmlTaskList.RemoveAll()
        xmlTaskList.SetAttribute("MaxTaskNumber", glob任务栏DefaultMaxTaskNumber)
        Dim xmlTaskRunningList = DirectCast(XmlDoc4UserConfig.DocumentElement.SelectSingleNode("/AppUserConofig/MainWinUI/TaskManagerBar/TaskRunningList"), Xml.XmlElement)
        xmlTaskRunningList.RemoveAll()
        xmlTaskRunningList.SetAttribute("MaxTaskNumber", glob任务栏DefaultMaxOtherTaskNumber)
        Dim xmlTaskDoneList = DirectCast(XmlDoc4UserConfig.DocumentElement.SelectSingleNode("/AppUserConofig/MainWinUI/TaskManagerBar/TaskDoneList"), Xml.XmlElement)
        xmlTaskDoneList.RemoveAll()
        xmlTaskDoneList.SetAttribute("MaxTaskNumber", glob任务栏DefaultMaxOtherTaskNumber)
    End Sub
#End Region

#Region "  副屏播放控制  "
    ''' <summary>
    ''' Must run before playback for the slider to follow the player. It subscribes to the
    ''' DirectShow seeking player's position events, which the MediaUriPlayer is cast to.
    ''' </summary>
    Private Sub IniSubScrII()
        With DirectCast(MUE4SubSreenII.MediaUriPlayer, WPFMediaKit.DirectShow.MediaPlayers.MediaSeekingPlayer)
            AddHandler .MediaPositionChanged, AddressOf SubScrII_MediaPositionChanged
        End With
    End Sub

    Private Sub SubScrIIPlayTime_DragStarted(sender As Object, e As Primitives.DragStartedEventArgs)
        ' While the user holds the slider thumb, player position events stop overwriting the
        ' slider value.
        Flag4SubScrIIUserIsOn = True
    End Sub

    Private Sub SubScrIIPlayTime_DragCompleted(sender As Object, e As Primitives.DragCompletedEventArgs)
        Flag4SubScrIIUserIsOn = False
    End Sub

    ''' <summary>
    ''' The player raises this event itself, not from a UI event. BeginInvoke moves the slider
    ''' update onto the slider's dispatcher. Pictures have no timeline, so they are skipped.
    ''' </summary>
    Private Sub SubScrII_MediaPositionChanged(sender As Object, e As EventArgs)
        If Flag4SubScrIIUserIsOn = False Then
            If EnumTFileType.TPic <> Me.V副屏IISourceType Then
                Sub_SldII4AVPlayTime.Dispatcher.BeginInvoke(Sub()
                                                                ' Flag4SubScrIIPositionUpdate brackets the
                                                                ' assignment. Without it, ValueChanged would seek
                                                                ' the player back to the position it has just
                                                                ' reported.
                                                                Flag4SubScrIIPositionUpdate = True
                                                                Sub_SldII4AVPlayTime.Value = MUE4SubSreenII.MediaPosition
                                                                Flag4SubScrIIPositionUpdate = False
                                                            End Sub)
            End If
        End If
    End Sub

    ''' <summary>
    ''' This fires both for user drags and for the programmatic Value updates above. Only a change
    ''' that did not come from the player is written back as the media position.
    ''' </summary>
    Private Sub Sub_SldII4AVPlayTime_ValueChanged(sender As Object, e As RoutedPropertyChangedEventArgs(Of Double)) Handles Sub_SldII4AVPlayTime.ValueChanged
        If EnumTFileType.TPic <> Me.V副屏IISourceType And Not Flag4SubScrIIPositionUpdate Then
            MUE4SubSreenII.MediaPosition = CLng(Sub_SldII4AVPlayTime.Value)
        End If
    End Sub
#End Region

#Region "  副屏II控制部分  "
    ''' <summary>
    ''' Starts a pan of screen II. The press point is stored in root coordinates
    ''' (GetPosition(Nothing)), which MouseMove compares against. The lock is not checked here, so a
    ''' locked view still captures the mouse but does not move.
    ''' </summary>
    Private Sub SubScreenII4Show_MouseLeftButtonDown(sender As Object, e As MouseButtonEventArgs) Handles SubScreenII4Show.MouseLeftButtonDown
        Dim dragFE4Sub = DirectCast(sender, FrameworkElement)
        ' Record the current position of the mouse
        bnlOnDragDroping4SubScreenII = True
        pntViewLocalXY4SubScreenII = e.GetPosition(Nothing)
        ' Capture the mouse
        dragFE4Sub.CaptureMouse()
        ' Change the cursor
        dragFE4Sub.Cursor = Input.Cursors.Hand
        ' Prevent events firing in other elements
        e.Handled = True
    End Sub

    ''' <summary>
    ''' Adds the mouse movement since the last event to V副屏II坐标X/Y. The reference point is then
    ''' reset, so each event adds only its own step. For example, moving from 100 to 130 and then to
    ''' 150 adds 30 and then 20.
    ''' </summary>
    Private Sub SubScreenII4Show_MouseMove(sender As Object, e As MouseEventArgs) Handles SubScreenII4Show.MouseMove
        If V副屏IIUIIsLocked Then Exit Sub
        Dim pntCurrentXY = e.GetPosition(Nothing)
        If e.LeftButton = MouseButtonState.Pressed And bnlOnDragDroping4SubScreenII Then
            Dim offsetX As Double = pntCurrentXY.X - pntViewLocalXY4SubScreenII.X
            Dim offsetY As Double = pntCurrentXY.Y - pntViewLocalXY4SubScreenII.Y
            Dim new_Y As Double = V副屏II坐标Y + offsetY
            Dim new_X As Double = V副屏II坐标X + offsetX
            V副屏II坐标X = new_X
            V副屏II坐标Y = new_Y
            pntViewLocalXY4SubScreenII = e.GetPosition(Nothing)
        End If
    End Sub

    ''' <summary>
    ''' Ends the pan. Releasing capture lets other elements receive mouse events again.
    ''' </summary>
    Private Sub SubScreenII4Show_MouseLeftButtonUp(sender As Object, e As MouseButtonEventArgs) Handles SubScreenII4Show.MouseLeftButtonUp
        Dim dragFE4Sub = DirectCast(sender, FrameworkElement)
        bnlOnDragDroping4SubScreenII = False
        ' Release the mouse
        dragFE4Sub.ReleaseMouseCapture()
        ' Prevent events firing in other elements
        e.Handled = True
    End Sub

    ''' <summary>
    ''' Zooms both axes together. Each wheel unit changes the scale by 1/2000, so a normal notch of
    ''' 120 changes it by 0.06. Scrolling forward makes it smaller: a scale of 1.0 becomes 0.94.
    ''' </summary>
    Private Sub SubScreenII4Show_MouseWheel(sender As Object, e As MouseWheelEventArgs) Handles SubScreenII4Show.MouseWheel
        If V副屏IIUIIsLocked Then Exit Sub

        Dim dragFE4Sub = DirectCast(sender, FrameworkElement)
        Dim offset_Delta As Double = e.Delta / 2000.0R
        Dim new_Scale_XY As Double = V副屏IIX缩放 - offset_Delta
        ' A scale is applied only strictly between ScaleXMin and ScaleXMax; otherwise the wheel
        ' step is ignored. The same test and the same value are used for Y, so the two scales move
        ' together.
        If new_Scale_XY > ScaleXMin And new_Scale_XY < ScaleXMax Then
            V副屏IIX缩放 = new_Scale_XY
        End If
        If new_Scale_XY > ScaleXMin And new_Scale_XY < ScaleXMax Then
            V副屏IIY缩放 = new_Scale_XY
        End If
    End Sub

    ''' <summary>
    ''' Puts screen II back to the origin, with no rotation and a scale of 1.
    ''' </summary>
    Private Sub btn4Sub_ScreenIIResetView_Click(sender As Object, e As RoutedEventArgs) Handles btn4Sub_ScreenIIResetView.Click
        Me.V副屏II坐标X = 0
        Me.V副屏II坐标Y = 0
        Me.V副屏II旋转角度 = 0
        Me.V副屏IIX缩放 = 1.0R
        Me.V副屏IIY缩放 = 1.0R
    End Sub


    Private Sub btn4Sub_ScreenIILoadFile_Click(sender As Object, e As RoutedEventArgs) Handles btn4Sub_ScreenIILoadFile.Click
        Dim dlgOpenfile As New Microsoft.Win32.OpenFileDialog
        If dlgOpenfile.ShowDialog = True Then
            SubScrIILoadFileAndPlay(dlgOpenfile.FileName)
        End If
    End Sub

    ''' <summary>
    ''' Unchecking the toggle first fires its Unchecked handler, which pauses. The player is then
    ''' stopped and its source cleared.
    ''' </summary>
    Private Sub btn4Sub_ScreenIIStop_Click(sender As Object, e As RoutedEventArgs) Handles btn4Sub_ScreenIIStop.Click
        Tbtn4Sub_SldIIPlayPause.IsChecked = False
        MUE4SubSreenII.Stop()
        MUE4SubSreenII.Source = Nothing
    End Sub


    ''' <summary>
    ''' Loads a file on screen II and starts it. Setting IsChecked to False pauses the player
    ''' through the toggle handler, but only if the toggle was checked. Setting it to True at the
    ''' end fires Play once the new Source is set.
    ''' </summary>
    Private Sub SubScrIILoadFileAndPlay(ByVal StrFilePath As String)
        If StrFilePath Is Nothing Then
            Exit Sub
        End If
        Tbtn4Sub_SldIIPlayPause.IsChecked = False
        MUE4SubSreenII.Stop()

        V副屏IISourcePath = StrFilePath
        ' Files whose lowercase extension is not a key of FileExtensionsTable stay TOthers. Others
        ' get the 用户类型 column of the matching row.
        V副屏IISourceType = EnumTFileType.TOthers
        Dim FileExtensionOnNow As String = Path.GetExtension(V副屏IISourcePath).ToLower

        If DSSystem.Tables("FileExtensionsTable").Rows.Contains(FileExtensionOnNow) Then
            V副屏IISourceType = getTableData("FileExtensionsTable", FileExtensionOnNow, "用户类型")
        End If

        ' Pictures and GIFs hide the media controls. Every other type, TOthers included, shows
        ' them.
        Select Case V副屏IISourceType
            Case EnumTFileType.TPic
                V副屏IIMediaCtrlIsVisibility = False
            Case EnumTFileType.TGif
                V副屏IIMediaCtrlIsVisibility = False
            Case EnumTFileType.TVideo, EnumTFileType.TAudio
                V副屏IIMediaCtrlIsVisibility = True
            Case Else
                V副屏IIMediaCtrlIsVisibility = True
        End Select
        MUE4SubSreenII.Source = New Uri(V副屏IISourcePath)
        Tbtn4Sub_SldIIPlayPause.IsChecked = True

    End Sub

    ''' <summary>
    ''' Handles both Checked and Unchecked. A position equal to the duration means playback reached
    ''' the end; the Source is then assigned again so that Play starts over instead of staying at
    ''' the end.
    ''' </summary>
    Private Sub Tbtn4Sub_SldIIPlayPause_Checked(sender As Object, e As RoutedEventArgs) Handles Tbtn4Sub_SldIIPlayPause.Checked, Tbtn4Sub_SldIIPlayPause.Unchecked
        If Tbtn4Sub_SldIIPlayPause.IsChecked = True Then
            If MUE4SubSreenII.MediaDuration = MUE4SubSreenII.MediaPosition Then
                MUE4SubSreenII.Source = New Uri(V副屏IISourcePath)
            End If
            MUE4SubSreenII.Play()
        Else
            MUE4SubSreenII.Pause()
        End If
    End Sub

    Private Sub MUE4SubSreenII_MediaFailed(sender As Object, e As WPFMediaKit.DirectShow.MediaPlayers.MediaFailedEventArgs) Handles MUE4SubSreenII.MediaFailed
        showDebug("MediaFailed")
    End Sub

    ''' <summary>
    ''' Fills in the slider range and the file details once the media is open. The slider maximum is
    ''' the raw MediaDuration, the same unit that MediaPosition and the ValueChanged seek use.
    ''' </summary>
    Private Sub MUE4SubSreenII_MediaOpened(sender As Object, e As RoutedEventArgs) Handles MUE4SubSreenII.MediaOpened
        showDebug("MediaOpened")
        showDebug("file:" & MUE4SubSreenII.Source.ToString)
        Sub_SldII4AVPlayTime.Minimum = 0.0R
        Sub_SldII4AVPlayTime.Maximum = MUE4SubSreenII.MediaDuration
        ' Dividing by 10^4 treats MediaDuration as 100-nanosecond units. For example, 600,000,000
        ' gives 60,000 ms, shown as 00:01:00. A duration of zero, for example for a still image,
        ' shows an empty text.
        Dim dblDurationMS As Double = MUE4SubSreenII.MediaDuration / (10 ^ 4)
        Dim DurationTS As TimeSpan = TimeSpan.FromMilliseconds(dblDurationMS)
        Dim strDuration As String = CStr(IIf(0.0R = dblDurationMS, "", DurationTS.ToString("hh\:mm\:ss")))
        Sub_ScreenIIOnFileSpan.Text = strDuration

        ' Returns file size with appropriate unit
        Dim FileSizeSuffixes = {"B", "KB", "MB", "GB", "TB", "PB"}
        Dim i = 0, IncrValue As Double = 1024
        Dim strFileSize = ""
        ' Reads the length of the file from disk at V副屏IISourcePath, not from the player.
        Dim vFileSize As Double = New FileInfo(V副屏IISourcePath).Length
        While vFileSize >= IncrValue
            vFileSize = vFileSize / IncrValue
            i += 1
        End While

        ' Sizes are divided by 1024 until below 1024. For example, 1,536 bytes gives " [1.5 KB]".
        ' A zero-byte file gives " [0 B]".
        strFileSize = String.Format(" [{0:0.##}", vFileSize) & " " & FileSizeSuffixes(i) & "]"

        Sub_ScreenIIOnFileName.Text = Path.GetFileName(V副屏IISourcePath)
        Sub_ScreenIIOnFileSize.Text = strFileSize

        Dim szInPixelnp As System.Drawing.Size = New System.Drawing.Size(MUE4SubSreenII.NaturalVideoWidth, MUE4SubSreenII.NaturalVideoHeight)

        ' Media without video reports a width of 0 and shows no size. Otherwise the text reads,
        ' for example, 1920x1080.
        Dim strPixelWH = CStr(IIf(0 = szInPixelnp.Width, "", CStr(szInPixelnp.Width) & "x" & CStr(szInPixelnp.Height)))
        Sub_ScreenIIOnFileHW.Text = strPixelWH
    End Sub

    ''' <summary>
    ''' With Cycle checked, pictures, GIFs and videos reload and play again, while audio and other
    ''' types simply stop. With Cycle unchecked, GIFs still loop, and anything else unchecks the
    ''' toggle, which pauses through its handler.
    ''' </summary>
    Private Sub MUE4SubSreenII_MediaEnded(sender As Object, e As RoutedEventArgs) Handles MUE4SubSreenII.MediaEnded
        If Tbtn4SubScrIICycle.IsChecked Then
            showDebug("MediaEnded")
            Select Case V副屏IISourceType
                Case EnumTFileType.TPic, EnumTFileType.TGif, EnumTFileType.TVideo
                    MUE4SubSreenII.Source = New Uri(V副屏IISourcePath)
                    Tbtn4Sub_SldIIPlayPause.IsChecked = True
                Case Else
            End Select
        Else
            If V副屏IISourceType = EnumTFileType.TGif Then
                MUE4SubSreenII.Source = New Uri(V副屏IISourcePath)
                Tbtn4Sub_SldIIPlayPause.IsChecked = True
            Else
                Tbtn4Sub_SldIIPlayPause.IsChecked = False
            End If
        End If
    End Sub
#End Region

#Region " 截取选择屏 控制部分 "


    ''' <summary>
    ''' Builds the choice lists used by the clipping board. The extension list is shared by both
    ''' format combo boxes. It also copies the stored output selection V截取屏OutTypeSelected into
    ''' CV截取屏OutItemString, which EndClippingScreen later writes back.
    ''' </summary>
    Private Sub IniClippingScreen()
        CVVideoExtender = New List(Of String)({".mp4", ".avi", ".mkv", ".mov", ".wmv"})
        CVList截取屏Img2Out = New List(Of String)({"图片"})
        CVList截取屏Gif2Out = New List(Of String)({"GIF", "视频"})
        CVList截取屏Video2Out = New List(Of String)({"当前图", "帧列图", "GIF", "视频", "音频"})
        CVList截取屏Audio2Out = New List(Of String)({"音频", "人声"})
        CVList截取屏Txt2Out = New List(Of String)({"文本"})
        CVList截取屏Other2Out = New List(Of String)({""})
        ' Item 0 is empty: CmbBox4DefineTimeLength_SelectionChanged goes back to it after each choice.
        CVList截取屏DefTimeLength = New List(Of String)({"", "全长", "1s", "2s", "3s", "9s", "10s", "13s", "1min"})
        Dim nUserChoices = V截取屏OutTypeSelected
        CV截取屏OutItemString = nUserChoices
        V截取屏ShowCFGP_CtrlP = True
        CboBox4GIFOutputVideoFormat.ItemsSource = CVVideoExtender
        CboBox4VideoFormat.ItemsSource = CVVideoExtender
        CmbBox4DefineTimeLength.ItemsSource = CVList截取屏DefTimeLength
    End Sub

    ''' <summary>
    ''' Writes the selection made while the board was open back into the persisted value. It is the
    ''' counterpart of IniClippingScreen.
    ''' </summary>
    Private Sub EndClippingScreen()
        V截取屏OutTypeSelected = CV截取屏OutItemString
    End Sub

    ''' <summary>
    ''' Ignored until bnlFlag4StillNotBegin is cleared. Each time the board becomes visible, the
    ''' Original option is selected. Unless the show mode is already 1, the mode is forced to 0 and
    ''' the show-mode button handler is run.
    ''' </summary>
    Private Sub Grid4ClippingScreenBoard_IsVisibleChanged(sender As Object, e As DependencyPropertyChangedEventArgs) Handles Grid4ClippingScreenBoard.IsVisibleChanged
        If Not (bnlFlag4StillNotBegin) Then
            If Grid4ClippingScreenBoard.Visibility = Visibility.Visible Then
                RadB4Original.IsChecked = True
                If 1 <> VCImageShowMode Then
                    VCImageShowMode = 0
                    Btn4ImageShowMode_Click(Nothing, Nothing)
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Converts the WinForms dialog color channel by channel into a WPF Color. It stores that
    ''' color's string form, #AARRGGBB, in V截取屏Color4Rect.
    ''' </summary>
    Private Sub Bdr4CSRectColor_PreviewMouseLeftButtonDown(sender As Object, e As MouseButtonEventArgs) Handles Bdr4CSRectColor.PreviewMouseLeftButtonDown
        Dim dlgCmnColor4CSR = New System.Windows.Forms.ColorDialog
        dlgCmnColor4CSR.FullOpen = True
        dlgCmnColor4CSR.AllowFullOpen = True
        dlgCmnColor4CSR.AnyColor = True

        If dlgCmnColor4CSR.ShowDialog = Forms.DialogResult.OK Then
            Dim mediaClr = Media.Color.FromArgb(dlgCmnColor4CSR.Color.A, dlgCmnColor4CSR.Color.R, dlgCmnColor4CSR.Color.G, dlgCmnColor4CSR.Color.B)
            V截取屏Color4Rect = mediaClr.ToString
        End If
    End Sub

    ''' <summary>
    ''' Starts moving the clipping rectangle unless it is locked. MouseMove works from
    ''' pntViewLocalXY4SRX, which is in root coordinates. The window-relative and element-relative
    ''' points are stored as well.
    ''' </summary>
    Private Sub Grid4ClippingScreen_MouseLeftButtonDown(ByVal sender As Object, ByVal e As MouseButtonEventArgs) Handles Grid4ClippingScreenBoard.MouseLeftButtonDown
        If V截取屏ShowIsLocked Then Exit Sub

        Dim dragFE4CS = DirectCast(sender, FrameworkElement)
        ' Record the current position of the mouse
        bnlOnDragDroping4M = True
        pntWinLocalXY = e.GetPosition(Me)
        pntViewLocalXY = e.GetPosition(dragFE4CS)
        pntViewLocalXY4SRX = e.GetPosition(Nothing)
        ' Capture the mouse
        dragFE4CS.CaptureMouse()
        ' Change the cursor
        dragFE4CS.Cursor = Input.Cursors.Hand
        ' Prevent events firing in other elements
        e.Handled = True
    End Sub

    Private Sub Grid4ClippingScreen_MouseLeftButtonUp(sender As Object, e As MouseButtonEventArgs) Handles Grid4ClippingScreenBoard.MouseLeftButtonUp
        Dim dragFE4CS = DirectCast(sender, FrameworkElement)

        bnlOnDragDroping4M = False
        ' Release the mouse
        dragFE4CS.ReleaseMouseCapture()

        ' Prevent events firing in other elements
        e.Handled = True
    End Sub

    ''' <summary>
    ''' Leaving the board ends the drag, so a later move without a new press does nothing.
    ''' </summary>
    Private Sub Grid4ClippingScreen_MouseLeave(sender As Object, e As MouseEventArgs) Handles Grid4ClippingScreenBoard.MouseLeave
        bnlOnDragDroping4M = False
    End Sub

    ''' <summary>
    ''' Moves the rectangle by the mouse step but keeps it inside the displayed file element. That
    ''' element's bounds are its top-left corner translated into window coordinates, plus its actual
    ''' size times the combined-screen scale.
    ''' </summary>
    Private Sub Grid4ClippingScreen_MouseMove(sender As Object, e As MouseEventArgs) Handles Grid4ClippingScreenBoard.MouseMove
        If TheFileNow Is Nothing Then Exit Sub
        If V截取屏ShowIsLocked Then Exit Sub

        Dim dragFE4CS = DirectCast(sender, FrameworkElement)
        Dim pntCurrentXY = e.GetPosition(Nothing)

        If e.LeftButton = MouseButtonState.Pressed And bnlOnDragDroping4M Then
            Dim offsetX As Double = pntCurrentXY.X - pntViewLocalXY4SRX.X
            Dim offsetY As Double = pntCurrentXY.Y - pntViewLocalXY4SRX.Y
            Dim new_Y As Double = V截取屏坐标Y + offsetY
            Dim new_X As Double = V截取屏坐标X + offsetX
            ' For example, with the element at (40,40), ActualHeight 200, a Y scale of 1.5 and H
            ' of 100, the bottom limit is 40 + 300 = 340. A requested Y of 260 would reach 360, so
            ' Y is pinned to 240.
            Dim nPntBoundary = TheFileNowFE.TranslatePoint(New Point(0, 0), Me)
            If new_Y < nPntBoundary.Y Then
                V截取屏坐标Y = nPntBoundary.Y
            Else
                If new_Y + V截取屏H > nPntBoundary.Y + (TheFileNowFE.ActualHeight) * (V联合显示屏Y缩放) Then
                    V截取屏坐标Y = nPntBoundary.Y + (TheFileNowFE.ActualHeight) * (V联合显示屏Y缩放) - V截取屏H
                Else
                    V截取屏坐标Y = new_Y
                End If
            End If
            If new_X < nPntBoundary.X Then
                V截取屏坐标X = nPntBoundary.X
            Else
                If new_X + V截取屏W > nPntBoundary.X + (TheFileNowFE.ActualWidth) * V联合显示屏X缩放 Then
                    V截取屏坐标X = nPntBoundary.X + (TheFileNowFE.ActualWidth) * V联合显示屏X缩放 - V截取屏W
                Else
                    V截取屏坐标X = new_X
                End If
            End If
            pntViewLocalXY4SRX = e.GetPosition(Nothing)
        End If

    End Sub

    ''' <summary>
    ''' Bound to Click, so it runs both when the toggle is checked and when it is unchecked. Either
    ''' way it stretches the rectangle over the whole file element.
    ''' </summary>
    Private Sub tglBtn4CSB_FullView_Checked(sender As Object, e As RoutedEventArgs) Handles tglBtn4CSB_FullView.Click
        If Not (TheFileNow Is Nothing) Then SetCSFullViewRange()
    End Sub

    ''' <summary>
    ''' Maps the current file's display type to the control that shows it. Types not listed return
    ''' Nothing.
    ''' </summary>
    Private Function GetTheFileNowsViewElement() As FrameworkElement
        Dim datgrd As FrameworkElement = Nothing
        Select Case TheFileNow.FEnumFileShowType
            Case EnumTDisplayScreenIndex.TIMG4Pic
                datgrd = Img4UV_SingleImage
            Case EnumTDisplayScreenIndex.TME4AV
                datgrd = ME4UDAVPlayNow
            Case EnumTDisplayScreenIndex.TDF4Txt
                datgrd = Txt4UV_FileViewer
            Case Else
        End Select
        Return datgrd
    End Function
    ''' <summary>
    ''' Makes the rectangle cover the whole scaled file element, starting at its top-left corner in
    ''' window coordinates.
    ''' </summary>
    Private Sub SetCSFullViewRange()
        Dim nPntBoundary = TheFileNowFE.TranslatePoint(New Point(0, 0), Me)
        V截取屏坐标X = nPntBoundary.X
        V截取屏坐标Y = nPntBoundary.Y
        V截取屏W = (TheFileNowFE.ActualWidth) * V联合显示屏X缩放
        V截取屏H = (TheFileNowFE.ActualHeight) * V联合显示屏Y缩放
    End Sub


    ''' <summary>
    ''' Nudges a pixel text box by whole steps. Integer division of the wheel delta by 100 turns a
    ''' 120 notch into +1 and -120 into -1. It runs only while the box has keyboard focus and holds
    ''' a number. The new text then raises TextChanged, which moves the rectangle.
    ''' </summary>
    Private Sub TxtBox4Pixel_X_MouseWheel(sender As Object, e As MouseWheelEventArgs) Handles TxtBox4Pixel_X.MouseWheel, TxtBox4Pixel_Y.MouseWheel, TxtBox4Pixel_W.MouseWheel, TxtBox4Pixel_H.MouseWheel
        Dim csTbox = DirectCast(sender, TextBox)
        Dim intZoomLevel = e.Delta \ 100
        If csTbox.IsSelectionActive And Not csTbox.Text Is Nothing And IsNumeric(csTbox.Text) Then
            Dim vInt = CInt(csTbox.Text)
            csTbox.Text = (vInt + intZoomLevel).ToString
        End If
    End Sub

    ''' <summary>
    ''' Turns typed pixel X into a rectangle position. bnlSCDirtyFlag4mouse blocks all such updates,
    ''' while bnlSCDirtyFlag4code skips exactly one change and clears itself. This lets code write
    ''' the box without feeding the value back.
    ''' </summary>
    Private Sub TxtBox4Pixel_X_TextChanged(sender As Object, e As TextChangedEventArgs) Handles TxtBox4Pixel_X.TextChanged
        Dim csTbox = DirectCast(sender, TextBox)

        If bnlSCDirtyFlag4mouse Then
            Exit Sub
        End If

        If bnlSCDirtyFlag4code Then
            bnlSCDirtyFlag4code = False
            Exit Sub
        End If

        If Not (TheFileNowFE Is Nothing) AndAlso IsNumeric(csTbox.Text) Then
            Dim vCsInt = CInt(csTbox.Text)
            Dim nPntBoundary = TheFileNowFE.TranslatePoint(New Point(0, 0), Me)
            ' The pixel value is divided by PixBuffer4W and added to the element's left edge. For
            ' example, if PixBuffer4W is 2, typing 200 puts the rectangle 100 units right of the
            ' edge.
            V截取屏坐标X = nPntBoundary.X + vCsInt / PixBuffer4W
        End If
    End Sub

    Private Sub TxtBox4Pixel_Y_TextChanged(sender As Object, e As TextChangedEventArgs) Handles TxtBox4Pixel_Y.TextChanged
        If bnlSCDirtyFlag4mouse Then
            Exit Sub
        End If

        If bnlSCDirtyFlag4code Then
            bnlSCDirtyFlag4code = False
            Exit Sub
        End If
        If Not (TheFileNowFE Is Nothing) AndAlso IsNumeric(DirectCast(sender, TextBox).Text) Then
            Dim vCsInt = CInt(DirectCast(sender, TextBox).Text)
            Dim nPntBoundary = TheFileNowFE.TranslatePoint(New Point(0, 0), Me)
            ' Same conversion as for X, using PixBuffer4H and the element's top edge.
            V截取屏坐标Y = nPntBoundary.Y + vCsInt / PixBuffer4H
        End If
    End Sub

    Private Sub TxtBox4Pixel_W_TextChanged(sender As Object, e As TextChangedEventArgs) Handles TxtBox4Pixel_W.TextChanged

        If bnlSCDirtyFlag4mouse Then
            Exit Sub
        End If

        If bnlSCDirtyFlag4code Then
            bnlSCDirtyFlag4code = False
            Exit Sub
        End If
        If Not (TheFileNowFE Is Nothing) AndAlso IsNumeric(DirectCast(sender, TextBox).Text) Then
            Dim vCsInt = CInt(DirectCast(sender, TextBox).Text)
            ' Width has no origin offset; only the pixel-to-view divisor is applied. No bound or
            ' minimum is enforced here, unlike in the drag handlers.
            V截取屏W = vCsInt / PixBuffer4W
        End If
    End Sub

    Private Sub TxtBox4Pixel_H_TextChanged(sender As Object, e As TextChangedEventArgs) Handles TxtBox4Pixel_H.TextChanged
        If bnlSCDirtyFlag4mouse Then
            Exit Sub
        End If

        If bnlSCDirtyFlag4code Then
            bnlSCDirtyFlag4code = False
            Exit Sub
        End If
        If Not (TheFileNowFE Is Nothing) AndAlso IsNumeric(DirectCast(sender, TextBox).Text) Then
            Dim vCsInt = CInt(DirectCast(sender, TextBox).Text)
            V截取屏H = vCsInt / PixBuffer4H
        End If
    End Sub


    ''' <summary>
    ''' Shared by the resize thumbs: orange while dragging, blue after release.
    ''' </summary>
    Private Sub onDragStarted(sender As Object, e As DragStartedEventArgs)
        DirectCast(sender, Primitives.Thumb).Background = Brushes.Orange
    End Sub

    Private Sub onDragCompleted(sender As Object, e As DragCompletedEventArgs)
        DirectCast(sender, Primitives.Thumb).Background = Brushes.Blue
    End Sub

    ''' <summary>
    ''' Moves the top edge while the bottom edge stays put. If the edge would go above the element,
    ''' Y is pinned to the boundary and the height grows by the distance Y actually moved. For
    ''' example, Y=50, H=100, a boundary of 40 and a change of -20 give Y=40 and H=110, so the
    ''' bottom stays at 150.
    ''' </summary>
    Private Sub onTopDragDelta(ByVal sender As Object, ByVal e As DragDeltaEventArgs)
        If V截取屏ShowIsLocked Then Exit Sub

        Dim dblDifferY As Double
        Dim new_Y As Double = V截取屏坐标Y + e.VerticalChange
        Dim new_H As Double = V截取屏H - e.VerticalChange
        Dim nPntBoundary = TheFileNowFE.TranslatePoint(New Point(0, 0), Me)
        If new_Y < nPntBoundary.Y Then
            dblDifferY = V截取屏坐标Y - nPntBoundary.Y
            V截取屏坐标Y = nPntBoundary.Y
            V截取屏H = V截取屏H + dblDifferY
        Else
            ' If the height would drop below the board's MinHeight, the top moves down only as far
            ' as the minimum allows. For example, H=60, MinHeight=50 and a change of +20 give Y+10
            ' and H=50, so the bottom is unchanged.
            If new_H < Grid4ClippingScreenBoard.MinHeight Then
                dblDifferY = V截取屏H - Grid4ClippingScreenBoard.MinHeight
                V截取屏坐标Y = V截取屏坐标Y + dblDifferY
                V截取屏H = Grid4ClippingScreenBoard.MinHeight
            Else
                V截取屏坐标Y = new_Y
                V截取屏H = V截取屏H - e.VerticalChange
            End If
        End If
    End Sub

    ''' <summary>
    ''' Horizontal counterpart of onTopDragDelta: the left edge is clamped to the element's left
    ''' boundary and to MinWidth, and the right edge stays fixed.
    ''' </summary>
    Private Sub onLeftDragDelta(ByVal sender As Object, ByVal e As DragDeltaEventArgs)
        If V截取屏ShowIsLocked Then Exit Sub
        Dim dblDifferX As Double
        Dim new_X As Double = V截取屏坐标X + e.HorizontalChange
        Dim new_W As Double = V截取屏W - e.HorizontalChange
        Dim nPntBoundary = TheFileNowFE.TranslatePoint(New Point(0, 0), Me)
        If new_X < nPntBoundary.X Then
            dblDifferX = V截取屏坐标X - nPntBoundary.X
            V截取屏坐标X = nPntBoundary.X
            V截取屏W = V截取屏W + dblDifferX
        Else
            If new_W < Grid4ClippingScreenBoard.MinWidth Then
                dblDifferX = V截取屏W - Grid4ClippingScreenBoard.MinWidth
                V截取屏坐标X = V截取屏坐标X + dblDifferX
                V截取屏W = Grid4ClippingScreenBoard.MinWidth
            Else
                V截取屏坐标X = new_X
                V截取屏W = V截取屏W - e.HorizontalChange
            End If
        End If
    End Sub

    ''' <summary>
    ''' Moves the right edge while X stays fixed. Past the scaled right boundary, W is set so the
    ''' right edge lands exactly on it. For example, X=100, W=200 and a boundary of 350 give W=250.
    ''' </summary>
    Private Sub onRightDragDelta(ByVal sender As Object, ByVal e As DragDeltaEventArgs)
        If V截取屏ShowIsLocked Then Exit Sub
        Dim new_W As Double = V截取屏W + e.HorizontalChange
        Dim dblDifferW As Double
        Dim nPntBoundary = TheFileNowFE.TranslatePoint(New Point(0, 0), Me)
        If V截取屏坐标X + new_W > nPntBoundary.X + (TheFileNowFE.ActualWidth) * V联合显示屏X缩放 Then
            dblDifferW = nPntBoundary.X + (TheFileNowFE.ActualWidth) * V联合显示屏X缩放 - (V截取屏坐标X + V截取屏W)
            V截取屏W = V截取屏W + dblDifferW
        Else
            If new_W < Grid4ClippingScreenBoard.MinWidth Then
                V截取屏W = Grid4ClippingScreenBoard.MinWidth
            Else
                V截取屏W = new_W
            End If
        End If
    End Sub

    ''' <summary>
    ''' Vertical counterpart of onRightDragDelta: the bottom edge is limited by the scaled element
    ''' height and by MinHeight.
    ''' </summary>
    Private Sub onBottomDragDelta(ByVal sender As Object, ByVal e As DragDeltaEventArgs)
        If V截取屏ShowIsLocked Then Exit Sub

        Dim new_H As Double = V截取屏H + e.VerticalChange
        Dim nPntBoundary = TheFileNowFE.TranslatePoint(New Point(0, 0), Me)
        If V截取屏坐标Y + new_H > nPntBoundary.Y + (TheFileNowFE.ActualHeight) * V联合显示屏Y缩放 Then
            Dim dblDifferH As Double = nPntBoundary.Y + (TheFileNowFE.ActualHeight) * V联合显示屏Y缩放 - (V截取屏坐标Y + V截取屏H)
            V截取屏H = V截取屏H + dblDifferH
        Else
            If new_H < Grid4ClippingScreenBoard.MinHeight Then
                V截取屏H = Grid4ClippingScreenBoard.MinHeight
            Else
                V截取屏H = new_H
            End If
        End If
    End Sub

    ''' <summary>
    ''' Combines the top-edge and left-edge rules. Each axis is clamped on its own, so hitting one
    ''' limit does not stop movement on the other.
    ''' </summary>
    Private Sub OnTopLeft_DragDelta(sender As Object, e As Primitives.DragDeltaEventArgs)
        If V截取屏ShowIsLocked Then Exit Sub
        Dim new_X As Double = V截取屏坐标X + e.HorizontalChange
        Dim new_Y As Double = V截取屏坐标Y + e.VerticalChange
        Dim new_H As Double = V截取屏H - e.VerticalChange
        Dim new_W As Double = V截取屏W - e.HorizontalChange
        Dim dblDifferX As Double
        Dim dblDifferY As Double
        Dim nPntBoundary = TheFileNowFE.TranslatePoint(New Point(0, 0), Me)
        If new_Y < nPntBoundary.Y Then
            dblDifferY = V截取屏坐标Y - nPntBoundary.Y
            V截取屏坐标Y = nPntBoundary.Y
            V截取屏H = V截取屏H + dblDifferY
        Else
            If new_H < Grid4ClippingScreenBoard.MinHeight Then
                dblDifferY = V截取屏H - Grid4ClippingScreenBoard.MinHeight
                V截取屏坐标Y = V截取屏坐标Y + dblDifferY
                V截取屏H = Grid4ClippingScreenBoard.MinHeight
            Else
                V截取屏坐标Y = new_Y
                V截取屏H = V截取屏H - e.VerticalChange
            End If
        End If

        If new_X < nPntBoundary.X Then
            dblDifferX = V截取屏坐标X - nPntBoundary.X
            V截取屏坐标X = nPntBoundary.X
            V截取屏W = V截取屏W + dblDifferX
        Else
            If new_W < Grid4ClippingScreenBoard.MinWidth Then
                dblDifferX = V截取屏W - Grid4ClippingScreenBoard.MinWidth
                V截取屏坐标X = V截取屏坐标X + dblDifferX
                V截取屏W = Grid4ClippingScreenBoard.MinWidth
            Else
                V截取屏坐标X = new_X
                V截取屏W = V截取屏W - e.HorizontalChange
            End If
        End If
    End Sub

    ''' <summary>
    ''' Top-edge rule on Y combined with right-edge rule on width. The width test uses X, which this
    ''' handler never changes.
    ''' </summary>
    Private Sub OnTopRight_DragDelta(sender As Object, e As Primitives.DragDeltaEventArgs)
        If V截取屏ShowIsLocked Then Exit Sub

        Dim new_W As Double = V截取屏W + e.HorizontalChange
        Dim new_Y As Double = V截取屏坐标Y + e.VerticalChange
        Dim new_H As Double = V截取屏H - e.VerticalChange
        Dim dblDifferY As Double
        Dim dblDifferW As Double
        Dim nPntBoundary = TheFileNowFE.TranslatePoint(New Point(0, 0), Me)
        If new_Y < nPntBoundary.Y Then
            dblDifferY = V截取屏坐标Y - nPntBoundary.Y
            V截取屏坐标Y = nPntBoundary.Y
            V截取屏H = V截取屏H + dblDifferY
        Else
            If new_H < Grid4ClippingScreenBoard.MinHeight Then
                dblDifferY = V截取屏H - Grid4ClippingScreenBoard.MinHeight
                V截取屏坐标Y = V截取屏坐标Y + dblDifferY
                V截取屏H = Grid4ClippingScreenBoard.MinHeight
            Else
                V截取屏坐标Y = new_Y
                V截取屏H = V截取屏H - e.VerticalChange
            End If
        End If

        If V截取屏坐标X + new_W > nPntBoundary.X + (TheFileNowFE.ActualWidth) * V联合显示屏X缩放 Then
            dblDifferW = nPntBoundary.X + (TheFileNowFE.ActualWidth) * V联合显示屏X缩放 - (V截取屏坐标X + V截取屏W)
            V截取屏W = V截取屏W + dblDifferW
        Else
            If new_W < Grid4ClippingScreenBoard.MinWidth Then
                V截取屏W = Grid4ClippingScreenBoard.MinWidth
            Else
                V截取屏W = new_W
            End If
        End If
    End Sub

    ''' <summary>
    ''' Bottom-edge rule on height combined with left-edge rule on X and width. The height is
    ''' settled first, but the two axes do not depend on each other.
    ''' </summary>
    Private Sub OnBottomLeft_DragDelta(sender As Object, e As Primitives.DragDeltaEventArgs)
        If V截取屏ShowIsLocked Then Exit Sub

        Dim new_X As Double = V截取屏坐标X + e.HorizontalChange
        Dim new_W As Double = V截取屏W - e.HorizontalChange
        Dim new_H As Double = V截取屏H + e.VerticalChange
        Dim dblDifferX As Double
        Dim dblDifferH As Double

        Dim nPntBoundary = TheFileNowFE.TranslatePoint(New Point(0, 0), Me)
        If V截取屏坐标Y + new_H > nPntBoundary.Y + (TheFileNowFE.ActualHeight) * V联合显示屏Y缩放 Then
            dblDifferH = nPntBoundary.Y + (TheFileNowFE.ActualHeight) * V联合显示屏Y缩放 - (V截取屏坐标Y + V截取屏H)
            V截取屏H = V截取屏H + dblDifferH
        Else
            If new_H < Grid4ClippingScreenBoard.MinHeight Then
                V截取屏H = Grid4ClippingScreenBoard.MinHeight
            Else
                V截取屏H = new_H
            End If
        End If

        If new_X < nPntBoundary.X Then
            dblDifferX = V截取屏坐标X - nPntBoundary.X
            V截取屏坐标X = nPntBoundary.X
            V截取屏W = V截取屏W + dblDifferX
        Else
            If new_W < Grid4ClippingScreenBoard.MinWidth Then
                dblDifferX = V截取屏W - Grid4ClippingScreenBoard.MinWidth
                V截取屏坐标X = V截取屏坐标X + dblDifferX
                V截取屏W = Grid4ClippingScreenBoard.MinWidth
            Else
                V截取屏坐标X = new_X
                V截取屏W = V截取屏W - e.HorizontalChange
            End If
        End If
    End Sub

#End Region
End Class
