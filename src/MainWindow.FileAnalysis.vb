' Turns one captured file path into a clsOneOnShow display item and records the file's facts in
' the user config XML. analyzeOneFile splits the path, copies the parts onto window fields and
' writes them to two fixed config nodes. It then branches on the given file type to build a
' type-specific parse-info object, choose a display screen, and write that type's config node plus
' a NowFileType marker. Video and audio details come from the Windows Shell through late-bound
' COM, and GIF and picture details come from a WPF BitmapDecoder. Every helper resolves its XPath
' against XmlDoc4UserConfig, so that document must be loaded before any of this runs.
Imports System.Windows.Media.Animation
Imports System.IO
Imports System.Windows.Threading
Imports System.Math
Imports System.Xml
Imports WPFMediaKit
Imports Ixroza.MainWindow
Imports System.Windows.Media.Imaging
Imports Ixroza.ISeduce.bySeducingYou

Partial Public Class MainWindow
    Inherits System.Windows.Window
    Implements IOneCancer

    ''' <summary>
    ''' 一个辅助函数，分析捕获到文件的属性，如是否是视频还是音频，Gif还是普通图片，是否是文档之类，
    ''' 获取不同文件类型的属性，保存到Xml结点中
    ''' </summary>
    ''' <param name="strFileFullPath"></param>
    ''' <returns></returns>
    Private Function analyzeOneFile(strFileFullPath As String, enuFileType As EnumTFileType) As clsOneOnShow
        ' The item is filled in step by step: the Select branch sets its show type, pixel size,
        ' GIF flag and length, and FileDetailInfo is attached only after the branch ends.
        Dim oneItem As New clsOneOnShow
        oneItem.strOriginFilePath = strFileFullPath
        oneItem.FEnumFileType = enuFileType
        '
        ''更新缺省文件项的属性 就不能用缺省文件项了  缺省文件节点还是只用一个用户Config.xml中只有一个属性项节点
        '
        Dim str当前文件全路径 As String
        Dim str当前文件之目录 As String
        Dim str当前文件名 As String
        Dim str当前文件扩展名 As String
        Dim str当前文件之带扩展名的文件名 As String
        Dim lng当前文件大小 As Long
        '
        str当前文件全路径 = strFileFullPath
        ' Worked example: for a path ending in folder\clip.MP4, the directory is the folder, the
        ' name is clip, the extension is .MP4 with its leading dot and original case, and the file
        ' name is clip.MP4.
        str当前文件之目录 = Path.GetDirectoryName(strFileFullPath)
        str当前文件名 = Path.GetFileNameWithoutExtension(strFileFullPath)
        str当前文件扩展名 = Path.GetExtension(strFileFullPath)
        str当前文件之带扩展名的文件名 = Path.GetFileName(strFileFullPath)
        ' FileInfo.Length throws when the file does not exist, and there is no Try here. A missing
        ' file therefore stops the method before any window field or config attribute is touched.
        lng当前文件大小 = (New FileInfo(strFileFullPath)).Length
        '****************************************************
        Me.V当前文件全路径 = str当前文件全路径
        Me.V当前文件之目录 = str当前文件之目录
        Me.V当前文件名 = str当前文件名
        Me.V当前文件扩展名 = str当前文件扩展名
        Me.V当前文件之带扩展名的文件名 = str当前文件之带扩展名的文件名
        Me.V当前文件大小 = lng当前文件大小
        '
        Call SetXMLNodeAttribute("/AppUserConofig/MainWinUI/FileInfoBoard/缺省文件项", "当前文件全路径", str当前文件全路径)
        Call SetXMLNodeAttribute("/AppUserConofig/MainWinUI/FileInfoBoard/缺省文件项", "当前文件之目录", str当前文件之目录)
        Call SetXMLNodeAttribute("/AppUserConofig/MainWinUI/FileInfoBoard/缺省文件项", "当前文件名", str当前文件名)
        Call SetXMLNodeAttribute("/AppUserConofig/MainWinUI/FileInfoBoard/缺省文件项", "当前文件扩展名", str当前文件扩展名)
        Call SetXMLNodeAttribute("/AppUserConofig/MainWinUI/FileInfoBoard/缺省文件项", "当前文件之带扩展名的文件名", str当前文件之带扩展名的文件名)
        Call SetXMLNodeAttribute("/AppUserConofig/MainWinUI/FileInfoBoard/缺省文件项", "当前文件大小", CStr(lng当前文件大小))

        '
        Call SetXMLNodeAttribute("/AppUserConofig/MainWinUI/FileInfoBoard/其他文件项", "当前文件全路径", str当前文件全路径)
        Call SetXMLNodeAttribute("/AppUserConofig/MainWinUI/FileInfoBoard/其他文件项", "当前文件之目录", str当前文件之目录)
        Call SetXMLNodeAttribute("/AppUserConofig/MainWinUI/FileInfoBoard/其他文件项", "当前文件名", str当前文件名)
        Call SetXMLNodeAttribute("/AppUserConofig/MainWinUI/FileInfoBoard/其他文件项", "当前文件扩展名", str当前文件扩展名)
        Call SetXMLNodeAttribute("/AppUserConofig/MainWinUI/FileInfoBoard/其他文件项", "当前文件之带扩展名的文件名", str当前文件之带扩展名的文件名)
        Call SetXMLNodeAttribute("/AppUserConofig/MainWinUI/FileInfoBoard/其他文件项", "当前文件大小", CStr(lng当前文件大小))
        '
        bnlCalculateXYWH4Me = True
        V当前文件是GIF = False
        V当前文件是视频 = False
        '
        Dim oneclsIParseVA
        Select Case enuFileType
            Case EnumTFileType.TVideo
                oneItem.FEnumFileShowType = EnumTDisplayScreenIndex.TME4AV
                oneclsIParseVA = New clsParseInfoOfVideo
                V当前文件是视频 = True
                '当前文件类型 视频 可获取： 帧率 分辨率 时长 等属性值
                Dim objFolder = CreateObject("Shell.Application").Namespace(Path.GetDirectoryName(str当前文件全路径))
                Dim objFile = objFolder.ParseName(Path.GetFileName(str当前文件全路径))
                '
                Dim strPlayTime, strHigh, strWidth As String  '分辨率-高  '分辨率-宽  '时长- timespan 秒数
                strHigh = objFolder.GetDetailsOf(objFile, 314).ToString()
                strWidth = objFolder.GetDetailsOf(objFile, 316).ToString()
                strPlayTime = objFolder.GetDetailsOf(objFile, 27).ToString()
                ' An empty detail falls back to the number 1, which VB converts to the text "1".
                ' For the duration, TimeSpan.Parse reads "1" as one day, which gives 86400
                ' seconds.
                If String.IsNullOrEmpty(strHigh) Then
                    strHigh = 1
                End If
                If String.IsNullOrEmpty(strWidth) Then
                    strWidth = 1
                End If
                If String.IsNullOrEmpty(strPlayTime) Then
                    strPlayTime = 1
                End If
                '
                With CType(oneclsIParseVA, clsParseInfoOfVideo)
                    .FileFullPath = str当前文件全路径
                    .FileDirectory = str当前文件之目录
                    .文件名 = str当前文件名
                    .文件扩展名 = str当前文件扩展名
                    .文件之带扩展名的文件名 = str当前文件之带扩展名的文件名
                    .文件大小 = CStr(lng当前文件大小)
                    ' A duration text such as 00:01:30 parses to 90 seconds. Text that
                    ' TimeSpan.Parse cannot read throws a FormatException, which leaves this
                    ' method.
                    .时长秒数 = TimeSpan.Parse(strPlayTime).TotalSeconds
                    .分辨率像素高 = strHigh
                    .分辨率像素宽 = strWidth
                    ' The frame rate is stored as the raw detail text from column 315, and it has
                    ' no empty fallback.
                    .帧率 = objFolder.GetDetailsOf(objFile, 315).ToString() '获取帧率
                End With

                oneItem.pixelW = oneclsIParseVA.分辨率像素宽
                oneItem.pixelH = oneclsIParseVA.分辨率像素高
                oneItem.bnlIsGif = False
                oneItem.fileLength = lng当前文件大小
                '临时保存的位置
                Call SetXMLNodeAttribute("/AppUserConofig/MainWinUI/FileInfoBoard", "NowFileType", "视频文件项")

                ' Unlike the other types, the video node keeps each value in the Value attribute
                ' of a named child element. The config must contain those child elements, or each
                ' write quietly returns False.
                Call SetXMLNodeAttribute("/AppUserConofig/MainWinUI/FileInfoBoard/视频文件项/当前文件全路径", "Value", str当前文件全路径)
                Call SetXMLNodeAttribute("/AppUserConofig/MainWinUI/FileInfoBoard/视频文件项/当前文件之目录", "Value", str当前文件之目录)
                Call SetXMLNodeAttribute("/AppUserConofig/MainWinUI/FileInfoBoard/视频文件项/当前文件名", "Value", str当前文件名)
                Call SetXMLNodeAttribute("/AppUserConofig/MainWinUI/FileInfoBoard/视频文件项/当前文件扩展名", "Value", str当前文件扩展名)
                Call SetXMLNodeAttribute("/AppUserConofig/MainWinUI/FileInfoBoard/视频文件项/当前文件之带扩展名的文件名", "Value", str当前文件之带扩展名的文件名)
                Call SetXMLNodeAttribute("/AppUserConofig/MainWinUI/FileInfoBoard/视频文件项/当前文件大小", "Value", CStr(lng当前文件大小))
                Call SetXMLNodeAttribute("/AppUserConofig/MainWinUI/FileInfoBoard/视频文件项/时长秒数", "Value", CStr(CType(oneclsIParseVA, clsParseInfoOfVideo).时长秒数))
                Call SetXMLNodeAttribute("/AppUserConofig/MainWinUI/FileInfoBoard/视频文件项/分辨率像素高", "Value", CStr(CType(oneclsIParseVA, clsParseInfoOfVideo).分辨率像素高))
                Call SetXMLNodeAttribute("/AppUserConofig/MainWinUI/FileInfoBoard/视频文件项/分辨率像素宽", "Value", CStr(CType(oneclsIParseVA, clsParseInfoOfVideo).分辨率像素宽))
                Call SetXMLNodeAttribute("/AppUserConofig/MainWinUI/FileInfoBoard/视频文件项/帧率", "Value", CType(oneclsIParseVA, clsParseInfoOfVideo).帧率)

                '========================================================================================================
            Case EnumTFileType.TAudio  '''音频采用与视频相同的控件来显示
                ' Audio shares the AV screen but has no picture to size, so bnlCalculateXYWH4Me is
                ' switched off.
                oneItem.FEnumFileShowType = EnumTDisplayScreenIndex.TME4AV '它也是使用了这个显示控件'需要定制
                bnlCalculateXYWH4Me = False
                oneclsIParseVA = New clsParseInfoOfAudio
                Dim objFolder = CreateObject("Shell.Application").Namespace(Path.GetDirectoryName(str当前文件全路径))
                Dim objFile = objFolder.ParseName(Path.GetFileName(str当前文件全路径))
                ' Duration is read from the same column 27 as for video.
                Dim strPlayTime As String = objFolder.GetDetailsOf(objFile, 27).ToString()
                ' An empty duration, when the file has no such detail, reads as 0 seconds.
                If String.IsNullOrEmpty(strPlayTime) Then
                    strPlayTime = "0"
                End If
                '
                With CType(oneclsIParseVA, clsParseInfoOfAudio)
                    .FileFullPath = str当前文件全路径
                    .FileDirectory = str当前文件之目录
                    .文件名 = str当前文件名
                    .文件扩展名 = str当前文件扩展名
                    .文件之带扩展名的文件名 = str当前文件之带扩展名的文件名
                    .文件大小 = CStr(lng当前文件大小)
                    ' Any non-empty text that TimeSpan.Parse cannot read still throws here.
                    .时长秒数 = TimeSpan.Parse(strPlayTime).TotalSeconds
                End With
                ' Zero pixel sizes flow through to V当前显示内容像素高 and 像素宽 at the end of the method.
                oneItem.pixelW = 0
                oneItem.pixelH = 0
                oneItem.bnlIsGif = False
                oneItem.fileLength = lng当前文件大小


                Call SetXMLNodeAttribute("/AppUserConofig/MainWinUI/FileInfoBoard", "NowFileType", "音频文件项")

                Call SetXMLNodeAttribute("/AppUserConofig/MainWinUI/FileInfoBoard/音频文件项", "当前文件全路径", str当前文件全路径)
                Call SetXMLNodeAttribute("/AppUserConofig/MainWinUI/FileInfoBoard/音频文件项", "当前文件之目录", str当前文件之目录)
                Call SetXMLNodeAttribute("/AppUserConofig/MainWinUI/FileInfoBoard/音频文件项", "当前文件名", str当前文件名)
                Call SetXMLNodeAttribute("/AppUserConofig/MainWinUI/FileInfoBoard/音频文件项", "当前文件扩展名", str当前文件扩展名)
                Call SetXMLNodeAttribute("/AppUserConofig/MainWinUI/FileInfoBoard/音频文件项", "当前文件之带扩展名的文件名", str当前文件之带扩展名的文件名)
                Call SetXMLNodeAttribute("/AppUserConofig/MainWinUI/FileInfoBoard/音频文件项", "当前文件大小", CStr(lng当前文件大小))
                Call SetXMLNodeAttribute("/AppUserConofig/MainWinUI/FileInfoBoard/音频文件项", "时长秒数", CStr(CType(oneclsIParseVA, clsParseInfoOfAudio).时长秒数))

                '========================================================================================================
            Case EnumTFileType.TGif
                ' When VCFrameViewIsChecked is set, a GIF is shown frame by frame; otherwise it
                ' goes to the AV screen.
                If VCFrameViewIsChecked Then  '当前文件类型 Gif   可以以动图形式展示，也可以Frame的形式
                    '''动图  
                    oneItem.FEnumFileShowType = EnumTDisplayScreenIndex.TGifFrame
                Else
                    oneItem.FEnumFileShowType = EnumTDisplayScreenIndex.TME4AV
                End If

                oneclsIParseVA = New clsParseInfoOfGif
                ' The file stream must stay open while the decoder's Frames are read below. It is
                ' closed only after the size and frame count have been taken.
                Dim DefaultStream = File.OpenRead(strFileFullPath)
                Dim gifDecoder = BitmapDecoder.Create(DefaultStream, System.Windows.Media.Imaging.BitmapCreateOptions.PreservePixelFormat, System.Windows.Media.Imaging.BitmapCacheOption.Default)

                With CType(oneclsIParseVA, clsParseInfoOfGif)
                    .FileFullPath = str当前文件全路径
                    .FileDirectory = str当前文件之目录
                    .文件名 = str当前文件名
                    .文件扩展名 = str当前文件扩展名
                    .文件之带扩展名的文件名 = str当前文件之带扩展名的文件名
                    .文件大小 = lng当前文件大小
                    ' The size comes from the first frame alone, and Frames.Count gives the total
                    ' number of frames.
                    .分辨率像素高 = gifDecoder.Frames.FirstOrDefault.PixelHeight
                    .分辨率像素宽 = gifDecoder.Frames.FirstOrDefault.PixelWidth
                    .帧数 = gifDecoder.Frames.Count
                End With
                oneItem.pixelW = oneclsIParseVA.分辨率像素宽
                oneItem.pixelH = oneclsIParseVA.分辨率像素高
                oneItem.bnlIsGif = True
                oneItem.fileLength = lng当前文件大小
                V当前文件是GIF = True
                ' Any new frame access must stay above this Close, because the decoder reads from
                ' this stream.
                DefaultStream.Close()
                gifDecoder = Nothing

                Call SetXMLNodeAttribute("/AppUserConofig/MainWinUI/FileInfoBoard", "NowFileType", "GIF文件项")

                Call SetXMLNodeAttribute("/AppUserConofig/MainWinUI/FileInfoBoard/GIF文件项", "当前文件全路径", str当前文件全路径)
                Call SetXMLNodeAttribute("/AppUserConofig/MainWinUI/FileInfoBoard/GIF文件项", "当前文件之目录", str当前文件之目录)
                Call SetXMLNodeAttribute("/AppUserConofig/MainWinUI/FileInfoBoard/GIF文件项", "当前文件名", str当前文件名)
                Call SetXMLNodeAttribute("/AppUserConofig/MainWinUI/FileInfoBoard/GIF文件项", "当前文件扩展名", str当前文件扩展名)
                Call SetXMLNodeAttribute("/AppUserConofig/MainWinUI/FileInfoBoard/GIF文件项", "当前文件之带扩展名的文件名", str当前文件之带扩展名的文件名)
                Call SetXMLNodeAttribute("/AppUserConofig/MainWinUI/FileInfoBoard/GIF文件项", "当前文件大小", CStr(lng当前文件大小))
                Call SetXMLNodeAttribute("/AppUserConofig/MainWinUI/FileInfoBoard/GIF文件项", "当前文件大小", CStr(lng当前文件大小))
                ' CStr of a Boolean writes the text True or False.
                Call SetXMLNodeAttribute("/AppUserConofig/MainWinUI/FileInfoBoard/GIF文件项", "当前文件是GIF", CStr(V当前文件是GIF))
                Call SetXMLNodeAttribute("/AppUserConofig/MainWinUI/FileInfoBoard/GIF文件项", "分辨率像素高", CStr(CType(oneclsIParseVA, clsParseInfoOfGif).分辨率像素高))
                Call SetXMLNodeAttribute("/AppUserConofig/MainWinUI/FileInfoBoard/GIF文件项", "分辨率像素宽", CStr(CType(oneclsIParseVA, clsParseInfoOfGif).分辨率像素宽))
                ' The 帧率 attribute here receives the frame count from 帧数, not a rate.
                Call SetXMLNodeAttribute("/AppUserConofig/MainWinUI/FileInfoBoard/GIF文件项", "帧率", CStr(CType(oneclsIParseVA, clsParseInfoOfGif).帧数))


                '========================================================================================================
            Case EnumTFileType.TPic
                oneclsIParseVA = New clsParseInfoOfPic
                Dim DefaultStream = File.OpenRead(strFileFullPath)
                Dim picDecoder = Windows.Media.Imaging.BitmapDecoder.Create(DefaultStream, System.Windows.Media.Imaging.BitmapCreateOptions.PreservePixelFormat, System.Windows.Media.Imaging.BitmapCacheOption.Default)
                ' The frame count decides below whether this picture is treated as an animation.
                Dim mInt4FrameCounts = picDecoder.Frames.Count
                Dim bnlparseIsGIF As Boolean '这里的gif可能当作普通的图片来处理 只要当作第一张图片来显示即可，动图显示不正常就不必显示gif的每一帧。
                '
                If mInt4FrameCounts > 1 And ".jpg" = str当前文件扩展名 Or
                mInt4FrameCounts > 1 And ".jpeg" = str当前文件扩展名 Then
                    bnlparseIsGIF = True
                    If VCFrameViewIsChecked Then
                        oneItem.FEnumFileShowType = EnumTDisplayScreenIndex.TGifFrame
                    Else
                        oneItem.FEnumFileShowType = EnumTDisplayScreenIndex.TME4AV
                    End If
                Else
                    bnlparseIsGIF = False
                    ' VCImageShowMode equal to 1 picks the single-image screen, and any other
                    ' value picks the multi-picture screen.
                    If 1 = VCImageShowMode Then
                        ''显示图片模式
                        oneItem.FEnumFileShowType = EnumTDisplayScreenIndex.TIMG4Pic
                    Else
                        oneItem.FEnumFileShowType = EnumTDisplayScreenIndex.TMultiPics
                    End If

                End If


                With CType(oneclsIParseVA, clsParseInfoOfPic)
                    .FileFullPath = str当前文件全路径
                    .FileDirectory = str当前文件之目录
                    .文件名 = str当前文件名
                    .文件扩展名 = str当前文件扩展名
                    .文件之带扩展名的文件名 = str当前文件之带扩展名的文件名
                    .文件大小 = CStr(lng当前文件大小)
                    .是gif文件 = bnlparseIsGIF
                    ' Only the first frame's size is used, even for a multi-frame picture.
                    .分辨率像素高 = picDecoder.Frames.FirstOrDefault.PixelHeight
                    .分辨率像素宽 = picDecoder.Frames.FirstOrDefault.PixelWidth

                End With
                oneItem.pixelW = oneclsIParseVA.分辨率像素宽
                oneItem.pixelH = oneclsIParseVA.分辨率像素高
                oneItem.bnlIsGif = bnlparseIsGIF
                oneItem.fileLength = lng当前文件大小
                ' The window flag follows the multi-frame JPEG test, not the file type passed in.
                V当前文件是GIF = bnlparseIsGIF
                DefaultStream.Close()
                picDecoder = Nothing

                Call SetXMLNodeAttribute("/AppUserConofig/MainWinUI/FileInfoBoard", "NowFileType", "图片文件项")

                Call SetXMLNodeAttribute("/AppUserConofig/MainWinUI/FileInfoBoard/图片文件项", "当前文件全路径", str当前文件全路径)
                Call SetXMLNodeAttribute("/AppUserConofig/MainWinUI/FileInfoBoard/图片文件项", "当前文件之目录", str当前文件之目录)
                Call SetXMLNodeAttribute("/AppUserConofig/MainWinUI/FileInfoBoard/图片文件项", "当前文件名", str当前文件名)
                Call SetXMLNodeAttribute("/AppUserConofig/MainWinUI/FileInfoBoard/图片文件项", "当前文件扩展名", str当前文件扩展名)
                Call SetXMLNodeAttribute("/AppUserConofig/MainWinUI/FileInfoBoard/图片文件项", "当前文件之带扩展名的文件名", str当前文件之带扩展名的文件名)
                Call SetXMLNodeAttribute("/AppUserConofig/MainWinUI/FileInfoBoard/图片文件项", "当前文件大小", CStr(lng当前文件大小))
                Call SetXMLNodeAttribute("/AppUserConofig/MainWinUI/FileInfoBoard/图片文件项", "当前文件大小", CStr(lng当前文件大小))
                Call SetXMLNodeAttribute("/AppUserConofig/MainWinUI/FileInfoBoard/图片文件项", "当前文件是GIF", CStr(V当前文件是GIF))
                Call SetXMLNodeAttribute("/AppUserConofig/MainWinUI/FileInfoBoard/图片文件项", "分辨率像素高", CStr(CType(oneclsIParseVA, clsParseInfoOfPic).分辨率像素高))
                Call SetXMLNodeAttribute("/AppUserConofig/MainWinUI/FileInfoBoard/图片文件项", "分辨率像素宽", CStr(CType(oneclsIParseVA, clsParseInfoOfPic).分辨率像素宽))
                '========================================================================================================
            Case EnumTFileType.TDoc
                ' Documents use the text screen and have no pixel size.
                oneItem.FEnumFileShowType = EnumTDisplayScreenIndex.TDF4Txt
                bnlCalculateXYWH4Me = False
                oneclsIParseVA = New clsParseInfoOfTxt
                '
                With CType(oneclsIParseVA, clsParseInfoOfTxt)
                    .FileFullPath = str当前文件全路径
                    .FileDirectory = str当前文件之目录
                    .文件名 = str当前文件名
                    .文件扩展名 = str当前文件扩展名
                    .文件之带扩展名的文件名 = str当前文件之带扩展名的文件名
                    .文件大小 = CStr(lng当前文件大小)
                End With
                oneItem.pixelW = 0
                oneItem.pixelH = 0
                oneItem.bnlIsGif = False
                oneItem.fileLength = lng当前文件大小

                Call SetXMLNodeAttribute("/AppUserConofig/MainWinUI/FileInfoBoard", "NowFileType", "文档文件项")

                Call SetXMLNodeAttribute("/AppUserConofig/MainWinUI/FileInfoBoard/文档文件项", "当前文件全路径", str当前文件全路径)
                Call SetXMLNodeAttribute("/AppUserConofig/MainWinUI/FileInfoBoard/文档文件项", "当前文件之目录", str当前文件之目录)
                Call SetXMLNodeAttribute("/AppUserConofig/MainWinUI/FileInfoBoard/文档文件项", "当前文件名", str当前文件名)
                Call SetXMLNodeAttribute("/AppUserConofig/MainWinUI/FileInfoBoard/文档文件项", "当前文件扩展名", str当前文件扩展名)
                Call SetXMLNodeAttribute("/AppUserConofig/MainWinUI/FileInfoBoard/文档文件项", "当前文件之带扩展名的文件名", str当前文件之带扩展名的文件名)
                Call SetXMLNodeAttribute("/AppUserConofig/MainWinUI/FileInfoBoard/文档文件项", "当前文件大小", CStr(lng当前文件大小))
                '========================================================================================================
            Case Else '缺省显示方案
                ' This branch catches every enum value not listed above.
                oneItem.FEnumFileShowType = EnumTDisplayScreenIndex.TOthers

                bnlCalculateXYWH4Me = False
                oneclsIParseVA = New clsParseInfoOfDefault
                '
                With CType(oneclsIParseVA, clsParseInfoOfDefault)
                    .FileFullPath = str当前文件全路径
                    .FileDirectory = str当前文件之目录
                    .文件名 = str当前文件名
                    .文件扩展名 = str当前文件扩展名
                    .文件之带扩展名的文件名 = str当前文件之带扩展名的文件名
                    .文件大小 = CStr(lng当前文件大小)
                End With
                oneItem.pixelW = 0
                oneItem.pixelH = 0
                oneItem.bnlIsGif = False
                oneItem.fileLength = lng当前文件大小
                Call SetXMLNodeAttribute("/AppUserConofig/MainWinUI/FileInfoBoard", "NowFileType", "其他文件项")

                Call SetXMLNodeAttribute("/AppUserConofig/MainWinUI/FileInfoBoard/其他文件项", "当前文件全路径", str当前文件全路径)
                Call SetXMLNodeAttribute("/AppUserConofig/MainWinUI/FileInfoBoard/其他文件项", "当前文件之目录", str当前文件之目录)
                Call SetXMLNodeAttribute("/AppUserConofig/MainWinUI/FileInfoBoard/其他文件项", "当前文件名", str当前文件名)
                Call SetXMLNodeAttribute("/AppUserConofig/MainWinUI/FileInfoBoard/其他文件项", "当前文件扩展名", str当前文件扩展名)
                Call SetXMLNodeAttribute("/AppUserConofig/MainWinUI/FileInfoBoard/其他文件项", "当前文件之带扩展名的文件名", str当前文件之带扩展名的文件名)
                Call SetXMLNodeAttribute("/AppUserConofig/MainWinUI/FileInfoBoard/其他文件项", "当前文件大小", CStr(lng当前文件大小))

        End Select
        ' When VCFileViewModeIsChecked is set, it overrides whatever show type the branch chose,
        ' for every file type.
        If VCFileViewModeIsChecked Then '集合全看一遍
            oneItem.FEnumFileShowType = EnumTDisplayScreenIndex.TMultiFileShow
        End If
        ' The parse object's class depends on the branch, so readers of FileDetailInfo must check
        ' its type before using its members.
        oneItem.FileDetailInfo = oneclsIParseVA '''将不同属性的文件的不同显示和所包含的属性放入FileDetailInfo成员中
        ' The window's display size mirrors the item, so it is 0 by 0 for audio, documents and
        ' other files.
        V当前显示内容像素高 = oneItem.pixelH
        V当前显示内容像素宽 = oneItem.pixelW
        Return oneItem
    End Function
    ''' <summary> 
    ''' 测试 XML 用
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Private Sub btn4testXML_Click(sender As Object, e As RoutedEventArgs) Handles btn4testXML.Click
        ' This handler flips the board node between two UI templates and forces the label to
        ' choose its template again.
        Dim strselectNode4Xml As String = "/AppUserConofig/MainWinUI/FileInfoBoard"
        Dim xeStrRoot As XmlElement = CType(XmlDoc4UserConfig.DocumentElement.SelectSingleNode(strselectNode4Xml), XmlElement)
        ' Static keeps the value between clicks. The first click flips it to False, so it writes
        ' VideoFileInfoXMLTemplate2 with OnConfig False. Later clicks alternate between the two
        ' templates.
        Static bnl As Boolean = True
        bnl = Not bnl
        Dim UIStyle As String = IIf(bnl, "VideoFileInfoXMLTemplate1", "VideoFileInfoXMLTemplate2")
        xeStrRoot.SetAttribute("UIStyle", UIStyle)
        xeStrRoot.SetAttribute("OnConfig", bnl.ToString)
        '这两行用于测试重新加载
        Dim tempDataTemplateSelector = lbl4FileInfoXML.ContentTemplateSelector
        lbl4FileInfoXML.ContentTemplateSelector = Nothing
        lbl4FileInfoXML.ContentTemplateSelector = tempDataTemplateSelector
    End Sub


    ''' <summary>
    ''' 辅助xml 函数
    ''' </summary>
    Public Function AddAXMLNode2XmlNodeQuery(ByVal strNodeXPath As String, Xnode As XmlNode)
        ' No return type is declared, so the function returns Object, holding 1 on success or 0 on
        ' failure.
        Dim s4MyNode As XmlElement = CType(XmlDoc4UserConfig.DocumentElement.SelectSingleNode(strNodeXPath), XmlElement)
        Try
            ' PrependChild inserts the node as the first child. A missing target node (Nothing) or
            ' a node from another XmlDocument throws here, and the Catch turns that into 0.
            s4MyNode.PrependChild(Xnode)
        Catch ex As Exception
            Return 0
        End Try
        Return 1
    End Function
    ''' <summary>
    ''' 辅助XML函数，修改当前结点的属性
    ''' </summary>
    ''' <param name="strNodeXPath"></param>
    ''' <param name="strNodeAttributeName"></param>
    ''' <param name="strAttributeValue"></param>
    ''' <returns></returns>
    Public Function SetXMLNodeAttribute(ByVal strNodeXPath As String, ByVal strNodeAttributeName As String, ByVal strAttributeValue As String) As Boolean
        ' The Integer is converted to the declared Boolean when returned: 1 gives True and 0 gives
        ' False.
        Dim Success As Integer = 0
        ' SelectSingleNode returns Nothing when no node matches. That Nothing reaches SetAttribute
        ' inside the Try, so a missing node yields False rather than an exception.
        Dim s4Node As XmlElement = CType(XmlDoc4UserConfig.DocumentElement.SelectSingleNode(strNodeXPath), XmlElement)
        Try
            ' SetAttribute creates the attribute if it is absent, or overwrites its value if it
            ' already exists.
            s4Node.SetAttribute(strNodeAttributeName, strAttributeValue)
            Success = 1
        Catch ex As Exception
            Success = 0
        End Try
        Return Success
    End Function
    ''' <summary>
    ''' 辅助XML函数，获取当前结点的属性
    ''' </summary>
    ''' <param name="strNodeXPath"></param>
    ''' <param name="strNodeAttributeName"></param>
    ''' <returns></returns>
    Public Function GetXMLNodeAttribute(ByVal strNodeXPath As String, ByVal strNodeAttributeName As String) As String
        ' Callers can tell two cases apart: Nothing means the node was not found, and an empty
        ' string means the node exists but has no such attribute.
        Dim Success As String = Nothing
        Dim s4Node As XmlElement = CType(XmlDoc4UserConfig.DocumentElement.SelectSingleNode(strNodeXPath), XmlElement)
        Try
            ' XmlElement.GetAttribute returns an empty string, not Nothing, when the attribute is
            ' absent.
            Success = s4Node.GetAttribute(strNodeAttributeName)
        Catch ex As Exception
            Success = Nothing
        End Try
        Return Success
    End Function


End Class
