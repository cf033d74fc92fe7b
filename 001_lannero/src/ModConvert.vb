''' <summary>
''' Number base conversion of whole numbers written as text, with digits 0-9 then A-Z.
''' </summary>
Module ModConvert

    Private Const mstrDigits As String = "0123456789ABCDEFGHIJKLMNOPQRSTUVWXYZ"

    ''' <summary>
    ''' Rewrites pValue from base pFromBase into base pToBase, for example "FF" from 16 to 10 gives
    ''' "255". A character that is not a digit of pFromBase throws ArgumentException.
    ''' </summary>
    Public Function Convertir(ByVal pValue As String, ByVal pFromBase As Integer, ByVal pToBase As Integer) As String
        Dim lngValue As Long = 0
        Dim intDigit As Integer
        Dim strResult As String = ""
        Dim chrDigit As Char

        For Each chrDigit In pValue.Trim.ToUpper
            intDigit = mstrDigits.IndexOf(chrDigit)
            If intDigit < 0 Or intDigit >= pFromBase Then
                Throw New ArgumentException("Invalid digit '" & chrDigit & "' for base " & pFromBase)
            End If
            lngValue = lngValue * pFromBase + intDigit
        Next

        Do
            strResult = mstrDigits.Chars(CInt(lngValue Mod pToBase)) & strResult
            lngValue = lngValue \ pToBase
        Loop While lngValue > 0

        Return strResult
    End Function

End Module
