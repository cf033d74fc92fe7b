''' <summary>
''' Holds one deal's net amount, together with the deal's name and sequence number, and a flag for
''' marking the lowest-amount record. DealNameID returns the stored name trimmed, so " X " reads
''' back as "X", while the raw value stays as set. The other properties store values as given.
''' </summary>
Public Class DiscountDealAmountClass
    Private _DealNameID As String
    Private _DealSeqNo As Integer
    Private _NetAmount As Double
    Private _IsTheLowerAmountRec As Boolean

    Sub New()
        _DealNameID = ""
        _DealSeqNo = 0
        _NetAmount = 0
        _IsTheLowerAmountRec = False

    End Sub

    Public Property DealNameID() As String
        Get
            Return _DealNameID.Trim
        End Get
        Set(ByVal value As String)
            _DealNameID = value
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

    Public Property NetAmount() As Double
        Get
            Return _NetAmount
        End Get
        Set(ByVal value As Double)
            _NetAmount = value
        End Set
    End Property

    Public Property IsTheLowerAmountRec() As Boolean
        Get
            Return _IsTheLowerAmountRec
        End Get
        Set(ByVal value As Boolean)
            _IsTheLowerAmountRec = value
        End Set
    End Property
End Class
