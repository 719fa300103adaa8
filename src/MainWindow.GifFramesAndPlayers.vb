Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Input
Imports System.IO
Imports System.Windows.Media
Imports System.Windows.Media.Imaging
Imports System.Media
Imports System.Windows.Threading
Imports System.ComponentModel
Imports System.Windows.Media.Effects
Partial Public Class MainWindow
    Inherits Window

    ''' <summary>
    ''' Removes the selected frame only from the in-memory array TempList4gifframe, which the other
    ''' frame handlers in this file read, so later reverse, save and GIF export work on the shorter
    ''' sequence.
    ''' </summary>
    Private Sub btnDelSelectFrameItem(sender As Object, e As RoutedEventArgs)
        '将GIF的某一帧去掉，不影响原文件
        If (-1 = ListBox4GifFlames.SelectedIndex) Then
            ' SelectedIndex is -1 when nothing is selected, and RemoveAt would throw on it, so the
            ' user is prompted and the method returns.
            MsgBox("请先选择一帧！")
            Return
        End If

        '弹出对话框，说明删除的影响。
        If MsgBoxResult.Yes = MsgBox("即将删除当前被选中的帧。（删除帧不影响原文件，只用于挑选帧序列生成gif时的帧）", MsgBoxStyle.YesNo, "删除帧") Then
            ' The list box is bound to TempList4gifframe itself, so its selected index is also the
            ' array index. The array is copied into a list because arrays cannot drop an element.
            ' For example, selecting the third item removes element 2 and a five-frame array
            ' becomes four. The shortened array is a new object, so ItemsSource must be set again
            ' for the list box to show it.
            Dim lstFrames As List(Of BitmapFrame) = New List(Of BitmapFrame)

            '将当前帧集合赋值给列表
            lstFrames = TempList4gifframe.ToList()

            '将所选帧从列表中移除。
            lstFrames.RemoveAt(ListBox4GifFlames.SelectedIndex)

            '列表重新赋值数组，数组成员数量少1
            ReDim TempList4gifframe(lstFrames.Count - 1)

            '将少了一个成员的列表赋值到新的数组
            TempList4gifframe = lstFrames.ToArray

            '重新绑定数据
            ListBox4GifFlames.ItemsSource = TempList4gifframe
        End If

    End Sub

    Private Sub btnInsertPSelectItem(sender As Object, e As RoutedEventArgs)

    End Sub

    Private Sub btnInsertBSelectItem(sender As Object, e As RoutedEventArgs)

    End Sub

    ''' <summary>
    ''' Reverses the frame order in place by swapping each element with its mirror at lngCount -
    ''' index.
    ''' </summary>
    Private Sub btnReverseFrames(sender As Object, e As RoutedEventArgs)
        Dim temp As Object

        '只交换个数的一半次
        '第一帧与最后一帧交换，第二帧与倒数第二帧交换，第三帧与倒数第三帧交换……。
        '奇数偶数时交换帧的处理不一样
        If (TempList4gifframe IsNot Nothing) AndAlso TempList4gifframe.Count > 1 Then

            ' The guard above skips empty and single-frame sequences, so lngCount is at least 1
            ' here.
            Dim lngCount = TempList4gifframe.Count - 1 '数组总数减1，为最后一个帧页的下标
            ' Integer division picks the midpoint. With four frames, lngCount is 3 and 3\2 = 1, so
            ' index 0 swaps with 3 and index 1 swaps with 2. With five frames, index runs 0 to 2,
            ' and element 2 is swapped with itself, so the middle frame stays put.
            For index = 0 To lngCount \ 2

                temp = TempList4gifframe(index)
                TempList4gifframe(index) = TempList4gifframe(lngCount - index)
                TempList4gifframe(lngCount - index) = temp

            Next

            ' ItemsSource still points at the same array, and an array raises no change
            ' notifications, so the list box must be refreshed to show the swapped order.
            ListBox4GifFlames.Items.Refresh()

        End If
    End Sub


    ''' <summary>
    ''' Builds a new frame sequence from the image files of a chosen folder. The first decoded frame
    ''' of each file is scaled so its longer side is 360 units, and the resulting array replaces
    ''' TempList4gifframe and becomes the list box source.
    ''' </summary>
    Private Sub btnImportImageFilesAsFrames(sender As Object, e As RoutedEventArgs)

        Dim strImagesDir As String = ""
        Dim objFileShower As New System.Windows.Forms.FolderBrowserDialog()
        Dim objImageFrames(-1) As BitmapFrame

        objFileShower.ShowNewFolderButton = False
        ' The folder dialog starts at the output directory stored in SystemConfigTable.
        objFileShower.SelectedPath = getTableData("SystemConfigTable", "输出目录", "数值")
        objFileShower.Description = "请选定存放要转换成gif文件各帧的图片文件所在的目录！注：文件按xxx次序排列成gif的各个帧页面！请将各文件按照xxx次序命名。"

        If objFileShower.ShowDialog() = Forms.DialogResult.OK Then

            Try
                ' If the dialog returns an empty path, strImagesDir keeps its initial empty value.
                If objFileShower.SelectedPath <> "" Then
                    strImagesDir = objFileShower.SelectedPath '文件路径赋值
                End If

            Catch ex As Exception

            End Try

            '遍历文件夹，获取各个文件的信息列表
            Dim lngCnt As Integer = 0
            Dim objDir As New DirectoryInfo(strImagesDir)
            Dim lstFileInfo As Object = Nothing
            ' Extension matching is case-insensitive through ToLower, so ".JPG" and ".jpg" both
            ' pass. Only files directly in the folder are taken, not those in subfolders.
            lstFileInfo = objDir.GetFiles("*.*", SearchOption.TopDirectoryOnly).Where(Function(FileT) FileT.Extension.ToLower = ".jpg" Or FileT.Extension.ToLower = ".jpeg" Or FileT.Extension.ToLower = ".bmp" Or FileT.Extension.ToLower = ".ico" Or FileT.Extension.ToLower = ".gif" Or FileT.Extension.ToLower = ".png" Or FileT.Extension.ToLower = ".tif").ToList()
            ' lngCnt is the last index, one less than the number of matches. An empty folder gives
            ' -1, so the ReDim makes an empty array and the loop body never runs.
            lngCnt = objDir.GetFiles("*.*", SearchOption.TopDirectoryOnly).Where(Function(FileT) FileT.Extension.ToLower = ".jpg" Or FileT.Extension.ToLower = ".jpeg" Or FileT.Extension.ToLower = ".bmp" Or FileT.Extension.ToLower = ".ico" Or FileT.Extension.ToLower = ".gif" Or FileT.Extension.ToLower = ".png" Or FileT.Extension.ToLower = ".tif").Count() - 1

            ReDim objImageFrames(lngCnt)

            For intIdx As Integer = 0 To lngCnt

                Dim objImageDecoder As BitmapDecoder
                ' OnLoad caching decodes the whole image during creation. Only the first frame of
                ' each file is used, so a multi-frame gif or tif contributes a single frame.
                objImageDecoder = BitmapDecoder.Create(New Uri(lstFileInfo(intIdx).FullName), BitmapCreateOptions.PreservePixelFormat, BitmapCacheOption.OnLoad)

                ' 360 is the target length of the longer side. A landscape 800x600 image becomes
                ' 360 wide and 600*360/800 = 270 high. A portrait 600x800 image keeps a height of
                ' 360 and gets a width of 270. A square image takes the Else branch and becomes
                ' 360x360.
                Dim lngAimH As Integer = 360
                Dim lngAimW As Integer
                Dim dblScaleRate As Double
                If objImageDecoder.Frames.FirstOrDefault().Width > objImageDecoder.Frames.FirstOrDefault().Height Then
                    lngAimW = lngAimH
                    ' The Double result is rounded when it is stored in the Integer, so the scaled
                    ' sides are whole numbers.
                    lngAimH = objImageDecoder.Frames.FirstOrDefault().Height * lngAimH / objImageDecoder.Frames.FirstOrDefault().Width
                Else

                    lngAimW = objImageDecoder.Frames.FirstOrDefault().Width * lngAimH / objImageDecoder.Frames.FirstOrDefault().Height
                End If

                ' ScaleTransform takes factors, not sizes. For 800x600, the factors are 360/800 =
                ' 0.45 and 270/600 = 0.45, so the aspect ratio is kept apart from rounding.
                Dim objFrameNeedAlign As BitmapFrame = BitmapFrame.Create(New TransformedBitmap(objImageDecoder.Frames.FirstOrDefault(), New ScaleTransform(lngAimW / objImageDecoder.Frames.FirstOrDefault().Width, lngAimH / objImageDecoder.Frames.FirstOrDefault().Height)))

                objImageFrames(intIdx) = objFrameNeedAlign
            Next

            ' The array is replaced rather than edited, which discards any earlier frames.
            ' Rebinding ItemsSource makes the list box show the new set.
            ReDim TempList4gifframe(objImageFrames.Count - 1)
            TempList4gifframe = objImageFrames

            ListBox4GifFlames.ItemsSource = TempList4gifframe
        End If

    End Sub


    ''' <summary>
    ''' Writes every frame as its own image file, deriving numbered names from one path chosen in
    ''' the dialog. The selected item's name only seeds the default file name.
    ''' </summary>
    Private Sub btnSaveAllFrameItem(sender As Object, e As RoutedEventArgs)
        Dim strSelectItemName As String
        Try
            ' SelectedItem is Nothing when no frame is selected, so ToString throws, and the catch
            ' turns that into the prompt to pick a frame.
            strSelectItemName = Path.GetFileNameWithoutExtension(ListBox4GifFlames.SelectedItem.ToString())
        Catch ex As Exception
            MsgBox("请先选择一帧")

            Return
        End Try


        Dim dlg As New Microsoft.Win32.SaveFileDialog
        '初始化保存对话框的默认标题、文件名、默认文件后缀等等参数
        dlg.Title = "保存所有的分解帧。"
        dlg.FileName = strSelectItemName
        dlg.DefaultExt = "jpg"
        ' FilterIndex is 1-based and is passed to GenerateImage as the format. The order of these
        ' filters therefore has to line up with the values of enumImageFormat.
        dlg.Filter = "Bitmap (*.bmp)|*.bmp|JPEG (*.jpg)|*.jpg|PNG (*.png)|*.png|TIFF (*.tif)|*.tif"
        ' Position 2 is the JPEG entry, matching DefaultExt.
        dlg.FilterIndex = 2
        dlg.RestoreDirectory = True
        dlg.AddExtension = False

        If dlg.ShowDialog() = True Then
            Dim strfilepath As String
            Try
                strfilepath = dlg.FileName  '获取文件路径(包括文件名,本示例是Image)

                ' The loop counts list box items but reads TempList4gifframe, which relies on the
                ' list box being bound to that same array.
                For intFrameIdx As Integer = 0 To ListBox4GifFlames.Items.Count - 1
                    ' The frame index goes in front of the extension. "frame.jpg" gives
                    ' frame0.jpg, frame1.jpg and so on. AddExtension is off, so a name typed
                    ' without an extension takes the one of the chosen filter.
                    Dim strExt As String = Path.GetExtension(strfilepath)
                    ' Splitting on "|" yields alternating description and pattern entries, so the
                    ' pattern of filter n sits at split position 2n-1. FilterIndex 2 gives
                    ' position 3, "*.jpg", which TrimStart turns into ".jpg".
                    If strExt = "" Then strExt = dlg.Filter.Split("|"c)(dlg.FilterIndex * 2 - 1).TrimStart("*"c)
                    Dim newPath As String = Path.Combine(Path.GetDirectoryName(strfilepath), Path.GetFileNameWithoutExtension(strfilepath) & CStr(intFrameIdx) & strExt)

                    ' FileMode.Create overwrites an existing file of the same name. The Using
                    ' block closes each file even when encoding throws.
                    Using fs As FileStream = New FileStream(newPath, FileMode.Create)
                        GenerateImage(TempList4gifframe(intFrameIdx), dlg.FilterIndex, fs)
                    End Using

                Next
            Catch ex As Exception
                ' Any failure ends the loop, so frames already written stay on disk and the
                ' remaining ones are not written.
                MsgBox("保存失败：" & ex.Message)

            End Try
        End If
    End Sub
    ''' <summary>
    ''' Encodes the whole frame array into one GIF in memory, inserts an extra block into the
    ''' encoded bytes, and writes the result to the chosen file.
    ''' </summary>
    Private Sub btnSaveFramesAsGif(sender As Object, e As RoutedEventArgs)
        Dim strSelectItemName As String

        Dim dlg As New Microsoft.Win32.SaveFileDialog
        '初始化保存对话框的默认标题、文件名、默认文件后缀等等参数
        dlg.Title = "将当前的帧序列合成为一个gif文件！"
        ' GetRandomFileName returns a random name with an extension. Dropping the extension and
        ' prefixing "T_" gives a default name unlikely to match an existing file.
        dlg.FileName = "T_" & Path.GetFileNameWithoutExtension(Path.GetRandomFileName())
        dlg.DefaultExt = "gif"
        dlg.Filter = "GIF files(*.gif)|*.gif|JPG (*.jpg)|*.jpg"
        dlg.FilterIndex = 1
        dlg.RestoreDirectory = True
        dlg.AddExtension = True

        Dim strfilepath As String = ""

        ' This check runs before the dialog opens, so the user is never asked for a path when
        ' there is nothing to encode.
        If TempList4gifframe Is Nothing OrElse TempList4gifframe.Count = 0 Then
            MsgBox("当前没有可合成的帧！")
            Return
        End If

        If dlg.ShowDialog() = True Then
            Dim binaryStream As New IO.MemoryStream
            strfilepath = dlg.FileName  '获取文件路径(包括文件名,本示例是Image)

            ' The encoder receives the array as it stands, so any deletions or reversals made
            ' earlier are reflected in the output order.
            Dim gifE As New GifBitmapEncoder With {
                .Frames = TempList4gifframe
            }

            gifE.Save(binaryStream)

            'gif修改源文件添加gif、帧标记合并后新生成的gif
            Dim sourceStream = binaryStream.ToArray
            '添加netscape帧重复标记
            Dim gifNetscapeFlag As Byte() = {&H21, &HFF, &HB, &H4E, &H45, &H54, &H53, &H43, &H41, &H50, &H45, &H32, &H2E, &H30, &H3, &H1, &H0, &H0, &H0}
            ' The list is sized up front to the final length: the encoded bytes plus the inserted
            ' block.
            Dim newStream As New List(Of Byte)(sourceStream.Length + gifNetscapeFlag.Length)
            ' The block is spliced in after the first 13 bytes of the encoder's output, and
            ' everything from byte 13 on follows it unchanged. The written file is therefore
            ' exactly gifNetscapeFlag.Length bytes longer than what the encoder produced.
            newStream.AddRange(sourceStream.Take(13))
            newStream.AddRange(gifNetscapeFlag)
            newStream.AddRange(sourceStream.Skip(13))

            '将新添加的Byte重新生成gif文件
            System.IO.File.WriteAllBytes(strfilepath, newStream.ToArray)

            newStream = Nothing

            If Not binaryStream Is Nothing Then

                binaryStream.Dispose() '加速回收
                binaryStream.Close() '关闭流
                binaryStream = Nothing

            End If
        End If

    End Sub
    ''' <summary>
    ''' Saves only the selected frame through SaveAsPic. The default name is the item's text without
    ''' extension plus its 1-based position, so the third frame of an item reading "clip" suggests
    ''' "clip_3".
    ''' </summary>
    Private Sub btnSaveSelectFrameItem(sender As Object, e As RoutedEventArgs)
        If (-1 = ListBox4GifFlames.SelectedIndex) Then
            MsgBox("请先选择一帧！")
            Return
        End If

        Dim strSelectItemName As String
        strSelectItemName = Path.GetFileNameWithoutExtension(ListBox4GifFlames.SelectedItem.ToString())
        SaveAsPic(ListBox4GifFlames.SelectedIndex, strSelectItemName + "_" + CStr(ListBox4GifFlames.SelectedIndex + 1))
    End Sub
    '保存帧为图片文件
    Private Sub SaveAsPic(ByVal intListImgIndex As Integer, ByVal strDefaultName As String)

        ' Encodes the frame at intListImgIndex of TempList4gifframe in the format chosen by filter
        ' position. Unlike the save-all handler, AddExtension is on here, so the dialog appends
        ' the extension itself.
        Dim dlg As New Microsoft.Win32.SaveFileDialog
        '初始化保存对话框的默认标题、文件名、默认文件后缀等等参数
        dlg.Title = "保存"
        dlg.FileName = strDefaultName
        dlg.DefaultExt = "jpg"
        dlg.Filter = "Bitmap (*.bmp)|*.bmp|JPEG (*.jpg)|*.jpg|PNG (*.png)|*.png|TIFF (*.tif)|*.tif"
        dlg.FilterIndex = 2
        dlg.RestoreDirectory = True
        dlg.AddExtension = True

        If dlg.ShowDialog() = True Then
            Dim strfilepath As String
            Try
                strfilepath = dlg.FileName  '获取文件路径(包括文件名,本示例是Image)
                Using fs As FileStream = New FileStream(strfilepath, FileMode.Create)
                    ' As in the save-all handler, filter positions 1 to 4 reach GenerateImage as
                    ' enumImageFormat values.
                    GenerateImage(TempList4gifframe(intListImgIndex), dlg.FilterIndex, fs)
                End Using

            Catch ex As Exception
                MsgBox("保存失败：" & ex.Message)

            End Try
        End If
    End Sub


    ''' <summary>
    ''' Picks an encoder for the format, wraps the bitmap as its single frame, and writes it to
    ''' destStream. The caller owns the stream and closes it.
    ''' </summary>
    Private Sub GenerateImage(ByVal bitmap As BitmapSource, ByVal format As enumImageFormat, ByVal destStream As Stream)
        Dim encoder As BitmapEncoder = Nothing
        Select Case format
            Case enumImageFormat.JPG
                encoder = New JpegBitmapEncoder
            Case enumImageFormat.PNG
                encoder = New PngBitmapEncoder
            Case enumImageFormat.BMP
                encoder = New BmpBitmapEncoder
            Case enumImageFormat.GIF
                encoder = New GifBitmapEncoder
            Case enumImageFormat.TIF
                encoder = New TiffBitmapEncoder
            Case Else
                ' An unknown format throws here, so encoder is never Nothing past this point.
                Throw New System.InvalidOperationException
        End Select
        encoder.Frames.Add(BitmapFrame.Create(bitmap))
        encoder.Save(destStream)
    End Sub


    Private Sub ME4UDAVPlayNow_MediaFailed(sender As Object, e As ExceptionRoutedEventArgs) Handles ME4UDAVPlayNow.MediaFailed
        MessageBox.Show(e.ErrorException.Message & vbCrLf & "缺少解码器无法播放。请安装类似K-Lite_Codec万能解码器的解码器。该文件可以自行去其网站下载安装，或者在程序所在文件夹下的Sub目录找到文件K-Lite_Codec_Pack_1695_Mega.exe运行安装。", "缺少解码器", MessageBoxButton.OK, MessageBoxImage.Warning, MessageBoxResult.None)
    End Sub

    Private Sub ME4UDAVPlayNow_MediaOpened(sender As Object, e As RoutedEventArgs) Handles ME4UDAVPlayNow.MediaOpened

        Sld4UDAVPlayTime.Minimum = 0 '设置滑动块的最小值

        ' NaturalDuration has no TimeSpan for sources without a known length. In that case the
        ' slider maximum and total-time text keep their previous values.
        If ME4UDAVPlayNow.NaturalDuration.HasTimeSpan Then
            Sld4UDAVPlayTime.Maximum = ME4UDAVPlayNow.NaturalDuration.TimeSpan.TotalSeconds '设置滑动块的最大值
            ' The total length is stored as whole seconds, with CInt rounding, for example, 125.6
            ' s to 126.
            WriteToModel通用表("F_当前文件时间总长秒值", "数值", CInt(Sld4UDAVPlayTime.Maximum)) '等长切割读整秒

            ' The backslashes escape the colons in the custom TimeSpan format. "hh" is the hours
            ' component, so whole days are not shown.
            TBlck4UDTotalTime.Text = ME4UDAVPlayNow.NaturalDuration.TimeSpan.ToString("hh\:mm\:ss") '设置总时间Label里面的文本

        End If

        Dim strFileExtension As String = Path.GetExtension(TheFileNow.strOriginFilePath).ToLower

        '获取图片尺寸，用于显示等


        If TheFileNow.FEnumFileType = EnumTFileType.TVideo _
            AndAlso bnlFlag4OSLowThenWin10 Then

            ' The natural video size is only known once the media has opened, which is why it is
            ' read here. It is then copied to TheFileNow, the current display size fields, the
            ' parsed video info and the XML user config, so all of them hold the same values.
            TheFileNow.pixelH = ME4UDAVPlayNow.NaturalVideoHeight
            TheFileNow.pixelW = ME4UDAVPlayNow.NaturalVideoWidth

            V当前显示内容像素高 = TheFileNow.pixelH
            V当前显示内容像素宽 = TheFileNow.pixelW

            ' DirectCast requires FileDetailInfo to be a clsParseInfoOfVideo. Any other type
            ' throws InvalidCastException.
            DirectCast(TheFileNow.FileDetailInfo, clsParseInfoOfVideo).分辨率像素高 = TheFileNow.pixelH
            DirectCast(TheFileNow.FileDetailInfo, clsParseInfoOfVideo).分辨率像素宽 = TheFileNow.pixelW

            SetXMLNodeAttribute("/AppUserConofig/MainWinUI/FileInfoBoard/视频文件项/分辨率像素高", "Value", CStr(TheFileNow.pixelH))
            SetXMLNodeAttribute("/AppUserConofig/MainWinUI/FileInfoBoard/视频文件项/分辨率像素宽", "Value", CStr(TheFileNow.pixelW))

        End If


    End Sub

    Private Sub ME4UDAVPlayNow_MediaEnded(sender As Object, e As RoutedEventArgs) Handles ME4UDAVPlayNow.MediaEnded
        ' IsChecked is a nullable Boolean, so there are three cases. True replays the same file,
        ' False moves to the next item through BtnGoForward_Click, and the indeterminate Nothing
        ' state unchecks the play button.
        If Tbtn_UDAVCycle.IsChecked = True Then
            ME4UDAVPlayNow.Stop()
            ME4UDAVPlayNow.Play()
        ElseIf Tbtn_UDAVCycle.IsChecked = False Then '完成一集 '05-08 增加可以播放列表模式播放。
            '播放完转下一轮播
            BtnGoForward_Click(Nothing, Nothing)
        Else
            '播放完设置为停止播放
            Tbtn_UDAVPlay.IsChecked = False
        End If

    End Sub

    Private Sub Sld4UDAVPlayTime_DragStarted(sender As Object, e As Primitives.DragStartedEventArgs)

        ' While this flag is set, UDAVProgress_Tick does not write the player position into the
        ' slider, so the thumb does not jump under the pointer.
        bnlUDUserIsOn = True

    End Sub
    Private Sub Sld4UDAVPlayTime_DragCompleted(sender As Object, e As Primitives.DragCompletedEventArgs)

        ' The flag is cleared before the final seek, so the next tick resumes following playback
        ' from the new position.
        bnlUDUserIsOn = False '用户动位置不用系统触发

        ME4UDAVPlayNow.Position = TimeSpan.FromSeconds(Sld4UDAVPlayTime.Value)

    End Sub
    Private Sub Sld4UDAVPlayTime_DragDelta(sender As Object, e As Primitives.DragDeltaEventArgs)

        ' Seeks continuously during the drag so the picture follows the thumb.
        ME4UDAVPlayNow.Position = TimeSpan.FromSeconds(Sld4UDAVPlayTime.Value)

    End Sub

    ''' <summary>
    ''' Runs once a second from tmrUDAVProgress. For video and audio it moves the slider to the
    ''' player position. For other files it steps the position forward by 0.1 s per tick in a loop.
    ''' </summary>
    Private Sub UDAVProgress_Tick(sender As Object, e As EventArgs)
        If bnlUDUserIsOn = False Then '拖动时不自动调整

            ' Static keeps tickAdd between calls, so the looping position carries on from one tick
            ' to the next.
            Static tickAdd As Double = 0
            If TheFileNow IsNot Nothing _
                AndAlso (TheFileNow.FEnumFileType = EnumTFileType.TVideo Or EnumTFileType.TAudio = TheFileNow.FEnumFileType) Then


                Sld4UDAVPlayTime.Value = ME4UDAVPlayNow.Position.TotalSeconds

            Else

                ' Once tickAdd is above 3, the next tick resets it to 0.1 instead of adding, so
                ' the shown position cycles between about 0.1 s and 3 s.
                If tickAdd > 3 Then '设置动态GIF的时间为3秒
                    tickAdd = 0.1
                Else

                    tickAdd = tickAdd + 0.1
                End If
                ME4UDAVPlayNow.Position = TimeSpan.FromSeconds(tickAdd)
            End If
        End If
    End Sub

    Private Sub Sld4UDAVPlayTime_PreviewMouseMove(sender As Object, e As MouseEventArgs)

        Dim a = 0

        Dim p As Point = e.GetPosition(Sld4UDAVPlayTime)

    End Sub

    Private Sub Sld4UDAVPlayTime_PreviewMouseLeftButtonUp(sender As Object, e As MouseButtonEventArgs) Handles Sld4UDAVPlayTime.PreviewMouseLeftButtonUp
        ' Seeks to the slider value whenever the left button is released over the slider, whether
        ' or not a drag preceded it.
        ME4UDAVPlayNow.Position = TimeSpan.FromSeconds(Sld4UDAVPlayTime.Value)


    End Sub

    ''' <summary>
    ''' The handler is attached to both Checked and Unchecked, so the timer and the player always
    ''' start or pause together.
    ''' </summary>
    Private Sub Tbtn_UDAVPlay_Checked(sender As Object, e As RoutedEventArgs) Handles Tbtn_UDAVPlay.Checked, Tbtn_UDAVPlay.Unchecked
        If Tbtn_UDAVPlay.IsChecked = True Then
            ' tmrUDAVProgress is created by InitUDMEPlay, which has to run before this button is
            ' first toggled.
            tmrUDAVProgress.Start()
            ME4UDAVPlayNow.Play()

        Else

            tmrUDAVProgress.Stop()
            ME4UDAVPlayNow.Pause()
        End If
    End Sub

    Private Sub InitUDMEPlay()

        tmrUDAVProgress = New DispatcherTimer
        AddHandler tmrUDAVProgress.Tick, New EventHandler(AddressOf UDAVProgress_Tick)
        ' With this interval, the slider and the looping GIF position are updated once per second.
        tmrUDAVProgress.Interval = TimeSpan.FromSeconds(1)  ' 1 秒执行一次
    End Sub

    '05-09 开始合并音频和图片部分: 
    Private Sub ME4AVPlayNow_MediaFailed(sender As Object, e As ExceptionRoutedEventArgs) Handles ME4AVPlayNow.MediaFailed
        MessageBox.Show(e.ErrorException.Message & vbCrLf & "缺少解码器无法播放。请安装类似K-Lite_Codec万能解码器的解码器。该文件可以自行去其网站下载安装，也可以在程序包中找到该文件执行安装。", "缺少解码器", MessageBoxButton.OK, MessageBoxImage.Warning, MessageBoxResult.None)
    End Sub

    Private Sub ME4AVPlayNow_MediaOpened(sender As Object, e As RoutedEventArgs) Handles ME4AVPlayNow.MediaOpened

        Sld4AVPlayTime.Minimum = 0 '设置滑动块的最小值

        If ME4AVPlayNow.NaturalDuration.HasTimeSpan Then
            Sld4AVPlayTime.Maximum = ME4AVPlayNow.NaturalDuration.TimeSpan.TotalSeconds '设置滑动块的最大值

            TBlck4TotalTime.Text = ME4AVPlayNow.NaturalDuration.TimeSpan.ToString("hh\:mm\:ss") '设置总时间Label里面的文本
        End If
    End Sub

    Private Sub ME4AVPlayNow_MediaEnded(sender As Object, e As RoutedEventArgs) Handles ME4AVPlayNow.MediaEnded

        ' This player always restarts from the beginning when it ends; no toggle is consulted.
        ME4AVPlayNow.Stop()
        ME4AVPlayNow.Play()

    End Sub

    Private Sub Sld4AVPlayTime_DragStarted(sender As Object, e As Primitives.DragStartedEventArgs)
        ' This flag only stops AVProgress_Tick from updating the slider. Seeking during a drag
        ' still happens in Sld4AVPlayTime_ValueChanged.
        bnlUserIsOn = True
    End Sub

    Private Sub Sld4AVPlayTime_DragCompleted(sender As Object, e As Primitives.DragCompletedEventArgs)
        bnlUserIsOn = False
    End Sub


    Private Sub Sld4AVPlayTime_ValueChanged(sender As Object, e As RoutedPropertyChangedEventArgs(Of Double)) Handles Sld4AVPlayTime.ValueChanged
        ' bnlFlag4AVTick separates timer-driven value changes from user ones. AVProgress_Tick sets
        ' it before assigning Value, and this event runs during that assignment. It sees True,
        ' clears the flag and skips the seek, so playback is not pushed back to its own position.
        If bnlFlag4AVTick = True Then
            bnlFlag4AVTick = False
        Else
            ' Any other change, such as a drag or a click on the slider, seeks the player and
            ' updates the current-time text at once.
            ME4AVPlayNow.Position = TimeSpan.FromSeconds(Sld4AVPlayTime.Value)
            TBlck4NowTime.Text = ME4AVPlayNow.Position.ToString("hh\:mm\:ss")
        End If
    End Sub

    Private Sub AVProgress_Tick(sender As Object, e As EventArgs)

        If bnlUserIsOn = False Then

            '为了防止values变化的时候做出反应
            bnlFlag4AVTick = True


            ' This Static is separate from the one in UDAVProgress_Tick, so each player keeps its
            ' own looping GIF position.
            Static tickAdd As Double = 0
            ' Non-GIF media on the AV screen follows the player position, while GIFs get the same
            ' looping 0.1 s step as the other player.
            If TheFileNow.FEnumFileShowType = EnumTDisplayScreenIndex.TME4AV AndAlso V当前文件是GIF = False Then

                Sld4AVPlayTime.Value = ME4AVPlayNow.Position.TotalSeconds

                TBlck4NowTime.Text = ME4AVPlayNow.Position.ToString("hh\:mm\:ss")

            ElseIf V当前文件是GIF Then 'gif


                If tickAdd > 3 Then '设置动态GIF的时间为3秒
                    tickAdd = 0.1
                Else

                    tickAdd = tickAdd + 0.1
                End If
                ME4AVPlayNow.Position = TimeSpan.FromSeconds(tickAdd)

            End If
            ' The flag is cleared here too, because assigning an unchanged Value raises no
            ' ValueChanged. Otherwise the flag would stay set and swallow the user's next slider
            ' change.
            bnlFlag4AVTick = False


        End If


    End Sub

    Private Sub Tbtn_AVPlay_Checked(sender As Object, e As RoutedEventArgs) Handles Tbtn_AVPlay.Checked, Tbtn_AVPlay.Unchecked

        ' The timer and the player are paired in the same way as the other play toggle.
        ' tmrAVProgress comes from InitMEPlay.
        If Tbtn_AVPlay.IsChecked = True Then
            tmrAVProgress.Start()
            ME4AVPlayNow.Play()

        Else

            tmrAVProgress.Stop()
            ME4AVPlayNow.Pause()
        End If

    End Sub

    Private Sub Btn4TestFullScreen_Click(sender As Object, e As RoutedEventArgs) Handles Btn4TestFullScreen.Click

    End Sub

    Private Sub InitMEPlay()

        tmrAVProgress = New DispatcherTimer
        AddHandler tmrAVProgress.Tick, New EventHandler(AddressOf AVProgress_Tick)
        tmrAVProgress.Interval = TimeSpan.FromSeconds(1)  ' 1 秒执行一次
    End Sub
    '05-12 开始合并音频部分
    '05-12 开始音频播放的事件响应：
    Private Sub Sld4AudioTimeLine_PreviewMouseLeftButtonUp(sender As Object, e As MouseButtonEventArgs) Handles Sld4AudioTimeLine.PreviewMouseLeftButtonUp
        ' The value of this slider seeks ME4UDAVPlayNow when the left button is released over it.
        ME4UDAVPlayNow.Position = TimeSpan.FromSeconds(Sld4AudioTimeLine.Value)

    End Sub

    ' 副屏放映-开始:
    Private Sub Sub_Screen4Show_Drop(sender As Object, e As DragEventArgs) Handles Sub_Screen4Show.Drop '拖过来
        ' The dropped data is read as plain text and used directly as the file path. draggingItem
        ' is cleared once the drop has been handled.
        Dim files As String = e.Data.GetData(DataFormats.StringFormat)

        showDebug("拖过来的文件：" & files)
        ' SubScreenShowItNow plays V副屏SourcePath, so this field has to be set before the call.
        V副屏SourcePath = files
        SubScreenShowItNow(V副屏SourcePath)

        draggingItem = Nothing

    End Sub

    ''' <summary>
    ''' Chooses how the secondary screen shows a file, based on the user type of its extension in
    ''' FileExtensionsTable. The player source is taken from V副屏SourcePath rather than from the
    ''' parameter, so callers set that field to the same path first.
    ''' </summary>
    Private Sub SubScreenShowItNow(ByVal strShowFilePath As String)
        If strShowFilePath IsNot Nothing Then

            ' Extensions missing from the table stay TOthers, which only hides the media controls.
            V副屏SourceType = EnumTFileType.TOthers

            Dim _extension As String = Path.GetExtension(strShowFilePath).ToLower

            ' Rows.Contains searches the table's primary key, so the key has to be the lowercased
            ' extension with its dot, such as ".mp4".
            If DSSystem.Tables("FileExtensionsTable").Rows.Contains(_extension) Then
                V副屏SourceType = getTableData("FileExtensionsTable", _extension, "用户类型")
            End If

            Select Case V副屏SourceType
                Case EnumTFileType.TPic
                    ' Still pictures and GIFs hide the media controls; only audio and video show
                    ' them.
                    V副屏MediaCtrlIsVisibility = False
                    Sub_ME4AVPlayNow.Source = New Uri(V副屏SourcePath)
                    '图片接着会尝试自动播放背景声乐。
                    Tbtn4BKmusicPlayPause_Checked(Nothing, Nothing)


                Case EnumTFileType.TGif
                    V副屏MediaCtrlIsVisibility = False
                    Sub_ME4AVPlayNow.Source = New Uri(V副屏SourcePath)
                    ' GIF, audio and video sources start tmrSubAVProgress, which InitSubMEPlay
                    ' creates. Still pictures do not start it.
                    tmrSubAVProgress.Start()
                    ' For GIFs, the background-music toggle is checked before its handler is
                    ' called directly. The picture and media cases call the handler without
                    ' changing the toggle.
                    Tbtn4BKmusicPlayPause.IsChecked = True
                    '图片接着会尝试自动播放背景声乐。
                    Tbtn4BKmusicPlayPause_Checked(Nothing, Nothing)


                Case EnumTFileType.TAudio, EnumTFileType.TVideo
                    V副屏MediaCtrlIsVisibility = True
                    Sub_ME4AVPlayNow.Source = New Uri(V副屏SourcePath)
                    tmrSubAVProgress.Start()
                    '图片接着会尝试自动播放背景声乐。
                    Tbtn4BKmusicPlayPause_Checked(Nothing, Nothing)

                Case Else
                    V副屏MediaCtrlIsVisibility = False

            End Select

        End If

    End Sub

    Private Sub InitSubMEPlay()

        ' Creates the secondary-screen progress timer, ticking once a second, and starts the
        ' secondary screen in repeat mode with V副屏Number2Do at 0.
        tmrSubAVProgress = New DispatcherTimer
        AddHandler tmrSubAVProgress.Tick, New EventHandler(AddressOf SubAVProgress_Tick)
        tmrSubAVProgress.Interval = TimeSpan.FromSeconds(1)  ' 1 秒执行一次
        V副屏IsPlayRepeat = True
        V副屏Number2Do = 0
    End Sub


End Class
