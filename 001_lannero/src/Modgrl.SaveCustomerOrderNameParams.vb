' Saves a customer's name against a phone number by first asking one stored procedure on the first
' connection whether a phone/name row already exists, then calling an update or insert procedure
' on the second connection. The lookup result picks update versus insert, and the SMS flag picks
' the eight-parameter "Nv5" or six-parameter "Nv4" variant. Both connections are opened and closed
' inside the call. Errors are caught and dropped, so callers get no signal of failure.
Imports System
Imports System.Data
Imports System.Data.Odbc
Imports System.IO.Ports
Imports Microsoft.DirectX
Imports Microsoft.DirectX.AudioVideoPlayback
Imports vb = Microsoft.VisualBasic
Imports System.Runtime.InteropServices

Partial Module Modgrl

#Region "Public Module Subroutines & Functions"
    ''' <summary>
    ''' Does nothing when the name is blank or whitespace. sconCodeID of -1 asks for a generated
    ''' code, and any other value is stored as given.
    ''' </summary>
    Public Sub SaveCustomerOrderNameParams(pstrCustomerPhone As String, pstrCustomerName As String, pstrCustomerExtension As String, pstrCustomerDepto As String _
                                            , pstrCelPhoneSMS As String, pboolEnableSMS As Boolean, _
                                            sconCdIntCt As String, sconCodeID As Integer, sqlConnParam1 As OdbcConnection, sqlConnParam2 As OdbcConnection)
        'Variable definitions
        Dim strTsql As String = ""

        If pstrCustomerName.Trim() <> "" Then
            ' The cleaned name, not the caller's original, is used for both the lookup and the
            ' save.
            pstrCustomerName = ClearCallerIdName(pstrCustomerName)

            Dim boolIsNew As Boolean = False
            Dim intCustomerCodeID As Integer = 0

            Try
                Dim command As OdbcCommand
                '------------------------------------------------------------------------------------------------
                Try
                    'set the sql statement to evaluate if the row has been inserted before.
                    strTsql = "{call spGetSQLTablesQuerydtCtMstr10119Src2(?,?)}"
                    ' The lookup runs on sqlConnParam1 and the write on sqlConnParam2, so each
                    ' connection is opened and closed separately.
                    Dim command1 As OdbcCommand = New OdbcCommand(strTsql, sqlConnParam1)
                    command1.CommandType = CommandType.StoredProcedure
                    Try
                        ' The lookup declares the name as NVarChar 60, while the save below
                        ' declares it as 80.
                        command1.Parameters.Add("@ph", Odbc.OdbcType.NVarChar, 30).Value = pstrCustomerPhone.Trim()
                        command1.Parameters.Add("@nm", Odbc.OdbcType.NVarChar, 60).Value = pstrCustomerName.Trim()
                    Catch excpcmParams1A As Exception
                    End Try

                    ''''''''''''''''''''''''''''''''''''''''''''
                    Try
                        ' The connection must be closed on entry. If Open or the query throws,
                        ' the save is abandoned, since it is unknown whether the row exists.
                        sqlConnParam1.Open()
                        ' An existing row (HasRows) means update, and an empty result means
                        ' insert.
                        If command1.ExecuteReader().HasRows Then
                            boolIsNew = False
                        Else
                            boolIsNew = True
                        End If
                        sqlConnParam1.Close()
                    Catch excpSqlConnA1 As Exception
                        sqlConnParam1.Close()
                        ' Leaving here skips the write entirely, so a failed lookup never falls
                        ' through to an insert that could duplicate a row.
                        Exit Sub
                    End Try
                Catch excpdtrA1 As Exception
                End Try
                '------------------------------------------------------------------------------------------------

                If Not boolIsNew Then
                    ' For example, -1 takes the value returned by
                    ' FindNextIdNumberNumeric("idCstNm"), while 42 is used as the code directly.
                    If sconCodeID = -1 Then
                        'Find next Customer default code
                        intCustomerCodeID = FindNextIdNumberNumeric("idCstNm")
                    Else
                        intCustomerCodeID = sconCodeID
                    End If

                    'Update the record.
                    'Update procedure Syntax
                    If pboolEnableSMS Then
                        ' Nv5 takes eight placeholders because it adds the mobile number and SMS
                        ' flag to the six that Nv4 takes.
                        strTsql = "{call SpUpdateSpContactOrderdtCtMstr10119Nv5 (?,?,?,?,?,?,?,?)}"
                    Else
                        strTsql = "{call SpUpdateSpContactOrderdtCtMstr10119Nv4 (?,?,?,?,?,?)}"
                    End If
                Else
                    'Insert new customer information.
                    If sconCodeID = -1 Then
                        'Customer number for insert
                        intCustomerCodeID = FindNextIdNumberNumeric("idCstNm")
                    Else
                        intCustomerCodeID = sconCodeID
                    End If

                    'Inserting data with parameters This is the procedure Syntax
                    If pboolEnableSMS Then
                        strTsql = "{call SpInsertspContactOrderdtCtMstr10119Nv5 (?,?,?,?,?,?,?,?)}"
                    Else
                        strTsql = "{call SpInsertspContactOrderdtCtMstr10119Nv4 (?,?,?,?,?,?)}"
                    End If
                End If

                command = New OdbcCommand(strTsql, sqlConnParam2)
                command.CommandType = CommandType.StoredProcedure
                Try
                    ' ODBC binds "?" placeholders by position, not name, so these Add calls must
                    ' stay in exactly this order: cdintct, ph, nm, codeID, optionally celph and
                    ' ntfSMS, then ExtNo and Dpto.
                    command.Parameters.Add("@cdintct", Odbc.OdbcType.NVarChar, 60).Value = sconCdIntCt.Trim()
                    command.Parameters.Add("@ph", Odbc.OdbcType.NVarChar, 30).Value = pstrCustomerPhone.Trim()
                    command.Parameters.Add("@nm", Odbc.OdbcType.NVarChar, 80).Value = pstrCustomerName.Trim()
                    command.Parameters.Add("@codeID", Odbc.OdbcType.Int).Value = intCustomerCodeID
                    If pboolEnableSMS Then
                        command.Parameters.Add("@celph", Odbc.OdbcType.NVarChar, 20).Value = pstrCelPhoneSMS.Trim()
                        ' These two parameters are added only when the Nv5 procedure was chosen,
                        ' which keeps the parameter count equal to the placeholder count.
                        command.Parameters.Add("@ntfSMS", Odbc.OdbcType.BigInt).Value = pboolEnableSMS
                    End If
                    ''''''''''''''''''''''''''''''''''''''''''
                    command.Parameters.Add("@ExtNo", Odbc.OdbcType.NVarChar, 20).Value = pstrCustomerExtension.Trim()
                    ' With SMS enabled there are 4 + 2 + 2 = 8 parameters, and without it there
                    ' are 4 + 2 = 6.
                    command.Parameters.Add("@Dpto", Odbc.OdbcType.NVarChar, 30).Value = pstrCustomerDepto.Trim()
                Catch excpcmParams2A As Exception
                    ' If parameter setup fails, the command is disposed and nothing is written.
                    command.Dispose()
                    Exit Sub
                End Try

                ''''''''''''''''''''''''''''''''''''''''''''
                Try
                    sqlConnParam2.Open()
                    ' The return value of ExecuteNonQuery, the affected-row count, is not checked.
                    command.ExecuteNonQuery()
                    sqlConnParam2.Close()
                Catch excpSqlConnA2 As Exception
                    ' A failed open or execute only closes the connection, and the caller is not
                    ' told that the save did not happen.
                    sqlConnParam2.Close()
                End Try

            Catch excpModDataAccCstA1 As Exception
            End Try
        End If
    End Sub

#End Region

End Module
