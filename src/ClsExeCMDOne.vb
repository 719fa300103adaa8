' Wraps one external command-line program as a device. Its settings live as name/value rows in a
' parameter table registered in DSSystem, next to its own instruction and word tables. An order
' arriving through Handler_Order2Me reaches RunACommand, which looks up the named instruction,
' expands each word of its expression through Get名词的通用表达式 and stores the joined text as 执行参数.
' RunCMDNow then copies the settings into a structure and starts the program on its own thread,
' relaying output lines, error lines and the exit code to the master through the Event_*2Master
' events. Almost every property goes through str参数属性表名, so 参数属性表 must be assigned before any other
' member is used; state and exception changes are also mirrored into SystemDevicesTable when that
' table exists.
Imports System.Diagnostics.Process
Imports System.ComponentModel
Imports System.IO
Public Class ClsExeCMDOne
    Implements INotifyPropertyChanged : Implements IOneCancer
    ''' <summary>
    ''' Shared handler matching the globAction4OneMsg shape; it ignores both arguments and only
    ''' shows a fixed message box.
    ''' </summary>
    Public Shared Sub On_Action4OneMsgReportT(Sender As IOneCancer, OneMsg As OneMsgEventArgs)
        MsgBox("hello it's me ya!")
    End Sub

#Region "指令语义表达式中词汇分隔符 属性 InstructionStatement的A_分隔符。其中还包括了处理是否含逻辑非符的参数"

    ''' <summary>
    ''' The model-backed properties go through this pair. The row key names the setting, and the
    ''' column name, usually "数值", picks the cell in the table named by str参数属性表名. That name stays
    ''' empty until 参数属性表 is assigned.
    ''' </summary>
    Public Function ReadFromModel(ByVal strKey As String, ByVal strValueName As String) As Object
        Return getTableData(str参数属性表名, strKey, strValueName)
    End Function

    ''' <summary>
    ''' Raises no change notification itself, so each property setter calls OnPropertyChanged after
    ''' writing.
    ''' </summary>
    Public Sub WriteToModel(ByVal strKey As String, ByVal strValueName As String, ByVal Value As Object)
        setTableData(str参数属性表名, strKey, strValueName, Value)
    End Sub
    ''' <summary>
    ''' Row keys in the parameter table for the command settings. BuildEmptyDefaultParametersTable
    ''' seeds rows under the same constants the properties read, so both sides stay matched through
    ''' these names.
    ''' </summary>
    Private Const Cst_当前指令 = "当前指令"

    Private Const Cst_文件路径 = "文件路径"
    Private Const Cst_执行参数 = "执行参数"
    Private Const Cst_无窗口 = "无窗口"
    Private Const Cst_Shell启动 = "Shell启动"
    Private Const Cst_有键盘输入 = "有键盘输入"
    Private Const Cst_处理数据输出 = "处理数据输出"
    Private Const Cst_处理错误输出 = "处理错误输出"
    Private Const Cst_处理EXIT输出 = "处理EXIT输出"

#End Region

    ''' <summary>
    ''' 当本地进程收到了外部的数据报事件。
    ''' </summary>
    Public Event Event_Data2Master As globAction4OneMsg Implements IOneCancer.Event_Data2Master
    Public Event Event_Error2Master As globAction4OneMsg Implements IOneCancer.Event_Error2Master
    Public Event Event_Others2Master As globAction4OneMsg Implements IOneCancer.Event_Others2Master

    Public Event Event_Order2Slaver As globAction4OneMsg Implements IOneCancer.Event_Order2Slaver

    ''' <summary>
    ''' Separator for the serialized relation lists. MyExceptions, AddOneException and
    ''' RemoveOneException use a literal "|" that is the same character.
    ''' </summary>
    Private ChrSerializeSplitter As Char = "|"
    ''' <summary>
    ''' Set only by the 参数属性表 setter; almost every getter and setter passes this name to
    ''' getTableData or setTableData.
    ''' </summary>
    Private str参数属性表名 As String = ""
    Private dt参数属性表 As DataTable
    ''' <summary>
    ''' Cached lists that the relation-list getters refill in place. They start as Nothing and are
    ''' created on the first read.
    ''' </summary>
    Private myMasterList As List(Of String)
    Private mySlaverList As List(Of String)
    Private my同事List As List(Of String)
    Private myUIStyle4Status As List(Of String)

    ''' <summary>
    ''' Joins the items with ChrSerializeSplitter and adds no trailing separator. For example,
    ''' {"A","B","C"} gives "A|B|C", a single item gives itself, and an empty list gives "". A
    ''' Nothing list throws NullReferenceException at Count, and CShort throws OverflowException
    ''' above 32767 items. An item that itself contains "|" comes back as several items.
    ''' </summary>
    Public Function SerializeListOfString2String(ByVal strListValue As List(Of String)) As String
        Dim strTemp As String = ""
        Dim strReturn As String = ""
        Dim intCount As Short = CShort(strListValue.Count)
        If intCount = 0 Then
            strReturn = ""
        Else
            strTemp = strListValue(0)
            For intI As Integer = 1 To intCount - 1
                strTemp = strTemp & ChrSerializeSplitter & strListValue(intI)
            Next
            strReturn = strTemp
        End If
        Return strReturn
    End Function

    ''' <summary>
    ''' Fills the list passed in rather than a new one, so callers holding the cached list see it
    ''' refreshed. An empty string, or Nothing for a list never set, comes back as one empty item,
    ''' not an empty list.
    ''' </summary>
    Public Function UnSerializeSting2ListOfString(ByVal strValue As String, ByRef strListReturn As List(Of String)) As List(Of String)
        ' If() turns Nothing into "", and Split keeps empty pieces, so "A||B" comes back as
        ' {"A","","B"}.
        Dim strArray() As String = If(strValue, "").Split(New Char() {ChrSerializeSplitter})
        If strListReturn Is Nothing Then
            strListReturn = New List(Of String)
        End If
        strListReturn.Clear()
        strListReturn.AddRange(strArray)
        Return strListReturn
    End Function

    ''' <summary>
    ''' 参数属性表
    ''' </summary>
    Public Property 参数属性表 As DataTable Implements IOneCancer.参数属性表
        Get
            Return dt参数属性表
        End Get
        Set(value As DataTable)
            ' Assigning the table also sets str参数属性表名 from its TableName, which ties every
            ' model-backed property to this table. A Nothing value throws NullReferenceException
            ' after the field has already been replaced.
            dt参数属性表 = value
            str参数属性表名 = value.TableName
        End Set
    End Property
    Public Property UIStyleName As String Implements IOneCancer.UIStyleName
        Get
            Return ReadFromModel("UIStyleName", "数值")
        End Get
        Set(value As String)
            WriteToModel("UIStyleName", "数值", value)
            OnPropertyChanged("UIStyleName")
        End Set
    End Property

    Public ReadOnly Property 类全名 As String Implements IOneCancer.类全名
        Get
            Return getTableData(str参数属性表名, "ClassFullName", "数值")
        End Get
    End Property
    ''' <summary>
    ''' Me.GetType gives the runtime type, so a derived class records its own full name; 类全名 reads
    ''' this row back.
    ''' </summary>
    Private Sub setMy类全名()
        setTableData(str参数属性表名, "ClassFullName", "数值", Me.GetType.FullName)
    End Sub

    ''' <summary>
    ''' ID is the DeviceName row. It keys this device's row in SystemDevicesTable and is compared
    ''' with IDtoWho in RunACommand.
    ''' </summary>
    Public Property ID As String Implements IOneCancer.ID
        Get
            Return getTableData(str参数属性表名, "DeviceName", "数值")
        End Get
        Set(value As String)
            setTableData(str参数属性表名, "DeviceName", "数值", value)
            OnPropertyChanged("DeviceName")
        End Set
    End Property

    Public Property 显示名 As String Implements IOneCancer.显示名
        Get
            Return getTableData(str参数属性表名, "显示名", "数值")
        End Get
        Set(value As String)
            setTableData(str参数属性表名, "显示名", "数值", value)
            ' Mirrors the display name into the SystemDevicesTable row keyed by ID, but only when
            ' that table is present in DSSystem.
            If DSSystem.Tables("SystemDevicesTable") IsNot Nothing Then
                setTableData("SystemDevicesTable", Me.ID, "显示名", value)
            End If

            OnPropertyChanged("显示名")
        End Set
    End Property
    ''' <summary>
    ''' The row key is the literal text "Cst_InputObjName", not a constant; the other three Obj
    ''' properties follow the same pattern.
    ''' </summary>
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
    Public ReadOnly Property Status As EnumState Implements IOneCancer.Status
        Get
            ' The state row holds the enum's numeric text: SetMyState writes it with CStr, and
            ' BuildEmptyDefaultParametersTable seeds it as "0". CInt turns it back, and
            ' non-numeric text throws InvalidCastException.
            Return CInt(getTableData(str参数属性表名, "状态", "数值"))
        End Get
    End Property
    ''' <summary>
    ''' 设置本对象处于哪种状态
    ''' </summary>
    ''' <param name="E_State"></param>
    Public Sub SetMyState(ByVal E_State As EnumState) Implements IOneCancer.SetMyState
        ' CStr of an enum value gives its underlying number, so a member whose value is 2 is
        ' stored as "2". Status reads that back with CInt.
        setTableData(str参数属性表名, "状态", "数值", CStr(E_State))
        If DSSystem.Tables("SystemDevicesTable") IsNot Nothing Then
            setTableData("SystemDevicesTable", Me.ID, "状态", CStr(E_State))
        End If
    End Sub

    ''' <summary>
    ''' 获取本对象的异常表,有可能为null
    ''' </summary>
    ''' <returns>可能为null</returns>
    Public ReadOnly Property MyExceptions As List(Of String) Implements IOneCancer.MyExceptions
        Get
            Dim strListValue As String
            Dim MyArrays() As String
            Dim ListReturn As List(Of String)

            strListValue = getTableData(str参数属性表名, "异常", "数值")
            ' AddOneException puts "|" before each code, so a stored "|E1|E2" splits into
            ' {"","E1","E2"} with an empty first item. An empty store gives {""}.
            MyArrays = strListValue.Split(
                New Char() {"|"c})
            If MyArrays.Length = 0 Then
                ListReturn = Nothing
            Else
                ListReturn = New List(Of String)(MyArrays)
            End If
            Return ListReturn
        End Get
    End Property
    Private Sub AddOneException(ByVal TheException As String)
        Dim MyExceptionString As String
        MyExceptionString = getTableData(str参数属性表名, "异常", "数值")
        ' Appends with a leading separator, so codes accumulate as "|E1|E2". Adding the same code
        ' twice stores it twice.
        MyExceptionString = MyExceptionString & "|" & TheException

        setTableData(str参数属性表名, "异常", "数值", MyExceptionString)

        If DSSystem.Tables("SystemDevicesTable") IsNot Nothing Then
            setTableData("SystemDevicesTable", Me.ID, "异常", MyExceptionString)
        End If

    End Sub

    ''' <summary>
    ''' Matches the whole "|"-separated code written by AddOneException, so a longer code that
    ''' starts alike stays. Every occurrence is removed, so duplicates are all dropped at once.
    ''' </summary>
    Public Sub RemoveOneException(
        ByVal TheException As String) Implements IOneCancer.RemoveOneException
        Dim strListValue As String
        Dim strException As String

        ' Wrapping both the stored list and the code in separators makes the match whole-item.
        ' With "|E1|E2|E1" and code "E1", the text "|E1|E2|E1|" loses both "|E1|" occurrences and
        ' becomes "|E2|". Dropping the trailing separator then stores "|E2".
        strListValue = getTableData(str参数属性表名, "异常", "数值") & "|"
        strException = "|" & TheException & "|"
        If strListValue.Contains(strException) Then
            ' Replace skips overlapping matches, and adjacent duplicates share a separator. One
            ' pass turns "|E1|E1|" into "|E1|", so the loop repeats until no match remains.
            Do While strListValue.Contains(strException)
                strListValue = strListValue.Replace(strException, "|")
            Loop
            ' Drops only the separator appended above; the leading "|" written by AddOneException
            ' stays.
            strListValue = strListValue.Substring(0, strListValue.Length - 1)
            setTableData(str参数属性表名, "异常", "数值", strListValue)

            If DSSystem.Tables("SystemDevicesTable") IsNot Nothing Then
                setTableData("SystemDevicesTable", Me.ID, "异常", strListValue)
            End If
        End If
    End Sub


    Public Property PowerOnOff As Boolean Implements IOneCancer.PowerOnOff
        Get
            ' The row is seeded as "False", and an empty cell reads as False. Any other text goes
            ' to Boolean.Parse, which accepts "True" or "False" in any letter case and throws
            ' FormatException for anything else.
            Dim strPowerOnOff As String = getTableData(str参数属性表名, "PowerOnOff", "数值")
            If strPowerOnOff = "" Then
                Return False
            End If
            Return Boolean.Parse(strPowerOnOff)
        End Get
        Set(value As Boolean)
            setTableData(str参数属性表名, "PowerOnOff", "数值", value)
            OnPropertyChanged("PowerOnOff")
        End Set
    End Property

    ''' <summary>
    ''' 职务 is stored in the 备注 row, so it reads and writes the same cell as anything else that uses
    ''' 备注.
    ''' </summary>
    Public Property 职务 As String Implements IOneCancer.职务
        Get
            Return getTableData(str参数属性表名, "备注", "数值")
        End Get
        Set(value As String)
            setTableData(str参数属性表名, "备注", "数值", value)
            OnPropertyChanged("职务")
        End Set
    End Property

    ''' <summary>
    ''' 管道左侧输入等待处理的数据源
    ''' </summary>
    Public Property IN4Processing As String Implements IOneCancer.IN4Processing
        Get
            Return ReadFromModel("IN", "数值")
        End Get
        Set(value As String)
            WriteToModel("IN", "数值", value)
            OnPropertyChanged("IN4Processing")
        End Set
    End Property

    ''' <summary>
    ''' 处理完毕之后的数据处理（管道右侧）
    ''' </summary>
    Public Property Out4Processed As String Implements IOneCancer.Out4Processed
        Get
            Return ReadFromModel("OUT", "数值")
        End Get
        Set(value As String)
            WriteToModel("OUT", "数值", value)
            OnPropertyChanged("Out4Processed")
        End Set
    End Property

    Public Property MasterList As List(Of String) Implements IOneCancer.MasterList
        Get
            Dim strMasters As String

            ' The relation lists are kept as "|"-joined text in the table's ExtendedProperties
            ' under "上级", not in the seeded 上级 row. The getter returns the cached myMasterList,
            ' refilled in place.
            strMasters = 参数属性表.ExtendedProperties("上级")
            Return UnSerializeSting2ListOfString(strMasters, myMasterList)
        End Get
        Set(value As List(Of String))
            Dim strMasters As String

            ' Serializes the whole list at once; a Nothing value throws at Count before anything
            ' is stored.
            strMasters = SerializeListOfString2String(value)
            参数属性表.ExtendedProperties("上级") = strMasters
            OnPropertyChanged("MyMasters")
        End Set
    End Property
    Public Property SlaverList As List(Of String) Implements IOneCancer.SlaverList
        Get
            Dim strSlavers As String

            ' Same storage scheme as MasterList, under the "下级" extended property, cached in
            ' mySlaverList.
            strSlavers = 参数属性表.ExtendedProperties("下级")
            Return UnSerializeSting2ListOfString(strSlavers, mySlaverList)
        End Get
        Set(value As List(Of String))
            Dim strSlavers As String
            strSlavers = SerializeListOfString2String(value)
            参数属性表.ExtendedProperties("下级") = strSlavers
            OnPropertyChanged("MySlavers")
        End Set
    End Property
    Public Property 同事List As List(Of String) Implements IOneCancer.同事List
        Get
            Dim str同事s As String

            ' Same scheme under the "同事" extended property, cached in my同事List.
            str同事s = 参数属性表.ExtendedProperties("同事")
            Return UnSerializeSting2ListOfString(str同事s, my同事List)
        End Get
        Set(value As List(Of String))
            Dim str同事s As String
            str同事s = SerializeListOfString2String(value)
            参数属性表.ExtendedProperties("同事") = str同事s
            OnPropertyChanged("MyPartners")
        End Set
    End Property

    Public Property UIStyle4Status As List(Of String) Implements IOneCancer.UIStyle4Status
        Get
            Dim strUIStyles As String

            ' Same scheme under the "UIStyleName4Status" extended property, cached in
            ' myUIStyle4Status.
            strUIStyles = 参数属性表.ExtendedProperties("UIStyleName4Status")
            Return UnSerializeSting2ListOfString(strUIStyles, myUIStyle4Status)
        End Get
        Set(value As List(Of String))
            Dim strUIStyles As String

            strUIStyles = SerializeListOfString2String(value)
            参数属性表.ExtendedProperties("UIStyleName4Status") = strUIStyles
            OnPropertyChanged("UIStyle4Status")
        End Set
    End Property


    ''' <summary>
    ''' Looks up another device by ID in the shared globAllCancers registry and gives Nothing,
    ''' rather than throwing, when the ID is absent.
    ''' </summary>
    Public ReadOnly Property OneCancer(ByVal ID As String) As IOneCancer Implements IOneCancer.OneCancer
        Get
            Dim Result As IOneCancer
            If globAllCancers.ContainsKey(ID) Then
                Result = globAllCancers(ID)
            Else
                Result = Nothing
            End If
            Return Result
        End Get
    End Property


    ''' <summary>
    ''' Backing field for Handler_Order2Me. The ID constructor and the attach constructor point it
    ''' at RunACommand, so an order delivered through this delegate ends up there.
    ''' </summary>
    Private On_Handler_Order2Me As globAction4OneMsg

    Public Property Handler_Order2Me As globAction4OneMsg Implements IOneCancer.Handler_Order2Me
        Get
            Return On_Handler_Order2Me
        End Get
        Set(value As globAction4OneMsg)
            On_Handler_Order2Me = value
            OnPropertyChanged("Handler_Order2Me")
        End Set
    End Property

    Public Property Handler_Data2Me As globAction4OneMsg Implements IOneCancer.Handler_Data2Me
        Get
            Return Nothing
        End Get
        Set(value As globAction4OneMsg)
            OnPropertyChanged("Handler_Data2Me")
        End Set
    End Property

    Public Property Handler_Error2Me As globAction4OneMsg Implements IOneCancer.Handler_Error2Me
        Get
            Return Nothing
        End Get
        Set(value As globAction4OneMsg)
            OnPropertyChanged("Handler_Error2Me")
        End Set
    End Property

    Public Property Handler_Others2Me As globAction4OneMsg Implements IOneCancer.Handler_Others2Me
        Get
            Return Nothing
        End Get
        Set(value As globAction4OneMsg)
            OnPropertyChanged("Handler_Others2Me")
        End Set
    End Property

    Public Property 当前指令 As String
        Get
            Return getTableData(str参数属性表名, Cst_当前指令, "数值")
        End Get
        Set(value As String)
            setTableData(str参数属性表名, Cst_当前指令, "数值", value)
            OnPropertyChanged("可执行文件全路径")
        End Set
    End Property

    Private dt指令表 As DataTable
    Public Property 指令表 As DataTable Implements IOneCancer.指令表
        Get
            Return dt指令表
        End Get
        Set(value As DataTable)

            ' Recording the table name lets the attach constructor find this table again in
            ' DSSystem through the 指令表名 row. Assigning Nothing clears the recorded name.
            dt指令表 = value
            If value Is Nothing Then
                setTableData(Me.str参数属性表名, "指令表名", "数值", Nothing)
            Else
                setTableData(Me.str参数属性表名, "指令表名", "数值", value.TableName)
            End If
        End Set
    End Property

    Private dt词汇表 As DataTable
    Public Property 词汇表 As DataTable Implements IOneCancer.词汇表
        Get
            Return dt词汇表
        End Get
        Set(value As DataTable)
            ' Same pattern as 指令表: the table name is kept in the 词汇表名 row for reattaching.
            dt词汇表 = value
            If value Is Nothing Then
                setTableData(Me.str参数属性表名, "词汇表名", "数值", Nothing)
            Else
                setTableData(Me.str参数属性表名, "词汇表名", "数值", value.TableName)
            End If
        End Set
    End Property

    Private dt通用表 As DataTable
    Public Property 通用表 As DataTable Implements IOneCancer.通用表
        Get
            Return dt通用表
        End Get
        Set(value As DataTable)
            ' Same pattern, kept in the 通用表名 row. The shared table supplies setting values and the
            ' condition flags used by Get名词的通用表达式.
            dt通用表 = value
            If value Is Nothing Then
                setTableData(Me.str参数属性表名, "通用表名", "数值", Nothing)
            Else
                setTableData(Me.str参数属性表名, "通用表名", "数值", value.TableName)
            End If
        End Set
    End Property

    Public ReadOnly Property 指令表名 As String Implements IOneCancer.指令表名
        Get
            Return getTableData(Me.str参数属性表名, "指令表名", "数值")
        End Get
    End Property

    Public ReadOnly Property 词汇表名 As String Implements IOneCancer.词汇表名
        Get
            Return getTableData(Me.str参数属性表名, "词汇表名", "数值")
        End Get
    End Property
    Public ReadOnly Property 通用表名 As String Implements IOneCancer.通用表名
        Get
            Return getTableData(Me.str参数属性表名, "通用表名", "数值")
        End Get
    End Property
    ''' <summary>
    ''' 指令表达式的词汇分隔符
    ''' </summary>
    Public Property Spliter4Ins As Char Implements IOneCancer.Spliter4Ins
        Get
            ' Without an instruction table, the failure goes to the master as an error event and
            ' Nothing is returned, which for a Char is Chr(0). Splitting on Chr(0) then normally
            ' leaves the whole expression as one word.
            If Me.指令表 Is Nothing Then
                RaiseEvent Event_Error2Master(Me, New OneMsgEventArgs("无指令表无分隔符", "", ""))
                Return Nothing
            Else
                ' The separator lives in the ExtendedProperties of the 语义表达 column, so it is
                ' stored with the instruction table itself.
                Return CChar(Me.指令表.Columns("语义表达").ExtendedProperties("词汇分隔符"))

            End If
        End Get
        Set(value As Char)
            If Me.指令表 Is Nothing Then
                RaiseEvent Event_Error2Master(Me, New OneMsgEventArgs("无指令表无分隔符可设", "", ""))

            Else
                Me.指令表.Columns("语义表达").ExtendedProperties("词汇分隔符") = value
                OnPropertyChanged("指令表达式的词汇分隔符")
            End If
        End Set
    End Property

    ''' <summary>
    ''' 词汇表中通用名的分隔符
    ''' </summary>
    Public Property Spliter4Wds As Char Implements IOneCancer.Spliter4Wds
        Get
            If Me.词汇表 Is Nothing Then
                RaiseEvent Event_Error2Master(Me, New OneMsgEventArgs("无词汇表无分隔符", "", ""))
                Return Nothing
            Else
                ' The word separator is stored on the 通用名 column of the word table. Get名词的通用表达式
                ' uses it to split both 通用名 piece lists and 设置否 condition lists.
                Return CChar(Me.词汇表.Columns("通用名").ExtendedProperties("通用名分隔符"))
            End If
        End Get
        Set(value As Char)
            If Me.词汇表 Is Nothing Then
                RaiseEvent Event_Error2Master(Me, New OneMsgEventArgs("无词汇表无分隔符可设置", "", ""))

            Else
                Me.词汇表.Columns("通用名").ExtendedProperties("通用名分隔符") = value
                OnPropertyChanged("词汇表中通用名的分隔符")
            End If
        End Set
    End Property

    ''' <summary>
    ''' 词汇表中设置否的逻辑非符
    ''' </summary>
    Public Property Char4LogicNot As Char Implements IOneCancer.Char4LogicNot
        Get
            If Me.词汇表 Is Nothing Then
                RaiseEvent Event_Error2Master(Me, New OneMsgEventArgs("无词汇表无逻辑非符", "", ""))
                Return Nothing
            Else
                ' The negation character is stored on the 设置否 column. Get名词的通用表达式 trims it from
                ' the front of a "-" item before looking that item up.
                Return CChar(Me.词汇表.Columns("设置否").ExtendedProperties("逻辑非符"))
            End If
        End Get
        Set(value As Char)
            If Me.词汇表 Is Nothing Then
                RaiseEvent Event_Error2Master(Me, New OneMsgEventArgs("无词汇表无逻辑非符可设置", "", ""))
            Else
                Me.词汇表.Columns("设置否").ExtendedProperties("逻辑非符") = value
                OnPropertyChanged("词汇表中设置否的逻辑非符")
            End If
        End Set
    End Property

#Region "其他属性"
#Region "Sys_CMD"
    ''' <summary>
    ''' 作为DOS_CMD进程对象，它所启动的执行文件的全路径。 
    ''' </summary>
    Public Property 可执行文件全路径 As String
        Get
            Return getTableData(Me.str参数属性表名, Cst_文件路径, "数值")
        End Get
        Set(value As String)
            setTableData(Me.str参数属性表名, Cst_文件路径, "数值", value)
            OnPropertyChanged("可执行文件全路径")
        End Set
    End Property
    ''' <summary>
    ''' 启动参数
    ''' </summary>
    Public Property 执行参数 As String
        Get
            Return getTableData(Me.str参数属性表名, Cst_执行参数, "数值")
        End Get
        Set(value As String)
            setTableData(Me.str参数属性表名, Cst_执行参数, "数值", value)
            OnPropertyChanged(Cst_执行参数)
        End Set
    End Property

    ''' <summary>
    ''' 启动一个CMDProcess时，是否建立DOS窗口
    ''' </summary>
    Public Property 无窗口 As Boolean
        Get
            ' These flags are stored as text. The rows are seeded empty, so a constructor must
            ' write them before they are read, because an empty cell cannot convert to Boolean.
            Return getTableData(Me.str参数属性表名, Cst_无窗口, "数值")
        End Get
        Set(value As Boolean)
            setTableData(Me.str参数属性表名, Cst_无窗口, "数值", value)
            OnPropertyChanged(Cst_无窗口)
        End Set
    End Property
    ''' <summary>
    ''' 启用否启用系统DOS SHELL方式启动
    ''' </summary>
    Public Property Shell启动 As Boolean
        Get
            Return getTableData(Me.str参数属性表名, Cst_Shell启动, "数值")
        End Get
        Set(value As Boolean)
            setTableData(Me.str参数属性表名, Cst_Shell启动, "数值", value)
            OnPropertyChanged(Cst_Shell启动)
        End Set
    End Property

    ''' <summary>
    ''' 仍然需要读入键盘信息启动CMD进程
    ''' </summary>
    Public Property 有键盘输入 As Boolean
        Get
            Return getTableData(Me.str参数属性表名, Cst_有键盘输入, "数值")
        End Get
        Set(value As Boolean)
            setTableData(Me.str参数属性表名, Cst_有键盘输入, "数值", value)
            OnPropertyChanged(Cst_有键盘输入)
        End Set
    End Property
    ''' <summary>
    ''' 要处理exe的数据输出（事件）
    ''' </summary>
    Public Property 处理数据输出 As Boolean
        Get
            Return getTableData(Me.str参数属性表名, Cst_处理数据输出, "数值")
        End Get
        Set(value As Boolean)
            setTableData(Me.str参数属性表名, Cst_处理数据输出, "数值", value)
            OnPropertyChanged(Cst_处理数据输出)
        End Set
    End Property
    ''' <summary>
    ''' 要处理exe的错误输出（事件）
    ''' </summary>
    Public Property 处理错误输出 As Boolean
        Get
            Return getTableData(Me.str参数属性表名, Cst_处理错误输出, "数值")
        End Get
        Set(value As Boolean)
            setTableData(Me.str参数属性表名, Cst_处理错误输出, "数值", value)
            OnPropertyChanged(Cst_处理错误输出)
        End Set
    End Property
    ''' <summary>
    ''' 要处理exe的退出事件
    ''' </summary>
    Public Property 处理EXIT输出 As Boolean
        Get
            Return getTableData(Me.str参数属性表名, Cst_处理EXIT输出, "数值")
        End Get
        Set(value As Boolean)
            setTableData(Me.str参数属性表名, Cst_处理EXIT输出, "数值", value)
            OnPropertyChanged(Cst_处理EXIT输出)
        End Set
    End Property

#End Region
#End Region

    ''' <summary>
    ''' 只有ID一个创建参数。其他的需要主机通过ID来修改设置。
    ''' 删除该设备的方法是在主机进行。数据删除功能，UI删除功能。
    ''' </summary>
    ''' <param name="strID"></param>
    Public Sub New(
            strID As String)
        ' The parameter table is assigned through 参数属性表 first because that setter fills str参数属性表名,
        ' which setMy类全名, ID and every later write depend on.
        Dim strParametersTableName As String
        strParametersTableName = globAction4ID2参数属性表NameString(strID)
        参数属性表 = BuildEmptyDefaultParametersTable(strParametersTableName)
        ' DataSet.Tables.Add throws DuplicateNameException when a table with that name already
        ' exists, for example a second device built with the same ID. This call sits outside any
        ' Try, so the constructor fails.
        DSSystem.Tables.Add(参数属性表)
        参数属性表.DefaultView.AllowEdit = True
        参数属性表.DefaultView.AllowNew = True

        Dim strINSTableName, strWDSTableName As String
        ' The instruction and word tables are named from the ID with fixed suffixes: ID "CMD1"
        ' gives "CMD1_INS" and "CMD1_WDS".
        strINSTableName = strID & "_INS"
        strWDSTableName = strID & "_WDS"
        setMy类全名()
        Me.ID = strID

        ' Each table build is wrapped so that a failure, such as a name clash in DSSystem, is
        ' reported and construction continues. The property setter has already recorded the table
        ' name even if the Add fails.
        Try
            指令表 = BuildEmptyDefaultInstructionTable(strINSTableName)
            DSSystem.Tables.Add(指令表)
            指令表.DefaultView.AllowEdit = True
            指令表.DefaultView.AllowNew = True
        Catch ex As Exception
            RaiseEvent Event_Error2Master(Me, New OneMsgEventArgs(ex.ToString, "", ""))
        End Try
        Try
            词汇表 = BuildEmptyDefaultDescribeTable(strWDSTableName)
            DSSystem.Tables.Add(词汇表)
            词汇表.DefaultView.AllowEdit = True
            词汇表.DefaultView.AllowNew = True

        Catch ex As Exception
            RaiseEvent Event_Error2Master(Me, New OneMsgEventArgs(ex.ToString, "", ""))
        End Try
        ' Writes the identity and table-name rows directly by table name. The 指令表名 and 词汇表名 rows
        ' end up holding the computed names whether or not the builds above succeeded.
        setTableData(Me.参数属性表.TableName, "ClassFullName", "数值", Me.GetType.FullName)
        setTableData(Me.参数属性表.TableName, "DeviceName", "数值", strID)
        setTableData(Me.参数属性表.TableName, "显示名", "数值", "负责外包的主人翁")
        setTableData(Me.参数属性表.TableName, "指令表名", "数值", strINSTableName)
        setTableData(Me.参数属性表.TableName, "词汇表名", "数值", strWDSTableName)
        ' The shared table is set as the attach constructor sets it, so words that read it expand at once.
        setTableData(Me.参数属性表.TableName, "通用表名", "数值", "SystemConfigTable")
        通用表 = DSSystem.Tables("SystemConfigTable")

        ' Defaults for a new device: no window, no shell launch, redirected input, and all three
        ' outputs handled, so that exit codes reach the master.
        Me.无窗口 = True
        Me.Shell启动 = False
        Me.有键盘输入 = True
        Me.处理数据输出 = True
        Me.处理错误输出 = True
        Me.处理EXIT输出 = True

        ' AcceptChanges marks every row of every table in DSSystem as unchanged, not just this
        ' device's rows, so the values written here do not show as pending edits.
        DSSystem.AcceptChanges()
        ' From here on, orders delivered through Handler_Order2Me run RunACommand.
        Handler_Order2Me = New globAction4OneMsg(AddressOf RunACommand)

    End Sub
    ''' <summary>
    ''' Reattaches to tables already in DSSystem. The three table names are read from the named
    ''' parameter table before anything is assigned, so that table must exist and hold those rows.
    ''' DataSet.Tables returns Nothing for an unknown name, and the DefaultView lines then throw
    ''' NullReferenceException. No rows are reset here: flags, state and exceptions keep their
    ''' stored values.
    ''' </summary>
    Public Sub New(ByVal str参数属性表名T As String, ByVal ReNewFlag As Boolean)
        Dim str指令表名, str词汇表名, str通用表名 As String
        str指令表名 = getTableData(str参数属性表名T, "指令表名", "数值")
        str词汇表名 = getTableData(str参数属性表名T, "词汇表名", "数值")
        str通用表名 = getTableData(str参数属性表名T, "通用表名", "数值")

        参数属性表 = DSSystem.Tables(str参数属性表名T)
        参数属性表.DefaultView.AllowEdit = True
        参数属性表.DefaultView.AllowNew = True

        指令表 = DSSystem.Tables(str指令表名)
        指令表.DefaultView.AllowEdit = True
        指令表.DefaultView.AllowNew = True

        词汇表 = DSSystem.Tables(str词汇表名)
        词汇表.DefaultView.AllowEdit = True
        词汇表.DefaultView.AllowNew = True

        通用表 = DSSystem.Tables(str通用表名)

        Handler_Order2Me = New globAction4OneMsg(AddressOf RunACommand)

    End Sub

    ''' <summary>
    ''' 不管做什么都要先自检。该方法的要点是作为可执行文件存在 且具备控制权（读取，修改）。
    ''' </summary>
    Public Function SelfTest() As Boolean Implements IOneCancer.SelfTest
        Dim blnReturn As Boolean = True
        ' File.Exists returns False for an empty or Nothing path as well as for a missing file. An
        ' unset path therefore falls through to the default path, which is written back to
        ' 可执行文件全路径 for later runs.
        If System.IO.File.Exists(Me.可执行文件全路径) Then
            blnReturn = True
        Else
            '尝试强制赋值，强制赋值为默认路径。
            If System.IO.File.Exists(默认FF执行文件路径) Then
                可执行文件全路径 = 默认FF执行文件路径
                blnReturn = True
            Else
                blnReturn = False
                MsgBox("未指定ffmpeg模块路径或文件路径错误！")
            End If


        End If
        Return blnReturn
    End Function

    Public Sub StartMe() Implements IOneCancer.StartMe
    End Sub


    ''' <summary>
    ''' The incoming message is echoed to the master before any filtering, and again after a
    ''' successful expansion. Only messages addressed to this ID, or to "" as a broadcast, are acted
    ''' on.
    ''' </summary>
    Public Sub RunACommand(ByVal Sender As IOneCancer, ByVal OneMsg As OneMsgEventArgs) Implements IOneCancer.RunACommand
        Dim Result As String = ""
        RaiseEvent Event_Data2Master(Me, OneMsg)
        If OneMsg.IDtoWho = Me.ID Or OneMsg.IDtoWho = "" Then
            ' 当前指令 keeps the instruction name so the exit report can name it. The expanded text
            ' goes to 执行参数, which RunCMDNow reads instead of its own argument, so both carry the
            ' same text.
            Try
                当前指令 = OneMsg.OneMsg
                Result = Get指令的通用表达式(当前指令)
                执行参数 = Result
                RaiseEvent Event_Data2Master(Me, OneMsg)
            Catch ex As Exception
                RaiseEvent Event_Error2Master(Me, New OneMsgEventArgs(ex.ToString, "", ""))
            End Try
            ' An exception above leaves Result at "", so the master then receives both the
            ' exception text and this not-found message. Nothing, returned when the instruction
            ' has no expression, also takes this branch.
            If Result = "" Or Result Is Nothing Then
                RaiseEvent Event_Error2Master(Me, New OneMsgEventArgs("该条指令不存在！", "", ""))
            Else
                RunCMDNow(Result)
            End If
        End If

    End Sub


    ''' <summary>
    ''' Holds the most recently started process, so StopMe can send it "q" on standard input.
    ''' </summary>
    Private FFOnly1RecorderProcess As Process
    ''' <summary>
    ''' 硬停止CMD,CMD不再会接受用户的指令，如果CMD需要接受文件处理，其处理数据的独立模块会被强制关闭。随后关闭自己。
    ''' </summary>
    Public Sub StopMe() Implements IOneCancer.StopMe
        Try
            ' Writing to StandardInput works only when input was redirected (有键盘输入). Otherwise
            ' Process throws InvalidOperationException, which is caught and reported. The state
            ' becomes Standy at once, without waiting for the process to exit.
            If FFOnly1RecorderProcess IsNot Nothing AndAlso Not FFOnly1RecorderProcess.HasExited Then
                FFOnly1RecorderProcess.StandardInput.WriteLine("q")
            End If
        Catch ex As Exception
            RaiseEvent Event_Error2Master(Me, New OneMsgEventArgs(ex.ToString, "", ""))
        End Try
        Me.SetMyState(EnumState.Standy)
    End Sub
    ''' <summary>
    ''' 软停止，如果此时该对象正处在数据处理中，数据处理完毕再停下来。CMD不再会接受用户的指令。
    ''' </summary>
    Public Sub PauseMe() Implements IOneCancer.PauseMe
        ' Only records the state; a process that is already running is not touched. PowerOff works
        ' the same way.
        SetMyState(EnumState.Pause)
    End Sub

    Public Sub PowerOff() Implements IOneCancer.PowerOff
        SetMyState(EnumState.PowerOff)
    End Sub
    ''' <summary>
    ''' 另一个构造函数
    ''' </summary>
    Public Sub New(
            ExeFilePath As String,
            strParameter As String,
            ID As String,
             Optional 不建立CMD窗口 As Boolean = True, Optional 由Shell启动 As Boolean = False,
             Optional 接受键盘输入 As Boolean = True,
            Optional 处理EXE标准输出 As Boolean = False, Optional 处理EXE错误输出 As Boolean = False,
            Optional 处理EXIT As Boolean = False)
        ' This constructor builds only a parameter table and stores the given command settings. No
        ' instruction or word tables are created and Handler_Order2Me is not set, so the stored
        ' path and arguments are what RunCMDNow launches.
        Dim strParametersTableName As String = globAction4ID2参数属性表NameString(ID)
        参数属性表 = BuildEmptyDefaultParametersTable(strParametersTableName)
        DSSystem.Tables.Add(参数属性表)
        Me.setMy类全名()
        Me.ID = ID
        Me.显示名 = "CMDXXX"
        ' Assigning Nothing to the tables writes Nothing into their name rows, so an attach
        ' constructor given this parameter table finds no instruction, word or shared table.
        Me.指令表 = Nothing
        Me.词汇表 = Nothing
        Me.通用表 = Nothing
        Me.my同事List = Nothing
        Me.mySlaverList = Nothing
        Me.myMasterList = Nothing
        Me.myUIStyle4Status = Nothing
        Me.可执行文件全路径 = ExeFilePath
        Me.执行参数 = strParameter
        Me.无窗口 = 不建立CMD窗口
        Me.Shell启动 = 由Shell启动
        Me.有键盘输入 = 接受键盘输入
        Me.处理数据输出 = 处理EXE标准输出
        Me.处理错误输出 = 处理EXE错误输出
        Me.处理EXIT输出 = 处理EXIT
    End Sub

    ''' <summary>
    ''' Builds a detached table with string columns 名称 and 数值, keyed on 名称, and seeds one row per
    ''' known setting; the caller adds it to DSSystem. The seeded "0" and "False" are the forms
    ''' Status and PowerOnOff parse.
    ''' </summary>
    Public Shared Function BuildEmptyDefaultParametersTable(
        参数属性表名 As String) As DataTable
        Dim strTempValue As String
        Dim strExArguments As String
        Dim mySchemaTB As DataTable = New DataTable(参数属性表名)

        Dim myAddColumn As DataColumn
        '会建立两个列
        myAddColumn = New DataColumn("名称", Type.GetType("System.String"))
        mySchemaTB.Columns.Add(myAddColumn)

        myAddColumn = New DataColumn("数值", Type.GetType("System.String"))
        mySchemaTB.Columns.Add(myAddColumn)

        Dim mypks(1) As DataColumn
        mypks(0) = mySchemaTB.Columns("名称")
        mySchemaTB.PrimaryKey = mypks

        SetTableValue4ParametersTable(mySchemaTB, "ClassFullName", "")
        SetTableValue4ParametersTable(mySchemaTB, "DeviceName", "")
        SetTableValue4ParametersTable(mySchemaTB, "显示名", "")
        SetTableValue4ParametersTable(mySchemaTB, "指令表名", "")
        SetTableValue4ParametersTable(mySchemaTB, "词汇表名", "")
        SetTableValue4ParametersTable(mySchemaTB, "通用表名", "")

        SetTableValue4ParametersTable(mySchemaTB, "备注", "")
        SetTableValue4ParametersTable(mySchemaTB, "上级", "")
        SetTableValue4ParametersTable(mySchemaTB, "同事", "")
        SetTableValue4ParametersTable(mySchemaTB, "下级", "")

        SetTableValue4ParametersTable(mySchemaTB, "状态", "0")
        SetTableValue4ParametersTable(mySchemaTB, "异常", "")
        SetTableValue4ParametersTable(mySchemaTB, "PowerOnOff", "False")

        SetTableValue4ParametersTable(mySchemaTB, "接收ORDER", "")
        SetTableValue4ParametersTable(mySchemaTB, "接收DATA", "")
        SetTableValue4ParametersTable(mySchemaTB, "接收ERROR", "")
        SetTableValue4ParametersTable(mySchemaTB, "接收OTHERS", "")

        SetTableValue4ParametersTable(mySchemaTB, Cst_文件路径, "")
        SetTableValue4ParametersTable(mySchemaTB, Cst_执行参数, "")
        SetTableValue4ParametersTable(mySchemaTB, Cst_无窗口, "")

        SetTableValue4ParametersTable(mySchemaTB, Cst_Shell启动, "")
        SetTableValue4ParametersTable(mySchemaTB, Cst_有键盘输入, "")

        SetTableValue4ParametersTable(mySchemaTB, Cst_处理数据输出, "")
        SetTableValue4ParametersTable(mySchemaTB, Cst_处理错误输出, "")
        SetTableValue4ParametersTable(mySchemaTB, Cst_处理EXIT输出, "")
        Return mySchemaTB
    End Function
    ''' <summary>
    ''' 参数列表中，加入一条属性或更新一个已存在的属性名的新数值
    ''' </summary>
    ''' <param name="T参数属性表"></param>
    ''' <param name="T属性"></param>
    ''' <param name="T值"></param>
    Public Shared Sub SetTableValue4ParametersTable(
        ByVal T参数属性表 As DataTable,
        ByVal T属性 As String, ByVal T值 As String)
        ' Always appends a new row and never looks for an existing row with the same 名称.
        Dim MyRowNew As DataRow
        MyRowNew = T参数属性表.NewRow
        MyRowNew("名称") = T属性
        MyRowNew("数值") = T值

        T参数属性表.Rows.Add(MyRowNew)

    End Sub

    ''' <summary>
    ''' Reads the 备注 cell of the instruction row named 指令名.
    ''' </summary>
    Public Function Get指令的备注(ByVal 指令名 As String) As String
        Return Get表某行某项值(指令表, 指令名, "备注")
    End Function

    ''' <summary>
    ''' Each token between Spliter4Ins characters is a word name. Each word is expanded by
    ''' Get名词的通用表达式, and the results are concatenated with no separator, so spacing must come from
    ''' each word's format. With a space separator, the expression "输入 输出" whose words expand to "
    ''' -i a.mp4" and " b.gif" gives " -i a.mp4 b.gif". When the lookup gives Nothing, the method
    ''' returns Nothing.
    ''' </summary>
    Public Function Get指令的通用表达式(ByVal 指令名 As String) As String
        Dim strInsStatement, strWdsName, strPara(), strPara2() As String
        strInsStatement = Get指令的表达式(指令名)
        If strInsStatement Is Nothing Then
            Return Nothing
        End If
        strPara = strInsStatement.Split(Spliter4Ins)
        ' ReDim with Length creates one extra slot that stays Nothing. String.Join writes Nothing
        ' as an empty string, so the output is not affected.
        ReDim strPara2(strPara.Length)
        For intK = 0 To strPara.Length - 1
            strWdsName = strPara(intK)
            strPara2(intK) = Get名词的通用表达式(strWdsName)
        Next
        strInsStatement = String.Join("", strPara2)
        Return strInsStatement
    End Function

    Public Function Get指令的表达式(ByVal 指令名 As String) As String
        Return Get表某行某项值(Me.指令表, 指令名, "语义表达")
    End Function
    Public Sub Set指令的表达式(ByVal 指令名 As String, ByVal 表达式 As String)
        Set表某行某项值(指令表, 指令名, "语义表达", 表达式)
    End Sub

    Public Sub Add指令的表达式(ByVal 指令名 As String, ByVal 表达式 As String)
        Set表某行某项值(Me.指令表, 指令名, "语义表达", 表达式)
    End Sub


    Public Sub Del指令(ByVal 指令名 As String)
        Del表某行(Me.指令表, 指令名)
    End Sub

    ''' <summary>
    ''' Expands one word. 设置否 decides whether the word appears at all, 通用名 lists the pieces, and
    ''' 转换格式 is the String.Format pattern that places those pieces.
    ''' </summary>
    Public Function Get名词的通用表达式(ByVal 词汇名 As String) As String
        Dim statementTotal As String = ""
        Dim 通用名, strSpliter4Wds, str通用名片段(), str词汇名片段(), arrayC(), 设置否 As String
        Dim 转换格式 As String
        通用名 = Get名词的通用名(词汇名)
        设置否 = Get名词的设置否(词汇名)
        转换格式 = Get名词的转换格式(词汇名)

        ' VB string comparison treats Nothing as "", so a word with no 设置否 condition skips this
        ' block and always expands.
        If "" <> 设置否 Then
            Dim blnSetLogic As Boolean = True
            '考虑布尔运算，所有设置否项目相与。

            strSpliter4Wds = Me.Spliter4Wds
            Dim statement设置否, strSettle As String
            Dim blnNotLogic As Boolean
            Dim blnNOTNot As Boolean = False
            ' A leading "~" inverts the combined result. With separator "," and the condition
            ' "~A,-B" where A and B both hold "True": A gives True, -B gives False, AND gives
            ' False, and "~" turns that into True, so the word expands.
            If "~"c = 设置否.First Then
                blnNOTNot = True
                设置否 = 设置否.TrimStart("~"c)
            End If
            arrayC = 设置否.Split(strSpliter4Wds)
            For intA = 0 To arrayC.Length - 1
                statement设置否 = arrayC(intA)
                ' First throws InvalidOperationException on an empty item, such as the middle item
                ' of "A,,B". A "-" item is negated after Char4LogicNot characters are trimmed from
                ' its front. A plain item whose value is empty counts as False, and CBool throws
                ' InvalidCastException on text it cannot read.
                If "-" = statement设置否.First Then
                    blnNotLogic = Not CBool(Get表某行某项值(通用表, statement设置否.TrimStart(Me.Char4LogicNot), "数值"))
                Else
                    strSettle = Get表某行某项值(通用表, statement设置否, "数值")
                    If "" = strSettle Then
                        blnNotLogic = False
                    Else
                        blnNotLogic = CBool(strSettle)
                    End If
                End If
                ' The items are combined with AND, so a single False item hides the whole word.
                blnSetLogic = blnSetLogic And blnNotLogic
            Next
            If blnNOTNot Then
                blnSetLogic = Not blnSetLogic
            End If
            If Not blnSetLogic Then
                ' A hidden word contributes "" to the instruction.
                Return ""
            End If
        End If


        ' With no 通用名, the format text is used as is rather than passed to String.Format, so any
        ' braces in it stay literal.
        If "" = 通用名 Then
            statementTotal = 转换格式
        Else
            strSpliter4Wds = Me.Spliter4Wds
            str通用名片段 = 通用名.Split(strSpliter4Wds)
            ReDim str词汇名片段(str通用名片段.Length - 1)
            Dim strWdSliced As String = ""
            For intK = 0 To str通用名片段.Length - 1
                ' Names beginning "A_" are generated at expansion time; every other piece is
                ' looked up as a row of the shared table 通用表. The two random-string names yield
                ' "".
                Select Case str通用名片段(intK)
                    Case ""
                        strWdSliced = ""
                    Case "A_制式输出文件名"
                        strWdSliced = Get当前文件名的随机文件名无扩展()
                    Case "A_制式任意输出文件名"
                        strWdSliced = Get随机文件名无扩展()
                    Case "A_输出同名图片序列文件"
                        strWdSliced = Get同名图片序列文件合集()
                    Case "A_6位随机字符串"
                        strWdSliced = ""
                    Case "A_2位随机字符串"
                        strWdSliced = ""
                    Case "A_随机文件名无扩展名"
                        strWdSliced = Get当前文件名的随机文件名无扩展()
                    Case "A_输出同名GIF文件"
                        strWdSliced = Get当前文件名的随机GIF文件名()
                    Case "A_同扩展名随机文件"
                        strWdSliced = Get当前文件名的随机文件名同扩展()
                    Case "A_VDP等长切割模组"
                        strWdSliced = Get等长切割模组()
                    Case Else
                        strWdSliced = Get表某行某项值(通用表, str通用名片段(intK), "数值")
                End Select
                str词汇名片段(intK) = strWdSliced
            Next
            ' The pieces fill {0}, {1} and so on in order. Format "-i {0} -r {1}" with pieces
            ' "a.mp4" and "10" gives "-i a.mp4 -r 10". A format that refers to more pieces than
            ' exist throws FormatException.
            statementTotal = String.Format(转换格式, str词汇名片段)
            ' When the word's name contains both "输出" and "文件名", the expanded text is also
            ' recorded as the output path.
            If 词汇名.Contains("输出") And 词汇名.Contains("文件名") Then '模组产生的数据体将在这里被模组赋值
                ' The spaces and quotes that the format or the piece puts around the path are not
                ' part of it.
                Dim strPath As String = statementTotal.Trim().Trim(""""c)
                ' A path containing "%" is a numbered pattern such as the one from Get同名图片序列文件合集,
                ' so its folder is stored instead: "out\clip_%06d.jpg" gives "out".
                If strPath.Contains("%") Then
                    strPath = IO.Path.GetDirectoryName(strPath)
                End If
                输出文件全路径 = strPath
                Out4Processed = strPath
            End If
        End If
        Return statementTotal
    End Function

    ''' <summary>
    ''' Written by Get名词的通用表达式 and by Get等长切割模组, and kept in the 输出文件全路径 row.
    ''' </summary>
    Public Property 输出文件全路径 As String
        Get
            Return ReadFromModel("输出文件全路径", "数值")
        End Get
        Set(value As String)
            WriteToModel("输出文件全路径", "数值", value)
            OnPropertyChanged("输出文件全路径")
        End Set
    End Property

#Region "错类型tQ"
    ''' <summary>
    ''' 获取名词的通用名
    ''' </summary>
    ''' <param name="词汇名"></param>
    Public Function Get名词的通用名(ByVal 词汇名 As String) As String
        ' These three lookups read columns of the word's row in 词汇表.
        Return Get表某行某项值(词汇表, 词汇名, "通用名")
    End Function

    Public Function Get名词的设置否(ByVal 词汇名 As String) As String
        Return Get表某行某项值(词汇表, 词汇名, "设置否")
    End Function
    Public Function Get名词的转换格式(ByVal 词汇名 As String) As String
        Return Get表某行某项值(词汇表, 词汇名, "转换格式")
    End Function
#End Region

#Region "具体的动态参数值生成函数"
    Public Function Get当前文件名的随机GIF文件名() As String
        Dim statementTotal As String = ""
        Dim strFolderPath, strFileName, strRandomName As String
        strFolderPath = Get表某行某项值(通用表, "输出目录", "数值")
        strFileName = Get表某行某项值(通用表, "当前文件之只文件名", "数值")

        ' GetRandomFileName returns a random 8.3-style name, and dropping its extension keeps the
        ' random stem. Folder "out" and name "clip" give "out\clip_k3j2a9xq.gif".
        strRandomName = IO.Path.GetFileNameWithoutExtension(IO.Path.GetRandomFileName) & ".gif"
        statementTotal = strFolderPath & "\" & strFileName & "_" & strRandomName
        Return statementTotal
    End Function
    Public Function Get当前文件名的随机文件名无扩展() As String
        Dim statementTotal As String = ""
        Dim strFolderPath, strFileName, strRandomName As String
        strFolderPath = Get表某行某项值(通用表, "输出目录", "数值")
        strFileName = Get表某行某项值(通用表, "当前文件之只文件名", "数值")

        ' Returns only an underscore and a random stem, such as "_k3j2a9xq"; the folder and name
        ' read above do not enter the result.
        strRandomName = IO.Path.GetFileNameWithoutExtension(IO.Path.GetRandomFileName)
        statementTotal = "_" & strRandomName

        Return statementTotal
    End Function
    Public Function Get随机文件名无扩展() As String
        Dim statementTotal As String = ""
        Dim strFolderPath, strRandomName As String
        strFolderPath = Get表某行某项值(通用表, "输出目录", "数值")
        strRandomName = IO.Path.GetFileNameWithoutExtension(IO.Path.GetRandomFileName)
        ' Folder plus random stem, such as "out\k3j2a9xq", unquoted and with no extension.
        statementTotal = strFolderPath & "\" & strRandomName

        Return statementTotal
    End Function
    Public Function Get当前文件名的随机文件名同扩展() As String
        Dim statementTotal As String = ""
        Dim strFolderPath, strFileName, strFilExt, strRandomName As String
        strFolderPath = Get表某行某项值(通用表, "输出目录", "数值")
        strFileName = Get表某行某项值(通用表, "当前文件之只文件名", "数值")
        strFilExt = Get表某行某项值(通用表, "当前文件之扩展名", "数值")

        ' ChangeExtension replaces the random name's own extension with ".gif", and the next line
        ' quotes the result for the command line, giving "out\clip_k3j2a9xq.gif" in quotes.
        strRandomName = IO.Path.ChangeExtension(strFolderPath & "\" & strFileName & "_" & IO.Path.GetRandomFileName, ".gif")
        statementTotal = """" & strRandomName & """"
        Return statementTotal
    End Function
    Public Function Get同名图片序列文件合集() As String

        Dim statementTotal As String = ""
        Dim strFolderPath, strPicSequencePath, strFileName As String
        strFolderPath = Get表某行某项值(通用表, "输出目录", "数值")
        strFileName = Get表某行某项值(通用表, "当前文件之只文件名", "数值")

        ' The printf-style "%06d" is left in place for the launched program to fill, giving a
        ' quoted pattern such as "out\clip_%06d.jpg".
        strPicSequencePath = strFolderPath & "\" & strFileName & "_%06d.jpg"
        statementTotal = """" & strPicSequencePath & """"

        Return statementTotal
    End Function

    Public Function Get等长切割模组() As String
        Dim statementTotal As String = ""
        Dim strOutputFolderPath, strFileName, strExtension As String
        Dim 起始时间, 定长时间, strQuotedPartPath As String
        ' Both values come from the shared table and are converted to Integer implicitly; an empty
        ' or non-numeric value throws InvalidCastException.
        Dim 当前文件所长时间 As Integer = Get表某行某项值(通用表, "F_当前文件时间总长秒值", "数值")
        Dim int定长时间 As Integer = Get表某行某项值(通用表, "F_VDP分割定长时间", "数值")

        strOutputFolderPath = Get表某行某项值(通用表, "输出目录", "数值")
        strFileName = Get表某行某项值(通用表, "当前文件之只文件名", "数值")
        strExtension = Get表某行某项值(通用表, "当前文件之扩展名", "数值")

        起始时间 = ""
        定长时间 = int定长时间.ToString

        Dim strPartPath As String = strOutputFolderPath & "\" & strFileName & "_P"
        ' Records the path of the first part, P0, as the output path.
        Me.输出文件全路径 = strPartPath & "0" & strExtension
        ' Runs total \ length + 1 times using integer division, so a remainder gets its own part
        ' and an exact multiple adds a final part that starts at the end. Total 125 and length 60
        ' give P0 at 0, P1 at 60 and P2 at 120, each with -t 60. A length of 0 throws
        ' DivideByZeroException.
        For intJ As Integer = 0 To 当前文件所长时间 \ int定长时间
            起始时间 = CStr(int定长时间 * intJ)
            '注意 起始时间和定长时间都是字符串与数字的关系！
            strPartPath = strOutputFolderPath & "\" & strFileName & "_P" & CStr(intJ) & strExtension
            strQuotedPartPath = """" & strPartPath & """"
            ' Each part appends its own -ss start, -t length and quoted output path, so a single
            ' word yields all of the segment outputs.
            statementTotal += String.Format(" -ss {0} -t {1}  {2} ", 起始时间, 定长时间, strQuotedPartPath)
        Next

        Return statementTotal
    End Function
#End Region

#Region "System。Dll.Process控件启动Cmd进程"

    ''' <summary>
    ''' A value copy of the launch settings handed to the worker thread, so property changes made
    ''' afterwards do not affect a process that is already being started.
    ''' </summary>
    Private Structure S_Obj4CMDProcessParameter
        Public ExeFilePath As String
        Public strParameter As String
        Public 不建立CMD窗口 As Boolean
        Public 由Shell启动 As Boolean
        Public 接受键盘输入 As Boolean
        Public 处理EXE标准输出 As Boolean
        Public 处理标准输出的事件 As DataReceivedEventHandler
        Public 处理EXE错误输出 As Boolean
        Public 处理错误输出的事件 As DataReceivedEventHandler
        Public 处理EXIT As Boolean
        Public 处理EXIT的事件 As EventHandler

    End Structure

    ''' <summary>
    ''' Takes the path and arguments from the stored properties, not from strCMDLine. 由Shell启动 is
    ''' not filled here, so it stays at its default of False.
    ''' </summary>
    Public Sub RunCMDNow(Optional ByVal strCMDLine As String = Nothing)
        Dim myProcessPara As New S_Obj4CMDProcessParameter
        myProcessPara.ExeFilePath = Me.可执行文件全路径
        myProcessPara.strParameter = Me.执行参数
        myProcessPara.不建立CMD窗口 = Me.无窗口
        myProcessPara.接受键盘输入 = Me.有键盘输入

        myProcessPara.处理EXE标准输出 = Me.处理数据输出
        myProcessPara.处理标准输出的事件 = AddressOf CMDOutputDataHandler

        myProcessPara.处理EXE错误输出 = Me.处理错误输出
        myProcessPara.处理错误输出的事件 = AddressOf CMDErrorDataHandler

        myProcessPara.处理EXIT = Me.处理EXIT输出
        myProcessPara.处理EXIT的事件 = AddressOf CMDExitedHandler
        Try
            ' The state is set to Running before the thread starts; the thread sets Standy when
            ' its process ends or fails to start.
            Me.SetMyState(EnumState.Running)
            RaiseACMDThread(myProcessPara)
        Catch ex As Exception
            RaiseEvent Event_Error2Master(Me, New OneMsgEventArgs(ex.ToString, "", ""))

        End Try

    End Sub


    Private Sub RaiseACMDThread(ByVal 进程启动配置参数 As S_Obj4CMDProcessParameter)
        ' A thread started with an argument passes it as Object, so the structure is boxed here
        ' and unboxed with CType. A new thread is a foreground thread by default.
        Dim myCMDThread = New Threading.Thread(
        Sub(strArguments As Object)
            ExecuteCMDProgramProcess(CType(strArguments, S_Obj4CMDProcessParameter))
        End Sub)
        Try
            myCMDThread.Start(进程启动配置参数)
        Catch ex As Exception
            RaiseEvent Event_Error2Master(Me, New OneMsgEventArgs(ex.ToString, "", ""))
        End Try

    End Sub

    ''' <summary>
    ''' Runs on the worker thread. It configures StartInfo from the snapshot, attaches handlers,
    ''' starts the process, optionally waits for exit and reports the code, then disposes the
    ''' process and returns to Standy.
    ''' </summary>
    Private Sub ExecuteCMDProgramProcess(ByVal OP_Parameters As S_Obj4CMDProcessParameter)
        Using myProcess As New Process
            With myProcess.StartInfo
                .FileName = OP_Parameters.ExeFilePath
                .Arguments = OP_Parameters.strParameter
                ' The "runas" verb is used only when UseShellExecute is True. Redirecting any
                ' stream requires UseShellExecute to be False, otherwise Start throws
                ' InvalidOperationException.
                .Verb = "runas"
                .CreateNoWindow = OP_Parameters.不建立CMD窗口
                .UseShellExecute = OP_Parameters.由Shell启动
                .RedirectStandardInput = OP_Parameters.接受键盘输入
                .RedirectStandardOutput = OP_Parameters.处理EXE标准输出
                .RedirectStandardError = OP_Parameters.处理EXE错误输出
                If OP_Parameters.处理EXE标准输出 And OP_Parameters.处理标准输出的事件 IsNot Nothing Then
                    AddHandler myProcess.OutputDataReceived, OP_Parameters.处理标准输出的事件
                End If
                If OP_Parameters.处理EXE错误输出 And OP_Parameters.处理错误输出的事件 IsNot Nothing Then
                    AddHandler myProcess.ErrorDataReceived, OP_Parameters.处理错误输出的事件
                End If
                If OP_Parameters.处理EXIT And OP_Parameters.处理EXIT的事件 IsNot Nothing Then
                    ' Process raises Exited only when EnableRaisingEvents is True.
                    myProcess.EnableRaisingEvents = OP_Parameters.处理EXIT
                    AddHandler myProcess.Exited, OP_Parameters.处理EXIT的事件
                End If
                Me.FFOnly1RecorderProcess = Nothing
                ' Published before Start so that StopMe can reach the process. Each run replaces
                ' it, so StopMe only sees the most recent process.
                Me.FFOnly1RecorderProcess = myProcess
                Try
                    myProcess.Start()
                Catch ex As Exception
                    RaiseEvent Event_Error2Master(Me, New OneMsgEventArgs(ex.ToString, "", ""))
                    ' No process: reported as a failed exit; the window marks the task Failure and starts
                    ' the next one.
                    RaiseEvent Event_Others2Master(Me, New OneMsgEventArgs("ExitCode|-1|" & 当前指令, "", ""))
                    Me.SetMyState(EnumState.Standy)
                    Return
                End Try

                Dim lngPid As Integer = myProcess.Id
                If OP_Parameters.处理EXE标准输出 Then
                    ' Asynchronous reading can begin only after Start. Each line then arrives on a
                    ' thread-pool thread through the handlers below.
                    myProcess.BeginOutputReadLine()
                End If
                If OP_Parameters.处理EXE错误输出 Then
                    myProcess.BeginErrorReadLine()
                End If
                If OP_Parameters.处理EXIT Then
                    ' ExitCode can be read only after the process has exited, so it is read and
                    ' reported only after this wait. With 处理EXIT off no exit is reported.
                    myProcess.WaitForExit()

                    Dim intEC As Integer = myProcess.ExitCode
                    ' Reported as "ExitCode|code|instruction", for example "ExitCode|0|转码", in the
                    ' same shape as the start-failure report.
                    RaiseEvent Event_Others2Master(Me, New OneMsgEventArgs("ExitCode|" & CStr(intEC) & "|" & 当前指令, "", ""))
                End If

                ' Without 处理EXIT the thread does not wait. Close releases the handle without
                ' ending the program, so the state returns to Standy while the program may still
                ' be running.
                myProcess.Close()
                myProcess.Dispose()
                Me.SetMyState(EnumState.Standy)

            End With

        End Using
    End Sub

    ''' <summary>
    ''' These handlers run off the UI thread, so masters must marshal before touching controls. Data
    ''' is Nothing once the stream ends, and that Nothing is forwarded too.
    ''' </summary>
    Public Sub CMDOutputDataHandler(ByVal sendingProcess As Object, ByVal outLine As DataReceivedEventArgs)
        RaiseEvent Event_Data2Master(Me, New OneMsgEventArgs(outLine.Data, "", ""))
    End Sub
    Private Sub CMDErrorDataHandler(ByVal sendingProcess As Object, ByVal errLine As DataReceivedEventArgs)
        RaiseEvent Event_Error2Master(Me, New OneMsgEventArgs(errLine.Data, "", ""))
    End Sub
    ''' <summary>
    ''' With 处理EXIT on, the master receives "EXIT" from this handler and the "ExitCode|..." message
    ''' from the waiting thread, in no fixed order.
    ''' </summary>
    Private Sub CMDExitedHandler(ByVal sendingProcess As Object, ByVal e As EventArgs)
        RaiseEvent Event_Others2Master(Me, New OneMsgEventArgs("EXIT", "", ""))
    End Sub

#End Region

#Region "INotify标准接口"

    Public Event PropertyChanged As ComponentModel.PropertyChangedEventHandler Implements ComponentModel.INotifyPropertyChanged.PropertyChanged

    ''' <summary>
    ''' Raises PropertyChanged with whatever name the setter passes; data-bound views refresh on
    ''' that name.
    ''' </summary>
    Private Sub OnPropertyChanged(ByVal info As String)

        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(info))

    End Sub

#End Region
End Class
