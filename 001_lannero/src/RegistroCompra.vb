''' <summary>
''' Holds eleven text values as String properties, each a direct read and write of its private
''' field. There is no constructor, so every property returns Nothing until assigned, unlike
''' GetTarjetasCliente, which sets its two strings to "".
''' </summary>
Public Class RegistroCompra
    Private _secret_key As String
    Private _numero_afiliacion As String
    Private _terminal As String
    Private _telefono As String
    Private _nombre_cliente As String
    ''' <summary>
    ''' tarjeta and hash_tarjeta are independent fields; nothing here derives one from the other, so
    ''' the caller must set both.
    ''' </summary>
    Private _tarjeta As String
    Private _hash_tarjeta As String
    ''' <summary>
    ''' fecha_de_vencimiento is plain text too; no date type or format check is applied.
    ''' </summary>
    Private _fecha_de_vencimiento As String
    Private _alias_tarjeta As String
    ''' <summary>
    ''' monto is a String, not a number, so its format, including the decimal separator and the
    ''' digits after it, is whatever the caller writes; no parsing or rounding happens here.
    ''' </summary>
    Private _monto As String
    ''' <summary>
    ''' Because cvv2 is a String, it keeps any leading zeros exactly as given, which an Integer
    ''' would drop.
    ''' </summary>
    Private _cvv2 As String


    Public Property secret_key As String
        Get
            Return _secret_key
        End Get
        Set(value As String)
            _secret_key = value
        End Set
    End Property
    Public Property numero_afiliacion As String
        Get
            Return _numero_afiliacion
        End Get
        Set(value As String)
            _numero_afiliacion = value
        End Set
    End Property
    Public Property terminal As String
        Get
            Return _terminal
        End Get
        Set(value As String)
            _terminal = value
        End Set
    End Property
    Public Property telefono As String
        Get
            Return _telefono
        End Get
        Set(value As String)
            _telefono = value
        End Set
    End Property
    Public Property nombre_cliente As String
        Get
            Return _nombre_cliente
        End Get
        Set(value As String)
            _nombre_cliente = value
        End Set
    End Property
    Public Property tarjeta As String
        Get
            Return _tarjeta
        End Get
        Set(value As String)
            _tarjeta = value
        End Set
    End Property
    Public Property hash_tarjeta As String
        Get
            Return _hash_tarjeta
        End Get
        Set(value As String)
            _hash_tarjeta = value
        End Set
    End Property
    Public Property fecha_de_vencimiento As String
        Get
            Return _fecha_de_vencimiento
        End Get
        Set(value As String)
            _fecha_de_vencimiento = value
        End Set
    End Property
    Public Property alias_tarjeta As String
        Get
            Return _alias_tarjeta
        End Get
        Set(value As String)
            _alias_tarjeta = value
        End Set
    End Property
    Public Property monto As String
        Get
            Return _monto
        End Get
        Set(value As String)
            _monto = value
        End Set
    End Property
    Public Property cvv2 As String
        Get
            Return _cvv2
        End Get
        Set(value As String)
            _cvv2 = value
        End Set
    End Property
End Class
