' Runs stored procedures over a caller-supplied ODBC connection and reduces the result rows to one
' string. FindListCatRecords joins the trimmed child keys under a parent into a comma-separated
' list, optionally filtered by company. FindCompanyProfileConceptInfoName returns the first
' non-blank "nm" value. Each function opens the connection itself and closes it after reading.
' Errors are swallowed, and the caller gets an empty or partial string.
Imports System.Data.Odbc

Partial Module Modgrl
    Public Function FindListCatRecords(pParentCategory As String, apiEnabledCompany As Boolean, apiCompanyID As Integer, apiOdbcConnection As System.Data.Odbc.OdbcConnection) As String
        Dim strRtn As String = ""
        Try
            Dim strSQL As String = ""
            Dim oRs As System.Data.Odbc.OdbcDataReader
            Dim liStep As Integer = 0
            Try
                If apiEnabledCompany = True Then
                    strSQL = "{call spGetSQLSpdtRtCfCa75233Lst(?,?)}"
                Else
                    strSQL = "{call spGetSQLSpdtRtCfCa75233Lst(?)}"
                End If
                Dim oCmd As New System.Data.Odbc.OdbcCommand(strSQL, apiOdbcConnection)
                oCmd.CommandType = CommandType.StoredProcedure
                Try
                    ' ODBC binds parameters by position, not by name, so the parent key must be
                    ' added before the company id.
                    oCmd.Parameters.Add("@KeyOptPrnt", OdbcType.NVarChar, 30).Value = pParentCategory.Trim
                    If apiEnabledCompany = True Then
                        oCmd.Parameters.Add("@CpnyID", OdbcType.Int).Value = apiCompanyID
                    End If
                Catch e As Exception
                    ' A binding failure only shows a message. The command still runs afterwards,
                    ' and liStep is still 0 at this point.
                    MsgBox("Error #445860 " & Err.Description & ". Please contact your system manager. " & liStep)
                End Try
                Try
                    apiOdbcConnection.Open()
                    oRs = oCmd.ExecuteReader()
                    liStep = 4
                    If oRs.HasRows = True Then
                        liStep = 9
                        'start here
                        While oRs.Read()
                            ' Null, empty and blank values are skipped, so no empty entries appear
                            ' between commas.
                            If Not String.IsNullOrWhiteSpace(oRs("KeyOptChld").ToString()) Then
                                ' For example, rows "A", null and " B " give "A,B".
                                If strRtn.Trim = "" Then
                                    strRtn = oRs("KeyOptChld").ToString().Trim
                                Else
                                    strRtn = strRtn.Trim & "," & oRs("KeyOptChld").ToString().Trim
                                End If
                            End If
                        End While
                    End If
                    apiOdbcConnection.Close()
                Catch e As Exception
                    ' If Open fails because the connection is already open, or a read fails, the
                    ' connection is closed and whatever list was built so far is returned.
                    apiOdbcConnection.Close()
                End Try
            Catch e As Exception
                'l'll have to not log and instead rely on the next line to present problem message
            End Try
        Catch e As Exception

        End Try
        Return strRtn.Trim
    End Function
    Public Function FindCompanyProfileConceptInfoName(apiOdbcConnection As System.Data.Odbc.OdbcConnection) As String
        Dim strRtn As String = ""
        Try
            Dim strSQL As String = ""

            Try
                strSQL = "{call SpGetTmrdtCfCpny35100}"
                Dim oCmd As New System.Data.Odbc.OdbcCommand(strSQL, apiOdbcConnection)
                Dim oRs As System.Data.Odbc.OdbcDataReader
                oCmd.CommandType = CommandType.StoredProcedure
                Try
                    apiOdbcConnection.Open()
                    oRs = oCmd.ExecuteReader()

                    If oRs.HasRows = True Then
                        While oRs.Read()
                            ' A whitespace-only name passes this check but trims to "". The test
                            ' below then keeps reading, so rows " " and "Acme" give "Acme".
                            If Not String.IsNullOrEmpty(oRs("nm").ToString()) Then
                                strRtn = oRs("nm").ToString().Trim
                            End If
                            If strRtn.Trim <> "" Then
                                Exit While
                            End If

                        End While
                    End If
                    apiOdbcConnection.Close()
                Catch e As Exception
                    apiOdbcConnection.Close()
                End Try
            Catch e As Exception
                'l'll have to not log and instead rely on the next line to present problem message
            End Try
        Catch e As Exception

        End Try
        ' An empty result means either no row had a non-blank name or the call failed. The caller
        ' cannot tell which.
        Return strRtn.Trim
    End Function
End Module
