''' <summary>
''' One order line considered for a category discount. Amount and Net are kept separately, and
''' Applied marks whether a discount has already used this line.
''' </summary>
Public Class DiscountCatClass
    ''' <summary>
    ''' Category, ItemNo and the ID strings are stored exactly as set, with no trimming, unlike
    ''' DealNameID on DiscountDealItemsClass, so comparisons against them see any surrounding
    ''' spaces.
    ''' </summary>
    Private _Category As String
    Private _ItemNo As String
    ''' <summary>
    ''' Amount and Net are Double, so totals built from many lines can carry binary rounding; for
    ''' example 0.1 plus 0.2 gives 0.30000000000000004 rather than 0.3.
    ''' </summary>
    Private _Amount As Double
    Private _Net As Double
    ''' <summary>
    ''' Index and ProductIndex are Long while PositionID is Integer, so copying either Long into
    ''' PositionID needs a narrowing conversion that overflows above 2,147,483,647.
    ''' </summary>
    Private _Index As Long
    Private _ProductIndex As Long
    Private _PositionID As Integer
    ''' <summary>
    ''' A single child object, not a list.
    ''' </summary>
    Private _ChildItems As DiscountCatItmModClass
    ''' <summary>
    ''' No member of this class sets Applied back to False, so once a caller marks the line as used
    ''' it stays used until a caller clears it.
    ''' </summary>
    Private _Applied As Boolean
    Private _DiscountID As String
    Private _UniqID As String
    Private _DiscountPositionRndID As String
    Private _RequiredQuantity As Integer
    ''' <summary>
    ''' Every field starts empty, zero or False except ChildItems, which stays Nothing until a
    ''' caller assigns it.
    ''' </summary>
    Sub New()
        ' The strings start as "" rather than Nothing, so callers can use string methods on them
        ' right after construction; the setters still accept Nothing and store it as given.
        _Category = ""
        _ItemNo = ""
        _Amount = 0
        _Net = 0
        _Index = 0
        _ProductIndex = 0
        _PositionID = 0

        ' A fresh instance therefore counts as not yet used by any discount.
        _Applied = False
        _DiscountID = ""
        _UniqID = ""
        _DiscountPositionRndID = ""
        _RequiredQuantity = 0
    End Sub
    ''' <summary>
    ''' Every property below is a plain pass-through with no checks, so negative, zero or duplicate
    ''' values are kept exactly as written.
    ''' </summary>
    Public Property Category() As String
        Get
            Return _Category
        End Get
        Set(ByVal value As String)
            _Category = value
        End Set
    End Property

    Public Property ItemNo() As String
        Get
            Return _ItemNo
        End Get
        Set(ByVal value As String)
            _ItemNo = value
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

    Public Property Net() As Double
        Get
            Return _Net
        End Get
        Set(ByVal value As Double)
            _Net = value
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

    Public Property ProductIndex() As Long
        Get
            Return _ProductIndex
        End Get
        Set(ByVal value As Long)
            _ProductIndex = value
        End Set
    End Property

    Public Property PositionID() As Integer
        Get
            Return _PositionID
        End Get
        Set(ByVal value As Integer)
            _PositionID = value
        End Set
    End Property

    Public Property ChildItems() As DiscountCatItmModClass
        Get
            Return _ChildItems
        End Get
        Set(ByVal value As DiscountCatItmModClass)
            _ChildItems = value
        End Set
    End Property

    Public Property Applied() As Boolean
        Get
            Return _Applied
        End Get
        Set(ByVal value As Boolean)
            _Applied = value
        End Set
    End Property

    Public Property DiscountID() As String
        Get
            Return _DiscountID
        End Get
        Set(ByVal value As String)
            _DiscountID = value
        End Set
    End Property

    Public Property UniqID() As String
        Get
            Return _UniqID
        End Get
        Set(ByVal value As String)
            _UniqID = value
        End Set
    End Property

    Public Property DiscountPositionRndID() As String
        Get
            Return _DiscountPositionRndID
        End Get
        Set(ByVal value As String)
            _DiscountPositionRndID = value
        End Set
    End Property

    ''' <summary>
    ''' Integer, unlike the Double Qty on DiscountCatItmModClass.
    ''' </summary>
    Public Property RequiredQuantity() As Integer
        Get
            Return _RequiredQuantity
        End Get
        Set(ByVal value As Integer)
            _RequiredQuantity = value
        End Set
    End Property

End Class
