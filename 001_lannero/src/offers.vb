''' <summary>
''' Wraps one private Integer, read and written through property g without checks.
''' </summary>
Public Class offers
    Private _offers As Integer
    Public Property g() As Integer
        Get
            Return _offers
        End Get
        Set(ByVal value As Integer)
            _offers = value
        End Set
    End Property
End Class
