''' <summary>
''' Links a combo product, named by ProductCboID and ProductLnkCbNo, to one child item code and
''' option index. It also carries a PriceMode number, a FixedPrice and a Proccessed flag. The
''' identifiers are text starting Nothing, the numbers start at 0 and the flag at False. Nothing
''' here decides how PriceMode and FixedPrice combine; the class only carries them for its callers.
''' </summary>
Public Class PxCombo
    Private _ProductCboID As String

    Public Property ProductCboID() As String
        Get
            Return _ProductCboID
        End Get
        Set(ByVal value As String)
            _ProductCboID = value
        End Set
    End Property

    Private _ProductLnkCbNo As String

    Public Property ProductLnkCbNo() As String
        Get
            Return _ProductLnkCbNo
        End Get
        Set(ByVal value As String)
            _ProductLnkCbNo = value
        End Set
    End Property

    Private _ItemCodeChild As String

    Public Property ItemCodeChild() As String
        Get
            Return _ItemCodeChild
        End Get
        Set(ByVal value As String)
            _ItemCodeChild = value
        End Set
    End Property

    Private _OptionIndexChild As String

    Public Property OptionIndexChild() As String
        Get
            Return _OptionIndexChild
        End Get
        Set(ByVal value As String)
            _OptionIndexChild = value
        End Set
    End Property

    Private _PriceMode As Integer

    Public Property PriceMode() As Integer
        Get
            Return _PriceMode
        End Get
        Set(ByVal value As Integer)
            _PriceMode = value
        End Set
    End Property

    Private _FixedPrice As Double

    Public Property FixedPrice() As Double
        Get
            Return _FixedPrice
        End Get
        Set(ByVal value As Double)
            _FixedPrice = value
        End Set
    End Property

    ''' <summary>
    ''' Starts False, and this class never sets it itself, so what it means depends wholly on the
    ''' callers that write it.
    ''' </summary>
    Private _Proccessed As Boolean

    Public Property Proccessed() As Boolean
        Get
            Return _Proccessed
        End Get
        Set(ByVal value As Boolean)
            _Proccessed = value
        End Set
    End Property


End Class
