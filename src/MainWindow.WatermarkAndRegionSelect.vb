' Handlers behind the main window's watermark, region-selection, USB-camera and task-queue panels.
' Some pick watermark sources (image, video, text colour). Others drag and resize on-screen
' overlays by updating shared coordinate fields such as V选择框X/Y/W/H, VUSB摄像头坐标X/Y and
' VTaskCrab坐标X/Y in window units. The "process" buttons convert the overlay's window position and
' size into video pixels by dividing the video's pixel size by its displayed size. They then build
' a task XML node from the command object for a fixed worker ID and pass it to
' AskTaskCrab2TakeANewMission. Each drag follows the same sequence: mouse down sets a flag, stores
' the pointer and captures the mouse; mouse move applies the delta since the last stored pointer;
' mouse up clears the flag and releases capture.
Imports System.IO
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Controls.Primitives
Imports System.Windows.Input
Imports System.Windows.Media
Imports System.Windows.Media.Imaging

Partial Public Class MainWindow
    Inherits Windows.Window

    ''' <summary>
    ''' Ends a drag of the watermark board: clearing bnlOnDragDroping4W and releasing capture means
    ''' later mouse moves no longer move the board, and marking the event handled keeps parent
    ''' elements from reacting to the same click.
    ''' </summary>
    Private Sub HCC4WaterMarkBoard_MouseLeftButtonUp(sender As Object, e As System.Windows.Input.MouseButtonEventArgs) Handles HCC4WaterMarkBoard.MouseLeftButtonUp
        Dim FE4Sender As FrameworkElement = DirectCast(sender, FrameworkElement)
        bnlOnDragDroping4W = False
        FE4Sender.ReleaseMouseCapture()
        e.Handled = True
    End Sub

    ''' <summary>
    ''' Lets the user pick a watermark image and stores two forms of its path: the plain path and an
    ''' escaped copy for use inside an ffmpeg filter expression.
    ''' </summary>
    Private Sub Img4SelectImgLogo_PreviewMouseLeftButtonDown(ByVal sender As Object, ByVal e As System.Windows.Input.MouseButtonEventArgs) Handles Bdr4SelectImgLogo.PreviewMouseLeftButtonDown
        Dim openFileDlg As New Microsoft.Win32.OpenFileDialog
        openFileDlg.Title = "选择一张图片作为水印"
        openFileDlg.DefaultExt = "jpg"
        ' The first filter entry combines all supported image types, and FilterIndex 1 selects it,
        ' so the dialog opens showing every image kind at once.
        openFileDlg.Filter = "Image files (JPeg,Icon, Bmp, etc.)|*.jpg;*.jpeg;*.ico;*.bmp; *.png|" & "Icon(*.ico)|*.ico|PNG (*.png)|*.png|Bitmap (*.bmp)|*.bmp|JPEG (*.jpg)|*.jpg"
        openFileDlg.FilterIndex = 1  '默认
        openFileDlg.RestoreDirectory = True  '是否恢复目录到之前的位置，当鼠标在其他地方点击的时候发现操作区也会变化，所以如果文件不在一个目录下的 话，不一定能准确定位到。
        openFileDlg.AddExtension = True '如果用户省略文件后缀名，设定这个值用于设置是否自动添加文件后缀名
        ' ShowDialog returns a nullable Boolean; the comparison with True only passes when the
        ' user confirmed a file, so Cancel or closing the dialog leaves the previously chosen
        ' paths untouched.
        Dim nullableBool As Boolean? = openFileDlg.ShowDialog()
        Dim result As Boolean? = nullableBool
        If result = True Then
            ' The escaped path doubles every backslash and puts a backslash before every colon,
            ' because both characters are special inside ffmpeg filter arguments; for example
            ' C:\logo\a.png becomes C\:\\logo\\a.png.
            Try
                '获取选中图片的全路径或者相对路径
                V水印ImageLogoPath = openFileDlg.FileName
                '  获取ffmpeg用的路径
                V水印FFImageLogoPath = V水印ImageLogoPath.Replace("\", "\\").Replace(":", "\:")
            Catch ex As Exception
                MsgBox(ex.Message)
            End Try
        End If
        e.Handled = True
    End Sub

    ''' <summary>
    ''' Lets the user pick a video file as the watermark source; unlike the image handler, only the
    ''' plain path is stored and no ffmpeg-escaped copy is made.
    ''' </summary>
    Private Sub TB4SelectVideoLogo_PreviewMouseLeftButtonDown(ByVal sender As Object, ByVal e As System.Windows.Input.MouseButtonEventArgs) Handles TB4SelectVideoLogo.PreviewMouseLeftButtonDown
        Dim openFileDlg As New Microsoft.Win32.OpenFileDialog
        openFileDlg.Title = "选择一个视频文件作为水印"
        openFileDlg.DefaultExt = "mp4"
        openFileDlg.Filter = "Video files (MP4,Avi, Mov, etc.)|*.mp4;*.avi;*.mov;*.mpg; *.mpeg|" & "mp4(*.mp4)|*.mp4|avi (*.avi)|*.avi|mov (*.mov)|*.mov|mpg (*.mpg)|*.mpg"
        openFileDlg.FilterIndex = 1  '默认
        openFileDlg.RestoreDirectory = True  '是否恢复目录到之前的位置，当鼠标在其他地方点击的时候发现操作区也会变化，所以如果文件不在一个目录下的 话，不一定能准确定位到。
        openFileDlg.AddExtension = True '如果用户省略文件后缀名，设定这个值用于设置是否自动添加文件后缀名
        Dim nullableBool As Boolean? = openFileDlg.ShowDialog()
        Dim result As Boolean? = nullableBool
        ' Only a confirmed selection (True) replaces V水印VideoLogoPath; any exception while reading
        ' the file name is swallowed without a message.
        If result = True Then
            Try
                '获取选中视频的全路径或者相对路径
                V水印VideoLogoPath = openFileDlg.FileName
            Catch ex As Exception
            End Try
        End If
        e.Handled = True
    End Sub

    ''' <summary>
    ''' Opens the WinForms colour dialog for the text watermark colour and stores it twice: in WPF
    ''' form and in the channel order ffmpeg expects.
    ''' </summary>
    Private Sub btn4TxtLogoColor_PreviewMouseLeftButtonDownk(ByVal sender As Object, ByVal e As System.Windows.RoutedEventArgs) Handles btn4TxtLogoColor.PreviewMouseLeftButtonDown
        Dim colorDlg As New System.Windows.Forms.ColorDialog
        colorDlg.FullOpen = True
        colorDlg.AllowFullOpen = True
        colorDlg.AnyColor = True
        Dim result As System.Windows.Forms.DialogResult = colorDlg.ShowDialog()
        If result = System.Windows.Forms.DialogResult.OK Then
            Dim colorFromDlg As System.Drawing.Color = colorDlg.Color
            ' The System.Drawing colour is copied channel by channel into a WPF Color so its
            ' ToString gives the "#AARRGGBB" hex form the next steps depend on.
            Dim ClrWFromDlg As System.Windows.Media.Color = Windows.Media.Color.FromArgb(colorFromDlg.A, colorFromDlg.R, colorFromDlg.G, colorFromDlg.B)
            V水印Color4Text = ClrWFromDlg.ToString
            ' The substrings move the alpha pair from the front to the end: "#" plus characters 3
            ' to 8 (RRGGBB) plus characters 1 to 2 (AA). For example, "#FF102030" becomes
            ' "#102030FF".
            Dim strBuffer As String = ClrWFromDlg.ToString()
            '下面怪异的处理是为了偶合ffmpeg的颜色表达顺序
            strBuffer = strBuffer.Substring(0, 1) & strBuffer.Substring(3, 6) & strBuffer.Substring(1, 2)
            V水印FFColor4Text = strBuffer
        End If
    End Sub

    ''' <summary>
    ''' Queues a watermark task. It maps the watermark board's on-screen rectangle into pixel
    ''' coordinates of the current video, then builds a task node from the command named after the
    ''' selected watermark type.
    ''' </summary>
    Private Sub Btn4ProcessNowInWm_Click(ByVal sender As Object, ByVal e As System.Windows.RoutedEventArgs) Handles Btn4ProcessNowInWm.Click
        '  下面是处理一个指令到任务列表
        '  指令所用工具（程序）是已确定的。
        Dim xmlANewTaskDataNode As System.Xml.XmlElement
        ' The same fixed worker ID is used by every task builder in this file to obtain its
        ' command object through OneCancer.
        Dim strWorkerID As String = "Device_5kh1edgq"
        '  指令的类型（接口）是按用户指令修改的。
        Dim strInstructionName As String = V水印类型.ToString
        '   下面要处理一个指令到任务列表
        If Not System.IO.Directory.Exists(V截取屏SaveTo) Then
            ' A missing output directory is not an error here: the user is told, and V截取屏SaveTo is
            ' reset to 默认保存目录 before the task is built.
            MsgBox("文件处理后的存储目录不存在。已经设定为 我的文档 。")
            V截取屏SaveTo = 默认保存目录
        End If
        ' Only text watermarks need a font; an empty or whitespace family is replaced with
        ' 默认文字水印字体, while image and video types skip this check.
        If V水印类型 = Enum4WaterMarkType.IWaterMark4Text AndAlso String.IsNullOrWhiteSpace(V水印Family4Text) Then
            V水印Family4Text = 默认文字水印字体
        End If
        ' Both origins are translated into window coordinates so their difference is the board's
        ' offset from the video's top-left corner, whatever containers sit in between.
        Dim pntToGlobalWm As System.Windows.Point = HCC4WaterMarkBoard.TranslatePoint(New Point(0, 0), Me)
        ' Pixels per window unit come from the video's pixel size divided by its displayed size
        ' (ActualWidth times the combined display scale). For example, a 1920-pixel-wide video
        ' shown 960 units wide at scale 1 gives 2, so a board 100 units right of the video maps to
        ' X = 200.
        Dim pntToGlobalVideo As System.Windows.Point = TheFileNowFE.TranslatePoint(New Point(0, 0), Me)
        '这里beffer仅用于传值实现的中转站。看似两个类似的PixBuffer是为了分开框选操作和水印操作这两个原本并没有联系的操作。
        PixBuffer4W = (TheFileNow.pixelW) / (TheFileNowFE.ActualWidth * V联合显示屏X缩放)
        PixBuffer4H = (TheFileNow.pixelH) / (TheFileNowFE.ActualHeight * V联合显示屏Y缩放)
        ' The offset can be negative if the board sits left of or above the video, because this
        ' method does not clamp the result.
        V水印像素坐标X = (pntToGlobalWm.X - pntToGlobalVideo.X) * PixBuffer4W
        V水印像素坐标Y = (pntToGlobalWm.Y - pntToGlobalVideo.Y) * PixBuffer4H

        ' Width and height use the same per-axis factors as the position, so a 150×50 board on the
        ' example above becomes 300×100 video pixels.
        V水印像素W = V水印W * PixBuffer4W
        V水印像素H = V水印H * PixBuffer4H

        ' 创建出一个实指令。
        Dim ACmndOneCancer As ClsExeCMDOne = OneCancer(strWorkerID)
        ' The template and remark are looked up by the instruction name, which here is the enum
        ' member name of V水印类型, so each watermark type needs a matching instruction entry.
        Dim strExeCmdModle As String = ACmndOneCancer.Get指令的通用表达式(strInstructionName)
        Dim strCmdRmk As String = ACmndOneCancer.Get指令的备注(strInstructionName)
        Dim strOutPutFilePath As String = ACmndOneCancer.输出文件全路径
        ' The frame count is passed as the literal "0" string, and only the original file's name,
        ' not its full path, goes into the task node.
        Dim strTotalFrames As String = "0"
        '   '   开始创建一个新任务的数据节点
        xmlANewTaskDataNode = MakeUpATaskItemXMLNode(System.IO.Path.GetFileName(TheFileNow.strOriginFilePath), strOutPutFilePath, strCmdRmk, strExeCmdModle, strWorkerID, strTotalFrames)

        ' The finished node is handed to the task queue; building it here does not run anything by
        ' itself.
        AskTaskCrab2TakeANewMission(xmlANewTaskDataNode)
    End Sub

    ''' <summary>
    ''' Queues a black-and-white conversion of the current video after an OK/Cancel confirmation;
    ''' Cancel exits without touching any state.
    ''' </summary>
    Private Sub Btn4TurnBlackWhite_Click(ByVal sender As Object, ByVal e As System.Windows.RoutedEventArgs) Handles Btn4TurnBlackWhite.Click
        '将视频改成黑白视频的指令生成
        If System.Windows.MessageBox.Show("转换当前视频为黑白视频。", "黑白视频：", System.Windows.MessageBoxButton.OKCancel) = System.Windows.MessageBoxResult.OK Then
            '   下面是处理一个指令到任务列表
            '   指令所用工具（程序）是已确定的。
            Dim xmlANewTaskDataNode As System.Xml.XmlElement
            Dim strWorkerID As String = "Device_5kh1edgq"
            '  指令的类型（接口）是按用户指令修改的。
            Dim strInstructionName As String = "IVideo2BlackWhite"
            ''   下面要处理一个指令到任务列表
            If Not System.IO.Directory.Exists(V截取屏SaveTo) Then
                MsgBox("文件处理后的存储目录不存在。已经设定为 我的文档 。")
                V截取屏SaveTo = 默认保存目录
            End If
            ' 创建出一个实指令。
            Dim ACmndOneCancer As ClsExeCMDOne = OneCancer(strWorkerID)
            Dim strExeCmdModle As String = ACmndOneCancer.Get指令的通用表达式(strInstructionName)
            Dim strCmdRmk As String = ACmndOneCancer.Get指令的备注(strInstructionName)
            Dim strOutPutFilePath As String = ACmndOneCancer.输出文件全路径
            Dim strTotalFrames As String = "0"
            ''''开始创建一个新任务的数据节点
            xmlANewTaskDataNode = MakeUpATaskItemXMLNode(System.IO.Path.GetFileName(TheFileNow.strOriginFilePath), strOutPutFilePath, strCmdRmk, strExeCmdModle, strWorkerID, strTotalFrames)
            AskTaskCrab2TakeANewMission(xmlANewTaskDataNode)
        End If
    End Sub

    ''' <summary>
    ''' Queues a +10 dB audio volume task; two buttons share this handler, and the confirmation
    ''' dialog gates it just like the black-and-white task.
    ''' </summary>
    Private Sub Btn4VolumeAddMore10dB_Click(ByVal sender As Object, ByVal e As System.Windows.RoutedEventArgs) Handles Btn4VolumeAddMore10dB.Click, Btn4VolumeAddMore10dB2.Click
        '将音频音量增加10dB的指令生成
        If System.Windows.MessageBox.Show("将当前视频音量增加10dB。", "音量增加10dB：", System.Windows.MessageBoxButton.OKCancel) = System.Windows.MessageBoxResult.OK Then
            '   下面是处理一个指令到任务列表
            '   指令所用工具（程序）是已确定的。
            Dim xmlANewTaskDataNode As System.Xml.XmlElement
            Dim strWorkerID As String = "Device_5kh1edgq"
            '  指令的类型（接口）是按用户指令修改的。
            Dim strInstructionName As String = "IAudioVolumeAdd10dB"
            ''   下面要处理一个指令到任务列表
            If Not System.IO.Directory.Exists(V截取屏SaveTo) Then
                MsgBox("文件处理后的存储目录不存在。已经设定为 我的文档 。")
                V截取屏SaveTo = 默认保存目录
            End If
            ' 创建出一个实指令。
            Dim ACmndOneCancer As ClsExeCMDOne = OneCancer(strWorkerID)
            Dim strExeCmdModle As String = ACmndOneCancer.Get指令的通用表达式(strInstructionName)
            Dim strCmdRmk As String = ACmndOneCancer.Get指令的备注(strInstructionName)
            Dim strOutPutFilePath As String = ACmndOneCancer.输出文件全路径
            Dim strTotalFrames As String = "0"
            ''''开始创建一个新任务的数据节点
            xmlANewTaskDataNode = MakeUpATaskItemXMLNode(System.IO.Path.GetFileName(TheFileNow.strOriginFilePath), strOutPutFilePath, strCmdRmk, strExeCmdModle, strWorkerID, strTotalFrames)
            AskTaskCrab2TakeANewMission(xmlANewTaskDataNode)
        End If
    End Sub

    Private Sub IniRegionSelected()
    End Sub

    ''' <summary>
    ''' Queues a region-based task. It converts the selection box's window rectangle into video
    ''' pixels, pulls the result inside the frame edges, and uses the enum member name of V选择框类型 as
    ''' the instruction name.
    ''' </summary>
    Private Sub Btn4RSProcessNow_Click(ByVal sender As Object, ByVal e As System.Windows.RoutedEventArgs) Handles Btn4RSProcessNow.Click
        '  下面是处理一个指令到任务列表
        '  指令所用工具（程序）是已确定的。
        Dim xmlANewTaskDataNode As System.Xml.XmlElement
        Dim strWorkerID As String = "Device_5kh1edgq"
        '  指令的类型（接口）是按用户指令修改的。
        Dim strInstructionName As String = V选择框类型.ToString
        '   下面要处理一个指令到任务列表
        If Not System.IO.Directory.Exists(V截取屏SaveTo) Then
            MsgBox("文件处理后的存储目录不存在。已经设定为 我的文档 。")
            V截取屏SaveTo = 默认保存目录
        End If
        ' The scale factors are computed the same way as in the watermark handler and stored in
        ' the same shared PixBuffer4W/PixBuffer4H fields, overwriting whatever that handler left
        ' there.
        PixBuffer4W = (TheFileNow.pixelW) / (TheFileNowFE.ActualWidth * V联合显示屏X缩放)
        PixBuffer4H = (TheFileNow.pixelH) / (TheFileNowFE.ActualHeight * V联合显示屏Y缩放)
        Dim pntToGlobalRS As System.Windows.Point = Grid4RegionSelected.TranslatePoint(New Point(0, 0), Me)
        Dim pntToGlobalVideo As System.Windows.Point = TheFileNowFE.TranslatePoint(New Point(0, 0), Me)
        ' The box and the video origin are both in window coordinates, so their difference times
        ' the factor is the box's pixel offset inside the frame.
        V选择框像素X = (pntToGlobalRS.X - pntToGlobalVideo.X) * PixBuffer4W
        V选择框像素Y = (pntToGlobalRS.Y - pntToGlobalVideo.Y) * PixBuffer4H

        V选择框像素W = V选择框W * PixBuffer4W
        V选择框像素H = V选择框H * PixBuffer4H
        ' A position below 1 is raised to 1, so the region never starts on the frame's first row
        ' or column; for example, X = 0.4 becomes 1.
        If 1 > V选择框像素X Then
            V选择框像素X = 1
        End If
        If 1 > V选择框像素Y Then
            V选择框像素Y = 1
        End If
        ' When the region's far edge passes pixelW − 1, the width is reduced by exactly one pixel,
        ' not by the full overshoot. For example, with pixelW 1920, X 1000 and W 920, the edge at
        ' 1920 exceeds 1919, so W becomes 919.
        If V选择框像素X + V选择框像素W > TheFileNow.pixelW - 1 Then
            V选择框像素W = V选择框像素W - 1
        End If
        If V选择框像素Y + V选择框像素H > TheFileNow.pixelH - 1 Then
            V选择框像素H = V选择框像素H - 1
        End If


        '  当指令生成的图片异常的时候，需要指令对图片直接进行处理，而不是生成一个视频再把视频输出为图片，后者会产生缩放。
        ' 创建出一个实指令。
        Dim ACmndOneCancer As ClsExeCMDOne = OneCancer(strWorkerID)
        ' The instruction template and remark come from the command object, keyed by the region
        ' type name.
        Dim strExeCmdModle As String = ACmndOneCancer.Get指令的通用表达式(strInstructionName)
        Dim strCmdRmk As String = ACmndOneCancer.Get指令的备注(strInstructionName)
        Dim strOutPutFilePath As String = ACmndOneCancer.输出文件全路径
        Dim strTotalFrames As String = "0"

        ''''开始创建一个新任务的数据节点
        xmlANewTaskDataNode = MakeUpATaskItemXMLNode(System.IO.Path.GetFileName(TheFileNow.strOriginFilePath), strOutPutFilePath, strCmdRmk, strExeCmdModle, strWorkerID, strTotalFrames)

        ' The region task joins the same queue as the watermark and filter tasks.
        AskTaskCrab2TakeANewMission(xmlANewTaskDataNode)
    End Sub

    ''' <summary>
    ''' Starts dragging the selection box: the flag and stored pointer are read by the MouseMove
    ''' handler below.
    ''' </summary>
    Private Sub Grid4RegionSelected_MouseLeftButtonDown(ByVal sender As Object, ByVal e As System.Windows.Input.MouseButtonEventArgs) Handles Grid4RegionSelected.MouseLeftButtonDown
        Dim FE4Sender As FrameworkElement = DirectCast(sender, FrameworkElement)
        bnlOnDragDroping4SR = True
        ' GetPosition(Nothing) gives coordinates relative to the window root, the same space as
        ' V选择框X/Y, so pointer deltas can be added to them directly.
        pntViewLocalXY4SR = e.GetPosition(Nothing)
        ' Capturing the mouse keeps move and button-up events coming to this grid even when the
        ' pointer leaves it mid-drag, so the drag always ends cleanly.
        FE4Sender.CaptureMouse()
        FE4Sender.Cursor = Cursors.Hand
        e.Handled = True
    End Sub

    ''' <summary>
    ''' Moves the selection box by the pointer delta while keeping it fully inside the displayed
    ''' video. Nothing happens when no file is loaded or when the box is locked.
    ''' </summary>
    Private Sub Grid4RegionSelected_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Input.MouseEventArgs) Handles Grid4RegionSelected.MouseMove
        If TheFileNow IsNot Nothing AndAlso Not V选择框ShowIsLocked Then
            Dim FE4Sender As FrameworkElement = DirectCast(sender, FrameworkElement)
            Dim pntcurrentViewLocalXY4SR As Point = e.GetPosition(Nothing)
            If e.LeftButton = MouseButtonState.Pressed And bnlOnDragDroping4SR Then
                ' The delta is measured from the pointer stored at the previous move, not from the
                ' drag start, so each call adds only the latest step.
                Dim movedX As Double = pntcurrentViewLocalXY4SR.X - pntViewLocalXY4SR.X
                Dim movedY As Double = pntcurrentViewLocalXY4SR.Y - pntViewLocalXY4SR.Y
                ' The video's displayed bounds start at its window-space origin and extend by
                ' ActualWidth/ActualHeight times the combined display scale; each axis is clamped
                ' against them separately.
                Dim pntToGlobalVideo As System.Windows.Point = TheFileNowFE.TranslatePoint(New Point(0, 0), Me)
                Dim tempY As Double = V选择框Y + movedY
                ' A position past an edge snaps the box flush to that edge instead of rejecting
                ' the move. For example, with the video at X 100 and 800 wide, a 200-wide box
                ' moved to 750 lands at 700.
                Dim tempX As Double = V选择框X + movedX
                '移动时限制选择框不超出视频的显示区域
                If tempY < pntToGlobalVideo.Y Then
                    V选择框Y = pntToGlobalVideo.Y
                ElseIf tempY + V选择框H > pntToGlobalVideo.Y + TheFileNowFE.ActualHeight * V联合显示屏Y缩放 Then
                    V选择框Y = pntToGlobalVideo.Y + TheFileNowFE.ActualHeight * V联合显示屏Y缩放 - V选择框H
                Else
                    V选择框Y = tempY
                End If
                If tempX < pntToGlobalVideo.X Then
                    V选择框X = pntToGlobalVideo.X
                ElseIf tempX + V选择框W > pntToGlobalVideo.X + TheFileNowFE.ActualWidth * V联合显示屏X缩放 Then
                    V选择框X = pntToGlobalVideo.X + TheFileNowFE.ActualWidth * V联合显示屏X缩放 - V选择框W
                Else
                    V选择框X = tempX
                End If
                ' The stored pointer is refreshed after every applied step; without this the next
                ' move would add the whole distance since mouse down again.
                pntViewLocalXY4SR = e.GetPosition(Nothing)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Ends the selection-box drag by clearing the flag and releasing the capture taken on mouse
    ''' down.
    ''' </summary>
    Private Sub Grid4RegionSelected_MouseLeftButtonUp(ByVal sender As Object, ByVal e As System.Windows.Input.MouseButtonEventArgs) Handles Grid4RegionSelected.MouseLeftButtonUp
        Dim FE4Sender As FrameworkElement = DirectCast(sender, FrameworkElement)
        bnlOnDragDroping4SR = False
        FE4Sender.ReleaseMouseCapture()
        e.Handled = True
    End Sub

    ''' <summary>
    ''' Top-edge handle: moving the top edge changes Y and H in opposite directions so the bottom
    ''' edge stays fixed.
    ''' </summary>
    Private Sub RegionSelectedThumb4Top_DragDelta(ByVal sender As Object, ByVal e As System.Windows.Controls.Primitives.DragDeltaEventArgs)
        If Not V选择框ShowIsLocked Then
            Dim newY As Double = V选择框Y + e.VerticalChange
            Dim newH As Double = V选择框H - e.VerticalChange
            Dim dblOffset As Double
            Dim pntToGlobalVideo As System.Windows.Point = TheFileNowFE.TranslatePoint(New Point(0, 0), Me)
            ' Past the video's top, Y snaps to the top and H grows by the old gap, so the bottom
            ' still stays fixed. For example, Y 50 and H 100 with the video top at 40 and a −20
            ' change give Y 40 and H 110.
            If newY < pntToGlobalVideo.Y Then
                dblOffset = V选择框Y - pntToGlobalVideo.Y
                V选择框Y = pntToGlobalVideo.Y
                V选择框H += dblOffset
            ElseIf newH < Grid4RegionSelected.MinHeight Then
                dblOffset = V选择框H - Grid4RegionSelected.MinHeight
                V选择框Y += dblOffset
                V选择框H = Grid4RegionSelected.MinHeight
            Else
                V选择框Y = newY
                V选择框H -= e.VerticalChange
            End If
        End If
    End Sub

    ''' <summary>
    ''' Left-edge handle: the same rules as the top handle on the horizontal axis, keeping the right
    ''' edge fixed, snapping to the video's left and never going below MinWidth.
    ''' </summary>
    Private Sub RegionSelectedThumb4Left_DragDelta(ByVal sender As Object, ByVal e As System.Windows.Controls.Primitives.DragDeltaEventArgs)
        If Not V选择框ShowIsLocked Then
            Dim newX As Double = V选择框X + e.HorizontalChange
            Dim newW As Double = V选择框W - e.HorizontalChange
            Dim dblOffset As Double
            Dim pntToGlobalVideo As System.Windows.Point = TheFileNowFE.TranslatePoint(New Point(0, 0), Me)
            If newX < pntToGlobalVideo.X Then
                dblOffset = V选择框X - pntToGlobalVideo.X
                V选择框X = pntToGlobalVideo.X
                V选择框W += dblOffset
            ElseIf newW < Grid4RegionSelected.MinWidth Then
                dblOffset = V选择框W - Grid4RegionSelected.MinWidth
                V选择框X += dblOffset
                V选择框W = Grid4RegionSelected.MinWidth
            Else
                V选择框X = newX
                V选择框W -= e.HorizontalChange
            End If
        End If
    End Sub

    ''' <summary>
    ''' Right-edge handle: only the width changes, since X stays put.
    ''' </summary>
    Private Sub RegionSelectedThumb4Right_DragDelta(ByVal sender As Object, ByVal e As System.Windows.Controls.Primitives.DragDeltaEventArgs)
        If Not V选择框ShowIsLocked Then
            Dim newW As Double = V选择框W + e.HorizontalChange
            Dim pntToGlobalVideo As System.Windows.Point = TheFileNowFE.TranslatePoint(New Point(0, 0), Me)
            ' If the new right edge would pass the video's displayed right edge, the width grows
            ' just enough to reach that edge. For example, a video spanning 100 to 900 with X 600
            ' and W 250 gives W 300.
            If V选择框X + newW > pntToGlobalVideo.X + TheFileNowFE.ActualWidth * V联合显示屏X缩放 Then
                Dim dblOffset As Double = pntToGlobalVideo.X + TheFileNowFE.ActualWidth * V联合显示屏X缩放 - (V选择框X + V选择框W)
                V选择框W += dblOffset
            ElseIf newW < Grid4RegionSelected.MinWidth Then
                V选择框W = Grid4RegionSelected.MinWidth
            Else
                V选择框W = newW
            End If
        End If
    End Sub

    ''' <summary>
    ''' Bottom-edge handle: mirrors the right handle vertically, growing H to reach the video's
    ''' bottom at most and never below MinHeight.
    ''' </summary>
    Private Sub RegionSelectedThumb4Bottom_DragDelta(ByVal sender As Object, ByVal e As System.Windows.Controls.Primitives.DragDeltaEventArgs)
        If Not V选择框ShowIsLocked Then
            Dim newH As Double = V选择框H + e.VerticalChange
            Dim pntToGlobalVideo As System.Windows.Point = TheFileNowFE.TranslatePoint(New Point(0, 0), Me)
            If V选择框Y + newH > pntToGlobalVideo.Y + TheFileNowFE.ActualHeight * V联合显示屏Y缩放 Then
                Dim dblOffset As Double = pntToGlobalVideo.Y + TheFileNowFE.ActualHeight * V联合显示屏Y缩放 - (V选择框Y + V选择框H)
                V选择框H += dblOffset
            ElseIf newH < Grid4RegionSelected.MinHeight Then
                V选择框H = Grid4RegionSelected.MinHeight
            Else
                V选择框H = newH
            End If
        End If
    End Sub

    ''' <summary>
    ''' Top-left corner: applies the top-edge rules to Y/H, then the left-edge rules to X/W, one
    ''' axis at a time, so one axis can clamp while the other moves freely.
    ''' </summary>
    Private Sub RegionSelectedThumb4TopLeft_DragDelta(ByVal sender As Object, ByVal e As System.Windows.Controls.Primitives.DragDeltaEventArgs)
        If Not V选择框ShowIsLocked Then
            Dim newX As Double = V选择框X + e.HorizontalChange
            Dim newY As Double = V选择框Y + e.VerticalChange
            Dim newH As Double = V选择框H - e.VerticalChange
            Dim newW As Double = V选择框W - e.HorizontalChange
            Dim pntToGlobalVideo As System.Windows.Point = TheFileNowFE.TranslatePoint(New Point(0, 0), Me)
            Dim dblOffset As Double
            ' The vertical branch matches RegionSelectedThumb4Top_DragDelta, reusing dblOffset
            ' before the horizontal branch sets it again.
            If newY < pntToGlobalVideo.Y Then
                dblOffset = V选择框Y - pntToGlobalVideo.Y
                V选择框Y = pntToGlobalVideo.Y
                V选择框H += dblOffset
            ElseIf newH < Grid4RegionSelected.MinHeight Then
                dblOffset = V选择框H - Grid4RegionSelected.MinHeight
                V选择框Y += dblOffset
                V选择框H = Grid4RegionSelected.MinHeight
            Else
                V选择框Y = newY
                V选择框H -= e.VerticalChange
            End If
            ' The horizontal branch matches RegionSelectedThumb4Left_DragDelta, keeping the right
            ' edge fixed.
            If newX < pntToGlobalVideo.X Then
                dblOffset = V选择框X - pntToGlobalVideo.X
                V选择框X = pntToGlobalVideo.X
                V选择框W += dblOffset
            ElseIf newW < Grid4RegionSelected.MinWidth Then
                dblOffset = V选择框W - Grid4RegionSelected.MinWidth
                V选择框X += dblOffset
                V选择框W = Grid4RegionSelected.MinWidth
            Else
                V选择框X = newX
                V选择框W -= e.HorizontalChange
            End If
        End If
    End Sub

    ''' <summary>
    ''' Top-right corner: top-edge rules for Y/H combined with right-edge rules for W, so X never
    ''' changes.
    ''' </summary>
    Private Sub RegionSelectedThumb4TopRight_DragDelta(ByVal sender As Object, ByVal e As System.Windows.Controls.Primitives.DragDeltaEventArgs)
        If Not V选择框ShowIsLocked Then
            Dim newW As Double = V选择框W + e.HorizontalChange
            Dim newY As Double = V选择框Y + e.VerticalChange
            Dim newH As Double = V选择框H - e.VerticalChange
            Dim pntToGlobalVideo As System.Windows.Point = TheFileNowFE.TranslatePoint(New Point(0, 0), Me)
            Dim dblOffset As Double
            If newY < pntToGlobalVideo.Y Then
                dblOffset = V选择框Y - pntToGlobalVideo.Y
                V选择框Y = pntToGlobalVideo.Y
                V选择框H += dblOffset
            ElseIf newH < Grid4RegionSelected.MinHeight Then
                dblOffset = V选择框H - Grid4RegionSelected.MinHeight
                V选择框Y += dblOffset
                V选择框H = Grid4RegionSelected.MinHeight
            Else
                V选择框Y = newY
                V选择框H -= e.VerticalChange
            End If
            ' The right-edge clamp reads V选择框W before any change on this axis, so the width only
            ' grows as far as the video's right edge.
            If V选择框X + newW > pntToGlobalVideo.X + TheFileNowFE.ActualWidth * V联合显示屏X缩放 Then
                dblOffset = pntToGlobalVideo.X + TheFileNowFE.ActualWidth * V联合显示屏X缩放 - (V选择框X + V选择框W)
                V选择框W += dblOffset
            ElseIf newW < Grid4RegionSelected.MinWidth Then
                V选择框W = Grid4RegionSelected.MinWidth
            Else
                V选择框W = newW
            End If
        End If
    End Sub

    ''' <summary>
    ''' Bottom-left corner: bottom-edge rules for H and left-edge rules for X/W, so Y never changes.
    ''' </summary>
    Private Sub RegionSelectedThumb4BottomLeft_DragDelta(ByVal sender As Object, ByVal e As System.Windows.Controls.Primitives.DragDeltaEventArgs)
        If Not V选择框ShowIsLocked Then
            Dim newX As Double = V选择框X + e.HorizontalChange
            Dim newW As Double = V选择框W - e.HorizontalChange
            Dim newH As Double = V选择框H + e.VerticalChange
            Dim pntToGlobalVideo As System.Windows.Point = TheFileNowFE.TranslatePoint(New Point(0, 0), Me)
            Dim dblOffset As Double
            ' The bottom clamp grows H only up to the video's displayed bottom; the left branch
            ' below keeps the right edge fixed while X moves.
            If V选择框Y + newH > pntToGlobalVideo.Y + TheFileNowFE.ActualHeight * V联合显示屏Y缩放 Then
                dblOffset = pntToGlobalVideo.Y + TheFileNowFE.ActualHeight * V联合显示屏Y缩放 - (V选择框Y + V选择框H)
                V选择框H += dblOffset
            ElseIf newH < Grid4RegionSelected.MinHeight Then
                V选择框H = Grid4RegionSelected.MinHeight
            Else
                V选择框H = newH
            End If
            If newX < pntToGlobalVideo.X Then
                dblOffset = V选择框X - pntToGlobalVideo.X
                V选择框X = pntToGlobalVideo.X
                V选择框W += dblOffset
            ElseIf newW < Grid4RegionSelected.MinWidth Then
                dblOffset = V选择框W - Grid4RegionSelected.MinWidth
                V选择框X += dblOffset
                V选择框W = Grid4RegionSelected.MinWidth
            Else
                V选择框X = newX
                V选择框W -= e.HorizontalChange
            End If
        End If
    End Sub

    ''' <summary>
    ''' Bottom-right corner: only W and H change, each clamped to the video's far edge and kept at
    ''' least at the grid's minimum size.
    ''' </summary>
    Private Sub RegionSelectedThumb4BottomRight_DragDelta(ByVal sender As Object, ByVal e As System.Windows.Controls.Primitives.DragDeltaEventArgs)
        If Not V选择框ShowIsLocked Then
            Dim newH As Double = V选择框H + e.VerticalChange
            Dim newW As Double = V选择框W + e.HorizontalChange
            Dim pntToGlobalVideo As System.Windows.Point = TheFileNowFE.TranslatePoint(New Point(0, 0), Me)
            If V选择框Y + newH > pntToGlobalVideo.Y + TheFileNowFE.ActualHeight * V联合显示屏Y缩放 Then
                Dim dblOffsetH As Double = pntToGlobalVideo.Y + TheFileNowFE.ActualHeight * V联合显示屏Y缩放 - (V选择框Y + V选择框H)
                V选择框H += dblOffsetH
            ElseIf newH < Grid4RegionSelected.MinHeight Then
                V选择框H = Grid4RegionSelected.MinHeight
            Else
                V选择框H = newH
            End If
            If V选择框X + newW > pntToGlobalVideo.X + TheFileNowFE.ActualWidth * V联合显示屏X缩放 Then
                Dim dblOffsetW As Double = pntToGlobalVideo.X + TheFileNowFE.ActualWidth * V联合显示屏X缩放 - (V选择框X + V选择框W)
                V选择框W += dblOffsetW
            ElseIf newW < Grid4RegionSelected.MinWidth Then
                V选择框W = Grid4RegionSelected.MinWidth
            Else
                V选择框W = newW
            End If
        End If
    End Sub

    ''' <summary>
    ''' Sets the region task type from the checked radio button and shows its tooltip bracketed in
    ''' TextBlk4ShowTooltip.
    ''' </summary>
    Private Sub RadB4RSEraseWaterMark_Checked(ByVal sender As Object, ByVal e As System.Windows.RoutedEventArgs)

        ' If a button's Tag does not match an Enum4RegionSelectedType member name, Enum.Parse
        ' throws and V选择框类型 keeps its old value.
        Dim RB As RadioButton = DirectCast(sender, RadioButton)
        TextBlk4ShowTooltip.Text = "[ " & RB.ToolTip & " ]"
        ' Each button's Tag names its Enum4RegionSelectedType.
        V选择框类型 = [Enum].Parse(GetType(Enum4RegionSelectedType), RB.Tag)
    End Sub

    ''' <summary>
    ''' Sets the watermark type that Btn4ProcessNowInWm_Click later turns into the instruction name;
    ''' three radio buttons share this handler.
    ''' </summary>
    Private Sub RadB4WaterMarkSeled_Checked(ByVal sender As Object, ByVal e As RoutedEventArgs) Handles RadB4TextWaterMarkSeled.Checked, RadB4ImageWaterMarkSeled.Checked, RadB4VideoWaterMarkSeled.Checked
        ' Each button's Tag names its Enum4WaterMarkType.
        V水印类型 = [Enum].Parse(GetType(Enum4WaterMarkType), DirectCast(sender, RadioButton).Tag)
    End Sub

    Private Sub IniUSBCamera()
        Dim intVideoSourceNumber As Integer = WPFMediaKit.DirectShow.Controls.MultimediaUtil.VideoInputNames.Length
    End Sub


    ''' <summary>
    ''' Handles both Checked and Unchecked: when the toggle is on, the combo box lists the
    ''' DirectShow video input names; when it is off, the list is cleared.
    ''' </summary>
    Private Sub tglBtn4Camera_Checked(ByVal sender As Object, ByVal e As System.Windows.RoutedEventArgs) Handles tglBtn4Camera.Unchecked, tglBtn4Camera.Checked
        Dim Tglbtn As ToggleButton = DirectCast(sender, ToggleButton)
        ' IsChecked is a nullable Boolean; an indeterminate state (Nothing) takes the Else branch
        ' like Unchecked.
        If Tglbtn.IsChecked Then
            CboBox4USBCameraSources.ItemsSource = WPFMediaKit.DirectShow.Controls.MultimediaUtil.VideoInputNames
        Else
            CboBox4USBCameraSources.ItemsSource = Nothing
        End If
    End Sub

    ''' <summary>
    ''' Starts dragging the camera preview, storing the window-relative pointer for the move handler
    ''' and capturing the mouse.
    ''' </summary>
    Private Sub Grid4UBCamera_MouseLeftButtonDown(ByVal sender As Object, ByVal e As System.Windows.Input.MouseButtonEventArgs) Handles Grid4UBCamera.MouseLeftButtonDown
        Dim FE4Sender As FrameworkElement = DirectCast(sender, FrameworkElement)
        bnlOnDragDroping4USBC = True
        pntViewLocalXY4USBC = e.GetPosition(Nothing)
        FE4Sender.CaptureMouse()
        FE4Sender.Cursor = Cursors.Hand
        e.Handled = True
    End Sub

    ''' <summary>
    ''' Moves the camera preview by the incremental pointer delta. Unlike the selection box it is
    ''' not clamped to any area, and a lock stops all movement.
    ''' </summary>
    Private Sub Grid4UBCamera_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Input.MouseEventArgs) Handles Grid4UBCamera.MouseMove
        If VUBCameraShowIsLocked Then
            Return
        End If
        Dim pntcurrentViewLocalXY4USBC As Point = e.GetPosition(Nothing)
        ' Both the button state and the drag flag are required, so a move that enters the grid
        ' with the button already down does not start a drag.
        If e.LeftButton = MouseButtonState.Pressed And bnlOnDragDroping4USBC Then
            Dim movedX = pntcurrentViewLocalXY4USBC.X - pntViewLocalXY4USBC.X
            Dim movedY = pntcurrentViewLocalXY4USBC.Y - pntViewLocalXY4USBC.Y
            Dim tempY = VUSB摄像头坐标Y + movedY
            Dim tempX = VUSB摄像头坐标X + movedX
            VUSB摄像头坐标X = tempX
            VUSB摄像头坐标Y = tempY
            pntViewLocalXY4USBC = e.GetPosition(Nothing)
        End If
    End Sub

    Private Sub Grid4UBCamera_MouseLeftButtonUp(ByVal sender As Object, ByVal e As System.Windows.Input.MouseButtonEventArgs) Handles Grid4UBCamera.MouseLeftButtonUp
        Dim FE4Sender As FrameworkElement = DirectCast(sender, FrameworkElement)
        bnlOnDragDroping4USBC = False
        FE4Sender.ReleaseMouseCapture()
        e.Handled = True
    End Sub

    ''' <summary>
    ''' Zooms the camera preview with the mouse wheel, writing one value to both the X and Y scale
    ''' so the aspect ratio is kept.
    ''' </summary>
    Private Sub Grid4UBCamera_MouseWheel(ByVal sender As Object, ByVal e As System.Windows.Input.MouseWheelEventArgs) Handles Grid4UBCamera.MouseWheel
        Dim FE4Sender As FrameworkElement = DirectCast(sender, FrameworkElement)
        ' A standard wheel notch of 120 gives a step of 0.06; scrolling away from the user
        ' (positive Delta) lowers the scale, so a scale of 1 becomes 0.94.
        Dim delta = (e.Delta / 2000)
        Dim tmpScaleX = VUSB摄像头X缩放 - delta
        ' The bounds are exclusive: a step that would reach ScaleXMin or ScaleXMax exactly is
        ' ignored, and the scale stays where it was.
        If (tmpScaleX > ScaleXMin) And (tmpScaleX < ScaleXMax) Then
            VUSB摄像头X缩放 = tmpScaleX
        End If
        ' The Y scale is checked against the X candidate and bounds, so both axes change together
        ' or not at all.
        If (tmpScaleX > ScaleXMin) And (tmpScaleX < ScaleXMax) Then
            VUSB摄像头Y缩放 = tmpScaleX
        End If
    End Sub

    Private Sub btn4USBCameraCaptureImage_Click(ByVal sender As Object, ByVal e As System.Windows.RoutedEventArgs) Handles btn4USBCameraCaptureImage.Click
        '注意只是捕获图像，不是捕获视频。捕获的视频，仍然保存为png格式的图片，并不是视频。。。
        Dim strImgToSave4CameraInput As String = V截取屏SaveTo & "\" & "img" + Date.Now.ToString("yyyyMMddHHmmssffff") & ".png"
        ' Saves a PNG snapshot of the camera preview element into V截取屏SaveTo, named "img" plus a
        ' timestamp down to ten-thousandths of a second, so quick repeated clicks get distinct
        ' names.
        Dim encoder As New PngBitmapEncoder()
        ' The bitmap is sized from the element's RenderSize at 96 DPI, so one device-independent
        ' unit equals one pixel; what gets captured is the rendered element, not a frame from the
        ' device.
        Dim VCE4Targets As RenderTargetBitmap = New RenderTargetBitmap(VCE4USBCamera.RenderSize.Width, VCE4USBCamera.RenderSize.Height, 96, 96, PixelFormats.Default)
        VCE4Targets.Render(VCE4USBCamera)
        encoder.Frames.Add(BitmapFrame.Create(VCE4Targets))
        ' FileMode.Create overwrites any file with the same name; if the save directory does not
        ' exist, opening the stream throws.
        Dim VCE4FilePath As FileStream = New FileStream(strImgToSave4CameraInput, FileMode.Create)
        encoder.Save(VCE4FilePath)
        VCE4FilePath.Close()
        VCE4FilePath.Dispose()
        VCE4Targets = Nothing
    End Sub

    ''' <summary>
    ''' Returns the camera preview to the origin with no rotation and unit scale on both axes.
    ''' </summary>
    Private Sub btn4USBCameraResetView_Click(ByVal sender As Object, ByVal e As System.Windows.RoutedEventArgs) Handles btn4USBCameraResetView.Click
        VUSB摄像头坐标Y = 0
        VUSB摄像头坐标X = 0
        VUSB摄像头旋转角度 = 0
        VUSB摄像头X缩放 = 1
        VUSB摄像头Y缩放 = 1
    End Sub


    ''''任务栏函数''''任务鳌''''任务螃蟹''''TaskBar''''任务栏
    Private Sub InitTaskCrab()
        ' Prepares the task queue: creates the shared sound player and reads the queue's maximum
        ' size from the user configuration.
        AppPublicHorn = New System.Media.SoundPlayer
        ' The configuration must contain this TasksList element; without it the lookup yields
        ' Nothing and reading its attribute fails.
        Dim xeTasksList As System.Xml.XmlElement = XmlDoc4UserConfig.DocumentElement.SelectSingleNode("/AppUserConofig/MainWinUI/TaskManagerBar/TasksList")
        ' The MaxTaskNumber attribute is read as a string and converted implicitly to the Integer
        ' field, so a non-numeric value raises a conversion error.
        intWaitingTaskListMaxNumber = xeTasksList.GetAttribute("MaxTaskNumber")
    End Sub

    ''' <summary>
    ''' Starts dragging the task bar panel, with the same flag, pointer and capture sequence as the
    ''' other draggable grids.
    ''' </summary>
    Private Sub Grid4TaskCrab_MouseLeftButtonDown(ByVal sender As Object, ByVal e As System.Windows.Input.MouseButtonEventArgs) Handles Grid4TaskCrab.MouseLeftButtonDown
        Dim FE4Sender As FrameworkElement = DirectCast(sender, FrameworkElement)
        bnlOnDragDroping4TaskCrab = True
        pntViewLocalXY4TaskCrab = e.GetPosition(Nothing)
        FE4Sender.CaptureMouse()
        FE4Sender.Cursor = Cursors.Hand
        e.Handled = True
    End Sub

    ''' <summary>
    ''' Moves the task bar panel by the incremental pointer delta unless VTaskCrabUIIsLocked is set;
    ''' no bounds are applied.
    ''' </summary>
    Private Sub Grid4TaskCrab_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Input.MouseEventArgs) Handles Grid4TaskCrab.MouseMove
        If VTaskCrabUIIsLocked Then
            Return
        End If
        Dim pntcurrentViewLocalXY4TaskCrab As Point = e.GetPosition(Nothing)
        If e.LeftButton = MouseButtonState.Pressed And bnlOnDragDroping4TaskCrab Then
            Dim movedX = pntcurrentViewLocalXY4TaskCrab.X - pntViewLocalXY4TaskCrab.X
            Dim movedY = pntcurrentViewLocalXY4TaskCrab.Y - pntViewLocalXY4TaskCrab.Y
            Dim tempY = VTaskCrab坐标Y + movedY
            Dim tempX = VTaskCrab坐标X + movedX
            VTaskCrab坐标X = tempX
            VTaskCrab坐标Y = tempY
            pntViewLocalXY4TaskCrab = e.GetPosition(Nothing)
        End If
    End Sub

    ''' <summary>
    ''' Ends the task bar drag by clearing the flag and releasing the mouse capture.
    ''' </summary>
    Private Sub Grid4TaskCrab_MouseLeftButtonUp(ByVal sender As Object, ByVal e As System.Windows.Input.MouseButtonEventArgs) Handles Grid4TaskCrab.MouseLeftButtonUp
        Dim FE4Sender As FrameworkElement = DirectCast(sender, FrameworkElement)
        bnlOnDragDroping4TaskCrab = False
        FE4Sender.ReleaseMouseCapture()
        e.Handled = True
    End Sub

    ''' <summary>
    ''' Adds a task node to the interior task list in the user configuration, then starts processing
    ''' that list only if an interior task is not already running.
    ''' </summary>
    Private Sub AskInterTaskCrab2TakeANewMission(ByVal xmlANewTaskDataNode As System.Xml.XmlElement)
        Dim xeInteriorTasksList As System.Xml.XmlElement = XmlDoc4UserConfig.DocumentElement.SelectSingleNode("/AppUserConofig/MainWinUI/TaskManagerBar/InteriorTasksList")
        Dim intXeInteriorTasksListNodeCount As Integer = xeInteriorTasksList.ChildNodes.Count
        AddAXMLNode2XmlNodeQuery("/AppUserConofig/MainWinUI/TaskManagerBar/InteriorTasksList", xmlANewTaskDataNode)
        ' When a task is already running, the node is only appended here and
        ' DealWithTheInteriorTasksList is not called.
        If VInterTaskCrabIsRunningTask = False Then
            '   检查队列中是否只有一个任务，任务鳌能使用bnlIsRunningTask，另外一个介入窗口的任务鳌也可以使用这个FLag吗，或者说只要是任务鳌程序就可以用这个bnlIsRunningTask
            DealWithTheInteriorTasksList()   ''如果不是正在运行任务才需要处理队列
        End If
    End Sub

End Class
