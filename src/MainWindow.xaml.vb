' Holds the main window's state as private fields: data tables, file and thumbnail lists, capture
' output type lists, adorner layers and their handlers, drag flags with anchor points, and
' dispatcher timers. The class derives from Window and implements INotifyPropertyChanged and
' IOneCancer, so it must supply the PropertyChanged event and IOneCancer's members. Only four
' fields get initial values. Every other reference field starts as Nothing, each Boolean as False
' and each number or Point at zero, so code must assign a field before reading it.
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
    ''' ListDictionary is a linked list behind IDictionary, so each lookup scans its entries one by
    ''' one; it suits a small number of entries.
    ''' </summary>
    Private 系统外部设备队列 As System.Collections.Specialized.ListDictionary

    ''' <summary>
    ''' As a Const it is fixed at compile time and shared by every instance, so it cannot vary per
    ''' window.
    ''' </summary>
    Private Const Cst_V_当前目录 As String = "当前目录"

    Private dt参数属性表 As DataTable


    ''' <summary>
    ''' Unlike my同事List below, this list is not created with the window and stays Nothing until
    ''' assigned.
    ''' </summary>
    Private myMasterList As List(Of String)

    ''' <summary>
    ''' Created along with the window, so items can be added without any prior assignment.
    ''' </summary>
    Private my同事List As New List(Of String)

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

    Private Dictionary4AppNoteBook As ResourceDictionary 'must use Import Namespace System.Windows:

    Private AppPublicHorn As System.Media.SoundPlayer

    Private bnlFlag4PublicHorn As Boolean

    Private strProcessExitCode As String

    Private strProcessInstruction As String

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

    Private CenterPoin As Point

    Private bnlOnTurnRightClock As Boolean

    Private pntPreviousLocation4M As Point

    Private ScaleXMin As Double

    Private ScaleXFullScreen As Double

    Private ScaleXMax As Double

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

    Private Flag4SubScrIIPositionUpdate As Boolean

    Private pntViewLocalXY4SRX As Point

    ''' <summary>
    ''' A DispatcherTimer raises Tick on the dispatcher thread it was created on, so its handlers
    ''' can touch controls directly; this field is Nothing until a timer is built.
    ''' </summary>
    Private TadjClock As DispatcherTimer

    Private TimeSpan4Skip As Double

    Private TClock As DispatcherTimer

    Private bnlIsForward As Boolean

    ''' <summary>
    ''' One of only two Boolean fields that start True; every other flag here starts False.
    ''' </summary>
    Private bnlFlag4StillNotBegin As Boolean = True

    Private bnlFlag4OSLowThenWin10 As Boolean

    ''' <summary>
    ''' Without assignment this holds DateTime.MinValue, not the current time.
    ''' </summary>
    Private DTZero As DateTime


    Private draggingItem As ListBoxItem

    Private InSourcesOfApp As ObservableCollection(Of Object)

    ''' <summary>
    ''' A CollectionView's Filter takes a Predicate(Of Object), the same type as Filter4FilsInFold,
    ''' so that predicate can be assigned to this view.
    ''' </summary>
    Private FilesListView4OP As CollectionView

    Private bnlFlag4Stop As Boolean

    Private bnlNoCrtThumbnail As Boolean

    Private intFlodFilesCount As Integer

    Private intIndex4FlodFiles As Integer

    Private intFilesNumber4Display As Integer

    Private int动图数4Display As Integer

    Private int图片数4Display As Integer

    Private int视频数4Display As Integer

    Private int音频数4Display As Integer

    Private int文档数4Display As Integer

    Private int其他数4Display As Integer

    Private FileListInFloder As List(Of FileInfo)

    ''' <summary>
    ''' ObservableCollection raises CollectionChanged on each add, remove or replace, which lets
    ''' bound item controls refresh without a manual reset.
    ''' </summary>
    Private FileThumbnailList4Display As ObservableCollection(Of clsFileThumbnailInfo)

    Private FileViewModeList4View As ObservableCollection(Of clsFileThumbnailInfo) 'must use Import Namespace System.Collections.ObjectModel :

    Private bnlJust4SpeedInAddThumbFlod As Boolean

    Private strConstThumbnailPath As String

    Private TTT4ThumbPath As String

    Private TTT4VideoPreViewPath As String

    Private strPath4ThumbPath As String

    Private strFileExtension4ThumbPath As String

    Private bnlSelectedHaveDone As Boolean

    ''' <summary>
    ''' Starts True, so any check of it reads True until code clears it.
    ''' </summary>
    Private bnlFlag4OnInit As Boolean = True

    Private bnlhumbnailOverTime As Boolean

    ''' <summary>
    ''' Constructed with each window instance; RSACryptoServiceProvider implements IDisposable.
    ''' </summary>
    Private rsa As New System.Security.Cryptography.RSACryptoServiceProvider

    Private Filter4FilsInFold As Predicate(Of Object)

    Private preFileType As EnumTFileType

    Private oosTheFileNow As clsOneOnShow

    ''' <summary>
    ''' Holds a Task reference only; it is Nothing until a task is assigned, so waiting on it or
    ''' checking its status before then fails.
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
    ''' Declared without bounds, so the array is Nothing rather than empty until one is assigned.
    ''' </summary>
    Private TempList4gifframe() As BitmapFrame

    Private glbTextEncoding As System.Text.Encoding

    ''' <summary>
    ''' This timer, tmrAVProgress and tmrSubAVProgress are all Nothing until created, so starting or
    ''' stopping one before then throws a NullReferenceException.
    ''' </summary>
    Private tmrUDAVProgress As DispatcherTimer

    Private bnlUDUserIsOn As Boolean

    Private tmrAVProgress As DispatcherTimer

    Private bnlUserIsOn As Boolean

    Private bnlFlag4AVTick As Boolean

    Private tmrSubAVProgress As DispatcherTimer

    Private bnlFlag4SubAVTick As Boolean

    Private bnlSubUserIsOn As Boolean


End Class
