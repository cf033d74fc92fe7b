''' <summary>
''' Envelope pairing the login credentials of a web order with the order payload; both start Nothing
''' and must be set before their members are used.
''' </summary>
Public Class WebOrder
    Private _login As WebOrderLogin
    Public Property login() As WebOrderLogin
        Get
            Return _login
        End Get
        Set(ByVal value As WebOrderLogin)
            _login = value
        End Set
    End Property

    Private _data As WebPrnString

    Public Property data() As WebPrnString
        Get
            Return _data
        End Get
        Set(ByVal value As WebPrnString)
            _data = value
        End Set
    End Property

End Class
