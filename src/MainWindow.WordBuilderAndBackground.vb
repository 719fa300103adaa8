' Lets the user rebuild a device's generic name as a row of draggable toolbars, one per morpheme,
' and also sets the main background, the capture box's dash style and the default layout.
' Selecting a row in DataGrid4DeviceWords splits its 通用名 on the column's separator into toolbars
' tagged with their position in BandIndex. Adding, deleting or releasing a toolbar calls
' RebulidWordDescribe, which reads the bands back in BandIndex order, writes the joined name into
' the selected row and refreshes the device expression. VCUI背景 holds either an image path or an
' HTML colour string, and btnRevealBackground is the fallback when applying it fails.
Imports System.ComponentModel
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Input
Imports System.Windows.Media
Imports System.Windows.Media.Imaging
Imports System.Drawing
Imports System.IO

Partial Public Class MainWindow
    Inherits Window
    Implements INotifyPropertyChanged, IOneCancer

    ''1:设备大名词管理器的事件响应函数
    ''2:装配有通用语素 或 指令块  的 CToolBar是工具控件，用户可以添加语素工具栏或 删除语素工具栏。如果删除那么要重写名词表达式    
    Private Sub DataGrid4DeviceWords_SelectionChanged(sender As Object, e As SelectionChangedEventArgs) Handles DataGrid4DeviceWords.SelectionChanged
        ' The last row and an empty selection (-1) leave the tray and preview as they were.
        If ((Me.DataGrid4DeviceWords.Items.Count - 1 = Me.DataGrid4DeviceWords.SelectedIndex) _
        Or (Me.DataGrid4DeviceWords.SelectedIndex = -1)) Then
            Exit Sub
        End If
        Me.TBTray4WordBuilding.ToolBars.Clear()
        Dim mView As DataView = CType(CType(sender, System.Windows.Controls.DataGrid).ItemsSource, DataView)

        '去拆分 通用名称 并向 TBTray ToolBar添加控件
        Dim strWordsOneField As String = CType(DataGrid4DeviceWords.SelectedItem, DataRowView)("通用名").ToString
        ' The separator is not fixed here; it is read from the column's ExtendedProperties, so
        ' every split and join in this file uses the same character.
        Dim strSplitter4Words As Char = CType(CType(Me.DataGrid4DeviceWords.ItemsSource, DataView).Table.Columns("通用名").ExtendedProperties("通用名分隔符"), Char)
        Me.TxtBlock4ShowingWord.Text = ""
        ' An empty name leaves the tray empty, because it was already cleared above.
        If strWordsOneField <> "" Then
            Dim strWords As String() = strWordsOneField.Split(strSplitter4Words)
            If strWords.Count = 0 Then
                Exit Sub
            Else
                Dim WordsBox As ToolBar
                For nI = 0 To strWords.Count - 1
                    WordsBox = Nothing
                    WordsBox = New ToolBar
                    WordsBox.Header = strWords(nI)
                    WordsBox.IsOverflowOpen = False
                    WordsBox.Margin = New Thickness(6)
                    ' BandIndex starts as the part's position (for "A,B" it is 0 for A and 1 for
                    ' B), and RebulidWordDescribe later sorts the headers by this value.
                    WordsBox.BandIndex = nI
                    ' Every toolbar shares one ContextMenu resource, so btnDelectACommInWord has
                    ' to find out which toolbar opened it.
                    WordsBox.ContextMenu = CType(Me.Resources("ContextMenu4CommOPInWord"), System.Windows.Controls.ContextMenu)
                    AddHandler WordsBox.Loaded, New RoutedEventHandler(AddressOf TB4ViewFlip_Loaded)
                    ' Releasing the mouse on a toolbar, for example after dragging it to another
                    ' band, rewrites the name in the new order.
                    AddHandler WordsBox.PreviewMouseLeftButtonUp, New MouseButtonEventHandler(AddressOf CToolBar4Words_PreviewMouseLeftButtonUp)
                    Me.TBTray4WordBuilding.ToolBars.Add(WordsBox)
                Next
            End If
        End If
        ' The preview is filled only when a word name is selected: the device row's parameter
        ' table gives the class name, the live instance is fetched from globAllCancers by device
        ' name, and its generic expression is shown. Any other class leaves the preview blank.
        If "" <> hcc4WordName.Header Then
            Dim drvX As DataRowView = CType(DataGrid4DeviceTable.SelectedItem, DataRowView)
            Dim strDeviceName As String = CStr(drvX.Item("名称"))
            Dim strClassFullName As String = getTableData(CStr(drvX.Item("设备参数表名")), "ClassFullName", "数值")
            Select Case strClassFullName
                Case "Ixroza.ClsExeCMDOne"
                    Dim c1 As ClsExeCMDOne = CType(globAllCancers(strDeviceName), ClsExeCMDOne)
                    Me.TxtBlock4ShowingWord.Text = c1.Get名词的通用表达式(hcc4WordName.Header)
                Case "Ixroza.ClsExeSerialPort"
                    Dim c1 As ClsExeSerialPort = CType(globAllCancers(strDeviceName), ClsExeSerialPort)
                    Me.TxtBlock4ShowingWord.Text = c1.Get名词的通用表达式(hcc4WordName.Header)
                Case Else
                    Return
            End Select
        End If
    End Sub

    ''1:用户点击按钮来添加语素(也就是添加通用词汇，他们是通用设备的说明)
    Private Sub Btn4AddACommonality2WordsTable_Click(sender As Object, e As RoutedEventArgs) Handles Btn4AddACommonality2WordsTable.Click
        ' Both a device word row and a vocabulary row must be selected; otherwise nothing is
        ' added.
        If (Me.DataGrid4DeviceWords.SelectedIndex = -1) Or (Me.DataGrid4XSpaceTable.SelectedIndex = -1) Then
            MsgBox("请确定已经选择了通用词且词汇表中词汇也选择了，再点添加按钮！")
            Exit Sub
        End If
        Dim strJustASelectedCommOP As String = CStr(CType(Me.DataGrid4XSpaceTable.SelectedItem, DataRowView).Item("名称"))
        Dim WordBox As New ToolBar
        Dim nIndex As Integer = Me.TBTray4WordBuilding.ToolBars.Count
        WordBox.Header = strJustASelectedCommOP
        WordBox.IsOverflowOpen = False
        WordBox.Margin = New Thickness(6)
        ' A BandIndex equal to the current count places the new morpheme after the existing ones
        ' when the name is rebuilt.
        WordBox.BandIndex = nIndex
        WordBox.ContextMenu = CType(Me.Resources("ContextMenu4CommOPInWord"), System.Windows.Controls.ContextMenu)
        AddHandler WordBox.Loaded, New RoutedEventHandler(AddressOf TB4ViewFlip_Loaded)
        AddHandler WordBox.PreviewMouseLeftButtonUp, New MouseButtonEventHandler(AddressOf CToolBar4Words_PreviewMouseLeftButtonUp)
        Me.TBTray4WordBuilding.ToolBars.Add(WordBox)
        RebulidWordDescribe()
    End Sub

    ''1:删除语素操作
    Private Sub btnDelectACommInWord(sender As Object, e As RoutedEventArgs)
        ' The MenuItem's logical parent is the shared ContextMenu, and its placement target is the
        ' toolbar that was right-clicked.
        Dim placementTargetArea As ToolBar = CType(ContextMenuService.GetPlacementTarget(LogicalTreeHelper.GetParent(CType(sender, System.Windows.Controls.MenuItem))), ToolBar)
        Me.TBTray4WordBuilding.ToolBars.Remove(placementTargetArea)
        RebulidWordDescribe()
    End Sub

    ''1:重新给数据表中 通用词名字段 更新/重置数值
    Private Sub CToolBar4Words_PreviewMouseLeftButtonUp(sender As Object, e As MouseButtonEventArgs)
        RebulidWordDescribe()
    End Sub

    ''1:按语素工具栏的顺序重组通用名，写回数据表并刷新显示
    Private Sub RebulidWordDescribe()
        Dim strSplitter4Words As Char = CType(CType(Me.DataGrid4DeviceWords.ItemsSource, DataView).Table.Columns("通用名").ExtendedProperties("通用名分隔符"), Char)
        '拷贝到 ToolBar中的 是可以改变位置的(这是系统性功能，能够嫁接的自定义选项) 我进一步指定顺序和文本
        Dim aryTRandomZTBs(TBTray4WordBuilding.ToolBars.Count) As String
        ' Example: headers A, B, C with BandIndex 2, 0, 1 fill the slots as [B, C, A, Nothing].
        For nI = 0 To TBTray4WordBuilding.ToolBars.Count - 1
            Dim OrderI As Integer = TBTray4WordBuilding.ToolBars(nI).BandIndex
            aryTRandomZTBs(OrderI) = TBTray4WordBuilding.ToolBars(nI).Header
        Next
        Dim strRuslt(TBTray4WordBuilding.ToolBars.Count - 1) As String
        Dim jI As Integer = 0
        ' Empty slots are skipped, so the result is the headers in ascending BandIndex order,
        ' packed from index 0.
        For nI = 0 To TBTray4WordBuilding.ToolBars.Count
            If aryTRandomZTBs(nI) IsNot Nothing Then
                strRuslt(jI) = aryTRandomZTBs(nI)
                jI += 1
            End If
        Next

        Dim strTTNameOfDeviceWords As String = String.Join(CStr(strSplitter4Words), strRuslt)
        ' The joined string is written straight into the selected DataRowView, which updates the
        ' bound table.
        CType(DataGrid4DeviceWords.SelectedItem, DataRowView)("通用名") = strTTNameOfDeviceWords
        Me.TxtBlock4ShowingWord.Text = ""
        If "" <> hcc4WordName.Header Then
            Dim drvX As DataRowView = CType(DataGrid4DeviceTable.SelectedItem, DataRowView)
            Dim strDeviceName As String = CStr(drvX.Item("名称"))
            Dim strClassFullName As String = getTableData(CStr(drvX.Item("设备参数表名")), "ClassFullName", "数值")
            Select Case strClassFullName
                Case "Ixroza.ClsExeCMDOne"
                    Dim c1 As ClsExeCMDOne = CType(globAllCancers(strDeviceName), ClsExeCMDOne)
                    Me.TxtBlock4ShowingWord.Text = c1.Get名词的通用表达式(hcc4WordName.Header)
                Case "Ixroza.ClsExeSerialPort"
                    Dim c1 As ClsExeSerialPort = CType(globAllCancers(strDeviceName), ClsExeSerialPort)
                    Me.TxtBlock4ShowingWord.Text = c1.Get名词的通用表达式(hcc4WordName.Header)
                Case Else
                    Return
            End Select
        End If
    End Sub

    Private Sub txtBlock4WaterMarkA_SizeChanged(sender As Object, e As SizeChangedEventArgs) Handles txtBlock4WaterMarkA.SizeChanged

    End Sub

    ''1:设定选择框是不是Dash虚线
    Private Sub btn4CSDashType_Checked(sender As Object, e As RoutedEventArgs) Handles btn4CSDashType.Checked, btn4CSDashType.Unchecked
        If btn4CSDashType.IsChecked Then
            ' The array holds dash and gap lengths in multiples of stroke thickness; a zero gap as
            ' in {4, 0} draws a continuous line.
            V截取屏Dash4Rect = New DoubleCollection(New Double() {8, 2})
        Else
            V截取屏Dash4Rect = New DoubleCollection(New Double() {4, 0})
        End If
    End Sub

#Region "背景的控制 包括改变背景颜色 改变背景图片"
    Private Sub iniAppBackground()
        ' An existing file is used as an image; any other value is parsed as an HTML colour, and a
        ' failure in either branch resets to the default.
        If File.Exists(VCUI背景) Then
            '文件存在 图片文件 使用文件初始化
            Try
                Me.Grid4MainSpace.Background = New ImageBrush(New BitmapImage(New Uri(VCUI背景)))
            Catch ex As Exception
                btnRevealBackground()
            End Try

        Else
            Try
                ''不是文件
                Dim rgbColor1 As System.Drawing.Color = ColorTranslator.FromHtml(VCUI背景)
                ' ColorTranslator gives a System.Drawing.Color, so its A, R, G, B channels are
                ' copied into a WPF Color for the brush.
                Dim rgbColor As Windows.Media.Color = (System.Windows.Media.Color.FromArgb(rgbColor1.A, rgbColor1.R, rgbColor1.G, rgbColor1.B))
                Me.Grid4MainSpace.Background = New SolidColorBrush(rgbColor)
            Catch ex As Exception
                btnRevealBackground()
            End Try

        End If
    End Sub

    Private Sub btnSelectFileAsBackground()
        Try
            ' The image is the file currently open in the window.
            Dim f4UI背景文件 As String = Me.TheFileNow.strOriginFilePath

            Me.Grid4MainSpace.Background = New ImageBrush(New BitmapImage(New Uri(f4UI背景文件)))
            ' VCUI背景 is assigned only after the brush is built. A file that fails to load falls
            ' back to the default colour, as at start.
            VCUI背景 = f4UI背景文件
        Catch ex As Exception
            btnRevealBackground()
        End Try

    End Sub

    Private Sub btnRevealBackground()
        ''这是缺省UI背景颜色 LOGO的渐变色
        VCUI背景 = "#FFF0F7FF"
        Dim rgbColor1 As System.Drawing.Color = ColorTranslator.FromHtml(VCUI背景)
        Dim rgbColor As Windows.Media.Color = (System.Windows.Media.Color.FromArgb(rgbColor1.A, rgbColor1.R, rgbColor1.G, rgbColor1.B))
        Me.Grid4MainSpace.Background = New SolidColorBrush(rgbColor)
    End Sub

    Private Sub btnCancelContextMenu()
    End Sub
#End Region

    ''1:设置背景位图
    Private Sub tglBtn4Img2Background_Checked(sender As Object, e As RoutedEventArgs) Handles tglBtn4Img2Background.Checked, tglBtn4Img2Background.Unchecked
        ' Checking uses the open file as the background; unchecking always goes back to the
        ' default colour.
        If tglBtn4Img2Background.IsChecked Then
            btnSelectFileAsBackground()
        Else
            btnRevealBackground()
        End If
    End Sub

    ''1:创建相同的页面 并且包含附加的信息 这相当于启动一个设备运行 
    ''第一步 确认保存到目录是否已经设置好
    ''第二步 配置关键信息 文件名字 保存到 设备名字 个性指令文本，这个比较有挑战 如果那么后面的步整理成XML任务文件
    ''第三步 把初始化任务信息写入任务列表XML文件
    Private Sub Tbtn_CreateContentView_Click(sender As Object, e As RoutedEventArgs) Handles Tbtn_CreateContentView.Click
        ' The worker and instruction IDs are fixed, so this button always sends the same device
        ' this one instruction.
        Dim strWorkerID As String = "Device_5kh1edgq"   '' 这是加工设备的名字
        Dim strInstructionName As String = "I_Preview4Test"   '' 这是视图/图片复制，缩放定存为 副本 是工具产生的任务
        ' A missing output directory is replaced by the default one before the task is built.
        If Not Directory.Exists(V截取屏SaveTo) Then
            MsgBox("文件处理后的存储目录不存在。已经设定为 我的文档 。")
            V截取屏SaveTo = 默认保存目录
        End If
        ' The command text, its remark and the output path all come from that worker instance, and
        ' the task is named after the open file with a frame count of "0".
        Dim c1 As ClsExeCMDOne = CType(OneCancer(strWorkerID), ClsExeCMDOne)
        Dim strCMD As String = c1.Get指令的通用表达式(strInstructionName) '  图片视图复制/缩放/定存副本工具 是 "I_Preview4Test"
        Dim strCMDRemark As String = c1.Get指令的备注(strInstructionName)
        Dim strOutputPath As String = c1.输出文件全路径
        Dim strTotalFrames As String = "0"    '' 制造OK了
        Dim UINew As Xml.XmlElement = Me.MakeUpATaskItemXMLNode(System.IO.Path.GetFileName(Me.TheFileNow.strOriginFilePath), strOutputPath, strCMDRemark, _
                                                       strCMD, strWorkerID, strTotalFrames)
        '剩下的事情 就是发布任务让文件处理
        Me.AskTaskCrab2TakeANewMission(UINew)  ''发布新任务
    End Sub

    ''1:重新初始化坐标系统
    Private Sub tglBtn4Reset_Click(sender As Object, e As RoutedEventArgs) Handles tglBtn4Reset.Click
        ' Each capture, watermark, selection, info board and secondary screen value goes back to a
        ' fixed start position, with rotation 0 and scale 1.
        V截取屏坐标X = 100
        V截取屏坐标Y = 100
        V截取屏W = 100
        V截取屏H = 100

        V水印坐标X = 200
        V水印坐标Y = 200
        V水印W = 100
        V水印H = 100
        V水印旋转角度 = 0
        V水印X缩放 = 1
        V水印Y缩放 = 1

        V选择框W = 100
        V选择框H = 100
        V选择框X = 300
        V选择框Y = 300

        V信息板X缩放 = 1
        V信息板Y缩放 = 1   '信息板  相当于小程序的界面框，他是有独立的UI空间。我可以有一种机制，把UI设备挂上去。 让它可以展示不同的声音，图片，视频，文本
        V信息板坐标X = 6   ' 500*764
        V信息板坐标Y = 10

        V副屏II坐标X = 500
        V副屏II坐标Y = 500
        V副屏II旋转角度 = 0
        V副屏IIX缩放 = 1
        V副屏IIY缩放 = 1

    End Sub

End Class
