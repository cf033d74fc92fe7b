''' <summary>
''' Holds a user id and password pair. Both start as empty strings rather than Nothing, so reads
''' before assignment return empty text.
''' </summary>
Public Class WebOrderLogin
    Private _userid As String = ""
    Public Property userid() As String
        Get
            Return _userid
        End Get
        Set(ByVal value As String)
            _userid = value
        End Set
    End Property

    Private _pass As String = ""
    Public Property pass() As String
        Get
            Return _pass
        End Get
        Set(ByVal value As String)
            _pass = value
        End Set
    End Property
End Class
