Imports System.IO
Imports System.Text
Imports System.ComponentModel
Imports System.Data.SqlClient
Imports System.Data.Common
Imports System.Collections.Specialized
Imports System.Collections.ObjectModel
Imports System.ComponentModel.ListSortDirection
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Data
Imports System.Windows.Documents
Imports System.Windows.Media.Imaging
Imports System.Media
Imports System.Windows.Controls.Primitives
Imports System.Windows.Media
Imports System.Windows.Media.Animation
Imports System.Windows.Shapes
Imports System.Windows.Automation
Imports System.Windows.Threading
Imports System.Timers
Imports WPFMediaKit.DirectShow.Controls
Imports WPFMediaKit.DirectShow.MediaPlayers

Partial Public Class MainWindow
    Inherits System.Windows.Window
    Implements System.ComponentModel.INotifyPropertyChanged, IOneCancer

    ''' <summary>
    ''' Raised to tell WPF bindings that a property changed. The name in the event args must match
    ''' the property name exactly, or bound controls keep the old value. An empty or Nothing name
    ''' refreshes every binding on this object.
    ''' </summary>
    Public Event PropertyChanged As PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged

    ''' <summary>
    ''' ListDictionary searches keys one by one, so it suits only small counts. Add with a key
    ''' already present throws ArgumentException and a Nothing key throws ArgumentNullException,
    ''' while the indexer setter overwrites silently.
    ''' </summary>
    Private 系统外部设备队列 As System.Collections.Specialized.ListDictionary

    ''' <summary>
    ''' As a Const, the text is fixed at compile time and inlined at each use in this class.
    ''' </summary>
    Private Const Cst_V_当前目录 As String = "当前目录"

    Private dt参数属性表 As DataTable


    ''' <summary>
    ''' List fields are Nothing until created; calling Add or Count before New throws
    ''' NullReferenceException.
    ''' </summary>
    Private myMasterList As List(Of String)

    Private my同事List As List(Of String)

    Private dt指令表 As DataTable

    Private dt词汇表 As DataTable

    Private dt通用表 As DataTable

    Private CVVideoExtender As List(Of String)

    Private VInterTaskCrabIsRunningTask As Boolean

    Private TheFileNowFE As FrameworkElement

    Private bnlSCDirtyFlag4mouse As Boolean

    Private bnlSCDirtyFlag4code As Boolean

    Private bnlCalculateXYWH4Me As Boolean

    Private V截取屏OutputTypes As List(Of String)

    Private CVList截取屏Img2Out As List(Of String)

    Private CVList截取屏Gif2Out As List(Of String)

    Private CVList截取屏Video2Out As List(Of String)

    Private CVList截取屏Audio2Out As List(Of String)

    Private CVList截取屏Txt2Out As List(Of String)

    Private CVList截取屏Other2Out As List(Of String)

    Private CVList截取屏DefTimeLength As List(Of String)

    Private CV截取屏list4MoreFast As List(Of String)

    Private CV截取屏OutItemString As List(Of String)

    ''' <summary>
    ''' The ResourceDictionary indexer returns Nothing for a key that is absent instead of throwing,
    ''' so test the result before casting it.
    ''' </summary>
    Private Dictionary4AppNoteBook As ResourceDictionary 'must use Import Namespace System.Windows:

    ''' <summary>
    ''' SoundPlayer plays only WAV data. Play returns at once and plays on a new thread, while
    ''' PlaySync blocks the caller until the sound ends. It is a Component, so Dispose releases it.
    ''' </summary>
    Private AppPublicHorn As System.Media.SoundPlayer

    Private bnlFlag4PublicHorn As Boolean

    Private strProcessExitCode As String

    Private strProcessInstruction As String

    ''' <summary>
    ''' AdornerLayer.GetAdornerLayer returns Nothing when no AdornerDecorator sits above the
    ''' element; a Window supplies one through its default template. An adorner must be removed from
    ''' the same layer it was added to.
    ''' </summary>
    Private alSingle As AdornerLayer

    Private FileSelectedAdornerT As AdornerLayer

    Private adrDisplayAreaAdorner4Video As AdornerLayer

    Private adrDisplayAreaAdorner4Image As AdornerLayer

    Private adrDisplayAreaAdorner4Txt As AdornerLayer

    Private handler4video As ClsDisplayAreaAdorner

    Private handler4image As ClsDisplayAreaAdorner

    Private handler4txt As ClsDisplayAreaAdorner

    Private bnlOnDragDroping4M As Boolean

    Private bnlDrog4JustMove As Boolean

    ''' <summary>
    ''' Point is a structure, so assigning it copies X and Y. Changing a copy never moves the stored
    ''' point.
    ''' </summary>
    Private CenterPoin As Point

    Private bnlOnTurnRightClock As Boolean

    Private pntPreviousLocation4M As Point

    ''' <summary>
    ''' These start at 0.0 until assigned. Used as a scale factor before being set, 0 collapses the
    ''' view to nothing, and a negative value mirrors it.
    ''' </summary>
    Private ScaleXMin As Double

    Private ScaleXFullScreen As Double

    Private ScaleXMax As Double

    ''' <summary>
    ''' Vector is a structure and is copied on assignment, like Point.
    ''' </summary>
    Private startVector As System.Windows.Vector

    Private pntViewLocalXY As Point

    Private pntWinLocalXY As Point

    Private bnlOnDragDroping4W As Boolean

    Private pntPreviousLocation4W As Point

    Private bnlDrog4JustMoveW As Boolean

    Private bnlOnDragDroping4SR As Boolean

    Private pntViewLocalXY4SR As Point

    Private bnlOnDragDroping4USBC As Boolean

    Private pntViewLocalXY4USBC As Point


    Private bnlOnDragDroping4TaskCrab As Boolean

    Private pntViewLocalXY4TaskCrab As Point

    Private intWaitingTaskListMaxNumber As Integer

    Private bnlOnDragDroping4SubScreenII As Boolean

    Private pntViewLocalXY4SubScreenII As Point

    Private Flag4SubScrIIUserIsOn As Boolean

    Private pntViewLocalXY4SRX As Point

    ''' <summary>
    ''' DispatcherTimer raises Tick on the UI thread, so handlers may touch controls directly. A
    ''' slow handler delays later ticks rather than overlapping them. The timer keeps firing, and
    ''' keeps its handler's object reachable, until Stop is called.
    ''' </summary>
    Private TadjClock As DispatcherTimer

    Private TimeSpan4Skip As Double

    ''' <summary>
    ''' The same DispatcherTimer rules apply here: ticks on the UI thread, never overlapping, until
    ''' Stop.
    ''' </summary>
    Private TClock As DispatcherTimer

    Private bnlIsForward As Boolean

    Private bnlFlag4StillNotBegin As Boolean

    Private bnlFlag4OSLowThenWin10 As Boolean

    ''' <summary>
    ''' Starts as DateTime.MinValue until assigned.
    ''' </summary>
    Private DTZero As DateTime


    ''' <summary>
    ''' A ListBoxItem is the generated container, not the bound item. With UI virtualization the
    ''' container can be dropped or reused for another item after scrolling, so keep the data item
    ''' when it must outlive the drag.
    ''' </summary>
    Private draggingItem As ListBoxItem

    ''' <summary>
    ''' ObservableCollection raises CollectionChanged on the thread that changes it. While it is
    ''' bound to a control, add and remove items only on the UI thread, or WPF throws
    ''' NotSupportedException.
    ''' </summary>
    Private InSourcesOfApp As ObservableCollection(Of Object)

    ''' <summary>
    ''' A CollectionView shows the source through its own Filter, sort and group descriptions. The
    ''' underlying collection keeps its order and contents, so an index in the view need not match
    ''' an index in the source.
    ''' </summary>
    Private FilesListView4OP As CollectionView

    Private bnlFlag4Stop As Boolean

    Private bnlNoCrtThumbnail As Boolean

    ''' <summary>
    ''' Visual Basic checks Integer overflow by default, so counting past Integer.MaxValue
    ''' (2147483647) throws OverflowException instead of wrapping.
    ''' </summary>
    Private intFlodFilesCount As Integer

    Private intIndex4FlodFiles As Integer

    Private intFilesNumber4Display As Integer

    Private int动图数4Display As Integer

    Private int图片数4Display As Integer

    Private int视频数4Display As Integer

    Private int音频数4Display As Integer

    Private int文档数4Display As Integer

    Private int其他数4Display As Integer

    ''' <summary>
    ''' FileInfo caches size, times and attributes at first read. After the file changes on disk,
    ''' call Refresh, or the old values come back.
    ''' </summary>
    Private FileListInFloder As List(Of FileInfo)

    ''' <summary>
    ''' While bound, change this collection only on the UI thread, because CollectionChanged is
    ''' raised on the changing thread.
    ''' </summary>
    Private FileThumbnailList4Display As ObservableCollection(Of clsFileThumbnailInfo)

    ''' <summary>
    ''' Like the thumbnail list, change this collection only on the UI thread while it is bound.
    ''' </summary>
    Private FileViewModeList4View As ObservableCollection(Of clsFileThumbnailInfo) 'must use Import Namespace System.Collections.ObjectModel :

    Private bnlJust4SpeedInAddThumbFlod As Boolean

    Private strConstThumbnailPath As String

    Private TTT4ThumbPath As String

    Private TTT4VideoPreViewPath As String

    Private strPath4ThumbPath As String

    Private strFileExtension4ThumbPath As String

    Private bnlSelectedHaveDone As Boolean

    Private bnlFlag4OnInit As Boolean

    Private bnlhumbnailOverTime As Boolean

    ''' <summary>
    ''' RSACryptoServiceProvider is IDisposable and holds a native key handle. With PKCS#1 v1.5
    ''' padding, Encrypt accepts at most key size / 8 - 11 bytes: 128 - 11 = 117 bytes for a
    ''' 1024-bit key. Longer input throws CryptographicException.
    ''' </summary>
    Private rsa As System.Security.Cryptography.RSACryptoServiceProvider

    ''' <summary>
    ''' Has the Predicate(Of Object) shape that CollectionView.Filter takes, and returning False
    ''' hides the item. The view re-runs the predicate only on Refresh, so changing the criteria it
    ''' reads has no visible effect until Refresh is called.
    ''' </summary>
    Private Filter4FilsInFold As Predicate(Of Object)

    Private preFileType As EnumTFileType

    Private oosTheFileNow As clsOneOnShow

    ''' <summary>
    ''' A Task that faults and is never awaited, waited on or inspected loses its exception silently
    ''' on .NET Framework 4.5 and later. Read Exception or add a continuation to see failures.
    ''' </summary>
    Private MainwinsTaskManager As Task

    Private T4min2sec As Double

    Private TRatio4VideoPreviw As Double

    Private bnlOnDraging4FrameworkElement As Boolean

    Private pntPointLocalXY4FrameworkElement As Point

    Private Temp4FileViewModeItemIndex As Integer

    Private Temp4FileViewModeItemsNumber As Integer

    Private Temp4FileViewModeItem As clsFileThumbnailInfo

    ''' <summary>
    ''' An array field is Nothing until assigned, so test IsNot Nothing before reading Length or
    ''' indexing.
    ''' </summary>
    Private TempList4gifframe() As BitmapFrame

    ''' <summary>
    ''' The File and StreamReader overloads that take an Encoding throw ArgumentNullException when
    ''' given Nothing, so assign this before any read or write that uses it.
    ''' </summary>
    Private glbTextEncoding As System.Text.Encoding

    ''' <summary>
    ''' The same DispatcherTimer rules apply here: ticks on the UI thread, never overlapping, until
    ''' Stop.
    ''' </summary>
    Private tmrUDAVProgress As DispatcherTimer

    Private bnlUDUserIsOn As Boolean

    ''' <summary>
    ''' The same DispatcherTimer rules apply here: ticks on the UI thread, never overlapping, until
    ''' Stop.
    ''' </summary>
    Private tmrAVProgress As DispatcherTimer

    Private bnlUserIsOn As Boolean

    Private bnlFlag4AVTick As Boolean

    ''' <summary>
    ''' The same DispatcherTimer rules apply here: ticks on the UI thread, never overlapping, until
    ''' Stop.
    ''' </summary>
    Private tmrSubAVProgress As DispatcherTimer

    Private bnlFlag4SubAVTick As Boolean

    Private bnlSubUserIsOn As Boolean

    Friend WithEvents Grid4MainSpace As System.Windows.Controls.Grid
    Friend WithEvents GridSplitter4FileFold As System.Windows.Controls.GridSplitter
    Friend WithEvents TabCtr4UnionView As System.Windows.Controls.TabControl
    ''' <summary>
    ''' Angle is in degrees, and a positive value turns clockwise around CenterX and CenterY.
    ''' </summary>
    Friend WithEvents RotateTF4ViewFlip As System.Windows.Media.RotateTransform
    ''' <summary>
    ''' A ScaleX of -1 mirrors left to right and a ScaleY of -1 flips upside down, both around
    ''' CenterX and CenterY. A factor of 0 collapses the element.
    ''' </summary>
    Friend WithEvents ScaleT4ViewFlip As System.Windows.Media.ScaleTransform
    Friend WithEvents TabItem4UV_Video As System.Windows.Controls.TabItem
    ''' <summary>
    ''' MediaElement obeys Play, Pause, Stop and Position changes from code only while
    ''' LoadedBehavior is Manual. NaturalDuration has no TimeSpan until MediaOpened has fired, so
    ''' read the length there and not right after setting Source.
    ''' </summary>
    Friend WithEvents ME4UDAVPlayNow As System.Windows.Controls.MediaElement
    Friend WithEvents TabItem4UV_Image As System.Windows.Controls.TabItem
    Friend WithEvents Img4UV_SingleImage As System.Windows.Controls.Image
    Friend WithEvents TabItem4UV_Txt As System.Windows.Controls.TabItem
    Friend WithEvents Txt4UV_FileViewer As System.Windows.Controls.FlowDocumentReader
    Friend WithEvents TabItem4UV_Pdf As System.Windows.Controls.TabItem
    Friend WithEvents TabItem4UV_Web As System.Windows.Controls.TabItem
    Friend WithEvents TabItem4UV_MultiPic As System.Windows.Controls.TabItem
    Friend WithEvents Img4MultyPic1 As System.Windows.Controls.Image
    Friend WithEvents Img4MultyPic2 As System.Windows.Controls.Image
    Friend WithEvents Img4MultyPic3 As System.Windows.Controls.Image
    Friend WithEvents Img4MultyPic4 As System.Windows.Controls.Image
    Friend WithEvents TabItem4UV_GifFrame As System.Windows.Controls.TabItem
    Friend WithEvents Img4UV_GifFrame As System.Windows.Controls.Image
    Friend WithEvents TabItem4UV_MultiFile As System.Windows.Controls.TabItem
    Friend WithEvents ListBox4MultiFileShow As System.Windows.Controls.ItemsControl
    Friend WithEvents ListBox4GifFlames As System.Windows.Controls.ListBox
    Friend WithEvents Grid4UBCamera As System.Windows.Controls.Grid
    Friend WithEvents tglBtn4_UBCameraTools As System.Windows.Controls.Primitives.ToggleButton
    Friend WithEvents tglBtn4_UBCameraCfg As System.Windows.Controls.Primitives.ToggleButton
    Friend WithEvents tglBtn4_UBCameraLockLocation As System.Windows.Controls.Primitives.ToggleButton
    Friend WithEvents tglBtn4_UBCameraClose As System.Windows.Controls.Primitives.ToggleButton
    Friend WithEvents VCE4USBCamera As WPFMediaKit.DirectShow.Controls.VideoCaptureElement
    ''' <summary>
    ''' Children of a TransformGroup apply in order, first to last. A rotate followed by a translate
    ''' places the element differently from a translate followed by a rotate, so keep the child
    ''' order when adding or replacing children.
    ''' </summary>
    Friend WithEvents TransformV4 As System.Windows.Media.TransformGroup
    Friend WithEvents stkPanel4USBCameraCfgBoard As System.Windows.Controls.StackPanel
    Friend WithEvents CboBox4USBCameraSources As System.Windows.Controls.ComboBox
    Friend WithEvents stkPanel4USBCameraToolsBoard As System.Windows.Controls.StackPanel
    Friend WithEvents btn4USBCameraResetView As System.Windows.Controls.Button
    Friend WithEvents btn4USBCameraCaptureImage As System.Windows.Controls.Button
    Friend WithEvents Slider4USBCViewRotate As System.Windows.Controls.Slider
    Friend WithEvents myCameraCloneWrap As System.Windows.Controls.ContentControl
    Friend WithEvents Grid4TaskCrab As System.Windows.Controls.Grid
    Friend WithEvents TxtBox4TaskCrabInfoShow As System.Windows.Controls.TextBox
    Friend WithEvents tglBtn4TaskCrabLight As System.Windows.Controls.Primitives.ToggleButton
    Friend WithEvents tglBtn4TaskCrabCounter As System.Windows.Controls.Primitives.ToggleButton
    Friend WithEvents tglBtn4TaskCrabBoardExpand As System.Windows.Controls.Primitives.ToggleButton
    Friend WithEvents tglBtn4_TaskCrabBoardCfg As System.Windows.Controls.Primitives.ToggleButton
    Friend WithEvents tglBtn4_TaskCrabBoardLockLocation As System.Windows.Controls.Primitives.ToggleButton
    Friend WithEvents tglBtn4_TaskCrabBoardClose As System.Windows.Controls.Primitives.ToggleButton
    Friend WithEvents Grid4TaskCrabMainBoard As System.Windows.Controls.Grid
    Friend WithEvents tglBtn4TaskListRunOrHalt As System.Windows.Controls.Primitives.ToggleButton
    Friend WithEvents Btn4StopProcessingTask As System.Windows.Controls.Button
    Friend WithEvents StkPnl4TaskManagerTools As System.Windows.Controls.StackPanel
    Friend WithEvents tglBtn4TaskInfoSoundMute As System.Windows.Controls.Primitives.ToggleButton
    Friend WithEvents btn4ClearTaskCounter As System.Windows.Controls.Button
    Friend WithEvents tglBtn4TaskRunningSyn As System.Windows.Controls.Primitives.ToggleButton
    Friend WithEvents btn4ClearTaskList As System.Windows.Controls.Button
    Friend WithEvents Listbox4TaskCrabOutputPort As System.Windows.Controls.ItemsControl
    Friend WithEvents Slider4TaskCrapOpacity As System.Windows.Controls.Slider
    Friend WithEvents Slider4TaskCrapConfigOpacity As System.Windows.Controls.Slider
    Friend WithEvents tblk4OutputDir2 As System.Windows.Controls.Button
    Friend WithEvents SubScreenII4Show As System.Windows.Controls.StackPanel
    Friend WithEvents MUE4SubSreenII As WPFMediaKit.DirectShow.Controls.MediaUriElement
    Friend WithEvents TransformV4SubSreenII As System.Windows.Media.TransformGroup
    Friend WithEvents tglBtn4_SubSreenIITools As System.Windows.Controls.Primitives.ToggleButton
    Friend WithEvents tglBtn4_SubSreenIICfg As System.Windows.Controls.Primitives.ToggleButton
    Friend WithEvents tglBtn4_SubSreenIILockLocation As System.Windows.Controls.Primitives.ToggleButton
    Friend WithEvents tglBtn4_SubSreenIIClose As System.Windows.Controls.Primitives.ToggleButton
    Friend WithEvents TB4SubScreenIIFileInfo As System.Windows.Controls.TextBlock
    Friend WithEvents Sub_ScreenIIOnFileName As System.Windows.Documents.Run
    Friend WithEvents Sub_ScreenIIOnFileSize As System.Windows.Documents.Run
    Friend WithEvents Sub_ScreenIIOnFileHW As System.Windows.Documents.Run
    Friend WithEvents Sub_ScreenIIOnFileSpan As System.Windows.Documents.Run
    Friend WithEvents Sub_SldII4AVPlayTime As System.Windows.Controls.Slider
    Friend WithEvents Tbtn4Sub_SldIIPlayPause As System.Windows.Controls.Primitives.ToggleButton
    Friend WithEvents Tbtn4SubScrIICycle As System.Windows.Controls.Primitives.ToggleButton
    Friend WithEvents Sld4Sub_SldIISoundValue As System.Windows.Controls.Slider
    Friend WithEvents TxtB4SubSrcIITagSpeedRatio As System.Windows.Controls.TextBlock
    Friend WithEvents TxtRun4SubSrcIISpeedRatio As System.Windows.Documents.Run
    Friend WithEvents Sld4Sub_SldIISpeedRatio As System.Windows.Controls.Slider
    Friend WithEvents stkPanel4Sub_ScreenIIToolsBoard As System.Windows.Controls.StackPanel
    Friend WithEvents btn4Sub_ScreenIIResetView As System.Windows.Controls.Button
    Friend WithEvents btn4Sub_ScreenIILoadFile As System.Windows.Controls.Button
    Friend WithEvents btn4Sub_ScreenIIStop As System.Windows.Controls.Button
    Friend WithEvents Slider4Sub_ScreenIIViewRotate As System.Windows.Controls.Slider
    Friend WithEvents Sub_Screen4Show As System.Windows.Controls.StackPanel
    Friend WithEvents TransformV4SubAV As System.Windows.Media.TransformGroup
    Friend WithEvents TranslateTF4SubAV As System.Windows.Media.TranslateTransform
    Friend WithEvents TB4OutputFileInfo As System.Windows.Controls.TextBlock
    Friend WithEvents Sub_ScreenOnFileName As System.Windows.Documents.Run
    Friend WithEvents Sub_ScreenOnFileSize As System.Windows.Documents.Run
    Friend WithEvents Sub_ScreenOnFileHW As System.Windows.Documents.Run
    Friend WithEvents Sub_ScreenOnFileSpan As System.Windows.Documents.Run
    Friend WithEvents TxtB4WorkOnDone As System.Windows.Controls.TextBlock
    Friend WithEvents ProB4ActionNow As System.Windows.Controls.ProgressBar
    Friend WithEvents TxtB4WorkOnWaiting As System.Windows.Controls.TextBlock
    ''' <summary>
    ''' The same MediaElement rules apply here: Manual LoadedBehavior for code control, and the
    ''' length is known only after MediaOpened.
    ''' </summary>
    Friend WithEvents Sub_ME4AVPlayNow As System.Windows.Controls.MediaElement
    Friend WithEvents Sub_Sld4AVPlayTime As System.Windows.Controls.Slider
    Friend WithEvents Tbtn4BKmusicPlayPause As System.Windows.Controls.Primitives.ToggleButton
    Friend WithEvents Sld4Sub_SoundValue As System.Windows.Controls.Slider
    Friend WithEvents TB4SubScreenConfig As System.Windows.Controls.ToolBar
    Friend WithEvents Btn4SubScrn_ClearCount As System.Windows.Controls.Button
    Friend WithEvents tglBtn4SubScrn_SoundMute As System.Windows.Controls.Primitives.ToggleButton
    Friend WithEvents tglBtn4SubScrn_NoFileInfo As System.Windows.Controls.Primitives.ToggleButton
    Friend WithEvents Sld4Sub_Opacity As System.Windows.Controls.Slider
    Friend WithEvents tglBtn4SubScreen_Close As System.Windows.Controls.Primitives.ToggleButton
    ''' <summary>
    ''' The same MediaElement rules apply here: Manual LoadedBehavior for code control, and the
    ''' length is known only after MediaOpened.
    ''' </summary>
    Friend WithEvents ME4AVPlayNow As System.Windows.Controls.MediaElement
    ''' <summary>
    ''' Child order matters here as well: each transform applies to the result of the ones before
    ''' it.
    ''' </summary>
    Friend WithEvents TransformV4AV As System.Windows.Media.TransformGroup
    Friend WithEvents TranslateTF4AV As System.Windows.Media.TranslateTransform
    Friend WithEvents Img4SingleImage As System.Windows.Controls.Image
    ''' <summary>
    ''' Child order matters here as well: each transform applies to the result of the ones before
    ''' it.
    ''' </summary>
    Friend WithEvents TransformV4Img As System.Windows.Media.TransformGroup
    Friend WithEvents TranslateTF4Img As System.Windows.Media.TranslateTransform
    Friend WithEvents WebTxtFileViewer As System.Windows.Controls.FlowDocumentReader
    Friend WithEvents TransformV4FDR As System.Windows.Media.TransformGroup
    Friend WithEvents TranslateTF4FDR As System.Windows.Media.TranslateTransform
    Friend WithEvents TabCtr4SystemConfigAndTest As System.Windows.Controls.TabControl
    Friend WithEvents TabItem4test As System.Windows.Controls.TabItem
    Friend WithEvents DataGrid4Instruction As System.Windows.Controls.DataGrid
    Friend WithEvents Btn4AddAWord2Instruction As System.Windows.Controls.Button
    Friend WithEvents DataGrid4DeviceWords As System.Windows.Controls.DataGrid
    Friend WithEvents Btn4DelAWord As System.Windows.Controls.Button
    Friend WithEvents Btn4AddACommonality2WordsTable As System.Windows.Controls.Button
    Friend WithEvents DataGrid4DeviceParameter As System.Windows.Controls.DataGrid
    Friend WithEvents Btn4StartANewDevice As System.Windows.Controls.Button
    Friend WithEvents DataGrid4DeviceTable As System.Windows.Controls.DataGrid
    Friend WithEvents Btn4AddANewInstruction As System.Windows.Controls.Button
    Friend WithEvents Btn4RunInstruction As System.Windows.Controls.Button
    Friend WithEvents Btn4DelANewInstruction As System.Windows.Controls.Button
    Friend WithEvents DataGrid4XSpaceTable As System.Windows.Controls.DataGrid
    Friend WithEvents Btn4PacketImport As System.Windows.Controls.Button
    Friend WithEvents Btn4PacketOutport As System.Windows.Controls.Button
    Friend WithEvents Btn4SubADevice As System.Windows.Controls.Button
    Friend WithEvents ComboBox4OneCancerTpye As System.Windows.Controls.ComboBox
    Friend WithEvents hcc4InstructionName As System.Windows.Controls.HeaderedContentControl
    Friend WithEvents TxtBlock4ShowingInstruction As System.Windows.Controls.TextBlock
    Friend WithEvents TBTray4InstructionBuilding As System.Windows.Controls.ToolBarTray
    Friend WithEvents hell1 As System.Windows.Controls.ToolBar
    Friend WithEvents hell2 As System.Windows.Controls.ToolBar
    Friend WithEvents hell3 As System.Windows.Controls.ToolBar
    Friend WithEvents hcc4WordName As System.Windows.Controls.HeaderedContentControl
    Friend WithEvents TxtBlock4ShowingWord As System.Windows.Controls.TextBlock
    Friend WithEvents TBTray4WordBuilding As System.Windows.Controls.ToolBarTray
    Friend WithEvents hell4 As System.Windows.Controls.ToolBar
    Friend WithEvents hcc4WordDescription As System.Windows.Controls.HeaderedContentControl
    Friend WithEvents TxtBox4ShowingWordDes As System.Windows.Controls.TextBox
    Friend WithEvents TabItem4TestCrypto As System.Windows.Controls.TabItem
    Friend WithEvents Button1 As System.Windows.Controls.Button
    Friend WithEvents Button2 As System.Windows.Controls.Button
    Friend WithEvents TxtBox4Password As System.Windows.Controls.TextBox
    Friend WithEvents TxtBox4Salt As System.Windows.Controls.TextBox
    Friend WithEvents TxtBox4Key As System.Windows.Controls.TextBox
    Friend WithEvents TxtBox4IV As System.Windows.Controls.TextBox
    Friend WithEvents TextBlock1 As System.Windows.Controls.TextBlock
    Friend WithEvents TextBlock2 As System.Windows.Controls.TextBlock
    Friend WithEvents TextBlock3 As System.Windows.Controls.TextBlock
    Friend WithEvents TextBlock4 As System.Windows.Controls.TextBlock
    Friend WithEvents TxtBox4Origin As System.Windows.Controls.TextBox
    Friend WithEvents TxtBox4Encryptoed As System.Windows.Controls.TextBox
    Friend WithEvents TxtBox4Decryptoed As System.Windows.Controls.TextBox
    Friend WithEvents Btn4CryptoDS2File As System.Windows.Controls.Button
    Friend WithEvents Btn4DeCryptoFile2DS As System.Windows.Controls.Button
    Friend WithEvents Label2 As System.Windows.Controls.Label
    Friend WithEvents Btn4HardwareSerialNumber As System.Windows.Controls.Button
    Friend WithEvents TxtBox4HardwareSerialNumber As System.Windows.Controls.TextBox
    Friend WithEvents Btn4NewDeEnMachine As System.Windows.Controls.Button
    Friend WithEvents Btn4LoadDeEnMachine As System.Windows.Controls.Button
    Friend WithEvents Btn4RegistrationCode As System.Windows.Controls.Button
    Friend WithEvents TxtBox4RegistrationCode As System.Windows.Controls.TextBox
    Friend WithEvents Btn4PublicKey As System.Windows.Controls.Button
    Friend WithEvents TxtBox4PublicKey As System.Windows.Controls.TextBox
    Friend WithEvents Btn4PrivateKey As System.Windows.Controls.Button
    Friend WithEvents TxtBox4PrivateKey As System.Windows.Controls.TextBox
    Friend WithEvents Btn4VerifyKeyCode As System.Windows.Controls.Button
    Friend WithEvents TxtBox4VerifyKeyCode As System.Windows.Controls.TextBox
    Friend WithEvents test4btn As System.Windows.Controls.Button
    Friend WithEvents Tbtn4Dealing_OthersMsg As System.Windows.Controls.Primitives.ToggleButton
    Friend WithEvents Tbtn4Dealing_Fail_OthersMsg As System.Windows.Controls.Primitives.ToggleButton
    Friend WithEvents Tbtn4InterTask_OthersMsg As System.Windows.Controls.Primitives.ToggleButton
    Friend WithEvents DataGrid4FileExtTable As System.Windows.Controls.DataGrid
    Friend WithEvents Grid4ShowPC_Folds As System.Windows.Controls.Grid
    ''' <summary>
    ''' Starting a storyboard on a property that another storyboard is animating replaces the
    ''' running animation by default (SnapshotAndReplace), continuing from the current value rather
    ''' than jumping.
    ''' </summary>
    Friend WithEvents StoryBoard4FoldsBoardPop As System.Windows.Media.Animation.BeginStoryboard
    Friend WithEvents StoryBoard4FoldsBoardPush As System.Windows.Media.Animation.BeginStoryboard
    Friend WithEvents ToolBarTray4FolderHandler As System.Windows.Controls.ToolBarTray
    Friend WithEvents ToolBar4StandarBar As System.Windows.Controls.ToolBar
    Friend WithEvents RadB4Locked As System.Windows.Controls.Primitives.ToggleButton
    Friend WithEvents RadB4PopInOut As System.Windows.Controls.Primitives.ToggleButton
    Friend WithEvents RadB4Config As System.Windows.Controls.Primitives.ToggleButton
    Friend WithEvents DockPnl4PCFolds As System.Windows.Controls.StackPanel
    Friend WithEvents TreeView4InSources As System.Windows.Controls.TreeView
    Friend WithEvents treeViewDir As System.Windows.Controls.TreeView
    Friend WithEvents StackPnl4PCFolds As System.Windows.Controls.StackPanel
    Friend WithEvents Tbtn_gif As System.Windows.Controls.Primitives.ToggleButton
    Friend WithEvents Tbtn_SinglePic As System.Windows.Controls.Primitives.ToggleButton
    Friend WithEvents Tbtn_Video As System.Windows.Controls.Primitives.ToggleButton
    Friend WithEvents Tbtn_Audio As System.Windows.Controls.Primitives.ToggleButton
    Friend WithEvents Tbtn_Document As System.Windows.Controls.Primitives.ToggleButton
    Friend WithEvents Tbtn_Others As System.Windows.Controls.Primitives.ToggleButton
    Friend WithEvents Tbtn_CreateContentView As System.Windows.Controls.Button
    Friend WithEvents CaptureElement As WPFMediaKit.DirectShow.Controls.VideoCaptureElement
    Friend WithEvents StkPnl4FilesListConfig As System.Windows.Controls.StackPanel
    Friend WithEvents btn4Sort As System.Windows.Controls.Primitives.ToggleButton
    Friend WithEvents btn4Group As System.Windows.Controls.Primitives.ToggleButton
    Friend WithEvents btn4FoldFilesListStyle As System.Windows.Controls.Primitives.ToggleButton
    Friend WithEvents btn4FileViewMode As System.Windows.Controls.Primitives.ToggleButton
    Friend WithEvents Listbox4FilelistOutputPort As System.Windows.Controls.ItemsControl
    Friend WithEvents GrpBox4FileInfo As System.Windows.Controls.GroupBox
    Friend WithEvents ToolBar4FileInfoStandarBar As System.Windows.Controls.ToolBar
    Friend WithEvents RadB4FileInfoClose As System.Windows.Controls.Primitives.ToggleButton
    Friend WithEvents lbl4FileInfo As System.Windows.Controls.Label
    Friend WithEvents GrpBox4FileInfoXml As System.Windows.Controls.GroupBox
    Friend WithEvents ToolBar4FileInfoXmlStandarBar As System.Windows.Controls.ToolBar
    Friend WithEvents RadB4FileInfoXmlClose As System.Windows.Controls.Primitives.ToggleButton
    Friend WithEvents lbl4FileInfoXML As System.Windows.Controls.Label
    Friend WithEvents com_Country As System.Windows.Controls.ComboBox
    Friend WithEvents com_City As System.Windows.Controls.ComboBox
    Friend WithEvents btn4testXML As System.Windows.Controls.Button
    Friend WithEvents ListBox4FoldFiles As System.Windows.Controls.ListBox
    Friend WithEvents HCC4WaterMarkBoard As System.Windows.Controls.StackPanel
    Friend WithEvents grid4WaterMarkView As System.Windows.Controls.Grid
    Friend WithEvents Img4WaterMarkA As System.Windows.Controls.Image
    Friend WithEvents txtBlock4WaterMarkA As System.Windows.Controls.TextBox
    Friend WithEvents grid4PointLine As System.Windows.Controls.Grid
    Friend WithEvents LineTempt As System.Windows.Shapes.Line
    Friend WithEvents tglButton4ShowWMPar As System.Windows.Controls.Primitives.ToggleButton
    Friend WithEvents grid4WaterMarkParameters As System.Windows.Controls.Grid
    Friend WithEvents tglBtn4WMark_Close As System.Windows.Controls.Primitives.ToggleButton
    Friend WithEvents TB4WaterMarkSelected As System.Windows.Controls.ToolBar
    ''' <summary>
    ''' RadioButtons in the same parent without a GroupName form one group, so checking one unchecks
    ''' the others there.
    ''' </summary>
    Friend WithEvents RadB4TextWaterMarkSeled As System.Windows.Controls.RadioButton
    Friend WithEvents RadB4ImageWaterMarkSeled As System.Windows.Controls.RadioButton
    Friend WithEvents RadB4VideoWaterMarkSeled As System.Windows.Controls.RadioButton
    Friend WithEvents RadB4MasaicSeled As System.Windows.Controls.RadioButton
    Friend WithEvents Bdr4SelectImgLogo As System.Windows.Controls.Border
    Friend WithEvents Img4SelectImgLogo As System.Windows.Controls.Image
    Friend WithEvents TxtBox4SelectTxtLogo As System.Windows.Controls.TextBox
    Friend WithEvents TB4SelectVideoLogo As System.Windows.Controls.TextBlock
    Friend WithEvents TB4WaterMarkInfo As System.Windows.Controls.TextBlock
    Friend WithEvents TxtRun4MC_X As System.Windows.Documents.Run
    Friend WithEvents TxtRun4MC_Y As System.Windows.Documents.Run
    Friend WithEvents TxtRun4MC_W As System.Windows.Documents.Run
    Friend WithEvents TxtRun4MC_H As System.Windows.Documents.Run
    Friend WithEvents Sld4WaterMarkLogoRotate As System.Windows.Controls.Slider
    Friend WithEvents Slider4LogoOpacity As System.Windows.Controls.Slider
    Friend WithEvents Bdr4TxtLogoColor As System.Windows.Controls.Border
    Friend WithEvents btn4TxtLogoColor As System.Windows.Shapes.Rectangle
    Friend WithEvents CmbBox4FontFamily As System.Windows.Controls.ComboBox
    Friend WithEvents Btn4ProcessNowInWm As System.Windows.Controls.Button
    Friend WithEvents tglBtn4ShowTaskListCrab1 As System.Windows.Controls.Primitives.ToggleButton
    Friend WithEvents Grid4VideoPreviewPort As System.Windows.Controls.Grid
    Friend WithEvents ImgBrush4VideoProviewPort As System.Windows.Media.ImageBrush
    Friend WithEvents TextBlk4VideoPreviewTime As System.Windows.Controls.TextBlock
    Friend WithEvents TabCtr4ControlBoard As System.Windows.Controls.TabControl
    Friend WithEvents TabItem4EmptyBoard As System.Windows.Controls.TabItem
    Friend WithEvents TabItem4UDMediaControl As System.Windows.Controls.TabItem
    ''' <summary>
    ''' Slider coerces Value into Minimum..Maximum. Set Maximum to the media length before setting
    ''' Value to a later position, or the value is clipped to the old Maximum.
    ''' </summary>
    Friend WithEvents Sld4UDAVPlayTime As System.Windows.Controls.Slider
    Friend WithEvents TBlck4UDNowTime As System.Windows.Controls.TextBlock
    Friend WithEvents TBlck4UDTotalTime As System.Windows.Controls.TextBlock
    Friend WithEvents Tbtn_UDAVPlay As System.Windows.Controls.Primitives.ToggleButton
    Friend WithEvents BtnUDGoBackward_C0 As System.Windows.Controls.Button
    Friend WithEvents BtnUDGoForward_C0 As System.Windows.Controls.Button
    Friend WithEvents Sld4UDSoundValue As System.Windows.Controls.Slider
    Friend WithEvents Tbtn_UDAVCycle As System.Windows.Controls.Primitives.ToggleButton
    Friend WithEvents Tb4UDLearnEnglishQ As System.Windows.Controls.Primitives.ToggleButton
    Friend WithEvents TxtB4TagRotate_C1 As System.Windows.Controls.TextBlock
    Friend WithEvents Sld4ImageRotate_C1 As System.Windows.Controls.Slider
    Friend WithEvents Btn4CCtrAdd90D_C1 As System.Windows.Controls.Button
    Friend WithEvents Btn4CCtrSub90D_C1 As System.Windows.Controls.Button
    Friend WithEvents Btn4UDResetViewSize_C1 As System.Windows.Controls.Button
    Friend WithEvents tglBtn4CSB_LockUnionView As System.Windows.Controls.Primitives.ToggleButton
    Friend WithEvents TxtB4UDTagSpeedRatio As System.Windows.Controls.TextBlock
    Friend WithEvents TxtRun4UDSpeedRatio As System.Windows.Documents.Run
    Friend WithEvents Sld4UDSpeedRatio As System.Windows.Controls.Slider
    Friend WithEvents TB4ProcessTools As System.Windows.Controls.ToolBar
    Friend WithEvents tglBtn4Snape As System.Windows.Controls.Primitives.ToggleButton
    Friend WithEvents tglBtn4AddWaterMart As System.Windows.Controls.Primitives.ToggleButton
    Friend WithEvents tglBtn4SelectedRegion4UV As System.Windows.Controls.Primitives.ToggleButton
    Friend WithEvents Btn4TurnBlackWhite As System.Windows.Controls.Button
    Friend WithEvents Btn4VolumeAddMore10dB As System.Windows.Controls.Button
    Friend WithEvents TB4ViewFlip As System.Windows.Controls.ToolBar
    ''' <summary>
    ''' These options share a parent, so only one can be checked at a time unless GroupName says
    ''' otherwise.
    ''' </summary>
    Friend WithEvents RadB4Original As System.Windows.Controls.RadioButton
    Friend WithEvents RadB4Updown As System.Windows.Controls.RadioButton
    Friend WithEvents RadB4Leftright As System.Windows.Controls.RadioButton
    Friend WithEvents RadB4Turn90 As System.Windows.Controls.RadioButton
    Friend WithEvents RadB4Turn180 As System.Windows.Controls.RadioButton
    Friend WithEvents RadB4Turn270 As System.Windows.Controls.RadioButton
    Friend WithEvents RadB4Turn360 As System.Windows.Controls.RadioButton
    Friend WithEvents btn4VideoFlipOperation As System.Windows.Controls.Button
    Friend WithEvents TabItem4AudioControl As System.Windows.Controls.TabItem
    Friend WithEvents Sld4AudioTimeLine As System.Windows.Controls.Slider
    Friend WithEvents TBlck4UDNowTime2 As System.Windows.Controls.TextBlock
    Friend WithEvents TBlck4UDTotalTime2 As System.Windows.Controls.TextBlock
    Friend WithEvents Tbtn_UDAVPlay2 As System.Windows.Controls.Primitives.ToggleButton
    Friend WithEvents BtnUDGoBackward_C2 As System.Windows.Controls.Button
    Friend WithEvents BtnUDGoForward_C2 As System.Windows.Controls.Button
    Friend WithEvents Sld4UDSoundValue2 As System.Windows.Controls.Slider
    Friend WithEvents Tbtn_UDAVCycle2 As System.Windows.Controls.Primitives.ToggleButton
    Friend WithEvents TxtB4UDTagSpeedRatio2 As System.Windows.Controls.TextBlock
    Friend WithEvents TxtRun4UDSpeedRatio2 As System.Windows.Documents.Run
    Friend WithEvents Sld4UDSpeedRatio2 As System.Windows.Controls.Slider
    Friend WithEvents TB4ProcessTools2 As System.Windows.Controls.ToolBar
    Friend WithEvents tglBtn4Snape2 As System.Windows.Controls.Primitives.ToggleButton
    Friend WithEvents Btn4VolumeAddMore10dB2 As System.Windows.Controls.Button
    Friend WithEvents TabItem4GifControl As System.Windows.Controls.TabItem
    Friend WithEvents TxtB4TagRotate_C3 As System.Windows.Controls.TextBlock
    Friend WithEvents Sld4ImageRotate_C3 As System.Windows.Controls.Slider
    Friend WithEvents Btn4CCtrAdd90D_C3 As System.Windows.Controls.Button
    Friend WithEvents Btn4CCtrSub90D_C3 As System.Windows.Controls.Button
    Friend WithEvents Btn4ResetViewSize_C3 As System.Windows.Controls.Button
    Friend WithEvents tglBtn4CSB_LockUnionView3 As System.Windows.Controls.Primitives.ToggleButton
    Friend WithEvents BtnUDGoBackward_C3 As System.Windows.Controls.Button
    Friend WithEvents BtnUDGoForward_C3 As System.Windows.Controls.Button
    Friend WithEvents TB4GifViewFlip As System.Windows.Controls.ToolBar
    Friend WithEvents RadB4GifOriginal As System.Windows.Controls.RadioButton
    Friend WithEvents FlipV4GifR0 As System.Windows.Controls.TextBlock
    Friend WithEvents RadB4GifUpdown As System.Windows.Controls.RadioButton
    Friend WithEvents RadB4GifLeftright As System.Windows.Controls.RadioButton
    Friend WithEvents RadB4GifTurn90 As System.Windows.Controls.RadioButton
    Friend WithEvents RadB4GifTurn180 As System.Windows.Controls.RadioButton
    Friend WithEvents RadB4GifTurn270 As System.Windows.Controls.RadioButton
    Friend WithEvents RadB4GifTurn360 As System.Windows.Controls.RadioButton
    Friend WithEvents btn4VideoFlipOperation3 As System.Windows.Controls.Button
    Friend WithEvents tglBtn4ShowGifFrames As System.Windows.Controls.Primitives.ToggleButton
    Friend WithEvents TB4FrameProcessToolsInGIf As System.Windows.Controls.ToolBar
    Friend WithEvents tglBtn4ShowOneFrame As System.Windows.Controls.Primitives.ToggleButton
    Friend WithEvents TB4ProcessToolsInGIf As System.Windows.Controls.ToolBar
    Friend WithEvents tglBtn4SnapeInGif As System.Windows.Controls.Primitives.ToggleButton
    Friend WithEvents tglBtn4AddWaterMartInGif As System.Windows.Controls.Primitives.ToggleButton
    Friend WithEvents tglBtn4SelectedRegion4Gif As System.Windows.Controls.Primitives.ToggleButton
    Friend WithEvents TabItem4PictureControl As System.Windows.Controls.TabItem
    Friend WithEvents TxtB4TagRotate_C2 As System.Windows.Controls.TextBlock
    Friend WithEvents Sld4ImageRotate_C2 As System.Windows.Controls.Slider
    Friend WithEvents Btn4CCtrAdd90D_C2 As System.Windows.Controls.Button
    Friend WithEvents Btn4CCtrSub90D_C2 As System.Windows.Controls.Button
    Friend WithEvents Btn4ResetViewSize_C2 As System.Windows.Controls.Button
    Friend WithEvents tglBtn4CSB_LockUnionView2 As System.Windows.Controls.Primitives.ToggleButton
    Friend WithEvents TxtBlock4auto As System.Windows.Controls.TextBlock
    Friend WithEvents TxtBlock4ShowDelay As System.Windows.Controls.TextBlock
    Friend WithEvents Sld4AutoTimeSpan As System.Windows.Controls.Slider
    Friend WithEvents BtnGoBackward As System.Windows.Controls.Button
    Friend WithEvents BtnGoBackwardFast As System.Windows.Controls.Button
    Friend WithEvents BtnGoForward As System.Windows.Controls.Button
    Friend WithEvents BtnGoForwardFast As System.Windows.Controls.Button
    Friend WithEvents Btn4AutoLeft As System.Windows.Controls.Button
    Friend WithEvents Btn4AutoRight As System.Windows.Controls.Button
    Friend WithEvents Btn4ImageShowMode As System.Windows.Controls.Button
    Friend WithEvents TB4ImgViewFlip As System.Windows.Controls.ToolBar
    Friend WithEvents RadB4ImgOriginal As System.Windows.Controls.RadioButton
    Friend WithEvents FlipV4ImgR0 As System.Windows.Controls.TextBlock
    Friend WithEvents RadB4ImgUpdown As System.Windows.Controls.RadioButton
    Friend WithEvents RadB4ImgLeftright As System.Windows.Controls.RadioButton
    Friend WithEvents RadB4ImgTurn90 As System.Windows.Controls.RadioButton
    Friend WithEvents RadB4ImgTurn180 As System.Windows.Controls.RadioButton
    Friend WithEvents RadB4ImgTurn270 As System.Windows.Controls.RadioButton
    Friend WithEvents RadB4ImgTurn360 As System.Windows.Controls.RadioButton
    Friend WithEvents btn4VideoFlipOperation2 As System.Windows.Controls.Button
    Friend WithEvents TB4ProcessToolsInImg As System.Windows.Controls.ToolBar
    Friend WithEvents tglBtn4SnapeInImg As System.Windows.Controls.Primitives.ToggleButton
    Friend WithEvents tglBtn4AddWaterMartInImg As System.Windows.Controls.Primitives.ToggleButton
    Friend WithEvents tglBtn4SelectedRegion4Img As System.Windows.Controls.Primitives.ToggleButton
    Friend WithEvents tglBtn4Img2Background As System.Windows.Controls.Primitives.ToggleButton
    Friend WithEvents TabItem4MultiPicControl As System.Windows.Controls.TabItem
    Friend WithEvents Btn4MulitImageShowMode As System.Windows.Controls.Button
    Friend WithEvents TabItem4MultiFilesControl As System.Windows.Controls.TabItem
    Friend WithEvents TB4ProcessToolsInMulitFileShow As System.Windows.Controls.ToolBar
    Friend WithEvents CombBox4FileInShowNumber As System.Windows.Controls.ComboBox
    Friend WithEvents ContCon4ViewColum As System.Windows.Controls.ContentControl
    Friend WithEvents ContCon4ViewRow As System.Windows.Controls.ContentControl
    Friend WithEvents BtnUDGoBackward_C4 As System.Windows.Controls.Button
    Friend WithEvents BtnGoBackwardFast_C1 As System.Windows.Controls.Button
    Friend WithEvents BtnUDGoForward_C4 As System.Windows.Controls.Button
    Friend WithEvents BtnGoForwardFast_C1 As System.Windows.Controls.Button
    Friend WithEvents TxtBlock4auto_C1 As System.Windows.Controls.TextBlock
    Friend WithEvents TxtBlock4ShowDelay_C1 As System.Windows.Controls.TextBlock
    Friend WithEvents Sld4AutoTimeSpan_C1 As System.Windows.Controls.Slider
    Friend WithEvents Btn4AutoLeft_C1 As System.Windows.Controls.Button
    Friend WithEvents Btn4AutoRight_C1 As System.Windows.Controls.Button
    Friend WithEvents TabItem4TxtControl As System.Windows.Controls.TabItem
    Friend WithEvents BtnUDGoBackward_C5 As System.Windows.Controls.Button
    Friend WithEvents BtnUDGoForward_C5 As System.Windows.Controls.Button
    Friend WithEvents TabItem4ThreeDTest As System.Windows.Controls.TabItem
    Friend WithEvents TabItem4MediaControl As System.Windows.Controls.TabItem
    ''' <summary>
    ''' Value is clipped to Minimum..Maximum here too, so Maximum must follow the media length
    ''' before any seek is shown.
    ''' </summary>
    Friend WithEvents Sld4AVPlayTime As System.Windows.Controls.Slider
    Friend WithEvents TBlck4NowTime As System.Windows.Controls.TextBlock
    Friend WithEvents TBlck4TotalTime As System.Windows.Controls.TextBlock
    Friend WithEvents Tbtn_AVPlay As System.Windows.Controls.Primitives.ToggleButton
    Friend WithEvents BtnGoBackward_C0 As System.Windows.Controls.Button
    Friend WithEvents BtnGoForward_C0 As System.Windows.Controls.Button
    Friend WithEvents Cnv4MediaOperations As System.Windows.Controls.Canvas
    Friend WithEvents Sld4SoundValue As System.Windows.Controls.Slider
    Friend WithEvents Btn4TestFullScreen As System.Windows.Controls.Button
    Friend WithEvents Tbtn_AVCycle As System.Windows.Controls.Primitives.ToggleButton
    Friend WithEvents Tb4LearnEnglishQ As System.Windows.Controls.Primitives.ToggleButton
    Friend WithEvents Btn4ResetViewSize_C1 As System.Windows.Controls.Button
    Friend WithEvents TxtB4TagSpeedRatio As System.Windows.Controls.TextBlock
    Friend WithEvents TxtRun4SpeedRatio As System.Windows.Documents.Run
    Friend WithEvents Sld4SpeedRatio As System.Windows.Controls.Slider
    Friend WithEvents btn_AVSnapePic As System.Windows.Controls.Button
    Friend WithEvents btn_AVSnapeGif As System.Windows.Controls.Primitives.ToggleButton
    Friend WithEvents Cnv4MediaProcessing As System.Windows.Controls.Canvas
    Friend WithEvents ChkBox4Mult_C1 As System.Windows.Controls.CheckBox
    Friend WithEvents TB4InputDir_C1 As System.Windows.Controls.TextBlock
    Friend WithEvents btn4StopQuit As System.Windows.Controls.Button
    Friend WithEvents TB4OutputDir_C1 As System.Windows.Controls.TextBlock
    Friend WithEvents tblk4OutputDir_C1 As System.Windows.Documents.Run
    Friend WithEvents DockPnl4InfoShow As System.Windows.Controls.DockPanel
    Friend WithEvents INFTrFGrp4ST As System.Windows.Media.TransformGroup
    Friend WithEvents INFTranslateTF4ME As System.Windows.Media.TranslateTransform
    Friend WithEvents TxtBox4InfoShow As System.Windows.Controls.TextBox
    Friend WithEvents TabCtr4ConfigBoard As System.Windows.Controls.TabControl
    Friend WithEvents CFGTrFGrp4ST As System.Windows.Media.TransformGroup
    Friend WithEvents CFGTranslateTF4ME As System.Windows.Media.TranslateTransform
    Friend WithEvents Btn4HalfNumberOfFileList As System.Windows.Controls.Button
    Friend WithEvents Grid4RegionSelected As System.Windows.Controls.Grid
    Friend WithEvents tglBtn4_RegionSelectedCfg As System.Windows.Controls.Primitives.ToggleButton
    Friend WithEvents tglBtn4_RegionSelectedLockLocation As System.Windows.Controls.Primitives.ToggleButton
    Friend WithEvents tglBtn4_RegionSelectedClose As System.Windows.Controls.Primitives.ToggleButton
    Friend WithEvents Btn4RSProcessNow As System.Windows.Controls.Button
    Friend WithEvents tglBtn4ShowTaskListCrab2 As System.Windows.Controls.Primitives.ToggleButton
    Friend WithEvents tglButton4ShowRSPar As System.Windows.Controls.Primitives.ToggleButton
    Friend WithEvents grid4SRParameters As System.Windows.Controls.StackPanel
    Friend WithEvents TextBlk4ShowTooltip As System.Windows.Controls.TextBlock
    Friend WithEvents TB4RegionSelectedFun As System.Windows.Controls.StackPanel
    Friend WithEvents RadB4RSEraseWaterMark As System.Windows.Controls.RadioButton
    Friend WithEvents RadB4OAddMosac As System.Windows.Controls.RadioButton
    Friend WithEvents RadB4OAddMosacOutSide As System.Windows.Controls.RadioButton
    Friend WithEvents RadB4GaussianBlur As System.Windows.Controls.RadioButton
    Friend WithEvents RadB4GaussianBlurOutSide As System.Windows.Controls.RadioButton
    Friend WithEvents Grid4RSUIParametersBoard As System.Windows.Controls.Grid
    Friend WithEvents StkPanel4RSMosaicParameter As System.Windows.Controls.StackPanel
    Friend WithEvents Slider4RSMosaic As System.Windows.Controls.Slider
    Friend WithEvents StkPanel4RSGaussianParameter As System.Windows.Controls.StackPanel
    Friend WithEvents Slider4RSGaussianSigma As System.Windows.Controls.Slider
    Friend WithEvents Slider4RSGaussianStep As System.Windows.Controls.Slider
    Friend WithEvents stkPanel4RSUICfgBoard As System.Windows.Controls.StackPanel
    Friend WithEvents Slider4RSOpacity As System.Windows.Controls.Slider
    Friend WithEvents Slider4RSConfigOpacity As System.Windows.Controls.Slider
    Friend WithEvents Grid4ClippingScreenBoard As System.Windows.Controls.Grid
    Friend WithEvents tglBtn4CSB_Cfg As System.Windows.Controls.Primitives.ToggleButton
    Friend WithEvents tglBtn4CSB_LockLocation As System.Windows.Controls.Primitives.ToggleButton
    Friend WithEvents tglBtn4CSB_Close As System.Windows.Controls.Primitives.ToggleButton
    Friend WithEvents TB4XYWHRangeSetting As System.Windows.Controls.ToolBar
    Friend WithEvents TxtBox4Pixel_X As System.Windows.Controls.TextBox
    Friend WithEvents TxtBox4Pixel_Y As System.Windows.Controls.TextBox
    Friend WithEvents TxtBox4Pixel_W As System.Windows.Controls.TextBox
    Friend WithEvents TxtBox4Pixel_H As System.Windows.Controls.TextBox
    Friend WithEvents tglBtn4CSB_FullView As System.Windows.Controls.Button
    Friend WithEvents Btn4ProcessNow As System.Windows.Controls.Button
    Friend WithEvents tglBtn4ShowTaskListCrab As System.Windows.Controls.Primitives.ToggleButton
    Friend WithEvents CboBox4CSB_OutType As System.Windows.Controls.ComboBox
    Friend WithEvents tglBtn4CSB_ProcessSelected As System.Windows.Controls.Primitives.ToggleButton
    Friend WithEvents tblk4OutputDir As System.Windows.Controls.Button
    Friend WithEvents StkPanel4TimeSetting As System.Windows.Controls.StackPanel
    Friend WithEvents Grid4TimePointFrame As System.Windows.Controls.Grid
    Friend WithEvents Grid4StartPointFrame As System.Windows.Controls.Grid
    Friend WithEvents tglBtn4StartPointLock As System.Windows.Controls.Primitives.ToggleButton
    Friend WithEvents TxtBox4StartPoint As System.Windows.Controls.TextBox
    Friend WithEvents Grid4EndPointFrame As System.Windows.Controls.Grid
    Friend WithEvents TxtBox4EndPoint As System.Windows.Controls.TextBox
    Friend WithEvents tglBtn4EndPointLock As System.Windows.Controls.Primitives.ToggleButton
    Friend WithEvents TB4TimeRangeLengthSetting As System.Windows.Controls.ToolBar
    Friend WithEvents tglBtn4TimeLengthLock As System.Windows.Controls.Primitives.ToggleButton
    Friend WithEvents TxtBox4SE_Length As System.Windows.Controls.TextBox
    Friend WithEvents CmbBox4DefineTimeLength As System.Windows.Controls.ComboBox
    Friend WithEvents ScrV4AVPlayTime As System.Windows.Controls.ScrollViewer
    Friend WithEvents Sld4TimeRange As System.Windows.Controls.Slider
    Friend WithEvents Tbtn_UDAVPlay_Copy1 As System.Windows.Controls.Primitives.ToggleButton
    Friend WithEvents Btn4SubScale As System.Windows.Controls.Button
    Friend WithEvents Btn4AddScale As System.Windows.Controls.Button
    Friend WithEvents tglBtn4TimeAdjBoardShow As System.Windows.Controls.Primitives.ToggleButton
    Friend WithEvents Btn4AutoSkip1 As System.Windows.Controls.Button
    Friend WithEvents Btn4AdjSkip1 As System.Windows.Controls.Button
    Friend WithEvents Btn4AdjSkip2 As System.Windows.Controls.Button
    Friend WithEvents Btn4AutoSkip2 As System.Windows.Controls.Button
    Friend WithEvents Btn4AutoSkip3 As System.Windows.Controls.Button
    Friend WithEvents Btn4AdjSkip3 As System.Windows.Controls.Button
    Friend WithEvents Btn4AdjSkip4 As System.Windows.Controls.Button
    Friend WithEvents Btn4AutoSkip4 As System.Windows.Controls.Button
    Friend WithEvents Btn4AutoSkip5 As System.Windows.Controls.Button
    Friend WithEvents Btn4AdjSkip5 As System.Windows.Controls.Button
    Friend WithEvents Btn4AdjSkip6 As System.Windows.Controls.Button
    Friend WithEvents Btn4AutoSkip6 As System.Windows.Controls.Button
    Friend WithEvents Btn4AutoSkip7 As System.Windows.Controls.Button
    Friend WithEvents Btn4AdjSkip7 As System.Windows.Controls.Button
    Friend WithEvents Btn4AdjSkip8 As System.Windows.Controls.Button
    Friend WithEvents Btn4AutoSkip8 As System.Windows.Controls.Button
    Friend WithEvents Btn4AutoSkip9 As System.Windows.Controls.Button
    Friend WithEvents Btn4AdjSkip9 As System.Windows.Controls.Button
    Friend WithEvents Btn4AdjSkip10 As System.Windows.Controls.Button
    Friend WithEvents Btn4AutoSkip10 As System.Windows.Controls.Button
    Friend WithEvents TabCtrl4CSMask As System.Windows.Controls.TabControl
    Friend WithEvents TabItem4VideoMask As System.Windows.Controls.TabItem
    Friend WithEvents ChkBox4NoIn As System.Windows.Controls.CheckBox
    Friend WithEvents ChkBox4NoRange As System.Windows.Controls.CheckBox
    Friend WithEvents ChkBox4NoOutDetail As System.Windows.Controls.CheckBox
    Friend WithEvents ChkBox4NoCfgParameterBoard As System.Windows.Controls.CheckBox
    Friend WithEvents ChkBox4NoSaveAs As System.Windows.Controls.CheckBox
    Friend WithEvents ChkBox4NoTimeAdj As System.Windows.Controls.CheckBox
    Friend WithEvents Slider4CSCFGOpacity As System.Windows.Controls.Slider
    Friend WithEvents btn4CSDashType As System.Windows.Controls.Primitives.ToggleButton
    Friend WithEvents Bdr4CSRectColor As System.Windows.Controls.Border
    Friend WithEvents btn4CSRectColor As System.Windows.Shapes.Rectangle
    Friend WithEvents TabItem4PictureMask As System.Windows.Controls.TabItem
    Friend WithEvents TetBlock4GreenScreenFile As System.Windows.Controls.TextBlock
    Friend WithEvents tblk4GSreenFile As System.Windows.Documents.Run
    Friend WithEvents TbCtrl4Output As System.Windows.Controls.TabControl
    Friend WithEvents TabItem4IMG2IMG As System.Windows.Controls.TabItem
    Friend WithEvents TabItem4GIF2GIF As System.Windows.Controls.TabItem
    Friend WithEvents ChkBox4GifOutputGIfScale As System.Windows.Controls.CheckBox
    Friend WithEvents TxtBox4GIFOutputGIFScale As System.Windows.Controls.TextBox
    Friend WithEvents Sld4GIFOutputGIFScale As System.Windows.Controls.Slider
    Friend WithEvents TabItem4GIF2Video As System.Windows.Controls.TabItem
    Friend WithEvents ChkBox4GifOutputVIDEOScale As System.Windows.Controls.CheckBox
    Friend WithEvents TxtBox4GIFOutputVIDEOScale As System.Windows.Controls.TextBox
    Friend WithEvents Sld4GIFOutputVIDEOScale As System.Windows.Controls.Slider
    Friend WithEvents CboBox4GIFOutputVideoFormat As System.Windows.Controls.ComboBox
    Friend WithEvents TabItem4Video2IMG As System.Windows.Controls.TabItem
    Friend WithEvents TabItem4Video2Frames As System.Windows.Controls.TabItem
    Friend WithEvents ChkBox4OnlyKeyFrame As System.Windows.Controls.CheckBox
    Friend WithEvents TabItem4Video2Gif As System.Windows.Controls.TabItem
    Friend WithEvents ChkBox4OutputScale As System.Windows.Controls.CheckBox
    Friend WithEvents ChkBox4Outputfps As System.Windows.Controls.CheckBox
    Friend WithEvents ChkBox4BestDetail As System.Windows.Controls.CheckBox
    Friend WithEvents TxtBox4OutputScale As System.Windows.Controls.TextBox
    Friend WithEvents Sld4OutputScale As System.Windows.Controls.Slider
    Friend WithEvents TxtBox4Outputfps As System.Windows.Controls.TextBox
    Friend WithEvents Sld4Outputfps As System.Windows.Controls.Slider
    Friend WithEvents Label5 As System.Windows.Controls.Label
    Friend WithEvents TabItem4Video2Audio As System.Windows.Controls.TabItem
    Friend WithEvents CboBox4AudioFormat As System.Windows.Controls.ComboBox
    Friend WithEvents TabItem4Video2Video As System.Windows.Controls.TabItem
    Friend WithEvents ChkBox4VOutputScale As System.Windows.Controls.CheckBox
    Friend WithEvents TxtBox4VOutputScale As System.Windows.Controls.TextBox
    Friend WithEvents SldVOutputScale As System.Windows.Controls.Slider
    Friend WithEvents CboBox4VideoFormat As System.Windows.Controls.ComboBox
    Friend WithEvents TextBlock2v As System.Windows.Controls.TextBlock
    Friend WithEvents Label6 As System.Windows.Controls.Label
    Friend WithEvents TxtBox4VOutputScaleH As System.Windows.Controls.TextBox
    Friend WithEvents SldVOutputScaleH As System.Windows.Controls.Slider
    Friend WithEvents Label7 As System.Windows.Controls.Label
    Friend WithEvents TabItem4Audio2Audio As System.Windows.Controls.TabItem
    Friend WithEvents TabItem4Audio2Voice As System.Windows.Controls.TabItem
    Friend WithEvents TabItem4TXT2TXT As System.Windows.Controls.TabItem
    Friend WithEvents TabItem4EmptyOut As System.Windows.Controls.TabItem
    Friend WithEvents Grid4SystemConfigBoard As System.Windows.Controls.Grid
    Friend WithEvents tglBtn4SCSB_Close As System.Windows.Controls.Primitives.ToggleButton
    Friend WithEvents btn4RegisterSoftware As System.Windows.Controls.Button
    Friend WithEvents btn4TestCodecPack As System.Windows.Controls.Button
    Friend WithEvents tglBtn4CardOnView As System.Windows.Controls.Primitives.ToggleButton
    Friend WithEvents tglBtn4EncodeInstall As System.Windows.Controls.Primitives.ToggleButton
    Friend WithEvents Sld4SystemConfigBoardOpacity As System.Windows.Controls.Slider
    Friend WithEvents TxtBlock4auto1 As System.Windows.Controls.TextBlock
    Friend WithEvents Sld4MidOpacity As System.Windows.Controls.Slider
    Friend WithEvents tglBtn4NextOnClick As System.Windows.Controls.CheckBox
    Friend WithEvents tblk4OutputDir3 As System.Windows.Controls.Button
    Friend WithEvents Grid4CenterCtrBoard As System.Windows.Controls.Grid
    Friend WithEvents BeginSB4PopOutCCB As System.Windows.Media.Animation.BeginStoryboard
    Friend WithEvents BeginSB4PushInCCB As System.Windows.Media.Animation.BeginStoryboard
    Friend WithEvents tglBtn4CCB_Cfg As System.Windows.Controls.Primitives.ToggleButton
    Friend WithEvents Grid4ShowMainCode As System.Windows.Controls.Grid
    Friend WithEvents ToolBarTray4CenterCtrFolderHandler As System.Windows.Controls.ToolBarTray
    Friend WithEvents ToolBar4CenterCtrStandarBar As System.Windows.Controls.ToolBar
    Friend WithEvents RadB4CenterCtrLocked As System.Windows.Controls.Primitives.ToggleButton
    Friend WithEvents RadB4CenterCtrPopInOut As System.Windows.Controls.Primitives.ToggleButton
    Friend WithEvents RadB4CenterCtrConfig As System.Windows.Controls.Primitives.ToggleButton
    Friend WithEvents Btn4ChangeLanguage As System.Windows.Controls.Button
    Friend WithEvents Btn4ResetViewSize As System.Windows.Controls.Button
    Friend WithEvents tglBtn4MainScreen As System.Windows.Controls.Primitives.ToggleButton
    Friend WithEvents tglBtn4PopDir As System.Windows.Controls.Primitives.ToggleButton
    Friend WithEvents tglBtn4FilesLst As System.Windows.Controls.Primitives.ToggleButton
    Friend WithEvents tglBtn4InfoLst As System.Windows.Controls.Primitives.ToggleButton
    Friend WithEvents tglBtn4FileInfo As System.Windows.Controls.Primitives.ToggleButton
    Friend WithEvents tglBtn4Help As System.Windows.Controls.Primitives.ToggleButton
    Friend WithEvents tglBtn4FileInfoXml As System.Windows.Controls.Primitives.ToggleButton
    Friend WithEvents tglBtn4CtlBoard As System.Windows.Controls.Primitives.ToggleButton
    Friend WithEvents tglBtn4SysConfigBoard As System.Windows.Controls.Primitives.ToggleButton
    Friend WithEvents tglBtn4ConfigBoard As System.Windows.Controls.Primitives.ToggleButton
    Friend WithEvents tglBtn4MainCtrlBoard As System.Windows.Controls.Primitives.ToggleButton
    Friend WithEvents tglBtn4FramesLst As System.Windows.Controls.Primitives.ToggleButton
    Friend WithEvents tglBtn4SysAndTest As System.Windows.Controls.Primitives.ToggleButton
    Friend WithEvents tglBtn4AutoAdjView As System.Windows.Controls.Primitives.ToggleButton
    Friend WithEvents tglBtn4SnapBoard As System.Windows.Controls.Primitives.ToggleButton
    Friend WithEvents tglBtn4SubScreen As System.Windows.Controls.Primitives.ToggleButton
    Friend WithEvents tglBtn4Camera As System.Windows.Controls.Primitives.ToggleButton
    Friend WithEvents tglBtn4TaskCrab As System.Windows.Controls.Primitives.ToggleButton
    Friend WithEvents tglBtn4SubScreenII As System.Windows.Controls.Primitives.ToggleButton
    Friend WithEvents tglBtn4SelectedRegion As System.Windows.Controls.Primitives.ToggleButton
    Friend WithEvents tglBtn4Reset As System.Windows.Controls.Button
    Friend WithEvents tglBtn4WaterMarkRegion As System.Windows.Controls.Primitives.ToggleButton
    Friend WithEvents btn4AddWaterMart As System.Windows.Controls.Button
    Friend WithEvents Btn4Cut As System.Windows.Controls.Button
    Friend WithEvents Btn4Exit As System.Windows.Controls.Button

End Class
