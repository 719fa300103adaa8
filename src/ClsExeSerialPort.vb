' Declares the row names of the serial settings and the fields behind ClsExeSerialPort's
' properties: the parameter table and its recorded name, the instruction, word and shared tables,
' the cached lists, the order handler and the last output path.
Imports System.IO.Ports


Partial Public Class ClsExeSerialPort
    Implements IOneCancer
    '常量
    Const Cst_端口号 As String = "端口号"
    ''' <summary>
    ''' These texts are the 名称 values of the serial-setting rows, used when seeding, reading and
    ''' writing them.
    ''' </summary>
    Const Cst_波特率 As String = "波特率"
    Const Cst_奇偶校验位 As String = "奇偶校验位"
    Const Cst_数据位 As String = "数据位"
    Const Cst_停止位 As String = "停止位"
    Const Cst_握手协议 As String = "握手协议"
    Const Cst_行结束符 As String = "行结束符"
    '-------------------------------------------------------------------
    '自己内部定义的变量，区分的重要标准是用不用存到数据库中
    '-------------------------------------------------------------------
    '绑定的变量
    '--------------------------------------------------------------
    '仨必要结构：1个基本信息表2个必须的子表，多个可能的子表
    '基本信息表包括所有的通用信息项和部分必须的属性，用KeyValue的形式
    '第一个子表是用于d定制指令表达式，包括词汇和语法分隔符
    '第二个子表设定指令表中的每个关键词，包括表达的参数还是空，还有变换式样
    Dim str参数属性表名 As String = ""
    ''' <summary>
    ''' 具体设备的参数都放到这个表中，包括定制串口的不同写访问错误溢出的行为定义
    ''' 还有窗体的状态存放
    ''' </summary>
    ''' <remarks></remarks>
    Dim dt参数属性表 As DataTable
    ''' <summary>
    ''' Reused by the list getters, which clear and refill them on each read.
    ''' </summary>
    Dim myMasterList As New List(Of String)
    Dim mySlaverList As New List(Of String)
    Dim my同事List As New List(Of String)
    Dim myUIStyle4Status As New List(Of String)
    Dim On_Handler_Order2Me As Module4GlobalData.globAction4OneMsg
    ''' <summary>
    ''' 用于定制串口的指令和对应的表达式
    ''' </summary>
    ''' <remarks></remarks>
    Dim dt指令表 As DataTable
    ''' <summary>
    ''' 1列是的所谓通用名词汇，1列是该设备使用的专用名词汇
    ''' </summary>
    ''' <remarks></remarks>
    Dim dt词汇表 As DataTable
    ''' <summary>
    ''' 包含设备的命令中所需要的最多的公用数据，每个定点设备依然要检索和选择所需要的参数
    ''' 这个表依然应该摊平，即只有键值对，
    ''' </summary>
    ''' <remarks></remarks>
    Dim dt通用表 As DataTable

    ''' <summary>
    ''' Set by Get名词的通用表达式 and Get等长切割模组 as they expand words.
    ''' </summary>
    Dim str输出文件全路径 As String = ""

End Class
