' When a file is picked from the folder list, its analysed data is published through TheFileNow.
' Three overlay boards drawn over the shown file (the clipping screen, the watermark and the
' selection box) are then mapped from window coordinates into the file's own pixel coordinates,
' and the output-type dropdown is switched to the list for that file type. PixBuffer4W/H hold the
' pixels-per-screen-unit ratio that every mapping shares. preFileType and CV截取屏OutItemString let
' each file type keep its last chosen output. The two SizeChanged handlers repeat the same mapping
' whenever the displayed element changes size.
Imports System.ComponentModel
Imports System.Windows
Imports System.Windows.Controls

''' <summary>
''' MainWindow.xaml 的交互逻辑
''' </summary>
Partial Public Class MainWindow
    Inherits Window
    Implements IOneCancer, INotifyPropertyChanged

#Region "底层计算特征"

#End Region

    ''' <summary>
    ''' Runs only when an item is selected; a cleared selection leaves every stored value as it was.
    ''' </summary>
    Private Sub ListBox4FoldFiles_SelectionChanged(sender As Object, e As SelectionChangedEventArgs)
        Dim TheItem = ListBox4FoldFiles.SelectedItem
        If TheItem IsNot Nothing Then
            Dim TheTrueItem = CType(TheItem, clsFileThumbnailInfo)

            ' The list index is stored only while bnlFlag4Stop is False.
            If Not bnlFlag4Stop Then VC当前文件索引 = ListBox4FoldFiles.SelectedIndex
            ' Each assignment goes through the TheFileNow setter and raises a change notification,
            ' so bindings see Nothing before they see the newly analysed file.
            TheFileNow = Nothing
            TheFileNow = analyzeOneFile(TheTrueItem.strOriginFilePath, TheTrueItem.FEnumFileType)
            lbl4FileInfo.DataContext = TheFileNow
            YouShouldGoToDo("Act4FileSelected2UnionScreen", TheTrueItem.strOriginFilePath)
            ' The element returned here supplies the ActualWidth, ActualHeight and origin that all
            ' the pixel mapping below divides by and subtracts from.
            TheFileNowFE = GetTheFileNowsViewElement()

            '截取屏---这里面有一些计算特性
            If TheFileNowFE IsNot Nothing AndAlso (TheFileNowFE.ActualWidth <> 0 And bnlCalculateXYWH4Me And
                VCImageShowMode = 1) Then
                ' TranslatePoint of (0,0) gives each element's top-left corner in window
                ' coordinates, and the difference of two such corners is the board's offset from
                ' the file's top-left corner.
                Dim pScreen As Point = Grid4ClippingScreenBoard.TranslatePoint(New Point(0, 0), Me)
                Dim pFEl As Point = TheFileNowFE.TranslatePoint(New Point(0, 0), Me)
                ' When any coordinate is NaN, only the clipping-screen values are left untouched;
                ' the watermark and selection blocks below still run and reuse pFEl.
                If Double.IsNaN(pScreen.X) Or Double.IsNaN(pScreen.Y) Or Double.IsNaN(pFEl.X) Or
                    Double.IsNaN(pFEl.Y) Then
                    'break point
                Else
                    '打个双层脏标记
                    bnlSCDirtyFlag4code = True

                    ' Ratio of source pixels to displayed units. For example, pixelW 1920 shown
                    ' 960 wide at X scale 1 gives 2, so a board 50 units right of the file maps to
                    ' pixel X 100.
                    PixBuffer4W = TheFileNow.pixelW / (TheFileNowFE.ActualWidth * V联合显示屏X缩放) '比例
                    PixBuffer4H = TheFileNow.pixelH / (TheFileNowFE.ActualHeight * V联合显示屏Y缩放) '比例

                    '图层本身的坐标
                    V截取屏像素坐标X = CInt((pScreen.X - pFEl.X) * PixBuffer4W)
                    V截取屏像素坐标Y = CInt((pScreen.Y - pFEl.Y) * PixBuffer4H)

                    ' Board sizes are scaled by the same ratio, so a 200-unit-wide clipping screen
                    ' becomes 400 source pixels in the example above.
                    V截取屏像素W = CInt(V截取屏W * PixBuffer4W)
                    V截取屏像素H = CInt(V截取屏H * PixBuffer4H)
                End If

                '水印
                Dim p2W4Me As Point = HCC4WaterMarkBoard.TranslatePoint(New Point(0, 0), Me)
                ' pFEl comes from the clipping-screen block, so the file's origin is measured only
                ' once per selection.
                If Double.IsNaN(p2W4Me.X) Or Double.IsNaN(p2W4Me.Y) Or Double.IsNaN(pFEl.X) Or Double.IsNaN(pFEl.Y) Then
                    'break point
                Else
                    ' Same ratio as above, recomputed from unchanged inputs.
                    PixBuffer4W = TheFileNow.pixelW / (TheFileNowFE.ActualWidth * V联合显示屏X缩放) '比例
                    PixBuffer4H = TheFileNow.pixelH / (TheFileNowFE.ActualHeight * V联合显示屏Y缩放) '比例

                    '图层本身的坐标
                    V水印像素坐标X = CInt((p2W4Me.X - pFEl.X) * PixBuffer4W)
                    V水印像素坐标Y = CInt((p2W4Me.Y - pFEl.Y) * PixBuffer4H)
                    V水印像素W = CInt(V水印W * PixBuffer4W)
                    V水印像素H = CInt(V水印H * PixBuffer4H)
                End If

                '选择框
                Dim p2C4Me As Point = Grid4RegionSelected.TranslatePoint(New Point(0, 0), Me)
                If Double.IsNaN(p2C4Me.X) Or Double.IsNaN(p2C4Me.Y) Or Double.IsNaN(pFEl.X) Or Double.IsNaN(pFEl.Y) Then
                    'break point
                Else
                    PixBuffer4W = TheFileNow.pixelW / (TheFileNowFE.ActualWidth * V联合显示屏X缩放) '比例
                    PixBuffer4H = TheFileNow.pixelH / (TheFileNowFE.ActualHeight * V联合显示屏Y缩放) '比例

                    '图层本身的坐标
                    V选择框像素X = CInt((p2C4Me.X - pFEl.X) * PixBuffer4W)
                    V选择框像素Y = CInt((p2C4Me.Y - pFEl.Y) * PixBuffer4H)

                    V选择框像素W = CInt(V选择框W * PixBuffer4W)
                    V选择框像素H = CInt(V选择框H * PixBuffer4H)
                End If
            End If

            '如果文件类型不相等，那么我存值，否则不存值
            If preFileType <> TheFileNow.FEnumFileType AndAlso CboBox4CSB_OutType.SelectedValue IsNot Nothing Then
                ' The previous type's output choice is saved under that type's enum value, read
                ' before ItemsSource is replaced at the dropdown switch below.
                CV截取屏OutItemString(CInt(preFileType)) = CStr(CboBox4CSB_OutType.SelectedValue)
            End If

            '控件样式------------------
            Select Case TheFileNow.FEnumFileType
                ' A type matched by no Case keeps whatever list V截取屏OutputTypes already held.
                Case EnumTFileType.TPic
                    V截取屏OutputTypes = CVList截取屏Img2Out
                Case EnumTFileType.TGif
                    V截取屏OutputTypes = CVList截取屏Gif2Out
                Case EnumTFileType.TVideo
                    V截取屏OutputTypes = CVList截取屏Video2Out
                Case EnumTFileType.TAudio
                    V截取屏OutputTypes = CVList截取屏Audio2Out
                Case EnumTFileType.TDoc
                    V截取屏OutputTypes = CVList截取屏Txt2Out
                Case EnumTFileType.TOthers
                    V截取屏OutputTypes = CVList截取屏Other2Out
            End Select

            '切换下拉菜单
            CboBox4CSB_OutType.ItemsSource = V截取屏OutputTypes

            ' The saved choice is restored only when the file type changes; a file of the same
            ' type leaves the selection as the dropdown has it.
            If preFileType <> TheFileNow.FEnumFileType Then
                Dim bufstr = CV截取屏OutItemString(CInt(TheFileNow.FEnumFileType))
                '我的CV里面写入的是空，这说明是第一次访问
                If bufstr = "" Then
                    ' The first entry of the new list becomes the default output.
                    CboBox4CSB_OutType.SelectedIndex = 0
                Else
                    '否则，CV值是上一次写入的，我调用这个值
                    CboBox4CSB_OutType.SelectedItem = bufstr
                End If
            End If

            ' Updated last so every comparison above sees the type of the previously selected
            ' file.
            preFileType = TheFileNow.FEnumFileType
        End If
    End Sub

    ''' <summary>
    ''' Each new output choice passes the item to DecideTheOutParameterConfigBoard, which picks the
    ''' matching settings tab.
    ''' </summary>
    Private Sub CboBox4CSB_OutType_SelectionChanged(sender As Object, e As SelectionChangedEventArgs) Handles CboBox4CSB_OutType.SelectionChanged
        '依据文件类型选择内容
        '文件类型如果改变，相应的内容也会改变
        Dim TheItemName = CboBox4CSB_OutType.SelectedItem
        ' Under Visual Basic string comparison Nothing equals "", so a cleared selection does not
        ' reach DecideTheOutParameterConfigBoard.
        If TheItemName <> "" Then
            DecideTheOutParameterConfigBoard(CStr(CboBox4CSB_OutType.SelectedItem))
        End If
    End Sub

    ''' <summary>
    ''' Picks the output settings tab from the current file's type and the chosen item text.
    ''' V截取屏ShowCFGP_CtrlP is True for GIF, video and audio, and False for pictures, documents and
    ''' others.
    ''' </summary>
    Private Sub DecideTheOutParameterConfigBoard(strItemName As String)
        Select Case TheFileNow.FEnumFileType
            Case EnumTFileType.TPic
                TbCtrl4Output.SelectedItem = TabItem4IMG2IMG
                V截取屏ShowCFGP_CtrlP = False
            Case EnumTFileType.TGif
                '项目确认
                If strItemName = "GIF" Then
                    TbCtrl4Output.SelectedItem = TabItem4GIF2GIF
                ElseIf strItemName = "视频" Then
                    TbCtrl4Output.SelectedItem = TabItem4GIF2Video
                Else
                    TbCtrl4Output.SelectedItem = TabItem4EmptyOut
                End If

                V截取屏ShowCFGP_CtrlP = True
            Case EnumTFileType.TVideo
                '项目确认
                If strItemName = "当前图" Then
                    TbCtrl4Output.SelectedItem = TabItem4Video2IMG
                ElseIf strItemName = "帧列图" Then
                    TbCtrl4Output.SelectedItem = TabItem4Video2Frames
                ElseIf strItemName = "GIF" Then
                    TbCtrl4Output.SelectedItem = TabItem4Video2Gif
                ElseIf strItemName = "视频" Then
                    TbCtrl4Output.SelectedItem = TabItem4Video2Video
                ElseIf strItemName = "音频" Then
                    TbCtrl4Output.SelectedItem = TabItem4Video2Audio
                End If

                V截取屏ShowCFGP_CtrlP = True
            Case EnumTFileType.TAudio
                '项目确认
                If strItemName = "音频" Then
                    TbCtrl4Output.SelectedItem = TabItem4Audio2Audio
                ElseIf strItemName = "人声" Then
                    TbCtrl4Output.SelectedItem = TabItem4Audio2Voice
                Else
                    TbCtrl4Output.SelectedItem = TabItem4Audio2Voice
                End If

                V截取屏ShowCFGP_CtrlP = True
            Case EnumTFileType.TDoc
                TbCtrl4Output.SelectedItem = TabItem4TXT2TXT
                V截取屏ShowCFGP_CtrlP = False
            Case EnumTFileType.TOthers
                TbCtrl4Output.SelectedItem = TabItem4EmptyOut
                V截取屏ShowCFGP_CtrlP = False
        End Select
    End Sub

#Region "application bind"

    '当前选择的文件

    Friend Property TheFileNow As clsOneOnShow
        Get
            ' Backing field oosTheFileNow holds the value.
            Return oosTheFileNow
        End Get
        Set(value As clsOneOnShow)
            oosTheFileNow = value
            NotifyPropertyChanged("TheFileNow")
        End Set
    End Property

#End Region

    ''' <summary>
    ''' Recomputes each overlay's pixel values when the player element is resized, but only for
    ''' overlays whose flag is on. Zero width or height is skipped because dividing by it would make
    ''' the ratio infinite.
    ''' </summary>
    Private Sub ME4UDAVPlayNow_SizeChanged(sender As Object, e As SizeChangedEventArgs) Handles ME4UDAVPlayNow.SizeChanged
        If TheFileNowFE IsNot Nothing Then
            If V截取屏Status Then
                ' Skipped when width or height is zero.
                If TheFileNowFE.ActualWidth = 0 Or TheFileNowFE.ActualHeight = 0 Then
                Else '截取屏---这里面有一些计算特性
                    ' Both origins are re-measured because resizing moves the file relative to the
                    ' boards.
                    Dim myBufferScreenPointW As Point = Grid4ClippingScreenBoard.TranslatePoint(New Point(0, 0), Me)
                    Dim myBufferFEPointW As Point = TheFileNowFE.TranslatePoint(New Point(0, 0), Me)
                    If Double.IsNaN(myBufferScreenPointW.X) Or Double.IsNaN(myBufferScreenPointW.Y) Or Double.IsNaN(myBufferFEPointW.X) Or
                        Double.IsNaN(myBufferFEPointW.Y) Then
                        'break point
                    Else
                        ' Only the clipping-screen mapping sets bnlSCDirtyFlag4code; the watermark
                        ' and selection mappings do not.
                        bnlSCDirtyFlag4code = True

                        PixBuffer4W = TheFileNow.pixelW / (TheFileNowFE.ActualWidth * V联合显示屏X缩放)
                        PixBuffer4H = TheFileNow.pixelH / (TheFileNowFE.ActualHeight * V联合显示屏Y缩放)
                        '图层本身的坐标
                        V截取屏像素坐标X = CInt((myBufferScreenPointW.X - myBufferFEPointW.X) * PixBuffer4W)
                        V截取屏像素坐标Y = CInt((myBufferScreenPointW.Y - myBufferFEPointW.Y) * PixBuffer4H)

                        V截取屏像素W = CInt(V截取屏W * PixBuffer4W)
                        V截取屏像素H = CInt(V截取屏H * PixBuffer4H)
                    End If
                End If
            End If

            ' Watermark values are refreshed only while it is visible; a hidden watermark keeps
            ' the last pixel values it had.
            If V水印IsVisibility Then
                If TheFileNowFE.ActualWidth = 0 Or TheFileNowFE.ActualHeight = 0 Then
                Else
                    '水印
                    Dim p2W4Me As Point = HCC4WaterMarkBoard.TranslatePoint(New Point(0, 0), Me)
                    Dim pFEl As Point = TheFileNowFE.TranslatePoint(New Point(0, 0), Me)
                    If Double.IsNaN(p2W4Me.X) Or Double.IsNaN(p2W4Me.Y) Or Double.IsNaN(pFEl.X) Or
                        Double.IsNaN(pFEl.Y) Then
                        'break point
                    Else
                        PixBuffer4W = TheFileNow.pixelW / (TheFileNowFE.ActualWidth * V联合显示屏X缩放) '比例
                        PixBuffer4H = TheFileNow.pixelH / (TheFileNowFE.ActualHeight * V联合显示屏Y缩放) '比例

                        '图层本身的坐标
                        V水印像素坐标X = CInt((p2W4Me.X - pFEl.X) * PixBuffer4W)
                        V水印像素坐标Y = CInt((p2W4Me.Y - pFEl.Y) * PixBuffer4H)

                        V水印像素W = CInt(V水印W * PixBuffer4W)
                        V水印像素H = CInt(V水印H * PixBuffer4H)
                    End If
                End If
            End If

            ' Same mapping for the selection box, gated by its visibility flag.
            If V选择框IsVisibility Then
                If TheFileNowFE.ActualWidth = 0 Or TheFileNowFE.ActualHeight = 0 Then
                Else
                    Dim p2C4Me As Point = Grid4RegionSelected.TranslatePoint(New Point(0, 0), Me)
                    Dim pFEl As Point = TheFileNowFE.TranslatePoint(New Point(0, 0), Me)
                    If Double.IsNaN(p2C4Me.X) Or Double.IsNaN(p2C4Me.Y) Or Double.IsNaN(pFEl.X) Or
                        Double.IsNaN(pFEl.Y) Then
                        'break point
                    Else
                        PixBuffer4W = TheFileNow.pixelW / (TheFileNowFE.ActualWidth * V联合显示屏X缩放) '比例
                        PixBuffer4H = TheFileNow.pixelH / (TheFileNowFE.ActualHeight * V联合显示屏Y缩放) '比例

                        '图层本身的坐标
                        V选择框像素X = CInt((p2C4Me.X - pFEl.X) * PixBuffer4W)
                        V选择框像素Y = CInt((p2C4Me.Y - pFEl.Y) * PixBuffer4H)
                        V选择框像素W = CInt(V选择框W * PixBuffer4W)
                        V选择框像素H = CInt(V选择框H * PixBuffer4H)
                    End If
                End If
            End If
        End If
    End Sub

    '改变图片大小时更新值
    Private Sub Img4UV_SingleImage_SizeChanged(sender As Object, e As SizeChangedEventArgs) Handles Img4UV_SingleImage.SizeChanged
        ' This handler has no NaN check, and it relies on TheFileNow and
        ' TheFileNowFE being set before the image is resized.
        If TheFileNowFE IsNot Nothing AndAlso (TheFileNowFE.ActualWidth = 0 Or TheFileNowFE.ActualHeight = 0) Then Return
        ' Same three mappings as the player handler. Here the ratio is computed before the board
        ' and file origins are measured, which is harmless since neither depends on the other.
        If V截取屏Status Then
            ' Marks the clipping-screen values as changed by code, as the other two mapping paths
            ' do.
            bnlSCDirtyFlag4code = True
            PixBuffer4W = TheFileNow.pixelW / (TheFileNowFE.ActualWidth * V联合显示屏X缩放) '比例
            PixBuffer4H = TheFileNow.pixelH / (TheFileNowFE.ActualHeight * V联合显示屏Y缩放) '比例

            Dim myBufferScreenPointW As Point = Grid4ClippingScreenBoard.TranslatePoint(New Point(0, 0), Me)
            Dim myBufferFEPointW As Point = TheFileNowFE.TranslatePoint(New Point(0, 0), Me)

            '图层本身的坐标
            V截取屏像素坐标X = CInt((myBufferScreenPointW.X - myBufferFEPointW.X) * PixBuffer4W)
            V截取屏像素坐标Y = CInt((myBufferScreenPointW.Y - myBufferFEPointW.Y) * PixBuffer4H)

            V截取屏像素W = CInt(V截取屏W * PixBuffer4W)
            V截取屏像素H = CInt(V截取屏H * PixBuffer4H)
        End If

        ' Watermark position and size use the freshly computed origin of the file element.
        If V水印IsVisibility Then
            Dim p2W4Me As Point = HCC4WaterMarkBoard.TranslatePoint(New Point(0, 0), Me)
            Dim pFEl As Point = TheFileNowFE.TranslatePoint(New Point(0, 0), Me)
            PixBuffer4W = TheFileNow.pixelW / (TheFileNowFE.ActualWidth * V联合显示屏X缩放) '比例
            PixBuffer4H = TheFileNow.pixelH / (TheFileNowFE.ActualHeight * V联合显示屏Y缩放) '比例

            '图层本身的坐标
            V水印像素坐标X = CInt((p2W4Me.X - pFEl.X) * PixBuffer4W)
            V水印像素坐标Y = CInt((p2W4Me.Y - pFEl.Y) * PixBuffer4H)

            V水印像素W = CInt(V水印W * PixBuffer4W)
            V水印像素H = CInt(V水印H * PixBuffer4H)
        End If

        ' Selection box X, Y, W and H follow the same offset-times-ratio rule as the other two
        ' boards.
        If V选择框IsVisibility Then
            PixBuffer4W = TheFileNow.pixelW / (TheFileNowFE.ActualWidth * V联合显示屏X缩放) '比例
            PixBuffer4H = TheFileNow.pixelH / (TheFileNowFE.ActualHeight * V联合显示屏Y缩放) '比例

            Dim p2C4Me As Point = Grid4RegionSelected.TranslatePoint(New Point(0, 0), Me)
            Dim pFEl As Point = TheFileNowFE.TranslatePoint(New Point(0, 0), Me)

            '图层本身的坐标
            V选择框像素X = CInt((p2C4Me.X - pFEl.X) * PixBuffer4W)
            V选择框像素Y = CInt((p2C4Me.Y - pFEl.Y) * PixBuffer4H)

            V选择框像素W = CInt(V选择框W * PixBuffer4W)
            V选择框像素H = CInt(V选择框H * PixBuffer4H)
        End If
    End Sub
End Class
