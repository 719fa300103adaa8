' Holds parsed details of an image file so a view can bind to them: path, directory, the name
' strings, size, pixel width and height, and 帧数. Every setter stores its value and raises
' PropertyChanged with the property name. Several public property types differ from their backing
' fields, so Visual Basic's implicit conversions run on each get and set. Callers must fill every
' value; nothing is read from the file here.
Imports System.ComponentModel

Friend Class clsParseInfoOfGif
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
    ''' 1024
    ''' </summary>
    Private 分辨率像素宽int As Integer = 0

    ''' <summary>
    ''' 576
    ''' </summary>
    Private 分辨率像素高int As Integer = 0

    ''' <summary>
    ''' 76
    ''' </summary>
    Private 帧数int As Integer = 0

    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged
    Private Sub OnPropertyChanged(ByVal info As String)

        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(info))

    End Sub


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
    ''' The property is Long but its backing field is a String, so each access converts between the
    ''' two. For example, setting 2048 stores the text "2048", and reading converts it back to 2048.
    ''' </summary>
    Public Property 文件大小 As Long
        Get
            Return 文件大小Str
        End Get
        Set(value As Long)

            文件大小Str = value

            OnPropertyChanged("文件大小")

        End Set
    End Property


    ''' <summary>
    ''' The backing field is Integer, so the Double value is rounded to the nearest whole number,
    ''' with ties going to the even number. For example, 1023.6 is stored as 1024 and 1022.5 as
    ''' 1022, and the getter returns that whole number as a Double.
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

    ''' <summary>
    ''' The height is rounded the same way as the width.
    ''' </summary>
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
    ''' 帧数 is Integer on both the property and the field, so no conversion happens.
    ''' </summary>
    Public Property 帧数 As Integer
        Get
            Return 帧数int
        End Get
        Set(value As Integer)

            帧数int = value

            OnPropertyChanged("帧数")

        End Set
    End Property


End Class
