' Holds one file's source path, thumbnail URI and file-type tag as an object that can be bound to.
' Each property setter stores the value and then raises PropertyChanged with that property's name,
' so bound views refresh. Setters never compare the old and new values, so assigning the same
' value still raises a notification.
Imports System.ComponentModel

Friend Class clsFileThumbnailInfo
    Implements INotifyPropertyChanged
    Private _strOriginFilePath As String
    Private _FUriFileThumbnailURI As Uri

    Private _FEnumFileType As EnumTFileType

    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged
    Private Sub OnPropertyChanged(ByVal info As String)

        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(info))

    End Sub

    ''' <summary>
    ''' Starts with no path or URI and the TOthers type. These assignments go through the setters,
    ''' but nothing can have subscribed yet during construction, so no handler runs.
    ''' </summary>
    Public Sub New()
        strOriginFilePath = Nothing
        FUriFileThumbnailURI = Nothing
        FEnumFileType = EnumTFileType.TOthers
    End Sub

    Public Property strOriginFilePath As String
        Get
            Return _strOriginFilePath
        End Get
        Set(value As String)

            _strOriginFilePath = value

            OnPropertyChanged("strOriginFilePath")

        End Set
    End Property

    Public Property FUriFileThumbnailURI As Uri
        Get
            Return _FUriFileThumbnailURI
        End Get
        Set(value As Uri)

            _FUriFileThumbnailURI = value

            OnPropertyChanged("FUriFileThumbnailURI")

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
End Class
