' Holds a secret_key and a telefono as two string properties; the constructor sets both to "" so
' neither reads back as Nothing.
Imports System.Data.SqlTypes

Public Class GetTarjetasCliente
    Private _secret_key As String
    Private _telefono As String
    Public Sub New()
        secret_key = ""
        telefono = ""
    End Sub
    Public Property secret_key As String
        Get
            Return _secret_key
        End Get
        Set(value As String)
            _secret_key = value
        End Set
    End Property
    Public Property telefono As String
        Get
            Return _telefono
        End Get
        Set(value As String)
            _telefono = value
        End Set
    End Property
End Class
