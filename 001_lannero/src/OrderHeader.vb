''' <summary>
''' Every string here starts as "" and every number as 0. A new header can be read without Nothing
''' checks, but 0 and "" also stand for unset.
''' </summary>
Public Class OrderHeader

    ''' <summary>
    ''' Kept as text, so "007" and "7" are different order numbers, and any sort done on this text
    ''' puts "10" before "9". OrderHeader is a reference type with no Equals override, so two
    ''' headers with identical values still compare unequal, and a header passed to another method
    ''' is shared rather than copied.
    ''' </summary>
    Private _strOrderNo As String = ""
    ''' <summary>
    ''' Every property in this class follows this pattern: the getter returns the backing field and
    ''' the setter stores the value with no check. Assigning Nothing to a String property stores
    ''' Nothing, so the "" default holds only until a caller does that.
    ''' </summary>
    Public Property strOrderNo() As String
        Get
            Return _strOrderNo
        End Get
        Set(ByVal value As String)
            _strOrderNo = value
        End Set
    End Property

    ''' <summary>
    ''' Status is free text with no allowed list here. Any test against it is an exact string match,
    ''' so "Open" and "open " are different statuses.
    ''' </summary>
    Private _strOrderStatus As String = ""
    Public Property strOrderStatus() As String
        Get
            Return _strOrderStatus
        End Get
        Set(ByVal value As String)
            _strOrderStatus = value
        End Set
    End Property

    ''' <summary>
    ''' These ids are Long, so they can go up to 9,223,372,036,854,775,807, well past Integer's
    ''' limit of 2,147,483,647.
    ''' </summary>
    Private _IntorderIdClient As Long = 0
    ''' <summary>
    ''' Copying this into an Integer needs a narrowing conversion. That conversion throws
    ''' OverflowException for a value such as 3,000,000,000, so keep ids in Long all the way
    ''' through.
    ''' </summary>
    Public Property IntorderIdClient() As Long
        Get
            Return _IntorderIdClient
        End Get
        Set(ByVal value As Long)
            _IntorderIdClient = value
        End Set
    End Property

    Private _lngIDCustCallOrderNm As Long = 0
    ''' <summary>
    ''' Like IntorderIdClient, 0 is both the default and a possible id, so code that treats 0 as "no
    ''' id" cannot tell a real id 0 from an unset one.
    ''' </summary>
    Public Property lngIDCustCallOrderNm() As Long
        Get
            Return _lngIDCustCallOrderNm
        End Get
        Set(ByVal value As Long)
            _lngIDCustCallOrderNm = value
        End Set
    End Property

    ''' <summary>
    ''' Now() is local time taken when the object is built. A header that is never given a date
    ''' keeps its construction moment, not an order moment.
    ''' </summary>
    Private _dteDate As DateTime = Now()
    ''' <summary>
    ''' DateTime is a value type, so the getter hands back a copy, and changing that copy never
    ''' alters the header. Now() yields DateTimeKind.Local. The setter keeps whatever Kind it is
    ''' given, so one header can end up holding a local value in one field and a UTC value in the
    ''' other.
    ''' </summary>
    Public Property dteDate() As DateTime
        Get
            Return _dteDate
        End Get
        Set(ByVal value As DateTime)
            _dteDate = value
        End Set
    End Property

    ''' <summary>
    ''' dteTime makes its own Now() call, so it can be a few ticks after dteDate. Both hold a full
    ''' date and time, and nothing here strips either part.
    ''' </summary>
    Private _dteTime As DateTime = Now()
    ''' <summary>
    ''' To get a single moment from the pair, take dteDate.Date plus dteTime.TimeOfDay. For example,
    ''' a dteTime whose time is 14:30 gives 14:30 on dteDate's day, whatever date part dteTime
    ''' itself carries.
    ''' </summary>
    Public Property dteTime() As DateTime
        Get
            Return _dteTime
        End Get
        Set(ByVal value As DateTime)
            _dteTime = value
        End Set
    End Property

    ''' <summary>
    ''' The phone is kept as text, so leading zeros and any formatting stay as entered.
    ''' </summary>
    Private _strPhoneClient As String = ""
    ''' <summary>
    ''' Equality on this field is exact text, so the same number typed with and without dashes gives
    ''' two different values.
    ''' </summary>
    Public Property strPhoneClient() As String
        Get
            Return _strPhoneClient
        End Get
        Set(ByVal value As String)
            _strPhoneClient = value
        End Set
    End Property

    Private _strClientName As String = ""
    Public Property strClientName() As String
        Get
            Return _strClientName
        End Get
        Set(ByVal value As String)
            _strClientName = value
        End Set
    End Property

    Private _strCustomerAddress1 As String = ""
    ''' <summary>
    ''' The address is split over several independent strings, and nothing here joins them. A caller
    ''' that concatenates with separators gets gaps for empty parts: "A" &amp; ", " &amp; "" &amp;
    ''' ", " &amp; "C" gives "A, , C".
    ''' </summary>
    Public Property strCustomerAddress1() As String
        Get
            Return _strCustomerAddress1
        End Get
        Set(ByVal value As String)
            _strCustomerAddress1 = value
        End Set
    End Property

    Private _strCustomerAddress2 As String = ""
    Public Property strCustomerAddress2() As String
        Get
            Return _strCustomerAddress2
        End Get
        Set(ByVal value As String)
            _strCustomerAddress2 = value
        End Set
    End Property

    Private _strCustomerAddressNo As String = ""
    ''' <summary>
    ''' The address number is a String, so values such as "12B" or "S/N" fit without conversion.
    ''' </summary>
    Public Property strCustomerAddressNo() As String
        Get
            Return _strCustomerAddressNo
        End Get
        Set(ByVal value As String)
            _strCustomerAddressNo = value
        End Set
    End Property

    Private _strCustomerAddress3 As String = ""
    Public Property strCustomerAddress3() As String
        Get
            Return _strCustomerAddress3
        End Get
        Set(ByVal value As String)
            _strCustomerAddress3 = value
        End Set
    End Property

    Private _strCustomerCity As String = ""
    Public Property strCustomerCity() As String
        Get
            Return _strCustomerCity
        End Get
        Set(ByVal value As String)
            _strCustomerCity = value
        End Set
    End Property

    Private _strCustomerState As String = ""
    Public Property strCustomerState() As String
        Get
            Return _strCustomerState
        End Get
        Set(ByVal value As String)
            _strCustomerState = value
        End Set
    End Property

    Private _strCustomerZipCode As String = ""
    ''' <summary>
    ''' Text keeps leading zeros. "01234" stays five characters here, but it would become 1234 if
    ''' parsed into a number.
    ''' </summary>
    Public Property strCustomerZipCode() As String
        Get
            Return _strCustomerZipCode
        End Get
        Set(ByVal value As String)
            _strCustomerZipCode = value
        End Set
    End Property

    Private _strCustomerDeliveryZone As String = ""
    ''' <summary>
    ''' Zone is stored as given, with no lookup or validation in this class.
    ''' </summary>
    Public Property strCustomerDeliveryZone() As String
        Get
            Return _strCustomerDeliveryZone
        End Get
        Set(ByVal value As String)
            _strCustomerDeliveryZone = value
        End Set
    End Property

    Private _strCustomerCmpnyRnc As String = ""
    ''' <summary>
    ''' strCustomerCmpnyRnc and strTaxIDCompanyName are set independently. Nothing here checks that
    ''' a name goes with the number beside it.
    ''' </summary>
    Public Property strCustomerCmpnyRnc() As String
        Get
            Return _strCustomerCmpnyRnc
        End Get
        Set(ByVal value As String)
            _strCustomerCmpnyRnc = value
        End Set
    End Property

    Private _strTaxIDCompanyName As String = ""
    Public Property strTaxIDCompanyName() As String
        Get
            Return _strTaxIDCompanyName
        End Get
        Set(ByVal value As String)
            _strTaxIDCompanyName = value
        End Set
    End Property

    Private _strCreditCardName As String = ""
    ''' <summary>
    ''' The card fields are plain strings with no masking or format check. Whatever text is assigned
    ''' is what any reader of the header gets back.
    ''' </summary>
    Public Property strCreditCardName() As String
        Get
            Return _strCreditCardName
        End Get
        Set(ByVal value As String)
            _strCreditCardName = value
        End Set
    End Property

    Private _strPymCreditCardType As String = ""
    ''' <summary>
    ''' strPymCreditCardType and IntPeymentType are separate fields, and nothing keeps the text type
    ''' and the integer type in step.
    ''' </summary>
    Public Property strPymCreditCardType() As String
        Get
            Return _strPymCreditCardType
        End Get
        Set(ByVal value As String)
            _strPymCreditCardType = value
        End Set
    End Property

    Private _strccApprovalNo As String = ""
    Public Property strccApprovalNo() As String
        Get
            Return _strccApprovalNo
        End Get
        Set(ByVal value As String)
            _strccApprovalNo = value
        End Set
    End Property

    Private _strStoresID As String = ""
    ''' <summary>
    ''' strStoresID is a String, while intAlmacen, intOrderSucursal and intOrderCompany are
    ''' Integers. Comparing a store id with those needs an explicit conversion.
    ''' </summary>
    Public Property strStoresID() As String
        Get
            Return _strStoresID
        End Get
        Set(ByVal value As String)
            _strStoresID = value
        End Set
    End Property

    ''' <summary>
    ''' 0 is the default, so it cannot be told apart from an unset payment type.
    ''' </summary>
    Private _IntPeymentType As Integer = 0
    ''' <summary>
    ''' Any Integer is accepted, including negatives, because no range or list of valid types is
    ''' checked here.
    ''' </summary>
    Public Property IntPeymentType() As Integer
        Get
            Return _IntPeymentType
        End Get
        Set(ByVal value As Integer)
            _IntPeymentType = value
        End Set
    End Property

    Private _strSalesmanId As String = ""
    ''' <summary>
    ''' Salesman id and name are filled separately. Changing one leaves the other as it was, so the
    ''' caller must set both together.
    ''' </summary>
    Public Property strSalesmanId() As String
        Get
            Return _strSalesmanId
        End Get
        Set(ByVal value As String)
            _strSalesmanId = value
        End Set
    End Property

    Private _strSalesmanName As String = ""
    Public Property strSalesmanName() As String
        Get
            Return _strSalesmanName
        End Get
        Set(ByVal value As String)
            _strSalesmanName = value
        End Set
    End Property

    Private _strSOPDeliveryNote As String = ""
    ''' <summary>
    ''' The two notes are unbounded strings. Any length limit belongs to whoever stores or prints
    ''' them.
    ''' </summary>
    Public Property strSOPDeliveryNote() As String
        Get
            Return _strSOPDeliveryNote
        End Get
        Set(ByVal value As String)
            _strSOPDeliveryNote = value
        End Set
    End Property

    Private _strSOPOrderNote As String = ""
    Public Property strSOPOrderNote() As String
        Get
            Return _strSOPOrderNote
        End Get
        Set(ByVal value As String)
            _strSOPOrderNote = value
        End Set
    End Property

    ''' <summary>
    ''' Totals are binary Double, where 0.1 + 0.2 gives 0.30000000000000004. Round to cents before
    ''' comparing or printing.
    ''' </summary>
    Private _dblOrderGranSubTotal As Double = 0
    Public Property dblOrderGranSubTotal() As Double
        Get
            Return _dblOrderGranSubTotal
        End Get
        Set(ByVal value As Double)
            _dblOrderGranSubTotal = value
        End Set
    End Property

    ''' <summary>
    ''' Nothing here ties sub total, tax and grand total together. Whoever fills them keeps them
    ''' consistent, for example 100 + 18 = 118.
    ''' </summary>
    Private _dblOrderGranTotalTax As Double = 0
    Public Property dblOrderGranTotalTax() As Double
        Get
            Return _dblOrderGranTotalTax
        End Get
        Set(ByVal value As Double)
            _dblOrderGranTotalTax = value
        End Set
    End Property

    Private _dblOrderGranTotal As Double = 0
    Public Property dblOrderGranTotal() As Double
        Get
            Return _dblOrderGranTotal
        End Get
        Set(ByVal value As Double)
            _dblOrderGranTotal = value
        End Set
    End Property

    Private _dblOrderChargeLaw As Double = 0
    ''' <summary>
    ''' dblOrderChargeLaw and dblOrderCharge are not added into dblOrderGranTotal by this class.
    ''' Their effect on any total depends entirely on the code that fills the fields.
    ''' </summary>
    Public Property dblOrderChargeLaw() As Double
        Get
            Return _dblOrderChargeLaw
        End Get
        Set(ByVal value As Double)
            _dblOrderChargeLaw = value
        End Set
    End Property

    Private _dblOrderCharge As Double = 0
    Public Property dblOrderCharge() As Double
        Get
            Return _dblOrderCharge
        End Get
        Set(ByVal value As Double)
            _dblOrderCharge = value
        End Set
    End Property

    Private _dblOrderTotalExcento As Double = 0
    ''' <summary>
    ''' dblOrderTotalExcento and dblOrderTotalGravado are independent of dblOrderGranSubTotal. For
    ''' example, setting 40 and 60 here leaves the sub total at whatever value it already held.
    ''' </summary>
    Public Property dblOrderTotalExcento() As Double
        Get
            Return _dblOrderTotalExcento
        End Get
        Set(ByVal value As Double)
            _dblOrderTotalExcento = value
        End Set
    End Property

    Private _dblOrderTotalGravado As Double = 0
    Public Property dblOrderTotalGravado() As Double
        Get
            Return _dblOrderTotalGravado
        End Get
        Set(ByVal value As Double)
            _dblOrderTotalGravado = value
        End Set
    End Property

    ''' <summary>
    ''' Discount and coverage amounts are stored as given. No sign or range is enforced, so a
    ''' negative value is kept unchanged.
    ''' </summary>
    Private _dblOrderMontoDescuento As Double = 0
    Public Property dblOrderMontoDescuento() As Double
        Get
            Return _dblOrderMontoDescuento
        End Get
        Set(ByVal value As Double)
            _dblOrderMontoDescuento = value
        End Set
    End Property

    Private _dblOrderCobertura As Double = 0
    ''' <summary>
    ''' dblOrderCobertura and dblOrderMontoCobertura are two separate Doubles. Neither is computed
    ''' from the other or from any total.
    ''' </summary>
    Public Property dblOrderCobertura() As Double
        Get
            Return _dblOrderCobertura
        End Get
        Set(ByVal value As Double)
            _dblOrderCobertura = value
        End Set
    End Property

    Private _dblOrderMontoCobertura As Double = 0
    Public Property dblOrderMontoCobertura() As Double
        Get
            Return _dblOrderMontoCobertura
        End Get
        Set(ByVal value As Double)
            _dblOrderMontoCobertura = value
        End Set
    End Property

    Private _dblOderMontoAhorro As Double = 0
    ''' <summary>
    ''' Binding or reflection by name must use dblOderMontoAhorro exactly as written, since no other
    ''' spelling of this property exists in the class.
    ''' </summary>
    Public Property dblOderMontoAhorro() As Double
        Get
            Return _dblOderMontoAhorro
        End Get
        Set(ByVal value As Double)
            _dblOderMontoAhorro = value
        End Set
    End Property

    Private _dblOrderMontoDescuentoPP As Double = 0
    ''' <summary>
    ''' dblOrderMontoDescuentoPP is stored apart from dblOrderMontoDescuento. Reading one never
    ''' includes the other.
    ''' </summary>
    Public Property dblOrderMontoDescuentoPP() As Double
        Get
            Return _dblOrderMontoDescuentoPP
        End Get
        Set(ByVal value As Double)
            _dblOrderMontoDescuentoPP = value
        End Set
    End Property

    ''' <summary>
    ''' dblOrderTotalPagado and dblOrderDevuelta are independent fields. Neither is derived from the
    ''' other or from dblOrderGranTotal.
    ''' </summary>
    Private _dblOrderTotalPagado As Double = 0
    Public Property dblOrderTotalPagado() As Double
        Get
            Return _dblOrderTotalPagado
        End Get
        Set(ByVal value As Double)
            _dblOrderTotalPagado = value
        End Set
    End Property

    Private _dblOrderDevuelta As Double = 0
    ''' <summary>
    ''' The setter stores any value, so a caller that wants change computed as paid minus total must
    ''' do that subtraction itself. For example, 120 paid on 118 gives 2.
    ''' </summary>
    Public Property dblOrderDevuelta() As Double
        Get
            Return _dblOrderDevuelta
        End Get
        Set(ByVal value As Double)
            _dblOrderDevuelta = value
        End Set
    End Property

    ''' <summary>
    ''' Both default to 0, and this class gives no meaning to any of their values.
    ''' </summary>
    Private _intTipoFactura As Integer = 0
    Public Property intTipoFactura() As Integer
        Get
            Return _intTipoFactura
        End Get
        Set(ByVal value As Integer)
            _intTipoFactura = value
        End Set
    End Property

    Private _intTipo As Integer = 0
    Public Property intTipo() As Integer
        Get
            Return _intTipo
        End Get
        Set(ByVal value As Integer)
            _intTipo = value
        End Set
    End Property

    Private _strNCF As String = ""
    ''' <summary>
    ''' strNCF is plain text, and no format or uniqueness is checked here.
    ''' </summary>
    Public Property strNCF() As String
        Get
            Return _strNCF
        End Get
        Set(ByVal value As String)
            _strNCF = value
        End Set
    End Property

    Private _strClienteNoAfiliado As String = ""
    ''' <summary>
    ''' strClienteNoAfiliado, strClienteNoPoliza, strClienteNoCarnet, strClienteNoAutorizacion and
    ''' strClienteDiagnostico are independent strings. Leaving any of them "" is allowed, and
    ''' nothing requires them to be filled together.
    ''' </summary>
    Public Property strClienteNoAfiliado() As String
        Get
            Return _strClienteNoAfiliado
        End Get
        Set(ByVal value As String)
            _strClienteNoAfiliado = value
        End Set
    End Property

    Private _strClienteNoPoliza As String = ""
    Public Property strClienteNoPoliza() As String
        Get
            Return _strClienteNoPoliza
        End Get
        Set(ByVal value As String)
            _strClienteNoPoliza = value
        End Set
    End Property

    Private _strClienteNoCarnet As String = ""
    Public Property strClienteNoCarnet() As String
        Get
            Return _strClienteNoCarnet
        End Get
        Set(ByVal value As String)
            _strClienteNoCarnet = value
        End Set
    End Property

    Private _strClienteNoAutorizacion As String = ""
    Public Property strClienteNoAutorizacion() As String
        Get
            Return _strClienteNoAutorizacion
        End Get
        Set(ByVal value As String)
            _strClienteNoAutorizacion = value
        End Set
    End Property

    Private _strClienteDiagnostico As String = ""
    Public Property strClienteDiagnostico() As String
        Get
            Return _strClienteDiagnostico
        End Get
        Set(ByVal value As String)
            _strClienteDiagnostico = value
        End Set
    End Property

    Private _intAlmacen As Integer = 0
    ''' <summary>
    ''' intAlmacen and strAlmacenNombre form a pair that is set separately. Changing the number does
    ''' not update the name.
    ''' </summary>
    Public Property intAlmacen() As Integer
        Get
            Return _intAlmacen
        End Get
        Set(ByVal value As Integer)
            _intAlmacen = value
        End Set
    End Property

    Private _strAlmacenNombre As String = ""
    Public Property strAlmacenNombre() As String
        Get
            Return _strAlmacenNombre
        End Get
        Set(ByVal value As String)
            _strAlmacenNombre = value
        End Set
    End Property

    Private _intOrderSucursal As Integer = 0
    ''' <summary>
    ''' Branch and company default to 0 like every other Integer here. Code that filters on them
    ''' must treat 0 as unset rather than as a real branch or company.
    ''' </summary>
    Public Property intOrderSucursal() As Integer
        Get
            Return _intOrderSucursal
        End Get
        Set(ByVal value As Integer)
            _intOrderSucursal = value
        End Set
    End Property

    Private _intOrderCompany As Integer = 0
    Public Property intOrderCompany() As Integer
        Get
            Return _intOrderCompany
        End Get
        Set(ByVal value As Integer)
            _intOrderCompany = value
        End Set
    End Property

    ''' <summary>
    ''' This class holds no items, so intItemCount is only whatever the caller sets.
    ''' </summary>
    Private _intItemCount As Integer = 0
    Public Property intItemCount() As Integer
        Get
            Return _intItemCount
        End Get
        Set(ByVal value As Integer)
            ' The setter accepts any Integer, including negatives, and the value is never checked
            ' against the lines of an order.
            _intItemCount = value
        End Set
    End Property

    ''' <summary>
    ''' Starts False, and this class never changes it.
    ''' </summary>
    Private _boolOrderProccessed As Boolean = False
    Public Property boolOrderProccessed() As Boolean
        Get
            Return _boolOrderProccessed
        End Get
        Set(ByVal value As Boolean)
            ' Once set to True, only a caller can set it back to False. The flag has no effect on
            ' any other field of the header.
            _boolOrderProccessed = value
        End Set
    End Property

End Class
