''' <summary>
''' One order line with quantity, food name and amount, all held as text that starts empty, so any
''' arithmetic on quantity or amount must parse them first.
''' </summary>
Public Class WebPrnItems
    Private _Quantity As String = ""
	Public Property Quantity() As String
		Get
			Return _Quantity
		End Get
		Set(Value As String)
			_Quantity = Value
		End Set 
	End Property

    Private _Food_Name As String = ""
	Public Property Food_Name() As String
		Get
			Return _Food_Name
		End Get
		Set(Value As String)
			_Food_Name = Value
		End Set 
	End Property
    Private _Amount As String = ""
    Public Property Amount() As String
		Get
			Return _Amount
		End Get
		Set(Value As String)
			_Amount = Value
		End Set 
    End Property
End Class
