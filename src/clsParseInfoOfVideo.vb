' Holds parsed details of a video file so a view can bind to them: path, directory, the name
' strings, size text, the Doubles 当前时刻 and 时长秒数, pixel width and height, and 帧率 kept as text. Each
' property is a get/set over a private field. Each setter raises PropertyChanged with the
' property's name, so a bound view refreshes after every assignment, including one that repeats
' the current value. No values are derived or validated; callers must fill them.
Imports System.ComponentModel

Friend Class clsParseInfoOfVideo
    Implements INotifyPropertyChanged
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

    ''' <summary>
    ''' 1024
    ''' </summary>
    Private 分辨率像素宽int As Double = 0

    ''' <summary>
    ''' 576
    ''' </summary>
    Private 分辨率像素高int As Double = 0


    ''' <summary>
    ''' 25
    ''' </summary>
    Private 帧率int As String


    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged
    Private Sub OnPropertyChanged(ByVal info As String)

        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(info))

    End Sub


    ''' <summary>
    ''' Constructs an empty record; every value keeps its initializer until a caller assigns it.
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

            OnPropertyChanged("当前时刻")

        End Set
    End Property

    ''' <summary>
    ''' 1周期（秒数）
    ''' </summary>
    Public Property 时长秒数 As Double
        Get
            ' Both time values are plain Doubles with no range check. For example, a ratio 当前时刻 /
            ' 时长秒数 of 30 and 120 gives 0.25. If 时长秒数 is still 0, Double division returns Infinity
            ' or NaN instead of throwing.
            Return 时长秒数dbl
        End Get
        Set(value As Double)

            时长秒数dbl = value

            OnPropertyChanged("时长秒数")

        End Set
    End Property

    ''' <summary>
    ''' Width and height are Doubles on both sides, so no rounding happens on set.
    ''' </summary>
    Public Property 分辨率像素宽 As Double
        Get
            Return 分辨率像素宽int
        End Get
        Set(value As Double)

            分辨率像素宽int = value

            OnPropertyChanged("分辨率像素宽")

        End Set
    End Property

    Public Property 分辨率像素高 As Double
        Get
            Return 分辨率像素高int
        End Get
        Set(value As Double)

            分辨率像素高int = value

            OnPropertyChanged("分辨率像素高")

        End Set
    End Property

    ''' <summary>
    ''' Unlike the other string fields, the backing field has no initializer, so this returns
    ''' Nothing before the first set while the other string properties return "". Any text is
    ''' accepted, since it is never parsed here.
    ''' </summary>
    Public Property 帧率 As String
        Get
            Return 帧率int
        End Get
        Set(value As String)

            帧率int = value

            OnPropertyChanged("帧率")

        End Set
    End Property


End Class
