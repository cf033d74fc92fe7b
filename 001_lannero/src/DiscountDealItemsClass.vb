''' <summary>
''' One item or category requirement of a deal. MetDeal starts False and is set by callers once
''' RequiredQuantity is satisfied.
''' </summary>
Public Class DiscountDealItemsClass
    Private _Itemcode As String
    ''' <summary>
    ''' NetAmount is Double, so summed requirement amounts can carry binary rounding.
    ''' </summary>
    Private _NetAmount As Double
    Private _RequiredQuantity As Integer
    ''' <summary>
    ''' Category and Itemcode are returned exactly as stored; only DealNameID is trimmed on read.
    ''' </summary>
    Private _Category As String
    Private _UniqueIDRnd As String
    ''' <summary>
    ''' DealSeqNo is set without any check, so several requirements can share the same number.
    ''' </summary>
    Private _DealSeqNo As Integer
    Private _DealNameID As String
    Private _MetDeal As Boolean

    Sub New()
        ' Every string starts as "" so the getters, and the Trim in DealNameID, have a value to
        ' work on immediately after construction.
        _Itemcode = ""
        _NetAmount = 0
        _RequiredQuantity = 0
        _Category = ""
        _UniqueIDRnd = ""
        _DealSeqNo = 0
        _DealNameID = ""
        _MetDeal = False
    End Sub

    Public Property Itemcode() As String
        Get
            Return _Itemcode
        End Get
        Set(ByVal value As String)
            _Itemcode = value
        End Set
    End Property

    Public Property NetAmount() As Double
        Get
            Return _NetAmount
        End Get
        Set(ByVal value As Double)
            _NetAmount = value
        End Set
    End Property

    ''' <summary>
    ''' The setter takes any Integer, including zero or negative, and nothing in this class compares
    ''' it with MetDeal.
    ''' </summary>
    Public Property RequiredQuantity() As Integer
        Get
            Return _RequiredQuantity
        End Get
        Set(ByVal value As Integer)
            _RequiredQuantity = value
        End Set
    End Property

    Public Property Category() As String
        Get
            Return _Category
        End Get

        Set(ByVal value As String)
            _Category = value
        End Set
    End Property

    Public Property UniqueIDRnd() As String
        Get
            Return _UniqueIDRnd
        End Get
        Set(ByVal value As String)
            _UniqueIDRnd = value
        End Set
    End Property

    Public Property DealSeqNo() As Integer
        Get
            Return _DealSeqNo
        End Get
        Set(ByVal value As Integer)
            _DealSeqNo = value
        End Set
    End Property

    ''' <summary>
    ''' Returned trimmed, stored as given, like DiscountDealAmountClass.DealNameID.
    ''' </summary>
    Public Property DealNameID() As String
        Get
            ' Trim runs on every read, so a stored "  X " reads as "X" while the field itself
            ' keeps the spaces.
            Return _DealNameID.Trim
        End Get
        Set(ByVal value As String)
            _DealNameID = value
        End Set
    End Property

    Public Property MetDeal() As Boolean
        Get
            Return _MetDeal
        End Get
        Set(ByVal value As Boolean)
            _MetDeal = value
        End Set
    End Property
End Class
