''' <summary>
''' Holds one order as plain properties, each reading and writing its own private field with no
''' checks or conversion. The lower-case, underscored property names are what a member-name-based
''' serializer would emit as keys.
''' </summary>
Public Class ClassJsonOrderDRD
    Private _restaurant As String = ""
    ''' <summary>
    ''' The default user path and _selected_user below both carry 20, but they are separate fields;
    ''' setting one never updates the other.
    ''' </summary>
    Private _user As String = "/api/v1/auth/user/20/"
    Private _selected_user As Integer = 20
    ''' <summary>
    ''' Nothing until assigned; the class never creates the array, so callers must set items before
    ''' reading its length.
    ''' </summary>
    Private _items As Item()
    ''' <summary>
    ''' total and change are Single, a binary float, so amounts such as 0.1 are held only
    ''' approximately.
    ''' </summary>
    Private _total As Single
    Private _use_points As Integer
    Private _change As Single
    ''' <summary>
    ''' Unlike _restaurant and _user, these two strings have no initializer and read back as Nothing
    ''' until set.
    ''' </summary>
    Private _delivery_address As String
    Private _additional_info As String

    Public Property restaurant As String
        Get
            Return _restaurant
        End Get
        Set(value As String)
            _restaurant = value
        End Set
    End Property
    Public Property user As String
        Get
            Return _user
        End Get
        Set(value As String)
            _user = value
        End Set
    End Property
    Public Property selected_user As Integer
        Get
            Return _selected_user
        End Get
        Set(value As Integer)
            _selected_user = value
        End Set
    End Property
    Public Property items As Item()
        Get
            Return _items
        End Get
        Set(value As Item())
            _items = value
        End Set
    End Property
    Public Property total As Single
        Get
            Return _total
        End Get
        Set(value As Single)
            _total = value
        End Set
    End Property
    Public Property use_points As Integer
        Get
            Return _use_points
        End Get
        Set(value As Integer)
            _use_points = value
        End Set
    End Property
    Public Property change As Single
        Get
            Return _change
        End Get
        Set(value As Single)
            _change = value
        End Set
    End Property
    Public Property delivery_address As String
        Get
            Return _delivery_address
        End Get
        Set(value As String)
            _delivery_address = value
        End Set
    End Property
    Public Property additional_info As String
        Get
            Return _additional_info
        End Get
        Set(value As String)
            _additional_info = value
        End Set
    End Property


End Class

''' <summary>
''' An order line of ClassJsonOrderDRD.items.
''' </summary>
Public Class Item
End Class
