''' <summary>
''' Order payload of a web order: Rest_id, order type and number, the item lines, the charges and
''' total, customer details, request time, and payment status and option. All money and time fields
''' are text, so nothing is parsed, totalled or checked here, and Total_Cost need not match the
''' items and charges. Most string fields start empty, but the Order array starts Nothing, so code
''' looping over the items must check it first.
''' </summary>
Public Class WebPrnString
    Private _Rest_id As String = "'"
	Public Property Rest_id() As String
		Get
			Return _Rest_id 
		End Get
		Set(Value As String)
			_Rest_id = Value
		End Set 
	End Property

    Private _Order_Type As String = ""
	Public Property Order_Type() As String
		Get
			Return _Order_Type 
		End Get
		Set(Value As String)
			_Order_Type = Value
		End Set 
	End Property
    Private _Order_No As String = ""
	Public Property Order_No() As String
		Get
			Return _Order_No 
		End Get
		Set(Value As String)
			_Order_No = Value
		End Set 
	End Property
    ''' <summary>
    ''' No size is set here. The array stays Nothing until a whole array is assigned, and lines can
    ''' only be added by replacing the array or by filling one the caller sized.
    ''' </summary>
    Private _Order As WebPrnItems()
    Public Property Order() As WebPrnItems()
        Get
            Return _Order
        End Get
        Set(ByVal Value As WebPrnItems())
            _Order = Value
        End Set
    End Property
    ''' <summary>
    ''' Each charge is stored as text exactly as given, so any decimal separator or currency sign is
    ''' whatever the caller wrote.
    ''' </summary>
    Private _Delivery_Charge As String = ""
	Public Property Delivery_Charge() As String
		Get
			Return _Delivery_Charge 
		End Get
		Set(Value As String)
			_Delivery_Charge = Value
		End Set 
    End Property
    Private _Handeling_fees As String = ""
    Public Property Handeling_fees() As String
        Get
            Return _Handeling_fees
        End Get
        Set(ByVal Value As String)
            _Handeling_fees = Value
        End Set
    End Property
    Private _Total_Cost As String = ""
    Public Property Total_Cost() As String
        Get
            Return _Total_Cost
        End Get
        Set(ByVal Value As String)
            _Total_Cost = Value
        End Set
    End Property
    Private _Customer_Type As String = ""
	Public Property Customer_Type() As String
		Get
			Return _Customer_Type 
		End Get
		Set(Value As String)
			_Customer_Type = Value
		End Set 
    End Property
    Private _Customer_Name As String = ""
	Public Property Customer_Name() As String
		Get
			Return _Customer_Name
		End Get
		Set(Value As String)
			_Customer_Name = Value
		End Set 
    End Property
    Private _Customer_Address As String = ""
	Public Property Customer_Address() As String
		Get
			Return _Customer_Address 
		End Get
		Set(Value As String)
			_Customer_Address = Value
		End Set 
    End Property
    ''' <summary>
    ''' Request_Time and Last_Order are free text with no enforced date format, so readers must
    ''' parse them with the format the writer used.
    ''' </summary>
    Private _Request_Time As String = ""
    Public Property Request_Time() As String
        Get
            Return _Request_Time
        End Get
        Set(Value As String)
            _Request_Time = Value
        End Set
    End Property
    Private _Last_Order As String = ""
    Public Property Last_Order() As String
        Get
            Return _Last_Order
        End Get
        Set(Value As String)
            _Last_Order = Value
        End Set
    End Property
    ''' <summary>
    ''' Payment_Status and Payment_Option are independent strings, and nothing here keeps them
    ''' consistent with each other.
    ''' </summary>
    Private _Payment_Status As String = ""
    Public Property Payment_Status() As String
        Get
            Return _Payment_Status
        End Get
        Set(Value As String)
            _Payment_Status = Value
        End Set
    End Property
    Private _Payment_Option As String = ""
    Public Property Payment_Option() As String
        Get
            Return _Payment_Option
        End Get
        Set(Value As String)
            _Payment_Option = Value
        End Set
    End Property
    Private _Customer_Phone As String = ""
    Public Property Customer_Phone() As String
        Get
            Return _Customer_Phone
        End Get
        Set(Value As String)
            _Customer_Phone = Value
        End Set
    End Property
    Private _customer_Comments As String = ""
    Public Property customer_Comments() As String
        Get
            Return _customer_Comments
        End Get
        Set(Value As String)
            _customer_Comments = Value
        End Set
    End Property
End Class
