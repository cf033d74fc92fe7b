''' <summary>
''' Wraps a single WebPrnItems line, which stays Nothing until assigned.
''' </summary>
Public Class WebPrnOrder
    Private _Items As WebPrnItems
	Public Property Items() As WebPrnItems
		Get
			Return _Items 
		End Get
		Set(Value As WebPrnItems)
			_Items = Value
		End Set
    End Property
End Class
