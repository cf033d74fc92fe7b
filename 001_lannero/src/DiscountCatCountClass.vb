''' <summary>
''' Holds one category's tally for discount handling: the category name, a count for that category,
''' and a separate count of how many were applied. Both counts start at 0 and the name starts empty.
''' The properties store whatever is set, with no checks.
''' </summary>
Public Class DiscountCatCountClass
    Private _Category As String
    Private _CategoryCount As Integer
    Private _CountApplied As Integer

    Sub New()
        _Category = ""
        _CategoryCount = 0
        _CountApplied = 0
    End Sub

    Public Property Category() As String
        Get
            Return _Category
        End Get
        Set(ByVal value As String)
            _Category = value
        End Set
    End Property

    Public Property CategoryCount() As Integer
        Get
            Return _CategoryCount
        End Get
        Set(ByVal value As Integer)
            _CategoryCount = value
        End Set
    End Property

    Public Property CountApplied() As Integer
        Get
            Return _CountApplied
        End Get
        Set(ByVal value As Integer)
            _CountApplied = value
        End Set
    End Property
End Class
