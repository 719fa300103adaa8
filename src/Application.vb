' Keeps the application to a single running instance by means of a named mutex. The constructor
' first tries to open an existing mutex, and if that fails it creates one that it owns. If either
' step finds another instance, it shows a message, flags the run as interrupted and shuts down.
' Startup loads the saved data and stores a delegate in the resources. Exit backs up the data only
' for a run that was not interrupted, then disposes the mutex.
Imports System.Threading
Imports System.Windows

Class Application

    ' 启动时发生。  使用此事件，对 StartupUri 中指定的窗口进行开始实例化和初始设置。   
    Private Sub Application_Startup(sender As Object, e As StartupEventArgs) Handles MyBase.Startup
        IniSourceData()  '读取保存的数据
        Resources("TestAction") = New globAction4OneMsg(AddressOf testMe)
    End Sub

    ' 发生应用程序级的未处理异常时发生。
    Private Sub Application_DispatcherUnhandledException(sender As Object, e As Windows.Threading.DispatcherUnhandledExceptionEventArgs) Handles MyBase.DispatcherUnhandledException
        MsgBox("应用程序级异常： " & e.Exception.Message)
        ' Marking the exception handled keeps the application running after the message box is
        ' closed.
        e.Handled = True
    End Sub

    ' 在应用程序关闭时发生。
    Private Sub Application_Exit(sender As Object, e As ExitEventArgs) Handles MyBase.Exit
        ' A second instance that was refused in the constructor skips the backup.
        If bnlIsInterrupted = False Then
            BackUpSourceData()   ' 备份数据
        End If
        If MyAppMutex IsNot Nothing Then MyAppMutex.Dispose()

    End Sub

    Private Const GlobalMutexName As String = "HelloSharpSamIsHere"
    Private MyAppMutex As Mutex = Nothing
    Private bnlIsInterrupted As Boolean = False
    Public Sub New()
        ' VB's And evaluates both sides. Success here means another instance already holds the
        ' mutex.
        If Mutex.TryOpenExisting(GlobalMutexName, MyAppMutex) And MyAppMutex IsNot Nothing Then
            MsgBox("程序已经运行！")
            bnlIsInterrupted = True
            Application.Current.Shutdown()
            Return
        End If

        Dim blnCreatedNew As Boolean = False
        ' blnCreatedNew comes back False when another process created the mutex between the open
        ' attempt above and this call.
        MyAppMutex = New Mutex(True, GlobalMutexName, blnCreatedNew)
        If Not blnCreatedNew Then
            MsgBox("程序已经运行！")
            bnlIsInterrupted = True
            Application.Current.Shutdown()
            Return
        End If
        bnlIsInterrupted = False
    End Sub

End Class
