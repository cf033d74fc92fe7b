Partial Public Class frmSipServerSettings
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' True for a dotted number that parses as an IP address. Text that is not a number once the
    ''' dots are removed, such as a host name, is let through. A dotted number that does not parse,
    ''' such as "999.1.1", gives False.
    ''' </summary>
    Private Function fnEvaluateIpAddr(ByVal ipAddr As String) As Boolean
        Dim ipAddrBool As Boolean = False
        Dim ipAddrTemp As String

        ipAddrTemp = ipAddr.Replace(".", "")

        Try
            If IsNumeric(ipAddrTemp) Then
                Dim ipAddrObj As System.Net.IPAddress
                ipAddrObj = System.Net.IPAddress.Parse(ipAddr)
                ipAddrBool = True
            Else
                ipAddrBool = True
            End If
        Catch e As ArgumentNullException
            'The IP address string has not been passed
            ipAddrBool = False
        Catch e As FormatException
            'The IP address string is not valid
            ipAddrBool = False
        Catch e As Exception
            ipAddrBool = False
        End Try

        Return ipAddrBool
    End Function

End Class

''' <summary>
''' Dial plan helpers shared by the two SIP settings forms. A dial plan entry such as
''' "&lt;1&gt;(xxxxxxxxxx){9}" is checked one sign pair of dtSpDSrc92002 at a time; positions are
''' 1-based and 0 means "not found", as InStr gives them.
''' </summary>
Public Module ModSipDialPlan

    ''' <summary>
    ''' Position of the first pdpSign in pdpDialPlan, or 0 when it is not there.
    ''' </summary>
    Public Function FindCharacterDialPlan(ByVal pdpDialPlan As String, ByVal pdpSign As String) As Integer
        If pdpSign = "" Then Return 0
        Return InStr(1, pdpDialPlan, pdpSign, CompareMethod.Binary)
    End Function

    ''' <summary>
    ''' True when pdpSign appears more than once in pdpDialPlan.
    ''' </summary>
    Public Function FindRepeatedCharDialPlan(ByVal pdpDialPlan As String, ByVal pdpSign As String) As Boolean
        Dim vintFirst As Integer = FindCharacterDialPlan(pdpDialPlan, pdpSign)
        If vintFirst = 0 Then Return False
        Return InStr(vintFirst + pdpSign.Length, pdpDialPlan, pdpSign, CompareMethod.Binary) > 0
    End Function

    ''' <summary>
    ''' The text between the opening sign at pdpStart and the closing sign at pdpEnd, e.g. "1" for
    ''' "&lt;1&gt;" with the signs at 1 and 3. A closing sign before the opening one gives "".
    ''' </summary>
    Public Function FindSubStringContentDialPlan(ByVal pdpDialPlan As String, ByVal pdpStart As Integer, ByVal pdpEnd As Integer) As String
        If pdpEnd <= pdpStart + 1 Then Return ""
        Return Mid(pdpDialPlan, pdpStart + 1, pdpEnd - pdpStart - 1)
    End Function

    ''' <summary>
    ''' Removes every dial plan entry of the SIP account from dtSpDpln92001, so that the entries
    ''' processed next are stored anew. Errors are logged.
    ''' </summary>
    Public Sub DeleteDialPlan(ByVal pdpSipAccount As String)
        If EvviTixVariables.m_gvintWorkingDatabaseType_SQLServer_Access = 1 Then
            Dim vcmdDeleteDialPlan As New Odbc.OdbcCommand("{call SpDeleteSQLDialPlndtSpDpln92001 (?)}", ModuloConexion.sqlConncnConEvviTix6)
            vcmdDeleteDialPlan.CommandType = CommandType.StoredProcedure
            vcmdDeleteDialPlan.Parameters.Add("@AccNm", Odbc.OdbcType.NVarChar, 60).Value = pdpSipAccount.Trim
            Try
                ModuloConexion.sqlConncnConEvviTix6.Open()
                vcmdDeleteDialPlan.ExecuteNonQuery()
                ModuloConexion.sqlConncnConEvviTix6.Close()
            Catch ex As Exception
                ModuloConexion.sqlConncnConEvviTix6.Close()
                UpdateLog("Error 811030 " & ex.Message, CurDir.Trim & "\Logfile.txt")
            End Try
        Else
            Try
                ModuloConexion.OledbConnEvviTix1 = New OleDb.OleDbConnection(EvviTixVariables.gStrConnectionStringDB1)
                Dim vcmdDeleteDialPlan As New OleDb.OleDbCommand("Delete from dtSpDpln92001 where AccNm = ?", ModuloConexion.OledbConnEvviTix1)
                vcmdDeleteDialPlan.Parameters.AddWithValue("@AccNm", pdpSipAccount.Trim)
                ModuloConexion.OledbConnEvviTix1.Open()
                vcmdDeleteDialPlan.ExecuteNonQuery()
                ModuloConexion.OledbConnEvviTix1.Close()
            Catch ex As Exception
                If Not ModuloConexion.OledbConnEvviTix1 Is Nothing Then ModuloConexion.OledbConnEvviTix1.Close()
                UpdateLog("Error 811031 " & ex.Message, CurDir.Trim & "\Logfile.txt")
            End Try
        End If
    End Sub

End Module
