''' <summary>
''' Carries a product code with its shiftPageMod and reportCatMod text, a numeric shiftPageType and
''' a proccessed flag. The strings start empty and the number and flag start at 0 and False, so a
''' new instance reads as blank and unmarked.
''' </summary>
Public Class pxFeatureCode
    Private _productCode As String = ""
    Public Property productCode() As String
        Get
            Return _productCode
        End Get
        Set(ByVal value As String)
            _productCode = value
        End Set
    End Property

    Private _shiftPageMod As String = ""
    Public Property shiftPageMod() As String
        Get
            Return _shiftPageMod
        End Get
        Set(ByVal value As String)
            _shiftPageMod = value
        End Set
    End Property

    Private _reportCatMod As String = ""
    Public Property reportCatMod() As String
        Get
            Return _reportCatMod
        End Get
        Set(ByVal value As String)
            _reportCatMod = value
        End Set
    End Property

    Private _shiftPageType As Integer = 0
    Public Property shiftPageType() As Integer
        Get
            Return _shiftPageType
        End Get
        Set(ByVal value As Integer)
            _shiftPageType = value
        End Set
    End Property

    ''' <summary>
    ''' Never set by this class; it stays False until a caller writes it.
    ''' </summary>
    Private _proccessed As Boolean = False
    Public Property proccessed() As Boolean
        Get
            Return _proccessed
        End Get
        Set(ByVal value As Boolean)
            _proccessed = value
        End Set
    End Property

End Class
