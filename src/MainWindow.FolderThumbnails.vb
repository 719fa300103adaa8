' Builds the folder's thumbnail list for the directory tree, creates and wires the device
' executors from the system tables, routes their messages to configured actions, and hosts several
' toolbar helpers. Selecting a tree node resets the shared counters and file list. It then starts
' a chain in which AddFileThumbnailItem handles one file per dispatcher call at Background
' priority and queues itself again, so the window stays responsive. Video files leave that chain
' for an off-screen Wdw4thumbnail window, whose done or timeout event resumes it.
' Event_Order2Slaver and the three device events link each IOneCancer to this window, and
' showDebug and showTaskInfo feed the two info boxes.
#Region "Imports"

Imports System.IO
Imports System.Threading
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Input
Imports System.Windows.Media
Imports System.Windows.Media.Imaging
Imports WPFMediaKit

#End Region



Partial Public Class MainWindow
    Inherits Window

#Region "About the DirTreeView !!!"
    ''' <summary>
    ''' Entry point of the thumbnail chain. It turns the selected node into a directory, points the
    ''' shared thumbnail path at its subfolder and rebuilds FileListInFloder. It zeroes every
    ''' counter and index before queuing the first AddFileThumbnailItem call; this reset is needed
    ''' because AddFileThumbnailItem only ever increments them.
    ''' </summary>
    Private Sub DirTreeViewItem_Selected(sender As Object, e As RoutedEventArgs)
        Dim objThisTVI As TreeViewItem

        ' The cast can fail when SelectedItem is not a TreeViewItem; that failure, or having no
        ' selection, silently ends the handler.
        Try
            objThisTVI = CType(treeViewDir.SelectedItem, TreeViewItem)
            If objThisTVI Is Nothing Then
                Exit Sub
            End If
        Catch ex As Exception
            Exit Sub
        End Try

        If objThisTVI.Tag Is "RootPoint" Then Exit Sub
        ' When bnlNoCrtThumbnail is set the whole rebuild is skipped, so the previous list stays
        ' on screen.
        If bnlNoCrtThumbnail Then Exit Sub

        Dim dirNext As DirectoryInfo
        ' Drive nodes carry a DriveInfo in Tag and other nodes a DirectoryInfo; a drive is turned
        ' into its root directory so both follow one path below.
        If TypeOf objThisTVI.Tag Is DriveInfo Then
            dirNext = CType(objThisTVI.Tag, DriveInfo).RootDirectory
        Else
            dirNext = CType(objThisTVI.Tag, DirectoryInfo)
        End If

        V当前目录 = dirNext.FullName   '当前目录
        ' For example, with V当前目录 = C:\Pics the thumbnails live in C:\Pics\ThumbnailD. The
        ' existence check is cached in bnlJust4SpeedInAddThumbFlod, so the folder is tested once
        ' per selection rather than once per file.
        strConstThumbnailPath = V当前目录 & "\" & "ThumbnailD"   '装缩小图片的目录路径
        bnlJust4SpeedInAddThumbFlod = Directory.Exists(strConstThumbnailPath)

        FileThumbnailList4Display.Clear()
        If Not FileListInFloder Is Nothing Then
            FileListInFloder.Clear()
            FileListInFloder = Nothing
        End If
        '创建指定目录下的所有文件
        FileListInFloder = New List(Of FileInfo)(dirNext.EnumerateFiles)

        '给此目录下所有文件计数，以便后面进行缩略图分配
        intFlodFilesCount = dirNext.EnumerateFiles.Count
        ' intFlodFilesCount is the loop bound and intIndex4FlodFiles the cursor into
        ' FileListInFloder. An empty folder gives a count of 0, so the first queued call goes
        ' straight to the finishing branch.
        intFilesNumber4Display = 0
        intIndex4FlodFiles = 0

        int动图数4Display = 0
        int图片数4Display = 0
        int视频数4Display = 0
        int音频数4Display = 0
        int文档数4Display = 0
        int其他数4Display = 0

        '逐个文件建立缩略图
        Me.ListBox4FoldFiles.Dispatcher.BeginInvoke(
            New Action(AddressOf AddFileThumbnailItem),
              Threading.DispatcherPriority.Background)
        Exit Sub

    End Sub

    ''' <summary>
    ''' Handles exactly one file per call, chosen by intIndex4FlodFiles, then queues itself again.
    ''' The chain ends when the cursor reaches intFlodFilesCount, or when a branch returns without
    ''' queuing, as the video hand-off and the folder-creation failure do.
    ''' </summary>
    Private Sub AddFileThumbnailItem()
        If intIndex4FlodFiles < intFlodFilesCount Then
            strPath4ThumbPath = FileListInFloder(intIndex4FlodFiles).FullName
            strFileExtension4ThumbPath = FileListInFloder(intIndex4FlodFiles).Extension.ToLower
            intIndex4FlodFiles += 1

            Dim thisTFileType As EnumTFileType = EnumTFileType.TOthers
            ' The lowercased extension is the key into FileExtensionsTable, e.g. ".JPG" is looked
            ' up as ".jpg". An extension missing from the table, or an empty one, leaves the type
            ' as TOthers.
            If DSSystem.Tables("FileExtensionsTable").Rows.Contains(strFileExtension4ThumbPath) Then
                thisTFileType = CType(getTableData("FileExtensionsTable", strFileExtension4ThumbPath, "用户类型"), EnumTFileType)
            End If
            Dim bnlIsUserConfirmed As Boolean = False
            Dim uriImage4ThumbnailDisplay As Uri

            '建立小图片
            Select Case thisTFileType
                ' Each case bumps its per-type counter and picks a default placeholder image,
                ' which is shown unless a thumbnail file is found or made below.
                ' bnlIsUserConfirmed ends as True for gif, picture and video and False for the
                ' other types, and only True lets the thumbnail folder be created.
                Case EnumTFileType.TGif
                    int动图数4Display += 1
                    bnlIsUserConfirmed = VCGifIsChecked
                    bnlIsUserConfirmed = True
                    uriImage4ThumbnailDisplay = glbDefaultPicThumbUri

                Case EnumTFileType.TPic
                    int图片数4Display += 1
                    bnlIsUserConfirmed = VCPicIsChecked
                    bnlIsUserConfirmed = True
                    uriImage4ThumbnailDisplay = glbDefaultPicThumbUri

                Case EnumTFileType.TVideo
                    int视频数4Display += 1
                    bnlIsUserConfirmed = VCVideoIsChecked
                    bnlIsUserConfirmed = True
                    uriImage4ThumbnailDisplay = glbDefaultVideoThumbUri

                Case EnumTFileType.TAudio
                    int音频数4Display += 1
                    bnlIsUserConfirmed = VCAudioIsChecked
                    bnlIsUserConfirmed = False
                    uriImage4ThumbnailDisplay = glbDefaultAudioThumbUri

                Case EnumTFileType.TDoc
                    int文档数4Display += 1
                    bnlIsUserConfirmed = VCDocIsChecked
                    bnlIsUserConfirmed = False
                    uriImage4ThumbnailDisplay = glbDefaultDocThumbUri

                Case Else
                    int其他数4Display += 1
                    bnlIsUserConfirmed = VCOthersIsChecked
                    bnlIsUserConfirmed = False
                    uriImage4ThumbnailDisplay = glbDefaultOthersThumbUri

            End Select
            intFilesNumber4Display += 1

            '决定是否需要建立缩略图文件夹。
            If bnlJust4SpeedInAddThumbFlod = False And bnlIsUserConfirmed Then
                '没有创建，建立文件夹，并试图取得必要的权限。
                '如果不能成功取得权限，一生成缩略图就报错。
                '请求必须的授权,必须有提示滚吧！
                Try
                    ' Creating the folder and marking it Hidden happens at most once per
                    ' selection; once bnlJust4SpeedInAddThumbFlod is True, later files skip this
                    ' block.
                    System.IO.Directory.CreateDirectory(strConstThumbnailPath)
                    System.IO.File.SetAttributes(strConstThumbnailPath, IO.FileAttributes.Hidden)
                    bnlJust4SpeedInAddThumbFlod = True

                Catch ex As Exception
                    MsgBox("用户需要磁盘操作权限，请用管理员账户启动程序。")
                    ' Returning here does not queue the next call, so the remaining files of this
                    ' folder are not added to the list.
                    Exit Sub

                End Try
                ' 取到了必要的权限。
            End If

            ' The thumbnail name is the source file's name without extension plus .png, e.g.
            ' C:\Pics\a.jpg gives C:\Pics\ThumbnailD\a.png. Files that differ only by extension
            ' therefore map to the same thumbnail path.
            TTT4ThumbPath = String.Format("{0}\{1}{2}", strConstThumbnailPath, Path.GetFileNameWithoutExtension(strPath4ThumbPath), ".png")

            '文件已经存在的话，可以直接设置图片文件的Path。
            If File.Exists(TTT4ThumbPath) Then
                ' A thumbnail left from an earlier visit is reused as is, whatever the file type,
                ' and is not regenerated even if the source file changed.
                uriImage4ThumbnailDisplay = New Uri(TTT4ThumbPath)

            Else
                Select Case thisTFileType
                    Case EnumTFileType.TGif, EnumTFileType.TPic
                        '--------------------------------------------------------------------------
                        '应该限定缩略图片生成的时间长度，防止耗时过长。
                        ' The task may outlive the wait, so it keeps its own copies of the two paths.
                        Dim strPicPath As String = strPath4ThumbPath, strThumbPath As String = TTT4ThumbPath
                        ' The bitmap is decoded and shrunk on a pool thread; GetThumbnailImage
                        ' returns exactly 120 by 120 pixels. Any exception inside is swallowed, so
                        ' the task still finishes as completed.
                        Dim tskThumbnail = System.Threading.Tasks.Task.Run(
                            Sub()
                                '生成缩略图片文件
                                Try
                                    Using bitmap As New System.Drawing.Bitmap(strPicPath)
                                        '用System.Drawing.Image.GetThumbnailImageAbort参数需要弄一个回调函数，比较麻烦，这儿是多线程，弄起来更复杂。
                                        Using thumbnail = bitmap.GetThumbnailImage(120, 120, Nothing, IntPtr.Zero)
                                            thumbnail.Save(strThumbPath)
                                        End Using
                                    End Using

                                Catch ee As Exception
                                End Try
                            End Sub)
                        Try

                            ' Blocks the UI thread for at most VCCreateThumbOverTimeMS
                            ' milliseconds. If the task is still running, the placeholder stays
                            ' and the task carries on; a file it finishes later is found by
                            ' File.Exists on the next visit to this folder.
                            tskThumbnail.Wait(VCCreateThumbOverTimeMS)

                            If tskThumbnail.IsCompleted Then
                                '设置用以显示的图片文件的Path。
                                uriImage4ThumbnailDisplay = New Uri(TTT4ThumbPath)
                            Else
                                showDebug("建立缩略图超时。")
                            End If

                        Catch ex As AggregateException
                            showDebug("建立缩略图异常：" & ex.ToString)
                        End Try

                    ' Audio keeps its placeholder; nothing is generated.
                    Case EnumTFileType.TAudio

                    Case EnumTFileType.TVideo
                        ' A video takes two passes. On the first pass the flag is False, so the
                        ' cursor steps back by one and the file goes to CreateThumbnail4Video,
                        ' returning without queuing. whenThumbnailReady or whenThumbnailOverTime
                        ' then queue this method again for the same file. If the png now exists it
                        ' is used; if the timeout flag is set, it is cleared and the placeholder
                        ' is kept.
                        If bnlhumbnailOverTime Then
                            bnlhumbnailOverTime = False

                        Else
                            intIndex4FlodFiles -= 1
                            CreateThumbnail4Video(New Uri(strPath4ThumbPath), TTT4ThumbPath)
                            Exit Sub
                        End If


                    Case Else
                        '不采用这种方式了。

                End Select
            End If

            '提交到主线程，更新列表。先不检查错误。。
            '用一个标志来确定继续发送？不，用超时命令！
            Try
                ' Each processed file becomes one clsFileThumbnailInfo in
                ' FileThumbnailList4Display, holding the source path, the image Uri to show and
                ' the file type.
                Dim cfti = New clsFileThumbnailInfo
                cfti.strOriginFilePath = strPath4ThumbPath
                cfti.FUriFileThumbnailURI = uriImage4ThumbnailDisplay
                cfti.FEnumFileType = thisTFileType

                FileThumbnailList4Display.Add(cfti)
            Catch ex As Exception
                showDebug("缩略图生成失败" & ex.ToString)
            End Try

            Try
                ' Queuing at Background priority lets input and rendering run between files, so
                ' the list grows item by item rather than in one batch.
                Me.ListBox4FoldFiles.Dispatcher.BeginInvoke(
                    New Action(AddressOf AddFileThumbnailItem),
                    Threading.DispatcherPriority.Background)
            Catch ex As Exception
                MsgBox("hi" & ex.ToString)
            End Try

            Exit Sub
        End If

        '至此，已经完成了所有文件的缩略图。
        '选择文件夹时执行过一次，在初始化时没用，与显示到第一个有关。
        If bnlFlag4OnInit AndAlso FilesListView4OP.Count > VC当前选中索引 Then
            ' After the last file, the current item goes back to VC当前选中索引 when bnlFlag4OnInit is
            ' set and the index is in range (e.g. index 5 in a list of 8). Otherwise it moves to
            ' the first item.
            Me.Dispatcher.BeginInvoke(Sub()
                                          FilesListView4OP.MoveCurrentToPosition(VC当前选中索引)
                                          ListBox4FoldFiles.ScrollIntoView(FilesListView4OP.CurrentItem)
                                      End Sub)

        Else
            Me.Dispatcher.BeginInvoke(Sub() FilesListView4OP.MoveCurrentToPosition(0))

        End If
        ' Both flags are cleared only when the chain reaches this point, so a chain that stopped
        ' early leaves them set.
        bnlSelectedHaveDone = False
        bnlFlag4OnInit = False
        Exit Sub




    End Sub

    ''' <summary>
    ''' 构建缩略图
    ''' </summary>
    ''' <param name="strImgFilePath">原始文件</param>
    ''' <param name="strSaveFilePath">缩略图保存位置</param>
    Private Sub CreateImgThumbnail(strImgFilePath As String, strSaveFilePath As String)
        ' Does the same 120 by 120 conversion as the pool-thread lambda above, but synchronously,
        ' and reports errors in a message box instead of ignoring them.
        Try
            Using bitmap As New System.Drawing.Bitmap(strImgFilePath)
                Using thumbnail = bitmap.GetThumbnailImage(120, 120, Nothing, IntPtr.Zero)
                    thumbnail.Save(strSaveFilePath)
                End Using
            End Using

        Catch ex As Exception
            MsgBox(ex.ToString)

        End Try
    End Sub

    ''' <summary>
    ''' Encodes the bitmap as a single frame in the chosen format and writes it to destStream. An
    ''' unlisted format throws InvalidOperationException before anything is written. The stream is
    ''' neither rewound nor closed here, so the caller owns it.
    ''' </summary>
    Private Sub GenerateImageFile(bitmap As BitmapSource, format As enumImageFormat, destStream As Stream)

        Dim encoder As BitmapEncoder = Nothing

        Select Case format
            Case enumImageFormat.JPG
                encoder = New JpegBitmapEncoder()
            Case enumImageFormat.PNG
                encoder = New PngBitmapEncoder()
            Case enumImageFormat.BMP
                encoder = New BmpBitmapEncoder()
            Case enumImageFormat.GIF
                encoder = New GifBitmapEncoder()
            Case enumImageFormat.TIF
                encoder = New TiffBitmapEncoder()
            Case Else
                Throw New InvalidOperationException()
        End Select

        encoder.Frames.Add(BitmapFrame.Create(bitmap))
        encoder.Save(destStream)

    End Sub
    ''' <summary>
    ''' 制作缩略图超时消息事件，缩略图在8秒后不能制作就不会制作了。
    ''' </summary>
    Private Sub whenThumbnailOverTime()
        ' The flag must be set before queuing, because the re-entered AddFileThumbnailItem reads
        ' bnlhumbnailOverTime to avoid a second hand-off for the same video.
        bnlhumbnailOverTime = True  '发生超时啦，设个标志就行。
        Me.ListBox4FoldFiles.Dispatcher.BeginInvoke(
            New Action(AddressOf AddFileThumbnailItem),
            Threading.DispatcherPriority.Background)

    End Sub

    ''' <summary>
    ''' 缩略图生成成功
    ''' </summary>
    ''' <param name="strMessage"></param>
    ''' <remarks>窗口发来的消息！</remarks>
    Private Sub whenThumbnailReady(strMessage As String)
        '提交到主线程，更新列表。
        Me.ListBox4FoldFiles.Dispatcher.BeginInvoke(
            New Action(AddressOf AddFileThumbnailItem),
                     Threading.DispatcherPriority.Background)

    End Sub

    ''' <summary>
    ''' 生成视频文件的缩略图图片。
    ''' </summary>
    ''' <param name="uriAVfile">视频文件Uri</param>
    ''' <param name="OutputPathFileName">制作后的缩略图文件路径、名字</param>
    ''' <remarks></remarks>
    Private Sub CreateThumbnail4Video(uriAVfile As Uri, OutputPathFileName As String)
        ' A new Wdw4thumbnail window is made for each video, and its two events resume the
        ' thumbnail chain.
        Dim aThumbnailCreator As New Wdw4thumbnail
        AddHandler aThumbnailCreator.Even_ThumbnailDone, AddressOf whenThumbnailReady
        AddHandler aThumbnailCreator.EvenOverTime, AddressOf whenThumbnailOverTime

        '研究中发现WPFMediaKit库支持位图生成，就利用、封装了那个库。
        '如果设owner捕捉不到鼠标，如果不设捕捉到鼠标就无法点击退出；
        aThumbnailCreator.Owner = Me
        '全屏演示
        aThumbnailCreator.全屏 = False
        aThumbnailCreator.视频文件uri = uriAVfile
        aThumbnailCreator.时间点 = "2"

        ' Manual placement at -90000 on both axes puts the window far outside any screen, so it
        ' can be shown without being seen.
        aThumbnailCreator.WindowStartupLocation = WindowStartupLocation.Manual
        aThumbnailCreator.Left = -90000
        aThumbnailCreator.Top = -90000

        aThumbnailCreator.宽 = 480
        aThumbnailCreator.高 = 320
        aThumbnailCreator.输出文件全路径 = OutputPathFileName
        aThumbnailCreator.隐藏属性 = True

        ' Making the window visible starts its work. This method returns at once, and the result
        ' arrives only through the events wired above.
        aThumbnailCreator.Visibility = Visibility.Visible

    End Sub
#End Region

#Region "Scheduler Actions' Dictionary"

    ''' <summary>
    ''' 从全局系统设备表创建所有设备
    ''' </summary>
    ''' <remarks>设计说明：全局系统设备表“SystemDevicesTable”的每个
    ''' 行对应一个设备，每个设备名称应为唯一标识主键。该方法按照“类
    ''' 全称”创建指令执行器，然后把它传递给 AppNoteBook （一个事件
    ''' 队列），用它激活模拟按键、和定位鼠标位置的动作。
    ''' </remarks>
    Private Sub CreateAllOneCancersFromeDeviceTable()
        ' Each SystemDevicesTable row names a parameter table in 设备参数表名, and the ClassFullName row
        ' of that table selects which executor to build.
        Dim strOneCancerFullClassName As String         '设备类名称
        Dim strOneCancerIDFromeTable As String

        '这个函数仅仅在应用程序启动时使用1次，所以在此清空上次的数据也不会导致app运行出错。
        If globAllCancers IsNot Nothing Then
            ' Clearing and replacing the dictionary means a repeated call starts from an empty set
            ' of executors.
            globAllCancers.Clear()
            globAllCancers = Nothing
        End If

        globAllCancers = New Dictionary(Of String, IOneCancer)
        '用各个设备的名称作为主键写数据到指令行字典。第1个点是表“遥控器设备/界面设备”，第2个点是 Table("CrabData4Command")[设备ID]。
        '整个系统的设备参数表的行集合中，每行对应一个设备。
        For Each SysDeviceTableRow As DataRow In DSSystem.Tables("SystemDevicesTable").Rows()
            strOneCancerIDFromeTable = SysDeviceTableRow("设备参数表名")               '得到设备名称，以便通过查找系统设备集中来得到该设备的指令集

            '根据配置表SystemDevicesTable的类型，实例化一个相应的GlobDeviceOperationType类型的对象，然后将其添加到全局系统设备單例类中
            Dim aTable As DataTable = DSSystem.Tables(strOneCancerIDFromeTable)
            '类的全名称
            strOneCancerFullClassName = getTableData(strOneCancerIDFromeTable, "ClassFullName", "数值")
            ' Class names other than the two handled cases are skipped without notice, so such
            ' rows get no executor.
            Select Case strOneCancerFullClassName
                '======通过类的全名称，创建不同的指令执行器 ======
                Case "Ixroza.ClsExeCMDOne"
                    Dim DeviceCancer = New ClsExeCMDOne(strOneCancerIDFromeTable, True)
                    ' Dictionary.Add throws ArgumentException on a repeated ID, which ends the
                    ' loop before any later rows.
                    globAllCancers.Add(DeviceCancer.ID, DeviceCancer)
                    AddHandler CType(DeviceCancer, IOneCancer).Event_Data2Master, AddressOf Scheduler_Action4OneMsgData
                    AddHandler CType(DeviceCancer, IOneCancer).Event_Error2Master, AddressOf Scheduler_Action4OneMsgError
                    AddHandler CType(DeviceCancer, IOneCancer).Event_Others2Master, AddressOf Scheduler_Action4OneMsgOthers
                    ' Each executor adds its own lambda to Event_Order2Slaver, so one RaiseEvent
                    ' reaches all of them; the ?. skips an executor whose Handler_Order2Me is
                    ' Nothing.
                    AddHandler Event_Order2Slaver, Sub(Sender, OneMsg) CType(DeviceCancer, IOneCancer).Handler_Order2Me?.Invoke(Sender, OneMsg)
                    '----------------------------------------------------------
                    setTableData("SystemDevicesTable", DeviceCancer.ID, "显示名", DeviceCancer.显示名)
                    '----------------------------------
                    DeviceCancer.SelfTest()

                Case "Ixroza.ClsExeSerialPort"
                    ' Wired the same way as the command-line case, except that SelfTest is not
                    ' called.
                    Dim DeviceCancer = New ClsExeSerialPort(strOneCancerIDFromeTable, True)
                    globAllCancers.Add(DeviceCancer.ID, DeviceCancer)
                    AddHandler CType(DeviceCancer, IOneCancer).Event_Data2Master, AddressOf Scheduler_Action4OneMsgData
                    AddHandler CType(DeviceCancer, IOneCancer).Event_Error2Master, AddressOf Scheduler_Action4OneMsgError
                    AddHandler CType(DeviceCancer, IOneCancer).Event_Others2Master, AddressOf Scheduler_Action4OneMsgOthers
                    AddHandler Event_Order2Slaver, Sub(Sender, OneMsg) CType(DeviceCancer, IOneCancer).Handler_Order2Me?.Invoke(Sender, OneMsg)
                    '----------------------------------------------------------
                    setTableData("SystemDevicesTable", DeviceCancer.ID, "显示名", DeviceCancer.显示名)

            End Select

        Next   '设备表的下一行（下一个设备）
    End Sub   'Private Sub CreateAllOneCancersFromeDeviceTable()

#End Region

#Region "Actions"

    ''' <summary>
    ''' Finds the action for a device's data event. The 接收DATA row's 数值 in the device's parameter
    ''' table gives an action ID, which is looked up in Dictionary4AppNoteBook. An empty ID, or any
    ''' failure in lookup or cast such as a missing key, falls back to
    ''' On_DefaultAction4OneMsgReport. The chosen delegate then runs synchronously on the thread
    ''' that raised the event.
    ''' </summary>
    Public Sub Scheduler_Action4OneMsgData(Sender As IOneCancer, OneMsg As OneMsgEventArgs)
        Dim tdevice As IOneCancer = Sender
        '调用并且执行指令。
        Dim strActionID As String = ""
        Dim TheAction4OneMsg As globAction4OneMsg

        Try
            strActionID = getTableData(tdevice.参数属性表.TableName, "接收DATA", "数值")
            '行为的ID为空
            If "" = strActionID Or Nothing = strActionID Then
                showDebug("接收DATA 方法调用失败，使用缺省方法。")
                TheAction4OneMsg = AddressOf On_DefaultAction4OneMsgReport

            Else
                TheAction4OneMsg = CType(Dictionary4AppNoteBook.Item(strActionID), globAction4OneMsg)

            End If

        Catch ex As Exception
            showDebug("接收DATA 方法调用失败，使用缺省方法。")
            TheAction4OneMsg = AddressOf On_DefaultAction4OneMsgReport

        End Try

        TheAction4OneMsg.Invoke(Sender, OneMsg)

    End Sub

    ''' <summary>
    ''' Resolves the action the same way using the 接收ERROR row. An empty ID falls back to
    ''' On_DefaultAction4OneMsgReport4error, while an exception falls back to
    ''' On_DefaultAction4OneMsgReport.
    ''' </summary>
    Public Sub Scheduler_Action4OneMsgError(Sender As IOneCancer, OneMsg As OneMsgEventArgs)
        Dim tdevice As IOneCancer = Sender
        '调用并且执行指令。
        Dim strActionID As String = ""
        Dim TheAction4OneMsg As globAction4OneMsg

        Try
            strActionID = getTableData(tdevice.参数属性表.TableName, "接收ERROR", "数值")
            '行为的ID为空
            If "" = strActionID Or Nothing = strActionID Then
                showDebug("接收ERROR 方法调用失败，使用缺省方法。")
                TheAction4OneMsg = AddressOf On_DefaultAction4OneMsgReport4error
            Else
                TheAction4OneMsg = CType(Dictionary4AppNoteBook.Item(strActionID), globAction4OneMsg)
            End If
        Catch ex As Exception
            showDebug("接收ERROR 方法调用失败，使用缺省方法。")
            TheAction4OneMsg = AddressOf On_DefaultAction4OneMsgReport
        End Try

        TheAction4OneMsg.Invoke(Sender, OneMsg)

    End Sub

    ''' <summary>
    ''' Resolves the action the same way using the 接收OTHERS row; both fallbacks use
    ''' On_DefaultAction4OneMsgReport.
    ''' </summary>
    Public Sub Scheduler_Action4OneMsgOthers(Sender As IOneCancer, OneMsg As OneMsgEventArgs)
        Dim tdevice As IOneCancer = Sender
        '调用并且执行指令。
        Dim strActionID As String = ""
        Dim TheAction4OneMsg As globAction4OneMsg

        Try
            strActionID = getTableData(tdevice.参数属性表.TableName, "接收OTHERS", "数值")
            '行为的ID为空
            If "" = strActionID Or Nothing = strActionID Then
                showDebug("接收OTHERS 方法调用失败，使用缺省方法。")
                TheAction4OneMsg = AddressOf On_DefaultAction4OneMsgReport
            Else
                TheAction4OneMsg = CType(Dictionary4AppNoteBook.Item(strActionID), globAction4OneMsg)
            End If
        Catch ex As Exception
            showDebug("接收OTHERS 方法调用失败，使用缺省方法。")
            TheAction4OneMsg = AddressOf On_DefaultAction4OneMsgReport
        End Try

        TheAction4OneMsg.Invoke(Sender, OneMsg)

    End Sub
#End Region


#Region "Other Cases"
    '设备收到来自 AppNotebook 的数据/指令时采取的缺省动作。
    Public Sub On_DefaultAction4OneMsgReport(Sender As IOneCancer, OneMsg As OneMsgEventArgs)
        ' Writes "name Send: [message]" through showTaskInfo, which can be called from any thread.
        Dim name As String = Sender.显示名
        showTaskInfo(name & " Send: " & "[" & OneMsg.OneMsg & "]")

    End Sub

    '设备收到来自 AppNotebook 的数据/指令时采取的缺省动作。
    Public Sub On_DefaultAction4OneMsgReport4Data(Sender As IOneCancer, OneMsg As OneMsgEventArgs)
        ' Same output as On_DefaultAction4OneMsgReport, but with a "D->" marker.
        Dim name As String = Sender.显示名
        showTaskInfo(name & "D->" & "[" & OneMsg.OneMsg & "]")

    End Sub

    '设备收到来自 AppNotebook 的数据/指令时采取的缺省动作。
    Public Sub On_DefaultAction4OneMsgReport4error(Sender As IOneCancer, OneMsg As OneMsgEventArgs)
        ' Same output as On_DefaultAction4OneMsgReport, but with an "E->" marker.
        Dim name As String = Sender.显示名
        showTaskInfo(name & "E->" & "[" & OneMsg.OneMsg & "]")

    End Sub

    '设备收到来自 AppNotebook 的数据/指令时采取的缺省动作。
    Public Sub On_DefaultAction4OneMsgReport4others(Sender As IOneCancer, OneMsg As OneMsgEventArgs)
        Dim name As String = Sender.显示名

    End Sub

#End Region

    ''' <summary>
    ''' 调试信息显示到窗口
    ''' </summary>
    ''' <param name="strInf"></param>
    ''' <remarks>在线程中用BeginInvoke 异步调用!</remarks>
    Public Sub showDebug(strInf As String)
        '扑捉strInf的变量实例？？？呃没办法，strInf是形参；我把它专门放到本地空间里，就解决了扑捉时使用不同的变量实例的问题。
        Dim locStrInf = strInf

        ' On the UI thread the box is updated at once. From any other thread the update is queued
        ' with BeginInvoke, so the call returns before the text appears. New text is prepended,
        ' keeping the newest line at the top.
        If TxtBox4InfoShow.Dispatcher.CheckAccess() Then
            TxtBox4InfoShow.Text = (locStrInf & vbCrLf & TxtBox4InfoShow.Text)
        Else
            TxtBox4InfoShow.Dispatcher.BeginInvoke(
                Sub()
                    TxtBox4InfoShow.Text = (locStrInf & vbCrLf & TxtBox4InfoShow.Text)
                End Sub)
        End If
    End Sub

    ''' <summary>
    ''' 任务状态信息
    ''' </summary>
    ''' <param name="strInf"></param>
    ''' <remarks>在线程中用BeginInvoke 异步调用!</remarks>
    Public Sub showTaskInfo(strInf As String)
        '扑捉strInf的变量实例？？？呃没办法，strInf是形参；我把它专门放到本地空间里，就解决了扑捉时使用不同的变量实例的问题。
        Dim locStrInf = strInf

        ' Follows the same thread check and prepend order as showDebug, for the task box.
        If TxtBox4TaskCrabInfoShow.Dispatcher.CheckAccess() Then
            TxtBox4TaskCrabInfoShow.Text = (locStrInf & vbCrLf & TxtBox4TaskCrabInfoShow.Text)
        Else
            TxtBox4TaskCrabInfoShow.Dispatcher.BeginInvoke(
                Sub()
                    TxtBox4TaskCrabInfoShow.Text = (locStrInf & vbCrLf & TxtBox4TaskCrabInfoShow.Text)
                End Sub)
        End If
    End Sub

    Private Sub TxtBox4InfoShow_MouseDoubleClick(sender As System.Object, e As System.Windows.Input.MouseButtonEventArgs) Handles _
    TxtBox4TaskCrabInfoShow.MouseDoubleClick, TxtBox4InfoShow.MouseDoubleClick
        ' One handler serves both boxes, and sender tells which one to empty.
        Dim aTextBox = CType(sender, TextBox)
        aTextBox.Text = ("")
    End Sub


    '创建一个桌面快捷方式。
    Private Sub CreateDesktopShortcut(Optional lnkFilePath As String = "", Optional args As String = "")
        ' With no argument the shortcut is named after the product name, giving
        ' Desktop\<ProductName>.lnk. If a file of that name already exists it is left untouched
        ' and only reported.
        Dim shortcutName As String = ""
        If "" = lnkFilePath Then
            shortcutName = My.Application.Info.ProductName
        Else
            shortcutName = lnkFilePath
        End If

        Dim MyDesktop As String = Environment.GetFolderPath(Environment.SpecialFolder.Desktop)
        Dim shortcutLocation As New FileInfo(MyDesktop & "\" & shortcutName & ".lnk")

        If shortcutLocation.Exists = False Then
            ' The shell object is created by ProgID and used late-bound, so CreateShortcut and the
            ' property names are resolved at run time. The shortcut targets the running entry
            ' assembly and its base directory.
            Dim comType As Object = Type.GetTypeFromProgID("WScript.Shell")
            Dim comObject As Object = Activator.CreateInstance(comType)
            Dim Shortcut = comObject.CreateShortcut(shortcutLocation.FullName)

            'the path of to where the shortcut is target
            '固定到任务栏可执行程序必须是 .exe，不是 .bat。
            Shortcut.TargetPath = Reflection.Assembly.GetEntryAssembly.Location
            'the arguments of the executable
            Shortcut.Arguments = args
            'the working directory of the application
            Shortcut.WorkingDirectory = AppDomain.CurrentDomain.SetupInformation.ApplicationBase
            Shortcut.Save()
            MsgBox("快捷方式已经生成！")

        Else
            MsgBox("快捷方式已经存在！")

        End If
    End Sub


    ''' <summary>
    ''' Reports only whether the uninstall registry key checked by IsCodecPackInstalled is present.
    ''' </summary>
    Private Sub btn4TestCodecPack_Click(sender As Object, e As RoutedEventArgs) Handles btn4TestCodecPack.Click
        Dim b = IsCodecPackInstalled()
        MsgBox("已经安装=" & b.ToString)
    End Sub


    'Windows存储Uninstall的目录：
    'SOFTWARE\Microsoft\Windows\CurrentVersion\Uninstall
    'HKEY_LOCAL_MACHINE\SOFTWARE\WOW6432Node\Microsoft\Windows\CurrentVersion\Uninstall （64位系统）
    'HKEY_LOCAL_MACHINE\SOFTWARE\Microsoft\Windows\CurrentVersion\Uninstall  （32位系统）
    '下边是个判断编解码器是否已经安装的简单方法：
    Public Function IsCodecPackInstalled() As Boolean
        ' K-Lite Codec Pack 的注册表项路径
        Dim RegCodecPack As String = "SOFTWARE\Microsoft\Windows\CurrentVersion\Uninstall\K-Lite Codec Pack_is1"

        ' 尝试打开注册表项
        Using Codec_Pack_is1 As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.LocalMachine.OpenSubKey(RegCodecPack)
            ' 如果注册表项不存在，则未安装 K-Lite Codec Pack
            Return Codec_Pack_is1 IsNot Nothing
        End Using
    End Function

    '静默安装编解码器组件包
    'Windows存储Uninstall的目录：
    'SOFTWARE\Microsoft\Windows\CurrentVersion\Uninstall
    'HKEY_LOCAL_MACHINE\SOFTWARE\WOW6432Node\Microsoft\Windows\CurrentVersion\Uninstall （64位系统）
    'HKEY_LOCAL_MACHINE\SOFTWARE\Microsoft\Windows\CurrentVersion\Uninstall  （32位系统）
    Public Sub SilentInstallCodecPack()
        ' 检查安装程序文件是否存在
        If File.Exists(默认解码器安装路径) Then
            ' 静默安装
            Dim installerProcess As New ProcessStartInfo() With {
                .FileName = 默认解码器安装路径,
                .Arguments = "/verysilent /norestart"
            }

            ' Process.Start does not wait for the installer, so a check made right after this call
            ' may still report the pack as missing.
            Process.Start(installerProcess)
        Else
            MsgBox("咦，K-Lite_Codec_Pack_1695_Mega.exe文件不存在？那么请用户自己去下载安装。请在网上搜索K-Lite后下载安装。")

        End If
    End Sub


    '创建一个空设备。
    Private Sub Btn4StartANewDevice_Click(sender As Object, e As RoutedEventArgs) Handles Btn4StartANewDevice.Click
        '从下面开始，计算设备名字，随机返回名字字符串绝对不相同，所以每次点击都可以创建1个设备。
        Dim DeviceID As String = "Device_" & Path.GetFileNameWithoutExtension(Path.GetRandomFileName)
        ' The ID is "Device_" followed by the 8-character name part of Path.GetRandomFileName,
        ' without its extension.
        CreatAEmptyDevice(DeviceID)

    End Sub

    '删除一个设备。
    Private Sub Btn4SubADevice_Click(sender As Object, e As RoutedEventArgs) Handles Btn4SubADevice.Click
        If Me.DataGrid4DeviceTable.SelectedItem Is Nothing Then Exit Sub
        Dim device = CType(Me.DataGrid4DeviceTable.ItemsSource, DataView)
        Dim cancerID As String = Me.DataGrid4DeviceTable.SelectedItem("名称")
        ' The selected ID must exist in globAllCancers, otherwise Item throws KeyNotFoundException
        ' before any table is removed.
        Dim oneCancer = globAllCancers.Item(cancerID)
        '删除表
        DSSystem.Tables.Remove(oneCancer.参数属性表)
        DSSystem.Tables.Remove(oneCancer.指令表)
        DSSystem.Tables.Remove(oneCancer.词汇表)
        '从总配置表中移除，然后从指令容器中移除。
        globAllCancers.Remove(cancerID)
        '一定要先从容器里移除数据源对象，然后再操纵数据源对象！
        device.Delete(Me.DataGrid4DeviceTable.SelectedIndex)
        ' AcceptChanges turns the pending row deletion into an actual removal from
        ' SystemDevicesTable.
        DSSystem.AcceptChanges()

    End Sub

    Private Sub CreatAEmptyDevice(strID As String)
        '创建并初始化一个设备的所有环境。
        '是否可以使用状态分离的机制，当创建对象时，初始化结束时就已知道是否成功，
        '没必要通过检测一个检验、报错机制；那样的话，用异常机制更好，不是挺好嘛。
        Dim cancerTypeName As String = Me.ComboBox4OneCancerTpye.Text
        '创建指令执行器
        Dim oneCancer As Object = Nothing

        ' The combo text picks the executor; text matching none of the three cases leaves
        ' oneCancer as Nothing.
        Select Case cancerTypeName
            Case "命令行"
                oneCancer = New ClsExeCMDOne(strID)   '命令行
            Case "串口"
                oneCancer = New ClsExeSerialPort(strID)   '串口
            Case "截取屏"
                oneCancer = New Class4X_OneCancer(strID)   '截取屏
        End Select
        '添加事件处理函数
        AddHandler CType(oneCancer, IOneCancer).Event_Data2Master, AddressOf On_Action4OneMsgReport
        ' Devices created here report to On_Action4OneMsgReport, which only writes to the debug
        ' box, instead of to the scheduler handlers used at startup.
        AddHandler CType(oneCancer, IOneCancer).Event_Error2Master, AddressOf On_Action4OneMsgReport
        AddHandler CType(oneCancer, IOneCancer).Event_Others2Master, AddressOf On_Action4OneMsgReport
        AddHandler Event_Order2Slaver, Sub(Sender, OneMsg) CType(oneCancer, IOneCancer).Handler_Order2Me?.Invoke(Sender, OneMsg)
        '向数据库中添加系统配置记录.
        Dim devices = DSSystem.Tables("SystemDevicesTable")
        ' The new row records the ID, display name and parameter table name, the columns the
        ' startup routine reads and updates.
        If Not oneCancer Is Nothing Then
            Dim oneDevice = devices.NewRow()
            oneDevice("名称") = CType(oneCancer, IOneCancer).ID
            oneDevice("显示名") = CType(oneCancer, IOneCancer).显示名
            oneDevice("设备参数表名") = CType(oneCancer, IOneCancer).参数属性表.TableName
            devices.Rows.Add(oneDevice)
            globAllCancers.Add(CType(oneCancer, IOneCancer).ID, oneCancer)
        End If

        ' The SelfTest result sets the initial state: Standy on success, Exception on failure.
        If CType(oneCancer, IOneCancer).SelfTest() Then
            CType(oneCancer, IOneCancer).SetMyState(EnumState.Standy)
        Else
            CType(oneCancer, IOneCancer).SetMyState(EnumState.Exception)
        End If

    End Sub

    Public Sub On_Action4OneMsgReport(Sender As IOneCancer, OneMsg As OneMsgEventArgs)
        Dim name As String = Sender.显示名
        '有收获了，再送出去。
        showDebug(name & " send: " & OneMsg.OneMsg)
    End Sub

    Private Sub Btn4DelANewInstruction_Click(sender As Object, e As RoutedEventArgs) Handles Btn4DelANewInstruction.Click
        Dim index = Me.DataGrid4Instruction.SelectedIndex
        ' SelectedIndex is -1 when nothing is selected. DataView.Delete removes the row at that
        ' view position through the underlying table.
        If index <> -1 Then
            Dim L指令行集合 = CType(Me.DataGrid4Instruction.ItemsSource, DataView)
            L指令行集合.Delete(index)
        End If
    End Sub

    Private Sub InstructionTest()
        ' Both a device and an instruction must be selected.
        If Me.DataGrid4DeviceTable.SelectedItem Is Nothing OrElse Me.DataGrid4Instruction.SelectedItem Is Nothing Then Exit Sub
        '得到选中设备
        Dim cancerID As String = Me.DataGrid4DeviceTable.SelectedItem("名称")
        ' The message carries the instruction name and the device ID. Raising Event_Order2Slaver
        ' reaches every executor subscribed when it was created, so the target is identified only
        ' by the ID in the arguments.
        Dim oneCancer = globAllCancers.Item(cancerID)

        '得到选中指令
        Dim InstructionID As String = CType((Me.DataGrid4Instruction.SelectedItem), System.Data.DataRowView)("名称")

        '解析指令的所有字符，识别分隔符，依次得到完整的每个指令，逐个执行它们。这里可能需要平行任务管理。

        RaiseEvent Event_Order2Slaver(Me, New OneMsgEventArgs(InstructionID, cancerID, ""))

    End Sub
    Private Sub Btn4RunInstruction_Click(sender As Object, e As RoutedEventArgs) Handles Btn4RunInstruction.Click
        InstructionTest()
    End Sub
End Class
