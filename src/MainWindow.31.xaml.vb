Imports System.ComponentModel

Imports System.Security.Cryptography
Imports System.Runtime.InteropServices.Marshal
Imports System.Management
Imports System.Xml.XPath
Imports System.Media
Imports System.Runtime.Serialization.Formatters.Binary
Imports System.Windows.Media.Animation
Imports System.ComponentModel.BackgroundWorker
Imports System.Windows.Threading
Imports System.Windows.Media.Media3D
Imports System.Threading.Thread
Imports System.Globalization.CultureInfo
Imports WPFMediaKit
Imports System.Windows.Media.Animation.AnimationTimeline
Imports System.Windows.Media.Animation.Clock
Imports System.CodeDom
Imports System.Management.ManagementClass
Imports System.Data.DataTable
Imports System.Windows


Partial Public Class MainWindow : Inherits Window : Implements IOneCancer, INotifyPropertyChanged, System.Windows.Markup.IComponentConnector

    ''' <summary>
    ''' Every field here is declared WithEvents, so VB compiles it into a property. That property's
    ''' setter detaches any Handles-clause handlers from the old object and attaches them to the new
    ''' one. Handlers written elsewhere in the class as "Handles Grid4MainSpace.Something" are wired
    ''' at the moment Connect assigns the field. They are moved again if code later assigns a
    ''' different Grid to the same field.
    ''' </summary>
    Friend WithEvents Grid4MainSpace As System.Windows.Controls.Grid
    ''' <summary>
    ''' A GridSplitter resizes the rows or columns on either side of it by rewriting their
    ''' RowDefinition or ColumnDefinition sizes. Code that also sets those sizes overwrites what the
    ''' user dragged, and a later user drag overwrites what code set.
    ''' </summary>
    Friend WithEvents GridSplitter4FileFold As System.Windows.Controls.GridSplitter
    ''' <summary>
    ''' A TabControl puts only the selected TabItem's content into the visual tree. Elements on an
    ''' unselected tab are still created and connected, but they report ActualWidth and ActualHeight
    ''' of 0 and have not raised Loaded until their tab is selected. Measurements taken from them
    ''' before then read as zero.
    ''' </summary>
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
    ''' <summary>
    ''' Setting IsSelected on a TabItem and setting SelectedItem or SelectedIndex on its TabControl
    ''' stay in step. Any of the three switches the page shown in TabCtr4UnionView, and the others
    ''' follow.
    ''' </summary>
    Friend WithEvents TabItem4UV_Video As System.Windows.Controls.TabItem
    ''' <summary>
    ''' MediaElement obeys Play, Pause, Stop and Position changes from code only while
    ''' LoadedBehavior is Manual. NaturalDuration has no TimeSpan until MediaOpened has fired, so
    ''' read the length there and not right after setting Source.
    ''' </summary>
    Friend WithEvents ME4UDAVPlayNow As System.Windows.Controls.MediaElement
    Friend WithEvents TabItem4UV_Image As System.Windows.Controls.TabItem
    ''' <summary>
    ''' An Image draws its Source with Stretch Uniform unless the markup says otherwise, so the
    ''' picture keeps its aspect ratio and may leave empty bands beside it. When Source is Nothing
    ''' and no size is set in markup, the Image measures to zero and draws nothing.
    ''' </summary>
    Friend WithEvents Img4UV_SingleImage As System.Windows.Controls.Image
    Friend WithEvents TabItem4UV_Txt As System.Windows.Controls.TabItem
    ''' <summary>
    ''' ViewingMode (page, two pages or scroll) belongs to the FlowDocumentReader, not to the
    ''' FlowDocument in its Document property. Replacing the document therefore keeps the reader's
    ''' current mode.
    ''' </summary>
    Friend WithEvents Txt4UV_FileViewer As System.Windows.Controls.FlowDocumentReader
    Friend WithEvents TabItem4UV_Pdf As System.Windows.Controls.TabItem
    Friend WithEvents TabItem4UV_Web As System.Windows.Controls.TabItem
    Friend WithEvents TabItem4UV_MultiPic As System.Windows.Controls.TabItem
    ''' <summary>
    ''' Img4MultyPic1 to Img4MultyPic4 are four separate Image controls, each with its own Source. A
    ''' slot that is not given a new picture keeps showing whatever it last had until its Source is
    ''' set to Nothing.
    ''' </summary>
    Friend WithEvents Img4MultyPic1 As System.Windows.Controls.Image
    Friend WithEvents Img4MultyPic2 As System.Windows.Controls.Image
    Friend WithEvents Img4MultyPic3 As System.Windows.Controls.Image
    Friend WithEvents Img4MultyPic4 As System.Windows.Controls.Image
    Friend WithEvents TabItem4UV_GifFrame As System.Windows.Controls.TabItem
    Friend WithEvents Img4UV_GifFrame As System.Windows.Controls.Image
    Friend WithEvents TabItem4UV_MultiFile As System.Windows.Controls.TabItem
    ''' <summary>
    ''' This field is typed as ItemsControl, which creates one container per item but keeps no
    ''' selection. Only one of ItemsSource and Items may be in use at a time: adding to Items while
    ''' ItemsSource is set throws InvalidOperationException.
    ''' </summary>
    Friend WithEvents ListBox4MultiFileShow As System.Windows.Controls.ItemsControl
    ''' <summary>
    ''' ListBox4GifFlames is a full ListBox, so SelectedItem and SelectedItems are available on it.
    ''' Under the default SelectionMode of Single, SelectedItems never holds more than one entry,
    ''' whatever the user clicks.
    ''' </summary>
    Friend WithEvents ListBox4GifFlames As System.Windows.Controls.ListBox
    ''' <summary>
    ''' Grid children placed without Grid.Row or Grid.Column all sit in cell 0,0 and overlap. A
    ''' child that comes later in the Children collection draws on top, unless Panel.ZIndex says
    ''' otherwise.
    ''' </summary>
    Friend WithEvents Grid4UBCamera As System.Windows.Controls.Grid
    ''' <summary>
    ''' ToggleButton.IsChecked is a Nullable(Of Boolean). In VB, If on a Nothing value takes the
    ''' Else branch, while CBool on Nothing throws InvalidOperationException. Code that reads these
    ''' toggles has to allow for Nothing even when IsThreeState is False, because code can still
    ''' assign Nothing.
    ''' </summary>
    Friend WithEvents tglBtn4_UBCameraTools As System.Windows.Controls.Primitives.ToggleButton
    Friend WithEvents tglBtn4_UBCameraCfg As System.Windows.Controls.Primitives.ToggleButton
    Friend WithEvents tglBtn4_UBCameraLockLocation As System.Windows.Controls.Primitives.ToggleButton
    Friend WithEvents tglBtn4_UBCameraClose As System.Windows.Controls.Primitives.ToggleButton
    ''' <summary>
    ''' VCE4USBCamera comes from WPFMediaKit, which drives DirectShow. Its members and events are
    ''' those of that library, not those of the framework MediaElement fields in this class.
    ''' </summary>
    Friend WithEvents VCE4USBCamera As WPFMediaKit.DirectShow.Controls.VideoCaptureElement
    ''' <summary>
    ''' Children of a TransformGroup apply in order, first to last. A rotate followed by a translate
    ''' places the element differently from a translate followed by a rotate, so keep the child
    ''' order when adding or replacing children.
    ''' </summary>
    Friend WithEvents TransformV4 As System.Windows.Media.TransformGroup
    ''' <summary>
    ''' A vertical StackPanel measures each child with unlimited height. A child that needs a height
    ''' limit, such as a ScrollViewer or a list, therefore grows to its full content instead of
    ''' scrolling. Wrapping works the same way along the panel's orientation.
    ''' </summary>
    Friend WithEvents stkPanel4USBCameraCfgBoard As System.Windows.Controls.StackPanel
    ''' <summary>
    ''' While nothing is chosen, for example before the source list has been filled, a ComboBox
    ''' reports SelectedIndex -1 and SelectedItem Nothing. Code that reads the chosen source has to
    ''' handle that state.
    ''' </summary>
    Friend WithEvents CboBox4USBCameraSources As System.Windows.Controls.ComboBox
    Friend WithEvents stkPanel4USBCameraToolsBoard As System.Windows.Controls.StackPanel
    Friend WithEvents btn4USBCameraResetView As System.Windows.Controls.Button
    Friend WithEvents btn4USBCameraCaptureImage As System.Windows.Controls.Button
    ''' <summary>
    ''' Slider coerces Value into Minimum..Maximum, and Maximum defaults to 10. If the markup leaves
    ''' that default, an angle of 90 set from code reads back as 10, so the rotation range has to
    ''' come from the markup.
    ''' </summary>
    Friend WithEvents Slider4USBCViewRotate As System.Windows.Controls.Slider
    ''' <summary>
    ''' A UIElement can have only one visual parent. Assigning to Content an element that already
    ''' sits somewhere else in the tree throws InvalidOperationException, so the element must first
    ''' be removed from its old parent.
    ''' </summary>
    Friend WithEvents myCameraCloneWrap As System.Windows.Controls.ContentControl
    Friend WithEvents Grid4TaskCrab As System.Windows.Controls.Grid
    ''' <summary>
    ''' TextBox.Text is one String, so every "Text &amp;=" builds a new string as long as the whole
    ''' log. AppendText adds to the end without going through Text, and ScrollToEnd brings the last
    ''' line into view.
    ''' </summary>
    Friend WithEvents TxtBox4TaskCrabInfoShow As System.Windows.Controls.TextBox
    Friend WithEvents tglBtn4TaskCrabLight As System.Windows.Controls.Primitives.ToggleButton
    Friend WithEvents tglBtn4TaskCrabCounter As System.Windows.Controls.Primitives.ToggleButton
    Friend WithEvents tglBtn4TaskCrabBoardExpand As System.Windows.Controls.Primitives.ToggleButton
    Friend WithEvents tglBtn4_TaskCrabBoardCfg As System.Windows.Controls.Primitives.ToggleButton
    Friend WithEvents tglBtn4_TaskCrabBoardLockLocation As System.Windows.Controls.Primitives.ToggleButton
    Friend WithEvents tglBtn4_TaskCrabBoardClose As System.Windows.Controls.Primitives.ToggleButton
    Friend WithEvents Grid4TaskCrabMainBoard As System.Windows.Controls.Grid
    ''' <summary>
    ''' Checked and Unchecked fire whenever IsChecked changes, including changes made from code.
    ''' Click fires only for user clicks and keyboard activation. A handler tied to Checked
    ''' therefore also runs when code flips this toggle.
    ''' </summary>
    Friend WithEvents tglBtn4TaskListRunOrHalt As System.Windows.Controls.Primitives.ToggleButton
    Friend WithEvents Btn4StopProcessingTask As System.Windows.Controls.Button
    Friend WithEvents StkPnl4TaskManagerTools As System.Windows.Controls.StackPanel
    Friend WithEvents tglBtn4TaskInfoSoundMute As System.Windows.Controls.Primitives.ToggleButton
    Friend WithEvents btn4ClearTaskCounter As System.Windows.Controls.Button
    Friend WithEvents tglBtn4TaskRunningSyn As System.Windows.Controls.Primitives.ToggleButton
    Friend WithEvents btn4ClearTaskList As System.Windows.Controls.Button
    ''' <summary>
    ''' When an ItemsControl is bound to an ObservableCollection, changes to that collection from a
    ''' thread other than the UI thread throw NotSupportedException, unless
    ''' BindingOperations.EnableCollectionSynchronization has been set up for it. Task output added
    ''' from background work must reach the collection through the Dispatcher.
    ''' </summary>
    Friend WithEvents Listbox4TaskCrabOutputPort As System.Windows.Controls.ItemsControl
    ''' <summary>
    ''' Opacity runs from 0, fully transparent, to 1, opaque. An element at 0 still takes part in
    ''' layout and still receives mouse input. Hiding it from input needs IsHitTestVisible False or
    ''' a change of Visibility.
    ''' </summary>
    Friend WithEvents Slider4TaskCrapOpacity As System.Windows.Controls.Slider
    Friend WithEvents Slider4TaskCrapConfigOpacity As System.Windows.Controls.Slider
    Friend WithEvents tblk4OutputDir2 As System.Windows.Controls.Button
    Friend WithEvents SubScreenII4Show As System.Windows.Controls.StackPanel
    Friend WithEvents MUE4SubSreenII As WPFMediaKit.DirectShow.Controls.MediaUriElement
    ''' <summary>
    ''' A TransformGroup is a Freezable. If the markup or any code freezes it, later changes to its
    ''' children throw InvalidOperationException, so transforms that are changed at run time must
    ''' stay unfrozen.
    ''' </summary>
    Friend WithEvents TransformV4SubSreenII As System.Windows.Media.TransformGroup
    Friend WithEvents tglBtn4_SubSreenIITools As System.Windows.Controls.Primitives.ToggleButton
    Friend WithEvents tglBtn4_SubSreenIICfg As System.Windows.Controls.Primitives.ToggleButton
    Friend WithEvents tglBtn4_SubSreenIILockLocation As System.Windows.Controls.Primitives.ToggleButton
    Friend WithEvents tglBtn4_SubSreenIIClose As System.Windows.Controls.Primitives.ToggleButton
    ''' <summary>
    ''' Setting TextBlock.Text replaces all of its Inlines with a single new Run. After that,
    ''' Sub_ScreenIIOnFileName and the other Run fields still point to Run objects that are no
    ''' longer shown, and setting their Text changes nothing on screen.
    ''' </summary>
    Friend WithEvents TB4SubScreenIIFileInfo As System.Windows.Controls.TextBlock
    Friend WithEvents Sub_ScreenIIOnFileName As System.Windows.Documents.Run
    Friend WithEvents Sub_ScreenIIOnFileSize As System.Windows.Documents.Run
    Friend WithEvents Sub_ScreenIIOnFileHW As System.Windows.Documents.Run
    Friend WithEvents Sub_ScreenIIOnFileSpan As System.Windows.Documents.Run
    Friend WithEvents Sub_SldII4AVPlayTime As System.Windows.Controls.Slider
    Friend WithEvents Tbtn4Sub_SldIIPlayPause As System.Windows.Controls.Primitives.ToggleButton
    Friend WithEvents Tbtn4SubScrIICycle As System.Windows.Controls.Primitives.ToggleButton
    ''' <summary>
    ''' MediaElement.Volume, as the MediaElement fields of this class take it, runs from 0 to 1 with
    ''' a default of 0.5. A slider with another range needs scaling: a value of 40 on a 0 to 100
    ''' slider becomes a Volume of 0.4.
    ''' </summary>
    Friend WithEvents Sld4Sub_SldIISoundValue As System.Windows.Controls.Slider
    Friend WithEvents TxtB4SubSrcIITagSpeedRatio As System.Windows.Controls.TextBlock
    Friend WithEvents TxtRun4SubSrcIISpeedRatio As System.Windows.Documents.Run
    ''' <summary>
    ''' MediaElement.SpeedRatio is a Double where 1 is normal speed. For example, 0.5 plays at half
    ''' speed and 2 at double speed.
    ''' </summary>
    Friend WithEvents Sld4Sub_SldIISpeedRatio As System.Windows.Controls.Slider
    Friend WithEvents stkPanel4Sub_ScreenIIToolsBoard As System.Windows.Controls.StackPanel
    Friend WithEvents btn4Sub_ScreenIIResetView As System.Windows.Controls.Button
    Friend WithEvents btn4Sub_ScreenIILoadFile As System.Windows.Controls.Button
    Friend WithEvents btn4Sub_ScreenIIStop As System.Windows.Controls.Button
    Friend WithEvents Slider4Sub_ScreenIIViewRotate As System.Windows.Controls.Slider
    ''' <summary>
    ''' Sub_Screen4Show is a StackPanel, so the same rule applies as for the other panels here: each
    ''' child gets unlimited space along the panel's orientation.
    ''' </summary>
    Friend WithEvents Sub_Screen4Show As System.Windows.Controls.StackPanel
    Friend WithEvents TransformV4SubAV As System.Windows.Media.TransformGroup
    ''' <summary>
    ''' TranslateTransform X and Y are in device-independent units of 1/96 inch. On a 144-dpi
    ''' display, an X of 96 moves the drawing by 144 physical pixels, not 96.
    ''' </summary>
    Friend WithEvents TranslateTF4SubAV As System.Windows.Media.TranslateTransform
    Friend WithEvents TB4OutputFileInfo As System.Windows.Controls.TextBlock
    Friend WithEvents Sub_ScreenOnFileName As System.Windows.Documents.Run
    Friend WithEvents Sub_ScreenOnFileSize As System.Windows.Documents.Run
    Friend WithEvents Sub_ScreenOnFileHW As System.Windows.Documents.Run
    Friend WithEvents Sub_ScreenOnFileSpan As System.Windows.Documents.Run
    Friend WithEvents TxtB4WorkOnDone As System.Windows.Controls.TextBlock
    ''' <summary>
    ''' ProgressBar coerces Value into Minimum..Maximum, so with a Maximum of 100 a Value of 150
    ''' shows as full. While IsIndeterminate is True, Value is not shown at all.
    ''' </summary>
    Friend WithEvents ProB4ActionNow As System.Windows.Controls.ProgressBar
    Friend WithEvents TxtB4WorkOnWaiting As System.Windows.Controls.TextBlock
    ''' <summary>
    ''' The same MediaElement rules apply here: Manual LoadedBehavior for code control, and the
    ''' length is known only after MediaOpened.
    ''' </summary>
    Friend WithEvents Sub_ME4AVPlayNow As System.Windows.Controls.MediaElement
    ''' <summary>
    ''' Slider.Value is a Double, while MediaElement.Position is a TimeSpan, so moving between them
    ''' needs a chosen unit. For example, TimeSpan.FromSeconds(90.5) is one minute, thirty seconds
    ''' and 500 milliseconds.
    ''' </summary>
    Friend WithEvents Sub_Sld4AVPlayTime As System.Windows.Controls.Slider
    Friend WithEvents Tbtn4BKmusicPlayPause As System.Windows.Controls.Primitives.ToggleButton
    Friend WithEvents Sld4Sub_SoundValue As System.Windows.Controls.Slider
    ''' <summary>
    ''' A ToolBar moves items that do not fit into its overflow panel. It also applies its own
    ''' styles to the Buttons, ToggleButtons and CheckBoxes placed in it, so they look different
    ''' from the same controls outside a toolbar.
    ''' </summary>
    Friend WithEvents TB4SubScreenConfig As System.Windows.Controls.ToolBar
    Friend WithEvents Btn4SubScrn_ClearCount As System.Windows.Controls.Button
    Friend WithEvents tglBtn4SubScrn_SoundMute As System.Windows.Controls.Primitives.ToggleButton
    Friend WithEvents tglBtn4SubScrn_NoFileInfo As System.Windows.Controls.Primitives.ToggleButton
    Friend WithEvents Sld4Sub_Opacity As System.Windows.Controls.Slider
    ''' <summary>
    ''' tglBtn4SubScreen_Close is a ToggleButton, not a Button. Once clicked it stays checked until
    ''' code or a second click clears it, which affects the next Checked event it can raise.
    ''' </summary>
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
    ''' <summary>
    ''' Used as a RenderTransform, a TranslateTransform shifts drawing and hit testing but not
    ''' layout, so neighbours keep their places. Used as a LayoutTransform, the translation part is
    ''' ignored.
    ''' </summary>
    Friend WithEvents TranslateTF4AV As System.Windows.Media.TranslateTransform
    ''' <summary>
    ''' A BitmapImage made from a file path with the default cache option can keep that file open
    ''' for as long as it is in use. BitmapCacheOption.OnLoad, set between BeginInit and EndInit,
    ''' reads the file completely at EndInit.
    ''' </summary>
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
    ''' <summary>
    ''' A DataGrid commits cell and row edits to its source only when the edit ends, for example
    ''' when focus leaves the row. With a DataTable view as the source, a value still being typed is
    ''' not yet in the DataRow, so code that reads the table mid-edit sees the old value unless
    ''' CommitEdit runs first.
    ''' </summary>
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
    ''' <summary>
    ''' A HeaderedContentControl keeps Header and Content as two separate values, and either one can
    ''' be any object. Changing one leaves the other as it was.
    ''' </summary>
    Friend WithEvents hcc4InstructionName As System.Windows.Controls.HeaderedContentControl
    Friend WithEvents TxtBlock4ShowingInstruction As System.Windows.Controls.TextBlock
    ''' <summary>
    ''' A ToolBarTray places its ToolBars by their Band and BandIndex values. While IsLocked is
    ''' False, users can drag toolbars between bands, which changes those values at run time.
    ''' </summary>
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
    ''' <summary>
    ''' A TextBox holds only text, so binary data shown in it has to pass through a text encoding
    ''' such as Base64. Base64 turns every 3 bytes into 4 characters: 16 bytes become 24 characters,
    ''' including two padding signs.
    ''' </summary>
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
    ''' <summary>
    ''' A storyboard animation that ends with the default FillBehavior of HoldEnd keeps holding its
    ''' final value. A value set locally on the same property afterwards has no visible effect until
    ''' that animation is removed or replaced.
    ''' </summary>
    Friend WithEvents StoryBoard4FoldsBoardPush As System.Windows.Media.Animation.BeginStoryboard
    Friend WithEvents ToolBarTray4FolderHandler As System.Windows.Controls.ToolBarTray
    Friend WithEvents ToolBar4StandarBar As System.Windows.Controls.ToolBar
    Friend WithEvents RadB4Locked As System.Windows.Controls.Primitives.ToggleButton
    Friend WithEvents RadB4PopInOut As System.Windows.Controls.Primitives.ToggleButton
    Friend WithEvents RadB4Config As System.Windows.Controls.Primitives.ToggleButton
    Friend WithEvents DockPnl4PCFolds As System.Windows.Controls.StackPanel
    Friend WithEvents TreeView4InSources As System.Windows.Controls.TreeView
    ''' <summary>
    ''' TreeView does not virtualize by default. Every TreeViewItem generated from its items is
    ''' created and kept, so a tree with thousands of loaded nodes holds that many containers in
    ''' memory.
    ''' </summary>
    Friend WithEvents treeViewDir As System.Windows.Controls.TreeView
    Friend WithEvents StackPnl4PCFolds As System.Windows.Controls.StackPanel
    ''' <summary>
    ''' Tbtn_gif, Tbtn_SinglePic, Tbtn_Video, Tbtn_Audio, Tbtn_Document and Tbtn_Others are
    ''' ToggleButtons, not RadioButtons. Any number of them can be checked together, and nothing
    ''' here unchecks one when another is checked.
    ''' </summary>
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
    ''' <summary>
    ''' An ItemsControl's default template has no ScrollViewer. Without a template that adds one,
    ''' items beyond its visible area are cut off instead of scrolling.
    ''' </summary>
    Friend WithEvents Listbox4FilelistOutputPort As System.Windows.Controls.ItemsControl
    ''' <summary>
    ''' A GroupBox shows its Header on the frame and has a single Content. Adding several controls
    ''' inside it therefore needs one panel that holds them all.
    ''' </summary>
    Friend WithEvents GrpBox4FileInfo As System.Windows.Controls.GroupBox
    Friend WithEvents ToolBar4FileInfoStandarBar As System.Windows.Controls.ToolBar
    Friend WithEvents RadB4FileInfoClose As System.Windows.Controls.Primitives.ToggleButton
    Friend WithEvents lbl4FileInfo As System.Windows.Controls.Label
    Friend WithEvents GrpBox4FileInfoXml As System.Windows.Controls.GroupBox
    Friend WithEvents ToolBar4FileInfoXmlStandarBar As System.Windows.Controls.ToolBar
    Friend WithEvents RadB4FileInfoXmlClose As System.Windows.Controls.Primitives.ToggleButton
    Friend WithEvents lbl4FileInfoXML As System.Windows.Controls.Label
    ''' <summary>
    ''' When a ComboBox gets a new ItemsSource, it keeps its old SelectedItem only if that item is
    ''' also in the new list. Otherwise SelectedIndex becomes -1. Refilling com_City therefore
    ''' usually clears its selection and raises SelectionChanged.
    ''' </summary>
    Friend WithEvents com_Country As System.Windows.Controls.ComboBox
    Friend WithEvents com_City As System.Windows.Controls.ComboBox
    Friend WithEvents btn4testXML As System.Windows.Controls.Button
    ''' <summary>
    ''' A ListBox virtualizes by default, creating containers only for items near the visible area.
    ''' ItemContainerGenerator.ContainerFromIndex returns Nothing for an item that has been scrolled
    ''' far out of view.
    ''' </summary>
    Friend WithEvents ListBox4FoldFiles As System.Windows.Controls.ListBox
    Friend WithEvents HCC4WaterMarkBoard As System.Windows.Controls.StackPanel
    Friend WithEvents grid4WaterMarkView As System.Windows.Controls.Grid
    Friend WithEvents Img4WaterMarkA As System.Windows.Controls.Image
    Friend WithEvents txtBlock4WaterMarkA As System.Windows.Controls.TextBox
    Friend WithEvents grid4PointLine As System.Windows.Controls.Grid
    ''' <summary>
    ''' A Line's X1, Y1, X2 and Y2 are measured from its own top-left corner, and it draws nothing
    ''' without a Stroke. For example, X1 = 0, Y1 = 0, X2 = 100 and Y2 = 50 draws a diagonal across
    ''' a 100 by 50 area.
    ''' </summary>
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
    ''' <summary>
    ''' A Border takes a single Child. Showing both an image and other content inside
    ''' Bdr4SelectImgLogo needs a panel between them.
    ''' </summary>
    Friend WithEvents Bdr4SelectImgLogo As System.Windows.Controls.Border
    Friend WithEvents Img4SelectImgLogo As System.Windows.Controls.Image
    Friend WithEvents TxtBox4SelectTxtLogo As System.Windows.Controls.TextBox
    Friend WithEvents TB4SelectVideoLogo As System.Windows.Controls.TextBlock
    Friend WithEvents TB4WaterMarkInfo As System.Windows.Controls.TextBlock
    ''' <summary>
    ''' Run.Text is a String, so coordinates must be formatted before they are shown. Formatting
    ''' depends on culture: 12.5 written with the current culture appears as "12,5" where the comma
    ''' is the decimal sign.
    ''' </summary>
    Friend WithEvents TxtRun4MC_X As System.Windows.Documents.Run
    Friend WithEvents TxtRun4MC_Y As System.Windows.Documents.Run
    Friend WithEvents TxtRun4MC_W As System.Windows.Documents.Run
    Friend WithEvents TxtRun4MC_H As System.Windows.Documents.Run
    ''' <summary>
    ''' A RotateTransform turns around its CenterX and CenterY, which default to 0,0, the element's
    ''' top-left corner. Without a centre, a logo rotated by 90 swings out of its place instead of
    ''' turning in place. RenderTransformOrigin of 0.5,0.5 on the element centres the rotation.
    ''' </summary>
    Friend WithEvents Sld4WaterMarkLogoRotate As System.Windows.Controls.Slider
    Friend WithEvents Slider4LogoOpacity As System.Windows.Controls.Slider
    Friend WithEvents Bdr4TxtLogoColor As System.Windows.Controls.Border
    Friend WithEvents btn4TxtLogoColor As System.Windows.Shapes.Rectangle
    ''' <summary>
    ''' Creating a FontFamily from a name that is not installed does not throw. The text silently
    ''' falls back to another font when drawn, so a wrong name from this list only shows up on
    ''' screen.
    ''' </summary>
    Friend WithEvents CmbBox4FontFamily As System.Windows.Controls.ComboBox
    Friend WithEvents Btn4ProcessNowInWm As System.Windows.Controls.Button
    Friend WithEvents tglBtn4ShowTaskListCrab1 As System.Windows.Controls.Primitives.ToggleButton
    Friend WithEvents Grid4VideoPreviewPort As System.Windows.Controls.Grid
    ''' <summary>
    ''' ImageBrush stretches with Fill by default, which distorts a frame whose aspect ratio differs
    ''' from the area being painted. When ImageSource is Nothing, the brush paints nothing.
    ''' </summary>
    Friend WithEvents ImgBrush4VideoProviewPort As System.Windows.Media.ImageBrush
    Friend WithEvents TextBlk4VideoPreviewTime As System.Windows.Controls.TextBlock
    ''' <summary>
    ''' SelectionChanged bubbles, so a ComboBox or ListBox inside any tab raises a SelectionChanged
    ''' that also reaches handlers on TabCtr4ControlBoard. Checking e.OriginalSource against the
    ''' TabControl tells a page switch apart from a selection change inside a page.
    ''' </summary>
    Friend WithEvents TabCtr4ControlBoard As System.Windows.Controls.TabControl
    Friend WithEvents TabItem4EmptyBoard As System.Windows.Controls.TabItem
    Friend WithEvents TabItem4UDMediaControl As System.Windows.Controls.TabItem
    ''' <summary>
    ''' Slider coerces Value into Minimum..Maximum. Set Maximum to the media length before setting
    ''' Value to a later position, or the value is clipped to the old Maximum.
    ''' </summary>
    Friend WithEvents Sld4UDAVPlayTime As System.Windows.Controls.Slider
    ''' <summary>
    ''' TimeSpan custom formats need their colons escaped, as in "hh\:mm\:ss". With that format,
    ''' 3725 seconds shows as 01:02:05. "hh" holds hours within a day, so 90000 seconds shows as
    ''' 01:00:00 because the whole day is dropped.
    ''' </summary>
    Friend WithEvents TBlck4UDNowTime As System.Windows.Controls.TextBlock
    Friend WithEvents TBlck4UDTotalTime As System.Windows.Controls.TextBlock
    Friend WithEvents Tbtn_UDAVPlay As System.Windows.Controls.Primitives.ToggleButton
    ''' <summary>
    ''' TimeSpan arithmetic can go below zero. Stepping back 10 seconds from a position of 4 seconds
    ''' gives -6 seconds, so any step backward needs a lower bound of TimeSpan.Zero before the
    ''' result is used as a position.
    ''' </summary>
    Friend WithEvents BtnUDGoBackward_C0 As System.Windows.Controls.Button
    Friend WithEvents BtnUDGoForward_C0 As System.Windows.Controls.Button
    Friend WithEvents Sld4UDSoundValue As System.Windows.Controls.Slider
    Friend WithEvents Tbtn_UDAVCycle As System.Windows.Controls.Primitives.ToggleButton
    Friend WithEvents Tb4UDLearnEnglishQ As System.Windows.Controls.Primitives.ToggleButton
    Friend WithEvents TxtB4TagRotate_C1 As System.Windows.Controls.TextBlock
    ''' <summary>
    ''' RotateTransform accepts any angle and repeats every 360 degrees, so 450 draws the same as
    ''' 90. A slider that goes past 360 only changes the number shown, not the drawing.
    ''' </summary>
    Friend WithEvents Sld4ImageRotate_C1 As System.Windows.Controls.Slider
    ''' <summary>
    ''' Keeping a quarter-turn angle in range with Mod behaves differently in each direction. (270 +
    ''' 90) Mod 360 is 0. In VB, Mod takes the sign of the left operand, so (0 - 90) Mod 360 is -90,
    ''' not 270.
    ''' </summary>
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
    ''' <summary>
    ''' Turned by 90 degrees as a LayoutTransform, a 1920 by 1080 element takes 1080 by 1920 in
    ''' layout. As a RenderTransform it keeps its 1920 by 1080 layout slot and draws outside it.
    ''' </summary>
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
    ''' <summary>
    ''' These controls belong to the UI thread. Code in a BackgroundWorker's DoWork, or on any other
    ''' thread, has to use Dispatcher.Invoke to read or set them. DispatcherTimer.Tick runs on the
    ''' UI thread, and so do ProgressChanged and RunWorkerCompleted when the worker was started from
    ''' it.
    ''' </summary>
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
    ''' <summary>
    ''' Text typed into an editable ComboBox can be anything. Integer.TryParse on "abc" returns
    ''' False and leaves the result at 0, so a count taken from here has to be checked before it is
    ''' used.
    ''' </summary>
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
    ''' <summary>
    ''' A Canvas places children by Canvas.Left and Canvas.Top and does not clip them by default,
    ''' since ClipToBounds is False. A child moved past the edge stays visible over neighbouring
    ''' controls.
    ''' </summary>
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
    ''' <summary>
    ''' A CheckBox's IsChecked is a Nullable(Of Boolean). When IsThreeState is True, a click cycles
    ''' through the Indeterminate state, which reads as Nothing.
    ''' </summary>
    Friend WithEvents ChkBox4Mult_C1 As System.Windows.Controls.CheckBox
    Friend WithEvents TB4InputDir_C1 As System.Windows.Controls.TextBlock
    Friend WithEvents btn4StopQuit As System.Windows.Controls.Button
    Friend WithEvents TB4OutputDir_C1 As System.Windows.Controls.TextBlock
    Friend WithEvents tblk4OutputDir_C1 As System.Windows.Documents.Run
    ''' <summary>
    ''' A DockPanel, by default, makes its last child fill the remaining space, whatever that
    ''' child's own DockPanel.Dock says. Adding a child after the current last one changes which
    ''' child fills.
    ''' </summary>
    Friend WithEvents DockPnl4InfoShow As System.Windows.Controls.DockPanel
    Friend WithEvents INFTrFGrp4ST As System.Windows.Media.TransformGroup
    Friend WithEvents INFTranslateTF4ME As System.Windows.Media.TranslateTransform
    Friend WithEvents TxtBox4InfoShow As System.Windows.Controls.TextBox
    Friend WithEvents TabCtr4ConfigBoard As System.Windows.Controls.TabControl
    Friend WithEvents CFGTrFGrp4ST As System.Windows.Media.TransformGroup
    Friend WithEvents CFGTranslateTF4ME As System.Windows.Media.TranslateTransform
    Friend WithEvents Btn4HalfNumberOfFileList As System.Windows.Controls.Button
    ''' <summary>
    ''' Grid4RegionSelected holds the eight thumbs of cases 429 to 436. Their DragDelta handlers are
    ''' the only code Connect attaches to the region's edges and corners.
    ''' </summary>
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
    ''' <summary>
    ''' Integer.TryParse with default options rejects group separators. "1,5" and "1 024" both fail,
    ''' so a pixel value typed with separators leaves the parsed result at 0.
    ''' </summary>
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
    ''' <summary>
    ''' TimeSpan.Parse reads a lone integer as days. "90" parses to 90 days, not 90 seconds, while
    ''' "00:01:30" gives 90 seconds, so a typed time needs a unit or hh:mm:ss form.
    ''' </summary>
    Friend WithEvents TxtBox4StartPoint As System.Windows.Controls.TextBox
    Friend WithEvents Grid4EndPointFrame As System.Windows.Controls.Grid
    Friend WithEvents TxtBox4EndPoint As System.Windows.Controls.TextBox
    Friend WithEvents tglBtn4EndPointLock As System.Windows.Controls.Primitives.ToggleButton
    Friend WithEvents TB4TimeRangeLengthSetting As System.Windows.Controls.ToolBar
    Friend WithEvents tglBtn4TimeLengthLock As System.Windows.Controls.Primitives.ToggleButton
    Friend WithEvents TxtBox4SE_Length As System.Windows.Controls.TextBox
    Friend WithEvents CmbBox4DefineTimeLength As System.Windows.Controls.ComboBox
    ''' <summary>
    ''' ScrollToHorizontalOffset does not move the view at once. HorizontalOffset changes only after
    ''' the next layout pass, so reading it straight after the call still returns the old value.
    ''' </summary>
    Friend WithEvents ScrV4AVPlayTime As System.Windows.Controls.ScrollViewer
    ''' <summary>
    ''' When IsSnapToTickEnabled is True, the Slider rounds Value to the nearest multiple of
    ''' TickFrequency from Minimum. For example, with Minimum 0 and TickFrequency 0.5, a value of
    ''' 3.3 becomes 3.5.
    ''' </summary>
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
    ''' <summary>
    ''' Dash lengths in a Shape's StrokeDashArray are multiples of StrokeThickness. A dash array of
    ''' 4, 2 with a thickness of 2 draws 8-unit dashes and 4-unit gaps, so changing the thickness
    ''' also changes the dash pattern.
    ''' </summary>
    Friend WithEvents btn4CSDashType As System.Windows.Controls.Primitives.ToggleButton
    Friend WithEvents Bdr4CSRectColor As System.Windows.Controls.Border
    Friend WithEvents btn4CSRectColor As System.Windows.Shapes.Rectangle
    Friend WithEvents TabItem4PictureMask As System.Windows.Controls.TabItem
    Friend WithEvents TetBlock4GreenScreenFile As System.Windows.Controls.TextBlock
    Friend WithEvents tblk4GSreenFile As System.Windows.Documents.Run
    Friend WithEvents TbCtrl4Output As System.Windows.Controls.TabControl
    Friend WithEvents TabItem4IMG2IMG As System.Windows.Controls.TabItem
    Friend WithEvents TabItem4GIF2GIF As System.Windows.Controls.TabItem
    ''' <summary>
    ''' Setting Slider.Value to the value it already has raises no ValueChanged, because a
    ''' dependency property reports only real changes. This is what stops a TextBox and Slider pair
    ''' from updating each other without end once both agree.
    ''' </summary>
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
    ''' <summary>
    ''' A GIF stores each frame's delay in hundredths of a second. 25 frames per second is a delay
    ''' of 4. 30 frames per second would need 3.33, which must round to 3 and then plays at about 33
    ''' frames per second.
    ''' </summary>
    Friend WithEvents TxtBox4Outputfps As System.Windows.Controls.TextBox
    Friend WithEvents Sld4Outputfps As System.Windows.Controls.Slider
    Friend WithEvents Label5 As System.Windows.Controls.Label
    Friend WithEvents TabItem4Video2Audio As System.Windows.Controls.TabItem
    Friend WithEvents CboBox4AudioFormat As System.Windows.Controls.ComboBox
    Friend WithEvents TabItem4Video2Video As System.Windows.Controls.TabItem
    Friend WithEvents ChkBox4VOutputScale As System.Windows.Controls.CheckBox
    Friend WithEvents TxtBox4VOutputScale As System.Windows.Controls.TextBox
    ''' <summary>
    ''' Keeping the aspect ratio when only one side is given means the other side follows the same
    ''' ratio. A 1920 by 1080 frame scaled to a width of 1280 gets a height of 1280 × 1080 / 1920 =
    ''' 720.
    ''' </summary>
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
    ''' <summary>
    ''' A board hidden with Visibility.Hidden keeps its space in layout. One set to Collapsed gives
    ''' its space up, so neighbouring parts shift when it returns.
    ''' </summary>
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
    ''' <summary>
    ''' Window.Close raises Closing first, and a handler can stop the close by setting e.Cancel to
    ''' True. Closed is raised only after no handler has cancelled.
    ''' </summary>
    Friend WithEvents Btn4Exit As System.Windows.Controls.Button

    ''' <summary>
    ''' WPF's markup loader calls this once for each element that carries a connection id, while the
    ''' window's markup loads. Every field below stays Nothing until its element has been reached.
    ''' Each id must match the number recorded for its element in the compiled markup. If the markup
    ''' changes and the numbers shift, a cast here throws InvalidCastException or a field ends up
    ''' holding the wrong element.
    ''' </summary>
    Public Sub Connect(ByVal connectionId As Integer, ByVal target As Object) Implements System.Windows.Markup.IComponentConnector.Connect
        ' Each connectionId is the x:ConnectionId that the compiled markup gives one object. The
        ' Case for it either stores that object in a field or attaches handlers to it. Objects
        ' that only receive handlers, such as the CommandBindings, MenuItems, Thumbs and frame
        ' buttons, are kept in no field and are reachable later only as the sender of their
        ' events.
        Select Case connectionId
            ' The first five ids are CommandBinding objects, not elements. The sender of their
            ' Executed handlers is the element whose CommandBindings collection holds the binding.
            ' The executed command and its CommandParameter arrive as e.Command and e.Parameter.
            Case 1
                ' ListBox has no ScrollChanged event of its own. ScrollViewer.ScrollChangedEvent
                ' bubbles up from the ScrollViewer inside the list's template, so a routed handler
                ' on the ListBox catches it. It fires when the extent or viewport changes as well
                ' as when the user scrolls, for example when frames are added or the list is
                ' resized.
                AddHandler CType(target, System.Windows.Input.CommandBinding).Executed, AddressOf Me.CMDEXECode4MoveDownClick
            Case 2
                AddHandler CType(target, System.Windows.Input.CommandBinding).Executed, AddressOf Me.CMDEXECode4MoveUpClick
            Case 3
                AddHandler CType(target, System.Windows.Input.CommandBinding).Executed, AddressOf Me.CMDEXECode4DeleteClick
            Case 4
                AddHandler CType(target, System.Windows.Input.CommandBinding).Executed, AddressOf Me.CMDEXECode4StopClick
            Case 5
                AddHandler CType(target, System.Windows.Input.CommandBinding).Executed, AddressOf Me.CMDEXECode4OpenClick
            Case 6
                ' A MenuItem raises Click before it executes any Command assigned to it. Click is
                ' routed and bubbles, so a parent menu's Click handler would also see it unless
                ' this handler sets e.Handled.
                AddHandler CType(target, System.Windows.Controls.MenuItem).Click, AddressOf Me.btnDelectAWordInInstruction
            Case 7
                AddHandler CType(target, System.Windows.Controls.MenuItem).Click, AddressOf Me.btnDelectACommInWord
            Case 8
                ' The lambdas drop the sender and event arguments because these three methods take
                ' no parameters. Each lambda is a new delegate that is not kept anywhere, so
                ' RemoveHandler with another lambda will not detach it.
                AddHandler CType(target, System.Windows.Controls.MenuItem).Click, Sub(a0 As Object, a1 As System.Windows.RoutedEventArgs) Me.btnSelectFileAsBackground()
            Case 9
                AddHandler CType(target, System.Windows.Controls.MenuItem).Click, Sub(a0 As Object, a1 As System.Windows.RoutedEventArgs) Me.btnRevealBackground()
            Case 10
                AddHandler CType(target, System.Windows.Controls.MenuItem).Click, Sub(a0 As Object, a1 As System.Windows.RoutedEventArgs) Me.btnCancelContextMenu()
            Case 12
                Me.Grid4MainSpace = CType(target, System.Windows.Controls.Grid)
            Case 13
                Me.GridSplitter4FileFold = CType(target, System.Windows.Controls.GridSplitter)
            Case 14
                Me.TabCtr4UnionView = CType(target, System.Windows.Controls.TabControl)
            Case 15
                ' RotateTF4ViewFlip and ScaleT4ViewFlip in case 16 are the transform objects
                ' declared in the markup. Changing their Angle or ScaleX and ScaleY changes the
                ' rendered view in place, without building a new transform.
                Me.RotateTF4ViewFlip = CType(target, System.Windows.Media.RotateTransform)
            Case 16
                Me.ScaleT4ViewFlip = CType(target, System.Windows.Media.ScaleTransform)
            Case 17
                Me.TabItem4UV_Video = CType(target, System.Windows.Controls.TabItem)
            Case 18
                Me.ME4UDAVPlayNow = CType(target, System.Windows.Controls.MediaElement)
            Case 19
                Me.TabItem4UV_Image = CType(target, System.Windows.Controls.TabItem)
            Case 20
                Me.Img4UV_SingleImage = CType(target, System.Windows.Controls.Image)
            Case 21
                Me.TabItem4UV_Txt = CType(target, System.Windows.Controls.TabItem)
            Case 22
                Me.Txt4UV_FileViewer = CType(target, System.Windows.Controls.FlowDocumentReader)
            Case 23
                Me.TabItem4UV_Pdf = CType(target, System.Windows.Controls.TabItem)
            Case 24
                Me.TabItem4UV_Web = CType(target, System.Windows.Controls.TabItem)
            Case 25
                Me.TabItem4UV_MultiPic = CType(target, System.Windows.Controls.TabItem)
            Case 26
                ' Slider has no drag events of its own. Thumb.DragStarted and DragCompleted bubble
                ' up from the thumb inside the slider's track. They fire only for thumb drags: a
                ' click on the track, a keyboard step or a value set in code changes the slider
                ' without passing through these handlers.
                Me.Img4MultyPic1 = CType(target, System.Windows.Controls.Image)
            Case 27
                Me.Img4MultyPic2 = CType(target, System.Windows.Controls.Image)
            Case 28
                Me.Img4MultyPic3 = CType(target, System.Windows.Controls.Image)
            Case 29
                Me.Img4MultyPic4 = CType(target, System.Windows.Controls.Image)
            Case 30
                Me.TabItem4UV_GifFrame = CType(target, System.Windows.Controls.TabItem)
            Case 31
                Me.Img4UV_GifFrame = CType(target, System.Windows.Controls.Image)
            Case 32
                Me.TabItem4UV_MultiFile = CType(target, System.Windows.Controls.TabItem)
            Case 33
                ' ListBox4MultiFileShow is cast to ItemsControl, so it has no SelectedItem or
                ' SelectionChanged. Listbox4TaskCrabOutputPort in case 65 and
                ' Listbox4FilelistOutputPort in case 213 are plain ItemsControls as well.
                Me.ListBox4MultiFileShow = CType(target, System.Windows.Controls.ItemsControl)
            Case 34
                Me.ListBox4GifFlames = CType(target, System.Windows.Controls.ListBox)
                ' ListBox uses logical scrolling by default, so the ScrollChanged offsets count
                ' items, not pixels. With 20 items and 5 in view, VerticalOffset is 15 at the
                ' bottom, where VerticalOffset plus ViewportHeight equals ExtentHeight. A
                ' ScrollViewer inside an item template would bubble its own ScrollChanged here as
                ' well, and e.OriginalSource tells which ScrollViewer raised it.
                Me.ListBox4GifFlames.AddHandler(System.Windows.Controls.ScrollViewer.ScrollChangedEvent, New System.Windows.Controls.ScrollChangedEventHandler(AddressOf Me.ScrollViewer4GifFlames_ScrollChanged))
            Case 35
                Me.Grid4UBCamera = CType(target, System.Windows.Controls.Grid)
            Case 36
                Me.tglBtn4_UBCameraTools = CType(target, System.Windows.Controls.Primitives.ToggleButton)
            Case 37
                Me.tglBtn4_UBCameraCfg = CType(target, System.Windows.Controls.Primitives.ToggleButton)
            ' This is the same thumb-only drag pair as case 82. Track clicks and keyboard steps on
            ' Sub_Sld4AVPlayTime bypass both handlers.
            Case 38
                Me.tglBtn4_UBCameraLockLocation = CType(target, System.Windows.Controls.Primitives.ToggleButton)
            Case 39
                Me.tglBtn4_UBCameraClose = CType(target, System.Windows.Controls.Primitives.ToggleButton)
            Case 40
                ' VCE4USBCamera and CaptureElement in case 207 are two separate
                ' VideoCaptureElement controls. Settings applied to one do not carry over to the
                ' other.
                Me.VCE4USBCamera = CType(target, WPFMediaKit.DirectShow.Controls.VideoCaptureElement)
            Case 41
                Me.TransformV4 = CType(target, System.Windows.Media.TransformGroup)
            Case 42
                Me.stkPanel4USBCameraCfgBoard = CType(target, System.Windows.Controls.StackPanel)
            Case 43
                Me.CboBox4USBCameraSources = CType(target, System.Windows.Controls.ComboBox)
            Case 44
                Me.stkPanel4USBCameraToolsBoard = CType(target, System.Windows.Controls.StackPanel)
            Case 45
                Me.btn4USBCameraResetView = CType(target, System.Windows.Controls.Button)
            Case 46
                Me.btn4USBCameraCaptureImage = CType(target, System.Windows.Controls.Button)
            Case 47
                Me.Slider4USBCViewRotate = CType(target, System.Windows.Controls.Slider)
            Case 48
                Me.myCameraCloneWrap = CType(target, System.Windows.Controls.ContentControl)
            Case 49
                Me.Grid4TaskCrab = CType(target, System.Windows.Controls.Grid)
            Case 50
                Me.TxtBox4TaskCrabInfoShow = CType(target, System.Windows.Controls.TextBox)
            Case 51
                Me.tglBtn4TaskCrabLight = CType(target, System.Windows.Controls.Primitives.ToggleButton)
            Case 52
                Me.tglBtn4TaskCrabCounter = CType(target, System.Windows.Controls.Primitives.ToggleButton)
            Case 53
                Me.tglBtn4TaskCrabBoardExpand = CType(target, System.Windows.Controls.Primitives.ToggleButton)
            Case 54
                Me.tglBtn4_TaskCrabBoardCfg = CType(target, System.Windows.Controls.Primitives.ToggleButton)
            Case 55
                Me.tglBtn4_TaskCrabBoardLockLocation = CType(target, System.Windows.Controls.Primitives.ToggleButton)
            Case 56
                Me.tglBtn4_TaskCrabBoardClose = CType(target, System.Windows.Controls.Primitives.ToggleButton)
            Case 57
                Me.Grid4TaskCrabMainBoard = CType(target, System.Windows.Controls.Grid)
            Case 58
                Me.tglBtn4TaskListRunOrHalt = CType(target, System.Windows.Controls.Primitives.ToggleButton)
            Case 59
                Me.Btn4StopProcessingTask = CType(target, System.Windows.Controls.Button)
            Case 60
                Me.StkPnl4TaskManagerTools = CType(target, System.Windows.Controls.StackPanel)
            Case 61
                Me.tglBtn4TaskInfoSoundMute = CType(target, System.Windows.Controls.Primitives.ToggleButton)
            Case 62
                Me.btn4ClearTaskCounter = CType(target, System.Windows.Controls.Button)
            Case 63
                Me.tglBtn4TaskRunningSyn = CType(target, System.Windows.Controls.Primitives.ToggleButton)
            Case 64
                Me.btn4ClearTaskList = CType(target, System.Windows.Controls.Button)
            Case 65
                Me.Listbox4TaskCrabOutputPort = CType(target, System.Windows.Controls.ItemsControl)
            Case 67
                Me.Slider4TaskCrapOpacity = CType(target, System.Windows.Controls.Slider)
            Case 68
                Me.Slider4TaskCrapConfigOpacity = CType(target, System.Windows.Controls.Slider)
            Case 69
                ' Despite its name, tblk4OutputDir2 holds a Button. tblk4OutputDir in case 482 and
                ' tblk4OutputDir3 in case 585 are Buttons too.
                Me.tblk4OutputDir2 = CType(target, System.Windows.Controls.Button)
            Case 70
                Me.SubScreenII4Show = CType(target, System.Windows.Controls.StackPanel)
            Case 71
                ' MUE4SubSreenII is a WPFMediaKit MediaUriElement, a different type from the
                ' MediaElement fields such as ME4AVPlayNow, so their members and events are not
                ' interchangeable.
                Me.MUE4SubSreenII = CType(target, WPFMediaKit.DirectShow.Controls.MediaUriElement)
            Case 72
                Me.TransformV4SubSreenII = CType(target, System.Windows.Media.TransformGroup)
            Case 73
                Me.tglBtn4_SubSreenIITools = CType(target, System.Windows.Controls.Primitives.ToggleButton)
            Case 74
                Me.tglBtn4_SubSreenIICfg = CType(target, System.Windows.Controls.Primitives.ToggleButton)
            Case 75
                Me.tglBtn4_SubSreenIILockLocation = CType(target, System.Windows.Controls.Primitives.ToggleButton)
            Case 76
                Me.tglBtn4_SubSreenIIClose = CType(target, System.Windows.Controls.Primitives.ToggleButton)
            Case 77
                Me.TB4SubScreenIIFileInfo = CType(target, System.Windows.Controls.TextBlock)
            Case 78
                ' Each of these Run fields is an inline piece of text. Setting its Text changes
                ' only that piece, not the whole TextBlock it sits in.
                Me.Sub_ScreenIIOnFileName = CType(target, System.Windows.Documents.Run)
            Case 79
                Me.Sub_ScreenIIOnFileSize = CType(target, System.Windows.Documents.Run)
            Case 80
                Me.Sub_ScreenIIOnFileHW = CType(target, System.Windows.Documents.Run)
            Case 81
                Me.Sub_ScreenIIOnFileSpan = CType(target, System.Windows.Documents.Run)
            Case 82
                Me.Sub_SldII4AVPlayTime = CType(target, System.Windows.Controls.Slider)
                ' DragCompleted also fires when the thumb loses mouse capture without a release,
                ' for example when a window steals focus; in that case e.Canceled is True. Work
                ' tied to the end of a drag runs on both paths unless the handler checks Canceled.
                Me.Sub_SldII4AVPlayTime.AddHandler(System.Windows.Controls.Primitives.Thumb.DragStartedEvent, New System.Windows.Controls.Primitives.DragStartedEventHandler(AddressOf Me.SubScrIIPlayTime_DragStarted))
                Me.Sub_SldII4AVPlayTime.AddHandler(System.Windows.Controls.Primitives.Thumb.DragCompletedEvent, New System.Windows.Controls.Primitives.DragCompletedEventHandler(AddressOf Me.SubScrIIPlayTime_DragCompleted))
            Case 83
                ' A single routed handler on the tree covers every TreeViewItem, including items
                ' added after loading, because TreeViewItem.SelectedEvent bubbles from the item up
                ' to the TreeView. The sender is the TreeView; the item that was selected is the
                ' event's original source.
                Me.Tbtn4Sub_SldIIPlayPause = CType(target, System.Windows.Controls.Primitives.ToggleButton)
            ' Expanded and Selected both bubble from each TreeViewItem, so directory nodes created
            ' later need no handlers of their own. The sender is always treeViewDir; the expanded
            ' or selected node is the original source.
            Case 84
                Me.Tbtn4SubScrIICycle = CType(target, System.Windows.Controls.Primitives.ToggleButton)
            Case 85
                Me.Sld4Sub_SldIISoundValue = CType(target, System.Windows.Controls.Slider)
            Case 86
                Me.TxtB4SubSrcIITagSpeedRatio = CType(target, System.Windows.Controls.TextBlock)
            Case 87
                Me.TxtRun4SubSrcIISpeedRatio = CType(target, System.Windows.Documents.Run)
            Case 88
                Me.Sld4Sub_SldIISpeedRatio = CType(target, System.Windows.Controls.Slider)
            Case 89
                Me.stkPanel4Sub_ScreenIIToolsBoard = CType(target, System.Windows.Controls.StackPanel)
            Case 90
                Me.btn4Sub_ScreenIIResetView = CType(target, System.Windows.Controls.Button)
            Case 91
                Me.btn4Sub_ScreenIILoadFile = CType(target, System.Windows.Controls.Button)
            Case 92
                Me.btn4Sub_ScreenIIStop = CType(target, System.Windows.Controls.Button)
            Case 93
                Me.Slider4Sub_ScreenIIViewRotate = CType(target, System.Windows.Controls.Slider)
            Case 94
                Me.Sub_Screen4Show = CType(target, System.Windows.Controls.StackPanel)
            Case 95
                Me.TransformV4SubAV = CType(target, System.Windows.Media.TransformGroup)
            Case 96
                Me.TranslateTF4SubAV = CType(target, System.Windows.Media.TranslateTransform)
            Case 97
                Me.TB4OutputFileInfo = CType(target, System.Windows.Controls.TextBlock)
            Case 98
                Me.Sub_ScreenOnFileName = CType(target, System.Windows.Documents.Run)
            Case 99
                Me.Sub_ScreenOnFileSize = CType(target, System.Windows.Documents.Run)
            Case 100
                Me.Sub_ScreenOnFileHW = CType(target, System.Windows.Documents.Run)
            Case 101
                Me.Sub_ScreenOnFileSpan = CType(target, System.Windows.Documents.Run)
            Case 102
                Me.TxtB4WorkOnDone = CType(target, System.Windows.Controls.TextBlock)
            Case 103
                Me.ProB4ActionNow = CType(target, System.Windows.Controls.ProgressBar)
            Case 104
                Me.TxtB4WorkOnWaiting = CType(target, System.Windows.Controls.TextBlock)
            Case 105
                Me.Sub_ME4AVPlayNow = CType(target, System.Windows.Controls.MediaElement)
            Case 106
                Me.Sub_Sld4AVPlayTime = CType(target, System.Windows.Controls.Slider)
                ' A press on the thumb with no movement still raises DragStarted and then
                ' DragCompleted, with a HorizontalChange of 0. While the thumb moves between those
                ' two events, ValueChanged keeps firing for each move.
                Me.Sub_Sld4AVPlayTime.AddHandler(System.Windows.Controls.Primitives.Thumb.DragStartedEvent, New System.Windows.Controls.Primitives.DragStartedEventHandler(AddressOf Me.Sld4SubAVPlayTime_DragStarted))
                Me.Sub_Sld4AVPlayTime.AddHandler(System.Windows.Controls.Primitives.Thumb.DragCompletedEvent, New System.Windows.Controls.Primitives.DragCompletedEventHandler(AddressOf Me.Sld4SubAVPlayTime_DragCompleted))
            Case 107
                Me.Tbtn4BKmusicPlayPause = CType(target, System.Windows.Controls.Primitives.ToggleButton)
            Case 108
                Me.Sld4Sub_SoundValue = CType(target, System.Windows.Controls.Slider)
            Case 109
                Me.TB4SubScreenConfig = CType(target, System.Windows.Controls.ToolBar)
            Case 110
                Me.Btn4SubScrn_ClearCount = CType(target, System.Windows.Controls.Button)
            Case 111
                Me.tglBtn4SubScrn_SoundMute = CType(target, System.Windows.Controls.Primitives.ToggleButton)
            Case 112
                Me.tglBtn4SubScrn_NoFileInfo = CType(target, System.Windows.Controls.Primitives.ToggleButton)
            Case 113
                Me.Sld4Sub_Opacity = CType(target, System.Windows.Controls.Slider)
            Case 114
                Me.tglBtn4SubScreen_Close = CType(target, System.Windows.Controls.Primitives.ToggleButton)
            Case 115
                ' This is the same thumb pair as case 82, plus DragDelta. DragDelta fires
                ' repeatedly while the thumb moves, so Sld4UDAVPlayTime_DragDelta runs many times
                ' in a single drag.
                Me.ME4AVPlayNow = CType(target, System.Windows.Controls.MediaElement)
            Case 116
                Me.TransformV4AV = CType(target, System.Windows.Media.TransformGroup)
            Case 117
                Me.TranslateTF4AV = CType(target, System.Windows.Media.TranslateTransform)
            Case 118
                Me.Img4SingleImage = CType(target, System.Windows.Controls.Image)
            Case 119
                Me.TransformV4Img = CType(target, System.Windows.Media.TransformGroup)
            Case 120
                Me.TranslateTF4Img = CType(target, System.Windows.Media.TranslateTransform)
            Case 121
                Me.WebTxtFileViewer = CType(target, System.Windows.Controls.FlowDocumentReader)
            Case 122
                Me.TransformV4FDR = CType(target, System.Windows.Media.TransformGroup)
            Case 123
                Me.TranslateTF4FDR = CType(target, System.Windows.Media.TranslateTransform)
            Case 124
                Me.TabCtr4SystemConfigAndTest = CType(target, System.Windows.Controls.TabControl)
            Case 125
                Me.TabItem4test = CType(target, System.Windows.Controls.TabItem)
            Case 126
                Me.DataGrid4Instruction = CType(target, System.Windows.Controls.DataGrid)
            Case 127
                Me.Btn4AddAWord2Instruction = CType(target, System.Windows.Controls.Button)
            Case 128
                Me.DataGrid4DeviceWords = CType(target, System.Windows.Controls.DataGrid)
            Case 129
                Me.Btn4DelAWord = CType(target, System.Windows.Controls.Button)
            Case 130
                Me.Btn4AddACommonality2WordsTable = CType(target, System.Windows.Controls.Button)
            Case 131
                Me.DataGrid4DeviceParameter = CType(target, System.Windows.Controls.DataGrid)
            Case 132
                Me.Btn4StartANewDevice = CType(target, System.Windows.Controls.Button)
            Case 133
                Me.DataGrid4DeviceTable = CType(target, System.Windows.Controls.DataGrid)
            Case 134
                Me.Btn4AddANewInstruction = CType(target, System.Windows.Controls.Button)
            Case 135
                Me.Btn4RunInstruction = CType(target, System.Windows.Controls.Button)
            Case 136
                Me.Btn4DelANewInstruction = CType(target, System.Windows.Controls.Button)
            Case 137
                Me.DataGrid4XSpaceTable = CType(target, System.Windows.Controls.DataGrid)
            Case 138
                Me.Btn4PacketImport = CType(target, System.Windows.Controls.Button)
            Case 139
                Me.Btn4PacketOutport = CType(target, System.Windows.Controls.Button)
            Case 140
                Me.Btn4SubADevice = CType(target, System.Windows.Controls.Button)
            Case 141
                Me.ComboBox4OneCancerTpye = CType(target, System.Windows.Controls.ComboBox)
            Case 142
                Me.hcc4InstructionName = CType(target, System.Windows.Controls.HeaderedContentControl)
            Case 143
                Me.TxtBlock4ShowingInstruction = CType(target, System.Windows.Controls.TextBlock)
            Case 144
                Me.TBTray4InstructionBuilding = CType(target, System.Windows.Controls.ToolBarTray)
            Case 145
                Me.hell1 = CType(target, System.Windows.Controls.ToolBar)
            Case 146
                Me.hell2 = CType(target, System.Windows.Controls.ToolBar)
            Case 147
                Me.hell3 = CType(target, System.Windows.Controls.ToolBar)
            Case 148
                Me.hcc4WordName = CType(target, System.Windows.Controls.HeaderedContentControl)
            Case 149
                Me.TxtBlock4ShowingWord = CType(target, System.Windows.Controls.TextBlock)
            Case 150
                Me.TBTray4WordBuilding = CType(target, System.Windows.Controls.ToolBarTray)
            Case 151
                Me.hell4 = CType(target, System.Windows.Controls.ToolBar)
            Case 152
                Me.hcc4WordDescription = CType(target, System.Windows.Controls.HeaderedContentControl)
            Case 153
                Me.TxtBox4ShowingWordDes = CType(target, System.Windows.Controls.TextBox)
            Case 154
                Me.TabItem4TestCrypto = CType(target, System.Windows.Controls.TabItem)
            Case 155
                Me.Button1 = CType(target, System.Windows.Controls.Button)
            Case 156
                Me.Button2 = CType(target, System.Windows.Controls.Button)
            Case 157
                Me.TxtBox4Password = CType(target, System.Windows.Controls.TextBox)
            Case 158
                Me.TxtBox4Salt = CType(target, System.Windows.Controls.TextBox)
            Case 159
                Me.TxtBox4Key = CType(target, System.Windows.Controls.TextBox)
            Case 160
                Me.TxtBox4IV = CType(target, System.Windows.Controls.TextBox)
            Case 161
                Me.TextBlock1 = CType(target, System.Windows.Controls.TextBlock)
            Case 162
                Me.TextBlock2 = CType(target, System.Windows.Controls.TextBlock)
            Case 163
                Me.TextBlock3 = CType(target, System.Windows.Controls.TextBlock)
            Case 164
                Me.TextBlock4 = CType(target, System.Windows.Controls.TextBlock)
            Case 165
                Me.TxtBox4Origin = CType(target, System.Windows.Controls.TextBox)
            Case 166
                Me.TxtBox4Encryptoed = CType(target, System.Windows.Controls.TextBox)
            Case 167
                Me.TxtBox4Decryptoed = CType(target, System.Windows.Controls.TextBox)
            Case 168
                Me.Btn4CryptoDS2File = CType(target, System.Windows.Controls.Button)
            Case 169
                Me.Btn4DeCryptoFile2DS = CType(target, System.Windows.Controls.Button)
            Case 170
                Me.Label2 = CType(target, System.Windows.Controls.Label)
            Case 171
                Me.Btn4HardwareSerialNumber = CType(target, System.Windows.Controls.Button)
            Case 172
                Me.TxtBox4HardwareSerialNumber = CType(target, System.Windows.Controls.TextBox)
            Case 173
                ' ComboBox has no TextChanged event. TextBoxBase.TextChangedEvent bubbles up from
                ' a text box inside the combo box's template, as an editable ComboBox has. It then
                ' fires for any change to that text, whether typed or set by picking an item.
                Me.Btn4NewDeEnMachine = CType(target, System.Windows.Controls.Button)
            Case 174
                Me.Btn4LoadDeEnMachine = CType(target, System.Windows.Controls.Button)
            Case 175
                Me.Btn4RegistrationCode = CType(target, System.Windows.Controls.Button)
            Case 176
                Me.TxtBox4RegistrationCode = CType(target, System.Windows.Controls.TextBox)
            Case 177
                Me.Btn4PublicKey = CType(target, System.Windows.Controls.Button)
            Case 178
                Me.TxtBox4PublicKey = CType(target, System.Windows.Controls.TextBox)
            Case 179
                Me.Btn4PrivateKey = CType(target, System.Windows.Controls.Button)
            Case 180
                Me.TxtBox4PrivateKey = CType(target, System.Windows.Controls.TextBox)
            Case 181
                Me.Btn4VerifyKeyCode = CType(target, System.Windows.Controls.Button)
            ' This is the same thumb-only drag pair as case 82. Track clicks and keyboard steps on
            ' Sld4AVPlayTime bypass both handlers.
            Case 182
                Me.TxtBox4VerifyKeyCode = CType(target, System.Windows.Controls.TextBox)
            Case 183
                Me.test4btn = CType(target, System.Windows.Controls.Button)
            Case 184
                Me.Tbtn4Dealing_OthersMsg = CType(target, System.Windows.Controls.Primitives.ToggleButton)
            Case 185
                Me.Tbtn4Dealing_Fail_OthersMsg = CType(target, System.Windows.Controls.Primitives.ToggleButton)
            Case 186
                Me.Tbtn4InterTask_OthersMsg = CType(target, System.Windows.Controls.Primitives.ToggleButton)
            Case 187
                Me.DataGrid4FileExtTable = CType(target, System.Windows.Controls.DataGrid)
            Case 188
                Me.Grid4ShowPC_Folds = CType(target, System.Windows.Controls.Grid)
            Case 189
                ' Keeping the BeginStoryboard lets code reach its Storyboard, the same animation
                ' that the markup's trigger starts. StoryBoard4FoldsBoardPush in case 190 and the
                ' pair in cases 587 and 588 work the same way.
                Me.StoryBoard4FoldsBoardPop = CType(target, System.Windows.Media.Animation.BeginStoryboard)
            Case 190
                Me.StoryBoard4FoldsBoardPush = CType(target, System.Windows.Media.Animation.BeginStoryboard)
            Case 191
                Me.ToolBarTray4FolderHandler = CType(target, System.Windows.Controls.ToolBarTray)
            Case 192
                Me.ToolBar4StandarBar = CType(target, System.Windows.Controls.ToolBar)
            Case 193
                ' RadB4Locked, RadB4PopInOut and RadB4Config are ToggleButtons, not RadioButtons.
                ' Checking one does not uncheck the others.
                Me.RadB4Locked = CType(target, System.Windows.Controls.Primitives.ToggleButton)
            Case 194
                Me.RadB4PopInOut = CType(target, System.Windows.Controls.Primitives.ToggleButton)
            Case 195
                Me.RadB4Config = CType(target, System.Windows.Controls.Primitives.ToggleButton)
            Case 196
                ' DockPnl4PCFolds is a StackPanel, so DockPanel.Dock settings on its children have
                ' no effect.
                Me.DockPnl4PCFolds = CType(target, System.Windows.Controls.StackPanel)
            Case 197
                Me.TreeView4InSources = CType(target, System.Windows.Controls.TreeView)
                ' For a nested node, Selected bubbles through each ancestor TreeViewItem before it
                ' reaches the TreeView. Handlers attached to those items run first, and one that
                ' sets e.Handled keeps it from reaching InSourcesTreeViewItem_Selected. Selecting
                ' an item that is already selected raises nothing.
                Me.TreeView4InSources.AddHandler(System.Windows.Controls.TreeViewItem.SelectedEvent, New System.Windows.RoutedEventHandler(AddressOf Me.InSourcesTreeViewItem_Selected))
            Case 198
                Me.treeViewDir = CType(target, System.Windows.Controls.TreeView)
                ' Expanded fires when IsExpanded turns True, whether a user or code sets it, and
                ' it bubbles from nodes at any depth. Collapsing raises Collapsed, which nothing
                ' here listens to, so work done on expand is not undone on collapse.
                Me.treeViewDir.AddHandler(System.Windows.Controls.TreeViewItem.ExpandedEvent, New System.Windows.RoutedEventHandler(AddressOf Me.DirTreeViewItem_Expanded))
                ' In the default TreeViewItem template, clicking the expander arrow expands a node
                ' without selecting it, and a single click on the header selects it without
                ' expanding it. One user action can therefore reach either of these two handlers
                ' alone.
                Me.treeViewDir.AddHandler(System.Windows.Controls.TreeViewItem.SelectedEvent, New System.Windows.RoutedEventHandler(AddressOf Me.DirTreeViewItem_Selected))
            Case 199
                Me.StackPnl4PCFolds = CType(target, System.Windows.Controls.StackPanel)
            Case 200
                Me.Tbtn_gif = CType(target, System.Windows.Controls.Primitives.ToggleButton)
            Case 201
                Me.Tbtn_SinglePic = CType(target, System.Windows.Controls.Primitives.ToggleButton)
            Case 202
                Me.Tbtn_Video = CType(target, System.Windows.Controls.Primitives.ToggleButton)
            Case 203
                Me.Tbtn_Audio = CType(target, System.Windows.Controls.Primitives.ToggleButton)
            Case 204
                Me.Tbtn_Document = CType(target, System.Windows.Controls.Primitives.ToggleButton)
            Case 205
                ' The five radio buttons from here to case 450 all share
                ' RadB4RSEraseWaterMark_Checked, so that handler has to tell them apart by sender.
                ' Only Checked is subscribed. The button that loses its check raises Unchecked,
                ' and nothing here listens for it.
                Me.Tbtn_Others = CType(target, System.Windows.Controls.Primitives.ToggleButton)
            Case 206
                Me.Tbtn_CreateContentView = CType(target, System.Windows.Controls.Button)
            Case 207
                Me.CaptureElement = CType(target, WPFMediaKit.DirectShow.Controls.VideoCaptureElement)
            Case 208
                Me.StkPnl4FilesListConfig = CType(target, System.Windows.Controls.StackPanel)
            Case 209
                ' btn4Sort, btn4Group, btn4FoldFilesListStyle and btn4FileViewMode are
                ' ToggleButtons, so each keeps an IsChecked state between clicks.
                Me.btn4Sort = CType(target, System.Windows.Controls.Primitives.ToggleButton)
            Case 210
                Me.btn4Group = CType(target, System.Windows.Controls.Primitives.ToggleButton)
            Case 211
                Me.btn4FoldFilesListStyle = CType(target, System.Windows.Controls.Primitives.ToggleButton)
            Case 212
                Me.btn4FileViewMode = CType(target, System.Windows.Controls.Primitives.ToggleButton)
            Case 213
                Me.Listbox4FilelistOutputPort = CType(target, System.Windows.Controls.ItemsControl)
            Case 215
                Me.GrpBox4FileInfo = CType(target, System.Windows.Controls.GroupBox)
            Case 216
                Me.ToolBar4FileInfoStandarBar = CType(target, System.Windows.Controls.ToolBar)
            Case 217
                ' Only this corner thumb reports DragStarted and DragCompleted. The other seven
                ' thumbs from case 461 report DragDelta alone, so work tied to the start or end of
                ' a drag runs only when this corner is dragged.
                Me.RadB4FileInfoClose = CType(target, System.Windows.Controls.Primitives.ToggleButton)
            Case 218
                Me.lbl4FileInfo = CType(target, System.Windows.Controls.Label)
            Case 219
                Me.GrpBox4FileInfoXml = CType(target, System.Windows.Controls.GroupBox)
            Case 220
                Me.ToolBar4FileInfoXmlStandarBar = CType(target, System.Windows.Controls.ToolBar)
            Case 221
                Me.RadB4FileInfoXmlClose = CType(target, System.Windows.Controls.Primitives.ToggleButton)
            Case 222
                Me.lbl4FileInfoXML = CType(target, System.Windows.Controls.Label)
            Case 223
                Me.com_Country = CType(target, System.Windows.Controls.ComboBox)
            Case 224
                Me.com_City = CType(target, System.Windows.Controls.ComboBox)
            Case 225
                Me.btn4testXML = CType(target, System.Windows.Controls.Button)
            Case 226
                Me.ListBox4FoldFiles = CType(target, System.Windows.Controls.ListBox)
            Case 227
                ' HCC4WaterMarkBoard is a StackPanel, not a HeaderedContentControl, so it has no
                ' Header.
                Me.HCC4WaterMarkBoard = CType(target, System.Windows.Controls.StackPanel)
            Case 228
                Me.grid4WaterMarkView = CType(target, System.Windows.Controls.Grid)
            Case 229
                Me.Img4WaterMarkA = CType(target, System.Windows.Controls.Image)
            Case 230
                ' txtBlock4WaterMarkA holds an editable TextBox, not a TextBlock.
                Me.txtBlock4WaterMarkA = CType(target, System.Windows.Controls.TextBox)
            Case 231
                Me.grid4PointLine = CType(target, System.Windows.Controls.Grid)
            Case 232
                Me.LineTempt = CType(target, System.Windows.Shapes.Line)
            Case 233
                Me.tglButton4ShowWMPar = CType(target, System.Windows.Controls.Primitives.ToggleButton)
            Case 234
                Me.grid4WaterMarkParameters = CType(target, System.Windows.Controls.Grid)
            Case 235
                Me.tglBtn4WMark_Close = CType(target, System.Windows.Controls.Primitives.ToggleButton)
            Case 236
                Me.TB4WaterMarkSelected = CType(target, System.Windows.Controls.ToolBar)
            Case 237
                Me.RadB4TextWaterMarkSeled = CType(target, System.Windows.Controls.RadioButton)
            Case 238
                Me.RadB4ImageWaterMarkSeled = CType(target, System.Windows.Controls.RadioButton)
            Case 239
                Me.RadB4VideoWaterMarkSeled = CType(target, System.Windows.Controls.RadioButton)
            Case 240
                Me.RadB4MasaicSeled = CType(target, System.Windows.Controls.RadioButton)
            Case 241
                Me.Bdr4SelectImgLogo = CType(target, System.Windows.Controls.Border)
            Case 242
                Me.Img4SelectImgLogo = CType(target, System.Windows.Controls.Image)
            Case 243
                Me.TxtBox4SelectTxtLogo = CType(target, System.Windows.Controls.TextBox)
            Case 244
                Me.TB4SelectVideoLogo = CType(target, System.Windows.Controls.TextBlock)
            Case 245
                Me.TB4WaterMarkInfo = CType(target, System.Windows.Controls.TextBlock)
            Case 246
                Me.TxtRun4MC_X = CType(target, System.Windows.Documents.Run)
            Case 247
                Me.TxtRun4MC_Y = CType(target, System.Windows.Documents.Run)
            Case 248
                Me.TxtRun4MC_W = CType(target, System.Windows.Documents.Run)
            Case 249
                Me.TxtRun4MC_H = CType(target, System.Windows.Documents.Run)
            Case 250
                Me.Sld4WaterMarkLogoRotate = CType(target, System.Windows.Controls.Slider)
            Case 251
                Me.Slider4LogoOpacity = CType(target, System.Windows.Controls.Slider)
            Case 252
                Me.Bdr4TxtLogoColor = CType(target, System.Windows.Controls.Border)
            Case 253
                ' btn4TxtLogoColor is a Rectangle, which has no Click event. Any input it takes
                ' must come through mouse events. btn4CSRectColor in case 532 is the same kind of
                ' shape.
                Me.btn4TxtLogoColor = CType(target, System.Windows.Shapes.Rectangle)
            Case 254
                Me.CmbBox4FontFamily = CType(target, System.Windows.Controls.ComboBox)
            Case 255
                Me.Btn4ProcessNowInWm = CType(target, System.Windows.Controls.Button)
            Case 256
                Me.tglBtn4ShowTaskListCrab1 = CType(target, System.Windows.Controls.Primitives.ToggleButton)
            Case 257
                Me.Grid4VideoPreviewPort = CType(target, System.Windows.Controls.Grid)
            Case 258
                ' ImageBrush4VideoProviewPort is a brush, a Freezable, not an element. The
                ' connection id still reaches it because it is named in the markup, and changing
                ' its ImageSource repaints every area that uses this brush.
                Me.ImgBrush4VideoProviewPort = CType(target, System.Windows.Media.ImageBrush)
            Case 259
                Me.TextBlk4VideoPreviewTime = CType(target, System.Windows.Controls.TextBlock)
            Case 260
                Me.TabCtr4ControlBoard = CType(target, System.Windows.Controls.TabControl)
            Case 261
                Me.TabItem4EmptyBoard = CType(target, System.Windows.Controls.TabItem)
            Case 262
                Me.TabItem4UDMediaControl = CType(target, System.Windows.Controls.TabItem)
            Case 263
                Me.Sld4UDAVPlayTime = CType(target, System.Windows.Controls.Slider)
                ' Slider handles the thumb's drag events in class handlers, which WPF runs before
                ' instance handlers on the same element such as these. By the time
                ' Sld4UDAVPlayTime_DragDelta runs, Value already reflects the thumb's new
                ' position.
                Me.Sld4UDAVPlayTime.AddHandler(System.Windows.Controls.Primitives.Thumb.DragStartedEvent, New System.Windows.Controls.Primitives.DragStartedEventHandler(AddressOf Me.Sld4UDAVPlayTime_DragStarted))
                Me.Sld4UDAVPlayTime.AddHandler(System.Windows.Controls.Primitives.Thumb.DragCompletedEvent, New System.Windows.Controls.Primitives.DragCompletedEventHandler(AddressOf Me.Sld4UDAVPlayTime_DragCompleted))
                Me.Sld4UDAVPlayTime.AddHandler(System.Windows.Controls.Primitives.Thumb.DragDeltaEvent, New System.Windows.Controls.Primitives.DragDeltaEventHandler(AddressOf Me.Sld4UDAVPlayTime_DragDelta))
            Case 264
                Me.TBlck4UDNowTime = CType(target, System.Windows.Controls.TextBlock)
            Case 265
                Me.TBlck4UDTotalTime = CType(target, System.Windows.Controls.TextBlock)
            Case 266
                Me.Tbtn_UDAVPlay = CType(target, System.Windows.Controls.Primitives.ToggleButton)
            Case 267
                Me.BtnUDGoBackward_C0 = CType(target, System.Windows.Controls.Button)
            Case 268
                Me.BtnUDGoForward_C0 = CType(target, System.Windows.Controls.Button)
            Case 269
                Me.Sld4UDSoundValue = CType(target, System.Windows.Controls.Slider)
            Case 270
                Me.Tbtn_UDAVCycle = CType(target, System.Windows.Controls.Primitives.ToggleButton)
            Case 271
                Me.Tb4UDLearnEnglishQ = CType(target, System.Windows.Controls.Primitives.ToggleButton)
            Case 272
                Me.TxtB4TagRotate_C1 = CType(target, System.Windows.Controls.TextBlock)
            Case 273
                Me.Sld4ImageRotate_C1 = CType(target, System.Windows.Controls.Slider)
            Case 274
                Me.Btn4CCtrAdd90D_C1 = CType(target, System.Windows.Controls.Button)
            Case 275
                Me.Btn4CCtrSub90D_C1 = CType(target, System.Windows.Controls.Button)
            Case 276
                Me.Btn4UDResetViewSize_C1 = CType(target, System.Windows.Controls.Button)
            Case 277
                Me.tglBtn4CSB_LockUnionView = CType(target, System.Windows.Controls.Primitives.ToggleButton)
            Case 278
                Me.TxtB4UDTagSpeedRatio = CType(target, System.Windows.Controls.TextBlock)
            Case 279
                Me.TxtRun4UDSpeedRatio = CType(target, System.Windows.Documents.Run)
            Case 280
                Me.Sld4UDSpeedRatio = CType(target, System.Windows.Controls.Slider)
            Case 281
                Me.TB4ProcessTools = CType(target, System.Windows.Controls.ToolBar)
            Case 282
                Me.tglBtn4Snape = CType(target, System.Windows.Controls.Primitives.ToggleButton)
            Case 283
                Me.tglBtn4AddWaterMart = CType(target, System.Windows.Controls.Primitives.ToggleButton)
            Case 284
                Me.tglBtn4SelectedRegion4UV = CType(target, System.Windows.Controls.Primitives.ToggleButton)
            Case 285
                Me.Btn4TurnBlackWhite = CType(target, System.Windows.Controls.Button)
            Case 286
                Me.Btn4VolumeAddMore10dB = CType(target, System.Windows.Controls.Button)
            Case 287
                Me.TB4ViewFlip = CType(target, System.Windows.Controls.ToolBar)
            Case 288
                Me.RadB4Original = CType(target, System.Windows.Controls.RadioButton)
            Case 289
                Me.RadB4Updown = CType(target, System.Windows.Controls.RadioButton)
            Case 290
                Me.RadB4Leftright = CType(target, System.Windows.Controls.RadioButton)
            Case 291
                Me.RadB4Turn90 = CType(target, System.Windows.Controls.RadioButton)
            Case 292
                Me.RadB4Turn180 = CType(target, System.Windows.Controls.RadioButton)
            Case 293
                Me.RadB4Turn270 = CType(target, System.Windows.Controls.RadioButton)
            Case 294
                Me.RadB4Turn360 = CType(target, System.Windows.Controls.RadioButton)
            Case 295
                Me.btn4VideoFlipOperation = CType(target, System.Windows.Controls.Button)
            Case 296
                Me.TabItem4AudioControl = CType(target, System.Windows.Controls.TabItem)
            Case 297
                Me.Sld4AudioTimeLine = CType(target, System.Windows.Controls.Slider)
            Case 298
                Me.TBlck4UDNowTime2 = CType(target, System.Windows.Controls.TextBlock)
            Case 299
                Me.TBlck4UDTotalTime2 = CType(target, System.Windows.Controls.TextBlock)
            Case 300
                Me.Tbtn_UDAVPlay2 = CType(target, System.Windows.Controls.Primitives.ToggleButton)
            Case 301
                Me.BtnUDGoBackward_C2 = CType(target, System.Windows.Controls.Button)
            Case 302
                Me.BtnUDGoForward_C2 = CType(target, System.Windows.Controls.Button)
            Case 303
                Me.Sld4UDSoundValue2 = CType(target, System.Windows.Controls.Slider)
            Case 304
                Me.Tbtn_UDAVCycle2 = CType(target, System.Windows.Controls.Primitives.ToggleButton)
            Case 305
                Me.TxtB4UDTagSpeedRatio2 = CType(target, System.Windows.Controls.TextBlock)
            Case 306
                Me.TxtRun4UDSpeedRatio2 = CType(target, System.Windows.Documents.Run)
            Case 307
                Me.Sld4UDSpeedRatio2 = CType(target, System.Windows.Controls.Slider)
            Case 308
                Me.TB4ProcessTools2 = CType(target, System.Windows.Controls.ToolBar)
            Case 309
                Me.tglBtn4Snape2 = CType(target, System.Windows.Controls.Primitives.ToggleButton)
            Case 310
                Me.Btn4VolumeAddMore10dB2 = CType(target, System.Windows.Controls.Button)
            Case 311
                Me.TabItem4GifControl = CType(target, System.Windows.Controls.TabItem)
            Case 312
                Me.TxtB4TagRotate_C3 = CType(target, System.Windows.Controls.TextBlock)
            Case 313
                Me.Sld4ImageRotate_C3 = CType(target, System.Windows.Controls.Slider)
            Case 314
                Me.Btn4CCtrAdd90D_C3 = CType(target, System.Windows.Controls.Button)
            Case 315
                Me.Btn4CCtrSub90D_C3 = CType(target, System.Windows.Controls.Button)
            Case 316
                Me.Btn4ResetViewSize_C3 = CType(target, System.Windows.Controls.Button)
            Case 317
                Me.tglBtn4CSB_LockUnionView3 = CType(target, System.Windows.Controls.Primitives.ToggleButton)
            Case 318
                Me.BtnUDGoBackward_C3 = CType(target, System.Windows.Controls.Button)
            Case 319
                Me.BtnUDGoForward_C3 = CType(target, System.Windows.Controls.Button)
            Case 320
                Me.TB4GifViewFlip = CType(target, System.Windows.Controls.ToolBar)
            Case 321
                Me.RadB4GifOriginal = CType(target, System.Windows.Controls.RadioButton)
            Case 322
                Me.FlipV4GifR0 = CType(target, System.Windows.Controls.TextBlock)
            Case 323
                Me.RadB4GifUpdown = CType(target, System.Windows.Controls.RadioButton)
            Case 324
                Me.RadB4GifLeftright = CType(target, System.Windows.Controls.RadioButton)
            Case 325
                Me.RadB4GifTurn90 = CType(target, System.Windows.Controls.RadioButton)
            Case 326
                Me.RadB4GifTurn180 = CType(target, System.Windows.Controls.RadioButton)
            Case 327
                Me.RadB4GifTurn270 = CType(target, System.Windows.Controls.RadioButton)
            Case 328
                Me.RadB4GifTurn360 = CType(target, System.Windows.Controls.RadioButton)
            Case 329
                Me.btn4VideoFlipOperation3 = CType(target, System.Windows.Controls.Button)
            Case 330
                Me.tglBtn4ShowGifFrames = CType(target, System.Windows.Controls.Primitives.ToggleButton)
            Case 331
                Me.TB4FrameProcessToolsInGIf = CType(target, System.Windows.Controls.ToolBar)
            Case 332
                ' The six frame buttons from here to case 337 are not kept in fields. Code reaches
                ' them only as the sender of their Click handlers.
                AddHandler CType(target, System.Windows.Controls.Button).Click, AddressOf Me.btnImportImageFilesAsFrames
            Case 333
                AddHandler CType(target, System.Windows.Controls.Button).Click, AddressOf Me.btnReverseFrames
            Case 334
                AddHandler CType(target, System.Windows.Controls.Button).Click, AddressOf Me.btnDelSelectFrameItem
            Case 335
                AddHandler CType(target, System.Windows.Controls.Button).Click, AddressOf Me.btnSaveSelectFrameItem
            Case 336
                AddHandler CType(target, System.Windows.Controls.Button).Click, AddressOf Me.btnSaveAllFrameItem
            Case 337
                AddHandler CType(target, System.Windows.Controls.Button).Click, AddressOf Me.btnSaveFramesAsGif
            Case 338
                Me.tglBtn4ShowOneFrame = CType(target, System.Windows.Controls.Primitives.ToggleButton)
            Case 339
                Me.TB4ProcessToolsInGIf = CType(target, System.Windows.Controls.ToolBar)
            Case 340
                Me.tglBtn4SnapeInGif = CType(target, System.Windows.Controls.Primitives.ToggleButton)
            Case 341
                Me.tglBtn4AddWaterMartInGif = CType(target, System.Windows.Controls.Primitives.ToggleButton)
            Case 342
                Me.tglBtn4SelectedRegion4Gif = CType(target, System.Windows.Controls.Primitives.ToggleButton)
            Case 343
                Me.TabItem4PictureControl = CType(target, System.Windows.Controls.TabItem)
            Case 344
                Me.TxtB4TagRotate_C2 = CType(target, System.Windows.Controls.TextBlock)
            Case 345
                Me.Sld4ImageRotate_C2 = CType(target, System.Windows.Controls.Slider)
            Case 346
                Me.Btn4CCtrAdd90D_C2 = CType(target, System.Windows.Controls.Button)
            Case 347
                Me.Btn4CCtrSub90D_C2 = CType(target, System.Windows.Controls.Button)
            Case 348
                Me.Btn4ResetViewSize_C2 = CType(target, System.Windows.Controls.Button)
            Case 349
                Me.tglBtn4CSB_LockUnionView2 = CType(target, System.Windows.Controls.Primitives.ToggleButton)
            Case 350
                Me.TxtBlock4auto = CType(target, System.Windows.Controls.TextBlock)
            Case 351
                Me.TxtBlock4ShowDelay = CType(target, System.Windows.Controls.TextBlock)
            Case 352
                Me.Sld4AutoTimeSpan = CType(target, System.Windows.Controls.Slider)
            Case 353
                Me.BtnGoBackward = CType(target, System.Windows.Controls.Button)
            Case 354
                Me.BtnGoBackwardFast = CType(target, System.Windows.Controls.Button)
            Case 355
                Me.BtnGoForward = CType(target, System.Windows.Controls.Button)
            Case 356
                Me.BtnGoForwardFast = CType(target, System.Windows.Controls.Button)
            Case 357
                Me.Btn4AutoLeft = CType(target, System.Windows.Controls.Button)
            Case 358
                Me.Btn4AutoRight = CType(target, System.Windows.Controls.Button)
            Case 359
                Me.Btn4ImageShowMode = CType(target, System.Windows.Controls.Button)
            Case 360
                Me.TB4ImgViewFlip = CType(target, System.Windows.Controls.ToolBar)
            Case 361
                Me.RadB4ImgOriginal = CType(target, System.Windows.Controls.RadioButton)
            Case 362
                Me.FlipV4ImgR0 = CType(target, System.Windows.Controls.TextBlock)
            Case 363
                Me.RadB4ImgUpdown = CType(target, System.Windows.Controls.RadioButton)
            Case 364
                Me.RadB4ImgLeftright = CType(target, System.Windows.Controls.RadioButton)
            Case 365
                Me.RadB4ImgTurn90 = CType(target, System.Windows.Controls.RadioButton)
            Case 366
                Me.RadB4ImgTurn180 = CType(target, System.Windows.Controls.RadioButton)
            Case 367
                Me.RadB4ImgTurn270 = CType(target, System.Windows.Controls.RadioButton)
            Case 368
                Me.RadB4ImgTurn360 = CType(target, System.Windows.Controls.RadioButton)
            Case 369
                Me.btn4VideoFlipOperation2 = CType(target, System.Windows.Controls.Button)
            Case 370
                Me.TB4ProcessToolsInImg = CType(target, System.Windows.Controls.ToolBar)
            Case 371
                Me.tglBtn4SnapeInImg = CType(target, System.Windows.Controls.Primitives.ToggleButton)
            Case 372
                Me.tglBtn4AddWaterMartInImg = CType(target, System.Windows.Controls.Primitives.ToggleButton)
            Case 373
                Me.tglBtn4SelectedRegion4Img = CType(target, System.Windows.Controls.Primitives.ToggleButton)
            Case 374
                Me.tglBtn4Img2Background = CType(target, System.Windows.Controls.Primitives.ToggleButton)
            Case 375
                Me.TabItem4MultiPicControl = CType(target, System.Windows.Controls.TabItem)
            Case 376
                Me.Btn4MulitImageShowMode = CType(target, System.Windows.Controls.Button)
            Case 377
                Me.TabItem4MultiFilesControl = CType(target, System.Windows.Controls.TabItem)
            Case 378
                Me.TB4ProcessToolsInMulitFileShow = CType(target, System.Windows.Controls.ToolBar)
            Case 379
                Me.CombBox4FileInShowNumber = CType(target, System.Windows.Controls.ComboBox)
                ' TextChanged runs on every keystroke. Typing "12" calls
                ' CombBox4FileInShowNumber_TextChanged twice, first with the text "1" and then
                ' with "12". e.Changes gives the offset and the added and removed length of each
                ' edit.
                Me.CombBox4FileInShowNumber.AddHandler(System.Windows.Controls.Primitives.TextBoxBase.TextChangedEvent, New System.Windows.Controls.TextChangedEventHandler(AddressOf Me.CombBox4FileInShowNumber_TextChanged))
            Case 380
                Me.ContCon4ViewColum = CType(target, System.Windows.Controls.ContentControl)
            Case 381
                Me.ContCon4ViewRow = CType(target, System.Windows.Controls.ContentControl)
            Case 382
                Me.BtnUDGoBackward_C4 = CType(target, System.Windows.Controls.Button)
            Case 383
                Me.BtnGoBackwardFast_C1 = CType(target, System.Windows.Controls.Button)
            Case 384
                Me.BtnUDGoForward_C4 = CType(target, System.Windows.Controls.Button)
            Case 385
                Me.BtnGoForwardFast_C1 = CType(target, System.Windows.Controls.Button)
            Case 386
                Me.TxtBlock4auto_C1 = CType(target, System.Windows.Controls.TextBlock)
            Case 387
                Me.TxtBlock4ShowDelay_C1 = CType(target, System.Windows.Controls.TextBlock)
            Case 388
                Me.Sld4AutoTimeSpan_C1 = CType(target, System.Windows.Controls.Slider)
            Case 389
                Me.Btn4AutoLeft_C1 = CType(target, System.Windows.Controls.Button)
            Case 390
                Me.Btn4AutoRight_C1 = CType(target, System.Windows.Controls.Button)
            Case 391
                Me.TabItem4TxtControl = CType(target, System.Windows.Controls.TabItem)
            Case 392
                Me.BtnUDGoBackward_C5 = CType(target, System.Windows.Controls.Button)
            Case 393
                Me.BtnUDGoForward_C5 = CType(target, System.Windows.Controls.Button)
            Case 394
                Me.TabItem4ThreeDTest = CType(target, System.Windows.Controls.TabItem)
            Case 395
                Me.TabItem4MediaControl = CType(target, System.Windows.Controls.TabItem)
            Case 396
                Me.Sld4AVPlayTime = CType(target, System.Windows.Controls.Slider)
                Me.Sld4AVPlayTime.AddHandler(System.Windows.Controls.Primitives.Thumb.DragStartedEvent, New System.Windows.Controls.Primitives.DragStartedEventHandler(AddressOf Me.Sld4AVPlayTime_DragStarted))
                Me.Sld4AVPlayTime.AddHandler(System.Windows.Controls.Primitives.Thumb.DragCompletedEvent, New System.Windows.Controls.Primitives.DragCompletedEventHandler(AddressOf Me.Sld4AVPlayTime_DragCompleted))
            Case 397
                Me.TBlck4NowTime = CType(target, System.Windows.Controls.TextBlock)
            Case 398
                Me.TBlck4TotalTime = CType(target, System.Windows.Controls.TextBlock)
            Case 399
                Me.Tbtn_AVPlay = CType(target, System.Windows.Controls.Primitives.ToggleButton)
            Case 400
                Me.BtnGoBackward_C0 = CType(target, System.Windows.Controls.Button)
            Case 401
                Me.BtnGoForward_C0 = CType(target, System.Windows.Controls.Button)
            Case 402
                Me.Cnv4MediaOperations = CType(target, System.Windows.Controls.Canvas)
            Case 403
                Me.Sld4SoundValue = CType(target, System.Windows.Controls.Slider)
            Case 404
                Me.Btn4TestFullScreen = CType(target, System.Windows.Controls.Button)
            Case 405
                Me.Tbtn_AVCycle = CType(target, System.Windows.Controls.Primitives.ToggleButton)
            Case 406
                Me.Tb4LearnEnglishQ = CType(target, System.Windows.Controls.Primitives.ToggleButton)
            Case 407
                Me.Btn4ResetViewSize_C1 = CType(target, System.Windows.Controls.Button)
            Case 408
                Me.TxtB4TagSpeedRatio = CType(target, System.Windows.Controls.TextBlock)
            Case 409
                Me.TxtRun4SpeedRatio = CType(target, System.Windows.Documents.Run)
            Case 410
                Me.Sld4SpeedRatio = CType(target, System.Windows.Controls.Slider)
            Case 411
                Me.btn_AVSnapePic = CType(target, System.Windows.Controls.Button)
            Case 412
                Me.btn_AVSnapeGif = CType(target, System.Windows.Controls.Primitives.ToggleButton)
            Case 413
                Me.Cnv4MediaProcessing = CType(target, System.Windows.Controls.Canvas)
            Case 414
                Me.ChkBox4Mult_C1 = CType(target, System.Windows.Controls.CheckBox)
            Case 415
                Me.TB4InputDir_C1 = CType(target, System.Windows.Controls.TextBlock)
            Case 416
                Me.btn4StopQuit = CType(target, System.Windows.Controls.Button)
            Case 417
                Me.TB4OutputDir_C1 = CType(target, System.Windows.Controls.TextBlock)
            Case 418
                ' tblk4OutputDir_C1 is a Run, an inline piece of text. Setting its Text replaces
                ' that piece alone and leaves any other text in its TextBlock as it was.
                Me.tblk4OutputDir_C1 = CType(target, System.Windows.Documents.Run)
            Case 419
                Me.DockPnl4InfoShow = CType(target, System.Windows.Controls.DockPanel)
            Case 420
                Me.INFTrFGrp4ST = CType(target, System.Windows.Media.TransformGroup)
            Case 421
                Me.INFTranslateTF4ME = CType(target, System.Windows.Media.TranslateTransform)
            Case 422
                Me.TxtBox4InfoShow = CType(target, System.Windows.Controls.TextBox)
            Case 423
                Me.TabCtr4ConfigBoard = CType(target, System.Windows.Controls.TabControl)
            Case 424
                Me.CFGTrFGrp4ST = CType(target, System.Windows.Media.TransformGroup)
            Case 425
                Me.CFGTranslateTF4ME = CType(target, System.Windows.Media.TranslateTransform)
            Case 426
                ' Button_Click_2's button is kept in no field, so the handler reaches it only
                ' through sender. Another handler in the class cannot change that button's state
                ' directly.
                AddHandler CType(target, System.Windows.Controls.Button).Click, AddressOf Me.Button_Click_2
            Case 427
                Me.Btn4HalfNumberOfFileList = CType(target, System.Windows.Controls.Button)
            Case 428
                Me.Grid4RegionSelected = CType(target, System.Windows.Controls.Grid)
            Case 429
                ' The eight thumbs from here to case 436 attach DragDelta only. None of them has a
                ' start or end handler, unlike case 468.
                AddHandler CType(target, System.Windows.Controls.Primitives.Thumb).DragDelta, AddressOf Me.RegionSelectedThumb4Top_DragDelta
            Case 430
                AddHandler CType(target, System.Windows.Controls.Primitives.Thumb).DragDelta, AddressOf Me.RegionSelectedThumb4Left_DragDelta
            Case 431
                AddHandler CType(target, System.Windows.Controls.Primitives.Thumb).DragDelta, AddressOf Me.RegionSelectedThumb4Right_DragDelta
            Case 432
                AddHandler CType(target, System.Windows.Controls.Primitives.Thumb).DragDelta, AddressOf Me.RegionSelectedThumb4Bottom_DragDelta
            Case 433
                AddHandler CType(target, System.Windows.Controls.Primitives.Thumb).DragDelta, AddressOf Me.RegionSelectedThumb4TopLeft_DragDelta
            Case 434
                AddHandler CType(target, System.Windows.Controls.Primitives.Thumb).DragDelta, AddressOf Me.RegionSelectedThumb4TopRight_DragDelta
            Case 435
                AddHandler CType(target, System.Windows.Controls.Primitives.Thumb).DragDelta, AddressOf Me.RegionSelectedThumb4BottomLeft_DragDelta
            Case 436
                AddHandler CType(target, System.Windows.Controls.Primitives.Thumb).DragDelta, AddressOf Me.RegionSelectedThumb4BottomRight_DragDelta
            Case 437
                Me.tglBtn4_RegionSelectedCfg = CType(target, System.Windows.Controls.Primitives.ToggleButton)
            Case 438
                Me.tglBtn4_RegionSelectedLockLocation = CType(target, System.Windows.Controls.Primitives.ToggleButton)
            Case 439
                Me.tglBtn4_RegionSelectedClose = CType(target, System.Windows.Controls.Primitives.ToggleButton)
            Case 440
                Me.Btn4RSProcessNow = CType(target, System.Windows.Controls.Button)
            Case 441
                Me.tglBtn4ShowTaskListCrab2 = CType(target, System.Windows.Controls.Primitives.ToggleButton)
            Case 442
                Me.tglButton4ShowRSPar = CType(target, System.Windows.Controls.Primitives.ToggleButton)
            Case 443
                ' grid4SRParameters is a StackPanel, so Grid.Row and Grid.Column settings on its
                ' children have no effect.
                Me.grid4SRParameters = CType(target, System.Windows.Controls.StackPanel)
            Case 444
                Me.TextBlk4ShowTooltip = CType(target, System.Windows.Controls.TextBlock)
            Case 445
                Me.TB4RegionSelectedFun = CType(target, System.Windows.Controls.StackPanel)
            Case 446
                Me.RadB4RSEraseWaterMark = CType(target, System.Windows.Controls.RadioButton)
                ' Checked fires only when IsChecked turns True. Clicking a radio button that is
                ' already checked raises no event, so the current choice is not sent again.
                ' Checked also fires when IsChecked is set from code.
                AddHandler Me.RadB4RSEraseWaterMark.Checked, AddressOf Me.RadB4RSEraseWaterMark_Checked
            Case 447
                Me.RadB4OAddMosac = CType(target, System.Windows.Controls.RadioButton)
                ' When this handler is attached, the parameter sliders of cases 453 to 456 may not
                ' have been connected yet. A Checked raised before their cases run finds
                ' Slider4RSMosaic and the Gaussian sliders still Nothing.
                AddHandler Me.RadB4OAddMosac.Checked, AddressOf Me.RadB4RSEraseWaterMark_Checked
            Case 448
                Me.RadB4OAddMosacOutSide = CType(target, System.Windows.Controls.RadioButton)
                AddHandler Me.RadB4OAddMosacOutSide.Checked, AddressOf Me.RadB4RSEraseWaterMark_Checked
            Case 449
                Me.RadB4GaussianBlur = CType(target, System.Windows.Controls.RadioButton)
                AddHandler Me.RadB4GaussianBlur.Checked, AddressOf Me.RadB4RSEraseWaterMark_Checked
            Case 450
                Me.RadB4GaussianBlurOutSide = CType(target, System.Windows.Controls.RadioButton)
                AddHandler Me.RadB4GaussianBlurOutSide.Checked, AddressOf Me.RadB4RSEraseWaterMark_Checked
            Case 451
                Me.Grid4RSUIParametersBoard = CType(target, System.Windows.Controls.Grid)
            Case 452
                Me.StkPanel4RSMosaicParameter = CType(target, System.Windows.Controls.StackPanel)
            Case 453
                Me.Slider4RSMosaic = CType(target, System.Windows.Controls.Slider)
            Case 454
                Me.StkPanel4RSGaussianParameter = CType(target, System.Windows.Controls.StackPanel)
            Case 455
                Me.Slider4RSGaussianSigma = CType(target, System.Windows.Controls.Slider)
            Case 456
                Me.Slider4RSGaussianStep = CType(target, System.Windows.Controls.Slider)
            Case 457
                Me.stkPanel4RSUICfgBoard = CType(target, System.Windows.Controls.StackPanel)
            Case 458
                Me.Slider4RSOpacity = CType(target, System.Windows.Controls.Slider)
            Case 459
                Me.Slider4RSConfigOpacity = CType(target, System.Windows.Controls.Slider)
            Case 460
                Me.Grid4ClippingScreenBoard = CType(target, System.Windows.Controls.Grid)
            Case 461
                ' The eight thumbs from here to case 468 each get a separate DragDelta handler.
                ' They are apart from the eight region-selection thumbs in cases 429 to 436, which
                ' use a different set of handlers.
                AddHandler CType(target, System.Windows.Controls.Primitives.Thumb).DragDelta, AddressOf Me.onTopDragDelta
            Case 462
                AddHandler CType(target, System.Windows.Controls.Primitives.Thumb).DragDelta, AddressOf Me.onLeftDragDelta
            Case 463
                AddHandler CType(target, System.Windows.Controls.Primitives.Thumb).DragDelta, AddressOf Me.onRightDragDelta
            Case 464
                AddHandler CType(target, System.Windows.Controls.Primitives.Thumb).DragDelta, AddressOf Me.onBottomDragDelta
            Case 465
                AddHandler CType(target, System.Windows.Controls.Primitives.Thumb).DragDelta, AddressOf Me.OnTopLeft_DragDelta
            Case 466
                AddHandler CType(target, System.Windows.Controls.Primitives.Thumb).DragDelta, AddressOf Me.OnTopRight_DragDelta
            Case 467
                AddHandler CType(target, System.Windows.Controls.Primitives.Thumb).DragDelta, AddressOf Me.OnBottomLeft_DragDelta
            Case 468
                ' A Thumb raises DragStarted on press, DragDelta for each move and DragCompleted
                ' on release. onDragStarted therefore runs before any onRightBottomDragDelta call
                ' of the same drag, and onDragCompleted runs after the last one, even though
                ' DragDelta is attached first here.
                AddHandler CType(target, System.Windows.Controls.Primitives.Thumb).DragDelta, AddressOf Me.onRightBottomDragDelta
                AddHandler CType(target, System.Windows.Controls.Primitives.Thumb).DragStarted, AddressOf Me.onDragStarted
                AddHandler CType(target, System.Windows.Controls.Primitives.Thumb).DragCompleted, AddressOf Me.onDragCompleted
            Case 469
                Me.tglBtn4CSB_Cfg = CType(target, System.Windows.Controls.Primitives.ToggleButton)
            Case 470
                Me.tglBtn4CSB_LockLocation = CType(target, System.Windows.Controls.Primitives.ToggleButton)
            Case 471
                Me.tglBtn4CSB_Close = CType(target, System.Windows.Controls.Primitives.ToggleButton)
            Case 472
                Me.TB4XYWHRangeSetting = CType(target, System.Windows.Controls.ToolBar)
            Case 473
                Me.TxtBox4Pixel_X = CType(target, System.Windows.Controls.TextBox)
            Case 474
                Me.TxtBox4Pixel_Y = CType(target, System.Windows.Controls.TextBox)
            Case 475
                Me.TxtBox4Pixel_W = CType(target, System.Windows.Controls.TextBox)
            Case 476
                Me.TxtBox4Pixel_H = CType(target, System.Windows.Controls.TextBox)
            Case 477
                ' tglBtn4CSB_FullView is a plain Button with no IsChecked state. tglBtn4Reset in
                ' case 618 is a Button as well.
                Me.tglBtn4CSB_FullView = CType(target, System.Windows.Controls.Button)
            Case 478
                Me.Btn4ProcessNow = CType(target, System.Windows.Controls.Button)
            Case 479
                Me.tglBtn4ShowTaskListCrab = CType(target, System.Windows.Controls.Primitives.ToggleButton)
            Case 480
                Me.CboBox4CSB_OutType = CType(target, System.Windows.Controls.ComboBox)
            Case 481
                Me.tglBtn4CSB_ProcessSelected = CType(target, System.Windows.Controls.Primitives.ToggleButton)
            Case 482
                Me.tblk4OutputDir = CType(target, System.Windows.Controls.Button)
            Case 483
                Me.StkPanel4TimeSetting = CType(target, System.Windows.Controls.StackPanel)
            Case 484
                Me.Grid4TimePointFrame = CType(target, System.Windows.Controls.Grid)
            Case 485
                Me.Grid4StartPointFrame = CType(target, System.Windows.Controls.Grid)
            Case 486
                Me.tglBtn4StartPointLock = CType(target, System.Windows.Controls.Primitives.ToggleButton)
            Case 487
                Me.TxtBox4StartPoint = CType(target, System.Windows.Controls.TextBox)
            Case 488
                Me.Grid4EndPointFrame = CType(target, System.Windows.Controls.Grid)
            Case 489
                Me.TxtBox4EndPoint = CType(target, System.Windows.Controls.TextBox)
            Case 490
                Me.tglBtn4EndPointLock = CType(target, System.Windows.Controls.Primitives.ToggleButton)
            Case 491
                Me.TB4TimeRangeLengthSetting = CType(target, System.Windows.Controls.ToolBar)
            Case 492
                Me.tglBtn4TimeLengthLock = CType(target, System.Windows.Controls.Primitives.ToggleButton)
            Case 493
                Me.TxtBox4SE_Length = CType(target, System.Windows.Controls.TextBox)
            Case 494
                Me.CmbBox4DefineTimeLength = CType(target, System.Windows.Controls.ComboBox)
            Case 495
                Me.ScrV4AVPlayTime = CType(target, System.Windows.Controls.ScrollViewer)
            Case 496
                Me.Sld4TimeRange = CType(target, System.Windows.Controls.Slider)
            Case 497
                Me.Tbtn_UDAVPlay_Copy1 = CType(target, System.Windows.Controls.Primitives.ToggleButton)
            Case 498
                Me.Btn4SubScale = CType(target, System.Windows.Controls.Button)
            Case 499
                Me.Btn4AddScale = CType(target, System.Windows.Controls.Button)
            Case 500
                Me.tglBtn4TimeAdjBoardShow = CType(target, System.Windows.Controls.Primitives.ToggleButton)
            Case 501
                Me.Btn4AutoSkip1 = CType(target, System.Windows.Controls.Button)
            Case 502
                Me.Btn4AdjSkip1 = CType(target, System.Windows.Controls.Button)
            Case 503
                Me.Btn4AdjSkip2 = CType(target, System.Windows.Controls.Button)
            Case 504
                Me.Btn4AutoSkip2 = CType(target, System.Windows.Controls.Button)
            Case 505
                Me.Btn4AutoSkip3 = CType(target, System.Windows.Controls.Button)
            Case 506
                Me.Btn4AdjSkip3 = CType(target, System.Windows.Controls.Button)
            Case 507
                Me.Btn4AdjSkip4 = CType(target, System.Windows.Controls.Button)
            Case 508
                Me.Btn4AutoSkip4 = CType(target, System.Windows.Controls.Button)
            Case 509
                Me.Btn4AutoSkip5 = CType(target, System.Windows.Controls.Button)
            Case 510
                Me.Btn4AdjSkip5 = CType(target, System.Windows.Controls.Button)
            Case 511
                Me.Btn4AdjSkip6 = CType(target, System.Windows.Controls.Button)
            Case 512
                Me.Btn4AutoSkip6 = CType(target, System.Windows.Controls.Button)
            Case 513
                Me.Btn4AutoSkip7 = CType(target, System.Windows.Controls.Button)
            Case 514
                Me.Btn4AdjSkip7 = CType(target, System.Windows.Controls.Button)
            Case 515
                Me.Btn4AdjSkip8 = CType(target, System.Windows.Controls.Button)
            Case 516
                Me.Btn4AutoSkip8 = CType(target, System.Windows.Controls.Button)
            Case 517
                Me.Btn4AutoSkip9 = CType(target, System.Windows.Controls.Button)
            Case 518
                Me.Btn4AdjSkip9 = CType(target, System.Windows.Controls.Button)
            Case 519
                Me.Btn4AdjSkip10 = CType(target, System.Windows.Controls.Button)
            Case 520
                Me.Btn4AutoSkip10 = CType(target, System.Windows.Controls.Button)
            Case 521
                Me.TabCtrl4CSMask = CType(target, System.Windows.Controls.TabControl)
            Case 522
                Me.TabItem4VideoMask = CType(target, System.Windows.Controls.TabItem)
            Case 523
                Me.ChkBox4NoIn = CType(target, System.Windows.Controls.CheckBox)
            Case 524
                Me.ChkBox4NoRange = CType(target, System.Windows.Controls.CheckBox)
            Case 525
                Me.ChkBox4NoOutDetail = CType(target, System.Windows.Controls.CheckBox)
            Case 526
                Me.ChkBox4NoCfgParameterBoard = CType(target, System.Windows.Controls.CheckBox)
            Case 527
                Me.ChkBox4NoSaveAs = CType(target, System.Windows.Controls.CheckBox)
            Case 528
                Me.ChkBox4NoTimeAdj = CType(target, System.Windows.Controls.CheckBox)
            Case 529
                Me.Slider4CSCFGOpacity = CType(target, System.Windows.Controls.Slider)
            Case 530
                Me.btn4CSDashType = CType(target, System.Windows.Controls.Primitives.ToggleButton)
            Case 531
                Me.Bdr4CSRectColor = CType(target, System.Windows.Controls.Border)
            Case 532
                Me.btn4CSRectColor = CType(target, System.Windows.Shapes.Rectangle)
            Case 533
                Me.TabItem4PictureMask = CType(target, System.Windows.Controls.TabItem)
            Case 534
                Me.TetBlock4GreenScreenFile = CType(target, System.Windows.Controls.TextBlock)
            Case 535
                Me.tblk4GSreenFile = CType(target, System.Windows.Documents.Run)
            Case 536
                Me.TbCtrl4Output = CType(target, System.Windows.Controls.TabControl)
            Case 537
                Me.TabItem4IMG2IMG = CType(target, System.Windows.Controls.TabItem)
            Case 538
                Me.TabItem4GIF2GIF = CType(target, System.Windows.Controls.TabItem)
            Case 539
                Me.ChkBox4GifOutputGIfScale = CType(target, System.Windows.Controls.CheckBox)
            Case 540
                Me.TxtBox4GIFOutputGIFScale = CType(target, System.Windows.Controls.TextBox)
            Case 541
                Me.Sld4GIFOutputGIFScale = CType(target, System.Windows.Controls.Slider)
            Case 542
                Me.TabItem4GIF2Video = CType(target, System.Windows.Controls.TabItem)
            Case 543
                Me.ChkBox4GifOutputVIDEOScale = CType(target, System.Windows.Controls.CheckBox)
            Case 544
                Me.TxtBox4GIFOutputVIDEOScale = CType(target, System.Windows.Controls.TextBox)
            Case 545
                Me.Sld4GIFOutputVIDEOScale = CType(target, System.Windows.Controls.Slider)
            Case 546
                Me.CboBox4GIFOutputVideoFormat = CType(target, System.Windows.Controls.ComboBox)
            Case 547
                Me.TabItem4Video2IMG = CType(target, System.Windows.Controls.TabItem)
            Case 548
                Me.TabItem4Video2Frames = CType(target, System.Windows.Controls.TabItem)
            Case 549
                Me.ChkBox4OnlyKeyFrame = CType(target, System.Windows.Controls.CheckBox)
            Case 550
                Me.TabItem4Video2Gif = CType(target, System.Windows.Controls.TabItem)
            Case 551
                Me.ChkBox4OutputScale = CType(target, System.Windows.Controls.CheckBox)
            Case 552
                Me.ChkBox4Outputfps = CType(target, System.Windows.Controls.CheckBox)
            Case 553
                Me.ChkBox4BestDetail = CType(target, System.Windows.Controls.CheckBox)
            Case 554
                Me.TxtBox4OutputScale = CType(target, System.Windows.Controls.TextBox)
            Case 555
                Me.Sld4OutputScale = CType(target, System.Windows.Controls.Slider)
            Case 556
                Me.TxtBox4Outputfps = CType(target, System.Windows.Controls.TextBox)
            Case 557
                Me.Sld4Outputfps = CType(target, System.Windows.Controls.Slider)
            Case 558
                Me.Label5 = CType(target, System.Windows.Controls.Label)
            Case 559
                Me.TabItem4Video2Audio = CType(target, System.Windows.Controls.TabItem)
            Case 560
                Me.CboBox4AudioFormat = CType(target, System.Windows.Controls.ComboBox)
            Case 561
                Me.TabItem4Video2Video = CType(target, System.Windows.Controls.TabItem)
            Case 562
                Me.ChkBox4VOutputScale = CType(target, System.Windows.Controls.CheckBox)
            Case 563
                Me.TxtBox4VOutputScale = CType(target, System.Windows.Controls.TextBox)
            Case 564
                Me.SldVOutputScale = CType(target, System.Windows.Controls.Slider)
            Case 565
                Me.CboBox4VideoFormat = CType(target, System.Windows.Controls.ComboBox)
            Case 566
                Me.TextBlock2v = CType(target, System.Windows.Controls.TextBlock)
            Case 567
                Me.Label6 = CType(target, System.Windows.Controls.Label)
            Case 568
                Me.TxtBox4VOutputScaleH = CType(target, System.Windows.Controls.TextBox)
            Case 569
                Me.SldVOutputScaleH = CType(target, System.Windows.Controls.Slider)
            Case 570
                Me.Label7 = CType(target, System.Windows.Controls.Label)
            Case 571
                Me.TabItem4Audio2Audio = CType(target, System.Windows.Controls.TabItem)
            Case 572
                Me.TabItem4Audio2Voice = CType(target, System.Windows.Controls.TabItem)
            Case 573
                Me.TabItem4TXT2TXT = CType(target, System.Windows.Controls.TabItem)
            Case 574
                Me.TabItem4EmptyOut = CType(target, System.Windows.Controls.TabItem)
            Case 575
                Me.Grid4SystemConfigBoard = CType(target, System.Windows.Controls.Grid)
            Case 576
                Me.tglBtn4SCSB_Close = CType(target, System.Windows.Controls.Primitives.ToggleButton)
            Case 577
                Me.btn4RegisterSoftware = CType(target, System.Windows.Controls.Button)
            Case 578
                Me.btn4TestCodecPack = CType(target, System.Windows.Controls.Button)
            Case 579
                Me.tglBtn4CardOnView = CType(target, System.Windows.Controls.Primitives.ToggleButton)
            Case 580
                Me.tglBtn4EncodeInstall = CType(target, System.Windows.Controls.Primitives.ToggleButton)
            Case 581
                Me.Sld4SystemConfigBoardOpacity = CType(target, System.Windows.Controls.Slider)
            Case 582
                Me.TxtBlock4auto1 = CType(target, System.Windows.Controls.TextBlock)
            Case 583
                Me.Sld4MidOpacity = CType(target, System.Windows.Controls.Slider)
            Case 584
                ' tglBtn4NextOnClick is a CheckBox. Its IsChecked can be three-state if the markup
                ' allows it, so Nothing is a possible value.
                Me.tglBtn4NextOnClick = CType(target, System.Windows.Controls.CheckBox)
            Case 585
                Me.tblk4OutputDir3 = CType(target, System.Windows.Controls.Button)
            Case 586
                Me.Grid4CenterCtrBoard = CType(target, System.Windows.Controls.Grid)
            Case 587
                Me.BeginSB4PopOutCCB = CType(target, System.Windows.Media.Animation.BeginStoryboard)
            Case 588
                Me.BeginSB4PushInCCB = CType(target, System.Windows.Media.Animation.BeginStoryboard)
            Case 589
                Me.tglBtn4CCB_Cfg = CType(target, System.Windows.Controls.Primitives.ToggleButton)
            Case 590
                Me.Grid4ShowMainCode = CType(target, System.Windows.Controls.Grid)
            Case 591
                Me.ToolBarTray4CenterCtrFolderHandler = CType(target, System.Windows.Controls.ToolBarTray)
            Case 592
                Me.ToolBar4CenterCtrStandarBar = CType(target, System.Windows.Controls.ToolBar)
            Case 593
                ' RadB4CenterCtrLocked, RadB4CenterCtrPopInOut and RadB4CenterCtrConfig are
                ' ToggleButtons too. They have no group behaviour, so each one's IsChecked changes
                ' independently.
                Me.RadB4CenterCtrLocked = CType(target, System.Windows.Controls.Primitives.ToggleButton)
            Case 594
                Me.RadB4CenterCtrPopInOut = CType(target, System.Windows.Controls.Primitives.ToggleButton)
            Case 595
                Me.RadB4CenterCtrConfig = CType(target, System.Windows.Controls.Primitives.ToggleButton)
            Case 596
                Me.Btn4ChangeLanguage = CType(target, System.Windows.Controls.Button)
            Case 597
                Me.Btn4ResetViewSize = CType(target, System.Windows.Controls.Button)
            Case 598
                Me.tglBtn4MainScreen = CType(target, System.Windows.Controls.Primitives.ToggleButton)
            Case 599
                Me.tglBtn4PopDir = CType(target, System.Windows.Controls.Primitives.ToggleButton)
            Case 600
                Me.tglBtn4FilesLst = CType(target, System.Windows.Controls.Primitives.ToggleButton)
            Case 601
                Me.tglBtn4InfoLst = CType(target, System.Windows.Controls.Primitives.ToggleButton)
            Case 602
                Me.tglBtn4FileInfo = CType(target, System.Windows.Controls.Primitives.ToggleButton)
            Case 603
                Me.tglBtn4Help = CType(target, System.Windows.Controls.Primitives.ToggleButton)
            Case 604
                Me.tglBtn4FileInfoXml = CType(target, System.Windows.Controls.Primitives.ToggleButton)
            Case 605
                Me.tglBtn4CtlBoard = CType(target, System.Windows.Controls.Primitives.ToggleButton)
            Case 606
                Me.tglBtn4SysConfigBoard = CType(target, System.Windows.Controls.Primitives.ToggleButton)
            Case 607
                Me.tglBtn4ConfigBoard = CType(target, System.Windows.Controls.Primitives.ToggleButton)
            Case 608
                Me.tglBtn4MainCtrlBoard = CType(target, System.Windows.Controls.Primitives.ToggleButton)
            Case 609
                Me.tglBtn4FramesLst = CType(target, System.Windows.Controls.Primitives.ToggleButton)
            Case 610
                Me.tglBtn4SysAndTest = CType(target, System.Windows.Controls.Primitives.ToggleButton)
            Case 611
                Me.tglBtn4AutoAdjView = CType(target, System.Windows.Controls.Primitives.ToggleButton)
            Case 612
                Me.tglBtn4SnapBoard = CType(target, System.Windows.Controls.Primitives.ToggleButton)
            Case 613
                Me.tglBtn4SubScreen = CType(target, System.Windows.Controls.Primitives.ToggleButton)
            Case 614
                Me.tglBtn4Camera = CType(target, System.Windows.Controls.Primitives.ToggleButton)
            Case 615
                Me.tglBtn4TaskCrab = CType(target, System.Windows.Controls.Primitives.ToggleButton)
            Case 616
                Me.tglBtn4SubScreenII = CType(target, System.Windows.Controls.Primitives.ToggleButton)
            Case 617
                Me.tglBtn4SelectedRegion = CType(target, System.Windows.Controls.Primitives.ToggleButton)
            Case 618
                Me.tglBtn4Reset = CType(target, System.Windows.Controls.Button)
            Case 619
                Me.tglBtn4WaterMarkRegion = CType(target, System.Windows.Controls.Primitives.ToggleButton)
            Case 620
                Me.btn4AddWaterMart = CType(target, System.Windows.Controls.Button)
            Case 621
                Me.Btn4Cut = CType(target, System.Windows.Controls.Button)
            Case 622
                Me.Btn4Exit = CType(target, System.Windows.Controls.Button)
            ' Any id without its own case lands here and sets _contentLoaded. That includes the
            ' numbers skipped above, such as 11, 66 and 214. An element given a new id needs a
            ' matching case, or reaching it will only set this flag.
            Case Else
                Me._contentLoaded = True
        End Select
    End Sub

End Class
