' Defines plain property-bag classes that describe discount deals and per-item counts, with no
' logic beyond get and set. A DiscountDealStructClass pairs a deal name with a list of
' DiscountDealStructCategoryClass entries and a list of DiscountDealStructItemClass entries. Each
' entry carries its own DealNameID and required quantity. The parent also holds an enable flag and
' a quantity for the category side and for the item side. The classes enforce no link between
' these values, so child DealNameID values need not match the parent's.
Imports System.Xml.Serialization

''' <summary>
''' Holds an item key with two independent counters that both start at zero. Nothing here keeps
''' CountApplied at or below ItemCount.
''' </summary>
Public Class DiscountItmCountClass
    Private _Item As String = ""
    Public Property Item() As String
        Get
            Return _Item
        End Get
        Set(ByVal value As String)
            _Item = value
        End Set
    End Property
    Private _ItemCount As Integer = 0
    Public Property ItemCount() As Integer
        Get
            Return _ItemCount
        End Get
        Set(ByVal value As Integer)
            _ItemCount = value
        End Set
    End Property
    Private _CountApplied As Integer = 0
    Public Property CountApplied() As Integer
        Get
            Return _CountApplied
        End Get
        Set(ByVal value As Integer)
            _CountApplied = value
        End Set
    End Property
End Class


''' <summary>
''' One item row of a deal. Its DealNameID is a separate string field, so it can differ from the
''' owning deal's DealNameID without any error being raised.
''' </summary>
Public Class DiscountDealStructItemClass
    Private _DealNameID As String = ""
    Public Property DealNameID() As String
        Get
            Return _DealNameID
        End Get
        Set(ByVal value As String)
            _DealNameID = value
        End Set
    End Property
    Private _Itemcode As String = ""
    Public Property Itemcode() As String
        Get
            Return _Itemcode
        End Get
        Set(ByVal value As String)
            _Itemcode = value
        End Set
    End Property
    Private _ItemQtyRequired As Integer = 0
    Public Property ItemQtyRequired() As Integer
        Get
            Return _ItemQtyRequired
        End Get
        Set(ByVal value As Integer)
            _ItemQtyRequired = value
        End Set
    End Property
End Class

''' <summary>
''' Deal definition. The enable flags and quantity totals for categories and items are set
''' independently of what the Categories and Items lists contain.
''' </summary>
Public Class DiscountDealStructClass
    Private _DealNameID As String = ""
    Public Property DealNameID() As String
        Get
            Return _DealNameID
        End Get
        Set(ByVal value As String)
            _DealNameID = value
        End Set
    End Property
    ''' <summary>
    ''' Unlike the string fields, this starts as Nothing. Reading Categories before a list is
    ''' assigned returns Nothing, so a caller must create the list before adding entries.
    ''' </summary>
    Private _Categories As List(Of DiscountDealStructCategoryClass)
    Public Property Categories() As List(Of DiscountDealStructCategoryClass)
        Get
            Return _Categories
        End Get
        Set(ByVal value As List(Of DiscountDealStructCategoryClass))
            _Categories = value
        End Set
    End Property
    ''' <summary>
    ''' Defaults to False. It is not tied to the Categories list, so the flag can be True while the
    ''' list is empty or Nothing.
    ''' </summary>
    Private _EnabledCategoryInDeal As Boolean = False
    Public Property EnabledCategoryInDeal() As Boolean
        Get
            Return _EnabledCategoryInDeal
        End Get
        Set(ByVal value As Boolean)
            _EnabledCategoryInDeal = value
        End Set
    End Property
    Private _CategoryQtyRequired As Integer = 0
    Public Property CategoryQtyRequired() As Integer
        Get
            Return _CategoryQtyRequired
        End Get
        Set(ByVal value As Integer)
            _CategoryQtyRequired = value
        End Set
    End Property
    ''' <summary>
    ''' Like Categories, this is Nothing until a list is assigned.
    ''' </summary>
    Private _Items As List(Of DiscountDealStructItemClass)
    Public Property Items() As List(Of DiscountDealStructItemClass)
        Get
            Return _Items
        End Get
        Set(ByVal value As List(Of DiscountDealStructItemClass))
            _Items = value
        End Set
    End Property
    ''' <summary>
    ''' Defaults to False and is independent of whether Items holds any entries.
    ''' </summary>
    Private _EnabledItemsInDeal As Boolean = False
    Public Property EnabledItemsInDeal() As Boolean
        Get
            Return _EnabledItemsInDeal
        End Get
        Set(ByVal value As Boolean)
            _EnabledItemsInDeal = value
        End Set
    End Property
    Private _ItemQtyRequired As Integer = 0
    Public Property ItemQtyRequired() As Integer
        Get
            Return _ItemQtyRequired
        End Get
        Set(ByVal value As Integer)
            _ItemQtyRequired = value
        End Set
    End Property
End Class

''' <summary>
''' One category row. IsParentCategory and ParentCategory are separate fields, and setting one does
''' not update the other.
''' </summary>
Public Class DiscountDealStructCategoryClass
    Private _DealNameID As String = ""
    Public Property DealNameID() As String
        Get
            Return _DealNameID
        End Get
        Set(ByVal value As String)
            _DealNameID = value
        End Set
    End Property

    Private _Category As String = ""
    Public Property Category() As String
        Get
            Return _Category
        End Get
        Set(ByVal value As String)
            _Category = value
        End Set
    End Property
    Private _CategoryQtyRequired As Integer = 0
    Public Property CategoryQtyRequired() As Integer
        Get
            Return _CategoryQtyRequired
        End Get
        Set(ByVal value As Integer)
            _CategoryQtyRequired = value
        End Set
    End Property
    Private _IsParentCategory As Boolean = False
    Public Property IsParentCategory() As Boolean
        Get
            Return _IsParentCategory
        End Get
        Set(ByVal value As Boolean)
            _IsParentCategory = value
        End Set
    End Property
    ''' <summary>
    ''' Empty string by default, not Nothing, so an unset parent compares equal to "".
    ''' </summary>
    Private _ParentCategory As String = ""
    Public Property ParentCategory() As String
        Get
            Return _ParentCategory
        End Get
        Set(ByVal value As String)
            _ParentCategory = value
        End Set
    End Property
End Class
