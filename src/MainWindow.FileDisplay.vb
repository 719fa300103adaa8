' Shows the selected file in the window's preview areas by two routes. Hdler_ShowOnTheFile looks
' up the file type by extension, reads pixel size and frame count into the V当前… fields, fills the
' single-screen image, media or text viewer, and then lets SetTheActiveScreen pick which one is
' visible. Action4FileSelected2UnionScreen works from TheFileNow instead and fills the
' union-screen tabs: one picture, up to four pictures from the filtered list, media, GIF frames,
' text, or a page of file items. Both text routes get their encoding from
' DetectOrGuessEncodingFromTheFirst1024bytes, which tries CheckBomInfo and then CheckIsUTF8. The
' GIF frame handlers keep ListBox4GifFlames, tglBtn4ShowOneFrame and TabCtr4UnionView in step.
Imports WPFMediaKit.DirectShow
Imports System
Imports System.IO
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Documents
Imports System.Windows.Forms
Imports System.Windows.Media.Animation
Imports System.Windows.Media.Imaging
Imports System.Text
Imports WPFMediaKit
Imports System.Windows.Media
Imports System.Runtime.InteropServices

Partial Public Class MainWindow
    Inherits System.Windows.Window


#Region "开始自定义控件和事件区域"

    ''' <summary>
    ''' Type, show type and pixel sizes all come from TheFileNow; the path argument is used only to
    ''' load the content. TheFileNow must be set and the file must exist, or the method exits with a
    ''' debug message and changes nothing. The union tab is switched at the end to the index equal
    ''' to FEnumFileShowType.
    ''' </summary>
    Private Sub Action4FileSelected2UnionScreen(ByVal strFileFullPath As String)
        '将相应的文件显示到对应的媒体播放器里


        If TheFileNow Is Nothing Then
            showDebug("当前并没有选中文件！")
            Exit Sub
        End If

        If Not File.Exists(strFileFullPath) Then
            showDebug("文件并不存在！")
            Exit Sub
        End If


        ' The play toggle is cleared for every file and set again only in the media and GIF-frame
        ' cases, so the other cases leave it unchecked.
        If Tbtn_UDAVPlay.IsChecked Then
            Tbtn_UDAVPlay.IsChecked = False
        End If


        ' Stays 1.0 unless the file is a TPic, because only that branch calls GetFitScaleOfImage.
        Dim dbScale As Double = 1.0


        '来处理需要预加载的图片
        '  Gif文件单帧列表

        Dim DisplayImage As BitmapImage = Nothing

        '刷新选中文件要用到gif的frame这个选项或图片要用到的img
        '对于gif，
        If TheFileNow.bnlIsGif Then

            ' The limit is 30,000,000 bytes. Above it only the frame list is skipped; the still
            ' image below is still built.
            If TheFileNow.fileLength > 30000000 Then
                showDebug("gif文件大于30M的不解析。如果内存占用过大，请重启软件。")

            Else

                ' When this option is off, ListBox4GifFlames keeps whatever frames it was bound to
                ' before.
                If VCFrameListBoxIsChecked Then
                    Dim gifDecoder As System.Windows.Media.Imaging.GifBitmapDecoder

                    Try
                        gifDecoder = New System.Windows.Media.Imaging.GifBitmapDecoder(New System.Uri(strFileFullPath), BitmapCreateOptions.None, BitmapCacheOption.Default)

                    Catch ex As Exception
                        ' A decode failure leaves the whole method, so no panel or tab changes for
                        ' this file.
                        showDebug("错误的gif文件!不能解析。")
                        Exit Sub
                    End Try


                    ' ReDim takes an upper bound, so Count - 1 gives exactly Count slots; a
                    ' single-frame file gets bound 0.
                    Dim frameCounter As Integer = gifDecoder.Frames.Count - 1
                    ReDim TempList4gifframe(frameCounter)

                    For indexframe As Integer = 0 To gifDecoder.Frames.Count - 1

                        ' Each frame is cloned and frozen, so the list holds its own unchangeable
                        ' copies once the decoder reference is dropped below.
                        TempList4gifframe(indexframe) = gifDecoder.Frames.Item(indexframe).Clone
                        gifDecoder.Frames.Item(indexframe).Freeze()
                        TempList4gifframe(indexframe).Freeze()

                    Next
                    ListBox4GifFlames.ItemsSource = TempList4gifframe

                    gifDecoder = Nothing
                End If
            End If

            ' If the file's FEnumFileType is also TPic, the branch below replaces this image.
            ' Otherwise only the TIMG4Pic and TMultiPics cases show it.
            DisplayImage = New BitmapImage()
            DisplayImage.BeginInit()
            DisplayImage.UriSource = New System.Uri(strFileFullPath)
            ' When only one decode dimension is set, WPF keeps the aspect ratio. For example,
            ' 12000×3000 decodes as 9600×2400. Width is tested first, so 12000×15000 is capped by
            ' width to 9600×12000.
            If TheFileNow.pixelW > 9600 Then
                DisplayImage.DecodePixelWidth = 9600
            ElseIf TheFileNow.pixelH > 9600 Then
                DisplayImage.DecodePixelHeight = 9600
            Else
                DisplayImage.DecodePixelWidth = TheFileNow.pixelW
                DisplayImage.DecodePixelHeight = TheFileNow.pixelH
            End If
            DisplayImage.EndInit()
            DisplayImage.Freeze()
        End If

        If EnumTFileType.TPic = TheFileNow.FEnumFileType Then
            DisplayImage = New BitmapImage()
            DisplayImage.BeginInit()
            DisplayImage.UriSource = New System.Uri(strFileFullPath)
            If TheFileNow.pixelW > 9600 Then
                DisplayImage.DecodePixelWidth = 9600
            ElseIf TheFileNow.pixelH > 9600 Then
                DisplayImage.DecodePixelHeight = 9600
            Else
                DisplayImage.DecodePixelWidth = TheFileNow.pixelW
                DisplayImage.DecodePixelHeight = TheFileNow.pixelH
            End If
            DisplayImage.EndInit()
            DisplayImage.Freeze()

            ' For example, 1000×2000 gives 2 and 1600×900 gives 1; see GetFitScaleOfImage.
            dbScale = GetFitScaleOfImage(TheFileNow.pixelW, TheFileNow.pixelH)
        End If


        ' Resets pan, rotation and scale of the union screen. Non-picture files get scale 1.0.
        If VCAutoAdjViewIsChecked Then
            V联合显示屏坐标X = 0
            V联合显示屏坐标Y = 0
            V联合显示屏X缩放 = dbScale
            V联合显示屏Y缩放 = dbScale
            V联合显示屏旋转角度 = 0
        End If


        Select Case TheFileNow.FEnumFileShowType
            Case EnumTDisplayScreenIndex.TIMG4Pic

                Img4UV_SingleImage.Source = Nothing
                Img4UV_SingleImage.Source = DisplayImage

                TabCtr4ControlBoard.SelectedItem = TabItem4PictureControl

            Case EnumTDisplayScreenIndex.TMultiPics
                Img4MultyPic1.Source = Nothing
                Img4MultyPic1.Source = DisplayImage

                ' FullPrimaryScreenWidth is a Double and is rounded into an Integer. With 1920,
                ' mode 2 gives (1920-100)\2 = 910 per panel, mode 3 gives 606 and mode 4 gives
                ' 455. Any other mode leaves widths and visibility as they were.
                Dim screenW As Integer = SystemParameters.FullPrimaryScreenWidth
                Dim picLen As Integer

                Select Case VCImageShowMode
                    Case 2


                        picLen = (screenW - 100) \ 2


                        Img4MultyPic1.Width = picLen
                        Img4MultyPic2.Width = picLen


                        Img4MultyPic3.Visibility = Visibility.Collapsed
                        Img4MultyPic4.Visibility = Visibility.Collapsed

                    Case 3
                        picLen = (screenW - 100) \ 3
                        Img4MultyPic1.Width = picLen
                        Img4MultyPic2.Width = picLen
                        Img4MultyPic3.Width = picLen


                        Img4MultyPic3.Visibility = Visibility.Visible
                        Img4MultyPic4.Visibility = Visibility.Collapsed
                    Case 4
                        picLen = (screenW - 100) \ 4
                        Img4MultyPic1.Width = picLen
                        Img4MultyPic2.Width = picLen
                        Img4MultyPic3.Width = picLen
                        Img4MultyPic4.Width = picLen

                        Img4MultyPic3.Visibility = Visibility.Visible
                        Img4MultyPic4.Visibility = Visibility.Visible

                End Select

                ' The search starts at the entry after the selected one, so the first panel shows
                ' TheFileNow and the others show the following pictures in view order.
                Dim indexItemPosition = VC当前选中索引
                Dim ThumbnailNow As clsFileThumbnailInfo
                Dim FileNow As New clsOneOnShow

                ' Walks the filtered view forward from the current file to the next picture, skipping
                ' other types.
                ' Running off the end leaves the whole Case through Exit Select. Later panels then
                ' keep their previous sources, and neither the last index nor the control tab is
                ' updated.
                Do
                    indexItemPosition = indexItemPosition + 1
                    If indexItemPosition > FilesListView4OP.Count - 1 Then
                        Exit Select

                    End If
                    ThumbnailNow = FilesListView4OP.GetItemAt(indexItemPosition)
                Loop Until ThumbnailNow.FEnumFileType = EnumTFileType.TPic


                ' Side panels are capped at 1280 pixels rather than 9600. Each picture's size
                ' comes from analyzeOneFile, because these files are not TheFileNow.
                FileNow = analyzeOneFile(ThumbnailNow.strOriginFilePath, ThumbnailNow.FEnumFileType)
                DisplayImage = New BitmapImage()
                DisplayImage.BeginInit()
                DisplayImage.UriSource = New System.Uri(ThumbnailNow.strOriginFilePath)
                If FileNow.pixelW > 1280 Then
                    DisplayImage.DecodePixelWidth = 1280
                ElseIf FileNow.pixelH > 1280 Then
                    DisplayImage.DecodePixelHeight = 1280
                Else
                    DisplayImage.DecodePixelWidth = FileNow.pixelW
                    DisplayImage.DecodePixelHeight = FileNow.pixelH
                End If
                DisplayImage.EndInit()
                DisplayImage.Freeze()


                Img4MultyPic2.Source = Nothing
                Img4MultyPic2.Source = DisplayImage
                ' The third panel continues from where the second search stopped, so no picture is
                ' shown twice.
                If VCImageShowMode > 2 Then
                    Do
                        indexItemPosition = indexItemPosition + 1
                        If indexItemPosition > FilesListView4OP.Count - 1 Then
                            Exit Select

                        End If
                        ThumbnailNow = FilesListView4OP.GetItemAt(indexItemPosition)
                    Loop Until ThumbnailNow.FEnumFileType = EnumTFileType.TPic

                    FileNow = analyzeOneFile(ThumbnailNow.strOriginFilePath, ThumbnailNow.FEnumFileType)
                    DisplayImage = New BitmapImage()
                    DisplayImage.BeginInit()
                    DisplayImage.UriSource = New System.Uri(ThumbnailNow.strOriginFilePath)
                    If FileNow.pixelW > 1280 Then
                        DisplayImage.DecodePixelWidth = 1280
                    ElseIf FileNow.pixelH > 1280 Then
                        DisplayImage.DecodePixelHeight = 1280
                    Else
                        DisplayImage.DecodePixelWidth = FileNow.pixelW
                        DisplayImage.DecodePixelHeight = FileNow.pixelH
                    End If
                    DisplayImage.EndInit()
                    DisplayImage.Freeze()

                    Img4MultyPic3.Source = Nothing
                    Img4MultyPic3.Source = DisplayImage
                End If

                ' The fourth panel is filled only in mode 4 and uses the same forward search
                ' again.
                If VCImageShowMode > 3 Then
                    Do
                        indexItemPosition = indexItemPosition + 1
                        If indexItemPosition > FilesListView4OP.Count - 1 Then
                            Exit Select

                        End If
                        ThumbnailNow = FilesListView4OP.GetItemAt(indexItemPosition)
                    Loop Until ThumbnailNow.FEnumFileType = EnumTFileType.TPic

                    FileNow = analyzeOneFile(ThumbnailNow.strOriginFilePath, ThumbnailNow.FEnumFileType)
                    DisplayImage = New BitmapImage()
                    DisplayImage.BeginInit()
                    DisplayImage.UriSource = New System.Uri(ThumbnailNow.strOriginFilePath)
                    If FileNow.pixelW > 1280 Then
                        DisplayImage.DecodePixelWidth = 1280
                    ElseIf FileNow.pixelH > 1280 Then
                        DisplayImage.DecodePixelHeight = 1280
                    Else
                        DisplayImage.DecodePixelWidth = FileNow.pixelW
                        DisplayImage.DecodePixelHeight = FileNow.pixelH
                    End If
                    DisplayImage.EndInit()
                    DisplayImage.Freeze()

                    Img4MultyPic4.Source = Nothing
                    Img4MultyPic4.Source = DisplayImage
                End If
                '修改最新的图片所在的索引值。


                VCMultiPicsLast文件索引 = indexItemPosition


                TabCtr4ControlBoard.SelectedItem = TabItem4MultiPicControl


            ' Files whose show type is TME4AV all go to ME4UDAVPlayNow. A TPic routed here gets
            ' the GIF control tab, the same as a TGif.
            Case EnumTDisplayScreenIndex.TME4AV


                ME4UDAVPlayNow.Source = Nothing
                ME4UDAVPlayNow.Source = New System.Uri(strFileFullPath)

                Tbtn_UDAVPlay.IsChecked = True
                If TheFileNow.FEnumFileType = EnumTFileType.TVideo Then


                    TabCtr4ControlBoard.SelectedItem = TabItem4UDMediaControl
                ElseIf TheFileNow.FEnumFileType = EnumTFileType.TAudio Then

                    TabCtr4ControlBoard.SelectedItem = TabItem4AudioControl
                ElseIf TheFileNow.FEnumFileType = EnumTFileType.TGif Then

                    TabCtr4ControlBoard.SelectedItem = TabItem4GifControl
                ElseIf TheFileNow.FEnumFileType = EnumTFileType.TPic Then

                    TabCtr4ControlBoard.SelectedItem = TabItem4GifControl

                End If

            ' Selecting frame 0 raises ListBox4GifFlames_SelectionChanged when the selection
            ' changes. That handler checks tglBtn4ShowOneFrame, whose handler keeps the union tab
            ' on TGifFrame.
            Case EnumTDisplayScreenIndex.TGifFrame


                ME4UDAVPlayNow.Source = Nothing
                ME4UDAVPlayNow.Source = New System.Uri(strFileFullPath)
                '显示第一帧。

                ListBox4GifFlames.SelectedIndex = 0


                Tbtn_UDAVPlay.IsChecked = True
                TabCtr4ControlBoard.SelectedItem = TabItem4GifControl

            Case EnumTDisplayScreenIndex.TDF4Txt


                Txt4UV_FileViewer.Document = Nothing
                Dim Para4ShowTxt As Paragraph = New Paragraph()
                ' glbTextEncoding is shared with Hdler_ShowOnTheFile and keeps the encoding of the
                ' last text file shown. The whole file is read into one paragraph.
                glbTextEncoding = DetectOrGuessEncodingFromTheFirst1024bytes(strFileFullPath)
                Para4ShowTxt.Inlines.Add(IO.File.ReadAllText(strFileFullPath, glbTextEncoding))
                Dim documentTxtFile4web As FlowDocument = New FlowDocument(Para4ShowTxt)

                Txt4UV_FileViewer.Document = documentTxtFile4web

                TabCtr4ControlBoard.SelectedItem = TabItem4TxtControl

            Case EnumTDisplayScreenIndex.TMultiFileShow
                '将文件
                FileViewModeList4View.Clear()


                ' The page starts at the view's current item and ends after VCFileNumber4View
                ' items or at the view's end, whichever comes first.
                Temp4FileViewModeItemIndex = FilesListView4OP.CurrentPosition
                ' Takes at most VCFileNumber4View items from CurrentPosition. For example,
                ' position 10 with 20 per view adds items 10 to 29 when the view is long enough.
                ' The loop also stops after the view's last item.
                Temp4FileViewModeItemsNumber = Temp4FileViewModeItemIndex + VCFileNumber4View

                Do
                    If Temp4FileViewModeItemIndex > FilesListView4OP.Count - 1 Then
                        Exit Do


                    End If
                    If Temp4FileViewModeItemIndex >= Temp4FileViewModeItemsNumber Then
                        Exit Do


                    End If

                    Temp4FileViewModeItem = FilesListView4OP.GetItemAt(Temp4FileViewModeItemIndex)
                    FileViewModeList4View.Add(Temp4FileViewModeItem)

                    Temp4FileViewModeItemIndex += 1
                    '再次调用，检查索引值是否超出了总数对应的DataView的索引值。

                Loop
                TabCtr4ControlBoard.SelectedItem = TabItem4MultiFilesControl


            ' No content is loaded; only the union tab switch below applies.
            Case EnumTDisplayScreenIndex.TOthers

        End Select

        ' The tab order of TabCtr4UnionView must match the numeric values of
        ' EnumTDisplayScreenIndex, because the enum value is used directly as the tab index.
        If TabCtr4UnionView.SelectedIndex <> TheFileNow.FEnumFileShowType Then TabCtr4UnionView.SelectedIndex = TheFileNow.FEnumFileShowType


    End Sub



    ''' <summary>
    ''' Rebuilds the frame list from V当前文件全路径 rather than TheFileNow's path, with the same
    ''' 30,000,000-byte limit and cloning as Action4FileSelected2UnionScreen. It does nothing until
    ''' bnlFlag4StillNotBegin is cleared.
    ''' </summary>
    Private Sub tglBtn4FramesLst_Checked(sender As Object, e As RoutedEventArgs) Handles tglBtn4FramesLst.Checked
        '先将gif每一帧的位图全部加载内存，将使用ListboxItem绑定。


        '将gif帧图片框关闭，控制面板里原先的默认第一帧的Gif图片框，可以改回来。

        If bnlFlag4StillNotBegin Then Exit Sub

        '来处理需要预加载的图片
        '  Gif文件单帧列表

        If TheFileNow Is Nothing Then
            Exit Sub
        End If


        If TheFileNow.fileLength > 30000000 Then
            showDebug("gif文件大于30M的不解析。如果内存占用过大，请重启软件。")

            Exit Sub
        End If

        If VCFrameListBoxIsChecked Then
            Dim gifDecoder As System.Windows.Media.Imaging.GifBitmapDecoder

            Try
                ' A decode failure exits the handler, so ListBox4GifFlames keeps its previous
                ' frames.
                gifDecoder = New System.Windows.Media.Imaging.GifBitmapDecoder(New System.Uri(V当前文件全路径), BitmapCreateOptions.None, BitmapCacheOption.Default)

            Catch ex As Exception
                showDebug("错误的gif文件!不能解析。")
                Exit Sub
            End Try


            Dim frameCounter As Integer = gifDecoder.Frames.Count - 1
            ReDim TempList4gifframe(frameCounter)

            For indexframe As Integer = 0 To gifDecoder.Frames.Count - 1

                TempList4gifframe(indexframe) = gifDecoder.Frames.Item(indexframe).Clone
                gifDecoder.Frames.Item(indexframe).Freeze()
                TempList4gifframe(indexframe).Freeze()

            Next
            ListBox4GifFlames.ItemsSource = TempList4gifframe
        End If
    End Sub
    ''' <summary>
    ''' Divisions are Double, so a zero side gives Infinity or NaN rather than an exception. For
    ''' example, 0×500 returns Infinity, and 0×0 gives NaN, which fails both tests and returns 1.
    ''' </summary>
    Private Function GetFitScaleOfImage(ByVal W As Double, H As Double) As Double
        '通过输入的图片或视频文件的像素宽W和像素高H，计算出在Imager控件或MediaElement控件上的最适合的缩放比例
        Dim dbScale As Double = 1.0
        Dim ratio4H2W = H / W

        Dim ratio4W2H = W / H
        ' Tall images use height over width, for example 1000×2000 gives 2. Wide images need a
        ' ratio above 2, so 3000×1000 gives 3 and 1500×1000 gives 1.
        If ratio4H2W > 1.5 Then
            dbScale = ratio4H2W
            '竖图
        ElseIf ratio4W2H > 2 Then
            '横图
            dbScale = ratio4W2H
        Else
            '斜图或接近放大的规模图
            dbScale = 1
        End If

        '读话缩放比例
        '文件普遍高度等于屏幕高度，宽度变小。

        Return dbScale


    End Function


    ''' <summary>
    ''' Hdler_ShowOnTheFile reads V当前文件扩展名 and V当前文件大小, and only this method sets them here, so it
    ''' should run first for the same path.
    ''' </summary>
    Private Sub Hdler_GetAFileBaseInfo(ByVal ObjectHandler_StrFilePath As String)
        '此句柄只是处理文件的基本信息，主要是像素的宽高信息

        V当前文件之目录 = Path.GetDirectoryName(ObjectHandler_StrFilePath)
        V当前文件名 = Path.GetFileNameWithoutExtension(ObjectHandler_StrFilePath)
        ' The extension keeps its leading dot and its case, for example ".jpg". The comparison in
        ' Hdler_ShowOnTheFile depends on that exact form.
        V当前文件扩展名 = Path.GetExtension(ObjectHandler_StrFilePath)
        V当前文件之带扩展名的文件名 = Path.GetFileName(ObjectHandler_StrFilePath)
        Dim objFileInfo = New System.IO.FileInfo(ObjectHandler_StrFilePath)
        ' FileInfo.Length throws FileNotFoundException when the file is missing.
        V当前文件大小 = objFileInfo.Length
    End Sub
#Disable Warning BC42105 ' 函数在所有代码路径上不返回值
#Disable Warning BC42105 ' 函数在所有代码路径上不返回值
#Disable Warning BC42105 ' 函数在所有代码路径上不返回值

    ''' <summary>
    ''' Uses the Windows Shell COM object through late binding. The integer is passed straight to
    ''' GetDetailsOf as the detail column. The result is text as the shell formats it, or "" when
    ''' the file is missing or not listed.
    ''' </summary>
    Function GetVideoDurationOrSize(ByVal MovieFullPath As String, ByVal intInfotype27dura314H316W As Integer) As String

        '27 时长 314 分辨率     316 帧速率
        If IO.File.Exists(MovieFullPath) = False Then
            Return ""
        End If

        Dim shell = CreateObject("Shell.Application")
#Enable Warning BC42105 ' 函数在所有代码路径上不返回值
#Enable Warning BC42105 ' 函数在所有代码路径上不返回值
#Enable Warning BC42105 ' 函数在所有代码路径上不返回值
#Disable Warning BC42105 ' 函数在所有代码路径上不返回值
#Disable Warning BC42105 ' 函数在所有代码路径上不返回值
#Disable Warning BC42105 ' 函数在所有代码路径上不返回值
        ' Namespace takes the containing folder, so the file itself must then be found among its
        ' items.
        Dim folder = shell.Namespace(IO.Path.GetDirectoryName(MovieFullPath))

        For Each item In folder.Items

            ' The match is an exact, case-sensitive comparison of the item name with the file name
            ' plus extension.
            If item.Name = IO.Path.GetFileName(MovieFullPath) Then

                Return folder.GetDetailsOf(item, intInfotype27dura314H316W).ToString
            End If
        Next
        Return ""
    End Function

#Enable Warning BC42105 ' 函数在所有代码路径上不返回值
#Enable Warning BC42105 ' 函数在所有代码路径上不返回值
#Enable Warning BC42105 ' 函数在所有代码路径上不返回值


    ''' <summary>
    ''' Divides by 1024 until the value is below 1024; for example, 1536 gives "1.5  KB", with two
    ''' spaces before the unit, and 0 gives "0  B". The table ends at PB, so inti must stay at 5
    ''' or less.
    ''' </summary>
    Private Function FileSizeConver(lFileSize As Double) As String
        Dim arrayCount As String() = New String() {"B", "KB", "MB", "GB", "TB", "PB"}

        Dim inti As Integer = 0
        Dim lDevideSi = 1024
        ' For example, 1536 divides once to 1.5 with inti 1. The "0.##" format drops trailing
        ' zeros, so 2048 prints "2  KB".
        Do While lFileSize >= lDevideSi
            lFileSize /= lDevideSi
            inti += 1

        Loop

        Return String.Format("{0:0.##}", lFileSize) & "  " & arrayCount(inti)

    End Function

    ''' <summary>
    ''' Classifies the file by extension, shows it in one single-screen viewer and stores type and
    ''' size facts in the V当前… fields. An extension missing from FileExtensionsTable is treated as
    ''' TOthers, which loads nothing.
    ''' </summary>
    Private Sub Hdler_ShowOnTheFile(ByVal ObjectHandler_StrFilePath As String)
        Dim strFilePath As String = ObjectHandler_StrFilePath
        Dim strFileExtension = Path.GetExtension(ObjectHandler_StrFilePath)
        Dim eFileType As EnumTFileType = EnumTFileType.TOthers

        ' Rows.Contains searches the table's primary key, so the extension key must include the
        ' dot as Path.GetExtension returns it.
        If DSSystem.Tables("FileExtensionsTable").Rows.Contains(strFileExtension) Then eFileType = Module4GlobalData.getTableData("FileExtensionsTable", strFileExtension, "用户类型")
        '首先获取文件类型，来展示到不同的大致的UI面板上 的UI面板上，
        Dim objDisplayImage As System.Windows.Media.Imaging.BitmapImage = Nothing


        Select Case eFileType
            Case EnumTFileType.TPic, EnumTFileType.TGif

                ' OnLoad reads the whole file when the decoder is created. Only the first frame's
                ' size and the frame count are used.
                Dim gifDecoder = System.Windows.Media.Imaging.BitmapDecoder.Create(New Uri(strFilePath),
                                                                         BitmapCreateOptions.PreservePixelFormat, BitmapCacheOption.OnLoad)
                '获取并设置文件的宽高信息


                V当前图片像素宽 = gifDecoder.Frames.FirstOrDefault().PixelWidth
                V当前图片像素高 = gifDecoder.Frames.FirstOrDefault().PixelHeight

                Dim intFrameCount As Integer = gifDecoder.Frames.Count
                V当前图片文件帧数 = intFrameCount
                ' And binds tighter than Or, so this reads: GIF type, or a multi-frame file whose
                ' extension is ".jpg", or a multi-frame file whose extension is ".jpeg".
                If EnumTFileType.TGif = eFileType Or (intFrameCount > 1) And V当前文件扩展名 = ".jpg" Or (intFrameCount > 1) And V当前文件扩展名 = ".jpeg" Then

                    ' Animated files go to ME4AVPlayNow instead of Img4SingleImage. The still
                    ' image below is still decoded but not displayed.
                    V当前文件是GIF = True
                    V当前文件联合显示屏显示索引 = EnumTDisplayScreenIndex.TME4AV
                Else
                    V当前文件是GIF = False
                    V当前文件联合显示屏显示索引 = EnumTDisplayScreenIndex.TIMG4Pic
                End If


                objDisplayImage = New System.Windows.Media.Imaging.BitmapImage()
                objDisplayImage.BeginInit()
                objDisplayImage.UriSource = New System.Uri(strFilePath)
                ' Same 9600-pixel decode cap as the union screen; setting one dimension keeps the
                ' aspect ratio.
                If V当前图片像素宽 > 9600 Then
                    objDisplayImage.DecodePixelWidth = 9600
                ElseIf V当前图片像素高 > 9600 Then
                    objDisplayImage.DecodePixelHeight = 9600
                Else
                    objDisplayImage.DecodePixelWidth = V当前图片像素宽
                    objDisplayImage.DecodePixelHeight = V当前图片像素高
                End If
                objDisplayImage.EndInit()

                objDisplayImage.Freeze()
                gifDecoder = Nothing


                '此处解析是否有gif文件的信息，要求文件大小不大于30M，否则不解析，不读取始终头，不显示数量，计获取全部帧数来控制台计算得到的frame总数的文本框只显示为1
                If V当前文件大小 > 30000000 Then
                    showDebug("gif文件大于30M的不解析。如果内存占用过大，请重启软件。")

                End If

                If V当前文件是GIF And V当前文件大小 < 30000000 Then
                    Dim objGifImgTest3 As System.Windows.Media.Imaging.GifBitmapDecoder

                    Try
                        ' The decoder only tests that the GIF parses. On failure the method exits
                        ' before any source is set or SetTheActiveScreen runs, so the previous
                        ' screen stays visible.
                        objGifImgTest3 = New System.Windows.Media.Imaging.GifBitmapDecoder(New System.Uri(strFilePath), BitmapCreateOptions.None, BitmapCacheOption.Default)

                    Catch ex As Exception
                        showDebug("错误的gif文件!不能解析。")
                        Exit Sub
                    End Try

                End If

            Case EnumTFileType.TVideo
                V当前文件是GIF = False
                V当前文件联合显示屏显示索引 = EnumTDisplayScreenIndex.TME4AV
            Case EnumTFileType.TAudio
                V当前文件是GIF = False
                V当前文件联合显示屏显示索引 = EnumTDisplayScreenIndex.TME4AV
            Case EnumTFileType.TDoc
                V当前文件是GIF = False
                V当前文件联合显示屏显示索引 = EnumTDisplayScreenIndex.TDF4Txt

            Case Else
                V当前文件是GIF = False
                V当前文件联合显示屏显示索引 = EnumTDisplayScreenIndex.TOthers

        End Select

        Select Case V当前文件联合显示屏显示索引
            Case EnumTDisplayScreenIndex.TIMG4Pic

                Img4SingleImage.Source = Nothing
                Img4SingleImage.Source = objDisplayImage

            Case EnumTDisplayScreenIndex.TME4AV

                ME4AVPlayNow.Source = Nothing
                ME4AVPlayNow.Source = New System.Uri(strFilePath)
                ' The progress timer is started together with playback of the new source.
                tmrAVProgress.Start()
                ME4AVPlayNow.Play()
            Case EnumTDisplayScreenIndex.TDF4Txt
                WebTxtFileViewer.Document = Nothing
                Dim Para4ShowTxt As Paragraph = New Paragraph()
                '不直接读取内容字符串，而是采用对字符串进行赋值，使字符不解析成“·”特殊字符来显示

                glbTextEncoding = DetectOrGuessEncodingFromTheFirst1024bytes(strFilePath)

                ' The whole file is read in one call with the detected encoding.
                Para4ShowTxt.Inlines.Add(IO.File.ReadAllText(strFilePath, glbTextEncoding))
                Dim documentTxtFile4web As FlowDocument = New FlowDocument(Para4ShowTxt)

                WebTxtFileViewer.Document = documentTxtFile4web

            ' TOthers sets no source, and SetTheActiveScreen has no case for it, so the previous
            ' viewer stays visible with its old content.
            Case Else

        End Select
        SetTheActiveScreen(V当前文件联合显示屏显示索引)

    End Sub

    ''' <summary>
    ''' Returns Encoding.Default when the file has fewer than four bytes, has no recognised byte
    ''' order mark and is either pure ASCII or not valid UTF-8. The stream is opened with
    ''' FileShare.Read, so other readers are allowed while it is open.
    ''' </summary>
    Private Function DetectOrGuessEncodingFromTheFirst1024bytes(ByVal StrTxtFileName As String) As System.Text.Encoding
        Dim enumcode As System.Text.Encoding = Nothing

        Using fileS As New FileStream(StrTxtFileName, FileMode.Open, FileAccess.Read, FileShare.Read)

            ' VB array bounds are upper indexes, so these hold 5 and 1025 bytes. Only 4 and at
            ' most 1024 are filled, and the spare slots stay zero.
            Dim Bytes4Check(4) As Byte
            Dim Bytes4Check1024(1024) As Byte

            Dim ActNumber As Integer = fileS.Read(Bytes4Check, 0, 4)
            If ActNumber < 4 Then
                fileS.Close()
                enumcode = Nothing
            Else
                ' The four-byte buffer is enough here, because every mark CheckBomInfo tests is at
                ' most four bytes long.
                enumcode = CheckBomInfo(Bytes4Check)
                If enumcode Is Nothing Then
                    'get more precise way to check  that may take too much time
                    fileS.Seek(0, SeekOrigin.Begin)
                    ' Read may return fewer than 1024 bytes. Passing ActNumber keeps the scan to
                    ' the bytes actually read.
                    ActNumber = fileS.Read(Bytes4Check1024, 0, 1024)
                    enumcode = CheckIsUTF8(Bytes4Check1024, ActNumber)
                End If
            End If


        End Using

        If enumcode Is Nothing Then
            Return System.Text.Encoding.Default
        Else
            Return enumcode
        End If

    End Function

    ''' <summary>
    ''' Scans for UTF-8 structure, with endByte counting the continuation bytes still owed. For
    ''' example, E4 B8 AD: E4 (228) sets 3 and then 2, B8 leaves 1, AD leaves 0, so the sequence is
    ''' accepted. A sequence cut off by the end of the buffer is still accepted, because endByte is
    ''' not checked after the loop.
    ''' </summary>
    Private Function CheckIsUTF8(ByVal Bytes4Check As Byte(), ByVal ActNumber As Integer) As System.Text.Encoding
        '使用MS自带程序判断文件编码
        ' 返回值说明:
        '     检测成功返回System.Text.Encoding对象,否则返回null
        Dim i As Integer = 0
        Dim num As Byte = 128
        Dim by As Byte
        Dim endByte As Integer = 0
        Dim bnlIsPureAscii As Boolean = True
#Disable Warning BC42016 ' 从类型“Integer”到类型“Byte”的转换是隐式的。
        For i = 0 To ActNumber - 1
            by = Bytes4Check(i)
            ' The And gives 0 or 128 and is read as a Boolean, so this branch means the high bit
            ' is set.
            If (by And num) Then
                bnlIsPureAscii = False
                If (endByte = 0) Then
                    If (by >= 128) Then
                        ' Lead bytes 192–223 expect 1 continuation byte, 224–239 expect 2 and
                        ' 240–247 expect 3. Bytes 128–191 cannot start a sequence and end the scan
                        ' with Nothing.
                        If (by >= 252 And by <= 253) Then
                            endByte = 6
                        ElseIf (by >= 248) Then
                            endByte = 5
                        ElseIf (by >= 240) Then
                            endByte = 4
                        ElseIf (by >= 224) Then
                            endByte = 3
                        ElseIf (by >= 192) Then
                            endByte = 2
                        Else
                            Return Nothing
                        End If
                        endByte -= 1
                    End If
                ElseIf ((by And 192) <> 128) Then
                    ' A high byte that is not of the form 10xxxxxx arrived while continuation
                    ' bytes were still due.
                    Return Nothing
                Else
                    endByte -= 1
                End If
            ElseIf endByte > 0 Then
                ' An ASCII byte where a continuation byte is due.
                Return Nothing
            End If
        Next
#Enable Warning BC42016 ' 从类型“Integer”到类型“Byte”的转换是隐式的。

        ' Pure ASCII returns Nothing, so the caller falls back to Encoding.Default instead of
        ' claiming UTF-8.
        If bnlIsPureAscii Then
            CheckIsUTF8 = Nothing
        Else
            CheckIsUTF8 = Encoding.UTF8
        End If
    End Function

    ''' <summary>
    ''' The array must hold at least four bytes, because And evaluates every index even when the
    ''' Length test is False. The UTF-32 little-endian test must come before the UTF-16
    ''' little-endian one, since the two-byte mark is a prefix of the four-byte one.
    ''' </summary>
    Private Function CheckBomInfo(ByVal Bytes4Check As Byte()) As System.Text.Encoding
        ' This method check if a txt if saved  as unicode, bigendian or utf8
        ' Read the BOM
        If Bytes4Check.Length >= 4 And
            Bytes4Check(0) = &H0 And
            Bytes4Check(1) = &H0 And
            Bytes4Check(2) = &HFE And
            Bytes4Check(3) = &HFF Then
            Return System.Text.Encoding.GetEncoding("utf-32BE")
        ElseIf Bytes4Check.Length >= 4 And
            Bytes4Check(0) = &HFF And
            Bytes4Check(1) = &HFE And
            Bytes4Check(2) = &H0 And
            Bytes4Check(3) = &H0 Then
            Return System.Text.Encoding.UTF32
        ElseIf Bytes4Check.Length >= 2 And
            Bytes4Check(0) = &HFE And
            Bytes4Check(1) = &HFF Then
            Return System.Text.Encoding.BigEndianUnicode
        ElseIf Bytes4Check.Length >= 2 And
            Bytes4Check(0) = &HFF And
            Bytes4Check(1) = &HFE Then
            Return System.Text.Encoding.Unicode
        ElseIf Bytes4Check.Length >= 3 And
            Bytes4Check(0) = &HEF And
            Bytes4Check(1) = &HBB And
            Bytes4Check(2) = &HBF Then
            Return System.Text.Encoding.UTF8
        ElseIf Bytes4Check.Length >= 3 And
            Bytes4Check(0) = &H2B And
            Bytes4Check(1) = &H2F And
            Bytes4Check(2) = &H76 Then
            Return System.Text.Encoding.UTF7
        End If
        Return Nothing
    End Function


    ''' <summary>
    ''' Makes exactly one of the three single-screen viewers visible. Values other than these three
    ''' cases leave visibility as it was.
    ''' </summary>
    Private Sub SetTheActiveScreen(ByVal showWhat As EnumTDisplayScreenIndex)

        Select Case showWhat
            Case EnumTDisplayScreenIndex.TIMG4Pic

                ME4AVPlayNow.Visibility = Visibility.Collapsed
                Img4SingleImage.Visibility = Visibility.Visible
                WebTxtFileViewer.Visibility = Visibility.Collapsed

            Case EnumTDisplayScreenIndex.TME4AV

                ME4AVPlayNow.Visibility = Visibility.Visible
                Img4SingleImage.Visibility = Visibility.Collapsed
                WebTxtFileViewer.Visibility = Visibility.Collapsed

            Case EnumTDisplayScreenIndex.TDF4Txt

                ME4AVPlayNow.Visibility = Visibility.Collapsed
                Img4SingleImage.Visibility = Visibility.Collapsed
                WebTxtFileViewer.Visibility = Visibility.Visible


        End Select
    End Sub

    ''' <summary>
    ''' Hides the same three viewers that SetTheActiveScreen switches between.
    ''' </summary>
    Private Sub SetAllSingleScreenCollapsed()
        ME4AVPlayNow.Visibility = Visibility.Collapsed
        Img4SingleImage.Visibility = Visibility.Collapsed

        WebTxtFileViewer.Visibility = Visibility.Collapsed
    End Sub

    ''' <summary>
    ''' If tglBtn4ShowOneFrame was unchecked, its Checked handler resets SelectedIndex to 0, so the
    ''' first pick ends on frame 0. Later picks keep the chosen frame, because IsChecked no longer
    ''' changes.
    ''' </summary>
    Private Sub ListBox4GifFlames_SelectionChanged(sender As Object, e As SelectionChangedEventArgs) Handles ListBox4GifFlames.SelectionChanged
        '第1次调用时，

        If ListBox4GifFlames.SelectedIndex <> -1 Then
            tglBtn4ShowOneFrame.IsChecked = True
        End If

    End Sub


    ''' <summary>
    ''' Maps the horizontal scroll offset to a frame index, and only after a frame has been
    ''' selected.
    ''' </summary>
    Public Sub ScrollViewer4GifFlames_ScrollChanged(sender As Object, e As ScrollChangedEventArgs)
        '此函数返回一个包含了整个Gif Pictures的横向空间和这个空间可见的大小的空间（每次看到数量的整数）
        'e.ViewportWidth 到 可视窗口的 宽度
        'e.ExtentWidth 包含了整个Gif Pictures的横向空间的宽度。
        'e.HorizontalOffset 往后点击的水平方向偏移量

        If ListBox4GifFlames.SelectedIndex <> -1 Then
            If ListBox4GifFlames.Items.Count = 0 Then
                Exit Sub
            End If
            If e.ExtentWidth = 0 Then
                Exit Sub
            End If
            If e.ViewportWidth = 0 Then
                Exit Sub
            End If

            ' For example, an extent of 5000, a viewport of 1000 and 20 frames give 200 per frame,
            ' so an offset of 900 selects 900\200 = 4.
            Dim gifFrameUnitSpace = (e.ExtentWidth - e.ViewportWidth) / ListBox4GifFlames.Items.Count
            ' The \ operator converts both operands to Long first, so a unit below 0.5 would
            ' become a zero divisor.
            If CLng(gifFrameUnitSpace) = 0 Then
                Exit Sub
            End If

            Dim gifFrameIndexCounted As Long = e.HorizontalOffset \ gifFrameUnitSpace
            ListBox4GifFlames.SelectedIndex = gifFrameIndexCounted

        End If

    End Sub

    ''' <summary>
    ''' Unchecking here also unchecks the one-frame toggle, whose Unchecked handler returns the
    ''' union view to the TIMG4Pic tab.
    ''' </summary>
    Private Sub tglBtn4ShowGifFrames_Unchecked(sender As Object, e As RoutedEventArgs) Handles tglBtn4ShowGifFrames.Unchecked
        If tglBtn4ShowOneFrame.IsChecked Then tglBtn4ShowOneFrame.IsChecked = False
    End Sub

    ''' <summary>
    ''' Handles both Checked and Unchecked: checked shows the frame tab from frame 0, and unchecked
    ''' goes back to the single-picture tab.
    ''' </summary>
    Private Sub tglBtn4ShowOneFrame_Checked(sender As Object, e As RoutedEventArgs) Handles tglBtn4ShowOneFrame.Checked, tglBtn4ShowOneFrame.Unchecked
        '第2次调用时，

        If tglBtn4ShowOneFrame.IsChecked Then

            ' The tab index equals the enum value, which relies on the same tab order as in
            ' Action4FileSelected2UnionScreen.
            TabCtr4UnionView.SelectedIndex = EnumTDisplayScreenIndex.TGifFrame


            ListBox4GifFlames.SelectedIndex = 0

        Else

            TabCtr4UnionView.SelectedIndex = EnumTDisplayScreenIndex.TIMG4Pic

        End If
    End Sub

#End Region
End Class
