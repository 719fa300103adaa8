' Holds parsed details of a file so a view can bind to them: full path, directory, the name
' strings, a size kept as text, and two Doubles, 当前时刻 and 时长秒数. Each property is a plain get/set
' over a private field, and its setter raises PropertyChanged with the property's own name. Those
' name strings must keep matching the property names, or bound controls stop updating. Nothing
' here is derived or checked, so callers must fill every value themselves.
Imports System.ComponentModel

Friend Class clsParseInfoOfAudio
    Implements INotifyPropertyChanged
    ''' <summary>
    ''' String fields start as empty strings, so an unfilled value reads as "" rather than Nothing.
    ''' </summary>
    Private FileFullPathStr As String = ""

    Private FileDirectoryStr As String = ""


    Private 文件名Str As String = ""

    ''' <summary>
    ''' .mp4
    ''' </summary>
    Private 文件扩展名Str As String = ""

    Private 文件之带扩展名的文件名Str As String = ""

    ''' <summary>
    ''' 143.4MB
    ''' </summary>
    Private 文件大小Str As String = ""

    ''' <summary>
    ''' 个周期（秒数）
    ''' </summary>
    Private 当前时刻dbl As Double = 0

    ''' <summary>
    ''' 个周期（秒数）
    ''' </summary>
    Private 时长秒数dbl As Double = 0



    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged
    Private Sub OnPropertyChanged(ByVal info As String)

        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(info))

    End Sub


    ''' <summary>
    ''' Leaves every field at its initializer; nothing is read from disk.
    ''' </summary>
    Public Sub New()


    End Sub
    Public Property FileFullPath As String
        Get
            Return FileFullPathStr
        End Get
        Set(value As String)

            FileFullPathStr = value

            OnPropertyChanged("FileFullPath")

        End Set
    End Property

    Public Property FileDirectory As String
        Get
            Return FileDirectoryStr
        End Get
        Set(value As String)

            FileDirectoryStr = value

            OnPropertyChanged("FileDirectory")

        End Set
    End Property
    Public Property 文件名 As String
        Get
            Return 文件名Str
        End Get
        Set(value As String)

            文件名Str = value

            OnPropertyChanged("文件名")

        End Set
    End Property

    Public Property 文件扩展名 As String
        Get
            Return 文件扩展名Str
        End Get
        Set(value As String)

            文件扩展名Str = value

            OnPropertyChanged("文件扩展名")

        End Set
    End Property


    Public Property 文件之带扩展名的文件名 As String
        Get
            Return 文件之带扩展名的文件名Str
        End Get
        Set(value As String)

            文件之带扩展名的文件名Str = value

            OnPropertyChanged("文件之带扩展名的文件名")

        End Set
    End Property

    ''' <summary>
    ''' Size is held as preformatted text rather than a byte count, so it cannot be compared or
    ''' summed without parsing it first.
    ''' </summary>
    Public Property 文件大小 As String
        Get
            Return 文件大小Str
        End Get
        Set(value As String)

            文件大小Str = value

            OnPropertyChanged("文件大小")

        End Set
    End Property


    ''' <summary>
    ''' 1周期（秒数）
    ''' </summary>
    Public Property 当前时刻 As Double
        Get
            Return 当前时刻dbl
        End Get
        Set(value As Double)

            当前时刻dbl = value

            ' Raised on every set, even when the value is unchanged, so frequent position updates
            ' notify listeners each time.
            OnPropertyChanged("当前时刻")

        End Set
    End Property

    ''' <summary>
    ''' 1周期（秒数）
    ''' </summary>
    Public Property 时长秒数 As Double
        Get
            Return 时长秒数dbl
        End Get
        Set(value As Double)

            时长秒数dbl = value

            OnPropertyChanged("时长秒数")

        End Set
    End Property


End Class
