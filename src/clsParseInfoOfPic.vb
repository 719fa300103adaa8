' Holds parsed details of an image file so a view can bind to them: path, directory, the name
' strings, size text, pixel width and height, and the 是gif文件 flag. Each setter stores the value
' and raises PropertyChanged with the property's own name, without comparing it to the old value.
' Nothing is read from the file here; callers fill each property after parsing.
Imports System.ComponentModel

Friend Class clsParseInfoOfPic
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
    ''' True 是gif动图 False 不是gif动图
    ''' </summary>
    Private 是gif文件bnl As Boolean = False

    ''' <summary>
    ''' 1024
    ''' </summary>
    Private 分辨率像素宽int As Double = 0

    ''' <summary>
    ''' 576
    ''' </summary>
    Private 分辨率像素高int As Double = 0


    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged
    Private Sub OnPropertyChanged(ByVal info As String)

        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(info))

    End Sub


    ''' <summary>
    ''' Leaves all fields at their initializers: empty strings, zero width and height, and a False
    ''' flag.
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
    ''' Size is kept as display text, not a byte count, so sorting it as text would place "9" after
    ''' "10".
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
    ''' Unlike clsParseInfoOfGif, width and height are Double on both the property and the field, so
    ''' fractional values pass through without rounding.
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
    ''' The flag defaults to False, so a file counts as not flagged until a caller sets it. It
    ''' notifies with the literal "是gif文件", so renaming the property without updating that string
    ''' would silently break bindings to it.
    ''' </summary>
    Public Property 是gif文件 As Boolean
        Get
            Return 是gif文件bnl
        End Get
        Set(value As Boolean)

            是gif文件bnl = value

            OnPropertyChanged("是gif文件")

        End Set
    End Property
End Class
