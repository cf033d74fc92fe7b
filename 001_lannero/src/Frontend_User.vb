''' <summary>
''' Plain data holders for an address, an Rnc record, a payment, a delivery address and contact
''' details. Each is a set of read-write properties over private fields, with no checks or logic.
''' Callers fill the objects field by field and read them back, so any rule on format or range has
''' to be kept by the callers. User_Payment nests offers and gift_cards objects and Rnc nests a
''' Frontend_User; all of these stay Nothing until set. Only User_Delivery_Addresses gives its
''' fields starting values; the other classes start with Nothing strings, zero numbers and False
''' flags.
''' </summary>
Public Class User_Address

''' <summary>
''' Starts as Nothing rather than an empty string, so string methods called on it before it is set
''' will fail.
''' </summary>
Private _address As String
Public Property address() As String
    Get
        Return _address
    End Get
    Set(ByVal value As String)
        _address = value
    End Set
End Property
Private _city As String
Public Property city() As String
    Get
        Return _city
    End Get
    Set(ByVal value As String)
        _city = value
    End Set
End Property
Private _state As String
Public Property state() As String
    Get
        Return _state
    End Get
    Set(ByVal value As String)
        _state = value
    End Set
End Property
Private _zip As String
Public Property zip() As String
    Get
        Return _zip
    End Get
    Set(ByVal value As String)
        _zip = value
    End Set
End Property
''' <summary>
''' Reads 0 until assigned, so a 0 here cannot be told apart from an id that was never set.
''' </summary>
Private _address_id As Integer
Public Property address_id() As Integer
    Get
        Return _address_id
    End Get
    Set(ByVal value As Integer)
        _address_id = value
    End Set
End Property


End Class
''' <summary>
''' Ties an rnc_number and description to the Frontend_User it belongs to, together with a main flag
''' and a resource_uri string.
''' </summary>
Public Class Rnc
    Private _description As String
    Public Property description() As String
        Get
            Return _description
        End Get
        Set(ByVal value As String)
            _description = value
        End Set
    End Property

    ''' <summary>
    ''' Frontend_User declares no members, so this reference carries no data of its own; it starts
    ''' Nothing.
    ''' </summary>
    Private _frontend_user As Frontend_User

    Public Property frontend_user() As Frontend_User
        Get
            Return _frontend_user
        End Get
        Set(ByVal value As Frontend_User)
            _frontend_user = value
        End Set
    End Property

    Private _id As Integer
    Public Property id() As Integer
        Get
            Return _id
        End Get
        Set(ByVal value As Integer)
            _id = value
        End Set
    End Property

    ''' <summary>
    ''' Defaults to False, and nothing in this class stops several records from being marked main at
    ''' once.
    ''' </summary>
    Private _main As Boolean
    Public Property main() As Boolean
        Get
            Return _main
        End Get
        Set(ByVal value As Boolean)
            _main = value
        End Set
    End Property

    Private _resource_uri As String
    Public Property resource_uri() As String
        Get
            Return _resource_uri
        End Get
        Set(ByVal value As String)
            _resource_uri = value
        End Set
    End Property

    Private _rnc_number As String
    Public Property rnc_number() As String
        Get
            Return _rnc_number
        End Get
        Set(ByVal value As String)
            _rnc_number = value
        End Set
    End Property

End Class
''' <summary>
''' Payment details of one order: method, token, amounts, delivery choice, nested offers and gift
''' cards, and the order time in two text forms.
''' </summary>
Public Class User_Payment
    Public Sub New()
	End Sub

    ''' <summary>
    ''' delivery is an Integer, not a Boolean, and the class puts no limit on which numbers it may
    ''' hold.
    ''' </summary>
    Private _delivery As Integer
    Public Property delivery() As Integer
        Get
            Return _delivery
        End Get
        Set(ByVal value As Integer)
            _delivery = value
        End Set
    End Property

    Private _method As String
    Public Property method() As String
        Get
            Return _method
        End Get
        Set(ByVal value As String)
            _method = value
        End Set
    End Property

    Private _token As String
    Public Property token() As String
        Get
            Return _token
        End Get
        Set(ByVal value As String)
            _token = value
        End Set
    End Property

    ''' <summary>
    ''' total and tip are Single while tax and delivery_price are Double. Adding them widens the
    ''' Single to Double and exposes its rounding: a total of 0.1 becomes 0.100000001490116 as a
    ''' Double.
    ''' </summary>
    Private _total As Single
    Public Property total() As Single
        Get
            Return _total
        End Get
        Set(ByVal value As Single)
            _total = value
        End Set
    End Property

    Private _tip As Single
    Public Property tip() As Single
        Get
            Return _tip
        End Get
        Set(ByVal value As Single)
            _tip = value
        End Set
    End Property

    Private _tax As Double
    Public Property tax() As Double
        Get
            Return _tax
        End Get
        Set(ByVal value As Double)
            _tax = value
        End Set
    End Property

    Private _offers As offers

    Public Property offers() As offers
        Get
            Return _offers
        End Get
        Set(ByVal value As offers)
            _offers = value
        End Set
    End Property

    Private _gift_cards As gift_cards

    Public Property gift_cards() As gift_cards
        Get
            Return _gift_cards
        End Get
        Set(ByVal value As gift_cards)
            _gift_cards = value
        End Set
    End Property

    ''' <summary>
    ''' Both order times are kept as raw text, with no parsing or time-zone conversion here, so the
    ''' UTC and local strings agree only if the caller makes them agree.
    ''' </summary>
    Private _order_datetime_utc As String
    Public Property order_datetime_utc() As String
        Get
            Return _order_datetime_utc
        End Get
        Set(ByVal value As String)
            _order_datetime_utc = value
        End Set
    End Property

    Private _delivery_price As Double
    Public Property delivery_price() As Double
        Get
            Return _delivery_price
        End Get
        Set(ByVal value As Double)
            _delivery_price = value
        End Set
    End Property

    Private _order_datetime As String
    Public Property order_datetime() As String
        Get
            Return _order_datetime
        End Get
        Set(ByVal value As String)
            _order_datetime = value
        End Set
    End Property


End Class
''' <summary>
''' Delivery address whose text fields start empty and whose city and delivery_zone start as fixed
''' resource-path strings instead of empty ones.
''' </summary>
Public Class User_Delivery_Addresses
    Public Sub New()
	End Sub
    Private _street_name As String = ""
    Public Property street_name() As String
        Get
            Return _street_name
        End Get
        Set(ByVal value As String)
            _street_name = value
        End Set
    End Property

    Private _street_number As String = ""
    Public Property street_number() As String
        Get
            Return _street_number
        End Get
        Set(ByVal value As String)
            _street_number = value
        End Set
    End Property

    ''' <summary>
    ''' This default is kept whenever a caller does not assign a city, so an address built without
    ''' one still carries this path.
    ''' </summary>
    Private _city As String = "/api/v1/city/1/"
    Public Property city() As String
        Get
            Return _city
        End Get
        Set(ByVal value As String)
            _city = value
        End Set
    End Property

    ''' <summary>
    ''' Same rule as city: the default path stays unless the caller overwrites it.
    ''' </summary>
    Private _delivery_zone As String = "/api/v1/zone/7/"
    Public Property delivery_zone() As String
        Get
            Return _delivery_zone
        End Get
        Set(ByVal value As String)
            _delivery_zone = value
        End Set
    End Property

    Private _associated_name As String = ""
    Public Property associated_name() As String
        Get
            Return _associated_name
        End Get
        Set(ByVal value As String)
            _associated_name = value
        End Set
    End Property

    Private _reference As String = ""
    Public Property reference() As String
        Get
            Return _reference
        End Get
        Set(ByVal value As String)
            _reference = value
        End Set
    End Property

    ''' <summary>
    ''' Starts False, and marking more than one address as main is not prevented here.
    ''' </summary>
    Private _main As Boolean = False
    Public Property main() As Boolean
        Get
            Return _main
        End Get
        Set(ByVal value As Boolean)
            _main = value
        End Set
    End Property

End Class
''' <summary>
''' Contact details of a user: email, first and last name, phone, business id and a numeric phone
''' code.
''' </summary>
Public Class User_Info
    Public Sub New()
	End Sub
    Private _email As String
    Public Property email() As String
        Get
            Return _email
        End Get
        Set(ByVal value As String)
            _email = value
        End Set
    End Property
    Private _first_name As String
    Public Property first_name() As String
        Get
            Return _first_name
        End Get
        Set(ByVal value As String)
            _first_name = value
        End Set
    End Property
    Private _last_name As String
    Public Property last_name() As String
        Get
            Return _last_name
        End Get
        Set(ByVal value As String)
            _last_name = value
        End Set
    End Property
    Private _phone As String
    Public Property phone() As String
        Get
            Return _phone
        End Get
        Set(ByVal value As String)
            _phone = value
        End Set
    End Property
    Private _business_id As String
    Public Property business_id() As String
        Get
            Return _business_id
        End Get
        Set(ByVal value As String)
            _business_id = value
        End Set
    End Property
    ''' <summary>
    ''' Held as an Integer, so a code written with leading zeros keeps only its value; 01 is stored
    ''' as 1.
    ''' </summary>
    Private _phone_code As Integer
    Public Property phone_code() As Integer
        Get
            Return _phone_code
        End Get
        Set(ByVal value As Integer)
            _phone_code = value
        End Set
    End Property
End Class

''' <summary>
''' Gift cards of a web order's payment; the order builders send it empty.
''' </summary>
Public Class gift_cards
End Class

''' <summary>
''' The web member that an Rnc record belongs to.
''' </summary>
Public Class Frontend_User
End Class
