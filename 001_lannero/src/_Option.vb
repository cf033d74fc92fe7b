''' <summary>
''' Holds an option's id, quantity and value as Integers, all starting at 0.
''' </summary>
Public Class _Option
    Public Sub New()
	End Sub
    Private _id As Integer
    Public Property id() As Integer
        Get
            Return _id
        End Get
        Set(ByVal value As Integer)
            _id = value
        End Set
    End Property
    Private _quantity As Integer
    Public Property quantity() As Integer
        Get
            Return _quantity
        End Get
        Set(ByVal value As Integer)
            _quantity = value
        End Set
    End Property
    Private _value As Integer
    Public Property value() As Integer
        Get
            Return _value
        End Get
        Set(ByVal value As Integer)
            ' Inside this setter the parameter value hides the property of the same name, so this
            ' line stores the incoming number into _value.
            _value = value
        End Set
    End Property
End Class
