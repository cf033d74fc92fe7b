''' <summary>
''' Record for one held order, holding its order number, status text, location id, two ready-time
''' values and the Rdy number. Every field starts as an empty string or zero, so reads before any
''' assignment never return Nothing. The ready times are Doubles with no unit fixed by this class,
''' and nothing here checks or links the fields to each other.
''' </summary>
Public Class OrdersOnHold

    Private _OrderNo As String = ""
    Public Property OrderNo() As String
        Get
            Return _OrderNo
        End Get
        Set(ByVal value As String)
            _OrderNo = value
        End Set
    End Property

    Private _Status As String = ""
    Public Property Status() As String
        Get
            Return _Status
        End Get
        Set(ByVal value As String)
            _Status = value
        End Set
    End Property

    Private _LocationNameID As String = ""
    Public Property LocationNameID() As String
        Get
            Return _LocationNameID
        End Get
        Set(ByVal value As String)
            _LocationNameID = value
        End Set
    End Property

    Private _LocationReadyTimeValue As Double = 0
    Public Property LocationReadyTimeValue() As Double
        Get
            Return _LocationReadyTimeValue
        End Get
        Set(ByVal value As Double)
            _LocationReadyTimeValue = value
        End Set
    End Property

    Private _DeliveryZoneReadyTime As Double = 0
    Public Property DeliveryZoneReadyTime() As Double
        Get
            Return _DeliveryZoneReadyTime
        End Get
        Set(ByVal value As Double)
            _DeliveryZoneReadyTime = value
        End Set
    End Property

    ''' <summary>
    ''' Starts at 0, and no range is enforced on it.
    ''' </summary>
    Private _Rdy As Integer = 0
    Public Property Rdy() As Integer
        Get
            Return _Rdy
        End Get
        Set(ByVal value As Integer)
            _Rdy = value
        End Set
    End Property

End Class
