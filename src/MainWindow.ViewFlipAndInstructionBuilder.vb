' Drives the second screen's media player, resets the views' positions and scales, builds clipping
' and flip tasks, and runs an instruction editor that shows each word as a toolbar in a tray. A
' timer tick copies the player position into a time slider. A shared flag stops the slider's
' change handler from seeking back to that same position. A drag flag stops the tick while the
' user holds the thumb. The clipping and flip buttons both look up the executor for one section
' name, read its command text, note and output path, and queue an XML task item. In the editor,
' selecting a grid row splits its word column into toolbars; adding, deleting or clicking a word
' rebuilds the joined text from the toolbars' band order and writes it back into the row.
Imports System.ComponentModel
Imports System.IO
Imports System.Runtime.InteropServices
Imports System.Windows
Imports System.Windows.Threading
Imports System.Xml
Imports Microsoft.Win32
Imports System.Windows.Media
Imports System.Data
Imports System.Windows.Controls.Primitives
Imports System.Windows.Media.Animation
Imports System.Windows.Controls
Imports System.Windows.Input
Imports System.Linq

Partial Public Class MainWindow
    Inherits Window


    ''' <summary>
    ''' 定时操作进度条
    ''' </summary>
    Private Sub SubAVProgress_Tick(sender As Object, e As EventArgs)
        ' While the user drags the slider the tick does nothing, so the timer does not move the
        ' thumb from under the mouse.
        If Not bnlSubUserIsOn Then
            ' Set before the slider is written, so that Sub_Sld4AVPlayTime_ValueChanged can tell
            ' the change came from the timer and does not seek the player to the position it just
            ' reported.
            bnlFlag4SubAVTick = True
            ' Static keeps the value across ticks, so one GIF position is shared by every GIF
            ' shown on the second screen and carries over from one file to the next.
            Static dblGifPosition As Double = 0
            Select Case V副屏SourceType
                Case EnumTFileType.TVideo, EnumTFileType.TAudio
                    Sub_Sld4AVPlayTime.Value = Sub_ME4AVPlayNow.Position.TotalSeconds
                Case EnumTFileType.TGif
                    '替换方案
                    If 3 < dblGifPosition Then
                        dblGifPosition = 0.1
                    Else
                        dblGifPosition += 0.1
                    End If
                    Sub_ME4AVPlayNow.Position = TimeSpan.FromSeconds(dblGifPosition)
            End Select
            ' Cleared here too for ticks that raised no ValueChanged, as with GIFs or an unchanged
            ' slider value, so a later user seek is not swallowed.
            bnlFlag4SubAVTick = False
        End If
    End Sub

    Private Sub Sub_ME4AVPlayNow_MediaOpened(sender As Object, e As RoutedEventArgs) Handles Sub_ME4AVPlayNow.MediaOpened

        ' The slider range becomes the media length in seconds. Without a known duration, the
        ' maximum and the length text keep their previous values.
        Sub_Sld4AVPlayTime.Minimum = 0
        If Sub_ME4AVPlayNow.NaturalDuration.HasTimeSpan Then
            Sub_Sld4AVPlayTime.Maximum = Sub_ME4AVPlayNow.NaturalDuration.TimeSpan.TotalSeconds
            Dim dblTimeLength = Sub_ME4AVPlayNow.NaturalDuration.TimeSpan.TotalSeconds
            Dim tsFileNowTimeLength As TimeSpan = TimeSpan.FromSeconds(dblTimeLength)
            ' A zero length leaves the text empty; otherwise, for example, 3725 s shows as
            ' 01:02:05.
            Sub_ScreenOnFileSpan.Text = IIf(0 = dblTimeLength, "", tsFileNowTimeLength.ToString("hh\:mm\:ss"))

        End If


        Dim suffixes As String() = {"B", "KB", "MB", "GB", "TB", "PB"} '定义文件大小单位数组
        Dim i = 0
        Dim num As Double = 1024
        Dim result = ""
        ' The size is read from the file on disk, so the path in V副屏SourcePath must still point to
        ' an existing file when the media opens.
        Dim fi As New IO.FileInfo(V副屏SourcePath)
        Dim doubleLength As Double = fi.Length
        ' Divides by 1024 until the value is under 1024, moving one unit up each time. For
        ' example, 1,572,864 bytes gives 1.5 and " [1.5 MB]", and a zero-byte file " [0 B]".
        While doubleLength >= num
            doubleLength = doubleLength / num
            i += 1
        End While

        ' The format "0.##" keeps at most two decimals and drops trailing zeros, so 1.50 shows as
        ' 1.5 and 2.00 shows as 2.
        result = " [" & doubleLength.ToString("0.##") & " " & suffixes(i) & "]"
        Sub_ScreenOnFileName.Text = Path.GetFileName(V副屏SourcePath)
        Sub_ScreenOnFileSize.Text = result

        ' The natural width and height are zero when there is no video track, as for audio, which
        ' leaves the text empty; 1920 by 1080 gives "1920x1080".
        Dim size4file As System.Drawing.Size = New System.Drawing.Size(Me.Sub_ME4AVPlayNow.NaturalVideoWidth, Me.Sub_ME4AVPlayNow.NaturalVideoHeight)
        Sub_ScreenOnFileHW.Text = IIf(size4file.Width = 0, "", size4file.Width & "x" & size4file.Height)
    End Sub


    Private Sub Sub_ME4AVPlayNow_MediaEnded(sender As Object, e As RoutedEventArgs) Handles Sub_ME4AVPlayNow.MediaEnded
        ' Stop rewinds to the start, so the Play that follows with repeat on restarts from the
        ' beginning; without repeat the player rests at position zero.
        Sub_ME4AVPlayNow.Stop()
        If V副屏IsPlayRepeat Then Sub_ME4AVPlayNow.Play()
    End Sub


    Private Sub Sub_ME4AVPlayNow_MediaFailed(sender As Object, e As ExceptionRoutedEventArgs) Handles Sub_ME4AVPlayNow.MediaFailed
        ' Shows the player's own error text, followed by a note that a decoder is missing.
        MessageBox.Show(e.ErrorException.Message &
                    vbCrLf &
                    "缺少解码器无法播放。请安装类似K-Lite_Codec万能解码器的解码器。该文件可以自行去其网站下载安装，也可以在程序包中找到该文件执行安装。",
                    "缺少解码器",
                    MessageBoxButton.OK,
                    MessageBoxImage.Exclamation)
    End Sub


    Private Sub Sld4SubAVPlayTime_DragStarted(sender As Object, e As DragStartedEventArgs)
        ' Makes SubAVProgress_Tick skip its updates while the thumb is held.
        bnlSubUserIsOn = True
    End Sub

    Private Sub Sld4SubAVPlayTime_DragCompleted(sender As Object, e As DragCompletedEventArgs)
        ' Lets the tick resume moving the slider.
        bnlSubUserIsOn = False
    End Sub

    Private Sub Sub_Sld4AVPlayTime_ValueChanged(sender As Object, e As RoutedPropertyChangedEventArgs(Of Double)) Handles Sub_Sld4AVPlayTime.ValueChanged
        ' A change made by the tick is consumed here: the flag is cleared and no seek happens. Any
        ' other change, such as a drag or a click on the track, moves the player to the slider
        ' value in seconds.
        If bnlFlag4SubAVTick Then
            bnlFlag4SubAVTick = False
            Exit Sub
        End If

        Sub_ME4AVPlayNow.Position = TimeSpan.FromSeconds(Sub_Sld4AVPlayTime.Value)
    End Sub

    Private Sub Tbtn4BKmusicPlayPause_Checked(sender As Object, e As RoutedEventArgs) Handles Tbtn4BKmusicPlayPause.Checked, Tbtn4BKmusicPlayPause.Unchecked
        ' Plays only when the second screen is visible and the toggle is checked. A hidden screen
        ' always pauses, whichever way the toggle moved.
        If V副屏IsVisibility Then
            If Tbtn4BKmusicPlayPause.IsChecked Then
                Sub_ME4AVPlayNow.Play()
            Else '=0 未检测到，未选中
                Sub_ME4AVPlayNow.Pause()
            End If
        Else
            Sub_ME4AVPlayNow.Pause()
        End If
    End Sub

    Private Sub Btn4SubScrn_ClearCount_Click(sender As Object, e As RoutedEventArgs) Handles Btn4SubScrn_ClearCount.Click
        ' Adds the current count to the running total before zeroing it, so nothing is lost; a
        ' total of 10 and a current count of 3 become 13 and 0.
        Me.V副屏Number4AllHaveDone += V副屏Number4Done
        V副屏Number4Done = 0
    End Sub

    Private Sub SetDefaultLocationState()
        ' Puts the joint view back at the origin, with unit scale and no rotation.
        V联合显示屏坐标X = 0
        V联合显示屏坐标Y = 0
        V联合显示屏X缩放 = 1
        V联合显示屏Y缩放 = 1
        V联合显示屏旋转角度 = 0
    End Sub

    Private Sub Grid4CenterCtrBoard_MouseEnter(sender As Object, e As System.Windows.Input.MouseEventArgs) Handles Grid4CenterCtrBoard.MouseEnter
        ' While the lock radio button is checked, the event is marked handled, so later handlers
        ' that ignore handled events do not react to the pointer.
        If Me.RadB4CenterCtrLocked.IsChecked Then e.Handled = True
    End Sub

    Private Sub Grid4CenterCtrBoard_MouseLeave(sender As Object, e As System.Windows.Input.MouseEventArgs) Handles Grid4CenterCtrBoard.MouseLeave
        If Me.RadB4CenterCtrLocked.IsChecked Then e.Handled = True
    End Sub

    Private Sub Btn4ResetViewSize_Click(sender As Object, e As RoutedEventArgs) Handles Btn4ResetViewSize.Click
        ' Resets position and scale for each view. The second screen also gets full opacity but
        ' has no rotation value here, and neither does the configuration board.
        Me.VAV显示屏坐标X = 0
        Me.VAV显示屏坐标Y = 0
        Me.VAV显示屏X缩放 = 1
        Me.VAV显示屏Y缩放 = 1
        Me.VAV显示屏旋转角度 = 0

        Me.V副屏坐标X = 0
        Me.V副屏坐标Y = 0
        Me.V副屏X缩放 = 1
        Me.V副屏Y缩放 = 1
        Me.V副屏Opacity = 1

        Me.VIMG显示屏坐标X = 0
        Me.VIMG显示屏坐标Y = 0
        Me.VIMG显示屏X缩放 = 1
        Me.VIMG显示屏Y缩放 = 1
        Me.VIMG显示屏旋转角度 = 0

        Me.VTXT显示屏坐标X = 0
        Me.VTXT显示屏坐标Y = 0
        Me.VTXT显示屏X缩放 = 1
        Me.VTXT显示屏Y缩放 = 1
        Me.VTXT显示屏旋转角度 = 0

        V联合显示屏坐标X = 0
        V联合显示屏坐标Y = 0
        V联合显示屏X缩放 = 1
        V联合显示屏Y缩放 = 1
        V联合显示屏旋转角度 = 0

        V配置板坐标X = 0
        V配置板坐标Y = 0
        V配置板X缩放 = 1
        V配置板Y缩放 = 1

        ' Checking Original raises RadB4Original_Checked, which also resets the joint view's flip
        ' scale and rotation. The assignment is skipped when Original is already checked, because
        ' setting it again would raise no Checked event.
        If Not RadB4Original.IsChecked Then RadB4Original.IsChecked = True
    End Sub

    Private Sub Button_Click_2(sender As Object, e As RoutedEventArgs)
        ' Puts the configuration and information boards back at the origin with unit scale.
        V配置板坐标X = 0
        V配置板坐标Y = 0
        V配置板X缩放 = 1
        V配置板Y缩放 = 1

        V信息板坐标X = 0
        V信息板坐标Y = 0
        V信息板X缩放 = 1
        V信息板Y缩放 = 1
    End Sub

    Private Sub test4btn_Click(sender As Object, e As RoutedEventArgs) Handles test4btn.Click '用于测试资字典的切换用

        Dim ResourceBuffer As New ResourceDictionary()
        Dim BufferCount As Int32
        ResourceBuffer.Source = New Uri("ResourceLibrary;component/Dic4en-us.xaml",
                                        UriKind.Relative)
        ' The second Source assignment replaces the first, so the dictionary loaded is the zh-cn
        ' one.
        ResourceBuffer.Source = New Uri("ResourceLibrary;component/Dic4zh-cn.xaml",
                                        UriKind.Relative)

        ' The dictionary is added as the last merged entry and then the last entry is removed, so
        ' the merged list ends with the same count it started with.
        Application.Current.Resources.MergedDictionaries.Add(ResourceBuffer)
        BufferCount = Application.Current.Resources.MergedDictionaries.Count
        Application.Current.Resources.MergedDictionaries.RemoveAt(BufferCount - 1)

    End Sub

    Private Sub TB4OutputDir_Click(sender As Object, e As RoutedEventArgs) Handles tblk4OutputDir2.Click,
                                                                                    tblk4OutputDir.Click
        Dim objFolder As New System.Windows.Forms.FolderBrowserDialog()
        objFolder.ShowNewFolderButton = False
        ' The dialog opens at the output folder stored in SystemConfigTable, while the description
        ' shows the folder currently held in V截取屏SaveTo.
        objFolder.SelectedPath = getTableData("SystemConfigTable", "输出目录", "数值")
        objFolder.Description = "请选择一个目录作为编辑后的图片存放目录。" & vbCrLf & "    原设定的目录：" & vbCrLf & "          " & V截取屏SaveTo
        If System.Windows.Forms.DialogResult.OK = objFolder.ShowDialog() Then
            Try
                ' Only an OK result with a non-empty path replaces the save folder; Cancel leaves
                ' it unchanged.
                If objFolder.SelectedPath <> "" Then
                    V截取屏SaveTo = objFolder.SelectedPath
                End If
            Catch ex As Exception
            End Try
        End If

    End Sub

#Region "主板按钮"
    '下面这个类对 说不定可以生成一个通用类
    Private Sub Btn4ProcessNow_Click(sender As Object, e As RoutedEventArgs) Handles Btn4ProcessNow.Click
        ' Section name of the main-screen command executor; the flip buttons below use the same
        ' section.
        Dim strSectionName As String = "Device_5kh1edgq" '主屏处理指令
        '以下仿造目录列表里的代码
        Dim strInstructName As String = TbCtrl4Output.SelectedItem.tag '指令名称

        ' A missing save folder is replaced by the default folder before any task is built.
        If Not IO.Directory.Exists(V截取屏SaveTo) Then
            MsgBox("文件处理后的存储目录不存在。已经设定为保存在 我的文档 。")
            V截取屏SaveTo = 默认保存目录
        End If

        If 截取长度undt <> V截取屏TimeSLength Then
            ' A gap under 0.3 s still counts as the full length. For example, 10.0 against 9.8 is
            ' full. When the two values are equal, the flag is set to full as well.
            If Math.Abs(截取长度undt - V截取屏TimeSLength) < 0.3 Then '由于符点数运算会有精度问题。可以使用abs(a-b) < c 来判断（c为认为允许误差范围精度）
                V截取屏OnFullTimeLength = True
            Else
                V截取屏OnFullTimeLength = False
            End If
        Else
            V截取屏OnFullTimeLength = True
        End If

        ' The selection counts as the full frame when it falls less than 1 pixel short of the
        ' source; a 1920-wide source with 1919.5 selected is full, and 1918 is not. The pixel
        ' sizes compared here are the values held before they are recomputed below.
        If TheFileNow.pixelW - V截取屏像素W < 1 _
        And TheFileNow.pixelH - V截取屏像素H < 1 _
        Then
            V截取屏OnFullViewRange = True
        Else
            V截取屏OnFullViewRange = False
        End If


        ' GIF flags: VF applies without high quality and CF with it, each only when a size is
        ' defined or the selection is not the full frame. At most one of them is True.
        V截取屏_VF4gif = Not V截取屏GifHighQ And (V截取屏GifSizeDef Or Not V截取屏OnFullViewRange)
        V截取屏_CF4gif = V截取屏GifHighQ And (V截取屏GifSizeDef Or Not V截取屏OnFullViewRange)


        '换算选择的框选范围到原始图片分辨率下截取的像素数

        If TheFileNow.FEnumFileType = EnumTFileType.TVideo Or TheFileNow.FEnumFileType = EnumTFileType.TGif Or TheFileNow.FEnumFileType = EnumTFileType.TPic Then
            ' Factor from on-screen units to source pixels: the source size divided by the
            ' element's laid-out size times the joint view's scale. A 1920-pixel video laid out
            ' 960 wide at scale 1 gives 2, so a selection 100 units wide becomes 200 pixels.
            PixBuffer4W = TheFileNow.pixelW / (TheFileNowFE.ActualWidth * V联合显示屏X缩放)
            PixBuffer4H = TheFileNow.pixelH / (TheFileNowFE.ActualHeight * V联合显示屏Y缩放)
            ' Both origins are taken in window coordinates. Their difference is the selection's
            ' offset from the media's corner, which the factor turns into pixels; 50 units right
            ' at factor 2 gives X = 100.
            Dim PntBuffer1 As Point = Grid4ClippingScreenBoard.TranslatePoint(New Point(0, 0), Me)
            Dim PntBuffer2 As Point = TheFileNowFE.TranslatePoint(New Point(0, 0), Me)
            V截取屏像素坐标X = ((PntBuffer1.X - PntBuffer2.X) * PixBuffer4W)
            V截取屏像素坐标Y = ((PntBuffer1.Y - PntBuffer2.Y) * PixBuffer4H)

            V截取屏像素W = V截取屏W * PixBuffer4W
            V截取屏像素H = V截取屏H * PixBuffer4H
            '更新截取屏宽高像素对WPF控件元素的绑定 截取屏Width And 截取屏Height，一模一样的数了要绑定。让WPF结合XAML自己完成计算和关联。
        End If
        ' The command text, note and output path come from the section's executor. The task is
        ' then queued with "0" total frames.
        Dim ObjOperation As ClsExeCMDOne = OneCancer(strSectionName)

        Dim strFinalCMD = ObjOperation.Get指令的通用表达式(strInstructName)
        Dim strNote = ObjOperation.Get指令的备注(strInstructName)
        Dim strOutputPath = ObjOperation.输出文件全路径

        Dim strTotalFrames = "0"
        '找出原始文件的信息
        Dim XMLElmtItemBuffer As XmlElement = MakeUpATaskItemXMLNode(Path.GetFileName(TheFileNow.strOriginFilePath),
                                                                     strOutputPath,
                                                                     strNote,
                                                                     strFinalCMD,
                                                                     strSectionName,
                                                                     strTotalFrames)
        AskTaskCrab2TakeANewMission(XMLElmtItemBuffer)

    End Sub

    Private Sub TextBlock_MouseLeftButtonUp(sender As Object, e As System.Windows.Input.MouseButtonEventArgs) '对输出标题的操作符展开内容
        MsgBox("hello in!")
    End Sub

    Private Sub TabCtr4SystemConfigAndTest_MouseLeftButtonDown(sender As Object, e As System.Windows.Input.MouseButtonEventArgs) Handles TabCtr4SystemConfigAndTest.MouseLeftButtonDown
        e.Handled = True
    End Sub

    Private Sub TabCtr4SystemConfigAndTest_MouseLeftButtonUp(sender As Object, e As System.Windows.Input.MouseButtonEventArgs) Handles TabCtr4SystemConfigAndTest.MouseLeftButtonUp
        e.Handled = True
    End Sub

    Private Sub tglBtn4CardOnView_Checked(sender As Object, e As RoutedEventArgs) Handles tglBtn4CardOnView.Checked, tglBtn4CardOnView.Unchecked
        CreateDesktopShortcut("", "")
    End Sub

    ''' <summary>
    ''' Centres the transform origin so that scaling and rotation happen about the element's middle.
    ''' </summary>
    Private Sub FlipViewOperation(FEObj As FrameworkElement, dblR As Double, dblX As Double, dblY As Double)
        FEObj.RenderTransformOrigin = New Point(0.5, 0.5)
        Dim tfmTransFrom = New TransformGroup

        Dim tfmScale4Change = New ScaleTransform
        Dim tfmRotate4Change = New RotateTransform
        tfmRotate4Change.Angle = dblR
        tfmScale4Change.ScaleX = dblX
        tfmScale4Change.ScaleY = dblY

        ' The group applies its children in order, so the scale acts before the rotation; dblX =
        ' -1, dblY = 1 and dblR = 90 mirror left to right and then turn the element 90 degrees.
        tfmTransFrom.Children.Add(tfmScale4Change)
        tfmTransFrom.Children.Add(tfmRotate4Change)
        FEObj.RenderTransform = tfmTransFrom
    End Sub

    Private Sub RadB4Original_Checked(sender As Object, e As RoutedEventArgs) Handles RadB4Original.Checked,
        RadB4Updown.Checked,
        RadB4Leftright.Checked,
        RadB4Turn90.Checked,
        RadB4Turn180.Checked,
        RadB4Turn270.Checked,
        RadB4Turn360.Checked,
        RadB4GifOriginal.Checked, RadB4GifUpdown.Checked, RadB4GifLeftright.Checked, RadB4GifTurn90.Checked,
        RadB4GifTurn180.Checked, RadB4GifTurn270.Checked, RadB4GifTurn360.Checked,
        RadB4ImgOriginal.Checked, RadB4ImgUpdown.Checked, RadB4ImgLeftright.Checked, RadB4ImgTurn90.Checked,
        RadB4ImgTurn180.Checked, RadB4ImgTurn270.Checked, RadB4ImgTurn360.Checked
        ' Each button's Tag names its Enum4ViewFlipType. Each case sets the joint view's X scale, Y
        ' scale and rotation.
        V画面翻转类型 = [Enum].Parse(GetType(Enum4ViewFlipType), CType(sender, RadioButton).Tag)
        ' Enum.Parse throws if a Tag is not a member name of Enum4ViewFlipType. A member with no
        ' case here keeps the previous scale and rotation.
        Select Case V画面翻转类型
            Case Enum4ViewFlipType.IViewFlip2Original
                V联合显示屏ViewFlip4ScaleX = 1
                V联合显示屏ViewFlip4ScaleY = 1
                V联合显示屏ViewFlip4Rotate = 0
            Case Enum4ViewFlipType.IViewFlip2Updown
                V联合显示屏ViewFlip4ScaleX = 1
                V联合显示屏ViewFlip4ScaleY = 1
                V联合显示屏ViewFlip4Rotate = 90
            Case Enum4ViewFlipType.IViewFlip2LeftRight
                V联合显示屏ViewFlip4ScaleX = 1
                V联合显示屏ViewFlip4ScaleY = 1
                V联合显示屏ViewFlip4Rotate = -90
            Case Enum4ViewFlipType.IViewFlip2Turn90
                V联合显示屏ViewFlip4ScaleX = -1
                V联合显示屏ViewFlip4ScaleY = 1
                V联合显示屏ViewFlip4Rotate = 90
            Case Enum4ViewFlipType.IViewFlip2Turn180
                V联合显示屏ViewFlip4ScaleX = -1
                V联合显示屏ViewFlip4ScaleY = 1
                V联合显示屏ViewFlip4Rotate = -90
            Case Enum4ViewFlipType.IViewFlip2Turn270
                V联合显示屏ViewFlip4ScaleX = -1
                V联合显示屏ViewFlip4ScaleY = 1
                V联合显示屏ViewFlip4Rotate = 0
            Case Enum4ViewFlipType.IViewFlip2Turn360
                V联合显示屏ViewFlip4ScaleX = 1
                V联合显示屏ViewFlip4ScaleY = -1
                V联合显示屏ViewFlip4Rotate = 0
        End Select
    End Sub

#Region "视频反转"
    Private Sub btn4VideoFlipOperation_Click(sender As Object, e As RoutedEventArgs) Handles btn4VideoFlipOperation.Click,
                                                                                                                    btn4VideoFlipOperation3.Click,
                                                                                                                    btn4VideoFlipOperation2.Click
        '将原视频上下左右翻转
        Select Case MsgBox("将原视频按画面所示生成新的视频文件。", MsgBoxStyle.YesNo, "确定转换为翻转后的视频")
            ' Only Yes builds and queues a task; any other answer falls through to Case Else,
            ' which does nothing.
            Case MsgBoxResult.Yes
                Dim strSectionName As String = "Device_5kh1edgq" '主屏处理指令
                ' The name of the chosen flip type is the command name looked up in the
                ' main-screen section, so each flip needs a command of that exact name there.
                Dim strInstructName As String = V画面翻转类型.ToString
                If Not IO.Directory.Exists(V截取屏SaveTo) Then
                    MsgBox("文件处理后的存储目录不存在。已经设定为 我的文档 。")
                    V截取屏SaveTo = 默认保存目录
                End If
                Dim ObjOperation As ClsExeCMDOne = OneCancer(strSectionName)
                Dim strFinalCMD = ObjOperation.Get指令的通用表达式(strInstructName)
                Dim strNote = ObjOperation.Get指令的备注(strInstructName)
                Dim strOutputPath = ObjOperation.输出文件全路径
                Dim strTotalFrames = "0"

                '找出原始文件的信息
                Dim XMLElmtItemBuffer As XmlElement = MakeUpATaskItemXMLNode(Path.GetFileName(TheFileNow.strOriginFilePath),
                                                                                 strOutputPath,
                                                                                 strNote,
                                                                                 strFinalCMD,
                                                                                 strSectionName,
                                                                                 strTotalFrames)
                AskTaskCrab2TakeANewMission(XMLElmtItemBuffer)
            Case Else
        End Select
    End Sub
#End Region

#End Region

#Region "操作指令构建"
    Private Sub DataGrid4Instruction_SelectionChanged(sender As Object, e As System.Windows.Controls.SelectionChangedEventArgs) Handles DataGrid4Instruction.SelectionChanged
        ' Returns when nothing is selected or when the last row is selected.
        If DataGrid4Instruction.Items.Count - 1 = DataGrid4Instruction.SelectedIndex Or -1 = DataGrid4Instruction.SelectedIndex Then Exit Sub
        ' The tray is rebuilt from scratch on each selection, so the toolbars for the previous
        ' row's words are removed first.
        Me.TBTray4InstructionBuilding.ToolBars.Clear()
        Dim dvInstruction As DataView = sender.ItemsSource
        Dim rowView = DataGrid4Instruction.SelectedItem '获得它所在行的所有数据
        Dim strWords As String = rowView("语义表达").ToString
        ' The separator is kept in the column's ExtendedProperties rather than in the rows; it has
        ' to exist and convert to a single character.
        Dim CharSplitBuffer As Char = dvInstruction.Table.Columns.Item("语义表达").ExtendedProperties("词汇分隔符")
        Me.TxtBlock4ShowingInstruction.Text = ""
        ' Empty word text leaves both the tray and the shown instruction empty.
        If "" <> strWords Then
            Dim strBuffer() As String
            strBuffer = strWords.Split(CharSplitBuffer)

            If strBuffer.Count = 0 Then
                Exit Sub
            End If
            '先创建构成这个指令的可见级别
            For idx = 0 To strBuffer.Count - 1
                Dim TBBuffer As ToolBar = Nothing
                TBBuffer = New ToolBar()
                TBBuffer.Header = strBuffer(idx)
                TBBuffer.IsOverflowOpen = False
                TBBuffer.Margin = New Thickness(6)
                ' Each word's band number is its position in the text, so "a b c" split on a space
                ' gives bands 0, 1 and 2; RebulidInstructionDescribe reads this order back.
                TBBuffer.BandIndex = idx
                TBBuffer.ContextMenu = Me.Resources("ContextMenu4WordOPInIns")
                ' These are the same handlers that Btn4AddAWord2Instruction_Click attaches: the
                ' first hides the overflow part, the second rebuilds the text on a click.
                AddHandler TBBuffer.Loaded, AddressOf TB4ViewFlip_Loaded
                AddHandler TBBuffer.PreviewMouseLeftButtonUp, AddressOf WordToolBar4Instruction_PreviewMouseLeftButtonUp
                Me.TBTray4InstructionBuilding.ToolBars.Add(TBBuffer)

            Next

            '编辑行的时候在上部显示出来现在指令描述的对应内容。
            If "" <> Me.hcc4InstructionName.Header Then
                Dim rowViewBuffer As DataRowView = Me.DataGrid4DeviceTable.SelectedItem
                Dim SectionName = rowViewBuffer("名称") '这个时候要检查一下分段名了
                Dim SectionClassName As String = Module4GlobalData.getTableData(rowViewBuffer("设备参数表名"), "ClassFullName", "数值")
                Select Case SectionClassName
                    Case "Ixroza.ClsExeCMDOne"
                        Dim OneOperation As ClsExeCMDOne = globAllCancers.Item(SectionName) '获取菜单名的标签分段
                        Me.TxtBlock4ShowingInstruction.Text = OneOperation.Get指令的通用表达式(Me.hcc4InstructionName.Header)
                    Case "Ixroza.ClsExeSerialPort"
                        Dim OneOperation4CMP As ClsExeSerialPort = globAllCancers.Item(SectionName) '获取菜单名的标签分段
                        Me.TxtBlock4ShowingInstruction.Text = OneOperation4CMP.Get指令的通用表达式(Me.hcc4InstructionName.Header)
                    Case Else
                End Select


            End If

        End If

    End Sub

    Private Sub TB4ViewFlip_Loaded(sender As Object, e As RoutedEventArgs) Handles TB4SubScreenConfig.Loaded,
        hell1.Loaded,
        hell2.Loaded,
        hell3.Loaded,
        ToolBar4StandarBar.Loaded,
        ToolBar4FileInfoStandarBar.Loaded,
        TB4WaterMarkSelected.Loaded,
        TB4ProcessTools.Loaded,
        TB4ViewFlip.Loaded,
        TB4ProcessTools2.Loaded,
        TB4GifViewFlip.Loaded,
        TB4FrameProcessToolsInGIf.Loaded,
        TB4ProcessToolsInGIf.Loaded,
        TB4ImgViewFlip.Loaded,
        TB4ProcessToolsInImg.Loaded,
        TB4ProcessToolsInMulitFileShow.Loaded,
        TB4XYWHRangeSetting.Loaded,
        TB4TimeRangeLengthSetting.Loaded,
        ToolBar4CenterCtrStandarBar.Loaded
        '按要求调整溢出菜单软控件的尺寸
        Dim TBarItem As ToolBar = CType(sender, ToolBar)
        ' Finds the template part named OverflowGrid and collapses it. A toolbar whose template
        ' has no such part is left unchanged.
        Dim overflowGrid As FrameworkElement = CType(TBarItem.Template.FindName("OverflowGrid", TBarItem), FrameworkElement)
        If overflowGrid IsNot Nothing Then
            overflowGrid.Visibility = Visibility.Collapsed '尽然把它禁用了
        End If
    End Sub

    Private Sub WordToolBar4Instruction_PreviewMouseLeftButtonUp(sender As Object, e As System.Windows.Input.MouseButtonEventArgs)
        ' A click on any word rebuilds the text, so bands the user has moved in the tray are
        ' written back when the button is released.
        RebulidInstructionDescribe()
    End Sub

    Private Sub RebulidInstructionDescribe()
        Dim strNewInstruction As String
        Dim charBuffer As Char
        Dim dView As DataView = DataGrid4Instruction.ItemsSource '处于同一个表，可以用同一个视图。
        ' Reads the same separator property from the column that
        ' DataGrid4Instruction_SelectionChanged uses to split the text.
        charBuffer = dView.Table.Columns.Item("语义表达").ExtendedProperties("词汇分隔符")
        ' The words are taken in BandIndex order, equal values keeping their tray order, and the
        ' bands are renumbered 0, 1, 2, … so each word has its own slot. Slots that no band fills
        ' stay Nothing and are dropped below. For example, bands 0 and 2 left after deleting band 1
        ' become 0 and 1, which joins to "w0<sep>w2".
        Dim TBOrdered As List(Of ToolBar) = TBTray4InstructionBuilding.ToolBars.OrderBy(Function(tb) tb.BandIndex).ToList()
        Dim TBBuffers(TBTray4InstructionBuilding.ToolBars.Count) As String
        '按顺序重新组装语义表达式
        For idx = 0 To TBOrdered.Count - 1
            TBOrdered(idx).BandIndex = idx
            TBBuffers(idx) = TBOrdered(idx).Header
        Next
        Dim TBBuffers2(TBTray4InstructionBuilding.ToolBars.Count - 1) As String '按理说长度和上面一样，只是要去除未使用的空值。
        Dim dIdx = 0
        For listI = 0 To TBTray4InstructionBuilding.ToolBars.Count

            If TBBuffers(listI) IsNot Nothing Then
                TBBuffers2(dIdx) = TBBuffers(listI)
                dIdx = dIdx + 1
            End If
        Next

        ' Joins the collected words with the separator and writes the result into the selected
        ' row's word column, which edits that row in place.
        strNewInstruction = String.Join(charBuffer, TBBuffers2)
        DataGrid4Instruction.SelectedItem("语义表达") = strNewInstruction

        '上面的是准备重排表达式顺序的，这里是即时更新操作语义
        Me.TxtBlock4ShowingInstruction.Text = ""
        ' Repeats the lookup from DataGrid4Instruction_SelectionChanged, so the shown command
        ' follows the edit at once.
        If "" <> Me.hcc4InstructionName.Header Then
            Dim rowViewBuffer As DataRowView = Me.DataGrid4DeviceTable.SelectedItem
            Dim SectionName = rowViewBuffer("名称") '这个时候要检查一下分段名了
            Dim SectionClassName As String = Module4GlobalData.getTableData(rowViewBuffer("设备参数表名"), "ClassFullName", "数值")
            Select Case SectionClassName
                Case "Ixroza.ClsExeCMDOne"
                    Dim OneOperation As ClsExeCMDOne = globAllCancers.Item(SectionName) '获取菜单名的标签分段
                    Me.TxtBlock4ShowingInstruction.Text = OneOperation.Get指令的通用表达式(Me.hcc4InstructionName.Header)
                Case "Ixroza.ClsExeSerialPort"
                    Dim OneOperation4CMP As ClsExeSerialPort = globAllCancers.Item(SectionName) '获取菜单名的标签分段
                    Me.TxtBlock4ShowingInstruction.Text = OneOperation4CMP.Get指令的通用表达式(Me.hcc4InstructionName.Header)
                Case Else
            End Select


        End If
    End Sub

    Private Sub Btn4AddAWord2Instruction_Click(sender As Object, e As RoutedEventArgs) Handles Btn4AddAWord2Instruction.Click
        ' A device word must be selected; without one, a message is shown and nothing is added.
        If -1 = DataGrid4DeviceWords.SelectedIndex Then
            MsgBox("请先选择一个词汇再点添加按钮！")
            Exit Sub
        End If

        Dim rowViewDeviceWords As DataRowView = DataGrid4DeviceWords.SelectedItem '获得它所在行的所有数据
        Dim newWord As String = rowViewDeviceWords("名称")
        Dim TBBuffer As ToolBar = New ToolBar()
        ' The new word's band number is the current toolbar count, which places it after the
        ' others; three words give band 3, and the rebuild then renumbers all bands.
        Dim BandIndex4ThisOne As Int32 = Me.TBTray4InstructionBuilding.ToolBars.Count
        TBBuffer.Header = newWord
        TBBuffer.IsOverflowOpen = False
        TBBuffer.Margin = New Thickness(6)
        TBBuffer.BandIndex = BandIndex4ThisOne
        TBBuffer.ContextMenu = Me.Resources("ContextMenu4WordOPInIns")
        AddHandler TBBuffer.Loaded, AddressOf TB4ViewFlip_Loaded
        AddHandler TBBuffer.PreviewMouseLeftButtonUp, AddressOf WordToolBar4Instruction_PreviewMouseLeftButtonUp
        Me.TBTray4InstructionBuilding.ToolBars.Add(TBBuffer)
        RebulidInstructionDescribe()
    End Sub

    Private Sub btnDelectAWordInInstruction(sender As Object, e As System.Windows.RoutedEventArgs)
        Dim ToolBBuffer As ToolBar '临时变量
        ' The menu item's logical parent is the context menu, and that menu's placement target is
        ' the toolbar that opened it, which is the word removed.
        ToolBBuffer = ContextMenuService.GetPlacementTarget(LogicalTreeHelper.GetParent(CType(sender, MenuItem)))
        TBTray4InstructionBuilding.ToolBars.Remove(ToolBBuffer)

        RebulidInstructionDescribe()
    End Sub

    Private Sub hell1_PreviewMouseLeftButtonDown(sender As Object, e As System.Windows.Input.MouseButtonEventArgs) Handles hell1.PreviewMouseLeftButtonDown
        showDebug("PreviewMouseLeftButtonDown1")
    End Sub

    Private Sub hell1_PreviewMouseLeftButtonUp(sender As Object, e As System.Windows.Input.MouseButtonEventArgs) Handles hell1.PreviewMouseLeftButtonUp
        showDebug("PreviewMouseLeftButtonUp1")
        Dim strBuffer As String = ""
        For idx = 0 To TBTray4InstructionBuilding.ToolBars.Count - 1
            ' Writes each band's header followed by its band number, joined with "+", such as
            ' "a0+b1+".
            strBuffer &= TBTray4InstructionBuilding.ToolBars(idx).Header & TBTray4InstructionBuilding.ToolBars(idx).BandIndex & "+"
        Next

        showDebug(strBuffer)
    End Sub

    Private Sub Btn4DelAWord_Click(sender As Object, e As RoutedEventArgs) Handles Btn4DelAWord.Click
        Dim index As Integer = DataGrid4DeviceWords.SelectedIndex
        '显示的行号值
        If index <> -1 Then
            ' Deletes the row at the grid's selected index from its DataView; when nothing is
            ' selected, nothing is deleted.
            CType(DataGrid4DeviceWords.ItemsSource, DataView).Delete(index)
        End If
    End Sub

#End Region


End Class
