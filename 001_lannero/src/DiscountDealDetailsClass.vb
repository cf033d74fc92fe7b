''' <summary>
''' Holds the details of one deal match. The first part is a deal name and a record identifier. Then
''' come a category with the quantity found and its net amount, and an item code with the quantity
''' found and its net amount. The quantities are Integers and the amounts are Doubles. Every field
''' starts empty or at zero, and each property just stores and returns its value, with no trimming
''' or checks. The class never links the category fields to the item fields, so callers must keep
''' them consistent.
''' </summary>
Public Class DiscountDealDetailsClass
    Private _DealNameID As String
    Private _Category As String
    Private _CategoryQtyFound As Integer
    Private _CategoryNetAmount As Double
    Private _Itemcode As String
    Private _ItemQtyFound As Integer
    Private _ItemNetAmount As Double
    Private _DealRecordID As String

    Sub New()
        _DealNameID = ""
        _Category = ""
        _CategoryQtyFound = 0
        _CategoryNetAmount = 0
        _Itemcode = ""
        _ItemQtyFound = 0
        _ItemNetAmount = 0
        _DealRecordID = ""
    End Sub

    Public Property DealNameID() As String
        Get
            Return _DealNameID
        End Get

        Set(ByVal value As String)
            _DealNameID = value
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

    Public Property CategoryQtyFound() As Integer
        Get
            Return _CategoryQtyFound
        End Get
        Set(ByVal value As Integer)
            _CategoryQtyFound = value
        End Set
    End Property

    Public Property CategoryNetAmount() As Double
        Get
            Return _CategoryNetAmount
        End Get

        Set(ByVal value As Double)
            _CategoryNetAmount = value
        End Set
    End Property

    Public Property Itemcode() As String
        Get
            Return _Itemcode
        End Get
        Set(ByVal value As String)
            _Itemcode = value
        End Set
    End Property

    Public Property ItemQtyFound() As Integer
        Get
            Return _ItemQtyFound
        End Get

        Set(ByVal value As Integer)
            _ItemQtyFound = value
        End Set
    End Property

    Public Property ItemNetAmount() As Double
        Get
            Return _ItemNetAmount
        End Get
        Set(ByVal value As Double)
            _ItemNetAmount = value
        End Set
    End Property

    Public Property DealRecordID() As String
        Get
            Return _DealRecordID
        End Get
        Set(ByVal value As String)
            _DealRecordID = value
        End Set
    End Property

End Class
