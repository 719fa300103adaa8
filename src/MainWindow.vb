' A WPF window that also acts as a component through IOneCancer and raises INotifyPropertyChanged
' for its settings. Most properties keep no field of their own. They read or write the "数值" column
' of a keyed row, either through getTableData and setTableData on the table named by str参数属性表名, or
' through ReadFromModel通用表 and WriteToModel通用表. That name is set when 参数属性表 is assigned, so that
' assignment has to come first. List settings are joined into strings and kept in the parameter
' table's ExtendedProperties, separator characters live in column ExtendedProperties of the
' instruction and vocabulary tables, and the stop, pause and power-off calls just record a new
' state value.
Imports System.Windows.Controls.Primitives, System.Windows.Controls, System.Windows,
    System.Windows.Media, System.Windows.Shapes, System.Windows.Data,
    System.Windows.Media.Animation, System.Windows.Input,
     System.IO, System.Text.RegularExpressions, System.Reflection, System.Text,
    System.Data.OleDb, System.Management, System.Threading, System.Xml, System.ComponentModel

''' <summary>
''' 记录仪 现有三条，主帅、副帅(特殊文件管理器)、信使（非以上两个时临时启用）
''' 主帅、副帅、信使(General_Messenger)是App及整个控制系统的权力中心，其它功能都是通过它“发号施令”
''' </summary>
Partial Public Class MainWindow
    Inherits Window
    Implements IOneCancer
    Implements INotifyPropertyChanged
    ''' <summary>
    ''' Registered with a Nothing default. The DepValue4Auto wrapper below only calls GetValue and
    ''' SetValue because bindings, styles and animations set the value through the dependency system
    ''' and never run the wrapper's code, so extra logic placed in the wrapper would be skipped.
    ''' </summary>
    Public Shared ReadOnly DepValue4AutoProperty As DependencyProperty = DependencyProperty.Register("DepValue4Auto", GetType(String), GetType(MainWindow), New PropertyMetadata(Nothing))

    Public Sub New()
        InitializeComponent()
    End Sub

    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged
    ''' <summary>
    ''' Raises PropertyChanged with the given text as is, and a binding refreshes only when that
    ''' text matches its path. Several setters pass a name that differs from the property, e.g. ID
    ''' raises DeviceName and SlaverList raises MySlavers.
    ''' </summary>
    Private Sub NotifyPropertyChanged(ByVal info As String)
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(info))
    End Sub

    Public Property DepValue4Auto As String
        Get
            Return GetValue(DepValue4AutoProperty)
        End Get
        Set(ByVal value As String)
            SetValue(DepValue4AutoProperty, value)
        End Set
    End Property


    ''' <summary>
    ''' Backing field for GlobBlackBoxPickedNow; unlike most values in this class it lives in
    ''' memory, not in a table row.
    ''' </summary>
    Dim WithEvents _GlobBlackBoxPickedNow As Object

    Public Property GlobBlackBoxPickedNow As Object
        Get
            Return _GlobBlackBoxPickedNow

        End Get
        Set(ByVal value As Object)
            _GlobBlackBoxPickedNow = value
            NotifyPropertyChanged("GlobBlackBoxPickedNow")
        End Set
    End Property

    ''' <summary>
    ''' Same pattern as DepValue4AutoProperty: a String dependency property with a Nothing default,
    ''' wrapped by Prop1.
    ''' </summary>
    Public Shared ReadOnly Prop1Property As DependencyProperty = DependencyProperty.Register("Prop1", GetType(String), GetType(MainWindow), New PropertyMetadata(Nothing))

    ''' <summary>
    ''' Registered as an XmlDataProvider-typed dependency property with a Nothing default, so it is
    ''' read and set through GetValue, SetValue or a binding.
    ''' </summary>
    Public Shared ReadOnly VXmlConfig4UIProperty As DependencyProperty = DependencyProperty.Register("VXmlConfig4UI", GetType(XmlDataProvider), GetType(MainWindow), New PropertyMetadata(Nothing))

    Public Property Prop1 As String
        Get
            Return CStr(GetValue(Prop1Property))
        End Get
        Set(ByVal value As String)
            SetValue(Prop1Property, value)
        End Set
    End Property
    ''' <summary>
    ''' The port properties go through ReadFromModel通用表 and WriteToModel通用表, a different store from
    ''' the parameter table used by ReadFromModel, each under its own row name in the "数值" column.
    ''' </summary>
    Public Property OutputPort_FileList As String
        Get
            Return CStr(ReadFromModel通用表("OutputPort_FileList", "数值"))

        End Get
        Set(ByVal value As String)
            WriteToModel通用表("OutputPort_FileList", "数值", value)
            NotifyPropertyChanged("OutputPort_FileList")
        End Set
    End Property

    Public Property InputPort_SubScr As String
        Get
            Return CStr(ReadFromModel通用表("InputPort_SubScr", "数值"))

        End Get
        Set(ByVal value As String)
            WriteToModel通用表("InputPort_SubScr", "数值", value)
            NotifyPropertyChanged("InputPort_SubScr")

            ' The value is stored and announced first, then V副屏SourcePath receives it and
            ' SubScreenShowItNow is called with that path, so change handlers already see the new
            ' value when the display call runs.
            V副屏SourcePath = value
            SubScreenShowItNow(V副屏SourcePath)
        End Set
    End Property


    Public Property InputPort_SubScrII As String
        Get
            Return CStr(ReadFromModel通用表("InputPort_SubScrII", "数值"))

        End Get
        Set(ByVal value As String)
            WriteToModel通用表("InputPort_SubScrII", "数值", value)
            NotifyPropertyChanged("InputPort_SubScrII")
            ' Runs after storing and notifying, so the stored InputPort_SubScrII already equals
            ' the file handed to SubScrIILoadFileAndPlay.
            SubScrIILoadFileAndPlay(value)
        End Set
    End Property

    Private Sub InitIOConnection()
    End Sub


    Public Property ScreenInputPorts As Enum4Screen2Show
        Get
            ' The stored value goes through CInt and is then converted to Enum4Screen2Show, so the
            ' row must hold a whole number; a stored "2" reads back as the member whose value is
            ' 2.
            Return CInt(ReadFromModel通用表("ScreenInputPorts", "数值"))
        End Get
        Set(ByVal value As Enum4Screen2Show)
            WriteToModel通用表("ScreenInputPorts", "数值", value)
            NotifyPropertyChanged("ScreenInputPorts")
        End Set
    End Property

    ''' <summary>
    ''' 【2】子在此处构造一事件,子挂接【2】自己制造事件反拨到级联母中。
    ''' </summary>
    Public Event Event_Data2Master As globAction4OneMsg Implements IOneCancer.Event_Data2Master

    ''' <summary>
    ''' 【4】传操作中遇到的警示，非系统警示，系统警示由Space直接记录
    ''' </summary>
    Public Event Event_Error2Master As globAction4OneMsg Implements IOneCancer.Event_Error2Master

    Public Event Event_Others2Master As globAction4OneMsg Implements IOneCancer.Event_Others2Master
    ''' <summary>
    ''' 【2】子在此处构造一事件,子挂接【2】自己制造事件反拨到级联母中。
    ''' </summary>
    Public Event Event_Order2Slaver As globAction4OneMsg Implements IOneCancer.Event_Order2Slaver

    ''' <summary>
    ''' 从公共的数据分发站读数据
    ''' </summary>
    Function ReadFromModel(ByVal strKey As String, ByVal strValueName As String) As Object
        ' Uses str参数属性表名, which is "" until 参数属性表 is assigned; it reads the same rows as
        ' ReadFromModel参数属性表.
        Return getTableData(str参数属性表名, strKey, strValueName)
    End Function


    ''' <summary>
    ''' 向公共的数据分发站中写入数据
    ''' </summary>
    Sub WriteToModel(ByVal strKey As String, ByVal strValueName As String, ByVal Value As Object)

        ' Writes through the same table name as WriteToModel参数属性表, so both setters change the same
        ' rows.
        setTableData(str参数属性表名, strKey, strValueName, Value)
    End Sub

    ''' <summary>
    ''' 把多个字符驯化成一个封闭字符串。用于写数据库。
    ''' </summary>
    Public ChrSerializeSplitter As Char = "|"c
    ''' <summary>
    ''' Joins items with ChrSerializeSplitter, so {"a","b"} gives "a|b". An empty list gives "", and
    ''' so does a list holding one empty item, so the two look the same once stored. An item
    ''' containing the separator comes back as extra items.
    ''' </summary>
    Function SerializeListOfString2String(ByVal strListValue As List(Of String)) As String
        Dim strValue As String = ""
        If CShort(strListValue.Count) = 0 Then
            strValue = ""
        Else
            strValue = String.Join(ChrSerializeSplitter, strListValue)
        End If
        Return strValue
    End Function
    ''' <summary>
    ''' 把用某种切割符切割的字符串驯化成List(of String)。用于读数据库
    ''' </summary>
    Function UnSerializeSting2ListOfString(ByVal strValue As String, ByRef strListReturn As List(Of String)) As List(Of String)

        ' Split never returns an empty array. An empty string, or Nothing for a list never set,
        ' reads back as a list with one empty item, not as an empty list.
        Dim mystrArray As String() = If(strValue, "").Split(ChrSerializeSplitter)
        ' Fills the caller's list in place and returns that same instance, so each list getter
        ' below refills its backing field on every read, and a list handed out earlier changes
        ' along with it. "a|b" comes back as the items "a" and "b".
        strListReturn.Clear()
        strListReturn.AddRange(mystrArray)
        Return strListReturn

    End Function

    Function SerializeObj2String(ByVal objT As Object) As String
        ' XamlWriter.Save turns the object into XAML text for storage.
        Return Markup.XamlWriter.Save(objT)
    End Function

    Function UnSerializeString2Obj(ByVal strT As String) As Object
        Dim ms As New IO.StringReader(strT)
        Dim w As Xml.XmlReader = Xml.XmlReader.Create(ms)
        ' The text is parsed into an object and then saved again, so the caller gets XAML text
        ' back, not the object; text that is not valid XAML makes XamlReader.Load throw.
        Dim i = Markup.XamlReader.Load(w)
        Return Markup.XamlWriter.Save(i)
    End Function

    Public Property 参数属性表 As DataTable Implements IOneCancer.参数属性表
        Get
            Return dt参数属性表
        End Get
        Set(value As DataTable)
            dt参数属性表 = value
            ' This TableName becomes the key for every getTableData and setTableData call in the
            ' class, so any property that goes through the parameter table depends on this
            ' assignment having happened.
            str参数属性表名 = value.TableName
        End Set
    End Property

    Public Property UIStyleName As String Implements IOneCancer.UIStyleName
        Get
            Return CStr(ReadFromModel("UIStyleName", "数值"))
        End Get
        Set(ByVal value As String)
            WriteToModel("UIStyleName", "数值", value)
            NotifyPropertyChanged("UIStyleName")
        End Set
    End Property
    Private str参数属性表名 As String = ""
    Public ReadOnly Property 类全名 As String Implements IOneCancer.类全名
        Get
            ' Read-only; the value comes from the ClassFullName row of the parameter table.
            Return getTableData(str参数属性表名, "ClassFullName", "数值")
        End Get
    End Property
    Public Property ID As String Implements IOneCancer.ID
        Get
            Return getTableData(str参数属性表名, "DeviceName", "数值")
        End Get
        Set(ByVal value As String)
            setTableData(str参数属性表名, "DeviceName", "数值", value)
            ' The row written is DeviceName, and that is also the name announced, not ID.
            NotifyPropertyChanged("DeviceName")
        End Set
    End Property
    Public Property 显示名 As String Implements IOneCancer.显示名
        Get
            Return getTableData(str参数属性表名, "显示名", "数值")
        End Get
        Set(ByVal value As String)
            setTableData(str参数属性表名, "显示名", "数值", value)
            NotifyPropertyChanged("显示名")
        End Set
    End Property

    Public Property InputObjName As String Implements IOneCancer.InputObjName
        Get
            Return CStr(ReadFromModel("Cst_InputObjName", "数值"))
        End Get
        Set(ByVal value As String)
            WriteToModel("Cst_InputObjName", "数值", value)
            NotifyPropertyChanged("InputObjName")
        End Set
    End Property

    Public Property OutputObjName As String Implements IOneCancer.OutputObjName
        Get
            Return CStr(ReadFromModel("Cst_OutputObjName", "数值"))
        End Get
        Set(ByVal value As String)
            WriteToModel("Cst_OutputObjName", "数值", value)
            NotifyPropertyChanged("OutputObjName")
        End Set
    End Property

    Public Property InputObjTypes As String Implements IOneCancer.InputObjTypes
        Get
            Return CStr(ReadFromModel("Cst_InputObjTypes", "数值"))
        End Get
        Set(ByVal value As String)
            WriteToModel("Cst_InputObjTypes", "数值", value)
            NotifyPropertyChanged("InputObjTypes")
        End Set
    End Property

    Public Property OutputObjTypes As String Implements IOneCancer.OutputObjTypes
        Get
            Return CStr(ReadFromModel("Cst_OutputObjTypes", "数值"))
        End Get
        Set(ByVal value As String)
            WriteToModel("Cst_OutputObjTypes", "数值", value)
            NotifyPropertyChanged("OutputObjTypes")
        End Set
    End Property

    Public ReadOnly Property Status As EnumState Implements IOneCancer.Status
        Get
            ' The stored value is converted implicitly to EnumState.
            Dim StateNo As EnumState = getTableData(str参数属性表名, "状态", "数值")

            Return StateNo
        End Get
    End Property
    Private Sub SetMyState(ByVal E_State As EnumState) Implements IOneCancer.SetMyState
        ' CStr turns the member into its number as text, and the assignment converts that back to
        ' EnumState, so the 状态 row receives the enum value.
        Dim StateNo As EnumState = CStr(E_State)
        setTableData(str参数属性表名, "状态", "数值", StateNo)
    End Sub

    Public ReadOnly Property MyExceptions As List(Of String) Implements IOneCancer.MyExceptions
        Get
            Dim strValue As String = getTableData(str参数属性表名, "异常", "数值")
            ' Splits on a literal "|". Since AddOneException gives every entry a leading "|", a
            ' stored "|x|y" yields the items "", "x" and "y".
            Dim mystrArray As String() = strValue.Split("|")
            If mystrArray.Length = 0 Then
                Return Nothing
            Else
                Return New List(Of String)(mystrArray)
            End If
        End Get
    End Property

    Private Sub AddOneException(ByVal TheException As String)
        Dim strValue As String = getTableData(str参数属性表名, "异常", "数值")
        ' Each entry is prefixed with "|": "" becomes "|x", then "|x|y". The current text is not
        ' checked, so adding the same entry twice stores it twice.
        strValue += "|" & TheException
        setTableData(str参数属性表名, "异常", "数值", strValue)
    End Sub
    Public Sub RemoveOneException(ByVal TheException As String) Implements IOneCancer.RemoveOneException
        ' The extra trailing "|" lets the last entry match the "|entry|" pattern: "|a|b" becomes
        ' "|a|b|", removing "a" gives "|b|", and the trim below returns it to "|b".
        Dim strValue As String = getTableData(str参数属性表名, "异常", "数值") & "|"
        Dim strSub As String = "|" & TheException & "|"
        If strValue.Contains(strSub) Then
            ' Every copy of the entry is removed. A longer entry that starts with the same text
            ' stays: removing "ab" from "|abc|ab" leaves "|abc".
            Do While strValue.Contains(strSub)
                ' Replace does not rescan text it has just produced, so "|a|a|" becomes "|a|"
                ' after one pass; the loop repeats until no copy is left.
                strValue = strValue.Replace(strSub, "|")
            Loop
            ' Drops the "|" added before the search; the table is written only when something was
            ' actually removed.
            strValue = strValue.Substring(0, strValue.Length - 1)
            setTableData(str参数属性表名, "异常", "数值", strValue)
        End If
    End Sub
    ''' <summary>
    ''' 开关量的当前值
    ''' </summary>
    Public Property PowerOnOff As Boolean Implements IOneCancer.PowerOnOff
        Get
            ' The stored value is converted implicitly to Boolean.
            Return getTableData(str参数属性表名, "PowerOnOff", "数值")
        End Get
        Set(ByVal value As Boolean)
            setTableData(str参数属性表名, "PowerOnOff", "数值", value)
            NotifyPropertyChanged("PowerOnOff")
        End Set
    End Property
    Public Property 职务 As String Implements IOneCancer.职务
        Get
            ' The getter always answers "BOSS"; the setter ignores its argument and writes "BOSS"
            ' into the 备注 row.
            Return "BOSS"
        End Get
        Set(ByVal value As String)
            setTableData(str参数属性表名, "备注", "数值", "BOSS")
            NotifyPropertyChanged("职务")
        End Set
    End Property
    Public Property IN4Processing As String Implements IOneCancer.IN4Processing
        Get
            ' IN and OUT are rows of the parameter table, read through ReadFromModel like the Cst_
            ' settings above.
            Return CStr(ReadFromModel("IN", "数值"))
        End Get
        Set(ByVal value As String)
            WriteToModel("IN", "数值", value)
            NotifyPropertyChanged("IN4Processing")
        End Set
    End Property
    Public Property Out4Processed As String Implements IOneCancer.Out4Processed
        Get
            Return CStr(ReadFromModel("OUT", "数值"))
        End Get
        Set(ByVal value As String)
            WriteToModel("OUT", "数值", value)
            NotifyPropertyChanged("Out4Processed")
        End Set
    End Property


    ''' <summary>
    ''' 可以操控我者，构件和标识位置
    ''' </summary>
    Public Property MasterList As List(Of String) Implements IOneCancer.MasterList
        Get
            Return Nothing
        End Get

        Set(ByVal value As List(Of String))
            ' Serialized with ChrSerializeSplitter and kept under the 上级 key of the parameter
            ' table's ExtendedProperties, not in a row.
            Dim strValue As String = SerializeListOfString2String(value)

            参数属性表.ExtendedProperties("上级") = strValue
            NotifyPropertyChanged("MyMasters")
        End Set
    End Property

    ''' <summary>
    ''' 我可以操控者的构件和标识位置
    ''' </summary>
    Dim mySlaverList As New List(Of String)
    Public Property SlaverList As List(Of String) Implements IOneCancer.SlaverList
        Get
            ' If the "下级" key was never written, strValue is Nothing, which
            ' UnSerializeSting2ListOfString reads as "".
            Dim strValue As String = 参数属性表.ExtendedProperties("下级")
            ' Returns mySlaverList itself, cleared and refilled from the 下级 key.
            Return UnSerializeSting2ListOfString(strValue, mySlaverList)
        End Get
        Set(ByVal value As List(Of String))
            Dim strValue As String = SerializeListOfString2String(value)

            参数属性表.ExtendedProperties("下级") = strValue
            NotifyPropertyChanged("MySlavers")
        End Set
    End Property

    ''' <summary>
    ''' 与我平级的管理者的构件和标识位置
    ''' </summary>

    Public Property 同事List As List(Of String) Implements IOneCancer.同事List
        Get
            Dim strValue As String = 参数属性表.ExtendedProperties("同事")
            ' Returns my同事List itself, refilled from the 同事 key on every read; an unset key gives
            ' one empty item.
            Return UnSerializeSting2ListOfString(strValue, my同事List)

        End Get
        Set(ByVal value As List(Of String))
            Dim strValue As String = SerializeListOfString2String(value)

            参数属性表.ExtendedProperties("同事") = strValue
            NotifyPropertyChanged("MyPartners")
        End Set
    End Property

    Dim myUIStyle4Status As New List(Of String)
    ''' <summary>
    ''' 各状态对应的显示样式
    ''' </summary>
    Public Property UIStyle4Status As List(Of String) Implements IOneCancer.UIStyle4Status
        Get


            Dim strValue As String = 参数属性表.ExtendedProperties("UIStyleName4Status")
            ' Returns myUIStyle4Status itself, refilled from the UIStyleName4Status key of the
            ' table's ExtendedProperties.
            Return UnSerializeSting2ListOfString(strValue, myUIStyle4Status)


        End Get
        Set(ByVal value As List(Of String))
            ' Joined with ChrSerializeSplitter, so a style name containing that character splits
            ' into two entries when read back.
            Dim strValue As String = SerializeListOfString2String(value)

            参数属性表.ExtendedProperties("UIStyleName4Status") = strValue
            NotifyPropertyChanged("UIStyle4Status")
        End Set
    End Property

    Public ReadOnly Property OneCancer(ByVal ID As String) As IOneCancer Implements IOneCancer.OneCancer
        Get
            ' The ContainsKey check means an unknown ID yields Nothing instead of a failed
            ' dictionary lookup.
            If globAllCancers.ContainsKey(ID) Then
                Return globAllCancers(ID)
            Else
                Return Nothing
            End If
        End Get
    End Property

    Public Property Handler_Order2Me As globAction4OneMsg Implements IOneCancer.Handler_Order2Me
        Get
            Return Nothing
        End Get
        Set(value As globAction4OneMsg)
            NotifyPropertyChanged("Handler_Order2Me")
        End Set
    End Property
    Public Property Handler_Data2Me As globAction4OneMsg Implements IOneCancer.Handler_Data2Me
        Get
            Return Nothing
        End Get
        Set(value As globAction4OneMsg)
            NotifyPropertyChanged("Handler_Data2Me")
        End Set
    End Property
    Public Property Handler_Error2Me As globAction4OneMsg Implements IOneCancer.Handler_Error2Me
        Get
            Return Nothing
        End Get
        Set(value As globAction4OneMsg)
            NotifyPropertyChanged("Handler_Error2Me")
        End Set
    End Property
    Public Property Handler_Others2Me As globAction4OneMsg Implements IOneCancer.Handler_Others2Me
        Get
            Return Nothing
        End Get
        Set(value As globAction4OneMsg)
            NotifyPropertyChanged("Handler_Others2Me")
        End Set
    End Property
    ''' <summary>
    ''' 设置指令表，并把指令表名记录到参数属性表中。
    ''' </summary>
    Public Property 指令表 As DataTable Implements IOneCancer.指令表
        Get
            Return dt指令表
        End Get
        Set(ByVal DT As DataTable)
            ' The table's name is also recorded in the 指令表名 row, so the read-only 指令表名 property
            ' can report it without holding the table object.
            dt指令表 = DT
            '把实时参数表中的记录指令表名 字段更新为指令表的名字
            setTableData(str参数属性表名, "指令表名", "数值", DT.TableName)

        End Set
    End Property

    Public Property 词汇表 As DataTable Implements IOneCancer.词汇表
        Get
            Return dt词汇表
        End Get
        Set(value As DataTable)
            ' Same as 指令表: the table's name goes into the 词汇表名 row for 词汇表名 to report.
            dt词汇表 = value
            '把实时参数表中的记录词汇表名 字段更新为词汇表的名字
            setTableData(str参数属性表名, "词汇表名", "数值", value.TableName)
        End Set
    End Property
    Public Property 通用表 As DataTable Implements IOneCancer.通用表
        Get
            Return dt通用表
        End Get
        Set(value As DataTable)
            ' Same as 指令表: the table's name goes into the 通用表名 row for 通用表名 to report.
            dt通用表 = value
            '把实时参数表中的记录通用表名 字段更新为通用表的名字
            setTableData(str参数属性表名, "通用表名", "数值", value.TableName)
        End Set
    End Property

    ReadOnly Property 指令表名 As String Implements IOneCancer.指令表名
        Get
            Return getTableData(str参数属性表名, "指令表名", "数值")
        End Get

    End Property

    ReadOnly Property 词汇表名 As String Implements IOneCancer.词汇表名
        Get
            Return getTableData(str参数属性表名, "词汇表名", "数值")
        End Get
    End Property

    ReadOnly Property 通用表名 As String Implements IOneCancer.通用表名
        Get
            Return getTableData(str参数属性表名, "通用表名", "数值")
        End Get
    End Property


    Property Spliter4Ins As Char Implements IOneCancer.Spliter4Ins
        Get
            ' The separator is kept in the ExtendedProperties of the 语义表达 column. Without a table
            ' the getter raises Event_Error2Master and returns Nothing, which as a Char is
            ' ChrW(0).
            If 指令表 IsNot Nothing Then
                Return 指令表.Columns("语义表达").ExtendedProperties("词汇分隔符")

            Else
                RaiseEvent Event_Error2Master(Me, New OneMsgEventArgs("无指令表无分隔符", "", ""))
                Return Nothing
            End If


        End Get
        Set(ByVal value As Char)
            ' Without a table nothing is stored; only the error event is raised.
            If 指令表 IsNot Nothing Then
                指令表.Columns("语义表达").ExtendedProperties("词汇分隔符") = value
                NotifyPropertyChanged("指令表达式的词汇分隔符")
            Else
                RaiseEvent Event_Error2Master(Me, New OneMsgEventArgs("无指令表无分隔符可设", "", ""))
            End If
        End Set
    End Property

    Property Spliter4Wds As Char Implements IOneCancer.Spliter4Wds
        Get
            ' Same scheme as Spliter4Ins, using the 通用名 column of the vocabulary table.
            If 词汇表 IsNot Nothing Then
                Return 词汇表.Columns("通用名").ExtendedProperties("通用名分隔符")

            Else
                RaiseEvent Event_Error2Master(Me, New OneMsgEventArgs("无词汇表无分隔符", "", ""))
                Return Nothing
            End If


        End Get
        Set(ByVal value As Char)
            If 词汇表 IsNot Nothing Then

                词汇表.Columns("通用名").ExtendedProperties("通用名分隔符") = value
                NotifyPropertyChanged("词汇表中通用名的分隔符")
            Else
                RaiseEvent Event_Error2Master(Me, New OneMsgEventArgs("无词汇表无分隔符可设置", "", ""))
            End If
        End Set
    End Property

    Property Char4LogicNot As Char Implements IOneCancer.Char4LogicNot
        Get
            If 词汇表 IsNot Nothing Then
                ' Same scheme as Spliter4Ins, using the 设置否 column of the vocabulary table.
                Return 词汇表.Columns("设置否").ExtendedProperties("逻辑非符")

            Else
                RaiseEvent Event_Error2Master(Me, New OneMsgEventArgs("无词汇表无逻辑非符", "", ""))
                Return Nothing
            End If


        End Get
        Set(ByVal value As Char)
            If 词汇表 IsNot Nothing Then

                词汇表.Columns("设置否").ExtendedProperties("逻辑非符") = value
                NotifyPropertyChanged("词汇表中设置否的逻辑非符")
            Else
                RaiseEvent Event_Error2Master(Me, New OneMsgEventArgs("无词汇表无逻辑非符可设置", "", ""))
            End If
        End Set
    End Property
    ''' <summary>
    ''' 【2】测试自己
    ''' </summary>
    Function SelfTest() As Boolean Implements IOneCancer.SelfTest
        ' Always reports success.
        Return True
    End Function
    ''' <summary>
    ''' 启动本构件运行的基础动作。
    ''' </summary>
    Sub StartMe() Implements IOneCancer.StartMe
    End Sub
    ''' <summary>
    ''' 运行一条指定的指令
    ''' </summary>
    ''' <param name="Sender">发令者</param>
    ''' <param name="OneMsg">指令（包含指定者、及指令类型和其他必要信息）</param>
    Public Sub RunACommand(ByVal Sender As IOneCancer, ByVal OneMsg As OneMsgEventArgs) Implements IOneCancer.RunACommand
    End Sub
    ''' <summary>
    ''' 停止构件运行，也关闭它所有的子构件、资源
    ''' </summary>
    Public Sub StopMe() Implements IOneCancer.StopMe
        ' StopMe, PauseMe and PowerOff each just record a state through SetMyState: Standy, Pause
        ' and PowerOff respectively.
        SetMyState(EnumState.Standy)
    End Sub
    ''' <summary>
    ''' 停止构件正常运行，非正常时自动结束并保存相关信息
    ''' </summary>
    Public Sub PauseMe() Implements IOneCancer.PauseMe
        SetMyState(EnumState.Pause)
    End Sub

    ''' <summary>
    ''' 构件从内存中消亡，非正常退出时保存相关信息
    ''' </summary>
    Public Sub PowerOff() Implements IOneCancer.PowerOff
        SetMyState(EnumState.PowerOff)
    End Sub


    Public Function ReadFromModel参数属性表(ByVal strKey As String, ByVal strValueName As String) As Object
        ' Same table and key scheme as ReadFromModel.
        Return getTableData(str参数属性表名, strKey, strValueName)
    End Function


    Public Sub WriteToModel参数属性表(ByVal strKey As String, ByVal strValueName As String, ByVal Value As Object)

        setTableData(str参数属性表名, strKey, strValueName, Value)
    End Sub
    ''' <summary>
    ''' 硬件序列号，在成品下线时写在元件上
    ''' </summary>
    ''' <value>Public Property VHardwareSerialNumber As String</value>
    Public Property VHardwareSerialNumber() As String
        Get
            ' The serial number, registration codes and keys below are plain rows of the parameter
            ' table, read with CStr and written with a change notice.
            Return CStr(ReadFromModel参数属性表("VHardwareSerialNumber", "数值"))
        End Get
        Set(ByVal value As String)
            WriteToModel参数属性表("VHardwareSerialNumber", "数值", value)
            NotifyPropertyChanged("VHardwareSerialNumber")
        End Set
    End Property
    ''' <summary>
    ''' 注册码，通过硬件序列号解密后的标识
    ''' </summary>
    ''' <value>Public Property VRegistrationCode As String</value>
    Public Property VRegistrationCode() As String
        Get
            Return CStr(ReadFromModel参数属性表("VRegistrationCode", "数值"))
        End Get
        Set(ByVal value As String)
            WriteToModel参数属性表("VRegistrationCode", "数值", value)
            NotifyPropertyChanged("VRegistrationCode")
        End Set
    End Property

    ''' <summary>
    ''' 输入的授权码，经过与注册码比较，判断是否为此单元授权。相同时，制造硬件序列号、注册码。
    ''' </summary>
    ''' <value>Public Property VTheInputRegistrationCode As String</value>
    Public Property VTheInputRegistrationCode() As String
        Get
            Return CStr(ReadFromModel参数属性表("VTheInputRegistrationCode", "数值"))
        End Get
        Set(ByVal value As String)
            WriteToModel参数属性表("VTheInputRegistrationCode", "数值", value)
            NotifyPropertyChanged("VTheInputRegistrationCode")
        End Set
    End Property

    ''' <summary>
    ''' RSA私钥 '公钥与私钥不是一个概念，公钥是公开的，私钥是保密的
    ''' </summary>
    ''' <value>Public Property VPrivateKey As String</value>
    Public Property VPrivateKey() As String
        Get
            ' Read and written like the other values here, through the same parameter-table row
            ' scheme.
            Return CStr(ReadFromModel参数属性表("VPrivateKey", "数值"))
        End Get
        Set(ByVal value As String)
            WriteToModel参数属性表("VPrivateKey", "数值", value)
            NotifyPropertyChanged("VPrivateKey")
        End Set
    End Property

    ''' <summary>
    ''' RSA公钥
    ''' </summary>
    ''' <value>Public Property VPublicKey As String</value>
    Public Property VPublicKey() As String
        Get
            Return CStr(ReadFromModel参数属性表("VPublicKey", "数值"))
        End Get
        Set(ByVal value As String)
            WriteToModel参数属性表("VPublicKey", "数值", value)
            NotifyPropertyChanged("VPublicKey")
        End Set
    End Property

End Class
