' Keeps one unit's state in a DataTable. Most properties read and write a row keyed by a string
' through ReadFromModel and WriteToModel, always in the "数值" column of the table whose name the
' 参数属性表 setter records. The upper, lower, peer and status-style lists are kept instead as
' "/"-joined strings in that table's ExtendedProperties, and each getter refills one cached list
' per instance. Exception codes share one "|"-separated value. 参数属性表 must be assigned before any
' other member is used. Dictionary4DataTemplate recolours a Thumb at the start and end of a drag.
Imports System.ComponentModel
Imports System.Windows
Imports System.Windows.Media
Public Class Class4X_OneCancer
    Implements IOneCancer, INotifyPropertyChanged


#Region "论(智能)归类"

#Region "=== 【我】在模型中的数据设定与读取 ==="


#End Region

#Region "=== 【我】的上下级组织关系 ==="


#End Region

#Region "===接收外界【指令实体】与描述我的状态的属性接口。用字符串来描述，灵活多变！==="

    Private str参数属性表名 As String '** 描述我状态的辞典表，存在【中央数据】-【参数属性表】中。我从中通过字段值读、写、提取来介绍我自己。
    Private dt参数属性表 As DataTable
    ''' <summary>
    ''' Cached list objects that the MasterList, SlaverList, 同事List and UIStyle4Status getters fill.
    ''' UnSerializeSting2ListOfString creates each one on the first read through its ByRef
    ''' parameter.
    ''' </summary>
    Private myMasterList As List(Of String)
    Private mySlaverList As List(Of String)
    Private my同事List As List(Of String)
    Private myUIStyle4Status As List(Of String)

    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged
    ''' <summary>
    ''' Each property setter calls this with a name, and bindings must listen for that name. For
    ''' some setters the name is not the property's own, for example ID raises "DeviceName".
    ''' </summary>
    Private Sub OnPropertyChanged(info As String)
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(info))
    End Sub

    ''' <summary>
    ''' Every key-based getter in the class goes through here. The table name comes from the last
    ''' assignment to 参数属性表, so reads before that assignment do not reach that table.
    ''' </summary>
    Public Function ReadFromModel(strKey As String, strValueName As String) As Object
        Return getTableData(str参数属性表名, strKey, strValueName)
    End Function

    Public Sub WriteToModel(strKey As String, strValueName As String, Value As Object)
        ' The value is passed through CStr, so the model stores text. For example, PowerOnOff =
        ' True is stored as "True", and the Boolean getter converts it back.
        setTableData(str参数属性表名, strKey, strValueName, CStr(Value))
    End Sub
    Public Function SerializeListOfString2String(strListValue As List(Of String)) As String
        '该方法把字符串列表序列化后放回数据库表。
        Dim strJoined = ""
        Dim strReadyToSer = ""
        ' CShort limits the count to Short.MaxValue, and a larger list throws OverflowException
        ' here. A Nothing list throws on .Count.
        Dim Count = CShort(strListValue.Count)
        If Count = 0 Then
            strReadyToSer = ""  '给一个空字符串表示它原本是一个空列表。
        Else
            ' The first item is placed without a separator, so ["A","B","C"] becomes "A/B/C" with
            ' no leading or trailing "/". A one-item list ["A"] skips the loop and returns "A".
            strJoined = strListValue(0)
            For i = 1 To Count - 1
                strJoined = strJoined & "/" & strListValue(i)
            Next
            strReadyToSer = strJoined
        End If
        Return strReadyToSer
    End Function
    ''' <summary>
    ''' Clears, fills and returns the list it was given, so MasterList and the other list getters
    ''' hand back the same cached object on every read. A caller holding an earlier result sees it
    ''' refilled. An empty string, or Nothing for a list never set, yields a list with one empty
    ''' item, not an empty list. An item that contained "/" comes back split in two.
    ''' </summary>
    Public Function UnSerializeSting2ListOfString(strValue As String, ByRef strListReturn As List(Of String)) As List(Of String)
        '从数据库表的自定义属性中得到列表值域，反序列化后返回字符串列表
        Dim strItems As String() = If(strValue, "").Split("/")
        ' Because the parameter is ByRef, the first call creates the caller's cached field. Later
        ' calls clear and reuse that same object.
        If strListReturn Is Nothing Then strListReturn = New List(Of String)
        strListReturn.Clear()
        strListReturn.AddRange(strItems)
        Return strListReturn
    End Function

    ''' <summary>
    ''' 针对每个类的实例做设定！获取或设定我的参数的保存的数据表名。一维列表，参数一样，实例不一样
    ''' </summary>
    ''' <value>数据字辞</value>
    ''' <returns>与我相关的数据字辞</returns>
    ''' <remarks>数据字辞表名一经设定就不可更改和删除</remarks>
    Public Property 参数属性表 As DataTable Implements IOneCancer.参数属性表
        Set(value As DataTable)
            dt参数属性表 = value
            ' Reading TableName means that assigning Nothing throws a NullReferenceException. The
            ' recorded name is what ReadFromModel and WriteToModel use from then on.
            str参数属性表名 = value.TableName
        End Set
        Get
            Return dt参数属性表
        End Get
    End Property
    Public ReadOnly Property 类全名() As String Implements IOneCancer.类全名
        Get
            类全名 = ReadFromModel("ClassFullName", "数值")
        End Get
    End Property
    Private Sub setMy类全名()
        ' Me.GetType reports the runtime type, so a derived class records its own full name rather
        ' than Class4X_OneCancer.
        WriteToModel("ClassFullName", "数值", Me.GetType.FullName)
    End Sub
    Public Property UIStyleName() As String Implements IOneCancer.UIStyleName
        Get
            Return CStr(ReadFromModel("UIStyleName", "数值"))
        End Get
        Set(ByVal value As String)
            WriteToModel("UIStyleName", "数值", value)
            OnPropertyChanged("UIStyleName")
        End Set
    End Property
    Public Property ID() As String Implements IOneCancer.Id
        Get
            Id = ReadFromModel("DeviceName", "数值")
        End Get
        Set(ByVal value As String)
            WriteToModel("DeviceName", "数值", value)
            OnPropertyChanged("DeviceName")
        End Set
    End Property
    Public Property 显示名() As String Implements IOneCancer.显示名
        Get
            显示名 = ReadFromModel("显示名", "数值") '实例的UI代表的标题中文名；也用于形象。从数据表二维属性表中按实例名求出。
        End Get
        '也可以通过此来设定
        Set(ByVal value As String)
            WriteToModel("显示名", "数值", value)
            OnPropertyChanged("显示名")
        End Set
    End Property

    Public Property InputObjName As String Implements IOneCancer.InputObjName
        Get
            Return ReadFromModel("Cst_InputObjName", "数值")
        End Get
        Set(value As String)
            WriteToModel("Cst_InputObjName", "数值", value)
            OnPropertyChanged("InputObjName")
        End Set
    End Property

    Public Property OutputObjName As String Implements IOneCancer.OutputObjName
        Get
            Return ReadFromModel("Cst_OutputObjName", "数值")
        End Get
        Set(value As String)
            WriteToModel("Cst_OutputObjName", "数值", value)
            OnPropertyChanged("OutputObjName")
        End Set
    End Property

    Public Property InputObjTypes As String Implements IOneCancer.InputObjTypes
        Get
            Return ReadFromModel("Cst_InputObjTypes", "数值")
        End Get
        Set(value As String)
            WriteToModel("Cst_InputObjTypes", "数值", value)
            OnPropertyChanged("InputObjTypes")
        End Set
    End Property

    Public Property OutputObjTypes As String Implements IOneCancer.OutputObjTypes
        Get
            Return ReadFromModel("Cst_OutputObjTypes", "数值")
        End Get
        Set(value As String)
            WriteToModel("Cst_OutputObjTypes", "数值", value)
            OnPropertyChanged("OutputObjTypes")
        End Set
    End Property

    Public ReadOnly Property Status() As EnumState Implements IOneCancer.Status
        Get
            Status = ReadFromModel("状态", "数值")

        End Get
    End Property
    Private Sub SetMyState(E_State As EnumState) Implements IOneCancer.SetMyState
        ' SetMyState is Private but implements IOneCancer.SetMyState, so callers reach it only
        ' through an IOneCancer reference. Status reads the same "状态" key back.
        WriteToModel("状态", "数值", E_State)
    End Sub

    Public ReadOnly Property MyExceptions() As List(Of String) Implements IOneCancer.MyExceptions
        Get
            ' CStr of the stored text is split on "|", and Split always returns at least one
            ' element. A value written by AddOneException, such as "|A|B", therefore yields ["",
            ' "A", "B"], with an empty first item.
            Dim S() = CStr(ReadFromModel("异常", "数值")).Split("|") '这个是【我】的所有异常的列表。
            If S.Length = 0 Then
                Return Nothing
            Else
                Return New List(Of String)(S)
            End If

        End Get
    End Property

    ''' <summary>
    ''' 仅限我自己产生自检出异常时，利用它，向自己增加一个异常类型。是否需要设定为可由外部调用？那边同理
    ''' </summary>
    ''' <param name="TheException">异常代码</param>
    ''' <remarks>外部调用此函数，是不明智的。主要用于自己检测后排除</remarks>
    Private Sub AddOneException(TheException As String)
        Dim S = CStr(ReadFromModel("异常", "数值"))
        ' A "|" is always prepended, so starting from "" the stored value grows as "" → "|A" →
        ' "|A|B". Every code then sits after a "|", and RemoveOneException depends on that to
        ' match the first code.
        S = S & "|" & TheException
        WriteToModel("异常", "数值", S)
    End Sub

    ''' <summary>
    ''' 自己检测到可清除的异常，排除后，就要设法采用它，清除相应的异常类型。
    ''' </summary>
    ''' <param name="TheException">异常代码</param>
    ''' <remarks>实际代码还是把所有异常写入一个字符串，字符之间用竖杠"|"分开</remarks>
    Public Sub RemoveOneException(TheException As String) Implements IOneCancer.RemoveOneException
        Dim S = CStr(ReadFromModel("异常", "数值"))
        Dim strString2Remove = "|" & TheException & "|"
        ' Appending "|" gives every code a closing bar. Trace: S = "|A|B", R = "|A|B|", removing
        ' "|A|" gives "|B|", and trimming the last character stores "|B".
        Dim R = S & "|"
        If R.Contains(strString2Remove) = True Then
            ' Replace drops every copy of the code, so a code added twice is cleared by
            ' one call. Nothing is written when the code is absent.
            Do While R.Contains(strString2Remove)
                R = R.Replace(strString2Remove, "|")
            Loop
            ' The Substring removes only the bar appended at 206, which keeps the stored value in
            ' the leading-bar form that AddOneException produces.
            WriteToModel("异常", "数值", R.Substring(0, R.Length - 1))
        End If

    End Sub

    ''' <summary>
    ''' 接收他人下发的开关指令以后，改变自己的开关情形
    ''' </summary>
    ''' <value>False=关闭，True=执行中</value>
    ''' <returns>当前开合状态用布尔量表示</returns>
    ''' <remarks>不考虑闭合过程中的各种状态</remarks>
    Public Property PowerOnOff() As Boolean Implements IOneCancer.PowerOnOff
        Get
            PowerOnOff = ReadFromModel("PowerOnOff", "数值")
        End Get
        Set(ByVal value As Boolean)
            WriteToModel("PowerOnOff", "数值", value)
            OnPropertyChanged("PowerOnOff")
        End Set
    End Property

    Public Property 职务() As String Implements IOneCancer.职务
        Get
            职务 = ReadFromModel("备注", "数值")
        End Get
        Set(ByVal value As String)
            WriteToModel("备注", "数值", value)
            OnPropertyChanged("职务")
        End Set
    End Property

    Public Property IN4Processing() As String Implements IOneCancer.IN4Processing
        Get
            Return ReadFromModel("IN", "数值")
        End Get
        Set(ByVal value As String)
            WriteToModel("IN", "数值", value)
            OnPropertyChanged("IN4Processing")
        End Set
    End Property

    Public Property Out4Processed() As String Implements IOneCancer.Out4Processed
        Get
            Return ReadFromModel("OUT", "数值")
        End Get
        Set(ByVal value As String)
            WriteToModel("OUT", "数值", value)
            OnPropertyChanged("Out4Processed")
        End Set
    End Property

    Public Property MasterList() As List(Of String) Implements IOneCancer.MasterList
        Get
            ' The lists are stored in the DataTable's ExtendedProperties, not in model rows. They
            ' therefore bypass ReadFromModel and need 参数属性表 to be non-Nothing, or this line
            ' throws.
            Dim strSerialized = CStr(参数属性表.ExtendedProperties("上级"))
            Return UnSerializeSting2ListOfString(strSerialized, myMasterList)
        End Get
        Set(ByVal value As List(Of String))
            ' An empty list is stored as "", which the getter reads back as one empty item, so a
            ' round trip changes the count from 0 to 1.
            Dim S = SerializeListOfString2String(value)
            参数属性表.ExtendedProperties("上级") = S
            ' Listeners receive "MyMasters", not "MasterList". The other list setters likewise
            ' raise "MySlavers" and "MyPartners".
            OnPropertyChanged("MyMasters")
        End Set
    End Property

    Public Property SlaverList() As List(Of String) Implements IOneCancer.SlaverList
        Get
            Dim strSerialized = CStr(参数属性表.ExtendedProperties("下级"))
            Return UnSerializeSting2ListOfString(strSerialized, mySlaverList)
        End Get
        Set(ByVal value As List(Of String))
            Dim S = SerializeListOfString2String(value)
            参数属性表.ExtendedProperties("下级") = S
            OnPropertyChanged("MySlavers")
        End Set
    End Property

    Public Property 同事List() As List(Of String) Implements IOneCancer.同事List
        Get
            Dim strSerialized = CStr(参数属性表.ExtendedProperties("同事"))
            Return UnSerializeSting2ListOfString(strSerialized, my同事List)
        End Get
        Set(ByVal value As List(Of String))
            Dim S = SerializeListOfString2String(value)
            参数属性表.ExtendedProperties("同事") = S
            OnPropertyChanged("MyPartners")
        End Set
    End Property

    Public Property UIStyle4Status() As List(Of String) Implements IOneCancer.UIStyle4Status
        Get
            Dim strSerialized = CStr(参数属性表.ExtendedProperties("UIStyleName4Status"))
            Return UnSerializeSting2ListOfString(strSerialized, myUIStyle4Status)
        End Get
        Set(ByVal value As List(Of String))
            Dim S = SerializeListOfString2String(value)
            参数属性表.ExtendedProperties("UIStyleName4Status") = S
            OnPropertyChanged("UIStyle4Status")
        End Set
    End Property
    Public ReadOnly Property OneCancer(ID As String) As IOneCancer Implements IOneCancer.OneCancer
        Get
            ' The lookup goes to the shared globAllCancers registry, not to this instance's table.
            ' An unknown ID returns Nothing rather than throwing, so callers must check for
            ' Nothing.
            If globAllCancers.ContainsKey(ID) Then

                Return globAllCancers(ID)

            Else

                Return Nothing

            End If
        End Get
    End Property


#End Region

#Region "接收【上级】下达的【指令实体】，对应的【行为】应立即执行完（管理器），再回复。"

    Private On_Handler_Order2Me As globAction4OneMsg
    Public Property Handler_Order2Me As globAction4OneMsg Implements IOneCancer.Handler_Order2Me
        Set(value As globAction4OneMsg)

            ' The delegate is only stored here. Whatever invokes Handler_Order2Me reads it back
            ' through the getter.
            On_Handler_Order2Me = value

            OnPropertyChanged("Handler_Order2Me")
        End Set
        Get
            Return On_Handler_Order2Me
        End Get
    End Property

#End Region

#Region "========== 【我】的常规异常与回复行为 =========="

#Region "*** 【我】严禁处理的异常，弹出，存入临时文件，于重启后自检与恢复。  ***"


#End Region

#Region "可恢复异常。自检， 不弹出，不存入文件。   ========== "

#End Region

#Region "*** 与实体内容无关的，其他原因导致的异常，定期自检。这是下面的具体实现 *** "

#End Region

    ''' <summary>
    ''' 把对【我】的可恢复行为，发送到【我】的自动恢复行为处理器。严禁的行为就停！
    ''' </summary>
    ''' <value>标准订阅与发布参数的实体</value>
    Public Property Handler_Data2Me As globAction4OneMsg Implements IOneCancer.Handler_Data2Me
        Set(value As globAction4OneMsg)

            OnPropertyChanged("Handler_Data2Me")
        End Set
        Get
            Return Nothing
        End Get
    End Property

    ''' <summary>
    ''' 把对【我】的可恢复行为，发送到【我】的自动恢复行为处理器。严禁的行为就停！
    ''' </summary>
    ''' <value>标准订阅与发布参数的实体</value>
    Public Property Handler_Error2Me As globAction4OneMsg Implements IOneCancer.Handler_Error2Me
        Set(value As globAction4OneMsg)

            OnPropertyChanged("Handler_Error2Me")
        End Set
        Get
            Return Nothing
        End Get
    End Property

    ''' <summary>
    ''' 把对【我】的可修复的行为，发送到【我】的自动恢复行为处理器。没有【严禁行为 】
    ''' </summary>
    ''' <value>标准订阅与发布参数的实体</value>
    Public Property Handler_Others2Me As globAction4OneMsg Implements IOneCancer.Handler_Others2Me
        Set(value As globAction4OneMsg)
            OnPropertyChanged("Handler_Others2Me")
        End Set
        Get
            Return Nothing
        End Get
    End Property

#End Region

#Region "          【我】的成员【管家】：【指令表】+【词汇表】+【通用表】"

    Private dt指令表 As DataTable
    Private dt词汇表 As DataTable
    Private dt通用表 As DataTable

    Public Property 指令表 As DataTable Implements IOneCancer.指令表
        Set(value As DataTable)
            dt指令表 = value
            ' The table object is kept in the field, and only its name is written to the model, so
            ' 指令表名 can report a name even when the field holds another table. Setting Nothing
            ' writes Nothing as the name.
            If value Is Nothing Then
                WriteToModel("指令表名", "数值", Nothing)
            Else
                WriteToModel("指令表名", "数值", value.TableName)
            End If

        End Set
        Get
            Return dt指令表
        End Get
    End Property

    Public Property 词汇表 As DataTable Implements IOneCancer.词汇表
        Set(value As DataTable)
            dt词汇表 = value

            If value Is Nothing Then
                WriteToModel("词汇表名", "数值", Nothing)
            Else
                WriteToModel("词汇表名", "数值", value.TableName)
            End If
        End Set
        Get
            Return dt词汇表
        End Get
    End Property

    Public Property 通用表 As DataTable Implements IOneCancer.通用表
        Set(value As DataTable)
            dt通用表 = value
            If value Is Nothing Then
                WriteToModel("通用表名", "数值", Nothing)
            Else
                WriteToModel("通用表名", "数值", value.TableName)
            End If
        End Set
        Get
            Return dt通用表
        End Get
    End Property

    Public ReadOnly Property 指令表名 As String Implements IOneCancer.指令表名
        Get
            ' This reads the name recorded by the 指令表 setter, not the TableName of the table
            ' currently held.
            Return ReadFromModel("指令表名", "数值")
        End Get
    End Property

    Public ReadOnly Property 词汇表名 As String Implements IOneCancer.词汇表名
        Get
            Return ReadFromModel("词汇表名", "数值")
        End Get
    End Property


    Public ReadOnly Property 通用表名 As String Implements IOneCancer.通用表名
        Get
            Return ReadFromModel("通用表名", "数值")
        End Get
    End Property

    Public Property Spliter4Ins As Char Implements IOneCancer.Spliter4Ins

        Set(value As Char)
            ' The separator lives in the ExtendedProperties of the 指令表 column "语义表达", not in this
            ' unit's model. It therefore moves with the table object, and any unit sharing that
            ' table sees the same value.
            If 指令表 IsNot Nothing Then
                指令表.Columns("语义表达").ExtendedProperties("词汇分隔符") = value
                OnPropertyChanged("指令表达式的词汇分隔符")
            Else
                ' With no table set, the setter raises Event_Error2Master instead of throwing, and
                ' the value is dropped.
                RaiseEvent Event_Error2Master(Me, New OneMsgEventArgs("无指令表无分隔符可设", "", ""))
            End If

        End Set
        Get
            If 指令表 IsNot Nothing Then
                ' CChar keeps only the first character of the stored value.
                Spliter4Ins = CChar(指令表.Columns("语义表达").ExtendedProperties("词汇分隔符"))
            Else
                RaiseEvent Event_Error2Master(Me, New OneMsgEventArgs("无指令表无分隔符", "", ""))
                ' Nothing for a Char is the null character Chr(0), so callers cannot tell "no
                ' table" from a stored Chr(0) except by the error event raised just before.
                Return Nothing
            End If

        End Get
    End Property


    ''' <summary>
    ''' 在词汇表的特定字段【通用名】中，提取不同词汇时用到的分隔符，不同词性的分隔符请区别于任何词汇
    ''' </summary>
    ''' <value>分隔符</value>
    ''' <returns>当前分隔符</returns>
    ''' <remarks>设置新的分隔符前，现有的分隔符，应和英文表有所不同。除非正好轮到自己设置</remarks>
    Public Property Spliter4Wds As Char Implements IOneCancer.Spliter4Wds

        Set(value As Char)

            ' Same scheme as Spliter4Ins, but stored on the 词汇表 column "通用名" under "通用名分隔符".
            If 词汇表 IsNot Nothing Then
                词汇表.Columns("通用名").ExtendedProperties("通用名分隔符") = value
                OnPropertyChanged("词汇表中通用名的分隔符")
            Else
                RaiseEvent Event_Error2Master(Me, New OneMsgEventArgs("无词汇表无分隔符可设置", "", ""))
            End If

        End Set
        Get
            If 词汇表 IsNot Nothing Then
                Spliter4Wds = CChar(词汇表.Columns("通用名").ExtendedProperties("通用名分隔符"))
            Else
                RaiseEvent Event_Error2Master(Me, New OneMsgEventArgs("无词汇表无分隔符", "", ""))
                Return Nothing
            End If

        End Get
    End Property

    Public Property Char4LogicNot As Char Implements IOneCancer.Char4LogicNot

        Set(value As Char)
            ' The logical-not character is stored on the 词汇表 column "设置否" under "逻辑非符". Without a
            ' 词汇表 the setter reports through Event_Error2Master and the getter returns Chr(0).
            If 词汇表 IsNot Nothing Then
                词汇表.Columns("设置否").ExtendedProperties("逻辑非符") = value
                OnPropertyChanged("词汇表中设置否的逻辑非符")
            Else

                RaiseEvent Event_Error2Master(Me, New OneMsgEventArgs("无词汇表无逻辑非符可设置", "", ""))
            End If
        End Set
        Get
            If 词汇表 IsNot Nothing Then
                Char4LogicNot = CChar(词汇表.Columns("设置否").ExtendedProperties("逻辑非符"))
            Else
                RaiseEvent Event_Error2Master(Me, New OneMsgEventArgs("无词汇表无逻辑非符", "", ""))
                Return Nothing
            End If

        End Get
    End Property


#End Region

#Region "事件跟随。流水型命令执行过程中，有哪些事件是要【跟随】的、更新的或最后提交的。"


#End Region

    ''' <summary>
    ''' These events send messages outward, to the master and to slaves. Spliter4Ins, Spliter4Wds
    ''' and Char4LogicNot raise Event_Error2Master when their table is missing.
    ''' </summary>
    Public Event Event_Data2Master As globAction4OneMsg Implements IOneCancer.Event_Data2Master
    Public Event Event_Error2Master As globAction4OneMsg Implements IOneCancer.Event_Error2Master
    Public Event Event_Others2Master As globAction4OneMsg Implements IOneCancer.Event_Others2Master
    Public Event Event_Order2Slaver As globAction4OneMsg Implements IOneCancer.Event_Order2Slaver

    Public Sub StartMe() Implements IOneCancer.StartMe
        Throw New NotImplementedException()
    End Sub

    Public Sub RunACommand(Sender As IOneCancer, OneMsg As OneMsgEventArgs) Implements IOneCancer.RunACommand
        Throw New NotImplementedException()
    End Sub

    Public Sub StopMe() Implements IOneCancer.StopMe
        Throw New NotImplementedException()
    End Sub

    Public Sub PauseMe() Implements IOneCancer.PauseMe
        Throw New NotImplementedException()
    End Sub

    Public Sub PowerOff() Implements IOneCancer.PowerOff
        Throw New NotImplementedException()
    End Sub

    Public Function SelfTest() As Boolean Implements IOneCancer.SelfTest
        Throw New NotImplementedException()
    End Function


    Public Sub New(strID As String)
        ' Clearing the name leaves the model unusable until 参数属性表 is assigned, because that setter
        ' overwrites this field with the real table name.
        str参数属性表名 = ""
    End Sub

    ''' <summary>
    ''' V截取屏坐标winX and V截取屏坐标X both use the key "V截取屏坐标X", so writing either one changes what both
    ''' return. The same holds for the Y, W and H pairs.
    ''' </summary>
    Public Property V截取屏坐标winX As Double
        Get
            Return ReadFromModel("V截取屏坐标X", "数值")
        End Get
        Set(value As Double)
            ' The Double goes through CStr before storage, and the getter converts the stored text
            ' back to Double.
            WriteToModel("V截取屏坐标X", "数值", value)
            OnPropertyChanged("V截取屏坐标X")
        End Set
    End Property

    Public Property V截取屏坐标winY As Double
        Get
            Return ReadFromModel("V截取屏坐标Y", "数值")
        End Get
        Set(value As Double)
            WriteToModel("V截取屏坐标Y", "数值", value)
            OnPropertyChanged("V截取屏坐标Y")
        End Set
    End Property

    Public Property V截取屏winW As Double
        Get
            Return ReadFromModel("V截取屏W", "数值")
        End Get
        Set(value As Double)
            WriteToModel("V截取屏W", "数值", value)
            OnPropertyChanged("V截取屏W")
        End Set
    End Property

    Public Property V截取屏winH As Double
        Get
            Return ReadFromModel("V截取屏H", "数值")
        End Get
        Set(value As Double)
            WriteToModel("V截取屏H", "数值", value)
            OnPropertyChanged("V截取屏H")
        End Set
    End Property

    Public Property V截取屏坐标X As Double
        Get
            Return ReadFromModel("V截取屏坐标X", "数值")
        End Get
        Set(value As Double)
            WriteToModel("V截取屏坐标X", "数值", value)
            OnPropertyChanged("V截取屏坐标X")
        End Set
    End Property

    Public Property V截取屏坐标Y As Double
        Get
            Return ReadFromModel("V截取屏坐标Y", "数值")
        End Get
        Set(value As Double)
            WriteToModel("V截取屏坐标Y", "数值", value)
            OnPropertyChanged("V截取屏坐标Y")
        End Set
    End Property

    Public Property V截取屏W As Double
        Get
            Return ReadFromModel("V截取屏W", "数值")
        End Get
        Set(value As Double)
            WriteToModel("V截取屏W", "数值", value)
            OnPropertyChanged("V截取屏W")
        End Set
    End Property

    Public Property V截取屏H As Double
        Get
            Return ReadFromModel("V截取屏H", "数值")
        End Get
        Set(value As Double)
            WriteToModel("V截取屏H", "数值", value)
            OnPropertyChanged("V截取屏H")
        End Set
    End Property

    ''' <summary>
    ''' The length, start point and end point are three separate keys, and none is computed from the
    ''' others. Setting the start and end points does not update V截取屏TimeSLength.
    ''' </summary>
    Public Property V截取屏TimeSLength As Double
        Get
            Return ReadFromModel("V截取屏TimeSLength", "数值")
        End Get
        Set(value As Double)
            WriteToModel("V截取屏TimeSLength", "数值", value)
            OnPropertyChanged("V截取屏TimeSLength")
        End Set
    End Property

    Public Property V截取屏TimeSStartPoint As Double
        Get
            Return ReadFromModel("V截取屏TimeSStartPoint", "数值")
        End Get
        Set(value As Double)
            WriteToModel("V截取屏TimeSStartPoint", "数值", value)
            OnPropertyChanged("V截取屏TimeSStartPoint")
        End Set
    End Property

    Public Property V截取屏TimeSEndPoint As Double
        Get
            Return ReadFromModel("V截取屏TimeSEndPoint", "数值")
        End Get
        Set(value As Double)
            WriteToModel("V截取屏TimeSEndPoint", "数值", value)
            OnPropertyChanged("V截取屏TimeSEndPoint")
        End Set
    End Property

#End Region


End Class


''' <summary>
''' Holds handlers for Thumb drag events, which a data template can wire by name.
''' </summary>
Public Class Dictionary4DataTemplate

    Private Sub onDragStarted(ByVal sender As Object, ByVal e As System.Windows.Controls.Primitives.DragStartedEventArgs)
        ' The sender is cast to Thumb, so attaching this handler to any other control throws
        ' InvalidCastException. The thumb stays orange for the whole drag, until onDragCompleted
        ' sets it to blue.
        CType(sender, System.Windows.Controls.Primitives.Thumb).Background = Brushes.Orange
    End Sub

    Private Sub onDragCompleted(ByVal sender As Object, ByVal e As System.Windows.Controls.Primitives.DragCompletedEventArgs)
        CType(sender, System.Windows.Controls.Primitives.Thumb).Background = Brushes.Blue
    End Sub

    Private Sub onRightDragDelta(ByVal sender As Object, ByVal e As System.Windows.Controls.Primitives.DragDeltaEventArgs)
    End Sub

    Private Sub onBottomDragDelta(ByVal sender As Object, ByVal e As System.Windows.Controls.Primitives.DragDeltaEventArgs)
    End Sub

    Private Sub onRightBottomDragDelta(ByVal sender As Object, ByVal e As System.Windows.Controls.Primitives.DragDeltaEventArgs)
    End Sub

End Class
