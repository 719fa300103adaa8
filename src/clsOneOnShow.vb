' Describes one file picked for display: its path, its file type, which display screen applies,
' and a detail object of unfixed type. Those four properties raise PropertyChanged on each set.
' The pixel size, GIF flag and length are plain public fields that raise no notification, so
' bindings to them will not refresh when they change.
Imports System.ComponentModel

Friend Class clsOneOnShow
    Implements INotifyPropertyChanged
    ''' <summary>
    ''' Starts as an empty string, but both constructors overwrite it through strOriginFilePath; the
    ''' parameterless one sets it to Nothing.
    ''' </summary>
    Private FileFullPathStr As String = ""
    Private _FEnumFileType As EnumTFileType
    Private _FEnumFileShowType As EnumTDisplayScreenIndex
    Private FileDetailInfoObj As Object

    Public pixelW As Integer = 0
    Public pixelH As Integer = 0
    Public bnlIsGif As Boolean = False

    Public fileLength As Long = 0

    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged
    Private Sub OnPropertyChanged(ByVal info As String)

        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(info))

    End Sub


    ''' <summary>
    ''' Defaults the file type to TVideo and the display screen to TOthers; the path becomes Nothing
    ''' rather than keeping the empty-string initializer.
    ''' </summary>
    Public Sub New()

        strOriginFilePath = Nothing
        FEnumFileType = EnumTFileType.TVideo
        FileDetailInfoObj = Nothing

        FEnumFileShowType = EnumTDisplayScreenIndex.TOthers
    End Sub


    Public Sub New(strFileFullPath As String, enuEnumFileTpye As EnumTFileType, enuEnumFileShowTpye As EnumTDisplayScreenIndex, objFileDetailInfoObj As Object)
        strOriginFilePath = strFileFullPath
        FEnumFileType = enuEnumFileTpye
        FEnumFileShowType = enuEnumFileShowTpye
        ' Assigns the field directly instead of going through FileDetailInfo, so unlike the other
        ' three values it raises no notification here.
        FileDetailInfoObj = objFileDetailInfoObj

    End Sub

    Public Property strOriginFilePath As String
        Get
            Return FileFullPathStr
        End Get
        Set(value As String)

            FileFullPathStr = value

            OnPropertyChanged("strOriginFilePath")

        End Set
    End Property

    Public Property FEnumFileType As EnumTFileType
        Get
            Return _FEnumFileType
        End Get
        Set(value As EnumTFileType)

            _FEnumFileType = value

            OnPropertyChanged("FEnumFileType")


        End Set
    End Property

    Public Property FEnumFileShowType As EnumTDisplayScreenIndex
        Get
            Return _FEnumFileShowType
        End Get
        Set(value As EnumTDisplayScreenIndex)

            _FEnumFileShowType = value

            OnPropertyChanged("FEnumFileShowType")


        End Set
    End Property

    Public Property FileDetailInfo As Object
        Get
            Return FileDetailInfoObj
        End Get
        Set(value As Object)
            Me.FileDetailInfoObj = value
            OnPropertyChanged("FileDetailInfo")

        End Set
    End Property


End Class
