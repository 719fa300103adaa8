Imports System.Management
Imports System.Runtime.Remoting
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Media.Animation
Imports System.Xml.Serialization
Imports Microsoft.Win32
Imports System.Data.OleDb


Partial Public Class MainWindow
    Inherits Window




#Region "图片及文件显示参数"

    ''' <summary>
    ''' Each property in this region reads and writes one row of the parameter-attribute table
    ''' through ReadFromModel参数属性表 and WriteToModel参数属性表. The row key is the property's own name,
    ''' taken with NameOf, and the column is "数值". Renaming a property therefore changes the row it
    ''' points at. Values saved under the old name are then no longer found.
    ''' </summary>
    Public Property VCEncoderIsInstalled As Boolean
        Get
            ' The read returns a late-bound value that VB converts to Boolean as it is returned.
            ' Stored text such as "True" becomes True. Text that cannot be converted throws
            ' InvalidCastException here, at the point of reading.
            Return ReadFromModel参数属性表(NameOf(VCEncoderIsInstalled), "数值")
        End Get
        Set(ByVal value As Boolean)
            ' The write comes first so that the table already holds the new value when listeners
            ' are told about the change.
            WriteToModel参数属性表(NameOf(VCEncoderIsInstalled), "数值", value)
            ' Bound controls react to this notification by calling the getter again. Because the
            ' getter reads the table each time, they see the value that was just written. If the
            ' two steps were swapped, listeners could read the old row.
            Me.NotifyPropertyChanged(NameOf(VCEncoderIsInstalled))
        End Set
    End Property

    ''' <summary>
    ''' A String property, so the stored value is handed back as it is, with no type conversion on
    ''' the way out.
    ''' </summary>
    Public Property VApp当前语言 As String
        Get
            Return ReadFromModel参数属性表(NameOf(VApp当前语言), "数值")
        End Get
        Set(ByVal value As String)
            WriteToModel参数属性表(NameOf(VApp当前语言), "数值", value)
            Me.NotifyPropertyChanged(NameOf(VApp当前语言))
        End Set
    End Property

    Public Property VCUI背景 As String
        Get
            Return ReadFromModel参数属性表(NameOf(VCUI背景), "数值")
        End Get
        Set(ByVal value As String)
            WriteToModel参数属性表(NameOf(VCUI背景), "数值", value)
            Me.NotifyPropertyChanged(NameOf(VCUI背景))
        End Set
    End Property


    ''' <summary>
    ''' The stored text is converted back to Integer on every read; for example, a row holding
    ''' "1500" yields 1500. The unit, if any, is set by whoever reads this value, not here.
    ''' </summary>
    Public Property VCCreateThumbOverTimeMS As Integer
        Get
            Return ReadFromModel参数属性表(NameOf(VCCreateThumbOverTimeMS), "数值")
        End Get
        Set(ByVal value As Integer)
            WriteToModel参数属性表(NameOf(VCCreateThumbOverTimeMS), "数值", value)
            Me.NotifyPropertyChanged(NameOf(VCCreateThumbOverTimeMS))
        End Set
    End Property

    ''' <summary>
    ''' VCGifIsChecked through VCOthersIsChecked are separate flags, one row each. Setting one never
    ''' changes another, so if any exclusive choice between them is wanted, callers must enforce it.
    ''' </summary>
    Public Property VCGifIsChecked As Boolean
        Get
            Return ReadFromModel参数属性表(NameOf(VCGifIsChecked), "数值")
        End Get
        Set(ByVal value As Boolean)
            WriteToModel参数属性表(NameOf(VCGifIsChecked), "数值", value)
            Me.NotifyPropertyChanged(NameOf(VCGifIsChecked))
        End Set
    End Property


    Public Property VCPicIsChecked As Boolean
        Get
            Return ReadFromModel参数属性表(NameOf(VCPicIsChecked), "数值")
        End Get
        Set(ByVal value As Boolean)
            WriteToModel参数属性表(NameOf(VCPicIsChecked), "数值", value)
            Me.NotifyPropertyChanged(NameOf(VCPicIsChecked))
        End Set
    End Property

    Public Property VCVideoIsChecked As Boolean
        Get
            Return ReadFromModel参数属性表(NameOf(VCVideoIsChecked), "数值")
        End Get
        Set(ByVal value As Boolean)
            WriteToModel参数属性表(NameOf(VCVideoIsChecked), "数值", value)
            Me.NotifyPropertyChanged(NameOf(VCVideoIsChecked))
        End Set
    End Property

    Public Property VCAudioIsChecked As Boolean
        Get
            Return ReadFromModel参数属性表(NameOf(VCAudioIsChecked), "数值")
        End Get
        Set(ByVal value As Boolean)
            WriteToModel参数属性表(NameOf(VCAudioIsChecked), "数值", value)
            Me.NotifyPropertyChanged(NameOf(VCAudioIsChecked))
        End Set
    End Property

    Public Property VCDocIsChecked As Boolean
        Get
            Return ReadFromModel参数属性表(NameOf(VCDocIsChecked), "数值")
        End Get
        Set(ByVal value As Boolean)
            WriteToModel参数属性表(NameOf(VCDocIsChecked), "数值", value)
            Me.NotifyPropertyChanged(NameOf(VCDocIsChecked))
        End Set
    End Property

    Public Property VCOthersIsChecked As Boolean
        Get
            Return ReadFromModel参数属性表(NameOf(VCOthersIsChecked), "数值")
        End Get
        Set(ByVal value As Boolean)
            WriteToModel参数属性表(NameOf(VCOthersIsChecked), "数值", value)
            Me.NotifyPropertyChanged(NameOf(VCOthersIsChecked))
        End Set
    End Property

    ''' <summary>
    ''' The list sort, group and style flags follow the same pattern. Each setter writes only its
    ''' own row and raises only its own notification.
    ''' </summary>
    Public Property VCFileListSortIsChecked As Boolean
        Get
            Return ReadFromModel参数属性表(NameOf(VCFileListSortIsChecked), "数值")
        End Get
        Set(ByVal value As Boolean)
            WriteToModel参数属性表(NameOf(VCFileListSortIsChecked), "数值", value)
            Me.NotifyPropertyChanged(NameOf(VCFileListSortIsChecked))
        End Set
    End Property

    Public Property VCFileListGroupIsChecked As Boolean
        Get
            Return ReadFromModel参数属性表(NameOf(VCFileListGroupIsChecked), "数值")
        End Get
        Set(ByVal value As Boolean)
            WriteToModel参数属性表(NameOf(VCFileListGroupIsChecked), "数值", value)
            Me.NotifyPropertyChanged(NameOf(VCFileListGroupIsChecked))
        End Set
    End Property

    Public Property VCFileListStyleIsChecked As Boolean
        Get
            Return ReadFromModel参数属性表(NameOf(VCFileListStyleIsChecked), "数值")
        End Get
        Set(ByVal value As Boolean)
            WriteToModel参数属性表(NameOf(VCFileListStyleIsChecked), "数值", value)
            Me.NotifyPropertyChanged(NameOf(VCFileListStyleIsChecked))
        End Set
    End Property

    Public Property VCFileViewModeIsChecked As Boolean
        Get
            Return ReadFromModel参数属性表(NameOf(VCFileViewModeIsChecked), "数值")
        End Get
        Set(ByVal value As Boolean)
            WriteToModel参数属性表(NameOf(VCFileViewModeIsChecked), "数值", value)
            Me.NotifyPropertyChanged(NameOf(VCFileViewModeIsChecked))
        End Set
    End Property


    ''' <summary>
    ''' The setter stores whatever value it receives. Nothing here takes the smaller of the two
    ''' counts, rounds to a power of two or sets an upper limit, so callers must keep the rule
    ''' stated alongside.
    ''' </summary>
    Public Property VCFileNumber4View() As Integer   '所有档案数目与show数目中较小的数,这个数应该是2的n次方
        Get
            Return ReadFromModel参数属性表(NameOf(VCFileNumber4View), "数值")
        End Get
        Set(ByVal value As Integer)
            WriteToModel参数属性表(NameOf(VCFileNumber4View), "数值", value)
            Me.NotifyPropertyChanged(NameOf(VCFileNumber4View))
        End Set

    End Property

    ''' <summary>
    ''' The row count and the column count below are stored independently of each other and of
    ''' VCFileNumber4View. Nothing here recalculates one when another changes.
    ''' </summary>
    Public Property VCViewRowNumber4View() As Integer
        Get
            Return ReadFromModel参数属性表(NameOf(VCViewRowNumber4View), "数值")
        End Get
        Set(ByVal value As Integer)
            WriteToModel参数属性表(NameOf(VCViewRowNumber4View), "数值", value)
            Me.NotifyPropertyChanged(NameOf(VCViewRowNumber4View))
        End Set

    End Property

    Public Property VCViewColNumber4View() As Integer
        Get
            Return ReadFromModel参数属性表(NameOf(VCViewColNumber4View), "数值")
        End Get
        Set(ByVal value As Integer)
            WriteToModel参数属性表(NameOf(VCViewColNumber4View), "数值", value)
            Me.NotifyPropertyChanged(NameOf(VCViewColNumber4View))
        End Set

    End Property

    ''' <summary>
    ''' The folder, list-box and hold-on flags are plain stored Booleans. Each write costs one table
    ''' update plus one notification.
    ''' </summary>
    Public Property VCFolderIsChecked As Boolean
        Get
            Return ReadFromModel参数属性表(NameOf(VCFolderIsChecked), "数值")
        End Get
        Set(ByVal value As Boolean)
            WriteToModel参数属性表(NameOf(VCFolderIsChecked), "数值", value)
            Me.NotifyPropertyChanged(NameOf(VCFolderIsChecked))
        End Set
    End Property

    Public Property VCFileListBoxIsChecked As Boolean
        Get
            Return ReadFromModel参数属性表(NameOf(VCFileListBoxIsChecked), "数值")
        End Get
        Set(ByVal value As Boolean)
            WriteToModel参数属性表(NameOf(VCFileListBoxIsChecked), "数值", value)
            Me.NotifyPropertyChanged(NameOf(VCFileListBoxIsChecked))
        End Set
    End Property

    Public Property VCchkBox4FolderHoldOn() As Boolean
        Get
            Return ReadFromModel参数属性表(NameOf(VCchkBox4FolderHoldOn), "数值")
        End Get
        Set(ByVal value As Boolean)
            WriteToModel参数属性表(NameOf(VCchkBox4FolderHoldOn), "数值", value)
            Me.NotifyPropertyChanged(NameOf(VCchkBox4FolderHoldOn))
        End Set
    End Property

    ''' <summary>
    ''' The panel visibility flags from here down are separate rows. Toggling one panel's flag has
    ''' no effect on the stored flag of any other panel.
    ''' </summary>
    Public Property VCSysAndTestIsChecked As Boolean
        Get
            Return ReadFromModel参数属性表(NameOf(VCSysAndTestIsChecked), "数值")
        End Get
        Set(ByVal value As Boolean)
            WriteToModel参数属性表(NameOf(VCSysAndTestIsChecked), "数值", value)
            Me.NotifyPropertyChanged(NameOf(VCSysAndTestIsChecked))
        End Set
    End Property

    Public Property VCCtlBoardIsChecked As Boolean
        Get
            Return ReadFromModel参数属性表(NameOf(VCCtlBoardIsChecked), "数值")
        End Get
        Set(ByVal value As Boolean)
            WriteToModel参数属性表(NameOf(VCCtlBoardIsChecked), "数值", value)
            Me.NotifyPropertyChanged(NameOf(VCCtlBoardIsChecked))
        End Set
    End Property

    Public Property VCFrameListBoxIsChecked As Boolean
        Get
            Return ReadFromModel参数属性表(NameOf(VCFrameListBoxIsChecked), "数值")
        End Get
        Set(ByVal value As Boolean)
            WriteToModel参数属性表(NameOf(VCFrameListBoxIsChecked), "数值", value)
            Me.NotifyPropertyChanged(NameOf(VCFrameListBoxIsChecked))
        End Set
    End Property

    Public Property VCFrameViewIsChecked As Boolean
        Get
            Return ReadFromModel参数属性表(NameOf(VCFrameViewIsChecked), "数值")
        End Get
        Set(ByVal value As Boolean)
            WriteToModel参数属性表(NameOf(VCFrameViewIsChecked), "数值", value)
            Me.NotifyPropertyChanged(NameOf(VCFrameViewIsChecked))
        End Set
    End Property


    Public Property VCConfigBoardIsChecked As Boolean
        Get
            Return ReadFromModel参数属性表(NameOf(VCConfigBoardIsChecked), "数值")
        End Get
        Set(ByVal value As Boolean)
            WriteToModel参数属性表(NameOf(VCConfigBoardIsChecked), "数值", value)
            Me.NotifyPropertyChanged(NameOf(VCConfigBoardIsChecked))
        End Set
    End Property

    Public Property VCSysConfigBoardIsChecked As Boolean
        Get
            Return ReadFromModel参数属性表(NameOf(VCSysConfigBoardIsChecked), "数值")
        End Get
        Set(ByVal value As Boolean)
            WriteToModel参数属性表(NameOf(VCSysConfigBoardIsChecked), "数值", value)
            Me.NotifyPropertyChanged(NameOf(VCSysConfigBoardIsChecked))
        End Set
    End Property


    ''' <summary>
    ''' Unlike its neighbours, this opacity uses the general table (SystemConfigTable) through
    ''' ReadFromModel通用表. Code that reads the raw row must look in that table, not in the
    ''' parameter-attribute table.
    ''' </summary>
    Public Property VSysConfigBoardOpacity As Double
        Get
            Return ReadFromModel通用表(NameOf(VSysConfigBoardOpacity), "数值")
        End Get
        Set(ByVal value As Double)
            ' CStr formats the Double using the current culture, so 0.5 may be stored as "0.5" or
            ' "0,5". The read converts back with the same culture. A round trip only holds while
            ' the culture stays the same.
            WriteToModel通用表(NameOf(VSysConfigBoardOpacity), "数值", value)
            Me.NotifyPropertyChanged(NameOf(VSysConfigBoardOpacity))
        End Set
    End Property

    ''' <summary>
    ''' This uses the same general table and the same culture-dependent text form as
    ''' VSysConfigBoardOpacity above.
    ''' </summary>
    Public Property VCenterCtrBoardOpacity As Double
        Get
            Return ReadFromModel通用表(NameOf(VCenterCtrBoardOpacity), "数值")
        End Get
        Set(ByVal value As Double)
            WriteToModel通用表(NameOf(VCenterCtrBoardOpacity), "数值", value)
            Me.NotifyPropertyChanged(NameOf(VCenterCtrBoardOpacity))
        End Set
    End Property


    ''' <summary>
    ''' From here the properties return to the parameter-attribute table.
    ''' </summary>
    Public Property VCCardOnViewIsChecked As Boolean
        Get
            Return ReadFromModel参数属性表(NameOf(VCCardOnViewIsChecked), "数值")
        End Get
        Set(ByVal value As Boolean)
            WriteToModel参数属性表(NameOf(VCCardOnViewIsChecked), "数值", value)
            Me.NotifyPropertyChanged(NameOf(VCCardOnViewIsChecked))
        End Set
    End Property


    Public Property VCInfoListBoxIsChecked As Boolean
        Get
            Return ReadFromModel参数属性表(NameOf(VCInfoListBoxIsChecked), "数值")
        End Get
        Set(ByVal value As Boolean)
            WriteToModel参数属性表(NameOf(VCInfoListBoxIsChecked), "数值", value)
            Me.NotifyPropertyChanged(NameOf(VCInfoListBoxIsChecked))
        End Set
    End Property


    Public Property VCFileInfoBoxIsChecked As Boolean
        Get
            Return ReadFromModel参数属性表(NameOf(VCFileInfoBoxIsChecked), "数值")
        End Get
        Set(ByVal value As Boolean)
            WriteToModel参数属性表(NameOf(VCFileInfoBoxIsChecked), "数值", value)
            Me.NotifyPropertyChanged(NameOf(VCFileInfoBoxIsChecked))
        End Set
    End Property

    Public Property VCFileInfoXmlBoxIsChecked As Boolean
        Get
            Return ReadFromModel参数属性表(NameOf(VCFileInfoXmlBoxIsChecked), "数值")
        End Get
        Set(ByVal value As Boolean)
            WriteToModel参数属性表(NameOf(VCFileInfoXmlBoxIsChecked), "数值", value)
            Me.NotifyPropertyChanged(NameOf(VCFileInfoXmlBoxIsChecked))
        End Set
    End Property


    Public Property VCNextOnClickIsChecked As Boolean
        Get
            Return ReadFromModel参数属性表(NameOf(VCNextOnClickIsChecked), "数值")
        End Get
        Set(ByVal value As Boolean)
            WriteToModel参数属性表(NameOf(VCNextOnClickIsChecked), "数值", value)
            Me.NotifyPropertyChanged(NameOf(VCNextOnClickIsChecked))
        End Set
    End Property


    Public Property VCAutoAdjViewIsChecked As Boolean
        Get
            Return ReadFromModel参数属性表(NameOf(VCAutoAdjViewIsChecked), "数值")
        End Get
        Set(ByVal value As Boolean)
            WriteToModel参数属性表(NameOf(VCAutoAdjViewIsChecked), "数值", value)
            Me.NotifyPropertyChanged(NameOf(VCAutoAdjViewIsChecked))
        End Set
    End Property

    ''' <summary>
    ''' Stored as decimal text and converted back to Integer on read. This property does not define
    ''' what each mode number means or limit it to a range.
    ''' </summary>
    Public Property VCImageShowMode As Integer
        Get
            Return ReadFromModel参数属性表(NameOf(VCImageShowMode), "数值")
        End Get
        Set(ByVal value As Integer)
            WriteToModel参数属性表(NameOf(VCImageShowMode), "数值", value)
            Me.NotifyPropertyChanged(NameOf(VCImageShowMode))
        End Set
    End Property

#End Region


#Region "选中的文件在目录表中的索引"


    ''' <summary>
    ''' This is only stored; nothing here checks it against the length of any list. A negative value
    ''' or one past the end is kept as it is.
    ''' </summary>
    Public Property VC当前选中索引 As Integer   '索引自0开始
        Get
            Return ReadFromModel参数属性表(NameOf(VC当前选中索引), "数值")
        End Get
        Set(ByVal value As Integer)
            WriteToModel参数属性表(NameOf(VC当前选中索引), "数值", value)
            Me.NotifyPropertyChanged(NameOf(VC当前选中索引))
        End Set
    End Property

    ''' <summary>
    ''' This is kept separately from VC当前选中索引. Setting one leaves the other untouched, so callers
    ''' that need both in step must set both.
    ''' </summary>
    Public Property VC当前文件索引 As Integer
        Get
            Return ReadFromModel参数属性表(NameOf(VC当前文件索引), "数值")
        End Get
        Set(ByVal value As Integer)
            WriteToModel参数属性表(NameOf(VC当前文件索引), "数值", value)
            Me.NotifyPropertyChanged(NameOf(VC当前文件索引))
        End Set
    End Property


    ''' <summary>
    ''' This is an ordinary stored Integer index. No setter in this file writes it as a side effect.
    ''' </summary>
    Public Property VCMultiPicsLast文件索引 As Integer
        Get
            Return ReadFromModel参数属性表(NameOf(VCMultiPicsLast文件索引), "数值")
        End Get
        Set(ByVal value As Integer)
            WriteToModel参数属性表(NameOf(VCMultiPicsLast文件索引), "数值", value)
            Me.NotifyPropertyChanged(NameOf(VCMultiPicsLast文件索引))
        End Set
    End Property

#End Region


#Region "自动翻页的时间（秒）"
    ''' <summary>
    ''' Besides storing the value, the setter also retimes TClock, so a change takes effect on the
    ''' timer immediately and not just in the saved setting.
    ''' </summary>
    Public Property VCSeconds4AutoFileFlip As Integer
        Get
            Return ReadFromModel参数属性表(NameOf(VCSeconds4AutoFileFlip), "数值")
        End Get
        Set(ByVal value As Integer)
            WriteToModel参数属性表(NameOf(VCSeconds4AutoFileFlip), "数值", value)

            ' Seconds become milliseconds; for example, 5 gives 5000 ms and 0 gives a zero
            ' interval. The multiplication is checked Integer arithmetic, so values above 2147483
            ' throw OverflowException. That happens after the row has been written and before the
            ' notification is raised.
            TClock.Interval = TimeSpan.FromMilliseconds(value * 1000)

            Me.NotifyPropertyChanged(NameOf(VCSeconds4AutoFileFlip))
        End Set
    End Property

    ''' <summary>
    ''' This is stored independently. Nothing here derives it from VCFileNumber4View or checks that
    ''' it is half of that number.
    ''' </summary>
    Public Property VCHalfNumberOfFilesInView As Integer
        Get
            Return ReadFromModel参数属性表(NameOf(VCHalfNumberOfFilesInView), "数值")
        End Get
        Set(ByVal value As Integer)
            WriteToModel参数属性表(NameOf(VCHalfNumberOfFilesInView), "数值", value)
            Me.NotifyPropertyChanged(NameOf(VCHalfNumberOfFilesInView))
        End Set
    End Property

    ''' <summary>
    ''' This is a plain stored flag with no side effect on TClock or any other member.
    ''' </summary>
    Public Property VCMediaPlayMode As Boolean
        Get
            Return ReadFromModel参数属性表(NameOf(VCMediaPlayMode), "数值")
        End Get
        Set(ByVal value As Boolean)
            WriteToModel参数属性表(NameOf(VCMediaPlayMode), "数值", value)
            Me.NotifyPropertyChanged(NameOf(VCMediaPlayMode))
        End Set
    End Property

#End Region

#Region "应用程序设置"


    ''' <summary>
    ''' Every general-table property reads through here. The table name is fixed to
    ''' SystemConfigTable, and the key and column pass straight to getTableData. The result comes
    ''' back as Object, and the calling property's declared type decides how it is converted.
    ''' </summary>
    Public Function ReadFromModel通用表(ByVal strKey As String, ByVal strValueName As String) As Object
        Return getTableData("SystemConfigTable", strKey, strValueName)
    End Function

    ''' <summary>
    ''' CStr turns every value into text before it is stored. Booleans become "True" or "False", a
    ''' Long such as 1048576 becomes "1048576", and enum values become their underlying number. Each
    ''' typed getter depends on being able to convert that text back.
    ''' </summary>
    Public Sub WriteToModel通用表(ByVal strKey As String, ByVal strValueName As String, ByVal Value As Object)
        setTableData("SystemConfigTable", strKey, strValueName, CStr(Value))
    End Sub

    ''' <summary>
    ''' This row is keyed by the constant Cst_V_当前目录 rather than NameOf. Renaming the property
    ''' therefore leaves its stored row in place, while changing the constant moves it.
    ''' </summary>
    Public Property V当前目录 As String
        Get
            Return ReadFromModel通用表(Cst_V_当前目录, "数值")
        End Get
        Set(ByVal value As String)
            WriteToModel通用表(Cst_V_当前目录, "数值", value)
            Me.NotifyPropertyChanged(NameOf(V当前目录))
        End Set
    End Property

#End Region


#Region "当前播放图片文件相关参数"

    ''' <summary>
    ''' The current-file properties are independent rows. Setting the full path does not derive or
    ''' update the directory, name, extension or size, so the code that loads a file has to set each
    ''' one itself.
    ''' </summary>
    Public Property V当前文件全路径 As String
        Get
            Return ReadFromModel通用表(NameOf(V当前文件全路径), "数值")
        End Get

        Set(ByVal value As String)
            WriteToModel通用表(NameOf(V当前文件全路径), "数值", value)
            Me.NotifyPropertyChanged(NameOf(V当前文件全路径))
        End Set
    End Property

    ''' <summary>
    ''' This directory is stored separately from V当前目录. The setters in this file never copy one into
    ''' the other.
    ''' </summary>
    Public Property V当前文件之目录 As String
        Get
            Return ReadFromModel通用表(NameOf(V当前文件之目录), "数值")
        End Get
        Set(ByVal value As String)
            WriteToModel通用表(NameOf(V当前文件之目录), "数值", value)
            Me.NotifyPropertyChanged(NameOf(V当前文件之目录))
        End Set
    End Property

    ''' <summary>
    ''' The setter writes the same value under two keys, its own name and a fixed extra key. The two
    ''' rows match only when changes go through this setter, and both are written before the
    ''' notification is raised.
    ''' </summary>
    Public Property V当前文件名 As String
        Get
            Return ReadFromModel通用表(NameOf(V当前文件名), "数值")
        End Get
        Set(ByVal value As String)
            WriteToModel通用表(NameOf(V当前文件名), "数值", value)
            WriteToModel通用表("当前文件之只文件名", "数值", value) 'ffmpeg工作者的输出文件名读这一行
            Me.NotifyPropertyChanged(NameOf(V当前文件名))
        End Set
    End Property

    ''' <summary>
    ''' This also mirrors its value into a second fixed key, in the same order as V当前文件名. A write
    ''' straight to one key would leave the two rows different.
    ''' </summary>
    Public Property V当前文件扩展名 As String
        Get
            Return ReadFromModel通用表(NameOf(V当前文件扩展名), "数值")
        End Get
        Set(ByVal value As String)
            WriteToModel通用表(NameOf(V当前文件扩展名), "数值", value)
            WriteToModel通用表("当前文件之扩展名", "数值", value) '同上，带点，如 .mp4
            Me.NotifyPropertyChanged(NameOf(V当前文件扩展名))
        End Set
    End Property

    ''' <summary>
    ''' The setter stores the text exactly as given. No escaping happens in this property, so any
    ''' escaping has to be done by whoever uses the value.
    ''' </summary>
    Public Property V当前文件之带扩展名的文件名 As String   '需要ESCAPE
        Get
            Return ReadFromModel通用表(NameOf(V当前文件之带扩展名的文件名), "数值")
        End Get
        Set(ByVal value As String)
            WriteToModel通用表(NameOf(V当前文件之带扩展名的文件名), "数值", value)
            Me.NotifyPropertyChanged(NameOf(V当前文件之带扩展名的文件名))
        End Set
    End Property

    ''' <summary>
    ''' Stored as decimal text and read back as Long. For example, a size of 5000000000 bytes
    ''' survives the round trip even though it is beyond the Integer range.
    ''' </summary>
    Public Property V当前文件大小 As Long
        Get
            Return ReadFromModel通用表(NameOf(V当前文件大小), "数值")
        End Get
        Set(ByVal value As Long)
            WriteToModel通用表(NameOf(V当前文件大小), "数值", value)
            Me.NotifyPropertyChanged(NameOf(V当前文件大小))
        End Set
    End Property



    ''' <summary>
    ''' The enum is stored as its underlying number, not as its member name. On read, that number
    ''' text is converted back to EnumTDisplayScreenIndex.
    ''' </summary>
    Public Property V当前文件联合显示屏显示索引 As EnumTDisplayScreenIndex
        Get
            Return ReadFromModel通用表(NameOf(V当前文件联合显示屏显示索引), "数值")
        End Get
        Set(ByVal value As EnumTDisplayScreenIndex)
            WriteToModel通用表(NameOf(V当前文件联合显示屏显示索引), "数值", value)
            Me.NotifyPropertyChanged(NameOf(V当前文件联合显示屏显示索引))
        End Set
    End Property



    '给它一个标志吧
    Public Property V当前文件是GIF As Boolean
        Get
            ' The GIF flag and the video flag below are separate rows. Nothing here stops both
            ' from being True at once or clears one when the other is set.
            Return ReadFromModel通用表(NameOf(V当前文件是GIF), "数值")
        End Get
        Set(ByVal value As Boolean)
            WriteToModel通用表(NameOf(V当前文件是GIF), "数值", value)
            Me.NotifyPropertyChanged(NameOf(V当前文件是GIF))
        End Set
    End Property

    Public Property V当前文件是视频 As Boolean
        Get
            Return ReadFromModel通用表(NameOf(V当前文件是视频), "数值")
        End Get
        Set(ByVal value As Boolean)
            WriteToModel通用表(NameOf(V当前文件是视频), "数值", value)
            Me.NotifyPropertyChanged(NameOf(V当前文件是视频))
        End Set
    End Property


    Public Property V当前图片文件帧数 As Integer
        Get
            ' This is only stored. Nothing here checks the frame count against V当前文件是GIF.
            Return ReadFromModel通用表(NameOf(V当前图片文件帧数), "数值")
        End Get
        Set(ByVal value As Integer)
            WriteToModel通用表(NameOf(V当前图片文件帧数), "数值", value)
            Me.NotifyPropertyChanged(NameOf(V当前图片文件帧数))
        End Set
    End Property


    '########################图片文件信息##########################
    '分别是天地人
    Public Property V当前显示内容像素高 As Integer
        Get
            ' The displayed-content size pair is stored separately from the picture size pair
            ' below. Neither pair is calculated from the other here.
            Return ReadFromModel通用表(NameOf(V当前显示内容像素高), "数值")
        End Get
        Set(ByVal value As Integer)
            WriteToModel通用表(NameOf(V当前显示内容像素高), "数值", value)
            Me.NotifyPropertyChanged(NameOf(V当前显示内容像素高))
        End Set

    End Property

    Public Property V当前显示内容像素宽 As Integer
        Get
            Return ReadFromModel通用表(NameOf(V当前显示内容像素宽), "数值")
        End Get
        Set(ByVal value As Integer)
            WriteToModel通用表(NameOf(V当前显示内容像素宽), "数值", value)
            Me.NotifyPropertyChanged(NameOf(V当前显示内容像素宽))
        End Set
    End Property


    ''' <summary>
    ''' Integer pixel sizes are converted from stored text on every read. Text that is not numeric
    ''' throws at the point of reading.
    ''' </summary>
    Public Property V当前图片像素高 As Integer
        Get
            Return ReadFromModel通用表(NameOf(V当前图片像素高), "数值")
        End Get
        Set(ByVal value As Integer)
            WriteToModel通用表(NameOf(V当前图片像素高), "数值", value)
            Me.NotifyPropertyChanged(NameOf(V当前图片像素高))
        End Set
    End Property

    Public Property V当前图片像素宽 As Integer
        Get
            Return ReadFromModel通用表(NameOf(V当前图片像素宽), "数值")
        End Get
        Set(ByVal value As Integer)
            WriteToModel通用表(NameOf(V当前图片像素宽), "数值", value)
            Me.NotifyPropertyChanged(NameOf(V当前图片像素宽))
        End Set
    End Property

    '###########################视频信息##########################
    Public Property V当前视频像素高 As String
        Get
            ' Unlike the picture sizes, the video sizes are Strings. They are stored and returned
            ' as plain text with no numeric conversion, so numeric use needs parsing by the
            ' caller.
            Return ReadFromModel通用表(NameOf(V当前视频像素高), "数值")
        End Get
        Set(ByVal value As String)
            WriteToModel通用表(NameOf(V当前视频像素高), "数值", value)
            Me.NotifyPropertyChanged(NameOf(V当前视频像素高))
        End Set
    End Property


    Public Property V当前视频像素宽 As String
        Get
            Return ReadFromModel通用表(NameOf(V当前视频像素宽), "数值")
        End Get
        Set(ByVal value As String)
            WriteToModel通用表(NameOf(V当前视频像素宽), "数值", value)
            Me.NotifyPropertyChanged(NameOf(V当前视频像素宽))
        End Set
    End Property

    ''' <summary>
    ''' The duration is kept as text as well. Any arithmetic on it requires the caller to convert it
    ''' first.
    ''' </summary>
    Public Property V当前视音频时长秒数 As String
        Get
            Return ReadFromModel通用表(NameOf(V当前视音频时长秒数), "数值")
        End Get
        Set(ByVal value As String)
            WriteToModel通用表(NameOf(V当前视音频时长秒数), "数值", value)
            Me.NotifyPropertyChanged(NameOf(V当前视音频时长秒数))
        End Set
    End Property

#End Region


#Region "界面控件位置相关"


    ''' <summary>
    ''' Panel positions and scales are Doubles written through CStr. Like the opacities, their
    ''' stored text follows the current culture's decimal separator.
    ''' </summary>
    Public Property V信息板坐标X As Double
        Get
            Return ReadFromModel通用表(NameOf(V信息板坐标X), "数值")
        End Get
        Set(ByVal value As Double)
            WriteToModel通用表(NameOf(V信息板坐标X), "数值", value)
            Me.NotifyPropertyChanged(NameOf(V信息板坐标X))
        End Set
    End Property

    Public Property V信息板坐标Y As Double
        Get
            Return ReadFromModel通用表(NameOf(V信息板坐标Y), "数值")
        End Get
        Set(ByVal value As Double)
            WriteToModel通用表(NameOf(V信息板坐标Y), "数值", value)
            Me.NotifyPropertyChanged(NameOf(V信息板坐标Y))
        End Set
    End Property

    ''' <summary>
    ''' Scale is stored as given; a value of 0 or a negative value is not rejected here.
    ''' </summary>
    Public Property V信息板X缩放 As Double
        Get
            Return ReadFromModel通用表(NameOf(V信息板X缩放), "数值")
        End Get
        Set(ByVal value As Double)
            WriteToModel通用表(NameOf(V信息板X缩放), "数值", value)
            Me.NotifyPropertyChanged(NameOf(V信息板X缩放))
        End Set
    End Property

    Public Property V信息板Y缩放 As Double
        Get
            Return ReadFromModel通用表(NameOf(V信息板Y缩放), "数值")
        End Get
        Set(ByVal value As Double)
            WriteToModel通用表(NameOf(V信息板Y缩放), "数值", value)
            Me.NotifyPropertyChanged(NameOf(V信息板Y缩放))
        End Set
    End Property


    ''' <summary>
    ''' The config-panel position and scale mirror the info-panel set: four independent Double rows
    ''' in the general table.
    ''' </summary>
    Public Property V配置板坐标X As Double
        Get
            Return ReadFromModel通用表(NameOf(V配置板坐标X), "数值")

        End Get
        Set(ByVal value As Double)
            WriteToModel通用表(NameOf(V配置板坐标X), "数值", value)
            Me.NotifyPropertyChanged(NameOf(V配置板坐标X))
        End Set
    End Property

    Public Property V配置板坐标Y As Double
        Get
            Return ReadFromModel通用表(NameOf(V配置板坐标Y), "数值")
        End Get
        Set(ByVal value As Double)
            WriteToModel通用表(NameOf(V配置板坐标Y), "数值", value)
            Me.NotifyPropertyChanged(NameOf(V配置板坐标Y))
        End Set
    End Property

    Public Property V配置板X缩放 As Double
        Get
            Return ReadFromModel通用表(NameOf(V配置板X缩放), "数值")
        End Get
        Set(ByVal value As Double)
            WriteToModel通用表(NameOf(V配置板X缩放), "数值", value)
            Me.NotifyPropertyChanged(NameOf(V配置板X缩放))
        End Set
    End Property

    Public Property V配置板Y缩放 As Double
        Get
            Return ReadFromModel通用表(NameOf(V配置板Y缩放), "数值")
        End Get
        Set(ByVal value As Double)
            WriteToModel通用表(NameOf(V配置板Y缩放), "数值", value)
            Me.NotifyPropertyChanged(NameOf(V配置板Y缩放))
        End Set
    End Property


    ''' <summary>
    ''' A stored lock flag. Setting it has no side effect here beyond the write and the
    ''' notification.
    ''' </summary>
    Public Property V联合显示屏ShowIsLocked As Boolean
        Get
            Return ReadFromModel通用表(NameOf(V联合显示屏ShowIsLocked), "数值")
        End Get
        Set(ByVal value As Boolean)
            WriteToModel通用表(NameOf(V联合显示屏ShowIsLocked), "数值", value)
            Me.NotifyPropertyChanged(NameOf(V联合显示屏ShowIsLocked))
        End Set
    End Property


    ''' <summary>
    ''' The combined-display position, rotation, scale and view-flip values are each stored alone.
    ''' Moving or rotating the display means setting each affected row in turn, and each one raises
    ''' its own notification.
    ''' </summary>
    Public Property V联合显示屏坐标X As Double
        Get
            Return ReadFromModel通用表(NameOf(V联合显示屏坐标X), "数值")
        End Get
        Set(ByVal value As Double)
            WriteToModel通用表(NameOf(V联合显示屏坐标X), "数值", value)
            Me.NotifyPropertyChanged(NameOf(V联合显示屏坐标X))
        End Set
    End Property

    Public Property V联合显示屏坐标Y As Double
        Get
            Return ReadFromModel通用表(NameOf(V联合显示屏坐标Y), "数值")
        End Get
        Set(ByVal value As Double)
            WriteToModel通用表(NameOf(V联合显示屏坐标Y), "数值", value)
            Me.NotifyPropertyChanged(NameOf(V联合显示屏坐标Y))
        End Set
    End Property

    Public Property V联合显示屏旋转角度 As Double
        Get
            Return ReadFromModel通用表(NameOf(V联合显示屏旋转角度), "数值")
        End Get
        Set(ByVal value As Double)
            WriteToModel通用表(NameOf(V联合显示屏旋转角度), "数值", value)
            Me.NotifyPropertyChanged(NameOf(V联合显示屏旋转角度))
        End Set
    End Property

    Public Property V联合显示屏X缩放 As Double
        Get
            Return ReadFromModel通用表(NameOf(V联合显示屏X缩放), "数值")
        End Get
        Set(ByVal value As Double)
            WriteToModel通用表(NameOf(V联合显示屏X缩放), "数值", value)
            Me.NotifyPropertyChanged(NameOf(V联合显示屏X缩放))
        End Set
    End Property

    Public Property V联合显示屏Y缩放 As Double
        Get
            Return ReadFromModel通用表(NameOf(V联合显示屏Y缩放), "数值")
        End Get
        Set(ByVal value As Double)
            WriteToModel通用表(NameOf(V联合显示屏Y缩放), "数值", value)
            Me.NotifyPropertyChanged(NameOf(V联合显示屏Y缩放))
        End Set
    End Property


    ''' <summary>
    ''' The three ViewFlip4 values are ordinary Double rows. Nothing here links them to the rotation
    ''' angle or the scale values above.
    ''' </summary>
    Public Property V联合显示屏ViewFlip4Rotate As Double
        Get
            Return ReadFromModel通用表(NameOf(V联合显示屏ViewFlip4Rotate), "数值")
        End Get
        Set(ByVal value As Double)
            WriteToModel通用表(NameOf(V联合显示屏ViewFlip4Rotate), "数值", value)
            Me.NotifyPropertyChanged(NameOf(V联合显示屏ViewFlip4Rotate))
        End Set
    End Property

    Public Property V联合显示屏ViewFlip4ScaleX As Double
        Get
            Return ReadFromModel通用表(NameOf(V联合显示屏ViewFlip4ScaleX), "数值")
        End Get
        Set(ByVal value As Double)
            WriteToModel通用表(NameOf(V联合显示屏ViewFlip4ScaleX), "数值", value)
            Me.NotifyPropertyChanged(NameOf(V联合显示屏ViewFlip4ScaleX))
        End Set
    End Property

    Public Property V联合显示屏ViewFlip4ScaleY As Double
        Get
            Return ReadFromModel通用表(NameOf(V联合显示屏ViewFlip4ScaleY), "数值")
        End Get
        Set(ByVal value As Double)
            WriteToModel通用表(NameOf(V联合显示屏ViewFlip4ScaleY), "数值", value)
            Me.NotifyPropertyChanged(NameOf(V联合显示屏ViewFlip4ScaleY))
        End Set
    End Property


    ''' <summary>
    ''' The directory-panel and master-panel lock flags are separate rows in the general table,
    ''' independent of the combined-display lock.
    ''' </summary>
    Public Property V目录板ShowLocked As Boolean
        Get
            Return ReadFromModel通用表(NameOf(V目录板ShowLocked), "数值")
        End Get
        Set(ByVal value As Boolean)
            WriteToModel通用表(NameOf(V目录板ShowLocked), "数值", value)
            Me.NotifyPropertyChanged(NameOf(V目录板ShowLocked))
        End Set
    End Property

    Public Property V总控板ShowLocked As Boolean
        Get
            Return ReadFromModel通用表(NameOf(V总控板ShowLocked), "数值")
        End Get
        Set(ByVal value As Boolean)
            WriteToModel通用表(NameOf(V总控板ShowLocked), "数值", value)
            Me.NotifyPropertyChanged(NameOf(V总控板ShowLocked))
        End Set
    End Property

#End Region

    '# #############进展相关###############################################
#Region "***********未清理相关——还没有从难度上找到常规的解决方案***********************"
    ''' <summary>
    ''' The progress counters are stored one row each. Nothing here keeps the done count at or below
    ''' the to-do count, or adds finished items to the running total.
    ''' </summary>
    Public Property V副屏Number2Do As Integer
        Get
            Return ReadFromModel通用表(NameOf(V副屏Number2Do), "数值")
        End Get
        Set(ByVal value As Integer)
            WriteToModel通用表(NameOf(V副屏Number2Do), "数值", value)
            Me.NotifyPropertyChanged(NameOf(V副屏Number2Do))
        End Set
    End Property

    ''' <summary>
    ''' Every read queries the table again, with no cached copy kept here. Frequent reads while
    ''' progress is updating each cost a table lookup.
    ''' </summary>
    Public Property V副屏Number4Done As Integer
        Get
            Return ReadFromModel通用表(NameOf(V副屏Number4Done), "数值")
        End Get
        Set(ByVal value As Integer)
            WriteToModel通用表(NameOf(V副屏Number4Done), "数值", value)
            Me.NotifyPropertyChanged(NameOf(V副屏Number4Done))
        End Set
    End Property

    ''' <summary>
    ''' This is declared Long, unlike the Integer counters above, so the running total can grow past
    ''' the Integer range.
    ''' </summary>
    Public Property V副屏Number4AllHaveDone As Long
        Get
            Return ReadFromModel通用表(NameOf(V副屏Number4AllHaveDone), "数值")
        End Get
        Set(ByVal value As Long)
            WriteToModel通用表(NameOf(V副屏Number4AllHaveDone), "数值", value)
            Me.NotifyPropertyChanged(NameOf(V副屏Number4AllHaveDone))
        End Set
    End Property
    ''' <summary>
    ''' Setting this flag only stores it. The counters above are not reset here, so any clearing has
    ''' to happen where this flag is read.
    ''' </summary>
    Public Property V副屏Number4DoneClearUp As Boolean
        Get
            Return ReadFromModel通用表(NameOf(V副屏Number4DoneClearUp), "数值")
        End Get
        Set(ByVal value As Boolean)
            WriteToModel通用表(NameOf(V副屏Number4DoneClearUp), "数值", value)
            Me.NotifyPropertyChanged(NameOf(V副屏Number4DoneClearUp))
        End Set
    End Property


#End Region


End Class
