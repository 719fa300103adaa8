' Builds and runs a serial-port device object. Its settings live as name/value rows in a DataTable
' held in DSSystem, beside an instruction table and a word table. One constructor creates fresh
' tables and seeds defaults; the other binds to tables already in DSSystem; both end by building
' the port in StartReady. An order reaches RunACommand, which looks up the instruction's
' expression and expands each word through the word table and the shared config table into command
' text. That text is written to the port, and received bytes are decoded and raised upward as data
' events, with most failures reported through the error event rather than thrown.
Imports System.IO.Ports

Partial Public Class ClsExeSerialPort
#Region "4个不可少的的方法"
    ''' <summary>
    ''' Maps each byte to the character with the same code (0–255), one to one, so any byte sequence
    ''' can pass through a string and back unchanged.
    ''' </summary>
    Public Function Bytes2ISO8859String(ByVal bytArray() As Byte) As String
        Return System.Text.Encoding.GetEncoding("iso-8859-1").GetString(bytArray)
    End Function
    ''' <summary>
    ''' Inverse of Bytes2ISO8859String: each character 0–255 becomes one byte, and characters above
    ''' 255 cannot be represented in this encoding and are replaced.
    ''' </summary>
    Public Function ISO8859String2Bytes(ByVal Str As String) As Byte()
        Return System.Text.Encoding.GetEncoding("iso-8859-1").GetBytes(Str)
    End Function

    ''' <summary>
    ''' Creates the key/value table with two string columns and seeds every row the property getters
    ''' expect, so later lookups by name find a row. The serial rows get placeholders here, which
    ''' the first constructor overwrites through the typed properties before StartReady reads them.
    ''' </summary>
    Shared Function BuildEmptyDefaultParametersTable(ByVal 参数属性表名 As String) As DataTable
        Dim dt_EmptyDefaultTable As New DataTable(参数属性表名)
        Dim New_Column1 As New DataColumn("名称", Type.GetType("System.String"))
        Dim New_Column2 As New DataColumn("数值", Type.GetType("System.String"))
        dt_EmptyDefaultTable.Columns.Add(New_Column1)
        dt_EmptyDefaultTable.Columns.Add(New_Column2)
        ' Only element 0 is set, so 名称 is the key column and each setting name may appear once.
        Dim T_DataColumns(1) As DataColumn
        T_DataColumns(0) = New_Column1
        dt_EmptyDefaultTable.PrimaryKey = T_DataColumns

        SetTableValue4ParametersTable(dt_EmptyDefaultTable, "ClassFullName", "")
        SetTableValue4ParametersTable(dt_EmptyDefaultTable, "DeviceName", "")
        SetTableValue4ParametersTable(dt_EmptyDefaultTable, "显示名", "")
        SetTableValue4ParametersTable(dt_EmptyDefaultTable, "指令表名", "")
        SetTableValue4ParametersTable(dt_EmptyDefaultTable, "词汇表名", "")
        SetTableValue4ParametersTable(dt_EmptyDefaultTable, "通用表名", "")
        SetTableValue4ParametersTable(dt_EmptyDefaultTable, "备注", "")
        SetTableValue4ParametersTable(dt_EmptyDefaultTable, "上级", "")
        SetTableValue4ParametersTable(dt_EmptyDefaultTable, "同事", "")
        SetTableValue4ParametersTable(dt_EmptyDefaultTable, "下级", "")
        SetTableValue4ParametersTable(dt_EmptyDefaultTable, "状态", "0")
        SetTableValue4ParametersTable(dt_EmptyDefaultTable, "异常", "")

        SetTableValue4ParametersTable(dt_EmptyDefaultTable, "PowerOnOff", "False")

        SetTableValue4ParametersTable(dt_EmptyDefaultTable, "接收ORDER", "")
        SetTableValue4ParametersTable(dt_EmptyDefaultTable, "接收DATA", "")
        SetTableValue4ParametersTable(dt_EmptyDefaultTable, "接收ERROR", "")
        SetTableValue4ParametersTable(dt_EmptyDefaultTable, "接收OTHERS", "")

        SetTableValue4ParametersTable(dt_EmptyDefaultTable, Cst_端口号, "")
        SetTableValue4ParametersTable(dt_EmptyDefaultTable, Cst_波特率, "")
        ' These Boolean placeholders go into a String parameter and are stored as the text True or
        ' False; the constructor replaces them with the enums' integer values.
        SetTableValue4ParametersTable(dt_EmptyDefaultTable, Cst_奇偶校验位, True)
        SetTableValue4ParametersTable(dt_EmptyDefaultTable, Cst_数据位, False)
        SetTableValue4ParametersTable(dt_EmptyDefaultTable, Cst_停止位, True)
        SetTableValue4ParametersTable(dt_EmptyDefaultTable, Cst_握手协议, False)
        SetTableValue4ParametersTable(dt_EmptyDefaultTable, Cst_行结束符, False)
        Return dt_EmptyDefaultTable
    End Function
    ''' <summary>
    ''' Appends a row without looking for an existing one; a name already present makes Rows.Add
    ''' throw a ConstraintException because 名称 is the primary key.
    ''' </summary>
    Shared Sub SetTableValue4ParametersTable(ByVal T参数属性表 As DataTable, ByVal T属性 As String, ByVal T值 As String)
        Dim New_DataRow As DataRow = T参数属性表.NewRow
        New_DataRow.Item("名称") = T属性
        New_DataRow.Item("数值") = T值
        T参数属性表.Rows.Add(New_DataRow)
    End Sub
    ''' <summary>
    ''' 构造方法，注意：1，CMMsgQueue对象不可能自己创建，必须通过参数从外边主体对象中获取，2，观测对象必须记得初始化1次
    ''' </summary>
    ''' <param name="strID"></param>
    ''' <remarks></remarks>
    Public Sub New(ByRef strID As String)
        '定死的3表：专业表，指令表，词汇表
        '专业表放在内存中，指令表专门定制指令功能和意图，词汇表专门定制名词动词形容词等的通用名，设置否，转换方式
        '由位于命令运行函数的解释器来执行指令并动态转换执行结果
        Dim T_R设备专属数据表名 As String = globAction4ID2参数属性表NameString(strID)
        参数属性表 = BuildEmptyDefaultParametersTable(T_R设备专属数据表名)
        ' The table is added to DSSystem before any other property is touched, because those
        ' properties read and write rows by the table name that the 参数属性表 setter has just
        ' recorded.
        DSSystem.Tables.Add(参数属性表)
        参数属性表.DefaultView.AllowEdit = True
        参数属性表.DefaultView.AllowNew = True

        ' Companion table names come from the ID: an ID of Dev1 gives Dev1_INS and Dev1_WDS.
        Dim str_Instruction_Table_Name As String = strID & "_INS"
        Dim str_Word_Table_Name As String = strID & "_WDS"

        ' setMy类全名 and the ID setter write by table name, so they must come after the table is in
        ' DSSystem.
        setMy类全名()
        Me.ID = strID
        ' A failure here is reported through the error event and construction goes on, so the
        ' device can exist without a working instruction table; the word table below is handled
        ' the same way.
        Try
            指令表 = BuildEmptyDefaultInstructionTable(str_Instruction_Table_Name)
            DSSystem.Tables.Add(指令表)
            指令表.DefaultView.AllowEdit = True
            指令表.DefaultView.AllowNew = True
        Catch ex As Exception
            RaiseEvent Event_Error2Master(Me, New OneMsgEventArgs(ex.ToString, "", ""))
        End Try
        Try
            词汇表 = BuildEmptyDefaultDescribeTable(str_Word_Table_Name)
            DSSystem.Tables.Add(词汇表)
            词汇表.DefaultView.AllowEdit = True
            词汇表.DefaultView.AllowNew = True
        Catch ex As Exception
            RaiseEvent Event_Error2Master(Me, New OneMsgEventArgs(ex.ToString, "", ""))
        End Try
        ' The table names recorded here are what the second constructor reads to find the
        ' companion tables again.
        setTableData(参数属性表.TableName, "ClassFullName", "数值", Me.GetType().FullName)
        setTableData(参数属性表.TableName, "DeviceName", "数值", strID)
        setTableData(参数属性表.TableName, "显示名", "数值", "负责通讯的主人翁")
        setTableData(参数属性表.TableName, "指令表名", "数值", str_Instruction_Table_Name)
        setTableData(参数属性表.TableName, "词汇表名", "数值", str_Word_Table_Name)
        ' The shared table is set as the attach constructor sets it.
        setTableData(参数属性表.TableName, "通用表名", "数值", "SystemConfigTable")
        通用表 = DSSystem.Tables("SystemConfigTable")
        端口号 = "COM1"
        波特率 = 9600
        奇偶校验位 = Parity.None
        数据位 = 8
        停止位 = StopBits.One
        握手协议 = Handshake.None
        行结束符 = Nothing
        ' Marks every row in DSSystem as unchanged, so the seeded and assigned values form the
        ' baseline instead of pending edits.
        DSSystem.AcceptChanges()
        ' Orders delivered through Handler_Order2Me are handled by RunACommand.
        Handler_Order2Me = AddressOf Me.RunACommand
        ' StartReady reads the settings just stored (COM1, 9600, no parity, 8 data bits, one stop
        ' bit, no handshake). A non-Nothing line ending cannot be assigned before this point,
        ' because 设置行结束符 writes to the port object that StartReady creates.
        Me.StartReady()
    End Sub
    ''' <summary>
    ''' 构造方法的重载，从1个存在设置的参数表中copy创建一个新的对象，也可得到新的设置－－待完成,一般情况下是依此表复制一个出的 对象
    ''' </summary>
    ''' <param name="str参数属性表名T"></param>
    ''' <param name="ReNewFlag"></param>
    ''' <remarks></remarks>
    Public Sub New(ByVal str参数属性表名T As String, ByVal ReNewFlag As Boolean)
        ' Binds to tables already in DSSystem by name and copies nothing, so two objects built
        ' from the same name share and edit the same rows. The parameter table must already hold
        ' the three table-name rows.
        Dim str_Instruction_Table_Name As String = getTableData(str参数属性表名T, "指令表名", "数值")
        Dim str_Word_Table_Name As String = getTableData(str参数属性表名T, "词汇表名", "数值")
        Dim str_Universial_Table_Name As String = getTableData(str参数属性表名T, "通用表名", "数值")

        '从旧表中复制到新表 
        参数属性表 = DSSystem.Tables(str参数属性表名T)
        参数属性表.DefaultView.AllowEdit = True
        参数属性表.DefaultView.AllowNew = True

        指令表 = DSSystem.Tables(str_Instruction_Table_Name)
        指令表.DefaultView.AllowEdit = True
        指令表.DefaultView.AllowNew = True
        词汇表 = DSSystem.Tables(str_Word_Table_Name)
        词汇表.DefaultView.AllowEdit = True
        词汇表.DefaultView.AllowNew = True
        通用表 = DSSystem.Tables(str_Universial_Table_Name)

        Handler_Order2Me = AddressOf Me.RunACommand
        ' Builds the port from the stored settings, as the first constructor does; AcceptChanges
        ' is not called on this path.
        StartReady()

        ' SelfTest returns True, so this path sets the state to Standy.
        If SelfTest() Then
            SetMyState(EnumState.Standy)
        Else
            SetMyState(EnumState.Exception)
        End If
    End Sub
    ''' <summary>
    ''' 执行自检功能
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Function SelfTest() As Boolean Implements IOneCancer.SelfTest
        ' Reports success without checking the port.
        Return True
    End Function
    ''' <summary>
    ''' 启动对象，这是最低抽象层次的方法，方法从存在，但只能是在最低层次的属性还没返回时是 空，否则要报错
    ''' 但是在所有子类中一定要有内容，至少也要有个空框体，不具备某个属性的属性就不初始化
    ''' 更好的解决方法是所有子对象都顶层定义，然后没值的属性都金庸为空，对于空到象征意义都不 已的属性可以在 属性方法中改成Throw new 错误，这些方法在任何下级子类中都不能被重载
    ''' 定义好的变量不能为空，可以：等于其上对象对应的这个变量，或报错说该层次并不拥有这个更下层次的变量，"为空"本身表达一种语义－－用于该对象是否能够PROCESS那个变量
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub StartMe() Implements IOneCancer.StartMe
        '串口在创建时已经被指定了，所以直接开起来就行
        Try
            ' Closing first lets StartMe be called on an open port. Reopening applies no new
            ' settings: they were fixed when StartReady built the port.
            If 串口端口.IsOpen Then 串口端口.Close()
            串口端口.Open()
            RaiseEvent Event_Others2Master(Me, New OneMsgEventArgs(String.Format("启动串口{0}，{1}！", 串口端口.PortName, 串口端口.BaudRate), "", ""))
        Catch ex As Exception
            RaiseEvent Event_Error2Master(Me, New OneMsgEventArgs(String.Format("{0}串口启动失败请检查串口是否已经被占用！" & ex.ToString, 串口端口.PortName), "", ""))
        End Try
    End Sub
    ''' <summary>
    ''' 向设备发送1条命令，参数只有指令名称，指令的具体意思不由调用者写定，应由设备决定，但由于和设备1一对应，所以环境要负责所有对象是这条指令的意思
    ''' </summary>
    ''' <param name="Sender"></param>
    ''' <param name="OneMsg"></param>
    ''' <remarks></remarks>
    Sub RunACommand(ByVal Sender As IOneCancer, ByVal OneMsg As OneMsgEventArgs) Implements IOneCancer.RunACommand
        '所有发给本对象的指令的返回都要经过该方法
        '第一步是区分ID格式在本方法没问题，在依格式分开
        Dim T_cMsgETO As OneMsgEventArgs
        ' Stays empty if the lookup throws, so a failed lookup also raises the not-found error
        ' below.
        Dim TR_Cmd As String = ""
        ' Accepts messages addressed to this ID or to no one and ignores the rest without notice;
        ' Or evaluates both comparisons.
        If OneMsg.IDtoWho = Me.ID Or OneMsg.IDtoWho = "" Then
            T_cMsgETO = OneMsg
            Try
                ' OneMsg.OneMsg carries the instruction name, and the result is the expanded
                ' command text.
                TR_Cmd = Me.Get指令的通用表达式(OneMsg.OneMsg)
                ' The incoming message itself is echoed upward as data before anything is sent.
                RaiseEvent Event_Data2Master(Me, T_cMsgETO)
            Catch ex As Exception
                RaiseEvent Event_Error2Master(Me, New OneMsgEventArgs(ex.ToString, "", ""))
            End Try
            ' An empty expansion is reported as a missing instruction and nothing is sent. Words
            ' whose 设置否 conditions fail expand to empty text, so this also happens when every word
            ' is switched off.
            If TR_Cmd = "" Then RaiseEvent Event_Error2Master(Me, New OneMsgEventArgs("该条指令不存在！", "", "")) : Return
            ' Goes through the String overload, which encodes with Encoding.Default rather than
            ' the port's ISO-8859-1 encoding.
            SendCMDNow(TR_Cmd)
        End If
    End Sub

    ''' <summary>
    ''' 这是为不2次读写串口而特别设计的重载函数
    ''' </summary>
    ''' <param name="SendBytes"></param>
    ''' <remarks></remarks>
    Sub SendCMDNow(ByVal SendBytes As Byte())
        ' Opens the port on demand. This Open is outside the Try, so an open failure reaches the
        ' caller as an exception, while a write failure becomes an error event.
        If 串口端口.IsOpen = False Then 串口端口.Open()
        Try
            串口端口.Write(SendBytes, 0, SendBytes.Count)
        Catch ex As Exception
            RaiseEvent Event_Error2Master(Me, New OneMsgEventArgs(String.Format("{0}的串口数据在{1}发送失败！" & ex.ToString, 显示名, 串口端口.PortName), "", ""))
        End Try
    End Sub
    ''' <summary>
    ''' Write with a byte array bypasses 串口端口.Encoding, so the bytes on the wire are exactly
    ''' String2Bytes's output.
    ''' </summary>
    Sub SendCMDNow(ByVal SendString As String)
        Dim SendBytes As Byte() = String2Bytes(SendString)
        If 串口端口.IsOpen = False Then 串口端口.Open()
        Try
            串口端口.Write(SendBytes, 0, SendBytes.Count)
        Catch ex As Exception
            RaiseEvent Event_Error2Master(Me, New OneMsgEventArgs(String.Format("{0}的串口数据在{1}发送失败！" & ex.ToString, 显示名, 串口端口.PortName), "", ""))
        End Try
    End Sub

    ''' <summary>
    ''' SerialPort raises this on a secondary thread, not the UI thread, so Event_Data2Master
    ''' handlers that touch UI must marshal.
    ''' </summary>
    Private Sub SerialPortDataReceived(ByVal sender As Object, ByVal e As SerialDataReceivedEventArgs)
        Dim comPort As SerialPort = CType(sender, SerialPort)

        Try
            Dim str_data As String
            ' With a line ending set, data is delivered one line at a time. Without one, whatever
            ' bytes have arrived are delivered as one chunk, which may split or merge messages.
            If 行结束符 IsNot Nothing Then
                'str_data是字符串，有必要解析成二进制数据，但为保持数据的原样又不能把二进制转化成Unicode即有效字符，只能iso-8859-1
                str_data = comPort.ReadLine
                ' ReadLine blocks until the NewLine text arrives or ReadTimeout expires, and
                ' returns the text without the line ending.
                If str_data IsNot Nothing Then
                    '非空的有效数据才有采用的价值
                    Dim str_Parsed As String = Bytes2String(ISO8859String2Bytes(str_data))
                    RaiseEvent Event_Data2Master(Me, New OneMsgEventArgs(str_Parsed, "", ""))
                End If
            Else
                Dim bytesToRead As Integer = comPort.BytesToRead
                ' BytesToRead can be 0 when the event fires, since earlier reads may already have
                ' drained the buffer.
                If bytesToRead < 1 Then Return
                ' VB array bounds are inclusive, so an upper bound of bytesToRead - 1 gives
                ' bytesToRead elements.
                Dim InputBuf_Bytes(bytesToRead - 1) As Byte
                Dim count As Integer = comPort.Read(InputBuf_Bytes, 0, bytesToRead)
                If count > 0 Then
                    Dim str_true = Bytes2String(InputBuf_Bytes)
                    RaiseEvent Event_Data2Master(Me, New OneMsgEventArgs(str_true, "", ""))
                End If
            End If
        Catch ex As Exception
            RaiseEvent Event_Error2Master(Me, New OneMsgEventArgs(ex.ToString, "", ""))
        End Try
    End Sub


    ''' <summary>
    ''' 停止对象，如果在运行中停止，那么输出的时候，那半个文件是空的或是被丢弃的，下次启动从下1个文件开始
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub StopMe() Implements IOneCancer.StopMe
        '关闭串口不用检查存在与否，即使没有，也只是报错之问题
        Try
            串口端口.Close()
            RaiseEvent Event_Others2Master(Me, New OneMsgEventArgs(String.Format("关闭串口{0}", 串口端口.PortName), "", ""))
        Catch ex As Exception
            RaiseEvent Event_Error2Master(Me, New OneMsgEventArgs(String.Format("{0}串口{1}关闭失败！" & ex.ToString, 显示名, 串口端口.PortName), "", ""))
        End Try
        ' The state returns to Standy even when closing failed.
        SetMyState(EnumState.Standy)
    End Sub
    ''' <summary>
    ''' 暂停对象，不管有没有运行都可以这样做
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub PauseMe() Implements IOneCancer.PauseMe
        ' Only the state changes; the port stays as it was, and received data still raises events.
        SetMyState(EnumState.Pause)
    End Sub
    ''' <summary>
    ''' 使对象下电，可再创建新对象
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub PowerOff() Implements IOneCancer.PowerOff
        ' Closes and disposes the current port object, then records the PowerOff state; the
        ' PowerOnOff row is not changed here.
        With 串口端口
            .Close()
            .Dispose()
        End With
        SetMyState(EnumState.PowerOff)
    End Sub
#End Region

#Region "改造过后的处理指令表达式的部分"
    ''' <summary>
    ''' 输入一个指令名，返回得到的是由通用语义构成的动作，跨类转换最重要的一部分，也是构造中最有个性化的部分
    ''' </summary>
    ''' <param name="指令名"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function Get指令的通用表达式(ByVal 指令名 As String) As String
        ' For example, 语义表达 A+B with Spliter4Ins '+' splits into A and B, each is expanded by
        ' Get名词的通用表达式, and the parts are joined with no separator, so any spacing must come from
        ' the words' 转换格式.
        Dim 表达式 As String = Get指令的表达式(指令名)
        Dim 动作之指令集合 As String() = 表达式.Split(Spliter4Ins)
        ' VB sizes arrays by upper bound, so this one is one slot longer than the pieces; the last
        ' slot stays Nothing, which String.Join writes as empty text.
        Dim 通用表达 As String() = New String(动作之指令集合.Length) {}
        For i As Integer = 0 To 动作之指令集合.Length - 1
            通用表达(i) = Get名词的通用表达式(动作之指令集合(i))
        Next
        Return String.Join("", 通用表达)
    End Function
    ''' <summary>
    ''' 输入指令名，返回当前指令的多词汇语句串
    ''' </summary>
    ''' <param name="指令名"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function Get指令的表达式(ByVal 指令名 As String) As String
        ' Reads column 语义表达 of the 指令表 row named by 指令名.
        Return Get表某行某项值(指令表, 指令名, "语义表达")
    End Function
    Public Sub Set指令的表达式(ByVal 指令名 As String, ByVal 表达式 As String)
        Set表某行某项值(指令表, 指令名, "语义表达", 表达式)
    End Sub
    ''' <summary>
    ''' Makes the same call as Set指令的表达式.
    ''' </summary>
    Public Sub Add指令的表达式(ByVal 指令名 As String, ByVal 表达式 As String)
        Set表某行某项值(指令表, 指令名, "语义表达", 表达式)
    End Sub
    Public Sub Del指令(ByVal 指令名 As String)
        Del表某行(指令表, 指令名)
    End Sub

    ''' <summary>
    ''' 输入一个词汇名，返回该词汇的通用名代表的字符，最重要的一个方法，解析指令表中的一个名词
    ''' </summary>
    ''' <param name="词汇名"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function Get名词的通用表达式(ByVal 词汇名 As String) As String
        Dim str名词的通用表达式 As String = ""
        Dim 通用名 As String = Get名词的通用名(词汇名)
        Dim 通用名分开 As String()
        Dim 通用名分开的设置 As String()
        Dim 分开名字的设置否 As String = Get名词的设置否(词汇名)
        Dim 分开名字的转换格式 As String = Get名词的转换格式(词汇名)

        '逐个检查后边的设置否列，对于符合的打开，否则不处理
        '仅当通用表的设置方法符合、这1个名词才有效
        If "" <> 分开名字的设置否 Then
            ' Conditions are ANDed, so one false entry switches the whole word off. With
            ' Spliter4Wds ',', 设置否 A,-B where 通用表 row A holds True and B holds False gives True
            ' And Not False, so the word is used.
            Dim 设置成否 As Boolean = True
            Dim 设置否 As String
            Dim 游标设置否 As Boolean
            Dim LS_分开名字的设置否() As String = 分开名字的设置否.Split(Spliter4Wds)
            For i = 0 To LS_分开名字的设置否.Length - 1
                设置否 = LS_分开名字的设置否(i)
                ' A leading '-' negates the entry, and the row looked up is the entry with
                ' Char4LogicNot trimmed from its start.
                If "-" = CStr(设置否.First) Then '仅检查是逻辑非不是的，如果是则
                    游标设置否 = Not CBool(Get表某行某项值(通用表, 设置否.TrimStart(Char4LogicNot), "数值"))
                Else
                    Dim 实际值 As String = Get表某行某项值(通用表, 设置否, "数值")
                    ' A positive entry whose value is empty counts as False. Non-empty text must
                    ' be something CBool accepts, such as True, False or a number.
                    If "" = 实际值 Then
                        游标设置否 = False
                    Else
                        游标设置否 = CBool(实际值)
                    End If
                End If
                设置成否 = 设置成否 And 游标设置否
            Next
            ' A switched-off word contributes nothing to the command.
            If Not 设置成否 Then Return ""
        End If
        ' With no 通用名, the 转换格式 text is returned literally, so a fixed option string can be stored
        ' there.
        If "" = 通用名 Then Return 分开名字的转换格式
        通用名分开 = 通用名.Split(Spliter4Wds)
        ReDim 通用名分开的设置(通用名分开.Length - 1)

        ' Each piece is either one of the A_ keywords below, which build a path from the output
        ' directory and current file name, or the name of a 通用表 row whose 数值 is used.
        For i = 0 To 通用名分开.Length - 1
            Dim 游标名前缀 As String = 通用名分开(i)
            Select Case 游标名前缀
                ' An empty piece, such as one between two adjacent separators, gives empty text,
                ' as do the two random-string keywords below.
                Case ""
                    str名词的通用表达式 = ""
                Case "A_制式输出文件名"
                    str名词的通用表达式 = Get当前文件名的随机文件名无扩展()
                Case "A_制式任意输出文件名"
                    str名词的通用表达式 = Get随机文件名无扩展()
                Case "A_同扩展名随机文件"
                    str名词的通用表达式 = Get当前文件名的随机文件名同扩展()
                Case "A_输出同名图片序列文件"
                    str名词的通用表达式 = Get同名图片序列文件合集()
                Case "A_6位随机字符串"
                    str名词的通用表达式 = ""
                Case "A_2位随机字符串"
                    str名词的通用表达式 = ""
                Case "A_随机文件名无扩展名"
                    str名词的通用表达式 = Get当前文件名的随机文件名无扩展()
                Case "A_输出同名GIF文件"
                    str名词的通用表达式 = Get当前文件名的随机GIF文件名()
                Case "A_VDP等长切割模组"
                    str名词的通用表达式 = Get等长切割模组()
                Case Else
                    str名词的通用表达式 = Get表某行某项值(通用表, 通用名分开(i), "数值")
            End Select
            通用名分开的设置(i) = str名词的通用表达式
        Next
        ' Pieces fill the placeholders by position: 转换格式 -i {0} -r {1} with pieces x.mp4 and 25
        ' gives -i x.mp4 -r 25. A placeholder index beyond the piece count makes String.Format
        ' throw FormatException.
        str名词的通用表达式 = String.Format(分开名字的转换格式, 通用名分开的设置)
        ' These three word names also record the text they produced in 输出文件全路径, so callers can
        ' learn the output file after expansion.
        If 词汇名 = "T_制式任意输出文件名" Then 输出文件全路径 = str名词的通用表达式
        If 词汇名 = "T_制式输出文件名" Then 输出文件全路径 = str名词的通用表达式
        ' For an image sequence the recorded path is the first frame: clip_%06d.jpg becomes
        ' clip_000001.jpg, with any surrounding quotes kept.
        If 词汇名 = "T_制式输出群文件名" Then 输出文件全路径 = str名词的通用表达式.Replace("%06d", "000001")
        Return str名词的通用表达式
    End Function
    ''' <summary>
    ''' 给外边的一个方法，让外边知道怎么呼叫我
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Property 输出文件全路径 As String
        Get
            Return str输出文件全路径
        End Get
        Set(value As String)
            str输出文件全路径 = value
        End Set
    End Property
    ''' <summary>
    ''' 输入一词汇名，返回当前词汇名的通用名
    ''' </summary>
    ''' <param name="词汇名"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function Get名词的通用名(ByVal 词汇名 As String) As String
        ' These three lookups read the 词汇表 row named 词汇名, from columns 通用名, 设置否 and 转换格式
        ' respectively.
        Return Get表某行某项值(词汇表, 词汇名, "通用名")
    End Function
    Public Function Get名词的设置否(ByVal 词汇名 As String) As String
        Return Get表某行某项值(词汇表, 词汇名, "设置否")
    End Function
    Public Function Get名词的转换格式(ByVal 词汇名 As String) As String
        Return Get表某行某项值(词汇表, 词汇名, "转换格式")
    End Function
    ''' <summary>
    ''' Path.GetRandomFileName gives a random 8.3 name whose extension is dropped here. Output
    ''' directory D:\out and current file name clip give D:\out\clip_k3j2h1gq.gif.
    ''' </summary>
    Public Function Get当前文件名的随机GIF文件名() As String
        Dim RetString As String = ""
        Dim strDir As String = Get表某行某项值(通用表, "输出目录", "数值")
        Dim strNow0_File As String = Get表某行某项值(通用表, "当前文件之只文件名", "数值")
        RetString = System.IO.Path.GetFileNameWithoutExtension(System.IO.Path.GetRandomFileName()) & ".gif"
        RetString = strDir & "\" & strNow0_File & "_" & RetString
        Return RetString
    End Function

    ''' <summary>
    ''' Same pattern without an extension, D:\out\clip_k3j2h1gq. The directory is joined with a
    ''' backslash, so one that already ends in a backslash produces a double one.
    ''' </summary>
    Public Function Get当前文件名的随机文件名无扩展() As String
        Dim RetString As String = ""
        Dim strDir As String = Get表某行某项值(通用表, "输出目录", "数值")
        Dim strNow0_File As String = Get表某行某项值(通用表, "当前文件之只文件名", "数值")
        RetString = System.IO.Path.GetFileNameWithoutExtension(System.IO.Path.GetRandomFileName())
        RetString = strDir & "\" & strNow0_File & "_" & RetString
        Return RetString
    End Function
    ''' <summary>
    ''' Leaves out the current file name: D:\out\k3j2h1gq.
    ''' </summary>
    Public Function Get随机文件名无扩展() As String
        Dim RetString As String = ""
        Dim strDir As String = Get表某行某项值(通用表, "输出目录", "数值")
        RetString = System.IO.Path.GetFileNameWithoutExtension(System.IO.Path.GetRandomFileName())
        RetString = strDir & "\" & RetString
        Return RetString
    End Function


    ''' <summary>
    ''' ChangeExtension replaces the random name's own extension with .gif. The result is wrapped in
    ''' double quotes for a command line, e.g. "D:\out\clip_k3j2h1gq.gif".
    ''' </summary>
    Public Function Get当前文件名的随机文件名同扩展() As String
        Dim strDir As String = Get表某行某项值(通用表, "输出目录", "数值")
        Dim strNow0_File As String = Get表某行某项值(通用表, "当前文件之只文件名", "数值")
        Dim strNow0_File_Ext As String = Get表某行某项值(通用表, "当前文件之扩展名", "数值")
        Dim RandomFileName As String = System.IO.Path.GetRandomFileName()

        Dim strRandomPath As String = strDir & "\" & strNow0_File & "_" & RandomFileName
        Dim RetString As String = System.IO.Path.ChangeExtension(strRandomPath, ".gif")

        Return """" & RetString & """"
    End Function
    ''' <summary>
    ''' Returns a quoted pattern such as "D:\out\clip_%06d.jpg". The %06d is kept literally, and
    ''' Get名词的通用表达式 turns it into 000001 when it records the output path.
    ''' </summary>
    Public Function Get同名图片序列文件合集() As String
        Dim RetString As String = ""
        Dim strDir As String = Get表某行某项值(通用表, "输出目录", "数值")
        Dim strNow0_File As String = Get表某行某项值(通用表, "当前文件之只文件名", "数值")
        RetString = strDir & "\" & strNow0_File & "_%06d.jpg"
        RetString = """" & RetString & """"
        Return RetString
    End Function

    ''' <summary>
    ''' 将长片切割成等长短片，包含短片数量，从第几个短片开始，短片长度，切割片的序号
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Function Get等长切割模组() As String
        ' Both duration values must be numeric text: CInt throws on empty text, and a zero part
        ' length makes the integer division in the loop throw.
        Dim RetString As String = ""
        Dim intNow0_Time As Integer = CInt(Get表某行某项值(通用表, "F_当前文件时间总长秒值", "数值"))
        Dim intPartLength As Integer = CInt(Get表某行某项值(通用表, "F_VDP分割定长时间", "数值"))
        Dim strDir As String = Get表某行某项值(通用表, "输出目录", "数值")
        Dim strNow0_File As String = Get表某行某项值(通用表, "当前文件之只文件名", "数值")
        Dim strNow0_File_Ext As String = Get表某行某项值(通用表, "当前文件之扩展名", "数值")

        Dim strStartTime As String = ""
        Dim strPartLength As String = intPartLength.ToString
        Dim strTemJ As String = ""
        Dim strNow0_File_Full As String = strDir & "\" & strNow0_File & "_P"
        输出文件全路径 = strNow0_File_Full & "0" & strNow0_File_Ext

        ' With 25 s in total and 10 s parts, i runs from 0 to 2. That gives three segments
        ' starting at 0, 10 and 20, each written as -ss start -t 10 followed by its quoted _P{i}
        ' file name.
        For i = 0 To intNow0_Time \ intPartLength
            strStartTime = (intPartLength * i)
            strTemJ = strDir & "\" & strNow0_File & "_P" & CStr(i) & strNow0_File_Ext
            strNow0_File_Full = """" & strTemJ & """"
            strTemJ = String.Format(" -ss {0} -t {1}  {2} ", strStartTime, strPartLength, strNow0_File_Full)
            RetString = RetString & strTemJ
        Next
        Return RetString
    End Function
#End Region

#Region "设备对象的个性化内容和必有的方法，其他的每个类可能都不同"

    ''' <summary>
    ''' 为对象的循环启动，这个次要了，首先是命令执行正确
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub StartReady()
        ' Builds a new port from the stored settings on each call, so setting changes reach the
        ' port only when this runs again.
        Try
            Me.串口端口 = New SerialPort(Me.端口号, Me.波特率, Me.奇偶校验位, Me.数据位, Me.停止位)
            串口端口.Encoding = System.Text.Encoding.GetEncoding("iso-8859-1")
            串口端口.Handshake = Me.握手协议
            ' NewLine is the line ending decoded with ISO-8859-1, one character per byte, so bytes
            ' 13 10 become CR LF.
            If 行结束符 IsNot Nothing Then
                串口端口.NewLine = 串口端口.Encoding.GetString(Me.行结束符)
            End If


            AddHandler Me.串口端口.DataReceived, AddressOf Me.SerialPortDataReceived
            AddHandler Me.串口端口.PinChanged, AddressOf Me.SerialPortPinChanged
            AddHandler Me.串口端口.ErrorReceived, AddressOf Me.SerialPortErrorReceived
        Catch ex As Exception
            ' On failure the port may be left unassigned or only partly configured; the error is
            ' reported and the method returns before the Close below.
            RaiseEvent Event_Error2Master(Me, New OneMsgEventArgs(ex.ToString, "", ""))
            Return
        End Try

        ' Leaves the new port closed; StartMe opens it later, or SendCMDNow opens it on demand.
        Me.串口端口.Close()
    End Sub

    '-------------------------------------------------------------------
    Public Shared Function Bytes2String(ByVal bytArray() As Byte) As String
        ' Encoding.Default is the platform default: the system ANSI code page on .NET Framework
        ' and UTF-8 on .NET Core and later. Commands sent and data received go through it, while
        ' the port itself is set to ISO-8859-1.
        Return System.Text.Encoding.Default.GetString(bytArray)
    End Function
    Public Shared Function String2Bytes(ByVal Str As String) As Byte()
        Return System.Text.Encoding.Default.GetBytes(Str)
    End Function
    Private Sub SerialPortErrorReceived(sender As Object, e As SerialErrorReceivedEventArgs)
        RaiseEvent Event_Error2Master(Me, New OneMsgEventArgs(e.ToString, "", ""))
    End Sub
    Private Sub SerialPortPinChanged(sender As Object, e As SerialPinChangedEventArgs)
        RaiseEvent Event_Others2Master(Me, New OneMsgEventArgs(e.ToString, "", ""))
    End Sub
#End Region

End Class
