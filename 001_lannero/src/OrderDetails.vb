''' <summary>
''' Holds the values of one order line and how it is charged. Every field starts with a non-Nothing
''' default, so a new instance can be read before any property is set.
''' </summary>
Public Class OrderDetails
    ''' <summary>
    ''' In VB, comparing strings with = treats Nothing and "" as equal. A string field later set to
    ''' Nothing still passes a = "" test. Only Is Nothing, or calling a method on the value, tells
    ''' the two apart.
    ''' </summary>
    Private _strOrderNo As String = ""
    Private _strSelIdClient As String = ""
    Private _strOrderIdClient As String = ""
    Private _strStatus As String = ""
    ''' <summary>
    ''' Quantities, prices, totals, tax, cost and the charged amount are binary Double values.
    ''' Adding 0.1 and 0.2 gives 0.30000000000000004, not 0.3, and nothing here rounds to currency
    ''' precision.
    ''' </summary>
    Private _dblItmQty As Double = 0
    Private _intItemType As Integer = 0
    Private _dblItmQtyModifier As Double = 0
    Private _dblItemPrice As Double = 0
    ''' <summary>
    ''' The total is stored, not computed. Nothing in the class multiplies quantity by price, so a
    ''' quantity of 2 and a price of 3.5 leave the total at 0 until a caller assigns 7.
    ''' </summary>
    Private _dblItemTotal As Double = 0
    Private _strItemCode As String = ""
    Private _strProductoNombre As String = ""
    ''' <summary>
    ''' Each initializer calls Now separately when the instance is built, so date and time can
    ''' differ by a tick and, at midnight, fall on different days. Both fields carry a full date and
    ''' time.
    ''' </summary>
    Private _dteDate As Date = Now
    Private _dteTime As Date = Now
    ''' <summary>
    ''' The payment type id is a bare Int32 with no link to the charge flags or the charge type
    ''' string. Setting it changes none of them.
    ''' </summary>
    Private _intPaymentTypeId As Int32 = 0
    Private _dblAmountTax As Double = 0
    Private _dblItemCost As Double = 0

    ''' <summary>
    ''' These three ids are 64-bit while the other id fields below are 32-bit. Copying a value above
    ''' 2,147,483,647 into an Int32 property through CInt or an implicit narrowing throws
    ''' OverflowException when integer overflow checks are on, which is the VB default.
    ''' </summary>
    Private _lngPixelItemID As Int64 = 0
    Private _lngPixelParentIDSel As Int64 = 0
    Private _lngPixelAnswerID As Int64 = 0
    ''' <summary>
    ''' This price is an Int32 while the item price is a Double. Converting a fractional value into
    ''' it with CInt uses banker's rounding, so 2.5 becomes 2 and 3.5 becomes 4.
    ''' </summary>
    Private _intPixelAnswerPrice As Int32 = 0
    Private _intPixelForcedAnswer As Int32 = 0
    Private _intPixelComboItemId As Int32 = 0

    ''' <summary>
    ''' Integer and Int32 are the same type, so this field matches the Int32 property that exposes
    ''' it.
    ''' </summary>
    Private _intComboItemType As Integer = 0
    ''' <summary>
    ''' The combo group id is a String while the combo group value beside it is an Int64. Nothing
    ''' keeps the two in step, so either can be set alone.
    ''' </summary>
    Private _strComboGroupId As String = ""
    Private _lngComboGroupObj As Int64 = 0
    Private _strComboMealInf As String = ""
    Private _strComboGroupItemDef As String = ""
    Private _strCategoryKeyOpt As String = ""
    ''' <summary>
    ''' This Integer field is also 32-bit, the same type as Int32, and starts at 0 like the other
    ''' numeric fields.
    ''' </summary>
    Private _intszeId As integer = 0

    Private _strItmCodeModifier As String = ""
    Private _strSOstrOrderNote As String = ""
    ''' <summary>
    ''' Nothing ties the three charge flags together. Setting one leaves the others as they were, so
    ''' more than one can be True at once.
    ''' </summary>
    Private _boolAmounChargedByCrdtOn As Boolean = False
    ''' <summary>
    ''' The charge type string and the charged amount are independent of the three flags. Setting
    ''' the amount to 12.5 leaves every flag False unless the caller also sets one.
    ''' </summary>
    Private _strAmountChargedTp As String = ""
    Private _strItmModid As String = ""
    Private _boolAmounChargedBycodOn As Boolean = False
    Private _boolAmounChargedByeChkOn As Boolean = False
    ''' <summary>
    ''' The charged amount is stored as given and is never compared with the item total or the tax.
    ''' A line can carry a total of 10 and a charged amount of 0 at the same time.
    ''' </summary>
    Private _dblAmountChargedBy As Double = 0
    Private _boolOrderItemProccessed As Boolean = False

    ''' <summary>
    ''' No setter validates. Negative or zero quantities and prices are stored as given, and
    ''' assigning Nothing to a string property replaces its "" default.
    ''' </summary>
    Public Property strOrderNo() As String
        Get
            ' Each getter returns its field directly. For Double, Integer, Int64, Boolean and Date
            ' the caller gets a copy, so changing that copy leaves the field as it was. Strings
            ' are immutable, so the same holds for them.
            Return _strOrderNo
        End Get
        Set(ByVal value As String)
            _strOrderNo = value
        End Set
    End Property
    Public Property strOrderIdClient() As String
        Get
            Return _strOrderIdClient
        End Get
        Set(ByVal value As String)
            _strOrderIdClient = value
        End Set
    End Property
    Public Property strStatus() As String
        Get
            Return _strStatus
        End Get
        Set(ByVal value As String)
            _strStatus = value
        End Set
    End Property
    Public Property dblItmQty() As Double
        Get
            Return _dblItmQty
        End Get
        Set(ByVal value As Double)
            ' Any Double is accepted here, including NaN and infinity. Multiplying such a quantity
            ' by a price yields NaN or infinity rather than raising an error.
            _dblItmQty = value
        End Set
    End Property
    Public Property intItemType() As Integer
        Get
            Return _intItemType
        End Get
        Set(ByVal value As Integer)
            _intItemType = value
        End Set
    End Property
    Public Property dblItmQtyModifier() As Double
        Get
            Return _dblItmQtyModifier
        End Get
        Set(ByVal value As Double)
            _dblItmQtyModifier = value
        End Set
    End Property
    Public Property dblItemPrice() As Double
        Get
            Return _dblItemPrice
        End Get
        Set(ByVal value As Double)
            _dblItemPrice = value
        End Set
    End Property
    Public Property dblItemTotal() As Double
        Get
            Return _dblItemTotal
        End Get
        Set(ByVal value As Double)
            _dblItemTotal = value
        End Set
    End Property
    Public Property strItemCode() As String
        Get
            Return _strItemCode
        End Get
        Set(ByVal value As String)
            _strItemCode = value
        End Set
    End Property
    Public Property strProductoNombre() As String
        Get
            Return _strProductoNombre
        End Get
        Set(ByVal value As String)
            _strProductoNombre = value
        End Set
    End Property
    ''' <summary>
    ''' This setter keeps the whole value, including its time part. Assigning a value with a time of
    ''' day keeps that time, since nothing here strips it.
    ''' </summary>
    Public Property dteDate() As Date
        Get
            Return _dteDate
        End Get
        Set(ByVal value As Date)
            _dteDate = value
        End Set
    End Property
    ''' <summary>
    ''' This setter also keeps the whole value. Nothing forces the date part of this field to match
    ''' the other date field, so the two can name different days.
    ''' </summary>
    Public Property dteTime() As Date
        Get
            Return _dteTime
        End Get
        Set(ByVal value As Date)
            _dteTime = value
        End Set
    End Property
    Public Property intPaymentTypeId() As Int32
        Get
            Return _intPaymentTypeId
        End Get
        Set(ByVal value As Int32)
            _intPaymentTypeId = value
        End Set
    End Property
    Public Property dblAmountTax() As Double
        Get
            Return _dblAmountTax
        End Get
        Set(ByVal value As Double)
            _dblAmountTax = value
        End Set
    End Property
    Public Property dblItemCost() As Double
        Get
            Return _dblItemCost
        End Get
        Set(ByVal value As Double)
            _dblItemCost = value
        End Set
    End Property
    Public Property lngPixelItemID() As Int64
        Get
            Return _lngPixelItemID
        End Get
        Set(ByVal value As Int64)
            _lngPixelItemID = value
        End Set
    End Property
    Public Property lngPixelParentIDSel() As Int64
        Get
            Return _lngPixelParentIDSel
        End Get
        Set(ByVal value As Int64)
            _lngPixelParentIDSel = value
        End Set
    End Property
    Public Property lngPixelAnswerID() As Int64
        Get
            Return _lngPixelAnswerID
        End Get
        Set(ByVal value As Int64)
            _lngPixelAnswerID = value
        End Set
    End Property
    Public Property intPixelAnswerPrice() As Int32
        Get
            Return _intPixelAnswerPrice
        End Get
        Set(ByVal value As Int32)
            _intPixelAnswerPrice = value
        End Set
    End Property
    Public Property intPixelForcedAnswer() As Int32
        Get
            Return _intPixelForcedAnswer
        End Get
        Set(ByVal value As Int32)
            _intPixelForcedAnswer = value
        End Set
    End Property
    Public Property intPixelComboItemId() As Int32
        Get
            Return _intPixelComboItemId
        End Get
        Set(ByVal value As Int32)
            _intPixelComboItemId = value
        End Set
    End Property
    ''' <summary>
    ''' The property is declared Int32 over an Integer field, so get and set need no conversion.
    ''' </summary>
    Public Property intComboItemType() As Int32
        Get
            Return _intComboItemType
        End Get
        Set(ByVal value As Int32)
            _intComboItemType = value
        End Set
    End Property
    Public Property strComboGroupId() As String
        Get
            Return _strComboGroupId
        End Get
        Set(ByVal value As String)
            _strComboGroupId = value
        End Set
    End Property
    Public Property lngComboGroupObj() As Int64
        Get
            Return _lngComboGroupObj
        End Get
        Set(ByVal value As Int64)
            _lngComboGroupObj = value
        End Set
    End Property
    Public Property strComboMealInf() As String
        Get
            Return _strComboMealInf
        End Get
        Set(ByVal value As String)
            _strComboMealInf = value
        End Set
    End Property
    Public Property strComboGroupItemDef() As String
        Get
            Return _strComboGroupItemDef
        End Get
        Set(ByVal value As String)
            _strComboGroupItemDef = value
        End Set
    End Property
    Public Property strCategoryKeyOpt() As String
        Get
            Return _strCategoryKeyOpt
        End Get
        Set(ByVal value As String)
            _strCategoryKeyOpt = value
        End Set
    End Property
    ''' <summary>
    ''' The integer here is stored without a range check, so 0 is both the default and a value a
    ''' caller may assign on purpose. Readers cannot tell the two apart.
    ''' </summary>
    Public Property intszeId() As integer
        Get
            Return _intszeId
        End Get
        Set(ByVal value As integer)
            _intszeId = value
        End Set
    End Property
    Public Property strItmCodeModifier() As String
        Get
            Return _strItmCodeModifier
        End Get
        Set(ByVal value As String)
            _strItmCodeModifier = value
        End Set
    End Property
    ''' <summary>
    ''' The note starts as "" and is returned exactly as set. Length, line breaks and leading or
    ''' trailing spaces are not trimmed or limited.
    ''' </summary>
    Public Property strSOstrOrderNote() As String
        Get
            Return _strSOstrOrderNote
        End Get
        Set(ByVal value As String)
            _strSOstrOrderNote = value
        End Set
    End Property
    ''' <summary>
    ''' A caller that wants to know how the line was charged has to read all three flags and decide
    ''' what to do when several are True. The class picks no precedence.
    ''' </summary>
    Public Property boolAmounChargedByCrdtOn() As Boolean
        Get
            Return _boolAmounChargedByCrdtOn
        End Get
        Set(ByVal value As Boolean)
            _boolAmounChargedByCrdtOn = value
        End Set
    End Property
    Public Property strAmountChargedTp() As String
        Get
            Return _strAmountChargedTp
        End Get
        Set(ByVal value As String)
            _strAmountChargedTp = value
        End Set
    End Property
    Public Property strItmModid() As String
        Get
            Return _strItmModid
        End Get
        Set(ByVal value As String)
            _strItmModid = value
        End Set
    End Property
    Public Property boolAmounChargedBycodOn() As Boolean
        Get
            Return _boolAmounChargedBycodOn
        End Get
        Set(ByVal value As Boolean)
            _boolAmounChargedBycodOn = value
        End Set
    End Property
    Public Property boolAmounChargedByeChkOn() As Boolean
        Get
            Return _boolAmounChargedByeChkOn
        End Get
        Set(ByVal value As Boolean)
            _boolAmounChargedByeChkOn = value
        End Set
    End Property
    ''' <summary>
    ''' The getter returns the last assigned amount unchanged. A negative value, for example -5, is
    ''' kept as it is and not clamped to 0.
    ''' </summary>
    Public Property dblAmountChargedBy() As Double
        Get
            Return _dblAmountChargedBy
        End Get
        Set(ByVal value As Double)
            _dblAmountChargedBy = value
        End Set
    End Property
    ''' <summary>
    ''' Starts False on every new instance, and nothing in this class sets it back once it is True.
    ''' </summary>
    Public Property boolOrderItemProccessed() As Boolean
        Get
            Return _boolOrderItemProccessed
        End Get
        Set(ByVal value As Boolean)
            ' The setter stores whatever is passed. A caller can therefore clear the flag by
            ' assigning False, and the class itself never writes to it.
            _boolOrderItemProccessed = value
        End Set
    End Property


End Class
