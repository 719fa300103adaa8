' Holds file-related facts as six string properties (FileFullPath, FileDirectory and four with
' Chinese names), each able to notify listeners when it changes. Every setter first writes its
' private backing field and then raises PropertyChanged with the property's own name, so the
' handler can read the new value straight away. Bindings must use those exact names, including the
' Chinese ones. Because every backing field starts as an empty string, a new object reports ""
' instead of Nothing until a value is assigned.
Imports System.ComponentModel
Friend Class clsParseInfoOfDefault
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
    ''' <summary>
    ''' 文件大小 is stored as a String, so any units or formatting come from whoever assigns it. Nothing
    ''' here converts, parses or validates the value.
    ''' </summary>
    Property 文件大小() As String
        Get
            Return 文件大小Str
        End Get
        Set(ByVal value As String)
            文件大小Str = value
            OnPropertyChanged("文件大小")
        End Set
    End Property
End Class
