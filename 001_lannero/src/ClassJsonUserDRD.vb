''' <summary>
''' Holds one user record as properties over private fields, with no validation; values are only
''' stored and returned.
''' </summary>
Public Class ClassJsonUserDRD
    ''' <summary>
    ''' The five strings start as "" rather than Nothing and both flags start False, so a fresh
    ''' instance reads back empty values.
    ''' </summary>
    Private _email As String = ""
    Private _first_name As String = ""
    Private _last_name As String = ""
    ''' <summary>
    ''' password is kept exactly as assigned; this class does no hashing or trimming of it.
    ''' </summary>
    Private _password As String = ""
    Private _telephone As String = ""
    Private _check As Boolean = False
    Private _phone_approved As Boolean = False
    ''' <summary>
    ''' This is the only field without an initializer, so it stays Nothing until an array is
    ''' assigned and readers must check for Nothing first.
    ''' </summary>
    Private _user_delivery_addresses As User_Delivery_Addresses()
    Public Property email As String
        Get
            Return _email
        End Get
        Set(value As String)
            _email = value
        End Set
    End Property
    Public Property first_name As String
        Get
            Return _first_name
        End Get
        Set(value As String)
            _first_name = value
        End Set
    End Property
    Public Property last_name As String
        Get
            Return _last_name
        End Get
        Set(value As String)
            _last_name = value
        End Set
    End Property
    Public Property password As String
        Get
            Return _password
        End Get
        Set(value As String)
            _password = value
        End Set
    End Property
    Public Property telephone As String
        Get
            Return _telephone
        End Get
        Set(value As String)
            _telephone = value
        End Set
    End Property
    Public Property check As Boolean
        Get
            Return _check
        End Get
        Set(value As Boolean)
            _check = value
        End Set
    End Property
    Public Property phone_approved As Boolean
        Get
            Return _phone_approved
        End Get
        Set(value As Boolean)
            _phone_approved = value
        End Set
    End Property
    Public Property user_delivery_addresses As User_Delivery_Addresses()
        Get
            Return _user_delivery_addresses
        End Get
        Set(value As User_Delivery_Addresses())
            _user_delivery_addresses = value
        End Set
    End Property
End Class
