' Two plain data holders carry an address and a user account, all as strings except one Boolean on
' the address. Neither class has any logic: every property reads and writes its backing field
' directly, with no validation, trimming or conversion, so callers fill an instance field by field
' and get back exactly what they set. The fields have no initializers, so unset strings read as
' Nothing and main reads as False.
Imports Microsoft.VisualBasic

''' <summary>
''' Holds one address and has no constructor with arguments, so an instance starts empty and is
''' filled through its setters.
''' </summary>
Public Class DRDAddress

    Private _city As String
    Private _delivery_zone As String
    Private _street_name As String
    Private _street_number As String
    Private _associated_name As String
    Private _reference As String
    Private _frontend_user As String
    ''' <summary>
    ''' The only Boolean here; it starts False, and nothing in the class stops several address
    ''' instances from all having it set to True.
    ''' </summary>
    Private _main As Boolean

    Public Property city() As String
        Get
            Return _city
        End Get
        Set(ByVal Value As String)
            _city = Value
        End Set
    End Property

    Public Property delivery_zone() As String
        Get
            Return _delivery_zone
        End Get
        Set(ByVal Value As String)
            _delivery_zone = Value
        End Set
    End Property

    Public Property street_name() As String
        Get
            Return _street_name
        End Get
        Set(ByVal Value As String)
            _street_name = Value
        End Set
    End Property

    Public Property street_number() As String
        Get
            Return _street_number
        End Get
        Set(ByVal Value As String)
            _street_number = Value
        End Set
    End Property

    Public Property associated_name() As String
        Get
            Return _associated_name
        End Get
        Set(ByVal Value As String)
            _associated_name = Value
        End Set
    End Property

    Public Property reference() As String
        Get
            Return _reference
        End Get
        Set(ByVal Value As String)
            _reference = Value
        End Set
    End Property

    Public Property frontend_user() As String
        Get
            Return _frontend_user
        End Get
        Set(ByVal Value As String)
            _frontend_user = Value
        End Set
    End Property
    
    Public Property main() As Boolean
        Get
            Return _main
        End Get
        Set(ByVal Value As Boolean)
            _main = Value
        End Set
    End Property
    
End Class

''' <summary>
''' Holds one user's account fields. Every value, including date_of_birth and telephone, is free
''' text, so any format check or parsing has to happen where the value is set or read.
''' </summary>
Public Class DRDUser

    Private _email As String
    Private _first_name As String
    Private _last_name As String
    Private _password As String
    Private _date_of_birth As String
    Private _gender As String
    Private _telephone As String

    Public Property email() As String
        Get
            Return _email
        End Get
        Set(ByVal Value As String)
            _email = Value
        End Set
    End Property

    Public Property first_name() As String
        Get
            Return _first_name
        End Get
        Set(ByVal Value As String)
            _first_name = Value
        End Set
    End Property

    Public Property last_name() As String
        Get
            Return _last_name
        End Get
        Set(ByVal Value As String)
            _last_name = Value
        End Set
    End Property

    Public Property password() As String
        Get
            Return _password
        End Get
        Set(ByVal Value As String)
            ' Stored exactly as assigned; the getter returns the same string unchanged.
            _password = Value
        End Set
    End Property

    Public Property date_of_birth() As String
        Get
            Return _date_of_birth
        End Get
        Set(ByVal Value As String)
            ' No date parsing is done, so an empty or malformed string is accepted and returned as
            ' it was set.
            _date_of_birth = Value
        End Set
    End Property

    Public Property gender() As String
        Get
            Return _gender
        End Get
        Set(ByVal Value As String)
            _gender = Value
        End Set
    End Property

    Public Property telephone() As String
        Get
            Return _telephone
        End Get
        Set(ByVal Value As String)
            _telephone = Value
        End Set
    End Property

End Class
