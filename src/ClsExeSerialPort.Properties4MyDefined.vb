' Exposes the device's settings as properties that read and write the 数值 column of named rows in
' the parameter table, located by its recorded name, and raises PropertyChanged after writes.
' State, display name and exceptions are also mirrored into this ID's row of SystemDevicesTable
' when that table exists. Hierarchy and UI-style lists are kept as '|'-joined text in the table's
' ExtendedProperties. The instruction, word and shared tables are held in fields with their names
' recorded as rows, and the three separator characters live in those tables' column
' ExtendedProperties. Serial settings are stored as integers and cast back to their enums on read.
Imports System.ComponentModel
Imports System.IO.Ports

Partial Public Class ClsExeSerialPort
    Implements INotifyPropertyChanged
    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged
    ''' <summary>
    ''' Raised after the value is stored, so a listener that reads the property back sees the new
    ''' value.
    ''' </summary>
    Private Sub OnPropertyChanged(ByVal info As String)
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(info))
    End Sub

    ''' <summary>
    ''' Nothing until StartReady builds the port, so members that touch it, such as 行结束符 and
    ''' SendCMDNow, need StartReady to have run.
    ''' </summary>
    Private WithEvents 串口端口 As SerialPort
#Region "Event定义"
    ''' <summary>
    ''' Upward channel for data, which covers echoed orders and received bytes; the next two carry
    ''' errors and other notices such as a port being opened or closed.
    ''' </summary>
    Public Event Event_Data2Master As Module4GlobalData.globAction4OneMsg Implements IOneCancer.Event_Data2Master
    Public Event Event_Error2Master As Module4GlobalData.globAction4OneMsg Implements IOneCancer.Event_Error2Master
    Public Event Event_Others2Master As Module4GlobalData.globAction4OneMsg Implements IOneCancer.Event_Others2Master
    Public Event Event_Order2Slaver As Module4GlobalData.globAction4OneMsg Implements IOneCancer.Event_Order2Slaver
#End Region
    ''' <summary>
    ''' Separator for the serialized lists; an element that contains '|' comes back as two elements.
    ''' </summary>
    Private ChrSerializeSplitter As Char = "|"

#Region "基本信息之数据库参数属性表部分"
    ''' <summary>
    ''' 从参数属性表中读取一个参数值
    ''' 1、3个参数，参数属性，参数表达式，是app.command.lnk中达sapi speak的参数
    ''' 2、13个参数，属性有指令或表中的名称，表达式为表中设定的内容，但有大量的例外
    ''' </summary>
    ''' <param name="strKey"></param>
    ''' <param name="strValueName"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Function ReadFromModel(ByVal strKey As String, ByVal strValueName As String) As Object
        ' Reads column strValueName of the row named strKey in this device's parameter table;
        ' WriteToModel is the matching write.
        Return getTableData(str参数属性表名, strKey, strValueName)
    End Function

    Sub WriteToModel(ByVal strKey As String, ByVal strValueName As String, ByVal Value As Object)
        setTableData(str参数属性表名, strKey, strValueName, Value)
    End Sub
    ''' <summary>
    ''' 把一个List of String亚列化成一个String，以便存入数据库的一行中
    ''' </summary>
    ''' <param name="strListValue"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Function SerializeListOfString2String(ByVal strListValue As List(Of String)) As String
        ' A, B, C gives A|B|C, and an empty list gives empty text, which reads back as a list with
        ' one empty string. intCount is Int16, so a list of more than 32767 items throws
        ' OverflowException.
        Dim strJoined As String = ""
        Dim strReturn As String = ""
        Dim intCount As Int16 = strListValue.Count
        Select Case intCount
            Case 0
                strReturn = ""
            Case Else
                strJoined = strListValue.Item(0)
                For i As Integer = 1 To intCount - 1
                    strJoined = strJoined & ChrSerializeSplitter & strListValue.Item(i)
                Next
                strReturn = strJoined
        End Select
        Return strReturn
    End Function
    ''' <summary>
    ''' 把一个%分隔符分开的字符串，亚列化成一个列表
    ''' </summary>
    ''' <param name="strValue"></param>
    ''' <param name="strListReturn"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Function UnSerializeSting2ListOfString(ByVal strValue As String, ByRef strListReturn As List(Of String)) As List(Of String)
        ' Split always returns at least one element: "" (or Nothing, for a list never set) becomes
        ' a list holding one empty string, not an empty list, and "A|B" becomes ["A","B"].
        Dim strArr As String() = If(strValue, "").Split(ChrSerializeSplitter)
        ' The caller's list is cleared and refilled in place and the same instance is returned, so
        ' a list obtained earlier from a getter changes when the getter is called again.
        strListReturn.Clear()
        strListReturn.AddRange(strArr)
        Return strListReturn
    End Function
    ''' <summary>
    ''' 该设备的所有参数值都绑定到这个表中，好处是数据库可以自己带所有参数不用设置默认值
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Property 参数属性表 As DataTable Implements IOneCancer.参数属性表
        Get
            Return dt参数属性表
        End Get
        Set(ByVal value As DataTable)
            ' Every name-based read and write uses the name recorded here, so the table must sit
            ' in DSSystem under this name; a Nothing value makes value.TableName throw.
            dt参数属性表 = value
            str参数属性表名 = value.TableName
        End Set
    End Property
    Property UIStyleName As String Implements IOneCancer.UIStyleName
        Get
            ' Uses its own UIStyleName row, which BuildEmptyDefaultParametersTable does not seed.
            Return ReadFromModel("UIStyleName", "数值")
        End Get
        Set(value As String)
            WriteToModel("UIStyleName", "数值", value)
            OnPropertyChanged("UIStyleName")
        End Set
    End Property

    ReadOnly Property 类全名 As String Implements IOneCancer.类全名
        Get
            ' Written with the runtime type's full name by setMy类全名 and again by the first
            ' constructor.
            Return getTableData(str参数属性表名, "ClassFullName", "数值")
        End Get
    End Property
    Private Sub setMy类全名()
        setTableData(str参数属性表名, "ClassFullName", "数值", Me.GetType().FullName)
    End Sub

    Public Property ID As String Implements IOneCancer.ID
        Get
            ' ID is the DeviceName row. SetMyState and the other mirrors use it as the row key in
            ' SystemDevicesTable, so changing it redirects them to another row.
            Return getTableData(str参数属性表名, "DeviceName", "数值")
        End Get
        Set(value As String)
            setTableData(str参数属性表名, "DeviceName", "数值", value)
            ' The notification is raised under the name DeviceName, not ID.
            OnPropertyChanged("DeviceName")
        End Set
    End Property
    Property 显示名 As String Implements IOneCancer.显示名
        Get
            Return getTableData(str参数属性表名, "显示名", "数值")
        End Get
        Set(value As String)
            setTableData(str参数属性表名, "显示名", "数值", value)
            ' The display name is mirrored only when SystemDevicesTable exists; otherwise only the
            ' local row changes.
            If DSSystem.Tables("SystemDevicesTable") IsNot Nothing Then
                setTableData("SystemDevicesTable", ID, "显示名", value)
            End If
            OnPropertyChanged("显示名")
        End Set
    End Property
    Property InputObjName As String Implements IOneCancer.InputObjName
        Get
            ' The Input and Output properties use rows named with a Cst_ prefix, none of which the
            ' default table seeds.
            Return ReadFromModel("Cst_InputObjName", "数值")
        End Get
        Set(ByVal value As String)
            WriteToModel("Cst_InputObjName", "数值", value)
            OnPropertyChanged("InputObjName")
        End Set
    End Property
    Property OutputObjName As String Implements IOneCancer.OutputObjName
        Get
            Return ReadFromModel("Cst_OutputObjName", "数值")
        End Get
        Set(ByVal value As String)
            WriteToModel("Cst_OutputObjName", "数值", value)
            OnPropertyChanged("OutputObjName")
        End Set
    End Property
    Property InputObjTypes As String Implements IOneCancer.InputObjTypes
        Get
            Return ReadFromModel("Cst_InputObjTypes", "数值")
        End Get
        Set(ByVal value As String)
            WriteToModel("Cst_InputObjTypes", "数值", value)
            OnPropertyChanged("InputObjTypes")
        End Set
    End Property
    Property OutputObjTypes As String Implements IOneCancer.OutputObjTypes
        Get
            Return ReadFromModel("Cst_OutputObjTypes", "数值")
        End Get
        Set(ByVal value As String)
            WriteToModel("Cst_OutputObjTypes", "数值", value)
            OnPropertyChanged("OutputObjTypes")
        End Set
    End Property

#Region "基本信息之UI部分"

    ReadOnly Property Status As EnumState Implements IOneCancer.Status
        Get
            ' The enum's value is stored and cast back on read; the seeded text 0 reads as the
            ' member with value 0.
            Return getTableData(str参数属性表名, "状态", "数值")
        End Get
    End Property
    Public Sub SetMyState(ByVal E_State As EnumState) Implements IOneCancer.SetMyState
        ' The state is written locally first, then copied to this ID's row in SystemDevicesTable
        ' when that table exists.
        setTableData(str参数属性表名, "状态", "数值", E_State)
        If DSSystem.Tables("SystemDevicesTable") IsNot Nothing Then
            setTableData("SystemDevicesTable", ID, "状态", E_State)
        End If
    End Sub

    ReadOnly Property MyExceptions As List(Of String) Implements IOneCancer.MyExceptions
        Get
            ' After AddOneException adds E1 and E2, the row holds |E1|E2, which reads as three
            ' items: an empty one, E1 and E2.
            Dim T_ErrorString As String = getTableData(str参数属性表名, "异常", "数值")
            Dim Str_Errors As String() = T_ErrorString.Split("|")
            If Str_Errors.Length = 0 Then
                Return Nothing
            Else
                Return New List(Of String)(Str_Errors)
            End If
        End Get
    End Property
    Private Sub AddOneException(ByVal TheException As String)
        Dim T_ErrorString As String = getTableData(str参数属性表名, "异常", "数值")
        ' Each addition puts '|' before the code, starting from the seeded empty text: first |E1,
        ' then |E1|E2. A code that contains '|' reads back as several codes.
        T_ErrorString = T_ErrorString & "|" & TheException
        setTableData(str参数属性表名, "异常", "数值", T_ErrorString)
        If DSSystem.Tables("SystemDevicesTable") IsNot Nothing Then
            setTableData("SystemDevicesTable", ID, "异常", T_ErrorString)
        End If

    End Sub
    Sub RemoveOneException(ByVal TheException As String) Implements IOneCancer.RemoveOneException
        ' The appended '|' frames the last code too, so |E1|E2 becomes |E1|E2|.
        Dim T_ErrorString As String = getTableData(str参数属性表名, "异常", "数值") & "|"
        ' The match is the whole code between two '|', so a longer code that starts alike stays.
        ' Every occurrence is removed, so an exception added twice is removed in one call.
        Dim strString2Remove As String = "|" & TheException & "|"
        ' When the code is absent, nothing is written.
        If T_ErrorString.Contains(strString2Remove) Then
            ' The loop is needed because adjacent copies share a separator: in |E1|E1| one Replace
            ' pass yields |E1|, and only a second pass reaches |.
            Do While T_ErrorString.Contains(strString2Remove)
                T_ErrorString = T_ErrorString.Replace(strString2Remove, "|")
            Loop
            ' Drops the '|' appended above: removing E1 from |E1|E2| leaves |E2|, which is stored
            ' as |E2|.
            T_ErrorString = T_ErrorString.Substring(0, T_ErrorString.Length - 1)
            setTableData(str参数属性表名, "异常", "数值", T_ErrorString)
            If DSSystem.Tables("SystemDevicesTable") IsNot Nothing Then
                setTableData("SystemDevicesTable", ID, "异常", T_ErrorString)
            End If
        End If
    End Sub

    ''' <summary>
    ''' 设备是否上电
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Property PowerOnOff As Boolean Implements IOneCancer.PowerOnOff
        Get
            Dim RT_str上电 As String = getTableData(str参数属性表名, "PowerOnOff", "数值")
            ' An empty row reads as False. Any other text goes to Boolean.Parse, which accepts
            ' True or False in any letter case and throws on anything else.
            If RT_str上电 = "" Then
                Return False
            Else
                Return Boolean.Parse(RT_str上电)
            End If
        End Get
        Set(value As Boolean)
            setTableData(str参数属性表名, "PowerOnOff", "数值", value)
            OnPropertyChanged("PowerOnOff")
        End Set
    End Property
    ''' <summary>
    ''' 备注改职务吧，表达诸如主人翁、监视器、分析器、播放控制器、存储控制器、数据库控制器等职务，
    ''' 主人翁也不一定是计算机设备，也可能是人或虚设备，但属性类一定包括解释指令和词汇语义等，使其具有了解设备个性的能力
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Property 职务 As String Implements IOneCancer.职务
        Get
            ' 职务 is stored in the 备注 row, and its notification uses the name 备注.
            Return getTableData(str参数属性表名, "备注", "数值")
        End Get
        Set(value As String)
            setTableData(str参数属性表名, "备注", "数值", value)
            OnPropertyChanged("备注")
        End Set
    End Property
    ''' <summary>
    ''' 用于加工处理的一段命令，一系列命令，wav，jpg，mp4每个文件都可能是一个序列，之后才发送到下级设备上
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Property IN4Processing As String Implements IOneCancer.IN4Processing
        Get
            ' Reads row IN, while Out4Processed uses row OUT; BuildEmptyDefaultParametersTable
            ' seeds neither row.
            Return ReadFromModel("IN", "数值")
        End Get
        Set(value As String)
            WriteToModel("IN", "数值", value)
            OnPropertyChanged("IN4Processing")
        End Set
    End Property
    ''' <summary>
    ''' 处理完后的输出，可能是输出多个文件，也可能是文件序列，也可能是多个文件序列，同一命令可能对应不同的处理时间
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Property Out4Processed As String Implements IOneCancer.Out4Processed
        Get
            Return ReadFromModel("OUT", "数值")
        End Get
        Set(value As String)
            WriteToModel("OUT", "数值", value)
            OnPropertyChanged("Out4Processed")
        End Set
    End Property

#End Region

    ''' <summary>
    ''' 本对象在层次结构中的上级节点列表
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Property MasterList As List(Of String) Implements IOneCancer.MasterList
        Get
            ' The hierarchy lists live in the table's ExtendedProperties, not in the 上级/同事/下级
            ' rows. Until a setter stores a value the property is Nothing, which reads as "".
            Dim tempString As String = DirectCast(参数属性表.ExtendedProperties("上级"), String)
            Return UnSerializeSting2ListOfString(tempString, myMasterList)
        End Get
        Set(value As List(Of String))
            ' Stored under ExtendedProperties key 上级 as '|'-joined text, outside the table's rows;
            ' the notification name is MyMasters.
            Dim strTemp As String = SerializeListOfString2String(value)
            参数属性表.ExtendedProperties("上级") = strTemp
            OnPropertyChanged("MyMasters")
        End Set
    End Property
    ''' <summary>
    ''' 本对象在层次结构中的下级节点列表
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Property SlaverList As List(Of String) Implements IOneCancer.SlaverList
        Get
            ' Same scheme as MasterList, under key 下级 and refilling mySlaverList.
            Dim tempString As String = DirectCast(参数属性表.ExtendedProperties("下级"), String)
            Return UnSerializeSting2ListOfString(tempString, mySlaverList)
        End Get
        Set(value As List(Of String))
            Dim strTemp As String = SerializeListOfString2String(value)
            参数属性表.ExtendedProperties("下级") = strTemp
            OnPropertyChanged("MySlavers")
        End Set
    End Property
    ''' <summary>
    ''' 本对象的同事列表，同级批发商如苹果梨子等等或相同职务的工作人员或不同部门但有相同职务的工作人员，需要分辨出是否有上下级关系等
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Property 同事List As List(Of String) Implements IOneCancer.同事List
        Get
            ' Same scheme as MasterList, under key 同事 and refilling my同事List.
            Dim tempString As String = DirectCast(参数属性表.ExtendedProperties("同事"), String)
            Return UnSerializeSting2ListOfString(tempString, my同事List)
        End Get
        Set(value As List(Of String))
            Dim strTemp As String = SerializeListOfString2String(value)
            参数属性表.ExtendedProperties("同事") = strTemp
            OnPropertyChanged("MyPartners")
        End Set
    End Property
    Public Property UIStyle4Status As List(Of String) Implements IOneCancer.UIStyle4Status
        Get
            ' CStr turns a missing entry into empty text, so an unset list reads as one empty
            ' string.
            Dim tempString As String = CStr(参数属性表.ExtendedProperties("UIStyleName4Status"))
            Return UnSerializeSting2ListOfString(tempString, myUIStyle4Status)
        End Get
        Set(value As List(Of String))
            Dim strTemp As String = SerializeListOfString2String(value)
            参数属性表.ExtendedProperties("UIStyleName4Status") = strTemp
            OnPropertyChanged("UIStyle4Status")
        End Set
    End Property

    ReadOnly Property OneCancer(ByVal ID As String) As IOneCancer Implements IOneCancer.OneCancer
        Get
            ' Looks up another device by ID in globAllCancers, and an unknown ID gives Nothing
            ' instead of throwing. The parameter ID shadows this object's ID property.
            If globAllCancers.ContainsKey(ID) Then
                Return globAllCancers(ID)
            Else
                Return Nothing
            End If
        End Get
    End Property
    Public Property Handler_Order2Me As Module4GlobalData.globAction4OneMsg Implements IOneCancer.Handler_Order2Me
        Get
            Return On_Handler_Order2Me
        End Get
        Set(value As Module4GlobalData.globAction4OneMsg)
            ' Both constructors set this to RunACommand, so orders invoked through the delegate
            ' reach that method.
            On_Handler_Order2Me = value
            OnPropertyChanged("Handler_Order2Me")
        End Set
    End Property
    Property Handler_Data2Me As Module4GlobalData.globAction4OneMsg Implements IOneCancer.Handler_Data2Me
        Get
            ' The Data, Error and Others handlers are not stored: their getters return Nothing and
            ' their setters only raise the notification.
            Return Nothing
        End Get
        Set(value As Module4GlobalData.globAction4OneMsg)
            OnPropertyChanged("Handler_Data2Me")
        End Set
    End Property
    Property Handler_Error2Me As Module4GlobalData.globAction4OneMsg Implements IOneCancer.Handler_Error2Me
        Get
            Return Nothing
        End Get
        Set(value As Module4GlobalData.globAction4OneMsg)
            OnPropertyChanged("Handler_Error2Me")
        End Set
    End Property
    Property Handler_Others2Me As Module4GlobalData.globAction4OneMsg Implements IOneCancer.Handler_Others2Me
        Get
            Return Nothing
        End Get
        Set(value As Module4GlobalData.globAction4OneMsg)
            OnPropertyChanged("Handler_Others2Me")
        End Set
    End Property
#End Region

#Region "只有4个分析器有的3个表：指令表，词汇表，U_UI_Config/U_UI_Value表"
    ''' <summary>
    ''' 这个表最特殊，基本都有通用表和词汇表，但只有音视频指令表，不会有文字指令表，文字是用词汇表和词集表来定制
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks>T_UI表一般是预留的，应有的放到词汇表和通用表中</remarks>
    Public Property 指令表 As DataTable Implements IOneCancer.指令表
        Get
            Return dt指令表
        End Get
        Set(value As DataTable)
            ' The field is set first, then the name row, so 指令表名 follows the held table; a Nothing
            ' value clears the recorded name. The word and shared tables work the same way.
            dt指令表 = value
            If value Is Nothing Then
                setTableData(str参数属性表名, "指令表名", "数值", Nothing)
                Return
            End If
            setTableData(str参数属性表名, "指令表名", "数值", value.TableName)
        End Set
    End Property
    Public Property 词汇表 As DataTable Implements IOneCancer.词汇表
        Get
            Return dt词汇表
        End Get
        Set(value As DataTable)
            dt词汇表 = value
            If value Is Nothing Then
                setTableData(str参数属性表名, "词汇表名", "数值", Nothing)
                Return
            End If
            setTableData(str参数属性表名, "词汇表名", "数值", value.TableName)
        End Set
    End Property
    Public Property 通用表 As DataTable Implements IOneCancer.通用表
        Get
            Return dt通用表
        End Get
        Set(value As DataTable)
            dt通用表 = value
            If value Is Nothing Then
                setTableData(str参数属性表名, "通用表名", "数值", Nothing)
                Return
            End If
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

    ''' <summary>
    ''' 语义表达中对动作的表达式，每个动作都得分隔，如A+B和A|B是两个完全不同的动作
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks>注意在描述词汇表的表头上有个扩展属性叫词汇分隔符，用于语义查找</remarks>
    Public Property Spliter4Ins As Char Implements IOneCancer.Spliter4Ins
        Get
            If 指令表 IsNot Nothing Then
                ' Kept in the ExtendedProperties of column 语义表达 under 词汇分隔符 and converted to Char
                ' on read; Get指令的通用表达式 splits expressions on it.
                Return 指令表.Columns("语义表达").ExtendedProperties("词汇分隔符")
            Else
                RaiseEvent Event_Error2Master(Me, New OneMsgEventArgs("无指令表无分隔符", "", ""))
                ' Without a table, the error event is raised and the Char default, code 0, is
                ' returned.
                Return Nothing
            End If
        End Get
        Set(value As Char)
            If 指令表 IsNot Nothing Then
                指令表.Columns("语义表达").ExtendedProperties("词汇分隔符") = value
                OnPropertyChanged("指令表达式的词汇分隔符")
            Else
                RaiseEvent Event_Error2Master(Me, New OneMsgEventArgs("无指令表无分隔符可设", "", ""))
            End If
        End Set
    End Property
    Public Property Spliter4Wds As Char Implements IOneCancer.Spliter4Wds
        Get
            If 词汇表 IsNot Nothing Then
                ' Kept on column 通用名 under 通用名分隔符. Get名词的通用表达式 splits both the 通用名 and the 设置否
                ' cells on this one character.
                Return 词汇表.Columns("通用名").ExtendedProperties("通用名分隔符")
            Else
                RaiseEvent Event_Error2Master(Me, New OneMsgEventArgs("无词汇表无分隔符", "", ""))
                Return Nothing
            End If
        End Get
        Set(value As Char)
            If 词汇表 IsNot Nothing Then
                词汇表.Columns("通用名").ExtendedProperties("通用名分隔符") = value
                OnPropertyChanged("词汇表中通用名的分隔符")
            Else
                RaiseEvent Event_Error2Master(Me, New OneMsgEventArgs("无词汇表无分隔符可设置", "", ""))
            End If
        End Set
    End Property
    ''' <summary>
    ''' 后边设置否列中表示逻辑非的符号
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property Char4LogicNot As Char Implements IOneCancer.Char4LogicNot
        Get
            If 词汇表 IsNot Nothing Then
                ' Kept on column 设置否 under 逻辑非符, and used to trim the negation mark from a 设置否
                ' entry.
                Return 词汇表.Columns("设置否").ExtendedProperties("逻辑非符")
            Else
                RaiseEvent Event_Error2Master(Me, New OneMsgEventArgs("无词汇表无逻辑非符", "", ""))
                Return Nothing
            End If
        End Get
        Set(value As Char)
            If 词汇表 IsNot Nothing Then
                词汇表.Columns("设置否").ExtendedProperties("逻辑非符") = value
                OnPropertyChanged("词汇表中设置否的逻辑非符")
            Else
                RaiseEvent Event_Error2Master(Me, New OneMsgEventArgs("无词汇表无逻辑非符可设置", "", ""))
            End If
        End Set
    End Property
#End Region
#Region "6个串口参数和数据位或行结束符的属性部分"
    Public Property 端口号 As String
        Get
            Return getTableData(str参数属性表名, Cst_端口号, "数值")
        End Get
        Set(value As String)
            ' Upper-cased on write, so com3 is stored as COM3; a Nothing value throws.
            setTableData(str参数属性表名, Cst_端口号, "数值", value.ToUpper)
            OnPropertyChanged(Cst_端口号)
        End Set
    End Property
    Public Property 波特率 As Integer
        Get
            ' CInt needs numeric text and would throw on the seeded empty row, which is why the
            ' constructor assigns 9600 before StartReady reads it.
            Dim RT_波特率 = CInt(getTableData(str参数属性表名, Cst_波特率, "数值"))
            Return RT_波特率
        End Get
        Set(value As Integer)
            setTableData(str参数属性表名, Cst_波特率, "数值", value)
            OnPropertyChanged(Cst_波特率)
        End Set
    End Property
    Public Property 奇偶校验位 As Parity
        Get
            ' Enums are stored as their integer values, e.g. Parity.Even as 2 and StopBits.One as
            ' 1, and cast back on read. A change here reaches the port only when StartReady builds
            ' it again.
            Return CInt(getTableData(str参数属性表名, Cst_奇偶校验位, "数值"))
        End Get
        Set(value As Parity)
            setTableData(str参数属性表名, Cst_奇偶校验位, "数值", CInt(value))
            OnPropertyChanged(Cst_奇偶校验位)
        End Set
    End Property
    Public Property 数据位 As Integer
        Get
            Return CInt(getTableData(str参数属性表名, Cst_数据位, "数值"))
        End Get
        Set(value As Integer)
            setTableData(str参数属性表名, Cst_数据位, "数值", value)
            OnPropertyChanged(Cst_数据位)
        End Set
    End Property
    Public Property 停止位 As StopBits
        Get
            Return CInt(getTableData(str参数属性表名, Cst_停止位, "数值"))
        End Get
        Set(value As StopBits)
            setTableData(str参数属性表名, Cst_停止位, "数值", CInt(value))
            OnPropertyChanged(Cst_停止位)
        End Set
    End Property
    Public Property 握手协议 As Handshake
        Get
            Return CInt(getTableData(str参数属性表名, Cst_握手协议, "数值"))
        End Get
        Set(value As Handshake)
            setTableData(str参数属性表名, Cst_握手协议, "数值", CInt(value))
            OnPropertyChanged(Cst_握手协议)
        End Set
    End Property
    ''' <summary>
    ''' 行结束符，是发送完数据后接一个固定的行结束符字符串，发送比较方便
    ''' </summary>
    ''' <value></value>
    ''' <returns>行结束符默认为""，返回后为byte()，包括CST_ENCODE值和显示名的3个对应关系</returns>
    ''' <remarks></remarks>
    Dim bnl有行结束符 As Boolean
    ''' <summary>
    ''' Whether a line ending exists is kept in bnl有行结束符, not in the table, and that flag starts
    ''' False in each new object. When it is set, the bytes are rebuilt from the port's NewLine with
    ''' ISO-8859-1, so {13, 10} comes back as {13, 10}.
    ''' </summary>
    Public Property 行结束符 As Byte()
        Get
            If bnl有行结束符 Then
                Return 串口端口.Encoding.GetBytes(串口端口.NewLine)
            Else
                Return Nothing
            End If
        End Get
        Set(value As Byte())
            设置行结束符(value)
            OnPropertyChanged(Cst_行结束符)
        End Set
    End Property
    Private Sub 设置行结束符(ByVal 行结束符 As Byte())
        ' A non-Nothing value needs 串口端口 to exist, since NewLine is set on it and the port's
        ' encoding turns the bytes into text; the same text goes into the table row.
        If 行结束符 IsNot Nothing Then
            串口端口.NewLine = 串口端口.Encoding.GetString(行结束符)
            setTableData(str参数属性表名, Cst_行结束符, "数值", 串口端口.Encoding.GetString(行结束符))
            bnl有行结束符 = True
        Else
            ' Nothing only clears the flag. The port's NewLine and the table row keep their old
            ' text, and SerialPortDataReceived switches to raw reads.
            bnl有行结束符 = False
        End If
    End Sub
#End Region

End Class
