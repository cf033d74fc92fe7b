''' <summary>
''' Holds the summary for one deal: its name, the quantity found, and a flag for whether the deal
''' was found. The flag starts False, the count 0 and the name empty. The properties store values
''' without checks, so the flag and the count are not tied together.
''' </summary>
Public Class DiscountDealMasterStructClass
    Private _DealNameID As String
    Private _DealQtyFound As Integer
    Private _DealSuccessfullyFound As Boolean

    Sub New()
        _DealNameID = ""
        _DealQtyFound = 0
        _DealSuccessfullyFound = False
    End Sub

    Public Property DealNameID() As String
        Get
            Return _DealNameID
        End Get
        Set(ByVal value As String)
            _DealNameID = value
        End Set
    End Property

    Public Property DealQtyFound() As Integer
        Get
            Return _DealQtyFound
        End Get
        Set(ByVal value As Integer)
            _DealQtyFound = value
        End Set
    End Property
    Public Property DealSuccessfullyFound() As Boolean
        Get
            Return _DealSuccessfullyFound
        End Get
        Set(ByVal value As Boolean)
            _DealSuccessfullyFound = value
        End Set
    End Property

End Class
