' Holds six free-text string properties (FromWho, ToWho, What, AtWhen, Where, How) that
' change-aware consumers such as data bindings can observe. Each setter stores the value in its
' private backing field and then calls OnPropertyChanged with that property's name, so a listener
' sees every assignment in whatever order the properties are set. The backing fields have no
' initializer, so each property reads Nothing until it is first assigned.
Imports System.ComponentModel
Friend Class clsOperationEndPoint
    Implements INotifyPropertyChanged
    Public Event PropertyChanged As PropertyChangedEventHandler Implements INotifyPropertyChanged.PropertyChanged
    ''' <summary>
    ''' Raises PropertyChanged on every call, even when a setter assigns the value it already holds.
    ''' The info string must match the property name exactly, including case, or a bound listener
    ''' will not recognise which property changed.
    ''' </summary>
    Private Sub OnPropertyChanged(ByVal info As String)
        RaiseEvent PropertyChanged(Me, New PropertyChangedEventArgs(info))
    End Sub

    Public Sub New()

    End Sub
    Public Sub New(ByVal strSerializedOneEndPointl As String)
    End Sub

    Public Overrides Function ToString() As String
        Return ""
    End Function
    Private strFromWho As String
    Private strToWho As String
    Private strWhat As String
    Private strAtWhen As String
    Private strWhere As String
    Private strHow As String
    Public Property FromWho() As String
        Get
            Return strFromWho
        End Get
        Set(value As String)
            strFromWho = value
            OnPropertyChanged("FromWho")
        End Set
    End Property
    Public Property ToWho() As String
        Get
            Return strToWho
        End Get
        Set(value As String)
            strToWho = value
            OnPropertyChanged("ToWho")
        End Set
    End Property
    Public Property AtWhen() As String
        Get
            Return strAtWhen
        End Get
        Set(value As String)
            strAtWhen = value
            OnPropertyChanged("AtWhen")
        End Set
    End Property
    Public Property Where() As String
        Get
            Return strWhere
        End Get
        Set(value As String)
            strWhere = value
            OnPropertyChanged("Where")
        End Set
    End Property
    Public Property What() As String
        Get
            Return strWhat
        End Get
        Set(value As String)
            strWhat = value
            OnPropertyChanged("What")
        End Set
    End Property
    Public Property How() As String
        Get
            Return strHow
        End Get
        Set(value As String)
            strHow = value
            OnPropertyChanged("How")
        End Set
    End Property
End Class
