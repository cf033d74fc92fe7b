''' <summary>
''' Holds one item entry for category discounts: an item number, a quantity, an amount, and three
''' identifiers for its index, its position and its parent. The quantity and amount are Doubles, so
''' fractional values are allowed. All fields start at zero or an empty string. The properties store
''' values as given, with no validation or links between them.
''' </summary>
Public Class DiscountCatItmModClass
    Private _ItemNo As String
    Private _Qty As Double
    Private _Amount As Double
    Private _Index As Long
    Private _PositionId As Integer
    Private _ParentId As Integer
    Sub New()
        _ItemNo = ""
        _Qty = 0
        _Amount = 0
        _Index = 0
        _PositionId = 0
        _ParentId = 0
    End Sub
    Public Property ItemNo() As String
        Get
            Return _ItemNo
        End Get
        Set(ByVal value As String)
            _ItemNo = value
        End Set
    End Property

    Public Property Qty() As Double
        Get
            Return _Qty
        End Get
        Set(ByVal value As Double)
            _Qty = value
        End Set
    End Property

    Public Property Amount() As Double
        Get
            Return _Amount
        End Get
        Set(ByVal value As Double)
            _Amount = value
        End Set
    End Property

    Public Property Index() As Long
        Get
            Return _Index
        End Get
        Set(ByVal value As Long)
            _Index = value
        End Set
    End Property

    Public Property PositionId() As Integer
        Get
            Return _PositionId
        End Get
        Set(ByVal value As Integer)
            _PositionId = value
        End Set
    End Property

    Public Property ParentId() As Integer
        Get
            Return _ParentId
        End Get
        Set(ByVal value As Integer)
            _ParentId = value
        End Set
    End Property
End Class
