''' <summary>
''' Plain data carriers for member sign-up and update, customer notifications, orders with their
''' items and add-ons, menu categories and addresses; no type here has behaviour beyond storing
''' values. They nest by reference: DalbeNix_NotificationEx holds a DalbeNix_Order, which holds an
''' Item_as array, whose entries hold Addon arrays, which in turn hold _Option arrays. No state is
''' shared between instances and no call order is imposed, except that a nested object must be
''' assigned before code reads through it. The member, notification and category classes start with
''' empty strings and zeros, while DalbeNix_Order, Item_as, Addon and ClassAddressAS start with
''' Nothing in every reference field.
''' </summary>
Public Class DalbeNix_UpdateMember

    ''' <summary>
    ''' Both ids start at 0 and nothing in the class requires a non-zero value, so a caller that
    ''' never sets them leaves 0 in place.
    ''' </summary>
    Private _server_id As Integer = 0
    Private _terminal_id As Integer = 0
    Private _first_name As String = ""
    Private _last_name As String = ""
    ''' <summary>
    ''' Dates are kept as free text with no parsing, so whatever format the caller supplies is
    ''' stored verbatim; the default is an empty string, not Nothing.
    ''' </summary>
    Private _birth As String = ""
    Private _anniversary As String = ""
    Private _email As String = ""
    ''' <summary>
    ''' A numeric type keeps no leading zeros: a code entered as "044" and converted reads back as
    ''' 44.
    ''' </summary>
    Private _phone_code As Integer = 0
    ''' <summary>
    ''' phone is a Long here, while DalbeNix_NewMembers keeps phone as a String. A value
    ''' moved between the two classes needs a conversion.
    ''' </summary>
    Private _phone As Long = 0
    ''' <summary>
    ''' As a String the gift card number keeps leading zeros and any letters exactly as given.
    ''' </summary>
    Private _gift_card_number As String = ""
    ''' <summary>
    ''' One String holds what the name calls several numbers; the class does no splitting, so any
    ''' list layout is whatever the caller builds.
    ''' </summary>
    Private _loyalty_cards_numbers As String = ""

    ''' <summary>
    ''' Each property in this file stores and returns its field unchanged with no checks, so a
    ''' String property can be set to Nothing, which replaces its empty-string default.
    ''' </summary>
    Public Property server_id() As Integer
        Get
            Return _server_id
        End Get
        Set(ByVal value As Integer)
            _server_id = value
        End Set
    End Property

    Public Property terminal_id() As Integer
        Get
            Return _terminal_id
        End Get
        Set(ByVal value As Integer)
            _terminal_id = value
        End Set
    End Property

    Public Property first_name() As String
        Get
            Return _first_name
        End Get
        Set(ByVal value As String)
            _first_name = value
        End Set
    End Property

    Public Property last_name() As String
        Get
            Return _last_name
        End Get
        Set(ByVal value As String)
            _last_name = value
        End Set
    End Property

    Public Property birth() As String
        Get
            Return _birth
        End Get
        Set(ByVal value As String)
            _birth = value
        End Set
    End Property

    Public Property anniversary() As String
        Get
            Return _anniversary
        End Get
        Set(ByVal value As String)
            _anniversary = value
        End Set
    End Property

    Public Property email() As String
        Get
            Return _email
        End Get
        Set(ByVal value As String)
            _email = value
        End Set
    End Property

    Public Property phone_code() As Integer
        Get
            Return _phone_code
        End Get
        Set(ByVal value As Integer)
            _phone_code = value
        End Set
    End Property

    ''' <summary>
    ''' Filling this from DalbeNix_NewMembers.phone with Long.Parse throws FormatException for an
    ''' empty string or for text with spaces, dashes or a plus sign.
    ''' </summary>
    Public Property phone() As Long
        Get
            Return _phone
        End Get
        Set(ByVal value As Long)
            _phone = value
        End Set
    End Property

    Public Property gift_card_number() As String
        Get
            Return _gift_card_number
        End Get
        Set(ByVal value As String)
            _gift_card_number = value
        End Set
    End Property

    Public Property loyalty_cards_numbers() As String
        Get
            Return _loyalty_cards_numbers
        End Get
        Set(ByVal value As String)
            _loyalty_cards_numbers = value
        End Set
    End Property

End Class

''' <summary>
''' Holds the fields for signing up a new member. Unlike DalbeNix_UpdateMember, it carries
''' country_code and promocode, has no gift card or loyalty card fields, and keeps phone as a
''' String.
''' </summary>
Public Class DalbeNix_NewMembers

    ''' <summary>
    ''' Defaults match DalbeNix_UpdateMember: ids and codes 0, text fields empty strings.
    ''' </summary>
    Private _server_id As Integer = 0
    Private _terminal_id As Integer = 0
    Private _first_name As String = ""
    Private _last_name As String = ""
    Private _birth As String = ""
    Private _anniversary As String = ""
    Private _email As String = ""
    ''' <summary>
    ''' This plays the part that phone_code plays in DalbeNix_UpdateMember, but the names differ, so
    ''' copying between the two classes has to map the field by hand.
    ''' </summary>
    Private _country_code As Integer = 0
    ''' <summary>
    ''' Any characters are kept, including spaces or a leading plus sign, which a numeric phone
    ''' field could not hold.
    ''' </summary>
    Private _phone As String = ""
    ''' <summary>
    ''' The promo code is stored as given; no format or validity check happens here.
    ''' </summary>
    Private _promocode As String = ""

    Public Property server_id() As Integer
        Get
            Return _server_id
        End Get
        Set(ByVal value As Integer)
            _server_id = value
        End Set
    End Property

    Public Property terminal_id() As Integer
        Get
            Return _terminal_id
        End Get
        Set(ByVal value As Integer)
            _terminal_id = value
        End Set
    End Property

    Public Property first_name() As String
        Get
            Return _first_name
        End Get
        Set(ByVal value As String)
            _first_name = value
        End Set
    End Property

    Public Property last_name() As String
        Get
            Return _last_name
        End Get
        Set(ByVal value As String)
            _last_name = value
        End Set
    End Property

    Public Property birth() As String
        Get
            Return _birth
        End Get
        Set(ByVal value As String)
            _birth = value
        End Set
    End Property

    Public Property anniversary() As String
        Get
            Return _anniversary
        End Get
        Set(ByVal value As String)
            _anniversary = value
        End Set
    End Property

    Public Property email() As String
        Get
            Return _email
        End Get
        Set(ByVal value As String)
            _email = value
        End Set
    End Property

    Public Property country_code() As Integer
        Get
            Return _country_code
        End Get
        Set(ByVal value As Integer)
            _country_code = value
        End Set
    End Property

    Public Property phone() As String
        Get
            Return _phone
        End Get
        Set(ByVal value As String)
            _phone = value
        End Set
    End Property

    Public Property promocode() As String
        Get
            Return _promocode
        End Get
        Set(ByVal value As String)
            _promocode = value
        End Set
    End Property
End Class

''' <summary>
''' Carries the business id, recipient email, message text, a payment flag with an amount, and two
''' free-form ids. Nothing ties is_order_payment to amount, so the amount can be non-zero while the
''' flag is False, and the reverse.
''' </summary>
Public Class DalbeNix_Notification

    Private _business_id As Integer = 0
    Private _email As String = ""
    Private _message As String = ""
    Private _is_order_payment As Boolean = False
    ''' <summary>
    ''' Double cannot hold most decimal fractions exactly: 0.1 + 0.2 evaluates to
    ''' 0.30000000000000004, so sums of amounts may need rounding before display or comparison.
    ''' </summary>
    Private _amount As Double = 0.0
    ''' <summary>
    ''' The two custom ids are opaque strings; this class gives them no meaning and no format.
    ''' </summary>
    Private _custom_id_1 As String = ""
    Private _custom_id_2 As String = ""

    Public Property business_id() As Integer
        Get
            Return _business_id
        End Get
        Set(ByVal value As Integer)
            _business_id = value
        End Set
    End Property

    Public Property email() As String
        Get
            Return _email
        End Get
        Set(ByVal value As String)
            _email = value
        End Set
    End Property

    Public Property message() As String
        Get
            Return _message
        End Get
        Set(ByVal value As String)
            _message = value
        End Set
    End Property

    Public Property is_order_payment() As Boolean
        Get
            Return _is_order_payment
        End Get
        Set(ByVal value As Boolean)
            _is_order_payment = value
        End Set
    End Property

    Public Property amount() As Double
        Get
            Return _amount
        End Get
        Set(ByVal value As Double)
            _amount = value
        End Set
    End Property

    Public Property custom_id_1() As String
        Get
            Return _custom_id_1
        End Get
        Set(ByVal value As String)
            _custom_id_1 = value
        End Set
    End Property

    Public Property custom_id_2() As String
        Get
            Return _custom_id_2
        End Get
        Set(ByVal value As String)
            _custom_id_2 = value
        End Set
    End Property

End Class

''' <summary>
''' Holds the fields of DalbeNix_Notification plus the user name, agent details, order type,
''' document number and the whole order in order_details. It does not inherit from
''' DalbeNix_Notification, so code that takes that class cannot take this one. A change to a
''' shared field has to be made in both classes.
''' </summary>
Public Class DalbeNix_NotificationEx

    Private _email As String = ""
    Private _user_name As String = ""
    Private _message As String = ""
    Private _is_order_payment As Boolean = False
    Private _amount As Double = 0.0
    Private _business_id As Integer = 0
    Private _custom_id_1 As String = ""
    Private _custom_id_2 As String = ""
    ''' <summary>
    ''' This field has no initializer, so it is Nothing on a new object while the String fields
    ''' start empty; reading order_details.items before assigning an order throws
    ''' NullReferenceException.
    ''' </summary>
    Private _order_details As DalbeNix_Order
    ''' <summary>
    ''' Both types are plain strings rather than an enumeration, so any value is accepted and
    ''' matching depends on the exact text and case the caller uses.
    ''' </summary>
    Private _notification_type As String = ""
    Private _order_type As String = ""
    Private _agent_name As String = ""
    Private _agent_email As String = ""
    Private _document_number As String = ""

    Public Property email() As String
        Get
            Return _email
        End Get
        Set(ByVal value As String)
            _email = value
        End Set
    End Property

    Public Property user_name() As String
        Get
            Return _user_name
        End Get
        Set(ByVal value As String)
            _user_name = value
        End Set
    End Property


    Public Property message() As String
        Get
            Return _message
        End Get
        Set(ByVal value As String)
            _message = value
        End Set
    End Property

    Public Property is_order_payment() As Boolean
        Get
            Return _is_order_payment
        End Get
        Set(ByVal value As Boolean)
            _is_order_payment = value
        End Set
    End Property

    Public Property amount() As Double
        Get
            Return _amount
        End Get
        Set(ByVal value As Double)
            _amount = value
        End Set
    End Property

    Public Property business_id() As Integer
        Get
            Return _business_id
        End Get
        Set(ByVal value As Integer)
            _business_id = value
        End Set
    End Property

    Public Property custom_id_1() As String
        Get
            Return _custom_id_1
        End Get
        Set(ByVal value As String)
            _custom_id_1 = value
        End Set
    End Property

    Public Property custom_id_2() As String
        Get
            Return _custom_id_2
        End Get
        Set(ByVal value As String)
            _custom_id_2 = value
        End Set
    End Property

    ''' <summary>
    ''' DalbeNix_Order is a class, so the getter returns the same object that was assigned, and
    ''' changes made through it are seen by every holder of that reference.
    ''' </summary>
    Public Property order_details() As DalbeNix_Order
        Get
            Return _order_details
        End Get
        Set(ByVal value As DalbeNix_Order)
            _order_details = value
        End Set
    End Property

    Public Property notification_type() As String
        Get
            Return _notification_type
        End Get
        Set(ByVal value As String)
            _notification_type = value
        End Set
    End Property

    Public Property order_type() As String
        Get
            Return _order_type
        End Get
        Set(ByVal value As String)
            _order_type = value
        End Set
    End Property

    Public Property agent_name() As String
        Get
            Return _agent_name
        End Get
        Set(ByVal value As String)
            _agent_name = value
        End Set
    End Property

    Public Property agent_email() As String
        Get
            Return _agent_email
        End Get
        Set(ByVal value As String)
            _agent_email = value
        End Set
    End Property

    Public Property document_number() As String
        Get
            Return _document_number
        End Get
        Set(ByVal value As String)
            _document_number = value
        End Set
    End Property
End Class

''' <summary>
''' An order bundles a member id, a business id, customer info, address, payment and the item list.
''' No field has an initializer: both ids start at 0 and the four references at Nothing. This
''' business_id is separate from the one on a notification, and nothing keeps the two equal.
''' </summary>
Public Class DalbeNix_Order

    Private _member_id As Integer
    Private _business_id As Integer
    Private _user_info As User_Info
    Private _user_address As User_Address
    Private _user_payment As User_Payment
    ''' <summary>
    ''' Nothing and an empty array are different states here; a For Each over Nothing throws, while
    ''' over a zero-length array it simply runs no iterations.
    ''' </summary>
    Private _items As Item_as()

    Public Property member_id() As Integer
        Get
            Return _member_id
        End Get
        Set(ByVal value As Integer)
            _member_id = value
        End Set
    End Property

    Public Property business_id() As Integer
        Get
            Return _business_id
        End Get
        Set(ByVal value As Integer)
            _business_id = value
        End Set
    End Property

    Public Property user_info() As User_Info
        Get
            Return _user_info
        End Get
        Set(ByVal value As User_Info)
            _user_info = value
        End Set
    End Property

    Public Property user_address() As User_Address
        Get
            Return _user_address
        End Get
        Set(ByVal value As User_Address)
            _user_address = value
        End Set
    End Property

    Public Property user_payment() As User_Payment
        Get
            Return _user_payment
        End Get
        Set(ByVal value As User_Payment)
            _user_payment = value
        End Set
    End Property

    ''' <summary>
    ''' The getter hands out the array itself, so assigning items(0) through it changes this order.
    ''' Arrays have a fixed length, so adding an item means building a larger array and assigning it
    ''' back.
    ''' </summary>
    Public Property items() As Item_as()
        Get
            Return _items
        End Get
        Set(ByVal value As Item_as())
            _items = value
        End Set
    End Property

End Class

''' <summary>
''' An add-on is an id plus its array of _Option values; options is Nothing until assigned.
''' </summary>
Public Class Addon

    Private _id As Integer
    Private _options As _Option()

    Public Property id() As Integer
        Get
            Return _id
        End Get
        Set(ByVal value As Integer)
            _id = value
        End Set
    End Property

    Public Property options() As _Option()
        Get
            Return _options
        End Get
        Set(ByVal value As _Option())
            _options = value
        End Set
    End Property
End Class

''' <summary>
''' A new Category reads as not deleted, enabled and open, and it already carries non-empty picture,
''' thumbnail and resource_uri strings. A caller that fills in only id and name therefore ends up
''' with those preset paths rather than empty ones.
''' </summary>
Public Class Category

    Private _deleted As Boolean = False
    Private _description As String = ""
    Private _enabled As Boolean = True
    Private _id As Integer = 0
    Private _name As String = ""
    Private _open As Boolean = True
    Private _picture As String = "/media/images/category/the-kebab-shop-1_BkYo7WY.jpg"
    Private _picture_thumbnail As String = "/media/images/category/the-kebab-shop-1_BkYo7WY_aCGS13l.jpg"
    ''' <summary>
    ''' Position defaults to 0, and no uniqueness is enforced, so two categories can share the same
    ''' position value.
    ''' </summary>
    Private _position As Integer = 0
    ''' <summary>
    ''' This preset is a fixed string set at construction, not derived from id: setting id to 5
    ''' leaves resource_uri exactly as it was.
    ''' </summary>
    Private _resource_uri As String = "/api/v1/category/170/"
    ''' <summary>
    ''' The restaurant is held as a String, not as a numeric id.
    ''' </summary>
    Private _restaurant As String = ""

    Public Property deleted() As Boolean
        Get
            Return _deleted
        End Get
        Set(ByVal value As Boolean)
            _deleted = value
        End Set
    End Property

    Public Property description() As String
        Get
            Return _description
        End Get
        Set(ByVal value As String)
            _description = value
        End Set
    End Property

    Public Property enabled() As Boolean
        Get
            Return _enabled
        End Get
        Set(ByVal value As Boolean)
            _enabled = value
        End Set
    End Property

    Public Property id() As Integer
        Get
            Return _id
        End Get
        Set(ByVal value As Integer)
            _id = value
        End Set
    End Property

    Public Property name() As String
        Get
            Return _name
        End Get
        Set(ByVal value As String)
            _name = value
        End Set
    End Property

    Public Property open() As Boolean
        Get
            Return _open
        End Get
        Set(ByVal value As Boolean)
            _open = value
        End Set
    End Property

    Public Property picture() As String
        Get
            Return _picture
        End Get
        Set(ByVal value As String)
            _picture = value
        End Set
    End Property

    Public Property picture_thumbnail() As String
        Get
            Return _picture_thumbnail
        End Get
        Set(ByVal value As String)
            _picture_thumbnail = value
        End Set
    End Property

    Public Property position() As Integer
        Get
            Return _position
        End Get
        Set(ByVal value As Integer)
            _position = value
        End Set
    End Property

    Public Property resource_uri() As String
        Get
            Return _resource_uri
        End Get
        Set(ByVal value As String)
            _resource_uri = value
        End Set
    End Property

    Public Property restaurant() As String
        Get
            Return _restaurant
        End Get
        Set(ByVal value As String)
            _restaurant = value
        End Set
    End Property

End Class

''' <summary>
''' One order line. With no initializers, title and comment start as Nothing, count and price as 0,
''' addons as Nothing and is_delivery_fee as False. The flag lets one entry in an items array be
''' told apart from the others, and nothing here computes totals.
''' </summary>
Public Class Item_as

    Private _item_id As Integer
    Public Property item_id() As Integer
        Get
            Return _item_id
        End Get
        Set(ByVal value As Integer)
            _item_id = value
        End Set
    End Property

    ''' <summary>
    ''' No line total is stored: count 3 at price 2.5 gives 7.5 only when a caller multiplies the
    ''' two.
    ''' </summary>
    Private _count As Integer
    Public Property count() As Integer
        Get
            Return _count
        End Get
        Set(ByVal value As Integer)
            _count = value
        End Set
    End Property

    ''' <summary>
    ''' Single keeps about seven significant digits, and widening it shows the error: CDbl(0.1F)
    ''' gives 0.100000001490116, so totals combined with a Double amount may not match exactly.
    ''' </summary>
    Private _price As Single
    Public Property price() As Single
        Get
            Return _price
        End Get
        Set(ByVal value As Single)
            _price = value
        End Set
    End Property

    Private _title As String
    Public Property title() As String
        Get
            Return _title
        End Get
        Set(ByVal value As String)
            _title = value
        End Set
    End Property

    Private _comment As String
    Public Property comment() As String
        Get
            Return _comment
        End Get
        Set(ByVal value As String)
            _comment = value
        End Set
    End Property

    ''' <summary>
    ''' The add-on list is Nothing until assigned, so code walking an item's add-ons has to handle
    ''' that case as well as an empty array.
    ''' </summary>
    Private _addons As Addon()
    Public Property addons() As Addon()
        Get
            Return _addons
        End Get
        Set(ByVal value As Addon())
            _addons = value
        End Set
    End Property

    Private _is_delivery_fee As Boolean
    Public Property is_delivery_fee() As Boolean
        Get
            Return _is_delivery_fee
        End Get
        Set(ByVal value As Boolean)
            _is_delivery_fee = value
        End Set
    End Property
End Class

''' <summary>
''' All six fields are Strings with no initializers, so each is Nothing until set, unlike the member
''' classes, whose text fields start as empty strings.
''' </summary>
Public Class ClassAddressAS

    Private _label As String
    Public Property label() As String
        Get
            Return _label
        End Get
        Set(ByVal value As String)
            _label = value
        End Set
    End Property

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

    ''' <summary>
    ''' A String zip keeps leading zeros and letters, so "02134" stays "02134" instead of becoming
    ''' 2134.
    ''' </summary>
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
    ''' The id is kept as text with no format check, so an empty value and Nothing are both possible
    ''' and distinct.
    ''' </summary>
    Private _c2k_address_id As String
    Public Property c2k_address_id() As String
        Get
            Return _c2k_address_id
        End Get
        Set(ByVal value As String)
            _c2k_address_id = value
        End Set
    End Property
End Class
