' Holds the same six notifying string properties as clsParseInfoOfDefault, plus one Integer
' property, 字数. Each setter writes its backing field and then raises PropertyChanged with the
' matching property name, so a bound view refreshes after every assignment, whatever the order.
' String fields start as empty strings and the Integer starts at 0, so an object nobody has filled
' in yields "" and 0 rather than Nothing.
Imports System.ComponentModel
Friend Class clsParseInfoOfTxt
    Implements INotifyPropertyChanged
    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged
    Private Sub OnPropertyChanged(ByVal info As String)
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(info))
    End Sub
    '" = Nothing",默认情况下对象是这一条，可以省略，但是不方便知道对象的初始内容，所以不建议省略
    Private FileFullPathStr As String = ""
    Private FileDirectoryStr As String = ""
    Private 文件名Str As String = ""
    Private 文件扩展名Str As String = ""
    Private 文件之带扩展名的文件名Str As String = ""
    Private 文件大小Str As String = ""
    ''' <summary>
    ''' Starts at 0, so an unassigned value reads as zero. The setter accepts any Integer, including
    ''' negatives, without checking it.
    ''' </summary>
    Private 字数int As Integer = 0
    Property FileFullPath() As String
        Get
            Return FileFullPathStr
        End Get
        Set(ByVal value As String)
            FileFullPathStr = value
            OnPropertyChanged("FileFullPath")
        End Set
    End Property
    Property FileDirectory() As String
        Get
            Return FileDirectoryStr
        End Get
        Set(ByVal value As String)
            FileDirectoryStr = value
            OnPropertyChanged("FileDirectory")
        End Set
    End Property
    Property 文件名() As String
        Get
            Return 文件名Str
        End Get
        Set(ByVal value As String)
            文件名Str = value
            OnPropertyChanged("文件名")
        End Set
    End Property
    Property 文件扩展名() As String
        Get
            Return 文件扩展名Str
        End Get
        Set(ByVal value As String)
            文件扩展名Str = value
            OnPropertyChanged("文件扩展名")
        End Set
    End Property
    Property 文件之带扩展名的文件名() As String
        Get
            Return 文件之带扩展名的文件名Str
        End Get
        Set(ByVal value As String)
            文件之带扩展名的文件名Str = value
            OnPropertyChanged("文件之带扩展名的文件名")
        End Set
    End Property
    Property 文件大小() As String
        Get
            Return 文件大小Str
        End Get
        Set(ByVal value As String)
            文件大小Str = value
            OnPropertyChanged("文件大小")
        End Set
    End Property
    ''' <summary>
    ''' Unlike the other properties, this one exposes an Integer, so a binding receives a number and
    ''' any text formatting is left to the listener.
    ''' </summary>
    Property 字数() As Integer
        Get
            Return 字数int
        End Get
        Set(ByVal value As Integer)
            字数int = value
            OnPropertyChanged("字数")
        End Set
    End Property
End Class
