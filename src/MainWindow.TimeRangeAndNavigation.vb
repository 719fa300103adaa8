Imports System.Security.Permissions
Imports System.Xml
Imports Ixroza.XmlHelper
Imports System.ComponentModel
Imports System.IO
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Controls.Primitives
Imports System.Windows.Input
Imports System.Windows.Markup
Imports System.Windows.Markup.XamlReader
Imports System.Windows.Threading
Imports System.Windows.Media.Animation
Imports System.Timers
Imports WPFMediaKit.DirectShow.Controls

Partial Public Class MainWindow
    Inherits Window
    Implements IOneCancer, INotifyPropertyChanged

#Region "Auto PreviousNext"
#End Region


    ''' <summary>
    ''' Resizes the clipping frame from its bottom-right thumb. A locked frame ignores drags. Each
    ''' side is either clamped to the far edge of the current file's element, scaled by V联合显示屏X缩放 or
    ''' V联合显示屏Y缩放, or held at the grid's MinWidth or MinHeight.
    ''' </summary>
    Private Sub onRightBottomDragDelta(ByVal sender As Object, ByVal e As DragDeltaEventArgs)
        If V截取屏ShowIsLocked = True Then
            Exit Sub
        End If

        Dim H_old As Double = V截取屏H
        Dim VerticalChange0 As Double = e.VerticalChange
        Dim W_old As Double = V截取屏W
        Dim HorizontalChange0 As Double = e.HorizontalChange
        Dim H_new As Double = V截取屏H + e.VerticalChange
        Dim W_new As Double = V截取屏W + e.HorizontalChange

        ' Position of the file element in window coordinates, which are the coordinates the frame
        ' values are compared in.
        Dim PScreen4TheFileNowFEXY As Point = TheFileNowFE.TranslatePoint(New Point(0, 0), Me)


        ' Example: the element starts at Y 100, is 500 high and the scale is 1, so its edge is at
        ' 600. With the frame at Y 200, H 350 and a drag of +100, H_new is 450 and 650 passes 600.
        ' The gap is then 600-(200+350)=50, so H becomes 400 and the frame ends exactly on the
        ' edge.
        If V截取屏坐标Y + H_new > PScreen4TheFileNowFEXY.Y + TheFileNowFE.ActualHeight * V联合显示屏Y缩放 Then
            Dim newGap4YDown2Up As Double = PScreen4TheFileNowFEXY.Y + TheFileNowFE.ActualHeight * V联合显示屏Y缩放 - (V截取屏坐标Y + V截取屏H)
            V截取屏H += newGap4YDown2Up
        Else
            If H_new < Grid4ClippingScreenBoard.MinHeight Then
                V截取屏H = Grid4ClippingScreenBoard.MinHeight

            Else
                V截取屏H = H_new
            End If
        End If

        If V截取屏坐标X + W_new > PScreen4TheFileNowFEXY.X + TheFileNowFE.ActualWidth * V联合显示屏X缩放 Then

            Dim newGap4YDown2Up As Double = _
                    PScreen4TheFileNowFEXY.X + TheFileNowFE.ActualWidth * V联合显示屏X缩放 - (V截取屏坐标X + V截取屏W)
            V截取屏W += newGap4YDown2Up
        Else

            If W_new < Grid4ClippingScreenBoard.MinWidth Then
                V截取屏W = Grid4ClippingScreenBoard.MinWidth
            Else
                V截取屏W = W_new
            End If
        End If
    End Sub

    Private Sub Btn4SubScale_Click(sender As Object, e As RoutedEventArgs) Handles Btn4SubScale.Click

        ' The width goes through an Integer, so it is rounded. 0.3 is not the inverse of 1.3: 1000
        ' shrinks to 300 and then grows back only to 390.
        Dim Width0 As Integer = Sld4TimeRange.Width
        Sld4TimeRange.Width = Width0 * 0.3
    End Sub

    Private Sub Btn4AddScale_Click(sender As Object, e As RoutedEventArgs) Handles Btn4AddScale.Click
        Dim Width0 As Integer = Sld4TimeRange.Width
        Sld4TimeRange.Width = Width0 * 1.3
    End Sub

    ''' <summary>
    ''' Seeking on release means a plain drag with no lock still moves the media.
    ''' </summary>
    Private Sub Sld4TimeRange_PreviewMouseLeftButtonUp(sender As Object, e As MouseButtonEventArgs) Handles Sld4TimeRange.PreviewMouseLeftButtonUp
        ME4UDAVPlayNow.Position = TimeSpan.FromSeconds(Sld4TimeRange.Value)
    End Sub

    ''' <summary>
    ''' Only the locked end follows the slider. The length lock keeps the other end at a fixed
    ''' distance. Example: length 10, start locked, slider at 25 gives an end of 35. Without the
    ''' length lock the length is recomputed instead.
    ''' </summary>
    Private Sub Sld4TimeRange_ValueChanged(sender As Object, e As RoutedPropertyChangedEventArgs(Of Double)) Handles Sld4TimeRange.ValueChanged


        If tglBtn4StartPointLock.IsChecked Then
            Me.V截取屏TimeSStartPoint = Sld4TimeRange.Value
            If tglBtn4TimeLengthLock.IsChecked Then
                Me.V截取屏TimeSEndPoint = V截取屏TimeSStartPoint + V截取屏TimeSLength
            Else
                Me.V截取屏TimeSLength = V截取屏TimeSEndPoint - V截取屏TimeSStartPoint
            End If
            Me.ME4UDAVPlayNow.Position = TimeSpan.FromSeconds(Sld4TimeRange.Value)

        ElseIf tglBtn4EndPointLock.IsChecked Then
            Me.V截取屏TimeSEndPoint = Sld4TimeRange.Value
            If tglBtn4TimeLengthLock.IsChecked Then
                Me.V截取屏TimeSStartPoint = V截取屏TimeSEndPoint - V截取屏TimeSLength
            Else
                Me.V截取屏TimeSLength = V截取屏TimeSEndPoint - V截取屏TimeSStartPoint
            End If
            Me.ME4UDAVPlayNow.Position = TimeSpan.FromSeconds(Sld4TimeRange.Value)
        End If
    End Sub

    ''' <summary>
    ''' Start and end locks are kept exclusive, so the slider never drives both ends.
    ''' </summary>
    Private Sub tglBtn4StartPointLock_Checked(sender As Object, e As RoutedEventArgs) Handles tglBtn4StartPointLock.Checked
        If Me.tglBtn4EndPointLock.IsChecked Then
            Me.tglBtn4EndPointLock.IsChecked = False
        End If

        ' A start of 0 leaves playback and position untouched.
        If 0.0 = Me.V截取屏TimeSStartPoint Then
            Exit Sub
        End If

        ' Turns the play toggle off before seeking, so the view rests on the chosen point.
        If Me.Tbtn_UDAVPlay.IsChecked Then
            Me.Tbtn_UDAVPlay.IsChecked = False
        End If

        Me.ME4UDAVPlayNow.Position = TimeSpan.FromSeconds(Me.V截取屏TimeSStartPoint)
        Me.Sld4UDAVPlayTime.Value = Me.V截取屏TimeSStartPoint
    End Sub

    Private Sub tglBtn4EndPointLock_Checked(sender As Object, e As RoutedEventArgs) Handles tglBtn4EndPointLock.Checked
        If Me.tglBtn4StartPointLock.IsChecked Then
            Me.tglBtn4StartPointLock.IsChecked = False
        End If

        ' Skips only when the end and the slider maximum are both 0.
        If Me.Sld4TimeRange.Maximum = Me.V截取屏TimeSEndPoint And 0.0 = Me.V截取屏TimeSEndPoint Then
            Exit Sub
        End If

        If Me.Tbtn_UDAVPlay.IsChecked Then
            Me.Tbtn_UDAVPlay.IsChecked = False
        End If

        Me.ME4UDAVPlayNow.Position = TimeSpan.FromSeconds(Me.V截取屏TimeSEndPoint)
        Me.Sld4UDAVPlayTime.Value = Me.V截取屏TimeSEndPoint
    End Sub

    ''' <summary>
    ''' With the start at 0 the length equals the end.
    ''' </summary>
    Private Sub Btn4SetFullTime_Click(sender As Object, e As RoutedEventArgs)
        Me.V截取屏TimeSStartPoint = 0
        Me.V截取屏TimeSEndPoint = Me.Sld4TimeRange.Maximum

        Me.V截取屏TimeSLength = Me.V截取屏TimeSEndPoint
    End Sub


    ''' <summary>
    ''' While hovering a skip button, every 0.5 s jumps by TimeSpan4Skip. Example: a Tag of -2 held
    ''' for 3 s gives 6 ticks, which is 12 s back.
    ''' </summary>
    Private Sub Init_TadjClock()
        TadjClock = New DispatcherTimer
        AddHandler TadjClock.Tick, AddressOf dispatcheradjTimer_Tick
        TadjClock.Interval = TimeSpan.FromSeconds(0.5)
    End Sub

    Private Sub dispatcheradjTimer_Tick(sender As Object, e As EventArgs)
        Dim value1 As Double = Sld4UDAVPlayTime.Value + Me.TimeSpan4Skip
        ME4UDAVPlayNow.Position = TimeSpan.FromSeconds(value1)
        Sld4UDAVPlayTime.Value = value1
    End Sub


    Private Sub TimeSkip_Click(sender As Object, e As RoutedEventArgs) _
         Handles Btn4AdjSkip1.Click, Btn4AdjSkip2.Click, Btn4AdjSkip3.Click, Btn4AdjSkip4.Click, Btn4AdjSkip5.Click,
                 Btn4AdjSkip6.Click, Btn4AdjSkip7.Click, Btn4AdjSkip8.Click, Btn4AdjSkip9.Click, Btn4AdjSkip10.Click
        ' Each button's Tag must convert to Double. A non-numeric Tag throws on conversion.
        Dim btn4tag As Button = sender
        Dim TimeTag As Double = btn4tag.Tag

        Dim AdjValue0 As Double = Sld4UDAVPlayTime.Value + TimeTag
        ME4UDAVPlayNow.Position = TimeSpan.FromSeconds(AdjValue0)
        Sld4UDAVPlayTime.Value = AdjValue0
    End Sub

    Private Sub Btn4AutoSkip_MouseEnter(sender As Object, e As MouseEventArgs) _
        Handles Btn4AutoSkip1.MouseEnter, Btn4AutoSkip2.MouseEnter, Btn4AutoSkip3.MouseEnter, Btn4AutoSkip4.MouseEnter, Btn4AutoSkip5.MouseEnter, Btn4AutoSkip6.MouseEnter, Btn4AutoSkip7.MouseEnter, Btn4AutoSkip8.MouseEnter, Btn4AutoSkip9.MouseEnter, Btn4AutoSkip10.MouseEnter
        Dim btn4tag As Button = sender
        Dim TimeTag As Double = btn4tag.Tag
        Me.TimeSpan4Skip = TimeTag
        Me.TadjClock.Start()
    End Sub

    Private Sub Btn4AutoSkip_MouseLeave(sender As Object, e As MouseEventArgs) _
       Handles Btn4AutoSkip1.MouseLeave, Btn4AutoSkip2.MouseLeave, Btn4AutoSkip3.MouseLeave, Btn4AutoSkip4.MouseLeave, Btn4AutoSkip5.MouseLeave, Btn4AutoSkip6.MouseLeave, Btn4AutoSkip7.MouseLeave, Btn4AutoSkip8.MouseLeave, Btn4AutoSkip9.MouseLeave, Btn4AutoSkip10.MouseLeave
        Me.TadjClock.Stop()

    End Sub

    Private Sub CmbBox4DefineTimeLength_SelectionChanged(sender As Object, e As SelectionChangedEventArgs) Handles CmbBox4DefineTimeLength.SelectionChanged
        Dim strV0 As String = CmbBox4DefineTimeLength.SelectedValue
        Dim TimeSpan0 As Double = 0.0
        Dim bnlOK4DefineTimeLength As Boolean = True
        Dim bnlIsWholeLength As Boolean = False


        ' Labels map to seconds. "全长" selects the whole slider range. A label not listed here
        ' keeps a length of 0.
        Select Case strV0
            Case "全长"
                bnlIsWholeLength = True

            Case "1s"
                TimeSpan0 = 1
            Case "2s"
                TimeSpan0 = 2
            Case "3s"
                TimeSpan0 = 3
            Case "9s"
                TimeSpan0 = 9
            Case "10s"
                TimeSpan0 = 10
            Case "13s"
                TimeSpan0 = 13
            Case "1min"
                TimeSpan0 = 60
            Case ""
                bnlOK4DefineTimeLength = False
        End Select

        If bnlOK4DefineTimeLength Then
            If bnlIsWholeLength Then
                Me.V截取屏TimeSStartPoint = 0
                Me.V截取屏TimeSEndPoint = Me.Sld4TimeRange.Maximum

                Me.V截取屏TimeSLength = Me.V截取屏TimeSEndPoint
            Else
                ' With the end locked the end is the anchor and the start moves back. Otherwise
                ' the start anchors. Example: start 5 with "10s" gives end 15 and length 10.
                If tglBtn4EndPointLock.IsChecked Then
                    Me.V截取屏TimeSStartPoint = V截取屏TimeSEndPoint - TimeSpan0
                    Me.V截取屏TimeSLength = TimeSpan0
                Else
                    Me.V截取屏TimeSEndPoint = Me.V截取屏TimeSStartPoint + TimeSpan0
                    Me.V截取屏TimeSLength = TimeSpan0

                End If
            End If


            ' Resetting to index 0 raises SelectionChanged again. The label of item 0 decides what
            ' that nested call does.
            Me.CmbBox4DefineTimeLength.SelectedIndex = 0
        End If
    End Sub

    Private Sub ChkBox4BestDetail_Checked(sender As Object, e As RoutedEventArgs) Handles ChkBox4BestDetail.Checked, ChkBox4BestDetail.Unchecked


    End Sub

    ''' <summary>
    ''' Marking these clicks handled stops them bubbling to the window's MouseLeftButtonUp, which
    ''' would flip files.
    ''' </summary>
    Private Sub TabItem4UV_MultiPic_MouseLeftButtonUp(sender As Object, e As MouseButtonEventArgs) Handles TabItem4UV_MultiPic.MouseLeftButtonUp
        e.Handled = True
    End Sub

    Private Sub ListBox4FoldFiles_MouseLeftButtonUp(sender As Object, e As MouseButtonEventArgs) Handles ListBox4FoldFiles.MouseLeftButtonUp
        e.Handled = True
    End Sub

    Private Sub ListBox4GifFlames_MouseLeftButtonUp(sender As Object, e As MouseButtonEventArgs) Handles ListBox4GifFlames.MouseLeftButtonUp
        e.Handled = True
    End Sub

    ''' <summary>
    ''' Clicks inside these panels must not flip files either.
    ''' </summary>
    Private Sub Exp4PCFolds_MouseLeftButtonUp(sender As Object, e As MouseButtonEventArgs) _
  Handles Grid4CenterCtrBoard.MouseLeftButtonUp, Grid4ShowPC_Folds.MouseLeftButtonUp, TabCtr4ConfigBoard.MouseLeftButtonUp, TabCtr4ControlBoard.MouseLeftButtonUp, Sub_Screen4Show.MouseLeftButtonUp
        e.Handled = True
    End Sub

    ''' <summary>
    ''' A click on the left half of the window goes to the previous file, and the right half to the
    ''' next. The first click of a double click arrives with ClickCount 1 and has already flipped
    ''' before the second one only logs.
    ''' </summary>
    Private Sub MainWindow_MouseLeftButtonUp(sender As Object, e As MouseButtonEventArgs) Handles Me.MouseLeftButtonUp

        If Not VCNextOnClickIsChecked Then

            Exit Sub
        End If
        If Me.TheFileNow Is Nothing Then

            Exit Sub
        End If

        If ListBox4FoldFiles.Items.Count = 0 Then
            Exit Sub
        End If

        Dim feSender As FrameworkElement = sender
        Dim pntClick As Point = e.GetPosition(feSender)

        ' Example: a width of 1920 gives 960. A click exactly at X 960 does nothing.
        Dim intHalfWidth As Integer = Me.Width / 2
        If (pntClick.X < intHalfWidth) Then
            If e.ClickCount = 2 Then
                showDebug("点两下左边")
                Exit Sub
            End If

            Action4PreFileInFileList()
            Exit Sub

        ElseIf pntClick.X > intHalfWidth Then

            If e.ClickCount = 2 Then
                showDebug("点两下右边")
                Exit Sub
            End If


            Action4NextFileInFileList()
        End If


    End Sub

    Private Sub BtnGoBackward_Click(sender As Object, e As RoutedEventArgs) _
      Handles BtnGoBackward.Click, BtnUDGoBackward_C0.Click, BtnUDGoBackward_C2.Click, BtnUDGoBackward_C3.Click,
                   BtnUDGoBackward_C4.Click, BtnUDGoBackward_C5.Click
        Action4PreFileInFileList()
    End Sub


    Private Sub BtnGoForward_Click(sender As Object, e As RoutedEventArgs) _
        Handles BtnGoForward.Click, BtnUDGoForward_C0.Click, BtnUDGoForward_C2.Click, BtnUDGoForward_C3.Click,
                 BtnUDGoForward_C4.Click, BtnUDGoForward_C5.Click
        Action4NextFileInFileList()
    End Sub

    Private Sub BtnGoBackwardFast_Click(sender As Object, e As RoutedEventArgs) _
    Handles BtnGoBackwardFast.Click, BtnGoBackwardFast_C1.Click
        Action4Pre3thFileInFileList()
    End Sub

    Private Sub BtnGoForwardFast_Click(sender As Object, e As RoutedEventArgs) _
        Handles BtnGoForwardFast.Click, BtnGoForwardFast_C1.Click
        Action4Next3thFileInFileList()
    End Sub

    Private Sub Sld4AutoTimeSpan_ValueChanged(sender As Object, e As RoutedPropertyChangedEventArgs(Of Double))

    End Sub

    ''' <summary>
    ''' One file per second in the direction held by bnlIsForward.
    ''' </summary>
    Private Sub initAutoPlayNextImage()
        TClock = New DispatcherTimer
        AddHandler TClock.Tick, AddressOf dispatcherTimer_Tick

        TClock.Interval = TimeSpan.FromSeconds(1.0)
    End Sub

    Private Sub dispatcherTimer_Tick(sender As Object, e As EventArgs)
        If Me.bnlIsForward Then
            Action4NextFileInFileList()
        Else
            Action4PreFileInFileList()
        End If

    End Sub

    ''' <summary>
    ''' Each call flips the running state. Hover enter and leave call this once each, so a pair
    ''' starts and then stops the timer. The state is shared by all four hover buttons.
    ''' </summary>
    Private Sub AutoNext_Click(sender As Object, e As RoutedEventArgs)
        '这是一个典型的bool值翻转语句。

        Static bnlRunning As Boolean = False


        bnlRunning = Not bnlRunning '核心语句

        If bnlRunning Then
            TClock.Start()
        Else
            TClock.Stop()
        End If
    End Sub

    Private Sub bdrAutoPreNext_MouseEnter(sender As Object, e As MouseEventArgs) _
        Handles Btn4AutoRight.MouseEnter, Btn4AutoLeft.MouseEnter, Btn4AutoRight_C1.MouseEnter, Btn4AutoLeft_C1.MouseEnter

        Dim btnObj As FrameworkElement = sender
        btnObj.Cursor = Cursors.Hand

        ' Direction is set before the toggle, so the tick reads the new direction.
        If btnObj Is Btn4AutoRight Or btnObj Is Btn4AutoRight_C1 Then
            Me.bnlIsForward = True
        ElseIf btnObj Is Btn4AutoLeft Or btnObj Is Btn4AutoLeft_C1 Then
            Me.bnlIsForward = False
        Else
            Exit Sub
        End If

        AutoNext_Click(Nothing, Nothing)
    End Sub

    Private Sub bdrAutoPreNext_MouseLeave(sender As Object, e As MouseEventArgs) _
        Handles Btn4AutoRight.MouseLeave, Btn4AutoLeft.MouseLeave, Btn4AutoRight_C1.MouseLeave, Btn4AutoLeft_C1.MouseLeave
        AutoNext_Click(Nothing, Nothing)
    End Sub

    Public Property VXmlConfig4UI As System.Windows.Data.XmlDataProvider
        Get
            Return Me.GetValue(VXmlConfig4UIProperty)
        End Get
        Set(ByVal value As System.Windows.Data.XmlDataProvider)
            Me.SetValue(VXmlConfig4UIProperty, value)
        End Set
    End Property
    Private Sub MainWindow_Loaded(sender As Object, e As RoutedEventArgs) Handles Me.Loaded
        DTZero = DateTime.Now

        bnlFlag4OSLowThenWin10 = Environment.OSVersion.Version.Major < 10

        XmlDataProvider4UserConfig = Application.Current.MainWindow.FindResource("XmlDoc4UserUIConofig")
        XmlDataProvider4UserConfig.Document = XmlDoc4UserConfig

        ' Fills the work area from the top-left corner.
        Me.Left = 0
        Me.Top = 0
        Me.Width = SystemParameters.WorkArea.Width
        Me.Height = SystemParameters.WorkArea.Height

        bnlFlag4StillNotBegin = False

        ' Loads the configured properties first. The zero checks below treat 0 as "not configured"
        ' and apply defaults.
        FillMySoulFromOriginBook(Me, "CondensedTimeSpaceTX") '注意本处，表名要区分系统表和用户表。但要求CondensedTimeSpace总表表格中，不包括明细表。

        '将自身类名写入本参数表

        setTableData(Me.参数属性表.TableName, "ClassFullName", "数值", Me.GetType.FullName)

        Me.DataGrid4XSpaceTable.ItemsSource = DSSystem.Tables("SystemConfigTable").DefaultView
        Me.DataGrid4DeviceTable.ItemsSource = DSSystem.Tables("SystemDevicesTable").DefaultView

        DataGrid4DeviceTable.SelectedIndex = 0 'DeviceTable只有唯一一行！

        CreateAllOneCancersFromeDeviceTable()
        Init_InSourcesTree()

        Me.Grid4MainSpace.DataContext = Me
        InitIOConnection()
        InitFourThumbs()
        InitUDMEPlay()
        InitMEPlay()
        InitSubMEPlay()
        initAutoPlayNextImage()
        InitTaskCrab()
        IniUSBCamera()
        IniSubScrII()

        IniClippingScreen()
        IniRegionSelected()

        Init_TadjClock()
        initWaterMark()

        Dim l1 As New List(Of String)({"12", "3", "er", "hello!"})

        ' A Y scale of 0 means no flip scale was stored, so both axes are reset to 1.0.
        If 0.0 = Me.V联合显示屏ViewFlip4ScaleY Then
            Me.V联合显示屏ViewFlip4ScaleX = 1.0
            Me.V联合显示屏ViewFlip4ScaleY = 1.0

        End If

        InitActionDictionary()
        SetAllSingleScreenCollapsed() '先将所有单一屏幕收缩隐藏

        ' Defaults: 1 image per view, 1 s per auto flip, and a half list of 8 visible files.
        If (Me.VCImageShowMode = 0) Then
            Me.VCImageShowMode = 1
        End If
        Btn4ImageShowMode.Content = "画面图片数：" & VCImageShowMode

        If (Me.VCSeconds4AutoFileFlip = 0) Then
            Me.VCSeconds4AutoFileFlip = 1
        End If
        If (Me.VCHalfNumberOfFilesInView = 0) Then
            Me.VCHalfNumberOfFilesInView = 8
        End If
        Me.Btn4HalfNumberOfFileList.Content = "列表可见文件的半数：" & VCHalfNumberOfFilesInView
        lbl4FileInfo.DataContext = TheFileNow


        iniAppBackground()
    End Sub

    ''' <summary>
    ''' Running tasks are cleared before clipping ends on close.
    ''' </summary>
    Private Sub MainWindow_Closing(sender As Object, e As CancelEventArgs) Handles Me.Closing

        ClearInteriorTasksList()
        EndClippingScreen()
    End Sub


    ''' <summary>
    ''' After starting the installer the button is hidden and disabled, so it runs at most once per
    ''' window.
    ''' </summary>
    Private Sub tglBtn4EncodeInstall_Click(sender As Object, e As RoutedEventArgs) Handles tglBtn4EncodeInstall.Click
        If File.Exists(默认解码器安装路径) Then
            Process.Start(默认解码器安装路径)
            tglBtn4EncodeInstall.Visibility = Visibility.Collapsed
            tglBtn4EncodeInstall.IsEnabled = False
        Else
            MsgBox("咦，K-Lite_Codec_Pack_1695_Mega.exe文件不存在？那么请用户自己去下载安装。请在网上搜索K-Lite后下载安装。")
        End If

    End Sub

    Private Sub tglBtn4Help_Click(sender As Object, e As RoutedEventArgs) Handles tglBtn4Help.Click
        ' The help folder is opened by selecting its node in the sources tree. The selection only
        ' happens when that node is found.
        If Directory.Exists(默认Help目录) Then
            Dim tviSel As TreeViewItem = ExpandNodeInTreeView4InSources(默认Help目录)
            If Not tviSel Is Nothing Then
                tviSel.IsSelected = True

            End If
        Else
            MsgBox("咦，存储帮助视频和图片及文字的目录居然消失了？难道被删除了？！")
        End If


    End Sub

    ''' <summary>
    ''' Saves a PNG of the window origin onward, sized to the primary screen's working area. The
    ''' laser sound plays before the capture and the camera sound after it.
    ''' </summary>
    Private Sub Btn4Cut_Click(sender As Object, e As RoutedEventArgs) Handles Btn4Cut.Click

        Const Const4CameraSound4Btn As String = "pack://application:,,,/SoundFiles/CAMERA.WAV" '拍照的

        Const Const4PrintScreenSound4Btn As String = "pack://application:,,,/SoundFiles/LASER.WAV" '拍照的

        InfoSound(New Uri(Const4PrintScreenSound4Btn))
        Dim strOutPutFilePath As String
        ' The timestamp runs down to ten-thousandths of a second, 18 digits, so quick repeated
        ' captures get distinct names.
        strOutPutFilePath = V截取屏SaveTo + "\PRT_SC" + System.DateTime.Now.ToString("yyyyMMddHHmmssffff") + ".png"

        Dim intX As Integer = Me.Left
        Dim intY As Integer = Me.Top

        Dim fullScreen As System.Drawing.Rectangle
        fullScreen = New System.Drawing.Rectangle()
        fullScreen = System.Windows.Forms.Screen.PrimaryScreen.WorkingArea
        Dim img As System.Drawing.Bitmap = New System.Drawing.Bitmap(fullScreen.Width, fullScreen.Height)
        Using g As System.Drawing.Graphics = System.Drawing.Graphics.FromImage(img)
            g.CopyFromScreen(intX, intY, 0, 0, fullScreen.Size)
            img.Save(strOutPutFilePath)

        End Using
        ' The bitmap is created outside the Using block, so it is released here.
        img.Dispose()

        InfoSound(New Uri(Const4CameraSound4Btn))

        ' The saved path becomes the task output before it is sent on.
        VTaskCrabOutputObject = strOutPutFilePath

        TaskCrabSendOuputObject(strOutPutFilePath)

    End Sub

    Private Sub PrintScreen(ByVal intX As Integer, ByVal intY As Integer, intW As Integer, ByVal intH As Integer, ByVal strOutPutFilePath As String)

        Dim fullScreen As System.Drawing.Rectangle = System.Windows.Forms.Screen.PrimaryScreen.WorkingArea
        Dim img As System.Drawing.Bitmap = New System.Drawing.Bitmap(fullScreen.Width, fullScreen.Height)
        Using g As System.Drawing.Graphics = System.Drawing.Graphics.FromImage(img)
            g.CopyFromScreen(Me.Left, Me.Top, 0, 0, fullScreen.Size)
            img.Save(strOutPutFilePath)

        End Using
        img.Dispose()

        ' Both task list paths must exist in the config document, because SelectSingleNode gives
        ' Nothing otherwise and the casts and ChildNodes calls that follow depend on them.
        Dim xeTaskRunningList As XmlElement = XmlDoc4UserConfig.DocumentElement.SelectSingleNode("/AppUserConofig/MainWinUI/TaskManagerBar/TaskRunningList")

        If xeTaskRunningList.ChildNodes.Count = 0 Then
            '这是大网事故的处理：
            showDebug("当前无在处理的任务")

        Else
            ' The newest running task is taken as the one this capture finishes.
            Dim TaskNow As XmlElement = xeTaskRunningList.LastChild

            TaskNow.SetAttribute("Status", "Done")
            TaskNow.SetAttribute("Progress", "100")

            Dim xeTaskDoneList As XmlElement = XmlDoc4UserConfig.DocumentElement.SelectSingleNode("/AppUserConofig/MainWinUI/TaskManagerBar/TaskDoneList")
            '加入到任务完成列表当中
            xeTaskDoneList.PrependChild(TaskNow)

            Dim intAllowedTaskCount As Integer = CInt(xeTaskDoneList.GetAttribute("MaxTaskNumber"))
            ' Trims while the done list is over MaxTaskNumber, dropping the last child, the
            ' oldest. Example: MaxTaskNumber 5, the sixth prepend gives 6 children, and
            ' one is removed. MaxTaskNumber must be numeric, because CInt throws on a non-numeric
            ' attribute.
            While xeTaskDoneList.ChildNodes.Count > intAllowedTaskCount AndAlso xeTaskDoneList.HasChildNodes
                Dim xeLastTask As XmlElement = xeTaskDoneList.LastChild
                xeTaskDoneList.RemoveChild(xeLastTask)
            End While
        End If

        If Not VTaskCrabOutputObject Is Nothing Then
            TaskCrabSendOuputObject(VTaskCrabOutputObject)
        End If
        DealWithTheTasksList()


    End Sub

    Private Sub Btn4Exit_Click(sender As Object, e As RoutedEventArgs) Handles Btn4Exit.Click


        Dim gAction As globAction4OneMsg


        gAction = Application.Current.Resources("TestAction")

        Me.Close()
    End Sub


    Sub On_Action4OneMsgReportT(Sender As IOneCancer, OneMsg As OneMsgEventArgs)
        MsgBox("hello me!")
    End Sub
End Class
