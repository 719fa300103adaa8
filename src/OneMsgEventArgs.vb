''' <summary>
''' Event data holding one message string and two optional identifier strings, all read-only and set
''' only at construction.
''' </summary>
Public Class OneMsgEventArgs
    Inherits EventArgs
    Public ReadOnly OneMsg As String
    Public ReadOnly IDtoWho As String = ""
    Public ReadOnly IDbyWho As String = ""

    ''' <summary>
    ''' Omitted identifiers arrive as empty strings.
    ''' </summary>
    Sub New(ByVal strMsg As String, Optional ByVal ID2Who As String = "", Optional ByVal IDFromWho As String = "")
        MyBase.New()
        OneMsg = strMsg
        IDtoWho = ID2Who
        IDbyWho = IDFromWho
    End Sub
End Class
