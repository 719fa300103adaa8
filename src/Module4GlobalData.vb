' Holds the program's shared state and the code that builds, loads and saves it: DSSystem, a
' DataSet of name/value tables for the system and for each worker device, and XmlDoc4UserConfig,
' an XML document of window settings. IniSourceData has to run first. It decrypts the two .dat
' files beside the executable into these objects, or rebuilds defaults through BuildANewConfig and
' BuildANewUserConfig when a file is missing or fails to load; BackUpSourceData later encrypts
' both back to the same files. BuildANewConfig registers each device as a row of
' SystemDevicesTable that names its parameter table, and that table in turn names its instruction
' table, its vocabulary table and the shared SystemConfigTable; FillMySoulFromOriginBook follows
' this chain to wire a device object. getTableData, setTableData and their 表 variants read and
' write one cell by row name, and the constants fix the table, column, row and XPath names that
' other code uses to find things.
Imports System.IO
Imports System.Security.Cryptography
Imports System.Xml
Imports System.Windows
Imports System.Windows.Controls
Imports System.Windows.Data


Public Module Module4GlobalData
    '对象系统要素设计
    Public DSSystem As New DataSet  '系统配置全都放在这里  Schema 就是系统的配置定式，数据就是配置。
    ''' <summary>
    ''' Unlike DSSystem, this field is replaced by a new document whenever BuildANewUserConfig runs,
    ''' so code that kept the old document keeps a stale one; the XPath constants below address
    ''' whatever document is current.
    ''' </summary>
    Public XmlDoc4UserConfig As New XmlDocument '工作现场，可以自保存 XmlDoc xml文档
    Public XmlDataProvider4UserConfig As XmlDataProvider '提供XmlDoc  XmlDataProvider

    ''' <summary>
    ''' BaseDirectory normally ends in a backslash; trimming it lets every path below add exactly
    ''' one, e.g. C:\App\ becomes C:\App and the user file becomes C:\App\AppUserConfig.dat.
    ''' </summary>
    Public 系统所在文件夹 As String = System.AppDomain.CurrentDomain.BaseDirectory.TrimEnd("\") '依标准配置系统所在文件夹
    Public User配置文件全路径 As String = 系统所在文件夹 + "\AppUserConfig.xml" '记录list
    ''' <summary>
    ''' The .dat paths are the encrypted stores that IniSourceData reads and BackUpSourceData
    ''' overwrites whole.
    ''' </summary>
    Public User配置文件全路径dat As String = 系统所在文件夹 + "\AppUserConfig.dat" '记录list
    Public 系统配置文件全路径 As String = 系统所在文件夹 + "\ImprinterConfig.xml" '系统的所有变量均存放于此 是一个XML文件
    Public 系统配置文件全路径dat As String = 系统所在文件夹 + "\ImprinterConfig.dat" '系统的所有变量均存放于此 是一个XML文件
    ''' <summary>
    ''' Used by CryptoMachine in both directions, so .dat files written by BackUpSourceData load
    ''' again only with the same value; when decryption or parsing throws, IniSourceData falls back
    ''' to freshly built defaults.
    ''' </summary>
    Public glob通行令 As String = "PLACEHOLDER_CONFIG_PASSPHRASE"
    Public Const User配置 As String = "AppUserConfig"
    ''' <summary>
    ''' DataSetName given to DSSystem after a load and on a rebuild.
    ''' </summary>
    Public Const 系统配置 As String = "ImprinterConfig"
    ''' <summary>
    ''' Table behind getSourceData and setSourceData, and the 通用表名 that the master and every
    ''' built-in worker point to, so all of them share its rows.
    ''' </summary>
    Public Const 系统配置表 As String = "SystemConfigTable"
    ''' <summary>
    ''' Device ID, SystemDevicesTable key and parameter-table name of the master device that
    ''' BuildANewConfig creates; glbOldBigBrother holds the same string.
    ''' </summary>
    Public Const globTheNameOfMaster As String = "CondensedTimeSpaceTX" '位面大兄弟
    Public Const 外设表 As String = "SystemDevicesTable"
    Public Const 文件扩展名表名 As String = "FileExtensionsTable"

    ''' <summary>
    ''' Stored as the 文件路径 parameter row of the ffmpeg worker in BuildTheFFmpegWorker.
    ''' </summary>
    Public 默认FF执行文件路径 As String = 系统所在文件夹 + "\Sub\ffmpeg32.dll" 'ffmpeg.exe的路径
    Public 默认解码器安装路径 As String = 系统所在文件夹 + "\Sub\K-Lite_Codec_Pack_1695_Mega.exe"
    Public 默认Help目录 As String = 系统所在文件夹 + "\Help"
    Public 默认当前目录 As String = My.Computer.FileSystem.SpecialDirectories.MyDocuments
    ''' <summary>
    ''' On a fresh config this becomes the 输出目录 row of SystemConfigTable, the first field of every
    ''' ffmpeg output-name word.
    ''' </summary>
    Public 默认保存目录 As String = My.Computer.FileSystem.SpecialDirectories.MyDocuments

    Public Const 辅助文件夹 As String = "Sub" '执行程序的子目录名
    Public Const 默认程序背景色 As String = "#FFF0F7FF" '默认的程序背景色
    ''' <summary>
    ''' Declared without New, so it is Nothing until some other code creates it; anything that adds
    ''' or looks up a cell before then would throw.
    ''' </summary>
    Public globAllCancers As Dictionary(Of String, IOneCancer)  '系统中所有的零细胞，本质上是个指令映射表，键是细胞ID，用于查找外部位面细胞，全局变量，所有其他模块会访问它，IOneCancer就是注入器零细胞

#Region "数据定义"
    '数据表定义基本段

#End Region
    Public 默认文字水印字体 As String = "Arial"

#Region "用户界面要画数据"
    Public Const glbMinV截取屏W As Double = 16 '视频截取屏的最小宽度。
    Public Const glbMinV截取屏H As Double = 16 '视频截取屏的最小高度。
#End Region

    ''' <summary>
    ''' testMe below has this signature, so it can be passed wherever a globAction4OneMsg is
    ''' expected.
    ''' </summary>
    Public Delegate Sub globAction4OneMsg(Sender As IOneCancer, OneMsg As OneMsgEventArgs)
    Public Sub testMe(Sender As IOneCancer, OneMsg As OneMsgEventArgs)
        MsgBox("is me!")

    End Sub
    ''' <summary>
    ''' Written as the 类全名 row of the CMD and serial workers' parameter tables; the ffmpeg worker
    ''' reuses the CMD class name.
    ''' </summary>
    Private Const strClsExeCMDOneTypeName As String = "Ixroza.ClsExeCMDOne" '实例化工作域。针对DOS CMD的命令执行
    Private Const strClsExeSerialPortTypeName As String = "Ixroza.ClsExeSerialPort" '实例化工作域。针对串口通信的执行域
    ''' <summary>
    ''' Type.GetType receives these names without an assembly name, so it searches only the calling
    ''' assembly and mscorlib and returns Nothing when the enum is defined anywhere else.
    ''' </summary>
    Private Const strEnumStateTypeName As String = "Ixroza.EnumState" '系统状态参数的数据类型
    Private Const strEnumActionTypeName As String = "Ixroza.EnumAction" '系统状态参数的数据类型
    Public Const strEnumTFileTypeName As String = "Ixroza.EnumTFileType" '系统处理的文件分类清单

    Public glbDefaultPicThumbUri As New Uri("pack://application:,,,/ImageFiles/GenericPicFile.png")
    Public glbDefaultVideoThumbUri As New Uri("pack://application:,,,/ImageFiles/GenericMovieFile.png")
    Public glbDefaultAudioThumbUri As New Uri("pack://application:,,,/ImageFiles/GenericAudioFile.png")
    Public glbDefaultDocThumbUri As New Uri("pack://application:,,,/ImageFiles/GenericTxtFile.png")
    Public glbDefaultOthersThumbUri As New Uri("pack://application:,,,/ImageFiles/Generic_Application.png")

    ''' <summary>
    ''' Also written, through CStr, as the "24" of the V水印FontSize row in a fresh SystemConfigTable.
    ''' </summary>
    Public Const glbFontSize4WaterMark As Double = 24 '水印字体大小

    ''' <summary>
    ''' Same string as globTheNameOfMaster; either one names the master device's row.
    ''' </summary>
    Public Const glbOldBigBrother As String = "CondensedTimeSpaceTX" '大兄弟的ID DeviceID

    ''' <summary>
    ''' Device ID of the ffmpeg worker: BuildTheFFmpegWorker writes it as that worker's DeviceName
    ''' row and as its key in SystemDevicesTable.
    ''' </summary>
    Public Const glbLittleOldBrother2ffmpeg = "Device_5kh1edgq" '帮助的BigID
    Public Const glbTaskStartSoundFilePath = "pack://application:,,,/SoundFiles/LASER.WAV"


    Public Const glbSoundOfAcceptTaskItem As String = "pack://application:,,,/SoundFiles/LASER.WAV"
    Public Const glbSoundOfFailed As String = "pack://application:,,,/SoundFiles/Donefailed.WAV"
    Public Const glbSoundOfDone As String = "pack://application:,,,/SoundFiles/CAMERA.WAV"
    ''' <summary>
    ''' The root name AppUserConofig has to match, letter for letter, the root element that
    ''' BuildANewUserConfig writes; XPath compares names exactly, so renaming only one side makes
    ''' every query on these paths find nothing.
    ''' </summary>
    Public Const glob文件信息板XPath As String = "/AppUserConofig/MainWinUI/FileInfoBoard"
    ''' <summary>
    ''' 缺省文件项 keeps its fields as 配置项 children that carry a Name attribute, while the per-type nodes
    ''' below use one child element per field; that is why only the 视频 fields get paths of their
    ''' own.
    ''' </summary>
    Public Const glob文件信息板之缺省文件信息XPath As String = "/AppUserConofig/MainWinUI/FileInfoBoard/缺省文件项"
    Public Const glob文件信息板之视频文件信息XPath As String = "/AppUserConofig/MainWinUI/FileInfoBoard/视频文件项"
    Public Const glob文件信息板之音频文件信息XPath As String = "/AppUserConofig/MainWinUI/FileInfoBoard/音频文件项"
    Public Const glob文件信息板之GIF文件信息XPath As String = "/AppUserConofig/MainWinUI/FileInfoBoard/GIF文件项"
    Public Const glob文件信息板之图片文件信息XPath As String = "/AppUserConofig/MainWinUI/FileInfoBoard/图片文件项"
    Public Const glob文件信息板之文档文件信息XPath As String = "/AppUserConofig/MainWinUI/FileInfoBoard/文档文件项"
    Public Const glob文件信息板之其他文件信息XPath As String = "/AppUserConofig/MainWinUI/FileInfoBoard/其他文件项"
    ''' <summary>
    ''' Each path selects a child element of 视频文件项 that carries a visibility attribute, as
    ''' BuildANewUserConfig writes it.
    ''' </summary>
    Public Const glob文件信息板之视频文件信息全路径XPath As String = "/AppUserConofig/MainWinUI/FileInfoBoard/视频文件项/当前文件全路径"
    Public Const glob文件信息板之视频文件信息目录XPath As String = "/AppUserConofig/MainWinUI/FileInfoBoard/视频文件项/当前文件之目录"
    Public Const glob文件信息板之视频文件信息文件名XPath As String = "/AppUserConofig/MainWinUI/FileInfoBoard/视频文件项/当前文件名"
    Public Const glob文件信息板之视频文件信息扩展名XPath As String = "/AppUserConofig/MainWinUI/FileInfoBoard/视频文件项/当前文件扩展名"
    Public Const glob文件信息板之视频文件信息带扩展名的文件名XPath As String = "/AppUserConofig/MainWinUI/FileInfoBoard/视频文件项/当前文件之带扩展名的文件名"
    Public Const glob文件信息板之视频文件信息大小XPath As String = "/AppUserConofig/MainWinUI/FileInfoBoard/视频文件项/当前文件大小"
    Public Const glob文件信息板之视频文件信息时长秒数XPath As String = "/AppUserConofig/MainWinUI/FileInfoBoard/视频文件项/时长秒数"
    Public Const glob文件信息板之视频文件信息分辨率像素高XPath As String = "/AppUserConofig/MainWinUI/FileInfoBoard/视频文件项/分辨率像素高"
    Public Const glob文件信息板之视频文件信息分辨率像素宽XPath As String = "/AppUserConofig/MainWinUI/FileInfoBoard/视频文件项/分辨率像素宽"
    Public Const glob文件信息板之视频文件信息帧率XPath As String = "/AppUserConofig/MainWinUI/FileInfoBoard/视频文件项/帧率"
    ''' <summary>
    ''' BuildANewUserConfig writes the FileListBoard and TaskManagerBar nodes these paths select.
    ''' </summary>
    Public Const glob文件列表输出端口XPath As String = "/AppUserConofig/MainWinUI/FileListBoard/OutputPorts" '输出端口设置项列表
    ''' <summary>
    ''' Attribute names on each Port element: the entry EMainScreen|联合显示屏|True becomes a Port with
    ''' Name EMainScreen, ShowName 联合显示屏 and IsChecked True.
    ''' </summary>
    Public Const glob输入端口Name As String = "Name" '输入端口设置项列表项名称
    Public Const glob输入端口IsChecked As String = "IsChecked" '输入端口设置项列表项状态  
    ''' <summary>
    ''' Each TaskManagerBar list keeps its limit as a MaxTaskNumber attribute; a fresh config sets
    ''' 10 on TasksList, InteriorTasksList and TheRunningInteriorTasks and 5 on TaskRunningList and
    ''' TaskDoneList.
    ''' </summary>
    Public Const glob内部任务列表XPath As String = "/AppUserConofig/MainWinUI/TaskManagerBar/InteriorTasksList" '任务管理器界面
    Public Const glob正在处理的内部任务列表XPath As String = "/AppUserConofig/MainWinUI/TaskManagerBar/TheRunningInteriorTasks" '任务管理器界面正在处理的内部任务列表 ，缺省10个可设置范围1-20个列表项，内部任务没有时间配额，工作是否只有它一个
    Public Const glob任务框任务列表XPath As String = "/AppUserConofig/MainWinUI/TaskManagerBar/TasksList" '任务管理器界面
    Public Const glob任务框正在处理的任务列表XPath As String = "/AppUserConofig/MainWinUI/TaskManagerBar/TaskRunningList"  '正在处理的任务
    Public Const glob任务框已完成任务列表XPath As String = "/AppUserConofig/MainWinUI/TaskManagerBar/TaskDoneList" '已完成的任务
    Public Const glob执行同步任务Operation As String = "Operation"
    Public Const glob执行同步任务Operation4Fun As String = "DoByFunction"
    Public Const glob执行同步任务Operation4Fun2PRT_SC As String = "Sub2PrintScreen"
    Public Const glob执行同步任务OutputObject As String = "OutputObject"


    ''' <summary>
    ''' Both names are also keys of the last two rows that BuildTheFFmpegWorker adds to
    ''' Worker4FF_INS.
    ''' </summary>
    Public Const glob执行同步任务Instruction As String = "DoTaskSyn" '执行同步任务指令名
    Public Const glob执行内部任务Instruction As String = "DoInterTaskSyn" '执行内部任务指令名
    Public Const glob执行同步任务ExeCode As String = "ExeCode"  '对应执行方块的 UI表示代码ExeCode
    Public Const glob执行同步任务ExeCrab As String = "ExeCrab" '对应行为方块的代号
    ''' <summary>
    ''' Same text as glob执行同步任务OutputObject, so both constants reach the same key.
    ''' </summary>
    Public Const glob执行同步任务Output As String = "OutputObject"  '同步执行的output通道
    Public Const glob执行同步任务Progress As String = "Progress" '进度，用于UI更新，已改作任务完成百分数。UI可以直接读取
    ''' <summary>
    ''' Status takes one of the three values defined below it.
    ''' </summary>
    Public Const glob执行同步任务Status As String = "Status" '当前执行状态 VBWorkingStatus.进度
    Public Const glob执行同步任务Status4Running As String = "Running" '当前执行状态 VBWorkingStatus.进度
    Public Const glob执行同步任务Status4Done As String = "Done" '当前执行状态 VBWorkingStatus.进度
    Public Const glob执行同步任务Status4Waiting As String = "Waiting" '当前执行状态 VBWorkingStatus.进度
    ''' <summary>
    ''' Kept as strings because they are spliced straight into XML attribute text by
    ''' BuildANewUserConfig.
    ''' </summary>
    Public Const glob任务栏MaxTaskNumberName As String = "MaxTaskNumber" '任务栏的最大可容纳的任务量
    Public Const glob任务栏DefaultMaxTaskNumber As String = "10" '缺省情况下，可以排队10个任务
    Public Const glob任务栏DefaultMaxOtherTaskNumber As String = "5" '缺省情况下，可以排队5个旁支任务
    ''' <summary>
    ''' A second OutputPorts list, filled with the same three Port elements as the file list's, so
    ''' the two sets of check states can differ.
    ''' </summary>
    Public Const glob任务栏输出端口XPath As String = "/AppUserConofig/MainWinUI/TaskManagerBar/OutputPorts" '任务管理器界面输出端口设置项列表

    ''' <summary>
    ''' Each value is the 名称 key of a row in Worker4FF_INS. A saved .dat keeps that table as it was
    ''' when built, so a renamed or new instruction only exists after the config is rebuilt.
    ''' </summary>
    Public Const glob转换黑白视频 = "IVideo2BlackWhite"
    Public Const glob增加音量10dB = "IAudioVolumeAdd10dB"
    Public Const glob生成视频预览图 = "I_PreviewBySecFrame"


    '各种命名常量统一
    Public Const Cst_外设名 As String = "名称"
    Public Const Cst_设备参数表名 As String = "设备参数表名"
    Public Const Cst_column_状态 As String = "状态"
    ''' <summary>
    ''' Several constants share text: 名称 is the key column of every table in this module (外设名,
    ''' column_名称, 参数属性, 指令名, 本位面名, 文件扩展名), and 数值 is the value column (column_数值, column_值). This
    ''' is what lets setTableData and Set表某行某项值 write the key through Cst_column_名称 whatever table
    ''' they receive.
    ''' </summary>
    Public Const Cst_column_名称 As String = "名称"
    Public Const Cst_column_数值 As String = "数值"
    Public Const Cst_column_备注 As String = "备注"

    Public Const Cst_UIStyleName As String = "UIStyleName"
    Public Const Cst_UIStyleName4Status As String = "UIStyleName4Status"
    Public Const Cst_InputObjName As String = "Cst_InputObjName"
    Public Const Cst_OutputObjName As String = "Cst_OutputObjName"
    Public Const Cst_InputObjTypes As String = "Cst_InputObjTypes"
    Public Const Cst_OutputObjTypes As String = "Cst_OutputObjTypes"

    Public Const Cst_类全名 As String = "ClassFullName"
    Public Const Cst_DeviceName As String = "DeviceName"
    Public Const Cst_显示名 As String = "显示名"
    Public Const Cst_备注 As String = "备注"
    Public Const Cst_上级 As String = "上级"
    Public Const Cst_同事 As String = "同事"
    Public Const Cst_下级 As String = "下级"

    Public Const Cst_row_In As String = "IN"
    Public Const Cst_row_Out As String = "OUT"

    Public Const Cst_row_OutFilePath As String = "输出文件全路径" '包括扩展名的全程路径
    ''' <summary>
    ''' Same text as Cst_column_状态 and so as the 状态 row of a parameter table.
    ''' </summary>
    Public Const Cst_CardStatus As String = "状态"
    Public Const Cst_Exceptions As String = "异常"
    Public Const Cst_PowerOnOff As String = "PowerOnOff"
    Public Const Cst_指令表名 As String = "指令表名"
    Public Const Cst_词汇表名 As String = "词汇表名"
    Public Const Cst_通用表名 As String = "通用表名"
    Public Const Cst_词汇分隔符 As String = "词汇分隔符"
    Public Const Cst_通用名分隔符 As String = "通用名分隔符"
    Public Const Cst_逻辑非符 As String = "逻辑非符"

    Public Const Cst_接收ORDER As String = "接收ORDER"
    Public Const Cst_接收DATA As String = "接收DATA"
    Public Const Cst_接收ERROR As String = "接收ERROR"
    Public Const Cst_接收OTHERS As String = "接收OTHERS"

    Public Const Cst_column_参数属性 As String = "名称"
    Public Const Cst_column_值 As String = "数值"
    Public Const Cst_column_指令名 As String = "名称"
    Public Const Cst_column_语义表达 As String = "语义表达"
    Public Const Cst_column_执行 As String = "执行"
    Public Const Cst_column_期待回应 As String = "期待回应"
    Public Const Cst_column_超时时间 As String = "超时时间"
    Public Const Cst_column_超时处理 As String = "超时处理"
    Public Const Cst_column_UIStyle As String = "UIStyle"

    Public Const Cst_column_本位面名 As String = "名称"
    Public Const Cst_column_通用名 As String = "通用名"
    Public Const Cst_column_转换格式 As String = "转换格式"
    Public Const Cst_column_设置否 As String = "设置否"
    Public Const Cst_column_词汇分隔符 As String = "词汇分隔符"
    Public Const Cst_column_通用名分隔符 As String = "通用名分隔符"
    Public Const Cst_column_逻辑非符 As String = "逻辑非符"
    ''' <summary>
    ''' Row of SystemConfigTable holding the output folder; the ffmpeg output-name words read it as
    ''' their first field.
    ''' </summary>
    Public Const Cst_Parameter_输出目录 As String = "输出目录"
    Public Const Cst_column_文件扩展名 As String = "名称"
    Public Const Cst_column_用户类型标签 As String = "用户类型"
    Public Const Cst_column_系统类型标签 As String = "系统类型"

    ''' <summary>
    ''' These repeat the four 接收 strings above, so either set names the same parameter rows; in the
    ''' ffmpeg worker three of those rows hold the names of window actions.
    ''' </summary>
    Public Const Cst_row_Action4Data As String = "接收DATA"
    Public Const Cst_row_Action4Error As String = "接收ERROR"
    Public Const Cst_row_Action4Others As String = "接收OTHERS"
    Public Const Cst_row_Action4Order As String = "接收ORDER"

    '----------------------------------------------------------------------------------------------------------

    Public Function EnCryptoFile2File(InFileName As String, OutFileName As String, sAlgorithm As SymmetricAlgorithm) '用对称算法加密文件输出到文件
        ' Encrypts a whole file with sAlgorithm's current Key and IV and writes only the
        ' ciphertext, so decryption needs the same Key and IV that the caller set. Returns 1 on
        ' success and 0 if encryption or the write throws. The input is read into one in-memory
        ' buffer sized from the stream's Length.
        Dim s1 As FileStream = New FileStream(InFileName, FileMode.Open, FileAccess.Read)
        Dim FileBuffer As Byte() = New Byte(s1.Length - 1) {}
        s1.Read(FileBuffer, 0, FileBuffer.Length)
        s1.Flush()
        s1.Close()

        Dim ms As MemoryStream = New MemoryStream
        ' The CryptoStream writes ciphertext into ms, and ms holds the complete result only after
        ' FlushFinalBlock.
        Dim cs As CryptoStream = New CryptoStream(ms, sAlgorithm.CreateEncryptor(), CryptoStreamMode.Write)
        Dim afile As FileStream = Nothing
        Try
            cs.Write(FileBuffer, 0, FileBuffer.Length)
            ' FlushFinalBlock pads and writes the last block; without it the tail would be missing
            ' from ms.ToArray and the output could not be decrypted.
            cs.FlushFinalBlock()
            ' FileMode.Create truncates an existing output file, and the file is opened only after
            ' encryption has succeeded, so a failure in cs.Write leaves an existing output
            ' untouched.
            afile = New FileStream(OutFileName, FileMode.Create, FileAccess.Write)
            Dim bw As BinaryWriter = New BinaryWriter(afile)
            bw.Write(ms.ToArray)
            ms.Flush()
            bw.Close()
            ms.Close()
            cs.Close()
        Catch ex As Exception
            ' Returning 0 still runs the Finally block, which closes the output file if it was
            ' opened and closes the crypto stream.
            Return 0
        Finally
            If afile IsNot Nothing Then afile.Close()
            cs.Close()
        End Try
        Return 1


    End Function

    ''' <summary>
    ''' Wires a device object to its tables by following the name chain in DSSystem: row strID of
    ''' SystemDevicesTable gives the parameter table, whose 指令表名, 词汇表名 and 通用表名 rows give the other
    ''' three. For HardAndBraveWorker4CMD on a fresh config this yields Worker4CMD_Parameters,
    ''' Worker4CMD_INS, Worker4CMD_WDS and SystemConfigTable. ID and 显示名 come from the parameter
    ''' table's DeviceName and 显示名 rows, not from strID.
    ''' </summary>
    Public Sub FillMySoulFromOriginBook(ByRef IOne As IOneCancer, strID As String)
        Dim strDeviceParameters参数属性表名 As String = getTableData(外设表, strID, Cst_设备参数表名)

        ' Assigns the DataTable object held by DSSystem, so changes the device makes are changes
        ' to DSSystem and are saved by BackUpSourceData.
        IOne.参数属性表 = DSSystem.Tables(strDeviceParameters参数属性表名)

        ' These lookups go back to DSSystem through 参数属性表.TableName, so they have to follow the
        ' assignment above; a missing row yields Nothing in place of a table name.
        Dim str指令表名 As String = getTableData(IOne.参数属性表.TableName, Cst_指令表名, "数值")
        Dim str词汇表名 As String = getTableData(IOne.参数属性表.TableName, Cst_词汇表名, "数值")
        Dim str通用表名 As String = getTableData(IOne.参数属性表.TableName, Cst_通用表名, "数值")

        IOne.指令表 = DSSystem.Tables(str指令表名)
        IOne.词汇表 = DSSystem.Tables(str词汇表名)
        IOne.通用表 = DSSystem.Tables(str通用表名)
        IOne.ID = getTableData(IOne.参数属性表.TableName, Cst_DeviceName, "数值") '引用ID

        IOne.显示名 = getTableData(IOne.参数属性表.TableName, Cst_显示名, "数值") '显示名

    End Sub
    ''' <summary>
    ''' Builds a parameter table with a 名称 key column and a 数值 value column, plus one row per
    ''' standard parameter; every value is empty except 状态 "0" and PowerOnOff "False". The same
    ''' names also go into the table's ExtendedProperties, which, unlike the rows, have no 异常 entry.
    ''' </summary>
    Public Function BuildEmptyDefaultParametersTable(参数属性表名 As String) As DataTable '装配一个空的 默认参数属性表   参数属性表 
        Dim dt As DataTable = New DataTable(参数属性表名)
        dt.ExtendedProperties.Add(Cst_类全名, "") '同位性的“类”文件位置
        dt.ExtendedProperties.Add(Cst_DeviceName, "") '生命体的唯一标识
        dt.ExtendedProperties.Add(Cst_显示名, "") '生命中的显示名
        dt.ExtendedProperties.Add(Cst_指令表名, "") '本身行为（主动，被动，可以就是种属特性）
        dt.ExtendedProperties.Add(Cst_词汇表名, "") '生命体世界观
        dt.ExtendedProperties.Add(Cst_通用表名, "") '能够对外沟通的通用词汇
        dt.ExtendedProperties.Add(Cst_备注, "") '记录自己的事情
        dt.ExtendedProperties.Add(Cst_上级, Nothing) '上级生命体标识代码
        dt.ExtendedProperties.Add(Cst_同事, Nothing) '同事生命体标识代码
        dt.ExtendedProperties.Add(Cst_下级, Nothing) '下级生命体标识代码
        dt.ExtendedProperties.Add(Cst_CardStatus, Nothing) '生命体出现危机情况，供上级调整的一个状态信息
        dt.ExtendedProperties.Add(Cst_PowerOnOff, "False") '工作心情，表示是否工作的（自私的），短暂的，需要访问器自己处理。“停机”状态的设置，，只能提供“停机”，“系统重起”，“待命线程”，
        dt.ExtendedProperties.Add(Cst_接收ORDER, Nothing) '主动接受指令
        dt.ExtendedProperties.Add(Cst_接收DATA, Nothing) '被动接受指令
        dt.ExtendedProperties.Add(Cst_接收ERROR, Nothing) '返回错误
        dt.ExtendedProperties.Add(Cst_接收OTHERS, Nothing)

        Dim dc1 As DataColumn = New DataColumn(Cst_column_参数属性, Type.GetType("System.String"))
        Dim dc2 As DataColumn = New DataColumn(Cst_column_值, Type.GetType("System.String"))


        dt.Columns.Add(dc1)
        dt.Columns.Add(dc2)

        Dim pk1(1) As DataColumn
        pk1(0) = dc1
        ' With 名称 as primary key, Rows.Find looks rows up by name, and adding a second row with
        ' the same name is refused with a ConstraintException.
        dt.PrimaryKey = pk1 '设置主键

        ' Rows are added in this order but always read by name, so the order matters only for
        ' display.
        CreateNewRow4ParametersTable(dt, Cst_类全名, "") '同位性的“类”文件位置
        CreateNewRow4ParametersTable(dt, Cst_DeviceName, "")
        CreateNewRow4ParametersTable(dt, Cst_显示名, "")
        CreateNewRow4ParametersTable(dt, Cst_指令表名, "")
        CreateNewRow4ParametersTable(dt, Cst_词汇表名, "")
        CreateNewRow4ParametersTable(dt, Cst_通用表名, "")
        CreateNewRow4ParametersTable(dt, Cst_备注, "")
        CreateNewRow4ParametersTable(dt, Cst_上级, "")
        CreateNewRow4ParametersTable(dt, Cst_同事, "")
        CreateNewRow4ParametersTable(dt, Cst_下级, "")
        CreateNewRow4ParametersTable(dt, Cst_CardStatus, "0")
        CreateNewRow4ParametersTable(dt, Cst_Exceptions, "") '系统异常
        CreateNewRow4ParametersTable(dt, Cst_PowerOnOff, "False")

        CreateNewRow4ParametersTable(dt, Cst_接收ORDER, "")
        CreateNewRow4ParametersTable(dt, Cst_接收DATA, "")
        CreateNewRow4ParametersTable(dt, Cst_接收ERROR, "")
        CreateNewRow4ParametersTable(dt, Cst_接收OTHERS, "")

        Return dt

    End Function

    ''' <summary>
    ''' Appends one row. Because 名称 is the primary key, a name that is already present throws a
    ''' ConstraintException, which this method does not catch.
    ''' </summary>
    Public Sub CreateNewRow4ParametersTable(T参数属性表 As DataTable, T属性 As String, T值 As String)
        Dim dr As DataRow
        dr = T参数属性表.NewRow
        dr(Cst_column_参数属性) = T属性
        dr(Cst_column_值) = T值
        T参数属性表.Rows.Add(dr)
    End Sub

    ''' <summary>
    ''' Builds an instruction table keyed by 名称 whose 语义表达 holds a "+"-joined list of vocabulary
    ''' words, with the separator also recorded on the column. It is seeded with 激活, 启动 and 关闭 rows
    ''' that have no expression and no action.
    ''' </summary>
    Public Function BuildEmptyDefaultInstructionTable(指令表名 As String) As DataTable '装配一个空的 默认指令表   外设层指令名、语义表达，工作域指令名
        Dim dt As DataTable = New DataTable(指令表名)

        Dim dc1 As DataColumn = New DataColumn(Cst_column_名称, Type.GetType("System.String"))

        Dim dc2 As DataColumn = New DataColumn(Cst_column_语义表达, Type.GetType("System.String"))
        dc2.ExtendedProperties.Add(Cst_词汇分隔符, "+")

        ' 执行 and 超时处理 take their type from the EnumAction name, which is resolved when the table
        ' is built.
        Dim dc3 As DataColumn = New DataColumn(Cst_column_执行, Type.GetType(strEnumActionTypeName))
        Dim dcn As DataColumn = New DataColumn(Cst_column_备注, Type.GetType("System.String"))
        Dim dc4 As DataColumn = New DataColumn(Cst_column_期待回应, Type.GetType("System.String"))
        Dim dc5 As DataColumn = New DataColumn(Cst_column_超时时间, Type.GetType("System.String"))
        Dim dc6 As DataColumn = New DataColumn(Cst_column_超时处理, Type.GetType(strEnumActionTypeName))
        Dim dc7 As DataColumn = New DataColumn(Cst_column_UIStyle, Type.GetType("System.String"))


        dt.Columns.Add(dc1)
        dt.Columns.Add(dc2)
        dt.Columns.Add(dc3)
        dt.Columns.Add(dcn)
        dt.Columns.Add(dc4)
        dt.Columns.Add(dc5)
        dt.Columns.Add(dc6)
        dt.Columns.Add(dc7)


        Dim pk1(1) As DataColumn

        pk1(0) = dc1

        dt.PrimaryKey = pk1 '设置主键
        Dim dr As DataRow
        dr = dt.NewRow()
        dr(Cst_column_名称) = "激活"
        dr(Cst_column_语义表达) = ""
        ' DBNull marks the action as unset, so readers of 执行 have to expect it.
        dr(Cst_column_执行) = DBNull.Value
        dt.Rows.Add(dr)
        dr = dt.NewRow()
        dr(Cst_column_名称) = "启动"
        dr(Cst_column_语义表达) = ""
        dr(Cst_column_执行) = DBNull.Value
        dt.Rows.Add(dr)
        dr = dt.NewRow()
        dr(Cst_column_名称) = "关闭"
        dr(Cst_column_语义表达) = ""
        dr(Cst_column_执行) = DBNull.Value
        dt.Rows.Add(dr)

        Return dt

    End Function

    ''' <summary>
    ''' Builds the empty vocabulary table. Each row maps a word in 名称 to "+"-joined config row names
    ''' in 通用名, a format in 转换格式 and a condition row in 设置否; the separators are stored in the
    ''' columns' ExtendedProperties.
    ''' </summary>
    Public Function BuildEmptyDefaultDescribeTable(位面概念表名 As String) As DataTable '装配一个空的 默认概念表

        Dim dt As DataTable = New DataTable(位面概念表名)

        Dim dc1 As DataColumn = New DataColumn(Cst_column_名称, Type.GetType("System.String"))

        Dim dcEN As DataColumn = New DataColumn(Cst_column_通用名, Type.GetType("System.String"))
        dcEN.ExtendedProperties.Add(Cst_通用名分隔符, "+")

        Dim dc21 As DataColumn = New DataColumn(Cst_column_转换格式, Type.GetType("System.String"))

        Dim dc22 As DataColumn = New DataColumn(Cst_column_设置否, Type.GetType("System.String"))
        dc22.ExtendedProperties.Add(Cst_逻辑非符, "-")
        Dim dcn As DataColumn = New DataColumn(Cst_column_备注, Type.GetType("System.String"))

        Dim dc7 As DataColumn = New DataColumn(Cst_column_UIStyle, Type.GetType("System.String"))


        dt.Columns.Add(dc1)
        dt.Columns.Add(dcEN)
        dt.Columns.Add(dc21)
        dt.Columns.Add(dc22)
        dt.Columns.Add(dcn)
        dt.Columns.Add(dc7)

        Dim pk1(1) As DataColumn

        pk1(0) = dc1

        dt.PrimaryKey = pk1 '设置主键

        Return dt

    End Function

    ''' <summary>
    ''' SystemDevicesTable holds one row per device, keyed by its ID in 名称, with 设备参数表名 naming its
    ''' parameter table; BuildANewConfig leaves 状态 and 异常 empty.
    ''' </summary>
    Public Function BuildANewEmptySysDevicesTable(外设表名 As String) As DataTable '外设清单
        Dim dt As DataTable = New DataTable(外设表名)

        Dim dc1 As DataColumn = New DataColumn(Cst_column_名称, Type.GetType("System.String"))
        Dim dc2 As DataColumn = New DataColumn(Cst_显示名, Type.GetType("System.String"))
        Dim dc3 As DataColumn = New DataColumn(Cst_设备参数表名, Type.GetType("System.String"))

        Dim dc4 As DataColumn = New DataColumn(Cst_column_状态, Type.GetType("System.String")) '外设的状态 开机关机

        Dim dc5 As DataColumn = New DataColumn(Cst_Exceptions, Type.GetType("System.String")) '警报文字

        dt.Columns.Add(dc1)
        dt.Columns.Add(dc2)
        dt.Columns.Add(dc3)
        dt.Columns.Add(dc4)
        dt.Columns.Add(dc5)


        Dim pk1(1) As DataColumn
        pk1(0) = dc1
        dt.PrimaryKey = pk1 '设置主键

        Return dt

    End Function
    ''' <summary>
    ''' Builds SystemConfigTable with its default rows. Every value is stored as a string and parsed
    ''' by whoever reads it, and BuildANewConfig appends more rows through SetTableRows once this
    ''' table is in DSSystem.
    ''' </summary>
    Private Function BuildANewSysCFGTable(系统配置表名 As String) As DataTable
        Dim dt As DataTable = New DataTable(系统配置表名)

        Dim dc1 As DataColumn = New DataColumn(Cst_column_名称, Type.GetType("System.String"))
        Dim dc2 As DataColumn = New DataColumn(Cst_column_数值, Type.GetType("System.String"))
        ' No type is given, so this column defaults to String like the other two.
        Dim dc3 As DataColumn = New DataColumn(Cst_column_备注)

        dt.Columns.Add(dc1)
        dt.Columns.Add(dc2)
        dt.Columns.Add(dc3)

        Dim pk1(1) As DataColumn
        pk1(0) = dc1

        dt.PrimaryKey = pk1 '设置主键

        Dim dr As DataRow
        ' Stays empty, so a fresh config has no image watermark file.
        Dim 默认水印文件 As String = ""
        dr = dt.NewRow
        ' The five current-file rows start empty and describe one file five ways: full path,
        ' folder, name with extension, bare name and extension.
        dr(Cst_column_名称) = "当前文件之全路径名"
        dr(Cst_column_数值) = ""
        dr(Cst_column_备注) = "当前使用的文件全路径"
        dt.Rows.Add(dr)
        dr = dt.NewRow
        dr(Cst_column_名称) = "当前文件之目录"
        dr(Cst_column_数值) = ""
        dr(Cst_column_备注) = "当前使用文件的所在目录"
        dt.Rows.Add(dr)

        dr = dt.NewRow
        dr(Cst_column_名称) = "当前文件之带扩展名的文件名"
        dr(Cst_column_数值) = ""
        dr(Cst_column_备注) = "当前使用文件的文件名，只去掉目录"
        dt.Rows.Add(dr)

        dr = dt.NewRow
        dr(Cst_column_名称) = "当前文件之只文件名"
        dr(Cst_column_数值) = ""
        dr(Cst_column_备注) = "当前使用文件的文件名，去掉目录和扩展名后缀"
        dt.Rows.Add(dr)

        dr = dt.NewRow
        dr(Cst_column_名称) = "当前文件之扩展名"
        dr(Cst_column_数值) = ""
        dr(Cst_column_备注) = "当前使用文件的扩展名后缀"
        dt.Rows.Add(dr)
        dr = dt.NewRow
        dr(Cst_column_名称) = "当前图片类型"
        dr(Cst_column_数值) = "63"
        dr(Cst_column_备注) = ""
        dt.Rows.Add(dr)

        dr = dt.NewRow
        dr(Cst_column_名称) = "当前图片是gif"
        dr(Cst_column_数值) = "False"
        dr(Cst_column_备注) = ""
        dt.Rows.Add(dr)
        dr = dt.NewRow
        ' Same colour string as 默认程序背景色, an ARGB hex value with alpha first.
        dr(Cst_column_名称) = "Background"
        dr(Cst_column_数值) = 默认程序背景色
        dr(Cst_column_备注) = "系统的背景颜色/图片"
        dt.Rows.Add(dr)

        ' Opacities here are fractions where 1 means fully opaque.
        dr = dt.NewRow
        dr(Cst_column_名称) = "CfgOpacity"
        dr(Cst_column_数值) = "0.9" '自己的透明
        dr(Cst_column_备注) = "自己透明度"
        dt.Rows.Add(dr)

        dr = dt.NewRow
        dr(Cst_column_名称) = "MidOpacity"
        dr(Cst_column_数值) = "0.8" '中控的透明度
        dr(Cst_column_备注) = "中控透明度"
        dt.Rows.Add(dr)

        dr = dt.NewRow
        dr(Cst_column_名称) = "DirOpacity"
        dr(Cst_column_数值) = "1"
        dr(Cst_column_备注) = "目录缩放"
        dt.Rows.Add(dr)

        dr = dt.NewRow
        dr(Cst_column_名称) = "CtrBoardbnlStatus"
        dr(Cst_column_数值) = "0"
        dr(Cst_column_备注) = "ChkBox"
        dt.Rows.Add(dr)


        dr = dt.NewRow
        dr(Cst_column_名称) = "BGMusicVolume"
        dr(Cst_column_数值) = "0.6"
        dr(Cst_column_备注) = "背景音乐音量"
        dt.Rows.Add(dr)
        dr = dt.NewRow
        dr(Cst_column_名称) = "BGMusicPlayMode"
        dr(Cst_column_数值) = "0"
        dr(Cst_column_备注) = "背景音乐播放模式0，单曲循环，1，顺序循环，3，顺序"
        dt.Rows.Add(dr)
        '所有的水印都会处理
        dr = dt.NewRow
        dr(Cst_column_名称) = "LogoLocAbs"
        dr(Cst_column_数值) = "1"
        dr(Cst_column_备注) = "水印定位为绝对方式"
        dt.Rows.Add(dr)
        dr = dt.NewRow
        dr(Cst_column_名称) = "LogoLocRel"
        dr(Cst_column_数值) = "1"
        dr(Cst_column_备注) = "水印定位为相对方式"
        dt.Rows.Add(dr)

        dr = dt.NewRow
        ' The canvas size starts at 0 and both canvas scales at 1, so until a size is written, a
        ' value scaled by them equals the unscaled one.
        dr(Cst_column_名称) = "CanvasWidth"
        dr(Cst_column_数值) = "0"
        dr(Cst_column_备注) = "水印编辑平台宽"
        dt.Rows.Add(dr)
        dr = dt.NewRow
        dr(Cst_column_名称) = "CanvasHeight"
        dr(Cst_column_数值) = "0"
        dr(Cst_column_备注) = "水印编辑平台高"
        dt.Rows.Add(dr)

        dr = dt.NewRow
        dr(Cst_column_名称) = "Scale4Canvas"
        dr(Cst_column_数值) = "1"
        dr(Cst_column_备注) = "图片相对于编辑平台宽的缩放率"
        dt.Rows.Add(dr)
        dr = dt.NewRow
        dr(Cst_column_名称) = "Scale4Canvas4H"
        dr(Cst_column_数值) = "1"
        dr(Cst_column_备注) = "图片相对于编辑平台高的宽缩放率"
        dt.Rows.Add(dr)
        dr = dt.NewRow
        dr(Cst_column_名称) = "FB_选择图片水印"
        dr(Cst_column_数值) = "False"
        dr(Cst_column_备注) = "勾选图片水印"
        dt.Rows.Add(dr)
        dr = dt.NewRow
        dr(Cst_column_名称) = "FB_选择文字水印"
        dr(Cst_column_数值) = "False"
        dr(Cst_column_备注) = "勾选文字水印"
        dt.Rows.Add(dr)
        dr = dt.NewRow
        dr(Cst_column_名称) = "F_图片水印专用文件名"
        dr(Cst_column_数值) = 默认水印文件
        dr(Cst_column_备注) = "F_图片水印专用文件名"
        dt.Rows.Add(dr)

        dr = dt.NewRow
        dr(Cst_column_名称) = "Opacity4Img"
        dr(Cst_column_数值) = "1"
        dr(Cst_column_备注) = "透明度"
        dt.Rows.Add(dr)

        dr = dt.NewRow
        dr(Cst_column_名称) = "Rotate4Img"
        dr(Cst_column_数值) = "0"
        dr(Cst_column_备注) = "旋转角度"
        dt.Rows.Add(dr)
        dr = dt.NewRow
        dr(Cst_column_名称) = "ImgRocCenterX"
        dr(Cst_column_数值) = "0"
        dr(Cst_column_备注) = "旋转中心坐标x"
        dt.Rows.Add(dr)
        dr = dt.NewRow
        dr(Cst_column_名称) = "ImgRocCenterY"
        dr(Cst_column_数值) = "0"
        dr(Cst_column_备注) = "旋转中心坐标y"
        dt.Rows.Add(dr)

        dr = dt.NewRow
        dr(Cst_column_名称) = "Scale4Img"
        dr(Cst_column_数值) = "1"
        dr(Cst_column_备注) = "缩放倍数"
        dt.Rows.Add(dr)
        dr = dt.NewRow
        dr(Cst_column_名称) = "X4Img"
        dr(Cst_column_数值) = "3"
        dr(Cst_column_备注) = "左上角坐标x"
        dt.Rows.Add(dr)
        dr = dt.NewRow
        dr(Cst_column_名称) = "Y4Img"
        dr(Cst_column_数值) = "3"
        dr(Cst_column_备注) = "左上角坐标y"
        dt.Rows.Add(dr)

        dr = dt.NewRow
        ' F_TxtLogo and TxtLogo start with the same text but are separate rows and change
        ' independently.
        dr(Cst_column_名称) = "F_TxtLogo"
        dr(Cst_column_数值) = "旺财pet"
        dr(Cst_column_备注) = "水印的文字"
        dt.Rows.Add(dr)
        dr = dt.NewRow
        dr(Cst_column_名称) = "TxtLogo"
        dr(Cst_column_数值) = "旺财pet"
        dr(Cst_column_备注) = "水印的文字"
        dt.Rows.Add(dr)
        dr = dt.NewRow
        dr(Cst_column_名称) = "Opacity4Txt"
        dr(Cst_column_数值) = "1"
        dr(Cst_column_备注) = "透明度"
        dt.Rows.Add(dr)
        dr = dt.NewRow
        dr(Cst_column_名称) = "Rotate4Txt"
        dr(Cst_column_数值) = "0"
        dr(Cst_column_备注) = "旋转角度"
        dt.Rows.Add(dr)
        dr = dt.NewRow
        dr(Cst_column_名称) = "TxtRocCenterX"
        dr(Cst_column_数值) = "0"
        dr(Cst_column_备注) = "旋转中心坐标x"
        dt.Rows.Add(dr)
        dr = dt.NewRow
        dr(Cst_column_名称) = "TxtRocCenterY"
        dr(Cst_column_数值) = "0"
        dr(Cst_column_备注) = "旋转中心坐标y"
        dt.Rows.Add(dr)
        dr = dt.NewRow
        dr(Cst_column_名称) = "Scale4Txt"
        dr(Cst_column_数值) = "1"
        dr(Cst_column_备注) = "缩放倍数"
        dt.Rows.Add(dr)
        dr = dt.NewRow
        dr(Cst_column_名称) = "X4Txt"
        dr(Cst_column_数值) = "3"
        dr(Cst_column_备注) = "左上角坐标x"
        dt.Rows.Add(dr)
        dr = dt.NewRow
        dr(Cst_column_名称) = "Y4Txt"
        dr(Cst_column_数值) = "1"
        dr(Cst_column_备注) = "左上角坐标y"
        dt.Rows.Add(dr)

        dr = dt.NewRow
        dr(Cst_column_名称) = "Color4Txt"
        dr(Cst_column_数值) = "#FFFFFF00"
        dr(Cst_column_备注) = "色彩"
        dt.Rows.Add(dr)

        dr = dt.NewRow
        dr(Cst_column_名称) = "FontFamily4Txt"
        dr(Cst_column_数值) = "宋体"
        dr(Cst_column_备注) = "字体"
        dt.Rows.Add(dr)

        dr = dt.NewRow
        dr(Cst_column_名称) = "FontFontSize"
        dr(Cst_column_数值) = "12"
        dr(Cst_column_备注) = "字体大小"
        dt.Rows.Add(dr)

        dr = dt.NewRow
        dr(Cst_column_名称) = "FontStyle4Txt"
        dr(Cst_column_数值) = ""
        dr(Cst_column_备注) = "样式"
        dt.Rows.Add(dr)

        dr = dt.NewRow
        dr(Cst_column_名称) = "FontWeight4Txt"
        dr(Cst_column_数值) = ""
        dr(Cst_column_备注) = "笔画密度"
        dt.Rows.Add(dr)
        dr = dt.NewRow
        dr(Cst_column_名称) = "F_FontFontSize_Fix"
        dr(Cst_column_数值) = "22.361"
        dr(Cst_column_备注) = "字体"
        dt.Rows.Add(dr)
        dr = dt.NewRow
        dr(Cst_column_名称) = "F_FontFontScale"
        dr(Cst_column_数值) = "1"
        dr(Cst_column_备注) = "字体"
        dt.Rows.Add(dr)
        dr = dt.NewRow
        dr(Cst_column_名称) = "F_Opacity4Txt"
        dr(Cst_column_数值) = "1"
        dr(Cst_column_备注) = "字体"
        dt.Rows.Add(dr)
        dr = dt.NewRow
        dr(Cst_column_名称) = "F_Color4Txt"
        dr(Cst_column_数值) = "#FFFFFF00"
        dr(Cst_column_备注) = "色彩"
        dt.Rows.Add(dr)
        dr = dt.NewRow
        dr(Cst_column_名称) = "F_FSColorTxt"
        dr(Cst_column_数值) = "#FFFF00FF"
        dr(Cst_column_备注) = "色彩"
        dt.Rows.Add(dr)
        dr = dt.NewRow
        dr(Cst_column_名称) = "截取遮罩O"
        dr(Cst_column_数值) = "0.9"
        dr(Cst_column_备注) = ""
        dt.Rows.Add(dr)
        dr = dt.NewRow
        dr(Cst_column_名称) = "时间区点击扩展"
        dr(Cst_column_数值) = "False"
        dr(Cst_column_备注) = ""
        dt.Rows.Add(dr)
        dr = dt.NewRow
        dr(Cst_column_名称) = "处理区点击扩展"
        dr(Cst_column_数值) = "False"
        dr(Cst_column_备注) = ""
        dt.Rows.Add(dr)
        dr = dt.NewRow
        dr(Cst_column_名称) = "不显示范围坐标"
        dr(Cst_column_数值) = "False"
        dr(Cst_column_备注) = ""
        dt.Rows.Add(dr)
        dr = dt.NewRow
        dr(Cst_column_名称) = "不显示时间区"
        dr(Cst_column_数值) = "False"
        dr(Cst_column_备注) = ""
        dt.Rows.Add(dr)
        dr = dt.NewRow
        dr(Cst_column_名称) = "不显示时间点微调"
        dr(Cst_column_数值) = "False"
        dr(Cst_column_备注) = ""
        dt.Rows.Add(dr)
        dr = dt.NewRow
        ' Flags throughout this table are the strings True and False.
        dr(Cst_column_名称) = "定长模式"
        dr(Cst_column_数值) = "True"
        dr(Cst_column_备注) = ""
        dt.Rows.Add(dr)
        dr = dt.NewRow
        dr(Cst_column_名称) = "全幅模式"
        dr(Cst_column_数值) = "True"
        dr(Cst_column_备注) = ""
        dt.Rows.Add(dr)
        dr = dt.NewRow
        dr(Cst_column_名称) = "F_开始时间"
        dr(Cst_column_数值) = ""
        dr(Cst_column_备注) = "要截取的视音频开始时间点"
        dt.Rows.Add(dr)
        dr = dt.NewRow
        dr(Cst_column_名称) = "F_结束时间"
        dr(Cst_column_数值) = ""
        dr(Cst_column_备注) = "要截取的视音频结束时间点"
        dt.Rows.Add(dr)
        dr = dt.NewRow
        dr(Cst_column_名称) = "F_时长"
        dr(Cst_column_数值) = ""
        dr(Cst_column_备注) = "要截取的视音频时长"
        dt.Rows.Add(dr)
        dr = dt.NewRow
        dr(Cst_column_名称) = "GIF_fps值"
        dr(Cst_column_数值) = ""
        dr(Cst_column_备注) = ""
        dt.Rows.Add(dr)

        dr = dt.NewRow
        dr(Cst_column_名称) = "GIF_范围"
        dr(Cst_column_数值) = ""
        dr(Cst_column_备注) = ""
        dt.Rows.Add(dr)

        dr = dt.NewRow
        dr(Cst_column_名称) = "GIF_高清"
        dr(Cst_column_数值) = ""
        dr(Cst_column_备注) = ""
        dt.Rows.Add(dr)

        dr = dt.NewRow
        dr(Cst_column_名称) = "PIC_只提取关键帧"
        dr(Cst_column_数值) = ""
        dr(Cst_column_备注) = ""
        dt.Rows.Add(dr)

        dr = dt.NewRow
        dr(Cst_column_名称) = "F_AUD视转音输出格式"
        dr(Cst_column_数值) = ""
        dr(Cst_column_备注) = ""
        dt.Rows.Add(dr)

        dr = dt.NewRow
        dr(Cst_column_名称) = "F_绿屏文件之全路径名"
        dr(Cst_column_数值) = ""
        dr(Cst_column_备注) = ""
        dt.Rows.Add(dr)
        dr = dt.NewRow
        dr(Cst_column_名称) = "F_绿屏文件之专用全路径名"
        dr(Cst_column_数值) = ""
        dr(Cst_column_备注) = ""
        dt.Rows.Add(dr)

        dr = dt.NewRow
        dr(Cst_column_名称) = "F_Color4VideoOparity"
        dr(Cst_column_数值) = ""
        dr(Cst_column_备注) = ""
        dt.Rows.Add(dr)
        dr = dt.NewRow
        dr(Cst_column_名称) = "F_FSColor4VideoOparity"
        dr(Cst_column_数值) = ""
        dr(Cst_column_备注) = ""
        dt.Rows.Add(dr)
        dr = dt.NewRow
        dr(Cst_column_名称) = "F_VideoSimilarity"
        dr(Cst_column_数值) = "0.1"
        dr(Cst_column_备注) = ""
        dt.Rows.Add(dr)
        dr = dt.NewRow
        dr(Cst_column_名称) = "F_VideoBlend"
        dr(Cst_column_数值) = "0.2"
        dr(Cst_column_备注) = ""
        dt.Rows.Add(dr)

        dr = dt.NewRow
        dr(Cst_column_名称) = "F_Color4PicOparity"
        dr(Cst_column_数值) = ""
        dr(Cst_column_备注) = ""
        dt.Rows.Add(dr)
        dr = dt.NewRow
        dr(Cst_column_名称) = "F_FSColor4PicOparity"
        dr(Cst_column_数值) = ""
        dr(Cst_column_备注) = ""
        dt.Rows.Add(dr)
        dr = dt.NewRow
        dr(Cst_column_名称) = "F_PicSimilarity"
        dr(Cst_column_数值) = "0.1"
        dr(Cst_column_备注) = ""
        dt.Rows.Add(dr)
        dr = dt.NewRow
        dr(Cst_column_名称) = "F_PicBlend"
        dr(Cst_column_数值) = "0.2"
        dr(Cst_column_备注) = ""
        dt.Rows.Add(dr)
        ' The V显示区 rows hold the display area's position (0, 0), its scales (1) and its rotation
        ' (0).
        dr = dt.NewRow '计划要保存的用户记录不用再改 暂时没有计划保存用户的，可以用
        dr(Cst_column_名称) = "V显示区坐标X"
        dr(Cst_column_数值) = "0"
        dr(Cst_column_备注) = ""
        dt.Rows.Add(dr)
        dr = dt.NewRow '计划要保存的用户记录不用再改
        dr(Cst_column_名称) = "V显示区坐标Y"
        dr(Cst_column_数值) = "0"
        dr(Cst_column_备注) = ""
        dt.Rows.Add(dr)
        dr = dt.NewRow '计划要保存的用户记录不用再改
        dr(Cst_column_名称) = "V显示区X缩放"
        dr(Cst_column_数值) = "1"
        dr(Cst_column_备注) = ""
        dt.Rows.Add(dr)
        dr = dt.NewRow '计划要保存的用户记录不用再改
        dr(Cst_column_名称) = "V显示区Y缩放"
        dr(Cst_column_数值) = "1"
        dr(Cst_column_备注) = ""
        dt.Rows.Add(dr)
        dr = dt.NewRow '计划要保存的用户记录不用再改
        dr(Cst_column_名称) = "V显示区旋转角度"
        dr(Cst_column_数值) = "0"
        dr(Cst_column_备注) = ""
        dt.Rows.Add(dr)

        Return dt
    End Function


#Region "表数据读写 的 全局的函数"
    ''' <summary>
    ''' Reads the 数值 cell of a SystemConfigTable row; on a fresh config getSourceData("CfgOpacity")
    ''' returns "0.9", and an unknown name returns Nothing.
    ''' </summary>
    Public Function getSourceData(KeyName As String) As String '系统参数表变量读取函数

        Return getTableData(系统配置表, KeyName, "数值")

    End Function

    ''' <summary>
    ''' Writes the 数值 cell, adding the row when the name is new; returns "1" on success and Nothing
    ''' on any failure.
    ''' </summary>
    Public Function setSourceData(KeyName As String, strValue As String) As String
        Return setTableData(系统配置表, KeyName, "数值", strValue)

    End Function
    ''' <summary>
    ''' Finds a row by primary key and returns one cell as a String. Every failure returns Nothing:
    ''' a missing table (Tables gives Nothing and the Find call throws), a missing row, a missing
    ''' column or a cell that will not convert, so callers cannot tell these cases apart.
    ''' </summary>
    Public Function getTableData(TableName As String, KeyRowName As String, Item As String) As String
        Dim tarRow As DataRow
        Try
            tarRow = DSSystem.Tables(TableName).Rows.Find(KeyRowName)
            If tarRow Is Nothing Then Return Nothing '没有目标行
            ' The cell is converted to String implicitly; a DBNull cell throws here, and the catch
            ' turns that into the Nothing below.
            Return tarRow(Item)
        Catch ex As Exception
        End Try
        Return Nothing
    End Function

    ''' <summary>
    ''' Upserts one cell. An existing row is changed in place; otherwise a new row gets KeyRowName
    ''' in 名称 and strValue in item, and its other columns keep their defaults. The table's key
    ''' column therefore has to be named 名称, as every table in this module is. Returns "1", or
    ''' Nothing on any exception.
    ''' </summary>
    Public Function setTableData(TableName As String, KeyRowName As String, item As String, strValue As String) As String

        '能用同名函数就用
        Dim tarRow As DataRow
        Try
            tarRow = DSSystem.Tables(TableName).Rows.Find(KeyRowName)
            If tarRow Is Nothing Then
                tarRow = DSSystem.Tables(TableName).NewRow

                tarRow(Cst_column_名称) = KeyRowName
                tarRow(item) = strValue
                DSSystem.Tables(TableName).Rows.Add(tarRow)
            Else
                tarRow(item) = strValue
            End If
            Return "1"

        Catch ex As Exception

        End Try
        Return Nothing

    End Function

    '------------------------------------------------------------------------------------------
    '表的行的某项
    Public Function Get表某行某项值(表Table As DataTable, KeyRowName As String, 项 As String) As String
        ' Same lookup as getTableData, but on the table passed in, so it also works on tables that
        ' are not held in DSSystem.
        Dim tarRow As DataRow
        Try
            tarRow = 表Table.Rows.Find(KeyRowName)
            If tarRow Is Nothing Then Return Nothing '没有目标行
            Return tarRow(项)
        Catch ex As Exception

        End Try
        Return Nothing
    End Function


    ''' <summary>
    ''' Table-parameter twin of setTableData, with the same upsert rule and the same "1" or Nothing
    ''' result.
    ''' </summary>
    Public Function Set表某行某项值(表Table As DataTable, KeyRowName As String, 项 As String, 项Value As String) As String
        Dim tarRow As DataRow
        Try
            tarRow = 表Table.Rows.Find(KeyRowName)
            If tarRow Is Nothing Then
                tarRow = 表Table.NewRow

                tarRow(Cst_column_名称) = KeyRowName
                tarRow(项) = 项Value
                表Table.Rows.Add(tarRow)
            Else
                tarRow(项) = 项Value
            End If
            Return "1"

        Catch ex As Exception

        End Try
        Return Nothing

    End Function

    ''' <summary>
    ''' Deletes the row named KeyRowName. When no row matches, Find returns Nothing, the call throws
    ''' and the catch ignores it, so deleting an absent name does nothing. A row that has been
    ''' accepted is only marked Deleted until AcceptChanges runs, which BackUpSourceData does before
    ''' saving.
    ''' </summary>
    Public Sub Del表某行(表Table As DataTable, KeyRowName As String)
        Try
            表Table.Rows.Find(KeyRowName).Delete()
        Catch ex As Exception

        End Try
    End Sub


#End Region
    ''' <summary>
    ''' Saves both stores. DSSystem is written as XML with its schema inlined, encrypted and written
    ''' to ImprinterConfig.dat; XmlDoc4UserConfig is serialized, encrypted the same way and written
    ''' to AppUserConfig.dat. Each file is replaced whole through FileMode.Create.
    ''' </summary>
    Public Sub BackUpSourceData()
        Using MS_TMP As MemoryStream = New MemoryStream
            ' Commits pending edits first, so rows marked deleted are dropped and change tracking
            ' restarts from this save.
            DSSystem.AcceptChanges()
            ' WriteSchema puts the table definitions, primary keys included, in the same stream,
            ' which is what lets IniSourceData recreate the tables with ReadXml alone.
            DSSystem.WriteXml(MS_TMP, XmlWriteMode.WriteSchema)
            Using msEn As MemoryStream = New MemoryStream
                Dim mybyte As Byte()
                ' The last argument is True here and False in IniSourceData, where the same
                ' passphrase and salt read the bytes back.
                CryptoMachine.SubKernelEnDeCryptoMachine(MS_TMP, msEn, glob通行令, CryptoMachine.DefaultSalt, CryptoMachine.enumCryptoType.AES, True)
                mybyte = msEn.ToArray
                Using WriteBiFile As FileStream = New FileStream(系统配置文件全路径dat, FileMode.Create)
                    WriteBiFile.Write(mybyte, 0, mybyte.Length)
                    WriteBiFile.Close()
                End Using
                MS_TMP.Close()
                msEn.Close()
            End Using
        End Using

        ' The DataSet part has already been written even when this block is skipped.
        If Not XmlDoc4UserConfig Is Nothing Then
            Using MS_TMP As MemoryStream = New MemoryStream
                XmlDoc4UserConfig.Save(MS_TMP)
                Using msEn As MemoryStream = New MemoryStream
                    Dim mybyte As Byte()
                    CryptoMachine.SubKernelEnDeCryptoMachine(MS_TMP, msEn, glob通行令, CryptoMachine.DefaultSalt, CryptoMachine.enumCryptoType.AES, True)
                    mybyte = msEn.ToArray
                    Using WriteBiFile As FileStream = New FileStream(User配置文件全路径dat, FileMode.Create)
                        WriteBiFile.Write(mybyte, 0, mybyte.Length)
                        WriteBiFile.Close()
                    End Using
                    MS_TMP.Close()
                    msEn.Close()
                End Using
            End Using
        End If

    End Sub
    ''' <summary>
    ''' Loads both stores at start-up. Each .dat file is decrypted and parsed; any exception shows
    ''' its text in a message box and falls back to defaults, and a missing file goes straight to
    ''' the defaults. Defaults exist only in memory until BackUpSourceData next runs.
    ''' </summary>
    Public Sub IniSourceData()
#Region "DSSystem"
        ' Clearing tables and data first makes a reload replace the current configuration rather
        ' than merge into it.
        DSSystem.Tables.Clear()
        DSSystem.Clear()
        If File.Exists(系统配置文件全路径dat) Then
            Try
                Using MS_TMP As MemoryStream = New MemoryStream(File.ReadAllBytes(系统配置文件全路径dat))
                    Using msDe As MemoryStream = New MemoryStream
                        Dim mybyte As Byte()
                        CryptoMachine.SubKernelEnDeCryptoMachine(MS_TMP, msDe, glob通行令, CryptoMachine.DefaultSalt, CryptoMachine.enumCryptoType.AES, False)
                        mybyte = msDe.ToArray
                        Using msDe2 As MemoryStream = New MemoryStream(mybyte)
                            ' ReadXml reads the inline schema that BackUpSourceData wrote and
                            ' recreates the columns and primary keys along with the rows.
                            DSSystem.ReadXml(msDe2)
                            ' Set after ReadXml so the name is 系统配置 whatever the stored document
                            ' carries.
                            DSSystem.DataSetName = 系统配置
                            msDe2.Close()
                        End Using
                        msDe.Close()
                        MS_TMP.Close()
                    End Using
                End Using
            Catch ex As Exception
                MsgBox(ex.ToString)
                ' BuildANewConfig clears DSSystem again, so tables read partway before the failure
                ' are discarded.
                BuildANewConfig()
            End Try
        Else
            BuildANewConfig()
        End If
#End Region
#Region "User Config"
        If File.Exists(User配置文件全路径dat) Then
            Try
                Using MS_TMP As MemoryStream = New MemoryStream(File.ReadAllBytes(User配置文件全路径dat))
                    Using msDe As MemoryStream = New MemoryStream
                        Dim mybyte As Byte()
                        CryptoMachine.SubKernelEnDeCryptoMachine(MS_TMP, msDe, glob通行令, CryptoMachine.DefaultSalt, CryptoMachine.enumCryptoType.AES, False)
                        mybyte = msDe.ToArray

                        Using msDe2 As MemoryStream = New MemoryStream(mybyte)
                            ' Loads into the existing document object; on failure the catch below
                            ' replaces that object with a new one.
                            XmlDoc4UserConfig.Load(msDe2)
                            msDe2.Close()
                        End Using

                        msDe.Close()
                        MS_TMP.Close()
                    End Using
                End Using
            Catch ex As Exception
                MsgBox(ex.ToString)
                XmlDoc4UserConfig = BuildANewUserConfig()
            End Try
        Else
            XmlDoc4UserConfig = BuildANewUserConfig()
        End If
#End Region

    End Sub

    ''' <summary>
    ''' Builds the whole default system configuration in DSSystem: SystemDevicesTable, the master's
    ''' four tables, an instruction, vocabulary and parameter table for the CMD worker and for the
    ''' serial worker, the ffmpeg worker through BuildTheFFmpegWorker, and one SystemDevicesTable
    ''' row per device. It runs only when no saved config loads, so changes made here reach an
    ''' existing install only after its .dat file is gone or fails to load.
    ''' </summary>
    Private Sub BuildANewConfig()
        DSSystem.Tables.Clear()
        DSSystem.Clear()
        Dim dt_sys_Devices As DataTable = Nothing '20220409BuildANewEmptySysDevicesTable 外设清单的全局对象

        DSSystem.DataSetName = 系统配置

        Try
            ' The devices table comes first because every device built below adds its row to it.
            dt_sys_Devices = BuildANewEmptySysDevicesTable(外设表)
            DSSystem.Tables.Add(dt_sys_Devices) '加入“外设工作的total全集，包括世界，有自己的命名”
            '外设名 "名称"
            '命名，（为了有中文名显示，加入中文的，通用设计可以做得到，与外设对话说缩写，给人看说中文）
            '工作域ID  工作域树德标识，，
            '名字与世界不允许重名。 世界是容器，可以合并包含，管理与世界是很零散，
            '一对一，所有的“外设”都有自己的位面，  的位面设计，也是自己的 对象 只有位面才是存储在硬盘上“位面的内容就是一本书”，书是“工作域”的反序列化
            '-----------------------------------------------------
        Catch ex As Exception
            MsgBox(ex.ToString)
        End Try

        Dim dtIns As DataTable = Nothing
        Dim dtDesc As DataTable = Nothing
        Dim dtCfg As DataTable = Nothing
        Dim dtPara As DataTable = Nothing
        Dim strTableMameIns As String
        Dim strTableMameDesc As String
        Dim strTableMamePara As String

        ' The master's parameter table is named after the master's own ID.
        strTableMameIns = "CTSTX_INS"
        strTableMameDesc = "CTSTX_WDS"
        strTableMamePara = globTheNameOfMaster

        Try
            dtIns = BuildEmptyDefaultInstructionTable(strTableMameIns)
            ' AllowEdit and AllowNew on DefaultView let grids bound to the view edit existing rows
            ' and add new ones.
            dtIns.DefaultView.AllowEdit = True
            dtIns.DefaultView.AllowNew = True
            DSSystem.Tables.Add(dtIns)
        Catch ex As Exception
            MsgBox(ex.ToString)
        End Try
        Try
            dtDesc = BuildEmptyDefaultDescribeTable(strTableMameDesc)
            dtDesc.DefaultView.AllowEdit = True
            dtDesc.DefaultView.AllowNew = True
            DSSystem.Tables.Add(dtDesc)
        Catch ex As Exception
            MsgBox(ex.ToString)
        End Try
        Try
            ' dtCfg has to exist before the parameter tables below, since each of them stores
            ' dtCfg.TableName as its 通用表名.
            dtCfg = BuildANewSysCFGTable(系统配置表)
            DSSystem.Tables.Add(dtCfg)
            ' Rows the window's boards and the workers read before anything sets them.
            SetTableRows(dtCfg.TableName, "V联合显示屏X缩放", "1", "V联合显示屏Y缩放", "1", "V截取屏TimeSStartPoint", "0",
                         "V水印FontSize", CStr(glbFontSize4WaterMark), "V水印FFColor4Text", "white")
            ' The sub screens', camera's and watermark's scales and the boards' opacities start at
            ' 1 (a missing row reads as 0 and hides or shrinks the element), the sub screens' volume
            ' at half; the output folder is the one the tools fall back to.
            SetTableRows(dtCfg.TableName, "V副屏X缩放", "1", "V副屏Y缩放", "1", "V副屏IIX缩放", "1", "V副屏IIY缩放", "1",
                         "VUSB摄像头X缩放", "1", "VUSB摄像头Y缩放", "1", "V水印X缩放", "1", "V水印Y缩放", "1",
                         "V副屏Opacity", "1", "VTaskCrabOpacity", "1", "VTaskCrabCFGOpacity", "1", "V水印Opacity", "1",
                         "VSysConfigBoardOpacity", "1", "VCenterCtrBoardOpacity", "1",
                         "V副屏Volume", "0.5", "V副屏IIVolume", "0.5", "V副屏IISpeedRatio", "1",
                         Cst_Parameter_输出目录, 默认保存目录)
        Catch ex As Exception
            MsgBox(ex.ToString)
        End Try

        Try
            dtPara = BuildEmptyDefaultParametersTable(strTableMamePara)
            dtPara.DefaultView.AllowEdit = True
            dtPara.DefaultView.AllowNew = True
            DSSystem.Tables.Add(dtPara)
            ' setTableData upserts, so these calls overwrite the empty rows that
            ' BuildEmptyDefaultParametersTable created and add rows such as VCGifIsChecked that it
            ' lacks.
            setTableData(dtPara.TableName, Cst_类全名, Cst_column_数值, "")
            setTableData(dtPara.TableName, Cst_DeviceName, Cst_column_数值, globTheNameOfMaster)
            setTableData(dtPara.TableName, Cst_显示名, Cst_column_数值, "位面大兄弟")
            setTableData(dtPara.TableName, Cst_指令表名, Cst_column_数值, dtIns.TableName)
            setTableData(dtPara.TableName, Cst_词汇表名, Cst_column_数值, dtDesc.TableName)
            setTableData(dtPara.TableName, Cst_通用表名, Cst_column_数值, dtCfg.TableName)
            ' The Boolean True reaches setTableData's String parameter and is stored as "True".
            setTableData(dtPara.TableName, "VCGifIsChecked", Cst_column_数值, True)
            setTableData(dtPara.TableName, "VCPicIsChecked", Cst_column_数值, True)
            setTableData(dtPara.TableName, "VCVideoIsChecked", Cst_column_数值, True)
            setTableData(dtPara.TableName, "VCAudioIsChecked", Cst_column_数值, True)
            setTableData(dtPara.TableName, "VCDocIsChecked", Cst_column_数值, True)
            setTableData(dtPara.TableName, "VCOthersIsChecked", Cst_column_数值, True)
            setTableData(dtPara.TableName, "VCFolderIsChecked", Cst_column_数值, True)
            setTableData(dtPara.TableName, "VCFileListBoxIsChecked", Cst_column_数值, True)
            setTableData(dtPara.TableName, "VCImageShowMode", Cst_column_数值, "1")
            setTableData(dtPara.TableName, "VCSeconds4AutoFileFlip", Cst_column_数值, "1")
            setTableData(dtPara.TableName, "VCHalfNumberOfFilesInView", Cst_column_数值, "8")
            ' Twice the Tag (4) of the item CombBox4FileInShowNumber starts on (SelectedIndex 2).
            setTableData(dtPara.TableName, "VCFileNumber4View", Cst_column_数值, "8")
            ' application.xaml starts with the zh-cn dictionary.
            setTableData(dtPara.TableName, "VApp当前语言", Cst_column_数值, "zh-cn")
            setTableData(dtPara.TableName, "VCUI背景", Cst_column_数值, 默认程序背景色)
            ' Five bars separate six empty fields.
            setTableData(dtPara.TableName, "V截取屏OutTypeSelected", Cst_column_数值, "|||||")

        Catch ex As Exception
            MsgBox(ex.ToString)
        End Try


        ' This runs outside any Try and relies on dtPara having been built above.
        Dim dr As DataRow
        dr = dt_sys_Devices.NewRow
        ' Cst_外设名 is the same 名称 key column as Cst_column_名称.
        dr(Cst_外设名) = globTheNameOfMaster
        dr(Cst_显示名) = "位面大兄弟"
        dr(Cst_设备参数表名) = dtPara.TableName
        dt_sys_Devices.Rows.Add(dr)

        Dim strTableMameInsCMD As String = "Worker4CMD_INS"
        Dim strTableMameDescCMD As String = "Worker4CMD_WDS"
        Dim strTableMameParaCMD As String = "Worker4CMD_Parameters"
        Dim dtParaCMD As DataTable
        ' Cleared so that if this worker's table builds fail, its 指令表名 and 词汇表名 writes fail too,
        ' instead of pointing the worker at the master's tables.
        dtIns = Nothing
        dtDesc = Nothing

        Try
            dtIns = BuildEmptyDefaultInstructionTable(strTableMameInsCMD)
            dtIns.DefaultView.AllowEdit = True
            dtIns.DefaultView.AllowNew = True
            DSSystem.Tables.Add(dtIns)


        Catch ex As Exception
            MsgBox(ex.ToString)
        End Try
        Try
            dtDesc = BuildEmptyDefaultDescribeTable(strTableMameDescCMD)
            dtDesc.DefaultView.AllowEdit = True
            dtDesc.DefaultView.AllowNew = True
            DSSystem.Tables.Add(dtDesc)
        Catch ex As Exception
            MsgBox(ex.ToString)
        End Try

        Try
            ' Each worker's parameter table comes from its own class's builder, not from the one
            ' in this module.
            dtParaCMD = ClsExeCMDOne.BuildEmptyDefaultParametersTable(strTableMameParaCMD) '装配参数表

            dtParaCMD.DefaultView.AllowEdit = True
            dtParaCMD.DefaultView.AllowNew = True


            DSSystem.Tables.Add(dtParaCMD)
            '---                -----------------------------------------------------
            setTableData(dtParaCMD.TableName, Cst_类全名, Cst_column_数值, strClsExeCMDOneTypeName)
            ' The DeviceName value has to equal the key of the SystemDevicesTable row added below,
            ' because FillMySoulFromOriginBook finds the table by that key and takes ID from this
            ' row.
            setTableData(dtParaCMD.TableName, Cst_DeviceName, Cst_column_数值, "HardAndBraveWorker4CMD")
            setTableData(dtParaCMD.TableName, Cst_显示名, Cst_column_数值, "负责外包的主人翁")
            setTableData(dtParaCMD.TableName, Cst_指令表名, Cst_column_数值, dtIns.TableName)
            setTableData(dtParaCMD.TableName, Cst_词汇表名, Cst_column_数值, dtDesc.TableName)
            setTableData(dtParaCMD.TableName, Cst_通用表名, Cst_column_数值, dtCfg.TableName)
            SetTableRows(dtParaCMD.TableName, CMD运行标志)

        Catch ex As Exception
            MsgBox(ex.ToString)
        End Try
        dr = dt_sys_Devices.NewRow
        dr(Cst_外设名) = "HardAndBraveWorker4CMD"
        dr(Cst_显示名) = "负责外包的主人翁"
        dr(Cst_设备参数表名) = dtParaCMD.TableName
        dt_sys_Devices.Rows.Add(dr)

        Dim strTableMameInsSRL As String = "Worker4SRL_INS"
        Dim strTableMameDescSRL As String = "Worker4SRL_WDS"
        Dim strTableMameParaSRL As String = "Worker4SRL_Parameters"
        dtIns = Nothing
        dtDesc = Nothing
        Dim dtParaSRL As DataTable = Nothing


        Try
            dtIns = BuildEmptyDefaultInstructionTable(strTableMameInsSRL)
            dtIns.DefaultView.AllowEdit = True
            dtIns.DefaultView.AllowNew = True
            DSSystem.Tables.Add(dtIns)
        Catch ex As Exception
            MsgBox(ex.ToString)
        End Try
        Try
            dtDesc = BuildEmptyDefaultDescribeTable(strTableMameDescSRL)
            dtDesc.DefaultView.AllowEdit = True
            dtDesc.DefaultView.AllowNew = True
            DSSystem.Tables.Add(dtDesc)
        Catch ex As Exception
            MsgBox(ex.ToString)
        End Try
        Try

            dtParaSRL = ClsExeSerialPort.BuildEmptyDefaultParametersTable(strTableMameParaSRL)

            dtParaSRL.DefaultView.AllowEdit = True
            dtParaSRL.DefaultView.AllowNew = True


            DSSystem.Tables.Add(dtParaSRL)
            '---                -----------------------------------------------------
            setTableData(dtParaSRL.TableName, Cst_类全名, Cst_column_数值, strClsExeSerialPortTypeName)
            setTableData(dtParaSRL.TableName, Cst_DeviceName, Cst_column_数值, "HardAndBraveWorker4SRL")
            setTableData(dtParaSRL.TableName, Cst_显示名, Cst_column_数值, "负责通讯的主人翁")
            setTableData(dtParaSRL.TableName, Cst_指令表名, Cst_column_数值, dtIns.TableName)
            setTableData(dtParaSRL.TableName, Cst_词汇表名, Cst_column_数值, dtDesc.TableName)
            setTableData(dtParaSRL.TableName, Cst_通用表名, Cst_column_数值, dtCfg.TableName)
            ' The port the one-argument constructor sets: COM1, 9600, no parity, 8 data bits, one
            ' stop bit, no handshake.
            SetTableRows(dtParaSRL.TableName, "端口号", "COM1", "波特率", "9600", "奇偶校验位", "0", "数据位", "8", "停止位", "1", "握手协议", "0")

        Catch ex As Exception
            MsgBox(ex.ToString)
        End Try
        dr = dt_sys_Devices.NewRow
        dr(Cst_外设名) = "HardAndBraveWorker4SRL"
        dr(Cst_显示名) = "负责通讯的主人翁"
        dr(Cst_设备参数表名) = dtParaSRL.TableName
        dt_sys_Devices.Rows.Add(dr)

        ' Added last and given dtCfg, so the ffmpeg worker also shares SystemConfigTable.
        BuildTheFFmpegWorker(dt_sys_Devices, dtCfg)

        ' Marks every row built above as unchanged, so a fresh configuration starts with no
        ' pending changes.
        DSSystem.AcceptChanges()


    End Sub

    ''' <summary>The run flags ClsExeCMDOne's own constructor sets, as 名称, 数值 pairs.</summary>
    Private ReadOnly CMD运行标志() As String = {"无窗口", "True", "Shell启动", "False", "有键盘输入", "True",
        "处理数据输出", "True", "处理错误输出", "True", "处理EXIT输出", "True"}

    ''' <summary>Writes 名称, 数值 pairs into a table's rows.</summary>
    Private Sub SetTableRows(TableName As String, ParamArray NameValue() As String)
        ' Walks pairs: with 10 strings the loop visits 0, 2, 4, 6 and 8 and writes five rows. An
        ' odd count throws IndexOutOfRangeException on the last name after the earlier pairs have
        ' been written; each pair goes through setTableData, which adds a missing row and swallows
        ' its own errors.
        For i As Integer = 0 To NameValue.Length - 1 Step 2
            setTableData(TableName, NameValue(i), Cst_column_数值, NameValue(i + 1))
        Next
    End Sub

    ''' <summary>
    ''' The ffmpeg worker glbLittleOldBrother2ffmpeg, built like the workers above. An instruction is
    ''' a "+" list of words. A word puts its 通用名 rows of SystemConfigTable into 转换格式, and is left
    ''' out unless its 设置否 row holds (a leading "~" negates it; a number holds when not 0). Words
    ''' are joined with nothing between them, so each carries its own leading space. Words named
    ''' 输出…文件名 also set the worker's 输出文件全路径. DoTaskSyn and DoInterTaskSyn give back the
    ''' arguments the window handed over in VTaskCrabEXECodeBuff and VInterTaskCrabEXECodeBuff.
    ''' </summary>
    Private Sub BuildTheFFmpegWorker(dt_sys_Devices As DataTable, dtCfg As DataTable)
        Dim strShowName As String = "负责视频加工的主人翁"
        Try
            ' All three tables are built before any is added, so a failure inside a builder leaves
            ' DSSystem untouched.
            Dim dtIns As DataTable = BuildEmptyDefaultInstructionTable("Worker4FF_INS")
            Dim dtDesc As DataTable = BuildEmptyDefaultDescribeTable("Worker4FF_WDS")
            ' Reuses the CMD worker's parameter builder, class name and run flags, so ffmpeg runs
            ' as a command-line worker.
            Dim dtPara As DataTable = ClsExeCMDOne.BuildEmptyDefaultParametersTable("Worker4FF_Parameters")
            ' The tables enter DSSystem before they are filled; if a later step throws, they stay
            ' there while the device row at the end is never added.
            For Each dt As DataTable In {dtIns, dtDesc, dtPara}
                dt.DefaultView.AllowEdit = True
                dt.DefaultView.AllowNew = True
                DSSystem.Tables.Add(dt)
            Next

            ' 名称, 数值; the 接收 rows name the window's actions in Dictionary4AppNoteBook.
            Dim para() As String = {
                Cst_类全名, strClsExeCMDOneTypeName,
                Cst_DeviceName, glbLittleOldBrother2ffmpeg,
                Cst_显示名, strShowName,
                Cst_指令表名, dtIns.TableName,
                Cst_词汇表名, dtDesc.TableName,
                Cst_通用表名, dtCfg.TableName,
                "文件路径", 默认FF执行文件路径,
                Cst_接收DATA, "Act4MasterAcceptedDataMsg",
                Cst_接收ERROR, "Act4MasterAcceptedErrorMsg",
                Cst_接收OTHERS, "Act4MasterAcceptedOthersMsg"}
            ' para holds 20 strings, so this writes ten rows.
            SetTableRows(dtPara.TableName, para)
            SetTableRows(dtPara.TableName, CMD运行标志)

            ' 名称, 通用名, 转换格式, 设置否
            Dim 截区 As String = "V截取屏像素W+V截取屏像素H+V截取屏像素坐标X+V截取屏像素坐标Y"
            ' Same W, H, X, Y order for the selection box; delogo and overlay take X and Y as {2}
            ' and {3}, and delogo takes the width and height as {0} and {1}.
            Dim 选区 As String = "V选择框像素W+V选择框像素H+V选择框像素X+V选择框像素Y"
            ' Folder, bare file name and the A_制式输出文件名 row; the output formats join them as
            ' folder\name followed by that suffix.
            Dim 出处 As String = "输出目录+当前文件之只文件名+A_制式输出文件名"
            ' W_覆盖 has no leading space because every file instruction starts with it, and
            ' ffmpeg's -y overwrites an existing output. W_开 and W_闭 wrap the output path in
            ' quotes, and W_vf opens a quoted -vf argument that a later W_闭 closes.
            Dim wds() As String = {
                "W_覆盖", "", "-y", "",
                "W_输入", "V当前文件全路径", " -i ""{0}""", "",
                "W_起点", "V截取屏TimeSStartPoint", " -ss {0}", "",
                "W_时段", "V截取屏TimeSStartPoint+V截取屏TimeSLength", " -ss {0} -t {1}", "V截取屏TimeSLength",
                "W_一帧", "", " -frames:v 1", "",
                "W_开", "", " """, "",
                "W_闭", "", """", "",
                "W_vf", "", " -vf """, "",
                "W_裁剪", 截区, "crop={0}:{1}:{2}:{3}", "~V截取屏OnFullViewRange",
                "W_全幅", "", "null", "V截取屏OnFullViewRange",
                "W_调色板", "", ",split[a][b];[a]palettegen[p];[b][p]paletteuse", "V截取屏GifHighQ",
                "W_偶数尺寸", "", ",scale=trunc(iw/2)*2:trunc(ih/2)*2,format=yuv420p", "",
                "W_黑白", "", " -vf hue=s=0", "",
                "W_增音", "", " -af volume=10dB -c:v copy", "",
                "W_缩放", "", " -vf scale=480:-2", "",
                "W_去视频", "", " -vn", "",
                "W_人声", "", " -af ""highpass=f=200,lowpass=f=3000""", "",
                "W_原样", "", " -c copy", "",
                "W_转置0", "", " -vf transpose=0", "",
                "W_转置1", "", " -vf transpose=1", "",
                "W_转置2", "", " -vf transpose=2", "",
                "W_转置3", "", " -vf transpose=3", "",
                "W_水平翻转", "", " -vf hflip", "",
                "W_垂直翻转", "", " -vf vflip", "",
                "W_预览输入", "VInterTaskFilePathBuff", " -ss 1 -i ""{0}""", "",
                "W_文字水印", "V水印FFFontFilePath+V水印TextLogoText+V水印FFColor4Text+V水印FFFontSize+V水印像素坐标X+V水印像素坐标Y",
                    "drawtext=fontfile='{0}':text='{1}':fontcolor={2}:fontsize={3}:x={4}:y={5}", "",
                "W_文字透明", "V水印Opacity", ":alpha={0}", "V水印Opacity",
                "W_图水印输入", "V水印ImageLogoPath", " -i ""{0}""", "",
                "W_视频水印输入", "V水印VideoLogoPath", " -i ""{0}""", "",
                "W_水印缩放", "V水印像素W+V水印像素H", " -filter_complex ""[1:v]scale={0}:{1},format=rgba", "",
                "W_水印透明", "V水印Opacity", ",colorchannelmixer=aa={0}", "V水印Opacity",
                "W_水印叠加", "V水印像素坐标X+V水印像素坐标Y", "[wm];[0:v][wm]overlay={0}:{1}[v]"" -map ""[v]"" -map 0:a?", "",
                "W_去水印", 选区, " -vf delogo=x={2}:y={3}:w={0}:h={1}", "",
                "W_马赛克", 选区, " -filter_complex ""[0:v]split[a][b];[b]crop={0}:{1}:{2}:{3},scale=iw/10:ih/10,scale={0}:{1}:flags=neighbor[m];[a][m]overlay={2}:{3}""", "",
                "W_外马赛克", 选区, " -filter_complex ""[0:v]split=3[a][b][c];[b]scale=iw/10:ih/10,scale=iw*10:ih*10:flags=neighbor[m];[c]crop={0}:{1}:{2}:{3}[r];[a][m]overlay[t];[t][r]overlay={2}:{3}""", "",
                "W_高斯模糊", 选区, " -filter_complex ""[0:v]split[a][b];[b]crop={0}:{1}:{2}:{3},gblur=sigma=20[m];[a][m]overlay={2}:{3}""", "",
                "W_外高斯模糊", 选区, " -filter_complex ""[0:v]split[a][b];[a]gblur=sigma=20[m];[b]crop={0}:{1}:{2}:{3}[r];[m][r]overlay={2}:{3}""", "",
                "W_选区裁剪", 选区, " -vf crop={0}:{1}:{2}:{3}", "",
                "输出文件名_同类", 出处 & "+当前文件之扩展名", "{0}\{1}{2}{3}", "",
                "输出文件名_JPG", 出处, "{0}\{1}{2}.jpg", "",
                "输出文件名_帧列", 出处, "{0}\{1}{2}_%06d.jpg", "",
                "输出文件名_GIF", 出处, "{0}\{1}{2}.gif", "",
                "输出文件名_MP4", 出处, "{0}\{1}{2}.mp4", "",
                "输出文件名_MP3", 出处, "{0}\{1}{2}.mp3", "",
                "输出文件名_预览", "输出目录+VInterTaskFileNameBuff+A_制式输出文件名", "{0}\{1}{2}.jpg", "",
                "W_任务代码", "VTaskCrabEXECodeBuff", "{0}", "",
                "W_内部任务代码", "VInterTaskCrabEXECodeBuff", "{0}", ""}
            ' The selection filters split the frame. W_马赛克 crops the box, shrinks it to a tenth
            ' and scales it back with nearest-neighbour sampling, so a 200 by 100 box becomes 20
            ' by 10 blocks of 10 pixels each, then overlays it at X, Y. The 外 variants treat the
            ' whole frame that way and lay the untouched box back on top.
            For i As Integer = 0 To wds.Length - 1 Step 4
                Dim dr As DataRow = dtDesc.NewRow
                dr(Cst_column_名称) = wds(i)
                ' When 通用名 is empty nothing is substituted and the format is used as literal text,
                ' e.g. W_一帧 always adds -frames:v 1.
                dr(Cst_column_通用名) = wds(i + 1)
                dr(Cst_column_转换格式) = wds(i + 2)
                ' An empty 设置否 keeps the word unconditionally; W_裁剪 and W_全幅 carry opposite
                ' conditions on V截取屏OnFullViewRange, so exactly one of them appears.
                dr(Cst_column_设置否) = wds(i + 3)
                dtDesc.Rows.Add(dr)
            Next

            ' 名称, 语义表达, 备注. The clipping board's instructions are the Tags of its TbCtrl4Output
            ' tabs; the flips do what the view shows for each (RadB4Original_Checked).
            Dim 头 As String = "W_覆盖+W_输入+"
            ' 段头 puts -ss start -t length before -i, so ffmpeg seeks in the input; a start of 5
            ' and a length of 3 cut seconds 5 to 8. A length of 0 drops the whole W_时段 word, start
            ' included, and the full file is processed.
            Dim 段头 As String = "W_覆盖+W_时段+W_输入+"
            ' 截滤 followed by W_闭 gives -vf "crop=640:360:10:20" when clipping a region, or -vf
            ' "null", ffmpeg's pass-through filter, at full view. The GIF instructions put W_调色板
            ' before W_闭, so palettegen and paletteuse run inside the same quoted filter.
            Dim 截滤 As String = "W_vf+W_裁剪+W_全幅"
            Dim 同类 As String = "+W_开+输出文件名_同类+W_闭"
            ' The watermark instructions add a second -i after the input, so [1:v] in W_水印缩放 is
            ' the watermark. It is scaled to V水印像素W by H and optionally faded by
            ' colorchannelmixer, then W_水印叠加 overlays it at X, Y, closes the quote and maps the
            ' result with the input's audio; 0:a? does not fail on input without audio.
            Dim ins() As String = {
                glob转换黑白视频, 头 & "W_黑白" & 同类, "黑白视频",
                glob增加音量10dB, 头 & "W_增音" & 同类, "音量增加10dB",
                glob生成视频预览图, "W_覆盖+W_预览输入+W_一帧+W_开+输出文件名_预览+W_闭", "视频预览图",
                "I_Preview4Test", 头 & "W_缩放" & 同类, "缩放副本",
                "IWaterMark4Text", 头 & "W_vf+W_文字水印+W_文字透明+W_闭" & 同类, "文字水印",
                "IWaterMark4Image", 头 & "W_图水印输入+W_水印缩放+W_水印透明+W_水印叠加" & 同类, "图片水印",
                "IWaterMark4Video", 头 & "W_视频水印输入+W_水印缩放+W_水印透明+W_水印叠加" & 同类, "视频水印",
                "IRSEraseWaterMark", 头 & "W_去水印" & 同类, "去除水印",
                "IRSPaintMosaic", 头 & "W_马赛克" & 同类, "马赛克",
                "IRSPaintMosaicOutSide", 头 & "W_外马赛克" & 同类, "框外马赛克",
                "IRSGaussianBlur", 头 & "W_高斯模糊" & 同类, "高斯模糊",
                "IRSGaussianBlurOutSide", 头 & "W_外高斯模糊" & 同类, "框外高斯模糊",
                "IRSTemp", 头 & "W_选区裁剪" & 同类, "截取选区",
                "IViewFlip2Original", 头 & "W_原样" & 同类, "原样",
                "IViewFlip2Updown", 头 & "W_转置1" & 同类, "顺时针转90度",
                "IViewFlip2LeftRight", 头 & "W_转置2" & 同类, "逆时针转90度",
                "IViewFlip2Turn90", 头 & "W_转置0" & 同类, "逆时针转90度并上下翻转",
                "IViewFlip2Turn180", 头 & "W_转置3" & 同类, "顺时针转90度并上下翻转",
                "IViewFlip2Turn270", 头 & "W_水平翻转" & 同类, "左右翻转",
                "IViewFlip2Turn360", 头 & "W_垂直翻转" & 同类, "上下翻转",
                "IIMG2IMG", 头 & 截滤 & "+W_闭+W_一帧" & 同类, "图片→图片",
                "IGIF2GIF", 段头 & 截滤 & "+W_调色板+W_闭+W_开+输出文件名_GIF+W_闭", "动图→动图",
                "IGIF2Video", 段头 & 截滤 & "+W_偶数尺寸+W_闭+W_开+输出文件名_MP4+W_闭", "动图→视频",
                "IVideo2IMG", "W_覆盖+W_起点+W_输入+" & 截滤 & "+W_闭+W_一帧+W_开+输出文件名_JPG+W_闭", "视频→图片",
                "IVideo2Frames", 段头 & 截滤 & "+W_闭+W_开+输出文件名_帧列+W_闭", "视频→帧",
                "IVideo2Gif", 段头 & 截滤 & "+W_调色板+W_闭+W_开+输出文件名_GIF+W_闭", "视频→动图",
                "IVideo2Audio", 段头 & "W_去视频+W_开+输出文件名_MP3+W_闭", "视频→音频",
                "IVideo2Video", 段头 & 截滤 & "+W_闭" & 同类, "视频→视频",
                "IAudio2Audio", 段头 & "W_开+输出文件名_同类+W_闭", "音频→音频",
                "IAudio2Voice", 段头 & "W_人声" & 同类, "音频→语音",
                glob执行同步任务Instruction, "W_任务代码", "执行任务",
                glob执行内部任务Instruction, "W_内部任务代码", "执行内部任务"}
            ' Rows of three: 名称, 语义表达, 备注, with 执行 left DBNull. The table still holds the 激活, 启动
            ' and 关闭 rows from BuildEmptyDefaultInstructionTable, so these names must not repeat
            ' them.
            For i As Integer = 0 To ins.Length - 1 Step 3
                Dim dr As DataRow = dtIns.NewRow
                ' W_偶数尺寸 in IGIF2Video rounds width and height down to even numbers, e.g. 641 by
                ' 361 becomes 640 by 360, because the yuv420p format it switches to needs even
                ' dimensions.
                dr(Cst_column_名称) = ins(i)
                dr(Cst_column_语义表达) = ins(i + 1)
                dr(Cst_column_执行) = DBNull.Value
                ' IVideo2IMG seeks with W_起点 and keeps one frame; IVideo2Frames writes every frame
                ' as name_000001.jpg, name_000002.jpg and so on through the %06d pattern.
                dr(Cst_column_备注) = ins(i + 2)
                dtIns.Rows.Add(dr)
            Next

            ' Registered only after both tables are filled, so FillMySoulFromOriginBook never
            ' finds this device half built.
            Dim drDevice As DataRow = dt_sys_Devices.NewRow
            drDevice(Cst_外设名) = glbLittleOldBrother2ffmpeg
            drDevice(Cst_显示名) = strShowName
            drDevice(Cst_设备参数表名) = dtPara.TableName
            dt_sys_Devices.Rows.Add(drDevice)
        Catch ex As Exception
            MsgBox(ex.ToString)
        End Try
    End Sub


    ''' <summary>
    ''' Replaces XmlDoc4UserConfig with a new document built from a fixed XML string and returns
    ''' that same object. The root is AppUserConofig, matching the XPath constants. FileInfoBoard
    ''' holds visibility flags for each file type, and TaskManagerBar holds the queue limits and its
    ''' own copy of the output ports.
    ''' </summary>
    Public Function BuildANewUserConfig() As XmlDocument '20220406

        XmlDoc4UserConfig = Nothing
        XmlDoc4UserConfig = New XmlDocument
        ' The screens a file or a task result can be sent to; ShowName is the CheckBox's text.
        Dim strOutputPorts As String = ""
        ' Each entry is Name|ShowName|IsChecked, and only the main screen starts checked; the same
        ' strOutputPorts text goes into both FileListBoard and TaskManagerBar.
        For Each Port In {"EMainScreen|联合显示屏|True", "ESubScr|副显示屏|False", "ESubScrII|副显示屏II|False"}
            Dim P = Port.Split("|"c)
            strOutputPorts &= "<Port " & glob输入端口Name & "=""" & P(0) & """ ShowName=""" & P(1) & """ " & glob输入端口IsChecked & "=""" & P(2) & """/>"
        Next

        ' LoadXml throws on malformed text, so the literal has to stay well-formed XML; the
        ' encoding declaration is only text here, since the string is parsed as given.
        XmlDoc4UserConfig.LoadXml(
"<?xml version=""1.0"" encoding=""UTF-8""?> " & vbCrLf &
"<AppUserConofig > " & vbCrLf &
"<MainWinUI> " & vbCrLf &
"<DataCollection> " & vbCrLf &
"<列表1 ShowName=""文件类型列表""> " & vbCrLf &
"<Item Name=""视频""   ShowName=""视频文件""  Value=""video""> " & vbCrLf &
"</Item> " & vbCrLf &
"<Item Name=""音频""   ShowName=""音频文件""  Value=""audeo""> " & vbCrLf &
"</Item> " & vbCrLf &
"<Item Name=""图片""   ShowName=""图片文件""  Value=""image""> " & vbCrLf &
"</Item> " & vbCrLf &
"<Item Name=""GIF""   ShowName=""GIF文件""  Value=""GIF""> " & vbCrLf &
"</Item> " & vbCrLf &
"<Item Name=""文本""   ShowName=""文本文件""  Value=""txt""> " & vbCrLf &
"</Item> " & vbCrLf &
"</列表1> " & vbCrLf &
"<列表2 ShowName=""可见性列表""> " & vbCrLf &
"<Item Name=""显示""   ShowName=""可见""  Value=""Visible""> " & vbCrLf &
"</Item> " & vbCrLf &
"<Item Name=""隐藏""   ShowName=""不可见""  Value=""Hidden""> " & vbCrLf &
"</Item> " & vbCrLf &
"<Item Name=""完全隐藏""   ShowName=""完全不可见""  Value=""Collapsed""> " & vbCrLf &
"</Item> " & vbCrLf &
"</列表2> " & vbCrLf &
"</DataCollection> " & vbCrLf &
"<FileInfoBoard OnConfig=""Fales""> " & vbCrLf &
"<缺省文件项 ShowName=""缺省文件项"" > " & vbCrLf &
"<配置项 Name=""当前文件全路径""   ShowName=""全路径""  Value=""""  visibility=""Visible"" >" & vbCrLf &
"</配置项> " & vbCrLf &
"<配置项 Name=""当前文件之目录""  ShowName=""目录""  Value=""""   visibility=""Visible"" >" & vbCrLf &
"</配置项> " & vbCrLf &
"<配置项 Name=""当前文件名""  ShowName=""文件名""  Value=""""   visibility=""Visible"" >" & vbCrLf &
"</配置项> " & vbCrLf &
"<配置项 Name=""当前文件扩展名""  ShowName=""扩展名""  Value=""""   visibility=""Collapsed"" >" & vbCrLf &
"</配置项> " & vbCrLf &
"<配置项 Name=""当前文件之带扩展名的文件名""  ShowName=""带扩展名的文件名""  Value=""Collapsed""   visibility=""True"" >" & vbCrLf &
"</配置项> " & vbCrLf &
"<配置项 Name=""当前文件大小""  ShowName=""文件大小""  Value=""""   visibility=""Collapsed"" >" & vbCrLf &
"</配置项> " & vbCrLf &
"</缺省文件项> " & vbCrLf &
"<视频文件项> " & vbCrLf &
"<当前文件全路径 visibility=""True"" >" & vbCrLf &
"</当前文件全路径> " & vbCrLf &
"<当前文件之目录 visibility=""True"" >" & vbCrLf &
"</当前文件之目录> " & vbCrLf &
"<当前文件名 visibility=""True"" >" & vbCrLf &
"</当前文件名> " & vbCrLf &
"<当前文件扩展名 visibility=""True"" >" & vbCrLf &
"</当前文件扩展名> " & vbCrLf &
"<当前文件之带扩展名的文件名 visibility=""True"" >" & vbCrLf &
"</当前文件之带扩展名的文件名> " & vbCrLf &
"<当前文件大小 visibility=""True"" >" & vbCrLf &
"</当前文件大小> " & vbCrLf &
"<时长秒数 visibility=""True"" >" & vbCrLf &
"</时长秒数> " & vbCrLf &
"<分辨率像素高 visibility=""True"" >" & vbCrLf &
"</分辨率像素高> " & vbCrLf &
"<分辨率像素宽 visibility=""True"" >" & vbCrLf &
"</分辨率像素宽> " & vbCrLf &
"<帧率 visibility=""True"" >" & vbCrLf &
"</帧率> " & vbCrLf &
"</视频文件项> " & vbCrLf &
"<音频文件项> " & vbCrLf &
"<当前文件全路径 visibility=""True"" >" & vbCrLf &
"</当前文件全路径> " & vbCrLf &
"<当前文件之目录 visibility=""True"" >" & vbCrLf &
"</当前文件之目录> " & vbCrLf &
"<当前文件名 visibility=""True"" >" & vbCrLf &
"</当前文件名> " & vbCrLf &
"<当前文件扩展名 visibility=""True"" >" & vbCrLf &
"</当前文件扩展名> " & vbCrLf &
"<当前文件之带扩展名的文件名 visibility=""True"" >" & vbCrLf &
"</当前文件之带扩展名的文件名> " & vbCrLf &
"<当前文件大小 visibility=""True"" >" & vbCrLf &
"</当前文件大小> " & vbCrLf &
"<时长秒数 visibility=""True"" >" & vbCrLf &
"</时长秒数> " & vbCrLf &
"</音频文件项> " & vbCrLf &
"<GIF文件项> " & vbCrLf &
"<当前文件全路径 visibility=""True"" >" & vbCrLf &
"</当前文件全路径> " & vbCrLf &
"<当前文件之目录 visibility=""True"" >" & vbCrLf &
"</当前文件之目录> " & vbCrLf &
"<当前文件名 visibility=""True"" >" & vbCrLf &
"</当前文件名> " & vbCrLf &
"<当前文件扩展名 visibility=""True"" >" & vbCrLf &
"</当前文件扩展名> " & vbCrLf &
"<当前文件之带扩展名的文件名 visibility=""True"" >" & vbCrLf &
"</当前文件之带扩展名的文件名> " & vbCrLf &
"<当前文件大小 visibility=""True"" >" & vbCrLf &
"</当前文件大小> " & vbCrLf &
"<当前文件是GIF visibility=""True"" >" & vbCrLf &
"</当前文件是GIF> " & vbCrLf &
"<分辨率像素高 visibility=""True"" >" & vbCrLf &
"</分辨率像素高> " & vbCrLf &
"<分辨率像素宽 visibility=""True"" >" & vbCrLf &
"</分辨率像素宽> " & vbCrLf &
"<帧数 visibility=""True"" >" & vbCrLf &
"</帧数> " & vbCrLf &
"</GIF文件项> " & vbCrLf &
"<图片文件项> " & vbCrLf &
"<当前文件全路径 visibility=""True"" >" & vbCrLf &
"</当前文件全路径> " & vbCrLf &
"<当前文件之目录 visibility=""True"" >" & vbCrLf &
"</当前文件之目录> " & vbCrLf &
"<当前文件名 visibility=""True"" >" & vbCrLf &
"</当前文件名> " & vbCrLf &
"<当前文件扩展名 visibility=""True"" >" & vbCrLf &
"</当前文件扩展名> " & vbCrLf &
"<当前文件之带扩展名的文件名 visibility=""True"" >" & vbCrLf &
"</当前文件之带扩展名的文件名> " & vbCrLf &
"<当前文件大小 visibility=""True"" >" & vbCrLf &
"</当前文件大小> " & vbCrLf &
"<当前文件是GIF visibility=""True"" >" & vbCrLf &
"</当前文件是GIF> " & vbCrLf &
"<分辨率像素高 visibility=""True"" >" & vbCrLf &
"</分辨率像素高> " & vbCrLf &
"<分辨率像素宽 visibility=""True"" >" & vbCrLf &
"</分辨率像素宽> " & vbCrLf &
"</图片文件项> " & vbCrLf &
"<文档文件项> " & vbCrLf &
"<当前文件全路径 visibility=""True"" >" & vbCrLf &
"</当前文件全路径> " & vbCrLf &
"<当前文件之目录 visibility=""True"" >" & vbCrLf &
"</当前文件之目录> " & vbCrLf &
"<当前文件名 visibility=""True"" >" & vbCrLf &
"</当前文件名> " & vbCrLf &
"<当前文件扩展名 visibility=""True"" >" & vbCrLf &
"</当前文件扩展名> " & vbCrLf &
"<当前文件之带扩展名的文件名 visibility=""True"" >" & vbCrLf &
"</当前文件之带扩展名的文件名> " & vbCrLf &
"<当前文件大小 visibility=""True"" >" & vbCrLf &
"</当前文件大小> " & vbCrLf &
"</文档文件项> " & vbCrLf &
"<其他文件项> " & vbCrLf &
"<当前文件全路径 visibility=""True"" >" & vbCrLf &
"</当前文件全路径> " & vbCrLf &
"<当前文件之目录 visibility=""True"" >" & vbCrLf &
"</当前文件之目录> " & vbCrLf &
"<当前文件名 visibility=""True"" >" & vbCrLf &
"</当前文件名> " & vbCrLf &
"<当前文件扩展名 visibility=""True"" >" & vbCrLf &
"</当前文件扩展名> " & vbCrLf &
"<当前文件之带扩展名的文件名 visibility=""True"" >" & vbCrLf &
"</当前文件之带扩展名的文件名> " & vbCrLf &
"<当前文件大小 visibility=""True"" >" & vbCrLf &
"</当前文件大小> " & vbCrLf &
"</其他文件项> " & vbCrLf &
"</FileInfoBoard> " & vbCrLf &
"<FileListBoard><OutputPorts>" & strOutputPorts & "</OutputPorts></FileListBoard> " & vbCrLf &
"<TaskManagerBar> " & vbCrLf &
"<TasksList " & glob任务栏MaxTaskNumberName & "=""" & glob任务栏DefaultMaxTaskNumber & """/> " & vbCrLf &
"<TaskRunningList " & glob任务栏MaxTaskNumberName & "=""" & glob任务栏DefaultMaxOtherTaskNumber & """/> " & vbCrLf &
"<TaskDoneList " & glob任务栏MaxTaskNumberName & "=""" & glob任务栏DefaultMaxOtherTaskNumber & """/> " & vbCrLf &
"<InteriorTasksList " & glob任务栏MaxTaskNumberName & "=""" & glob任务栏DefaultMaxTaskNumber & """/> " & vbCrLf &
"<TheRunningInteriorTasks " & glob任务栏MaxTaskNumberName & "=""" & glob任务栏DefaultMaxTaskNumber & """/> " & vbCrLf &
"<OutputPorts>" & strOutputPorts & "</OutputPorts> " & vbCrLf &
"</TaskManagerBar> " & vbCrLf &
"</MainWinUI> " & vbCrLf &
"</AppUserConofig>")

        Return XmlDoc4UserConfig

    End Function


    ''' <summary>
    ''' The document creates the attribute but does not attach it; the caller has to add it to an
    ''' element's Attributes.
    ''' </summary>
    Public Function CreateANewXmlAttribute(ByRef SourceXmlDoc As XmlDocument, AttrName As String, AttrValue As String) As XmlAttribute

        Dim xmlattr As XmlAttribute = SourceXmlDoc.CreateAttribute(AttrName)
        xmlattr.Value = AttrValue
        Return xmlattr


    End Function

    Public Function XmlDocument2XDocument(XmlDoc As XmlDocument) As XDocument
        Return Nothing
    End Function
#Region "ID生成函数"
    Public Function globAction4GetAocGUIDString() As String

        ' "OC_" plus a GUID in the default hyphenated 36-character form, 39 characters in all.
        Return "OC_" & Guid.NewGuid().ToString()

    End Function
    Public Function globAction4GetARandomNameString() As String

        ' GetRandomFileName returns a random 8.3-style name such as x2k4m9qz.abc; dropping the
        ' extension leaves the 8-character part.
        Return Path.GetFileNameWithoutExtension(Path.GetRandomFileName)

    End Function


    '20220701 

    Public Function globAction4ID2参数属性表NameString(ID As String) As String

        ' For example, the ID Device_5kh1edgq gives PAR_Device_5kh1edgq.
        Return "PAR_" & ID

    End Function

#End Region

End Module
