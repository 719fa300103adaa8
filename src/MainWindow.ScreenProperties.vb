' Exposes the window's persisted layout and state values as bindable properties, each kept in a
' shared key/value table through ReadFromModel通用表 and WriteToModel通用表. The key is the property's
' own name and the column is always "数值". Every setter writes first and then calls
' NotifyPropertyChanged with that same name, so a binding that re-reads on the notification gets
' the value just written. Getters cache nothing: each read goes back to the table and converts the
' stored object to the declared type, so the table is the only state these properties share. The
' visibility setters of the 副屏 and 副屏II groups also reset Tbtn4BKmusicPlayPause when hiding, and
' V预览窗ViewBox returns an empty Rect when nothing is stored.
Imports System.Windows
Imports System.Windows.Controls.Primitives
Imports System.Windows.Threading
Imports WPFMediaKit.DirectShow.MediaPlayers


Partial Public Class MainWindow
    Inherits Window
    Implements IOneCancer

#Region "主程序控件"

    ''' <summary>
    ''' The key string, the property name and the name passed to NotifyPropertyChanged must stay
    ''' identical, here and in every property below. Renaming only one of them breaks either the
    ''' table lookup or the binding updates. If the table hands back Nothing, Visual Basic converts
    ''' it to False, so mute reads as off until a value is written.
    ''' </summary>
    Public Property V副屏SoundMute As Boolean
        Get
            ' The stored object is converted to Boolean on return. A value of another kind in the
            ' table, such as a non-numeric string, fails at this conversion rather than at the
            ' write.
            Return ReadFromModel通用表("V副屏SoundMute", "数值")
        End Get
        Set(ByVal value As Boolean)
            '值域
            Me.WriteToModel通用表("V副屏SoundMute", "数值", value)

            '属性改变通知（多个同时改变）
            NotifyPropertyChanged("V副屏SoundMute")

        End Set
    End Property
    ''' <summary>
    ''' Each read converts the stored object to Double, and Nothing becomes 0. If this value feeds a
    ''' WPF Opacity, which spans 0 to 1, an unwritten entry reads as fully transparent. The setter
    ''' stores what it is given, so 1.5 or -0.2 are not clamped here.
    ''' </summary>
    Public Property V副屏Opacity As Double
        Get
            Return ReadFromModel通用表("V副屏Opacity", "数值")
        End Get
        Set(ByVal value As Double)
            '值域
            Me.WriteToModel通用表("V副屏Opacity", "数值", value)

            '属性改变通知（多个同时改变）
            NotifyPropertyChanged("V副屏Opacity")

        End Set
    End Property
    ''' <summary>
    ''' Declared and written as Double, so a value written and read back through this property keeps
    ''' its number unchanged.
    ''' </summary>
    Public Property V副屏NoFileInfo As Double
        Get
            Return ReadFromModel通用表("V副屏NoFileInfo", "数值")
        End Get
        Set(ByVal value As Double)
            '值域
            Me.WriteToModel通用表("V副屏NoFileInfo", "数值", value)

            '属性改变通知（多个同时改变）
            NotifyPropertyChanged("V副屏NoFileInfo")

        End Set
    End Property

    ''' <summary>
    ''' X and Y are separate keys, so moving this view takes two writes and two notifications. A
    ''' listener that reacts to the first notification sees the new X with the old Y.
    ''' </summary>
    Public Property V副屏坐标X As Double
        Get
            Return ReadFromModel通用表("V副屏坐标X", "数值")
        End Get
        Set(ByVal value As Double)
            '值域
            Me.WriteToModel通用表("V副屏坐标X", "数值", value)

            '属性改变通知（多个同时改变）
            NotifyPropertyChanged("V副屏坐标X")

        End Set
    End Property
    ''' <summary>
    ''' Read independently of 坐标X. A caller that needs a consistent point should read both after it
    ''' has finished writing both.
    ''' </summary>
    Public Property V副屏坐标Y As Double
        Get
            Return ReadFromModel通用表("V副屏坐标Y", "数值")
        End Get
        Set(ByVal value As Double)
            '值域
            Me.WriteToModel通用表("V副屏坐标Y", "数值", value)

            '属性改变通知（多个同时改变）
            NotifyPropertyChanged("V副屏坐标Y")

        End Set
    End Property

    ''' <summary>
    ''' Each scale factor is stored exactly as passed. Nothing here rejects 0 or negative values,
    ''' and a Nothing entry reads back as 0.
    ''' </summary>
    Public Property V副屏X缩放 As Double
        Get
            Return ReadFromModel通用表("V副屏X缩放", "数值")
        End Get
        Set(ByVal value As Double)
            '值域
            Me.WriteToModel通用表("V副屏X缩放", "数值", value)

            '属性改变通知（多个同时改变）
            NotifyPropertyChanged("V副屏X缩放")

        End Set
    End Property
    ''' <summary>
    ''' Same rules as V副屏X缩放. The two axes are separate keys, so a uniform scale needs both written
    ''' to the same number.
    ''' </summary>
    Public Property V副屏Y缩放 As Double
        Get
            Return ReadFromModel通用表("V副屏Y缩放", "数值")
        End Get
        Set(ByVal value As Double)
            '值域
            Me.WriteToModel通用表("V副屏Y缩放", "数值", value)

            '属性改变通知（多个同时改变）
            NotifyPropertyChanged("V副屏Y缩放")

        End Set
    End Property

    ''' <summary>
    ''' A Nothing entry comes back as Nothing, not as an empty string. Code that builds a path from
    ''' this value has to allow for both.
    ''' </summary>
    Public Property V副屏SourcePath As String
        Get
            Return ReadFromModel通用表("V副屏SourcePath", "数值")
        End Get
        Set(ByVal value As String)
            '值域
            Me.WriteToModel通用表("V副屏SourcePath", "数值", value)

            '属性改变通知（多个同时改变）
            NotifyPropertyChanged("V副屏SourcePath")

        End Set
    End Property
    ''' <summary>
    ''' The stored object is converted to EnumTFileType on read. A stored number maps to the member
    ''' with that underlying value, and no check is made that the number names a defined member.
    ''' </summary>
    Public Property V副屏SourceType As EnumTFileType
        Get
            Return ReadFromModel通用表("V副屏SourceType", "数值")
        End Get
        Set(ByVal value As EnumTFileType)
            '值域
            Me.WriteToModel通用表("V副屏SourceType", "数值", value)

            '属性改变通知（多个同时改变）
            NotifyPropertyChanged("V副屏SourceType")

        End Set
    End Property
    ''' <summary>
    ''' Read fresh from the table on each access, so a change takes effect on the next read.
    ''' </summary>
    Public Property V副屏IsPlayRepeat As Boolean
        Get
            Return ReadFromModel通用表("V副屏IsPlayRepeat", "数值")
        End Get
        Set(ByVal value As Boolean)
            '值域
            Me.WriteToModel通用表("V副屏IsPlayRepeat", "数值", value)

            '属性改变通知（多个同时改变）
            NotifyPropertyChanged("V副屏IsPlayRepeat")

        End Set
    End Property
    ''' <summary>
    ''' The setter passes the Double through unchanged. Any volume range has to be enforced by the
    ''' caller or by the bound control.
    ''' </summary>
    Public Property V副屏Volume As Double
        Get
            Return ReadFromModel通用表("V副屏Volume", "数值")
        End Get
        Set(ByVal value As Double)
            '值域
            Me.WriteToModel通用表("V副屏Volume", "数值", value)

            '属性改变通知（多个同时改变）
            NotifyPropertyChanged("V副屏Volume")

        End Set
    End Property

    ''' <summary>
    ''' Every write costs a table write plus a notification, and nothing here skips the write when
    ''' the value is unchanged. Frequent updates therefore notify listeners each time.
    ''' </summary>
    Public Property V副屏NowTimePoint As Double
        Get
            Return ReadFromModel通用表("V副屏NowTimePoint", "数值")
        End Get
        Set(ByVal value As Double)
            '值域
            Me.WriteToModel通用表("V副屏NowTimePoint", "数值", value)

            '属性改变通知（多个同时改变）
            NotifyPropertyChanged("V副屏NowTimePoint")

        End Set
    End Property
    ''' <summary>
    ''' Unlike most setters in this file, this one has a side effect after storing and notifying.
    ''' </summary>
    Public Property V副屏IsVisibility As Boolean
        Get
            Return ReadFromModel通用表("V副屏IsVisibility", "数值")
        End Get
        Set(ByVal value As Boolean)
            '值域
            Me.WriteToModel通用表("V副屏IsVisibility", "数值", value)

            '属性改变通知（多个同时改变）
            NotifyPropertyChanged("V副屏IsVisibility")

            '执行代码
            If value = False Then
                ' Hiding this view unchecks Tbtn4BKmusicPlayPause; showing it leaves the toggle
                ' alone. The line runs on every False write, even when the view was already
                ' hidden. It comes after NotifyPropertyChanged and touches a WPF control, so this
                ' setter has to run on the window's UI thread.
                Me.Tbtn4BKmusicPlayPause.IsChecked = False
            End If
        End Set
    End Property
    ''' <summary>
    ''' Kept as its own key, separate from V副屏IsVisibility. Hiding the view does not change this
    ''' flag, so it keeps its last value until written.
    ''' </summary>
    Public Property V副屏MediaCtrlIsVisibility As Boolean
        Get
            Return ReadFromModel通用表("V副屏MediaCtrlIsVisibility", "数值")
        End Get
        Set(ByVal value As Boolean)
            '值域
            Me.WriteToModel通用表("V副屏MediaCtrlIsVisibility", "数值", value)

            '属性改变通知（多个同时改变）
            NotifyPropertyChanged("V副屏MediaCtrlIsVisibility")

        End Set
    End Property

    ''' <summary>
    ''' The camera view's transform uses the same pattern as the 副屏 group, with one key per
    ''' component. A full update of position, rotation and both scales therefore takes five writes
    ''' and five notifications.
    ''' </summary>
    Public Property VUSB摄像头坐标X As Double
        Get
            Return ReadFromModel通用表("VUSB摄像头坐标X", "数值")
        End Get
        Set(ByVal value As Double)
            '值域
            Me.WriteToModel通用表("VUSB摄像头坐标X", "数值", value)

            '属性改变通知（多个同时改变）
            NotifyPropertyChanged("VUSB摄像头坐标X")

        End Set
    End Property
    ''' <summary>
    ''' Paired with VUSB摄像头坐标X. The two keys are written and notified separately, so listeners can
    ''' briefly see a mixed position.
    ''' </summary>
    Public Property VUSB摄像头坐标Y As Double
        Get
            Return ReadFromModel通用表("VUSB摄像头坐标Y", "数值")
        End Get
        Set(ByVal value As Double)
            '值域
            Me.WriteToModel通用表("VUSB摄像头坐标Y", "数值", value)

            '属性改变通知（多个同时改变）
            NotifyPropertyChanged("VUSB摄像头坐标Y")

        End Set
    End Property
    ''' <summary>
    ''' The angle is stored as given and is not normalised: 370 stays 370 and does not become 10.
    ''' Negative angles are kept too.
    ''' </summary>
    Public Property VUSB摄像头旋转角度 As Double
        Get
            Return ReadFromModel通用表("VUSB摄像头旋转角度", "数值")
        End Get
        Set(ByVal value As Double)
            '值域
            Me.WriteToModel通用表("VUSB摄像头旋转角度", "数值", value)

            '属性改变通知（多个同时改变）
            NotifyPropertyChanged("VUSB摄像头旋转角度")

        End Set
    End Property
    ''' <summary>
    ''' Stored unchanged, and a Nothing entry reads as 0. If the value is used as a scale factor,
    ''' that would collapse the view on this axis.
    ''' </summary>
    Public Property VUSB摄像头X缩放 As Double
        Get
            Return ReadFromModel通用表("VUSB摄像头X缩放", "数值")
        End Get
        Set(ByVal value As Double)
            '值域
            Me.WriteToModel通用表("VUSB摄像头X缩放", "数值", value)

            '属性改变通知（多个同时改变）
            NotifyPropertyChanged("VUSB摄像头X缩放")

        End Set
    End Property
    ''' <summary>
    ''' Same rules as VUSB摄像头X缩放. Each axis has its own key.
    ''' </summary>
    Public Property VUSB摄像头Y缩放 As Double
        Get
            Return ReadFromModel通用表("VUSB摄像头Y缩放", "数值")
        End Get
        Set(ByVal value As Double)
            '值域
            Me.WriteToModel通用表("VUSB摄像头Y缩放", "数值", value)

            '属性改变通知（多个同时改变）
            NotifyPropertyChanged("VUSB摄像头Y缩放")

        End Set
    End Property

    ''' <summary>
    ''' This visibility flag only stores and notifies. Unlike the two 副屏 visibility setters, it does
    ''' not touch Tbtn4BKmusicPlayPause.
    ''' </summary>
    Public Property VCameraIsVisibility As Boolean
        Get
            Return ReadFromModel通用表("VCameraIsVisibility", "数值")
        End Get
        Set(ByVal value As Boolean)
            '值域
            Me.WriteToModel通用表("VCameraIsVisibility", "数值", value)

            '属性改变通知（多个同时改变）
            NotifyPropertyChanged("VCameraIsVisibility")

        End Set
    End Property

    ''' <summary>
    ''' The tool board and config board flags are separate keys. Nothing in these setters makes
    ''' showing one hide the other.
    ''' </summary>
    Public Property VUBCameraUIToolBoardIsVisibility As Boolean
        Get
            Return ReadFromModel通用表("VUBCameraUIToolBoardIsVisibility", "数值")
        End Get
        Set(ByVal value As Boolean)
            '值域
            Me.WriteToModel通用表("VUBCameraUIToolBoardIsVisibility", "数值", value)

            '属性改变通知（多个同时改变）
            NotifyPropertyChanged("VUBCameraUIToolBoardIsVisibility")

        End Set
    End Property
    ''' <summary>
    ''' Independent of VUBCameraUIToolBoardIsVisibility, and both may be True at once as far as this
    ''' code goes.
    ''' </summary>
    Public Property VUBCameraUICFGBoardIsVisibility As Boolean
        Get
            Return ReadFromModel通用表("VUBCameraUICFGBoardIsVisibility", "数值")
        End Get
        Set(ByVal value As Boolean)
            '值域
            Me.WriteToModel通用表("VUBCameraUICFGBoardIsVisibility", "数值", value)

            '属性改变通知（多个同时改变）
            NotifyPropertyChanged("VUBCameraUICFGBoardIsVisibility")

        End Set
    End Property
    ''' <summary>
    ''' Only stored and announced. Whatever the lock prevents depends entirely on the code that
    ''' reads it.
    ''' </summary>
    Public Property VUBCameraShowIsLocked As Boolean
        Get
            Return ReadFromModel通用表("VUBCameraShowIsLocked", "数值")
        End Get
        Set(ByVal value As Boolean)
            '值域
            Me.WriteToModel通用表("VUBCameraShowIsLocked", "数值", value)

            '属性改变通知（多个同时改变）
            NotifyPropertyChanged("VUBCameraShowIsLocked")

        End Set
    End Property

    ''' <summary>
    ''' A plain Boolean setting, and a Nothing entry reads as False.
    ''' </summary>
    Public Property VUBCameraDeeperColorChk As Boolean
        Get
            Return ReadFromModel通用表("VUBCameraDeeperColorChk", "数值")
        End Get
        Set(ByVal value As Boolean)
            '值域
            Me.WriteToModel通用表("VUBCameraDeeperColorChk", "数值", value)

            '属性改变通知（多个同时改变）
            NotifyPropertyChanged("VUBCameraDeeperColorChk")

        End Set
    End Property

    ''' <summary>
    ''' The device name is stored exactly as passed, with no lookup or check against available
    ''' devices. A Nothing entry returns Nothing.
    ''' </summary>
    Public Property VUBCameraOnWorkDeviceName As String
        Get
            Return ReadFromModel通用表("VUBCameraOnWorkDeviceName", "数值")
        End Get
        Set(ByVal value As String)
            '值域
            Me.WriteToModel通用表("VUBCameraOnWorkDeviceName", "数值", value)

            '属性改变通知（多个同时改变）
            NotifyPropertyChanged("VUBCameraOnWorkDeviceName")

        End Set
    End Property

    ''' <summary>
    ''' The 副屏II group mirrors the 副屏 group but uses its own keys, so the two views never share
    ''' stored values. It also adds a rotation angle and a speed ratio.
    ''' </summary>
    Public Property V副屏II坐标X As Double
        Get
            Return ReadFromModel通用表("V副屏II坐标X", "数值")
        End Get
        Set(ByVal value As Double)
            '值域
            Me.WriteToModel通用表("V副屏II坐标X", "数值", value)

            '属性改变通知（多个同时改变）
            NotifyPropertyChanged("V副屏II坐标X")

        End Set
    End Property
    ''' <summary>
    ''' Written and notified apart from V副屏II坐标X, like the other coordinate pairs.
    ''' </summary>
    Public Property V副屏II坐标Y As Double
        Get
            Return ReadFromModel通用表("V副屏II坐标Y", "数值")
        End Get
        Set(ByVal value As Double)
            '值域
            Me.WriteToModel通用表("V副屏II坐标Y", "数值", value)

            '属性改变通知（多个同时改变）
            NotifyPropertyChanged("V副屏II坐标Y")

        End Set
    End Property
    ''' <summary>
    ''' Scales are stored as passed, without a lower or upper bound.
    ''' </summary>
    Public Property V副屏IIX缩放 As Double
        Get
            Return ReadFromModel通用表("V副屏IIX缩放", "数值")
        End Get
        Set(ByVal value As Double)
            '值域
            Me.WriteToModel通用表("V副屏IIX缩放", "数值", value)

            '属性改变通知（多个同时改变）
            NotifyPropertyChanged("V副屏IIX缩放")

        End Set
    End Property
    ''' <summary>
    ''' Each axis has its own key, so a uniform scale needs this and V副屏IIX缩放 written to the same
    ''' number.
    ''' </summary>
    Public Property V副屏IIY缩放 As Double
        Get
            Return ReadFromModel通用表("V副屏IIY缩放", "数值")
        End Get
        Set(ByVal value As Double)
            '值域
            Me.WriteToModel通用表("V副屏IIY缩放", "数值", value)

            '属性改变通知（多个同时改变）
            NotifyPropertyChanged("V副屏IIY缩放")

        End Set
    End Property
    ''' <summary>
    ''' The angle is kept unnormalised, like the other rotation angles in this file.
    ''' </summary>
    Public Property V副屏II旋转角度 As Double
        Get
            Return ReadFromModel通用表("V副屏II旋转角度", "数值")
        End Get
        Set(ByVal value As Double)
            '值域
            Me.WriteToModel通用表("V副屏II旋转角度", "数值", value)

            '属性改变通知（多个同时改变）
            NotifyPropertyChanged("V副屏II旋转角度")

        End Set
    End Property
    ''' <summary>
    ''' Separate from V副屏SourcePath, so each view can hold a different source. A Nothing entry
    ''' returns Nothing.
    ''' </summary>
    Public Property V副屏IISourcePath As String
        Get
            Return ReadFromModel通用表("V副屏IISourcePath", "数值")
        End Get
        Set(ByVal value As String)
            '值域
            Me.WriteToModel通用表("V副屏IISourcePath", "数值", value)

            '属性改变通知（多个同时改变）
            NotifyPropertyChanged("V副屏IISourcePath")

        End Set
    End Property
    ''' <summary>
    ''' Converted to EnumTFileType on read. This key is independent of V副屏SourceType.
    ''' </summary>
    Public Property V副屏IISourceType As EnumTFileType
        Get
            Return ReadFromModel通用表("V副屏IISourceType", "数值")
        End Get
        Set(ByVal value As EnumTFileType)
            '值域
            Me.WriteToModel通用表("V副屏IISourceType", "数值", value)

            '属性改变通知（多个同时改变）
            NotifyPropertyChanged("V副屏IISourceType")

        End Set
    End Property
    ''' <summary>
    ''' Its own repeat flag, so repeat can differ between the two views.
    ''' </summary>
    Public Property V副屏IIIsPlayRepeat As Boolean
        Get
            Return ReadFromModel通用表("V副屏IIIsPlayRepeat", "数值")
        End Get
        Set(ByVal value As Boolean)
            '值域
            Me.WriteToModel通用表("V副屏IIIsPlayRepeat", "数值", value)

            '属性改变通知（多个同时改变）
            NotifyPropertyChanged("V副屏IIIsPlayRepeat")

        End Set
    End Property
    ''' <summary>
    ''' No clamping here. The Double is stored and returned as it is.
    ''' </summary>
    Public Property V副屏IIVolume As Double
        Get
            Return ReadFromModel通用表("V副屏IIVolume", "数值")
        End Get
        Set(ByVal value As Double)
            '值域
            Me.WriteToModel通用表("V副屏IIVolume", "数值", value)

            '属性改变通知（多个同时改变）
            NotifyPropertyChanged("V副屏IIVolume")

        End Set
    End Property
    ''' <summary>
    ''' Stored as given. A Nothing entry reads as 0, and this code does not substitute 1 for a
    ''' missing ratio.
    ''' </summary>
    Public Property V副屏IISpeedRatio As Double
        Get
            Return ReadFromModel通用表("V副屏IISpeedRatio", "数值")
        End Get
        Set(ByVal value As Double)
            '值域
            Me.WriteToModel通用表("V副屏IISpeedRatio", "数值", value)

            '属性改变通知（多个同时改变）
            NotifyPropertyChanged("V副屏IISpeedRatio")

        End Set
    End Property
    ''' <summary>
    ''' Like V副屏NowTimePoint, each write goes to the table and raises a notification, even when the
    ''' value is unchanged.
    ''' </summary>
    Public Property V副屏IINowTimePoint As Double
        Get
            Return ReadFromModel通用表("V副屏IINowTimePoint", "数值")
        End Get
        Set(ByVal value As Double)
            '值域
            Me.WriteToModel通用表("V副屏IINowTimePoint", "数值", value)

            '属性改变通知（多个同时改变）
            NotifyPropertyChanged("V副屏IINowTimePoint")

        End Set
    End Property
    ''' <summary>
    ''' Has the same side effect as V副屏IsVisibility.
    ''' </summary>
    Public Property V副屏IIIsVisibility As Boolean
        Get
            Return ReadFromModel通用表("V副屏IIIsVisibility", "数值")
        End Get
        Set(ByVal value As Boolean)
            '值域
            Me.WriteToModel通用表("V副屏IIIsVisibility", "数值", value)

            '属性改变通知（多个同时改变）
            NotifyPropertyChanged("V副屏IIIsVisibility")

            '执行代码
            If value = False Then
                ' Both views uncheck this one Tbtn4BKmusicPlayPause, so hiding either of them
                ' turns it off. It runs after the notification, and because it touches a control
                ' it needs the UI thread.
                Me.Tbtn4BKmusicPlayPause.IsChecked = False
            End If

        End Set
    End Property
    ''' <summary>
    ''' The tool board flag is independent of the config board flag and of the view's own
    ''' visibility.
    ''' </summary>
    Public Property V副屏IIUIToolBoardIsVisibility As Boolean
        Get
            Return ReadFromModel通用表("V副屏IIUIToolBoardIsVisibility", "数值")
        End Get
        Set(ByVal value As Boolean)
            '值域
            Me.WriteToModel通用表("V副屏IIUIToolBoardIsVisibility", "数值", value)

            '属性改变通知（多个同时改变）
            NotifyPropertyChanged("V副屏IIUIToolBoardIsVisibility")

        End Set
    End Property
    ''' <summary>
    ''' Hiding the view does not reset this flag; it keeps its stored value.
    ''' </summary>
    Public Property V副屏IIUICFGBoardIsVisibility As Boolean
        Get
            Return ReadFromModel通用表("V副屏IIUICFGBoardIsVisibility", "数值")
        End Get
        Set(ByVal value As Boolean)
            '值域
            Me.WriteToModel通用表("V副屏IIUICFGBoardIsVisibility", "数值", value)

            '属性改变通知（多个同时改变）
            NotifyPropertyChanged("V副屏IIUICFGBoardIsVisibility")

        End Set
    End Property
    ''' <summary>
    ''' Only stored and notified. Its effect depends on the code that reads it.
    ''' </summary>
    Public Property V副屏IIUIIsLocked As Boolean
        Get
            Return ReadFromModel通用表("V副屏IIUIIsLocked", "数值")
        End Get
        Set(ByVal value As Boolean)
            '值域
            Me.WriteToModel通用表("V副屏IIUIIsLocked", "数值", value)

            '属性改变通知（多个同时改变）
            NotifyPropertyChanged("V副屏IIUIIsLocked")

        End Set
    End Property
    ''' <summary>
    ''' Separate from V副屏MediaCtrlIsVisibility, so each view's media controls are shown or hidden
    ''' independently.
    ''' </summary>
    Public Property V副屏IIMediaCtrlIsVisibility As Boolean
        Get
            Return ReadFromModel通用表("V副屏IIMediaCtrlIsVisibility", "数值")
        End Get
        Set(ByVal value As Boolean)
            '值域
            Me.WriteToModel通用表("V副屏IIMediaCtrlIsVisibility", "数值", value)

            '属性改变通知（多个同时改变）
            NotifyPropertyChanged("V副屏IIMediaCtrlIsVisibility")

        End Set
    End Property

    ''' <summary>
    ''' Stored as a Double, and a Nothing entry reads as 0.
    ''' </summary>
    Public Property V预览窗时刻 As Double
        Get
            Return ReadFromModel通用表("V预览窗时刻", "数值")
        End Get
        Set(ByVal value As Double)
            '值域
            Me.WriteToModel通用表("V预览窗时刻", "数值", value)

            '属性改变通知（多个同时改变）
            NotifyPropertyChanged("V预览窗时刻")

        End Set
    End Property
    ''' <summary>
    ''' Position keys for the preview window, written and notified one axis at a time.
    ''' </summary>
    Public Property V预览窗坐标X As Double
        Get
            Return ReadFromModel通用表("V预览窗坐标X", "数值")
        End Get
        Set(ByVal value As Double)
            '值域
            Me.WriteToModel通用表("V预览窗坐标X", "数值", value)

            '属性改变通知（多个同时改变）
            NotifyPropertyChanged("V预览窗坐标X")

        End Set
    End Property

    ''' <summary>
    ''' Paired with V预览窗坐标X under its own key.
    ''' </summary>
    Public Property V预览窗坐标Y As Double
        Get
            Return ReadFromModel通用表("V预览窗坐标Y", "数值")
        End Get
        Set(ByVal value As Double)
            '值域
            Me.WriteToModel通用表("V预览窗坐标Y", "数值", value)

            '属性改变通知（多个同时改变）
            NotifyPropertyChanged("V预览窗坐标Y")

        End Set
    End Property

    ''' <summary>
    ''' A Nothing entry returns Nothing rather than an empty string. This property does not check
    ''' whether the path exists.
    ''' </summary>
    Public Property V预览窗背景图路径 As String
        Get
            Return ReadFromModel通用表("V预览窗背景图路径", "数值")
        End Get
        Set(ByVal value As String)
            '值域
            Me.WriteToModel通用表("V预览窗背景图路径", "数值", value)

            '属性改变通知（多个同时改变）
            NotifyPropertyChanged("V预览窗背景图路径")

        End Set
    End Property
    ''' <summary>
    ''' The stored value goes into an Object first, so a missing entry can be tested before it is
    ''' converted to the Rect structure.
    ''' </summary>
    Public Property V预览窗ViewBox As Rect
        Get
            Dim buff As Object = ReadFromModel通用表("V预览窗ViewBox", "数值")
            ' When nothing is stored, New Rect is returned, with X=0, Y=0, Width=0 and Height=0.
            ' This is not Rect.Empty, whose coordinates are positive infinity, so IsEmpty on the
            ' result is False.
            If IsNothing(buff) Then
                Return New Rect
            Else
                ' CType unboxes the stored Rect. A stored object of another type makes this
                ' conversion throw InvalidCastException.
                Return CType(buff, Rect)
            End If
        End Get
        Set(ByVal value As Rect)
            '值域
            Me.WriteToModel通用表("V预览窗ViewBox", "数值", value)

            '属性改变通知（多个同时改变）
            NotifyPropertyChanged("V预览窗ViewBox")

        End Set
    End Property

    ''' <summary>
    ''' These buffer strings share the same table and notification path as the layout values. Each
    ''' write replaces the previous value, and a read returns only the newest one.
    ''' </summary>
    Public Property VInterTaskFilePathBuff As String
        Get
            Return ReadFromModel通用表("VInterTaskFilePathBuff", "数值")
        End Get
        Set(ByVal value As String)
            '值域
            Me.WriteToModel通用表("VInterTaskFilePathBuff", "数值", value)

            '属性改变通知（多个同时改变）
            NotifyPropertyChanged("VInterTaskFilePathBuff")

        End Set
    End Property
    ''' <summary>
    ''' A separate key from VInterTaskFilePathBuff. Writing a full path does not fill this directory
    ''' value, or the reverse.
    ''' </summary>
    Public Property VInterTaskFileDirBuff As String
        Get
            Return ReadFromModel通用表("VInterTaskFileDirBuff", "数值")
        End Get
        Set(ByVal value As String)
            '值域
            Me.WriteToModel通用表("VInterTaskFileDirBuff", "数值", value)

            '属性改变通知（多个同时改变）
            NotifyPropertyChanged("VInterTaskFileDirBuff")

        End Set
    End Property
    ''' <summary>
    ''' Independent of the path and directory buffers, so callers that split a path must write each
    ''' part themselves.
    ''' </summary>
    Public Property VInterTaskFileNameBuff As String
        Get
            Return ReadFromModel通用表("VInterTaskFileNameBuff", "数值")
        End Get
        Set(ByVal value As String)
            '值域
            Me.WriteToModel通用表("VInterTaskFileNameBuff", "数值", value)

            '属性改变通知（多个同时改变）
            NotifyPropertyChanged("VInterTaskFileNameBuff")

        End Set
    End Property
    ''' <summary>
    ''' A separate key from VTaskCrabEXECodeBuff. Writing one does not update the other.
    ''' </summary>
    Public Property VInterTaskCrabEXECodeBuff As String
        Get
            Return ReadFromModel通用表("VInterTaskCrabEXECodeBuff", "数值")
        End Get
        Set(ByVal value As String)
            '值域
            Me.WriteToModel通用表("VInterTaskCrabEXECodeBuff", "数值", value)

            '属性改变通知（多个同时改变）
            NotifyPropertyChanged("VInterTaskCrabEXECodeBuff")

        End Set
    End Property
    ''' <summary>
    ''' Stored as a plain string, with no parsing or validation in this setter.
    ''' </summary>
    Public Property VTaskCrabEXECodeBuff As String
        Get
            Return ReadFromModel通用表("VTaskCrabEXECodeBuff", "数值")
        End Get
        Set(ByVal value As String)
            '值域
            Me.WriteToModel通用表("VTaskCrabEXECodeBuff", "数值", value)

            '属性改变通知（多个同时改变）
            NotifyPropertyChanged("VTaskCrabEXECodeBuff")

        End Set
    End Property
    ''' <summary>
    ''' Position of the TaskCrab view, one key per axis like the other views.
    ''' </summary>
    Public Property VTaskCrab坐标X As Double
        Get
            Return ReadFromModel通用表("VTaskCrab坐标X", "数值")
        End Get
        Set(ByVal value As Double)
            '值域
            Me.WriteToModel通用表("VTaskCrab坐标X", "数值", value)

            '属性改变通知（多个同时改变）
            NotifyPropertyChanged("VTaskCrab坐标X")

        End Set
    End Property
    ''' <summary>
    ''' Paired with VTaskCrab坐标X, written and notified separately.
    ''' </summary>
    Public Property VTaskCrab坐标Y As Double
        Get
            Return ReadFromModel通用表("VTaskCrab坐标Y", "数值")
        End Get
        Set(ByVal value As Double)
            '值域
            Me.WriteToModel通用表("VTaskCrab坐标Y", "数值", value)

            '属性改变通知（多个同时改变）
            NotifyPropertyChanged("VTaskCrab坐标Y")

        End Set
    End Property

    ''' <summary>
    ''' Only stores and notifies. It does not reset any control, unlike the 副屏 visibility setters.
    ''' </summary>
    Public Property VTaskCrabIsVisibility As Boolean
        Get
            Return ReadFromModel通用表("VTaskCrabIsVisibility", "数值")
        End Get
        Set(ByVal value As Boolean)
            '值域
            Me.WriteToModel通用表("VTaskCrabIsVisibility", "数值", value)

            '属性改变通知（多个同时改变）
            NotifyPropertyChanged("VTaskCrabIsVisibility")

        End Set
    End Property


    ''' <summary>
    ''' The expanded state is its own key and does not depend on visibility.
    ''' </summary>
    Public Property VTaskCrabUIExpand As Boolean
        Get
            Return ReadFromModel通用表("VTaskCrabUIExpand", "数值")
        End Get
        Set(ByVal value As Boolean)
            '值域
            Me.WriteToModel通用表("VTaskCrabUIExpand", "数值", value)

            '属性改变通知（多个同时改变）
            NotifyPropertyChanged("VTaskCrabUIExpand")

        End Set
    End Property
    ''' <summary>
    ''' The tool and config board flags are independent keys here as well.
    ''' </summary>
    Public Property VTaskCrabUIToolBoardIsVisibility As Boolean
        Get
            Return ReadFromModel通用表("VTaskCrabUIToolBoardIsVisibility", "数值")
        End Get
        Set(ByVal value As Boolean)
            '值域
            Me.WriteToModel通用表("VTaskCrabUIToolBoardIsVisibility", "数值", value)

            '属性改变通知（多个同时改变）
            NotifyPropertyChanged("VTaskCrabUIToolBoardIsVisibility")

        End Set
    End Property
    ''' <summary>
    ''' Not tied to VTaskCrabUIToolBoardIsVisibility; both can be set freely.
    ''' </summary>
    Public Property VTaskCrabUICFGBoardIsVisibility As Boolean
        Get
            Return ReadFromModel通用表("VTaskCrabUICFGBoardIsVisibility", "数值")
        End Get
        Set(ByVal value As Boolean)
            '值域
            Me.WriteToModel通用表("VTaskCrabUICFGBoardIsVisibility", "数值", value)

            '属性改变通知（多个同时改变）
            NotifyPropertyChanged("VTaskCrabUICFGBoardIsVisibility")

        End Set
    End Property

    ''' <summary>
    ''' Only stored and announced. Whatever the lock affects lives in the readers.
    ''' </summary>
    Public Property VTaskCrabUIIsLocked As Boolean
        Get
            Return ReadFromModel通用表("VTaskCrabUIIsLocked", "数值")
        End Get
        Set(ByVal value As Boolean)
            '值域
            Me.WriteToModel通用表("VTaskCrabUIIsLocked", "数值", value)

            '属性改变通知（多个同时改变）
            NotifyPropertyChanged("VTaskCrabUIIsLocked")

        End Set
    End Property


    ''' <summary>
    ''' The view opacity and the config board opacity are separate keys. Neither is clamped to 0..1,
    ''' and a Nothing entry reads as 0.
    ''' </summary>
    Public Property VTaskCrabOpacity As Double
        Get
            Return ReadFromModel通用表("VTaskCrabOpacity", "数值")
        End Get
        Set(ByVal value As Double)
            '值域
            Me.WriteToModel通用表("VTaskCrabOpacity", "数值", value)

            '属性改变通知（多个同时改变）
            NotifyPropertyChanged("VTaskCrabOpacity")

        End Set
    End Property
    ''' <summary>
    ''' Changing this value leaves VTaskCrabOpacity unchanged.
    ''' </summary>
    Public Property VTaskCrabCFGOpacity As Double
        Get
            Return ReadFromModel通用表("VTaskCrabCFGOpacity", "数值")
        End Get
        Set(ByVal value As Double)
            '值域
            Me.WriteToModel通用表("VTaskCrabCFGOpacity", "数值", value)

            '属性改变通知（多个同时改变）
            NotifyPropertyChanged("VTaskCrabCFGOpacity")

        End Set
    End Property

    ''' <summary>
    ''' A flag in the same table. Reading it always goes back to the stored value and is not cached.
    ''' </summary>
    Public Property VTaskCrabIsRunningTask As Boolean
        Get
            Return ReadFromModel通用表("VTaskCrabIsRunningTask", "数值")
        End Get
        Set(ByVal value As Boolean)
            '值域
            Me.WriteToModel通用表("VTaskCrabIsRunningTask", "数值", value)

            '属性改变通知（多个同时改变）
            NotifyPropertyChanged("VTaskCrabIsRunningTask")

        End Set
    End Property

    ''' <summary>
    ''' Stored and returned under the key exactly as spelled in the name. Any other code that
    ''' reaches this entry must use the same string.
    ''' </summary>
    Public Property VTaskListIsRunnigSyn As Boolean
        Get
            Return ReadFromModel通用表("VTaskListIsRunnigSyn", "数值")
        End Get
        Set(ByVal value As Boolean)
            '值域
            Me.WriteToModel通用表("VTaskListIsRunnigSyn", "数值", value)

            '属性改变通知（多个同时改变）
            NotifyPropertyChanged("VTaskListIsRunnigSyn")

        End Set
    End Property

    ''' <summary>
    ''' Converted to Integer on read. If a number with a fraction were stored, Visual Basic's
    ''' conversion would round it to the nearest even, so 2.5 reads as 2 and 3.5 as 4.
    ''' </summary>
    Public Property VTaskRunningNumber As Integer
        Get
            Return ReadFromModel通用表("VTaskRunningNumber", "数值")
        End Get
        Set(ByVal value As Integer)
            '值域
            Me.WriteToModel通用表("VTaskRunningNumber", "数值", value)

            '属性改变通知（多个同时改变）
            NotifyPropertyChanged("VTaskRunningNumber")

        End Set
    End Property

    ''' <summary>
    ''' Held as a string. This property does not interpret its content.
    ''' </summary>
    Public Property VTaskCrabOutputObject As String
        Get
            Return ReadFromModel通用表("VTaskCrabOutputObject", "数值")
        End Get
        Set(ByVal value As String)
            '值域
            Me.WriteToModel通用表("VTaskCrabOutputObject", "数值", value)

            '属性改变通知（多个同时改变）
            NotifyPropertyChanged("VTaskCrabOutputObject")

        End Set
    End Property

    ''' <summary>
    ''' The counters 2Do, 2Doing, 4Done and 4Failure are separate keys. Nothing here keeps them
    ''' consistent with one another, so a caller moving an item between states must update each
    ''' count itself.
    ''' </summary>
    Public Property VTaskItemsNumber2Do As Integer
        Get
            Return ReadFromModel通用表("VTaskItemsNumber2Do", "数值")
        End Get
        Set(ByVal value As Integer)
            '值域
            Me.WriteToModel通用表("VTaskItemsNumber2Do", "数值", value)

            '属性改变通知（多个同时改变）
            NotifyPropertyChanged("VTaskItemsNumber2Do")

        End Set
    End Property
    ''' <summary>
    ''' Like the other counters, the setter accepts any Integer, including negatives, without
    ''' checks.
    ''' </summary>
    Public Property VTaskItemsNumber2Doing As Integer
        Get
            Return ReadFromModel通用表("VTaskItemsNumber2Doing", "数值")
        End Get
        Set(ByVal value As Integer)
            '值域
            Me.WriteToModel通用表("VTaskItemsNumber2Doing", "数值", value)

            '属性改变通知（多个同时改变）
            NotifyPropertyChanged("VTaskItemsNumber2Doing")

        End Set
    End Property
    ''' <summary>
    ''' Stored independently of VTaskItemsNumber2Doing. Incrementing this does not decrement that.
    ''' </summary>
    Public Property VTaskItemsNumber4Done As Integer
        Get
            Return ReadFromModel通用表("VTaskItemsNumber4Done", "数值")
        End Get
        Set(ByVal value As Integer)
            '值域
            Me.WriteToModel通用表("VTaskItemsNumber4Done", "数值", value)

            '属性改变通知（多个同时改变）
            NotifyPropertyChanged("VTaskItemsNumber4Done")

        End Set
    End Property

    ''' <summary>
    ''' A failure count kept apart from VTaskItemsNumber4Done, so failures are not included in that
    ''' count by this code.
    ''' </summary>
    Public Property VTaskItemsNumber4Failure As Integer
        Get
            Return ReadFromModel通用表("VTaskItemsNumber4Failure", "数值")
        End Get
        Set(ByVal value As Integer)
            '值域
            Me.WriteToModel通用表("VTaskItemsNumber4Failure", "数值", value)

            '属性改变通知（多个同时改变）
            NotifyPropertyChanged("VTaskItemsNumber4Failure")

        End Set
    End Property

    ''' <summary>
    ''' Declared as Long, unlike the Integer counters above, so it can hold counts past
    ''' 2,147,483,647.
    ''' </summary>
    Public Property VTaskItemsNumber4AllHaveDone As Long
        Get
            Return ReadFromModel通用表("VTaskItemsNumber4AllHaveDone", "数值")
        End Get
        Set(ByVal value As Long)
            '值域
            Me.WriteToModel通用表("VTaskItemsNumber4AllHaveDone", "数值", value)

            '属性改变通知（多个同时改变）
            NotifyPropertyChanged("VTaskItemsNumber4AllHaveDone")

        End Set
    End Property

    ''' <summary>
    ''' A separate mute key from V副屏SoundMute, so muting one does not mute the other.
    ''' </summary>
    Public Property VTaskInfoSoundMute As Boolean
        Get
            Return ReadFromModel通用表("VTaskInfoSoundMute", "数值")
        End Get
        Set(ByVal value As Boolean)
            '值域
            Me.WriteToModel通用表("VTaskInfoSoundMute", "数值", value)

            '属性改变通知（多个同时改变）
            NotifyPropertyChanged("VTaskInfoSoundMute")

        End Set
    End Property


    ''' <summary>
    ''' The VAV, VIMG and VTXT groups each keep position, rotation and two scale factors under their
    ''' own keys. A full transform update for any one of them takes five writes and five
    ''' notifications.
    ''' </summary>
    Public Property VAV显示屏坐标X As Double
        Get
            Return ReadFromModel通用表("VAV显示屏坐标X", "数值")
        End Get
        Set(ByVal value As Double)
            '值域
            Me.WriteToModel通用表("VAV显示屏坐标X", "数值", value)

            '属性改变通知（多个同时改变）
            NotifyPropertyChanged("VAV显示屏坐标X")

        End Set
    End Property
    ''' <summary>
    ''' Paired with VAV显示屏坐标X and written separately.
    ''' </summary>
    Public Property VAV显示屏坐标Y As Double
        Get
            Return ReadFromModel通用表("VAV显示屏坐标Y", "数值")
        End Get
        Set(ByVal value As Double)
            '值域
            Me.WriteToModel通用表("VAV显示屏坐标Y", "数值", value)

            '属性改变通知（多个同时改变）
            NotifyPropertyChanged("VAV显示屏坐标Y")

        End Set
    End Property
    ''' <summary>
    ''' The angle is stored unnormalised; values past 360 or below 0 are kept as given.
    ''' </summary>
    Public Property VAV显示屏旋转角度 As Double
        Get
            Return ReadFromModel通用表("VAV显示屏旋转角度", "数值")
        End Get
        Set(ByVal value As Double)
            '值域
            Me.WriteToModel通用表("VAV显示屏旋转角度", "数值", value)

            '属性改变通知（多个同时改变）
            NotifyPropertyChanged("VAV显示屏旋转角度")

        End Set
    End Property
    ''' <summary>
    ''' No bounds are applied. A Nothing entry reads as 0.
    ''' </summary>
    Public Property VAV显示屏X缩放 As Double
        Get
            Return ReadFromModel通用表("VAV显示屏X缩放", "数值")
        End Get
        Set(ByVal value As Double)
            '值域
            Me.WriteToModel通用表("VAV显示屏X缩放", "数值", value)

            '属性改变通知（多个同时改变）
            NotifyPropertyChanged("VAV显示屏X缩放")

        End Set
    End Property
    ''' <summary>
    ''' Each axis is its own key, so a uniform scale needs both written.
    ''' </summary>
    Public Property VAV显示屏Y缩放 As Double
        Get
            Return ReadFromModel通用表("VAV显示屏Y缩放", "数值")
        End Get
        Set(ByVal value As Double)
            '值域
            Me.WriteToModel通用表("VAV显示屏Y缩放", "数值", value)

            '属性改变通知（多个同时改变）
            NotifyPropertyChanged("VAV显示屏Y缩放")

        End Set
    End Property

    ''' <summary>
    ''' Keys are independent of the VAV group, so each display keeps its own transform.
    ''' </summary>
    Public Property VIMG显示屏坐标X As Double
        Get
            Return ReadFromModel通用表("VIMG显示屏坐标X", "数值")
        End Get
        Set(ByVal value As Double)
            '值域
            Me.WriteToModel通用表("VIMG显示屏坐标X", "数值", value)

            '属性改变通知（多个同时改变）
            NotifyPropertyChanged("VIMG显示屏坐标X")

        End Set
    End Property
    ''' <summary>
    ''' Written and notified separately from VIMG显示屏坐标X.
    ''' </summary>
    Public Property VIMG显示屏坐标Y As Double
        Get
            Return ReadFromModel通用表("VIMG显示屏坐标Y", "数值")
        End Get
        Set(ByVal value As Double)
            '值域
            Me.WriteToModel通用表("VIMG显示屏坐标Y", "数值", value)

            '属性改变通知（多个同时改变）
            NotifyPropertyChanged("VIMG显示屏坐标Y")

        End Set
    End Property
    ''' <summary>
    ''' Rotation is stored as given, with no wrap into 0..360.
    ''' </summary>
    Public Property VIMG显示屏旋转角度 As Double
        Get
            Return ReadFromModel通用表("VIMG显示屏旋转角度", "数值")
        End Get
        Set(ByVal value As Double)
            '值域
            Me.WriteToModel通用表("VIMG显示屏旋转角度", "数值", value)

            '属性改变通知（多个同时改变）
            NotifyPropertyChanged("VIMG显示屏旋转角度")

        End Set
    End Property
    ''' <summary>
    ''' Stored unchanged, and a Nothing entry reads as 0.
    ''' </summary>
    Public Property VIMG显示屏X缩放 As Double
        Get
            Return ReadFromModel通用表("VIMG显示屏X缩放", "数值")
        End Get
        Set(ByVal value As Double)
            '值域
            Me.WriteToModel通用表("VIMG显示屏X缩放", "数值", value)

            '属性改变通知（多个同时改变）
            NotifyPropertyChanged("VIMG显示屏X缩放")

        End Set
    End Property
    ''' <summary>
    ''' Each axis is its own key, the same as the other scale pairs.
    ''' </summary>
    Public Property VIMG显示屏Y缩放 As Double
        Get
            Return ReadFromModel通用表("VIMG显示屏Y缩放", "数值")
        End Get
        Set(ByVal value As Double)
            '值域
            Me.WriteToModel通用表("VIMG显示屏Y缩放", "数值", value)

            '属性改变通知（多个同时改变）
            NotifyPropertyChanged("VIMG显示屏Y缩放")

        End Set
    End Property

    ''' <summary>
    ''' Same one-key-per-component pattern for the VTXT display.
    ''' </summary>
    Public Property VTXT显示屏坐标X As Double
        Get
            Return ReadFromModel通用表("VTXT显示屏坐标X", "数值")
        End Get
        Set(ByVal value As Double)
            '值域
            Me.WriteToModel通用表("VTXT显示屏坐标X", "数值", value)

            '属性改变通知（多个同时改变）
            NotifyPropertyChanged("VTXT显示屏坐标X")

        End Set
    End Property
    ''' <summary>
    ''' The empty parentheses after the name make no difference in Visual Basic. From here on the
    ''' setters call the helpers without Me. and without inline notes, but the steps are the same:
    ''' store, then notify.
    ''' </summary>
    Public Property VTXT显示屏坐标Y() As Double
        Get
            Return ReadFromModel通用表("VTXT显示屏坐标Y", "数值")
        End Get
        Set(ByVal value As Double)
            ' Writes before notifying, so a listener re-reading on the notification gets the new
            ' Y.
            WriteToModel通用表("VTXT显示屏坐标Y", "数值", value)
            NotifyPropertyChanged("VTXT显示屏坐标Y")
        End Set
    End Property
    Public Property VTXT显示屏X缩放() As Double
        Get
            Return ReadFromModel通用表("VTXT显示屏X缩放", "数值")
        End Get
        Set(ByVal value As Double)
            ' Scale is stored as passed, with no lower bound.
            WriteToModel通用表("VTXT显示屏X缩放", "数值", value)
            NotifyPropertyChanged("VTXT显示屏X缩放")
        End Set
    End Property
    Public Property VTXT显示屏Y缩放() As Double
        Get
            Return ReadFromModel通用表("VTXT显示屏Y缩放", "数值")
        End Get
        Set(ByVal value As Double)
            ' Each axis is its own key, so a uniform scale needs both writes.
            WriteToModel通用表("VTXT显示屏Y缩放", "数值", value)
            NotifyPropertyChanged("VTXT显示屏Y缩放")
        End Set
    End Property
    Public Property VTXT显示屏旋转角度() As Double
        Get
            Return ReadFromModel通用表("VTXT显示屏旋转角度", "数值")
        End Get
        Set(ByVal value As Double)
            ' The angle is stored unnormalised, like the other rotation properties in this file.
            WriteToModel通用表("VTXT显示屏旋转角度", "数值", value)
            NotifyPropertyChanged("VTXT显示屏旋转角度")
        End Set
    End Property

#End Region

End Class
