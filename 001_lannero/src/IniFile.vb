''' <summary>
''' Reads values from a Windows ini file: [section] headers followed by key=value lines. Section
''' and key names match without regard to case, and lines starting with ";" are comments. The file
''' is read again on each call, so a change on disk shows at the next read.
''' </summary>
Public Class IniFile

    Private m_strIniPath As String = ""

    Public Sub New(ByVal pIniPath As String)
        m_strIniPath = pIniPath
    End Sub

    ''' <summary>
    ''' Returns the trimmed value of the key in the section, without surrounding quotes. A missing
    ''' file, section or key gives pDefault.
    ''' </summary>
    Public Function GetString(ByVal pSection As String, ByVal pKey As String, ByVal pDefault As String) As String
        Dim strSection As String = ""
        Dim strLine As String
        Dim intPos As Integer

        If Not System.IO.File.Exists(m_strIniPath) Then
            Return pDefault
        End If

        For Each strLine In System.IO.File.ReadAllLines(m_strIniPath)
            strLine = strLine.Trim
            If strLine = "" Or strLine.StartsWith(";") Then
                Continue For
            End If
            If strLine.StartsWith("[") And strLine.EndsWith("]") Then
                strSection = strLine.Substring(1, strLine.Length - 2).Trim
                Continue For
            End If
            intPos = strLine.IndexOf("="c)
            If intPos > 0 AndAlso String.Compare(strSection, pSection.Trim, True) = 0 AndAlso String.Compare(strLine.Substring(0, intPos).Trim, pKey.Trim, True) = 0 Then
                strLine = strLine.Substring(intPos + 1).Trim
                If strLine.Length >= 2 And strLine.StartsWith("""") And strLine.EndsWith("""") Then
                    strLine = strLine.Substring(1, strLine.Length - 2)
                End If
                Return strLine
            End If
        Next

        Return pDefault
    End Function

End Class
