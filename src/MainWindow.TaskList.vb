' Manages the main window's task queue, kept as TaskItem elements inside the configuration
' document XmlDoc4UserConfig, along with a hover preview for the play-time slider and a draggable
' panel. Tasks are built by CreateANewTaskItemNode and attached under TasksList.
' DealWithTheTasksList moves the last waiting item to the head of TaskRunningList and either calls
' PrintScreen or raises Event_Order2Slaver. The interrupt and stop paths call StopMe on the crab
' named by the task and move the item back to the end of TasksList, adjusting VTaskItemsNumber2Do
' and VTaskItemsNumber2Doing alongside each move. The list-item commands act on the XmlElement
' bound as a ListBoxItem's content, and the slider handlers map the cursor to one cell of a
' thumbnail sheet in a ThumbnailD folder.
Imports System.CodeDom
Imports System.ComponentModel
Imports System.IO

Imports System.Runtime.InteropServices.WindowsRuntime
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Controls.Primitives
Imports System.Windows.Input
Imports System.Windows.Media
Imports System.Windows.Threading
Imports System.Xml
Imports Microsoft.Win32

Partial Public Class MainWindow
    Inherits Window
    Implements IOneCancer
    Implements INotifyPropertyChanged
#Region "私有类成员变量"
#End Region
#Region "主窗口界面事件"
    ''' <summary>
    ''' Returns True when the removal completes and False when it throws; TheReturn holds "1" or
    ''' "0", which VB converts to True or False on return. An XPath with no match leaves xmleTheNode
    ''' as Nothing, so RemoveAttribute throws and gives False. Removing an attribute the element
    ''' does not have does not throw and still gives True.
    ''' </summary>
    Public Function DelXMLNodeAttribute(strNodeXPath As String, strNodeAttributeName As String) As Boolean
        Dim TheReturn As String = Nothing
        ' The lookup sits outside the Try, so an XPath that cannot be parsed raises its exception
        ' to the caller instead of returning False.
        Dim xmleTheNode As XmlElement = CType(XmlDoc4UserConfig.DocumentElement.SelectSingleNode(strNodeXPath), XmlElement)
        Try
            xmleTheNode.RemoveAttribute(strNodeAttributeName)
            TheReturn = 1
        Catch ex As Exception
            TheReturn = 0
        End Try

        Return TheReturn
    End Function
    ''' <summary>
    ''' Same 1/0-to-Boolean scheme as DelXMLNodeAttribute, but removes the whole element together
    ''' with its subtree.
    ''' </summary>
    Public Function DelXMLNode(strNodeXPath As String) As Boolean
        Dim TheReturn As String = Nothing
        Dim xmleTheNode As XmlElement = CType(XmlDoc4UserConfig.DocumentElement.SelectSingleNode(strNodeXPath), XmlElement)
        Try
            ' The node is removed from its own parent, at any depth. An XPath with no match
            ' throws, and the method returns False.
            xmleTheNode.ParentNode.RemoveChild(xmleTheNode)
            TheReturn = 1
        Catch ex As Exception
            TheReturn = 0
        End Try

        Return TheReturn
    End Function

    ''' <summary>
    ''' Clears the current-file path through SetXMLNodeAttribute by setting it to an empty string
    ''' rather than removing the attribute.
    ''' </summary>
    Private Sub FillDefaultFileXMLInfo(strDefaultFileInfoNodeXPath As String)


        SetXMLNodeAttribute(strDefaultFileInfoNodeXPath, "当前文件全路径", "")

    End Sub

    ''' <summary>
    ''' Sets only Operation and OutputObject; Name is empty and the other attributes take
    ''' CreateANewTaskItemNode's defaults of Status Waiting, Progress 0 and TotalFrames 100. The
    ''' XmlNode result is converted to XmlElement on return.
    ''' </summary>
    Private Function MakeUpATaskItemXMLNode(strOperation As String, strOutputSource As String) As XmlElement
        Return CreateANewTaskItemNode("", strOperation:=strOperation, strOutputObject:=strOutputSource)
    End Function
    ''' <summary>
    ''' Maps the description to Name and the target source to InputObject. Operation stays empty, so
    ''' DealWithTheTasksList sends such a task through Event_Order2Slaver rather than PrintScreen.
    ''' </summary>
    Private Function MakeUpATaskItemXMLNode(strTargetSource As String, strOutputSource As String, strDescription As String, strExeCode As String, strExeCrab As String, strTotalFrames As String) As XmlElement
        Return CreateANewTaskItemNode(strDescription, strExeCode:=strExeCode, strExeCrab:=strExeCrab, strInputObject:=strTargetSource, strOutputObject:=strOutputSource, strTotalFrames:=strTotalFrames)
    End Function
    ''' <summary>
    ''' Uses the same attribute mapping as the longer MakeUpATaskItemXMLNode overload, then hands
    ''' the node to AddAXMLNode2XmlNodeQuery under the TasksList path, where DealWithTheTasksList
    ''' looks for waiting work.
    ''' </summary>
    Private Sub SendANewTask2TasksList(strTargetSource As String, strOutputSource As String, strDescription As String, strExeCode As String, strExeCrab As String, strTotalFrames As String)
        Dim TaskItemXmlNode As XmlElement
        TaskItemXmlNode = CreateANewTaskItemNode(strDescription, strExeCode:=strExeCode, strExeCrab:=strExeCrab, strInputObject:=strTargetSource, strOutputObject:=strOutputSource, strTotalFrames:=strTotalFrames)
        AddAXMLNode2XmlNodeQuery("/AppUserConofig/MainWinUI/TaskManagerBar/TasksList", TaskItemXmlNode)
    End Sub

    ''' <summary>
    ''' 创建一个新的任务项节点
    ''' </summary>
    ''' <param name="strName"></param>
    ''' <param name="strShowName"></param>
    ''' <param name="strOperation"></param>
    ''' <param name="strInstruction"></param>
    ''' <param name="strExeCode"></param>
    ''' <param name="strExeCrab"></param>
    ''' <param name="strInputObject"></param>
    ''' <param name="strOutputObject"></param>
    ''' <param name="strStatus"></param>
    ''' <param name="strProgress"></param>
    ''' <param name="strTotalFrames"></param>
    ''' <returns></returns>
    Private Function CreateANewTaskItemNode(strName As String,
                                            Optional strShowName As String = "",
                                            Optional strOperation As String = "",
                                            Optional strInstruction As String = "",
                                            Optional strExeCode As String = "",
                                            Optional strExeCrab As String = "",
                                            Optional strInputObject As String = "",
                                            Optional strOutputObject As String = "",
                                            Optional strStatus As String = "Waiting",
                                            Optional strProgress As String = "0",
                                            Optional strTotalFrames As String = "100"
                                      ) As XmlNode
        ' The element belongs to XmlDoc4UserConfig but has no parent yet, so callers must insert
        ' it themselves. Every attribute is written even when empty, so each task carries the full
        ' set that the run, stop and open handlers read back.
        Dim TaskItemXmlNode As XmlElement = XmlDoc4UserConfig.CreateElement("TaskItem")
        TaskItemXmlNode.SetAttribute("Name", strName)
        TaskItemXmlNode.SetAttribute("ShowName", strShowName)
        TaskItemXmlNode.SetAttribute("Operation", strOperation)
        TaskItemXmlNode.SetAttribute("Instruction", strInstruction)
        TaskItemXmlNode.SetAttribute("ExeCode", strExeCode)
        TaskItemXmlNode.SetAttribute("ExeCrab", strExeCrab)
        TaskItemXmlNode.SetAttribute("InputObject", strInputObject)
        TaskItemXmlNode.SetAttribute("OutputObject", strOutputObject)
        TaskItemXmlNode.SetAttribute("Status", strStatus)
        TaskItemXmlNode.SetAttribute("Progress", strProgress)
        TaskItemXmlNode.SetAttribute("TotalFrames", strTotalFrames)
        Return TaskItemXmlNode
    End Function

    ''' <summary>
    ''' Handles both Checked and Unchecked. A null IsChecked counts as False, so an indeterminate
    ''' state interrupts rather than starts. Each check starts at most one task.
    ''' </summary>
    Private Sub tglBtn4TaskListRunOrHalt_Checked(sender As Object, e As RoutedEventArgs) Handles tglBtn4TaskListRunOrHalt.Checked, tglBtn4TaskListRunOrHalt.Unchecked

        If TryCast(sender, ToggleButton).IsChecked.GetValueOrDefault = True Then
            DealWithTheTasksList()
        Else
            InterruptTheRunningTask()
        End If
    End Sub
    Private Sub InterruptTheRunningTask()
        ' DealWithTheTasksList adds to TaskRunningList with PrependChild, so FirstChild is the
        ' most recently started task.
        Dim xmleTaskRunningList As XmlElement = CType(XmlDoc4UserConfig.DocumentElement.SelectSingleNode("/AppUserConofig/MainWinUI/TaskManagerBar/TaskRunningList"), XmlElement)
        Dim xmleTaskRunningItem As XmlElement = xmleTaskRunningList.FirstChild
        If xmleTaskRunningItem Is Nothing Then
            showDebug("当前无执行中的任务")
            Return
        End If
        Dim strExeCrabName As String = xmleTaskRunningItem.GetAttribute("ExeCrab")
        ' OneCancer resolves the ExeCrab name stored on the task, and StopMe is called before any
        ' XML is changed.
        Dim objeExeCrab As IOneCancer = OneCancer(strExeCrabName)
        objeExeCrab.StopMe()

        Dim xmleTasksList As XmlElement = CType(XmlDoc4UserConfig.DocumentElement.SelectSingleNode("/AppUserConofig/MainWinUI/TaskManagerBar/TasksList"), XmlElement)
        xmleTaskRunningItem.SetAttribute("Status", "Waiting")
        xmleTaskRunningItem.SetAttribute("Progress", "0")
        ' AppendChild moves the element out of TaskRunningList, since a node has one parent.
        ' DealWithTheTasksList takes LastChild, so the interrupted task is the next one to start.
        xmleTasksList.AppendChild(xmleTaskRunningItem)
        ' One unit moves back from doing to to-do. The clamp keeps Doing from going negative: 0 -
        ' 1 = -1 becomes 0.
        VTaskItemsNumber2Do += 1
        VTaskItemsNumber2Doing -= 1
        If VTaskItemsNumber2Doing < 0 Then VTaskItemsNumber2Doing = 0


    End Sub


    '任务列表
    Private Sub DealWithTheTasksList()
        Dim xmleTasksList As XmlElement = CType(XmlDoc4UserConfig.DocumentElement.SelectSingleNode("/AppUserConofig/MainWinUI/TaskManagerBar/TasksList"), XmlElement)
        If xmleTasksList.ChildNodes.Count = 0 Then
            showDebug("当前无待处理任务")
            Return
        End If
        '需要使用现成程序处理 的任务
        Dim xmleTaskItem As XmlElement
        ' The list is worked from its end: with A, B and C appended in that order, C starts first.
        xmleTaskItem = CType(xmleTasksList.LastChild, XmlElement)

        xmleTaskItem.SetAttribute("Status", "Running")
        Dim xmleTaskRunningList As XmlElement = CType(XmlDoc4UserConfig.DocumentElement.SelectSingleNode("/AppUserConofig/MainWinUI/TaskManagerBar/TaskRunningList"), XmlElement)
        ' PrependChild moves the element out of TasksList to the head of TaskRunningList, where
        ' InterruptTheRunningTask finds it as FirstChild.
        xmleTaskRunningList.PrependChild(xmleTaskItem)

        Dim strArgument As String = "CondensedTimeSpaceTX"
        Dim strTargetName As String = "Device_5kh1edgq"
        Dim strOperation As String = xmleTaskItem.GetAttribute("Operation")
        Dim strOrder As String = "DoTaskSyn"

        ' The task's command text is placed in the shared field VTaskCrabEXECodeBuff before the
        ' order is sent. strTargetName's initial value is always replaced on the next line, by an
        ' empty string if ExeCrab is absent.
        VTaskCrabEXECodeBuff = xmleTaskItem.GetAttribute("ExeCode")
        strTargetName = xmleTaskItem.GetAttribute("ExeCrab")
        ' Sub2PrintScreen is handled in this window by PrintScreen with zero coordinates and the
        ' task's OutputObject as the file. Every other operation is sent as the DoTaskSyn order,
        ' with argument CondensedTimeSpaceTX, to the crab named by ExeCrab.
        If strOperation = "Sub2PrintScreen" Then
            Dim strShowFilePath As String = xmleTaskItem.GetAttribute("OutputObject")
            PrintScreen(0, 0, 0, 0, strShowFilePath)

        Else
            Dim args As New OneMsgEventArgs(strOrder, strTargetName, strArgument)
            RaiseEvent Event_Order2Slaver(Nothing, args)

        End If
        ' The counters change only after dispatch, and VTaskItemsNumber2Do has no lower bound
        ' here.
        VTaskItemsNumber2Do -= 1
        VTaskItemsNumber2Doing += 1

    End Sub
    Private Sub DealWithTheTasksListSyn()

    End Sub
    ''' <summary>
    ''' Interrupts first, then plays the LASER.WAV resource from the application package through
    ''' AppPublicHorn, assigning a fresh resource stream on each click.
    ''' </summary>
    Private Sub Btn4StopProcessingTask_Click(sender As Object, e As RoutedEventArgs) Handles Btn4StopProcessingTask.Click
        InterruptTheRunningTask()
        Dim url4MediaFile1 As Uri = New Uri("pack://application:,,,/SoundFiles/LASER.WAV")
        AppPublicHorn.Stream = Application.GetResourceStream(url4MediaFile1).Stream

        AppPublicHorn.Play()

    End Sub

    Private Sub TaskCrabSendOuputObject(strShowFilePath As String)
        '将这个文件显示出来吧
        Dim xmleOutputPorts As XmlElement = CType(XmlDoc4UserConfig.DocumentElement.SelectSingleNode("/AppUserConofig/MainWinUI/TaskManagerBar/OutputPorts"), XmlElement)
        Dim xmlnCheckBox As XmlElement

        Dim strCBName As String
        Dim bnlIsChecked As Boolean
        ' Each OutputPorts child describes one output checkbox by Name and IsChecked. The
        ' IsChecked text is converted to Boolean, so it must hold a value such as True or False.
        ' Checked sub-screen ports receive VTaskCrabOutputObject, and EMainScreen takes no action.
        For Each xmlnCheckBox In xmleOutputPorts
            strCBName = xmlnCheckBox.GetAttribute("Name")
            bnlIsChecked = xmlnCheckBox.GetAttribute("IsChecked")
            Select Case strCBName
                Case "EMainScreen"
                Case "ESubScr"
                    If bnlIsChecked Then
                        Me.InputPort_SubScr = VTaskCrabOutputObject
                    End If
                Case "ESubScrII"
                    If bnlIsChecked Then
                        Me.InputPort_SubScrII = VTaskCrabOutputObject
                    End If
            End Select
        Next
    End Sub
    Private Sub chk4Output2TaskCrab_Checked(sender As Object, e As RoutedEventArgs)
        Dim objeCheckIcon As System.Windows.Controls.CheckBox = CType(sender, CheckBox)

        Dim strBoxContent As String
        ' The checkbox Content is the XmlAttribute it is bound to, and its Value is the display
        ' label matched below.
        strBoxContent = CType(objeCheckIcon.Content, XmlAttribute).Value

        Select Case strBoxContent
            Case "联合显示屏"
            Case "副显示屏"
                ' Makes the chosen sub-screen visible if it is hidden, then routes
                ' VTaskCrabOutputObject into its input port. The combined-display label does
                ' nothing.
                If V副屏IsVisibility = False Then V副屏IsVisibility = True
                Me.InputPort_SubScr = VTaskCrabOutputObject
            Case "副显示屏II"
                If V副屏IIIsVisibility = False Then V副屏IIIsVisibility = True
                Me.InputPort_SubScrII = VTaskCrabOutputObject
        End Select

    End Sub
    ''' <summary>
    ''' Every branch is empty, so unchecking leaves the visibility flags and input ports as they
    ''' were.
    ''' </summary>
    Private Sub chk4Output2TaskCrab_UnChecked(sender As Object, e As RoutedEventArgs)
        Dim objeCheckIcon As System.Windows.Controls.CheckBox = CType(sender, CheckBox)

        Dim strBoxContent As String
        strBoxContent = CType(objeCheckIcon.Content, XmlAttribute).Value

        Select Case strBoxContent
            Case "联合显示屏"
            Case "副显示屏"

            Case "副显示屏II"
        End Select

    End Sub
    Private Sub ClearInteriorTasksList()
        Dim xmleTasksList As XmlElement = CType(XmlDoc4UserConfig.DocumentElement.SelectSingleNode("/AppUserConofig/MainWinUI/TaskManagerBar/TheRunningInteriorTasks"), XmlElement)
        If xmleTasksList.ChildNodes.Count = 0 Then
            Return
        End If
        ' XmlElement.RemoveAll drops the list element's attributes as well as its children. When
        ' there are no children, the early return leaves the attributes in place.
        xmleTasksList.RemoveAll()
    End Sub

    '制作一个用于生成文件预览图的任务——利用视频截取工具I_VideoCutter
    Private Sub CreateAPreviewImgTask4VideoFile(strFilePath As String)

        Dim xmleTaskItem As XmlElement, strTargetName, strTargetInstruction, strOperation, strOutputSource As String
        strTargetName = "Device_5kh1edgq"
        strOperation = "I_PreviewBySecFrame"

        ' The path parts are kept in shared buffers. For D:\v\a.mp4 these are the full path, D:\v
        ' and a.
        VInterTaskFilePathBuff = strFilePath
        VInterTaskFileDirBuff = Path.GetDirectoryName(strFilePath)
        VInterTaskFileNameBuff = Path.GetFileNameWithoutExtension(strFilePath)
        If IO.Directory.Exists(V截取屏SaveTo) = False Then
            MsgBox("文件处理后的存储目录不存在。已经设定为 我的文档 。")
            V截取屏SaveTo = 默认保存目录
        End If
        Dim objeICrab As ClsExeCMDOne

        ' The hard-coded device name must resolve through OneCancer to a ClsExeCMDOne, or CType
        ' throws.
        objeICrab = CType(Me.OneCancer(strTargetName), ClsExeCMDOne)

        Dim CrabEXECode As String = objeICrab.Get指令的通用表达式(strOperation)
        strTargetInstruction = objeICrab.Get指令的备注(strOperation)
        strOutputSource = objeICrab.输出文件全路径
        '由这个Crab来实现对这个文件的截屏，并将生成的图片存入指定位置
        '生成一个任务单元
        Dim TotalFrames = "0"
        ' By argument order, the file name becomes InputObject, the instruction remark becomes
        ' Name and TotalFrames is 0. For D:\v\a.mp4, InputObject is a.mp4 without its folder. The
        ' node goes to AskInterTaskCrab2TakeANewMission, not to TasksList.
        xmleTaskItem = MakeUpATaskItemXMLNode(Path.GetFileName(strFilePath), strOutputSource, strTargetInstruction, CrabEXECode, strTargetName, TotalFrames)

        AskInterTaskCrab2TakeANewMission(xmleTaskItem)

    End Sub

#End Region
    Private Sub Tbtn4InterTask_OthersMsg_Checked(sender As Object, e As RoutedEventArgs) Handles Tbtn4InterTask_OthersMsg.Checked, Tbtn4InterTask_OthersMsg.Unchecked
        DealWithTheInteriorTasksList()
    End Sub
    Private Sub DealWithTheInteriorTasksList()

    End Sub
    ''' <summary>
    ''' Interior counterpart of InterruptTheRunningTask: it stops the first item of
    ''' TheRunningInteriorTasks and appends it to InteriorTasksList, with no counter changes.
    ''' VInterTaskCrabIsRunningTask is cleared in both branches, including when nothing was running.
    ''' </summary>
    Private Sub InterruptTheInteriorTasks()
        Dim xmleTaskRunningList As XmlElement = CType(XmlDoc4UserConfig.DocumentElement.SelectSingleNode("/AppUserConofig/MainWinUI/TaskManagerBar/TheRunningInteriorTasks"), XmlElement)
        Dim xmleTaskRunningItem As XmlElement = xmleTaskRunningList.FirstChild
        If xmleTaskRunningItem Is Nothing Then
            showDebug("当前无执行中的内部任务")
        Else
            Dim strExeCrabName As String = xmleTaskRunningItem.GetAttribute("ExeCrab")
            Dim objeExeCrab As IOneCancer = OneCancer(strExeCrabName)
            objeExeCrab.StopMe()

            Dim xmleTasksList As XmlElement = CType(XmlDoc4UserConfig.DocumentElement.SelectSingleNode("/AppUserConofig/MainWinUI/TaskManagerBar/InteriorTasksList"), XmlElement)
            xmleTaskRunningItem.SetAttribute("Status", "Waiting")
            xmleTaskRunningItem.SetAttribute("Progress", "0")
            xmleTasksList.AppendChild(xmleTaskRunningItem)
        End If

        VInterTaskCrabIsRunningTask = False
    End Sub
#Region "预览窗鼠标事件"
    Private Sub Sld4UDAVPlayTime_MouseEnter(sender As Object, e As MouseEventArgs)
        Dim sldPlayTime As Slider = CType(sender, Slider)
        Dim TheFilesName As String
        Try
            ' Builds the path of the first thumbnail sheet in a ThumbnailD folder beside the
            ' current file. The Try catches a missing TheFileNow or an invalid path and leaves the
            ' preview hidden.
            TheFilesName = $"{Path.GetDirectoryName(TheFileNow.strOriginFilePath)}\ThumbnailD\{Path.GetFileNameWithoutExtension(TheFileNow.strOriginFilePath)}_SecFrame000001.jpg"
        Catch ex As Exception
            showDebug(ex.ToString)
            Return
        End Try
        Dim pntSliderOrigin As Point
        pntSliderOrigin = Sld4UDAVPlayTime.TranslatePoint(New Point(0, 0), Me)

        If Not File.Exists(TheFilesName) Then

        Else
            ' The preview sits 50 units above the slider's top edge, in window coordinates.
            Me.V预览窗坐标Y = pntSliderOrigin.Y - 50
            Try
                ' Slider value per pixel: Maximum 600, Minimum 0 and width 300 give 2. Double
                ' division by a zero width yields infinity rather than throwing.
                TRatio4VideoPreviw = (sldPlayTime.Maximum - sldPlayTime.Minimum) / sldPlayTime.ActualWidth
                Grid4VideoPreviewPort.Visibility = Visibility.Visible
            Catch ex As Exception
                showDebug(ex.ToString)
            End Try

        End If
    End Sub
    Private Sub Sld4UDAVPlayTime_MouseMove(sender As Object, e As MouseEventArgs)
        Dim sldPlayTime As Slider = CType(sender, Slider)
        Dim TheX_child As Point
        TheX_child = e.GetPosition(sldPlayTime)
        Dim TheX_parent As Point = e.GetPosition(Nothing)
        ' TheX is the slider value, offset from Minimum, under the cursor, found from the pixel
        ' position and the ratio set on MouseEnter.
        Dim TheX = TheX_child.X * TRatio4VideoPreviw

        Me.V预览窗时刻 = TheX
        ' Each sheet covers 240 values in 4 rows of 60 cells. For TheX 370, sheet index 1 gives
        ' suffix _SecFrame000002.jpg, and offset 130 gives row 2 and column 10. The \ operator
        ' rounds a fractional TheX to a whole number before dividing.
        Dim intSheetIndex As Integer = TheX \ 240
        Dim strSheetNumber As String = $"{intSheetIndex + 1:D6}"
        Dim strSheetFileSuffix As String = $"_SecFrame{strSheetNumber}.jpg"
        ' Mod on a Double gives a fractional remainder, which is rounded when stored into the
        ' Integer.
        Dim intCellOffset As Integer = TheX Mod 240
        Dim intRow, intColumn As Integer
        Dim TheFilesName As String
        Try
            TheFilesName = $"{Path.GetDirectoryName(TheFileNow.strOriginFilePath)}\ThumbnailD\{Path.GetFileNameWithoutExtension(TheFileNow.strOriginFilePath)}{strSheetFileSuffix}"
        Catch ex As Exception
            showDebug(ex.ToString)
            Return
        End Try
        ' The sheet path is published even when that file does not exist.
        Me.V预览窗背景图路径 = TheFilesName
        If Not File.Exists(TheFilesName) Then
            showDebug($"{TheFilesName}文件不存在")
        Else
            intRow = intCellOffset \ 60
            intColumn = intCellOffset Mod 60
            '这里需要计算x
            Me.V预览窗坐标X = TheX_parent.X - 40
            ' Viewbox is relative to the sheet: column 10 and row 2 give left 10/60 and top 0.5,
            ' with height one quarter and width 0.016, just under one sixtieth.
            ImgBrush4VideoProviewPort.Viewbox = New Rect(intColumn / 60, intRow / 4, 0.016, 1 / 4)
            showDebug($"V预览窗背景图={Me.V预览窗背景图路径}")
            showDebug($"V预览窗ViewBox={ImgBrush4VideoProviewPort.Viewbox.ToString}")
            showDebug($"行={intRow}  列={intColumn}")
        End If


    End Sub
    Private Sub Sld4UDAVPlayTime_MouseLeave(sender As Object, e As MouseEventArgs)
        ' Hidden keeps the grid's layout space, unlike Collapsed.
        If Grid4VideoPreviewPort.Visibility = Visibility.Visible Then Grid4VideoPreviewPort.Visibility = Visibility.Hidden
    End Sub
#End Region
#Region "通用元素移动"
    ''' <summary>
    ''' Records the press point in window coordinates and captures the mouse, so move and release
    ''' events keep arriving after the pointer leaves the element.
    ''' </summary>
    Private Sub UIElement4Move_MouseLeftButtonDown(sender As Object, e As MouseButtonEventArgs) Handles Grid4SystemConfigBoard.MouseLeftButtonDown

        Dim objeFrameworkElement As FrameworkElement = CType(sender, FrameworkElement)
        bnlOnDraging4FrameworkElement = True
        pntPointLocalXY4FrameworkElement = e.GetPosition(Nothing)
        objeFrameworkElement.CaptureMouse()
        objeFrameworkElement.Cursor = Cursors.Hand
    End Sub

    Private Sub UIElement4Move_MouseMove(sender As Object, e As MouseEventArgs) Handles Grid4SystemConfigBoard.MouseMove
        Dim objeFrameworkElement As FrameworkElement = CType(sender, FrameworkElement)
        If (e.LeftButton = MouseButtonState.Pressed And bnlOnDraging4FrameworkElement = True) Then
            Dim element2Dock As FrameworkElement = objeFrameworkElement
            Dim pntPointNow4VideoPreview As Point = e.GetPosition(Nothing)
            Dim myRightNow As Double = element2Dock.Margin.Right

            Dim myRightNew As Double
            ' Only the right margin follows the pointer: moving 10 units right lowers it by 10.
            ' Vertical motion is ignored, the bottom margin is kept, and left and top are reset to
            ' 0.
            myRightNew = myRightNow - (pntPointNow4VideoPreview.X - pntPointLocalXY4FrameworkElement.X)
            Dim myBottom As Double = element2Dock.Margin.Bottom
            element2Dock.Margin = New Thickness(0, 0, myRightNew, myBottom)
            ' The reference point is renewed on each event, so every move applies only the delta
            ' since the previous one.
            pntPointLocalXY4FrameworkElement = e.GetPosition(Nothing)

        End If
    End Sub

    Private Sub UIElement4Move_MouseLeftButtonUp(sender As Object, e As MouseButtonEventArgs) Handles Grid4SystemConfigBoard.MouseLeftButtonUp
        Dim objeFrameworkElement As FrameworkElement = CType(sender, FrameworkElement)
        If bnlOnDraging4FrameworkElement Then
            bnlOnDraging4FrameworkElement = False
            objeFrameworkElement.ReleaseMouseCapture()
        End If
        ' The release is always marked handled, even when no drag was in progress.
        e.Handled = True
    End Sub
#End Region
#Region "任务列表模块，我们将模块作成按钮，以对任务列表中的每一个任务项实施操作"
    ''' <summary>
    ''' e.Parameter must be a ListBoxItem whose Content is the task XmlElement. InsertAfter with the
    ''' next sibling swaps the two, and the last item stays put.
    ''' </summary>
    Private Sub CMDEXECode4MoveDownClick(sender As Object, e As ExecutedRoutedEventArgs)
        Dim objeXMLNode As XmlElement = TryCast(TryCast(e.Parameter, ListBoxItem).Content, XmlElement)
        Dim ParentNode As XmlNode = objeXMLNode.ParentNode
        Dim nextNode As XmlElement = objeXMLNode.NextSibling
        If nextNode IsNot Nothing Then
            ParentNode.InsertAfter(objeXMLNode, nextNode)
        End If

    End Sub

    ''' <summary>
    ''' InsertBefore with the previous sibling swaps the pair, and the first item stays put.
    ''' DealWithTheTasksList starts the last child of TasksList, so order there decides which task
    ''' runs next.
    ''' </summary>
    Private Sub CMDEXECode4MoveUpClick(sender As Object, e As ExecutedRoutedEventArgs)
        Dim objeXMLNode As XmlElement = TryCast(TryCast(e.Parameter, ListBoxItem).Content, XmlElement)
        Dim ParentNode As XmlNode = objeXMLNode.ParentNode
        Dim PreviousNode As XmlElement = objeXMLNode.PreviousSibling
        If PreviousNode IsNot Nothing Then
            ParentNode.InsertBefore(objeXMLNode, PreviousNode)
        End If

    End Sub

    ''' <summary>
    ''' Removes the item from whichever list holds it and decrements VTaskItemsNumber2Do whatever
    ''' the item's status was.
    ''' </summary>
    Private Sub CMDEXECode4DeleteClick(sender As Object, e As ExecutedRoutedEventArgs)
        Dim objeXMLNode As XmlElement = TryCast(TryCast(e.Parameter, ListBoxItem).Content, XmlElement)
        Dim ParentNode As XmlNode = objeXMLNode.ParentNode
        ParentNode.RemoveChild(objeXMLNode)
        VTaskItemsNumber2Do = VTaskItemsNumber2Do - 1

    End Sub

    Private Sub CMDEXECode4StopClick(sender As Object, e As ExecutedRoutedEventArgs)
        Dim xmleTaskItemTemp As XmlElement = TryCast(TryCast(e.Parameter, ListBoxItem).Content, XmlElement)
        ' Status is read before it is overwritten below, so the counters are adjusted only for a
        ' task that was Running.
        Dim bnlWasRunning As Boolean = xmleTaskItemTemp.GetAttribute("Status") = "Running"

        Dim strExeCrabName As String = xmleTaskItemTemp.GetAttribute("ExeCrab")
        Dim objeExeCrab As IOneCancer = OneCancer(strExeCrabName)
        objeExeCrab.StopMe()

        Dim xmleTasksList As XmlElement = CType(XmlDoc4UserConfig.DocumentElement.SelectSingleNode("/AppUserConofig/MainWinUI/TaskManagerBar/TasksList"), XmlElement)
        xmleTaskItemTemp.SetAttribute("Status", "Waiting")
        xmleTaskItemTemp.SetAttribute("Progress", "0")
        ' Moves the item from whatever list held it to the end of TasksList, making it the next to
        ' start.
        xmleTasksList.AppendChild(xmleTaskItemTemp)
        If bnlWasRunning Then
            VTaskItemsNumber2Do += 1
            VTaskItemsNumber2Doing -= 1
            If VTaskItemsNumber2Doing < 0 Then VTaskItemsNumber2Doing = 0
        End If

    End Sub
    Private Sub CMDEXECode4OpenClick(sender As Object, e As ExecutedRoutedEventArgs)
        Dim xmleTaskItem As XmlElement = TryCast(TryCast(e.Parameter, ListBoxItem).Content, XmlElement)
        Dim strIOPath As String = xmleTaskItem.GetAttribute("OutputObject")
        ' File.GetAttributes throws for a path that does not exist, before either branch runs. A
        ' folder is opened directly. A file is shown selected in Explorer, with the path quoted so
        ' that spaces survive.
        If File.GetAttributes(strIOPath).HasFlag(FileAttributes.Directory) Then
            Process.Start(strIOPath)
        Else
            Process.Start("Explorer", "/select,""" & strIOPath & """")
        End If


    End Sub

#End Region
#Region "弃用"
    ''' <summary>
    ''' Uses late binding on the Shell.Application object. For detail column indexes 0 to 360, it
    ''' logs the column header, taken from GetDetailsOf with Nothing, beside the file's value for
    ''' that column.
    ''' </summary>
    Private Sub getVideoFilePropertys4AD(MovieFullPath As String)


        Dim objApp As Object
        Dim dir As Object
        Dim fName As Object
        objApp = CreateObject("Shell.Application")
        dir = objApp.Namespace(Path.GetDirectoryName(MovieFullPath))
        fName = dir.ParseName(Path.GetFileName(MovieFullPath))

        Dim i As Integer
        For i = 0 To 360

            Dim sName = dir.GetDetailsOf(Nothing, i).ToString()
            Dim sType = dir.GetDetailsOf(fName, i).ToString()
            showDebug(i & "   ：" & sName & "  = " & sType)
        Next

    End Sub
#End Region

End Class
