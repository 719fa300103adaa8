''' <summary>
''' A worker of the program (the window itself, a command-line or serial-port device): its
''' parameter rows, its tables of instructions and words, its links to masters and slaves, and the
''' messages it raises to them.
''' </summary>
Public Interface IOneCancer
    Event Event_Data2Master As globAction4OneMsg
    Event Event_Error2Master As globAction4OneMsg
    Event Event_Others2Master As globAction4OneMsg
    Event Event_Order2Slaver As globAction4OneMsg

    Property 参数属性表 As DataTable
    ReadOnly Property 类全名 As String
    Property UIStyleName As String
    Property ID As String
    Property 显示名 As String
    Property InputObjName As String
    Property OutputObjName As String
    Property InputObjTypes As String
    Property OutputObjTypes As String
    ReadOnly Property Status As EnumState
    Sub SetMyState(E_State As EnumState)
    ReadOnly Property MyExceptions As List(Of String)
    Sub RemoveOneException(TheException As String)
    Property PowerOnOff As Boolean
    Property 职务 As String
    Property IN4Processing As String
    Property Out4Processed As String
    Property MasterList As List(Of String)
    Property SlaverList As List(Of String)
    Property 同事List As List(Of String)
    Property UIStyle4Status As List(Of String)
    ReadOnly Property OneCancer(ID As String) As IOneCancer

    Property Handler_Order2Me As globAction4OneMsg
    Property Handler_Data2Me As globAction4OneMsg
    Property Handler_Error2Me As globAction4OneMsg
    Property Handler_Others2Me As globAction4OneMsg

    Property 指令表 As DataTable
    Property 词汇表 As DataTable
    Property 通用表 As DataTable
    ReadOnly Property 指令表名 As String
    ReadOnly Property 词汇表名 As String
    ReadOnly Property 通用表名 As String
    Property Spliter4Ins As Char
    Property Spliter4Wds As Char
    Property Char4LogicNot As Char

    Sub StartMe()
    Sub RunACommand(Sender As IOneCancer, OneMsg As OneMsgEventArgs)
    Sub StopMe()
    Sub PauseMe()
    Sub PowerOff()
    Function SelfTest() As Boolean
End Interface
