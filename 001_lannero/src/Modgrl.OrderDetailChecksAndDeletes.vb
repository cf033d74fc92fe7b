' Runs single stored-procedure calls over a caller-supplied ODBC connection to check whether
' order, order-item, rp or parent-category rows exist, to delete order detail rows, and to read an
' order's idtrxtp value. Every method follows the same path: pick one of two procedure texts by
' apiEnabledCompany, bind the trimmed key (plus the company id when that flag is set), open the
' connection, execute, and close it again. The connection is the only shared state, so it must be
' closed on entry and is left closed afterwards. Errors are not thrown to callers. The existence
' checks report them in a message box and return False, and the idtrxtp readers return -1.
Imports AxVAXSIPUSERAGENTOCXLib
Imports NAudio.Wave
Imports System.Web.Script.Serialization

Partial Module Modgrl
    ''' <summary>
    ''' Returns True when the item-source procedure yields at least one row for the trimmed order
    ''' number and item code. It returns False when none come back or when any step fails, so a
    ''' caller cannot tell a missing item from a failed query.
    ''' </summary>
    Public Function fnValidateIfOrderItemExists(ByVal pOrderNo As String, ByVal pItemCode As String, ByVal apiEnabledCompany As Boolean, ByVal apiCompanyID As Integer, ByVal apiOdbcConnection As Odbc.OdbcConnection) As Boolean
        ' Progress marker appended to every error message. It is 0 while the failure happens
        ' before the reader exists and 4 once ExecuteReader has returned, so a message ending in
        ' "manager. 0" means the Open or the query itself failed.
        Dim ERReading As Integer = 0
        Dim dbTableName As String = ""
        Dim FillOrder As Boolean = False
        Try
            Try

                ' ODBC binds parameters by position, not by the @ names. The three ? marks in the
                ' company form line up with order, item and company in the order they are added
                ' below, and the plain form has two.
                If apiEnabledCompany Then
                    dbTableName = "{call spGetSQLTablesQrydtSoRtOd20108ItmSrcCpny(?,?,?)}"
                Else
                    dbTableName = "{call spGetSQLTablesQrydtSoRtOd20108ItmSrc(?,?)}"
                End If
                Dim dbCommForgotpswuser2 As New Odbc.OdbcCommand(dbTableName, apiOdbcConnection)
                dbCommForgotpswuser2.CommandType = CommandType.StoredProcedure
                Try

                    ' Trim makes " A100 " and "A100" query the same order. A Nothing value throws
                    ' here and the catch reports it, but the query block still runs with fewer
                    ' parameters bound, so the user sees a second message from that block.
                    dbCommForgotpswuser2.Parameters.Add("@IdOrd", Odbc.OdbcType.NVarChar, 20).Value = pOrderNo.Trim
                    dbCommForgotpswuser2.Parameters.Add("@Itmcd", Odbc.OdbcType.NVarChar, 20).Value = pItemCode.Trim
                    If apiEnabledCompany Then
                        dbCommForgotpswuser2.Parameters.Add("@CpnyID", Odbc.OdbcType.Int).Value = apiCompanyID
                    End If

                Catch ex As Exception
                    MsgBox("Error #445860 " + (Err.Description) + ". Please contact your system manager. " & ERReading)
                End Try
                Try
                    ' The method opens the caller's connection itself, so the connection must
                    ' arrive closed. Opening an already-open OdbcConnection throws, which falls
                    ' into the catch below and yields False.
                    apiOdbcConnection.Open()
                    Dim dbReader2 As Odbc.OdbcDataReader = dbCommForgotpswuser2.ExecuteReader
                    ERReading = 4
                    ' Only row presence is tested and no column is read, so any result shape from
                    ' the procedure gives the same answer as long as it returns rows for a match.
                    If dbReader2.HasRows Then
                        FillOrder = True
                    Else
                        FillOrder = False
                    End If
                    apiOdbcConnection.Close()
                Catch e As Exception
                    ' Closing here as well keeps a failed Open or query from leaving the
                    ' connection open, which would make the next method's Open throw.
                    apiOdbcConnection.Close()
                    MsgBox("Error #445862 " + (Err.Description) + ". Please contact your system manager. " & ERReading)
                End Try
            Catch ex As Exception
                ' Reached only by failures outside the two inner blocks, such as building the
                ' command. It is the only branch that writes to logcall.log, and the same log text
                ' is used by the delete routines below.
                WriteLogFilesACD("logcall.log", "Error 1002, Finding if order exists. Please Contact your system manager." & ex.Message.ToString)
                MsgBox("Error #445865 " + (Err.Description) + ". Please contact your system manager. " & ERReading)
            End Try

        Catch ex As Exception
            MsgBox("Error #445867 " + (Err.Description) + ". Please contact your system manager. " & ERReading)
        End Try
        ' FillOrder starts False, so any path that never reaches the HasRows test returns False.
        Return FillOrder
    End Function
    ''' <summary>
    ''' Same row-presence check as fnValidateIfOrderItemExists, but keyed on the order number alone
    ''' and run against the rp-named source procedure.
    ''' </summary>
    Public Function fnValidateIfOrderDetailsReprtExists(ByVal pOrderNo As String, ByVal apiEnabledCompany As Boolean, ByVal apiCompanyID As Integer, ByVal apiOdbcConnection As Odbc.OdbcConnection) As Boolean
        Dim ERReading As Integer = 0
        Dim dbTableName As String = ""
        Dim FillOrder As Boolean = False
        Try
            Try

                ' The company form has two placeholders and the plain form one, matching the one
                ' or two parameters bound below in that order.
                If apiEnabledCompany Then
                    dbTableName = "{call spGetSQLTablesQrydtSoRtrp20108OrdrSrcCpny(?,?)}"
                Else
                    dbTableName = "{call spGetSQLTablesQrydtSoRtrp20108OrdrSrc(?)}"
                End If
                Dim dbCommForgotpswuser2 As New Odbc.OdbcCommand(dbTableName, apiOdbcConnection)
                dbCommForgotpswuser2.CommandType = CommandType.StoredProcedure
                Try

                    dbCommForgotpswuser2.Parameters.Add("@IdOrd", Odbc.OdbcType.NVarChar, 20).Value = pOrderNo.Trim
                    If apiEnabledCompany Then
                        dbCommForgotpswuser2.Parameters.Add("@CpnyID", Odbc.OdbcType.Int).Value = apiCompanyID
                    End If

                Catch ex As Exception
                    MsgBox("Error #445860 " + (Err.Description) + ". Please contact your system manager. " & ERReading)
                End Try
                Try
                    apiOdbcConnection.Open()
                    Dim dbReader2 As Odbc.OdbcDataReader = dbCommForgotpswuser2.ExecuteReader
                    ERReading = 4
                    ' True as soon as the reader reports any row; one row and many rows give the
                    ' same result.
                    If dbReader2.HasRows Then
                        FillOrder = True
                    Else
                        FillOrder = False
                    End If
                    apiOdbcConnection.Close()
                Catch e As Exception
                    apiOdbcConnection.Close()
                    MsgBox("Error #445862 " + (Err.Description) + ". Please contact your system manager. " & ERReading)
                End Try
            Catch ex As Exception
                WriteLogFilesACD("logcall.log", "Error 1002, Finding if order exists. Please Contact your system manager." & ex.Message.ToString)
                MsgBox("Error #445865 " + (Err.Description) + ". Please contact your system manager. " & ERReading)
            End Try

        Catch ex As Exception
            MsgBox("Error #445867 " + (Err.Description) + ". Please contact your system manager. " & ERReading)
        End Try
        Return FillOrder
    End Function
    ''' <summary>
    ''' Gives the same True/False contract as the two checks above, using the Od-named source
    ''' procedure with the order number as the only key. Any failure again returns False after a
    ''' message.
    ''' </summary>
    Public Function fnValidateIfOrderDetailsExists(ByVal pOrderNo As String, ByVal apiEnabledCompany As Boolean, ByVal apiCompanyID As Integer, ByVal apiOdbcConnection As Odbc.OdbcConnection) As Boolean
        Dim ERReading As Integer = 0
        Dim dbTableName As String = ""
        Dim FillOrder As Boolean = False
        Try
            Try

                If apiEnabledCompany Then
                    dbTableName = "{call spGetSQLTablesQrydtSoRtOd20108OrdrSrcCpny(?,?)}"
                Else
                    dbTableName = "{call spGetSQLTablesQrydtSoRtOd20108OrdrSrc(?)}"
                End If
                Dim dbCommForgotpswuser2 As New Odbc.OdbcCommand(dbTableName, apiOdbcConnection)
                dbCommForgotpswuser2.CommandType = CommandType.StoredProcedure
                Try

                    dbCommForgotpswuser2.Parameters.Add("@IdOrd", Odbc.OdbcType.NVarChar, 20).Value = pOrderNo.Trim
                    If apiEnabledCompany Then
                        dbCommForgotpswuser2.Parameters.Add("@CpnyID", Odbc.OdbcType.Int).Value = apiCompanyID
                    End If

                Catch ex As Exception
                    MsgBox("Error #445860 " + (Err.Description) + ". Please contact your system manager. " & ERReading)
                End Try
                Try
                    apiOdbcConnection.Open()
                    ' The reader is obtained only to test HasRows; no rows are consumed before the
                    ' connection is closed.
                    Dim dbReader2 As Odbc.OdbcDataReader = dbCommForgotpswuser2.ExecuteReader
                    ERReading = 4
                    If dbReader2.HasRows Then
                        FillOrder = True
                    Else
                        FillOrder = False
                    End If
                    apiOdbcConnection.Close()
                Catch e As Exception
                    apiOdbcConnection.Close()
                    MsgBox("Error #445862 " + (Err.Description) + ". Please contact your system manager. " & ERReading)
                End Try
            Catch ex As Exception
                WriteLogFilesACD("logcall.log", "Error 1002, Finding if order exists. Please Contact your system manager." & ex.Message.ToString)
                MsgBox("Error #445865 " + (Err.Description) + ". Please contact your system manager. " & ERReading)
            End Try

        Catch ex As Exception
            MsgBox("Error #445867 " + (Err.Description) + ". Please contact your system manager. " & ERReading)
        End Try
        Return FillOrder
    End Function
    ''' <summary>
    ''' Deletes rows for the order through the rp-named delete procedure. The affected-row count
    ''' from ExecuteNonQuery is discarded, so deleting an order with no rows and deleting many look
    ''' the same to the caller.
    ''' </summary>
    Public Sub fnDeleteOrderDetailsReprtModifying(ByVal pOrderNo As String, ByVal apiEnabledCompany As Boolean, ByVal apiCompanyID As Integer, ByVal apiOdbcConnection As Odbc.OdbcConnection)
        Dim ERReading As Integer = 0
        Dim dbTableName As String = ""
        Try
            Try

                If apiEnabledCompany Then
                    dbTableName = "{call spDeleteSQLTablesQrydtSoRtrp20108OrdrCpny(?,?)}"
                Else
                    dbTableName = "{call spDeleteSQLTablesQrydtSoRtrp20108Ordr(?)}"
                End If
                Dim dbCommForgotpswuser2 As New Odbc.OdbcCommand(dbTableName, apiOdbcConnection)
                dbCommForgotpswuser2.CommandType = CommandType.StoredProcedure
                Try

                    dbCommForgotpswuser2.Parameters.Add("@IdOrd", Odbc.OdbcType.NVarChar, 20).Value = pOrderNo.Trim
                    If apiEnabledCompany Then
                        dbCommForgotpswuser2.Parameters.Add("@CpnyID", Odbc.OdbcType.Int).Value = apiCompanyID
                    End If

                Catch ex As Exception
                    MsgBox("Error #445860 " + (Err.Description) + ". Please contact your system manager. " & ERReading)
                End Try
                Try
                    apiOdbcConnection.Open()
                    ' If this or Open throws, the catch closes the connection and shows a message,
                    ' but the Sub still returns normally, so the caller cannot tell a failed
                    ' delete from a successful one.
                    dbCommForgotpswuser2.ExecuteNonQuery()
                    apiOdbcConnection.Close()
                Catch e As Exception
                    apiOdbcConnection.Close()
                    MsgBox("Error #445862 " + (Err.Description) + ". Please contact your system manager. " & ERReading)
                End Try
            Catch ex As Exception
                WriteLogFilesACD("logcall.log", "Error 1002, Finding if order exists. Please Contact your system manager." & ex.Message.ToString)
                MsgBox("Error #445865 " + (Err.Description) + ". Please contact your system manager. " & ERReading)
            End Try

        Catch ex As Exception
            MsgBox("Error #445867 " + (Err.Description) + ". Please contact your system manager. " & ERReading)
        End Try
    End Sub
    ''' <summary>
    ''' Same delete pattern, keyed on the order number, against the Od-named delete procedures.
    ''' </summary>
    Public Sub fnDeleteOrderDetailsModifying(ByVal pOrderNo As String, ByVal apiEnabledCompany As Boolean, ByVal apiCompanyID As Integer, ByVal apiOdbcConnection As Odbc.OdbcConnection)
        Dim ERReading As Integer = 0
        Dim dbTableName As String = ""
        Try
            Try

                If apiEnabledCompany Then
                    dbTableName = "{call spDeleteSQLTablesQrydtSoRtOd20108OrdrCpny(?,?)}"
                Else
                    dbTableName = "{call spDeleteSQLTablesQrydtSoRtOd20108Ordr(?)}"
                End If
                Dim dbCommForgotpswuser2 As New Odbc.OdbcCommand(dbTableName, apiOdbcConnection)
                dbCommForgotpswuser2.CommandType = CommandType.StoredProcedure
                Try

                    dbCommForgotpswuser2.Parameters.Add("@IdOrd", Odbc.OdbcType.NVarChar, 20).Value = pOrderNo.Trim
                    If apiEnabledCompany Then
                        dbCommForgotpswuser2.Parameters.Add("@CpnyID", Odbc.OdbcType.Int).Value = apiCompanyID
                    End If

                Catch ex As Exception
                    MsgBox("Error #445860 " + (Err.Description) + ". Please contact your system manager. " & ERReading)
                End Try
                Try
                    apiOdbcConnection.Open()
                    ' No existence check precedes the delete here. A caller that needs to know
                    ' whether anything was there can use fnValidateIfOrderDetailsExists first,
                    ' since that method also leaves the connection closed.
                    dbCommForgotpswuser2.ExecuteNonQuery()
                    apiOdbcConnection.Close()
                Catch e As Exception
                    apiOdbcConnection.Close()
                    MsgBox("Error #445862 " + (Err.Description) + ". Please contact your system manager. " & ERReading)
                End Try
            Catch ex As Exception
                WriteLogFilesACD("logcall.log", "Error 1002, Finding if order exists. Please Contact your system manager." & ex.Message.ToString)
                MsgBox("Error #445865 " + (Err.Description) + ". Please contact your system manager. " & ERReading)
            End Try

        Catch ex As Exception
            MsgBox("Error #445867 " + (Err.Description) + ". Please contact your system manager. " & ERReading)
        End Try
    End Sub

    ''' <summary>
    ''' Same delete pattern against the Md20116-named procedures, the only delete here that does not
    ''' use a 20108 name.
    ''' </summary>
    Public Sub fnDeleteOrderDetailsSubModifying(ByVal pOrderNo As String, ByVal apiEnabledCompany As Boolean, ByVal apiCompanyID As Integer, ByVal apiOdbcConnection As Odbc.OdbcConnection)
        Dim ERReading As Integer = 0
        Dim dbTableName As String = ""
        Try
            Try

                If apiEnabledCompany Then
                    dbTableName = "{call spDeleteSQLTablesQrydtSoRtMd20116OrdrCpny(?,?)}"
                Else
                    dbTableName = "{call spDeleteSQLTablesQrydtSoRtMd20116Ordr(?)}"
                End If
                Dim dbCommForgotpswuser2 As New Odbc.OdbcCommand(dbTableName, apiOdbcConnection)
                dbCommForgotpswuser2.CommandType = CommandType.StoredProcedure
                Try

                    dbCommForgotpswuser2.Parameters.Add("@IdOrd", Odbc.OdbcType.NVarChar, 20).Value = pOrderNo.Trim
                    If apiEnabledCompany Then
                        dbCommForgotpswuser2.Parameters.Add("@CpnyID", Odbc.OdbcType.Int).Value = apiCompanyID
                    End If

                Catch ex As Exception
                    MsgBox("Error #445860 " + (Err.Description) + ". Please contact your system manager. " & ERReading)
                End Try
                Try
                    apiOdbcConnection.Open()
                    dbCommForgotpswuser2.ExecuteNonQuery()
                    apiOdbcConnection.Close()
                Catch e As Exception
                    apiOdbcConnection.Close()
                    MsgBox("Error #445862 " + (Err.Description) + ". Please contact your system manager. " & ERReading)
                End Try
            Catch ex As Exception
                WriteLogFilesACD("logcall.log", "Error 1002, Finding if order exists. Please Contact your system manager." & ex.Message.ToString)
                MsgBox("Error #445865 " + (Err.Description) + ". Please contact your system manager. " & ERReading)
            End Try

        Catch ex As Exception
            MsgBox("Error #445867 " + (Err.Description) + ". Please contact your system manager. " & ERReading)
        End Try
    End Sub
    ''' <summary>
    ''' Returns the idtrxtp column for the order as an Integer. It returns -1 when no row comes
    ''' back, the column is empty or null, or the query fails. Only parameter-binding errors show a
    ''' message; every later failure is swallowed.
    ''' </summary>
    Public Function FindOrderTrnsactTypeDataInfo(ByVal pOrderNo As String, ByVal apiEnabledCompany As Boolean, ByVal apiCompanyID As Integer, ByVal apiOdbcConnection As Odbc.OdbcConnection) As Integer
        Dim TrnstypID As Integer = -1
        Try
            Dim dbTableName As String = ""
            Dim dbReader2 As Odbc.OdbcDataReader
            Dim ERReading As Integer = 0
            Try
                If apiEnabledCompany Then
                    dbTableName = "{call spGetSQLTablesQrydtSoRtOh20109SttusSrcCpny(?,?)}"
                Else
                    dbTableName = "{call spGetSQLTablesQrydtSoRtOh20109SttusSrc(?)}"
                End If
                Dim dbCommForgotpswuser2 As New Odbc.OdbcCommand(dbTableName, apiOdbcConnection)
                dbCommForgotpswuser2.CommandType = CommandType.StoredProcedure
                Try
                    dbCommForgotpswuser2.Parameters.Add("@IdOrd", Odbc.OdbcType.NVarChar, 20).Value = pOrderNo.Trim
                    If apiEnabledCompany Then
                        dbCommForgotpswuser2.Parameters.Add("@CpnyID", Odbc.OdbcType.Int).Value = apiCompanyID
                    End If
                Catch ex As Exception
                    MsgBox("Error #445860 " + (Err.Description) + ". Please contact your system manager. " & ERReading)
                End Try
                Try
                    apiOdbcConnection.Open()
                    dbReader2 = dbCommForgotpswuser2.ExecuteReader
                    ' ERReading is advanced to 4 and then 9 here, but no catch after binding
                    ' displays it, so these values never reach the user.
                    ERReading = 4
                    If dbReader2.HasRows Then
                        ERReading = 9
                        ' Every row overwrites TrnstypID, so the last row decides. Rows with
                        ' idtrxtp 3 then 5 give 5, and rows 3 then null give -1.
                        While dbReader2.Read
                            ' A DBNull column becomes an empty string through ToString, which
                            ' routes it to -1 instead of letting CInt throw on DBNull.
                            If Not String.IsNullOrEmpty(dbReader2.Item("idtrxtp").ToString) Then
                                ' CInt throws on a non-numeric or out-of-range value. The catch
                                ' below then closes the connection silently and the function
                                ' returns whatever an earlier row left, or -1.
                                TrnstypID = CInt(dbReader2.Item("idtrxtp"))
                            Else
                                TrnstypID = -1
                            End If
                        End While
                    End If
                    apiOdbcConnection.Close()

                Catch e As Exception
                    ' No message is shown here, so a failed Open, for example on an already-open
                    ' connection, simply returns the current TrnstypID.
                    apiOdbcConnection.Close()
                End Try
            Catch ex As Exception
            End Try
        Catch ex As Exception
        End Try
        ' -1 is the "not found or failed" value, so a stored idtrxtp of -1 cannot be told apart
        ' from a missing order.
        Return TrnstypID
    End Function
    ''' <summary>
    ''' Same idtrxtp read, from the spGetSQLdtShRtrp20108src procedures, with the same last-row-wins
    ''' and -1 rules.
    ''' </summary>
    Public Function FindOrderTrnsactTypeReprtDataInfo(ByVal pOrderNo As String, ByVal apiEnabledCompany As Boolean, ByVal apiCompanyID As Integer, ByVal apiOdbcConnection As Odbc.OdbcConnection) As Integer
        Dim TrnstypID As Integer = -1
        Try
            Dim dbTableName As String = ""
            Dim dbReader2 As Odbc.OdbcDataReader
            Dim ERReading As Integer = 0
            Try
                If apiEnabledCompany Then
                    dbTableName = "{call spGetSQLdtShRtrp20108srcCpny(?,?)}"
                Else
                    dbTableName = "{call spGetSQLdtShRtrp20108src(?)}"
                End If
                Dim dbCommForgotpswuser2 As New Odbc.OdbcCommand(dbTableName, apiOdbcConnection)
                dbCommForgotpswuser2.CommandType = CommandType.StoredProcedure
                Try
                    dbCommForgotpswuser2.Parameters.Add("@IdOrd", Odbc.OdbcType.NVarChar, 20).Value = pOrderNo.Trim
                    If apiEnabledCompany Then
                        dbCommForgotpswuser2.Parameters.Add("@CpnyID", Odbc.OdbcType.Int).Value = apiCompanyID
                    End If
                Catch ex As Exception
                    MsgBox("Error #445860 " + (Err.Description) + ". Please contact your system manager. " & ERReading)
                End Try
                Try
                    apiOdbcConnection.Open()
                    dbReader2 = dbCommForgotpswuser2.ExecuteReader
                    ERReading = 4
                    If dbReader2.HasRows Then
                        ERReading = 9
                        While dbReader2.Read
                            ' The null-to-empty test protects CInt exactly as in
                            ' FindOrderTrnsactTypeDataInfo. A null on the final row resets the
                            ' result to -1 even if earlier rows held a number.
                            If Not String.IsNullOrEmpty(dbReader2.Item("idtrxtp").ToString) Then
                                TrnstypID = CInt(dbReader2.Item("idtrxtp"))
                            Else
                                TrnstypID = -1
                            End If
                        End While
                    End If
                    apiOdbcConnection.Close()

                Catch e As Exception
                    apiOdbcConnection.Close()
                End Try
            Catch ex As Exception
            End Try
        Catch ex As Exception
        End Try
        Return TrnstypID
    End Function
    ''' <summary>
    ''' Returns True when the parent-category list procedure returns rows for the trimmed category
    ''' key. Errors after parameter binding are swallowed and give False with no message.
    ''' </summary>
    Public Function FindIfRecordParentCatExists(ByVal pParentCategory As String, ByVal apiEnabledCompany As Boolean, ByVal apiCompanyID As Integer, ByVal apiOdbcConnection As Odbc.OdbcConnection) As Boolean
        Dim ParentCatExists As Boolean = False
        Try
            Dim dbTableName As String = ""
            Dim ERReading As Integer = 0
            Try
                ' Both branches name the same procedure and differ only in placeholder count: two
                ' when the company id is bound, one otherwise.
                If apiEnabledCompany Then
                    dbTableName = "{call spGetSQLSpdtRtCfCa75233Lst(?,?)}"
                Else
                    dbTableName = "{call spGetSQLSpdtRtCfCa75233Lst(?)}"
                End If
                Dim dbCommForgotpswuser2 As New Odbc.OdbcCommand(dbTableName, apiOdbcConnection)
                dbCommForgotpswuser2.CommandType = CommandType.StoredProcedure
                Try
                    ' The key is declared NVarChar 30, wider than the 20 used for order numbers in
                    ' the methods above. A Nothing category throws on Trim and is reported by the
                    ' catch below.
                    dbCommForgotpswuser2.Parameters.Add("@KeyOptPrnt", Odbc.OdbcType.NVarChar, 30).Value = pParentCategory.Trim
                    If apiEnabledCompany Then
                        dbCommForgotpswuser2.Parameters.Add("@CpnyID", Odbc.OdbcType.Int).Value = apiCompanyID
                    End If
                Catch ex As Exception
                    MsgBox("Error #445860 " + (Err.Description) + ". Please contact your system manager. " & ERReading)
                End Try
                Try
                    apiOdbcConnection.Open()
                    Dim dbReader2 As Odbc.OdbcDataReader = dbCommForgotpswuser2.ExecuteReader
                    ERReading = 4
                    ' As in the order checks, only the presence of rows matters, and no category
                    ' data is returned to the caller.
                    If dbReader2.HasRows Then
                        ParentCatExists = True
                    Else
                        ParentCatExists = False
                    End If
                    apiOdbcConnection.Close()
                Catch e As Exception
                    apiOdbcConnection.Close()
                End Try
            Catch ex As Exception
            End Try
        Catch ex As Exception
        End Try
        ' ParentCatExists starts False, so an exception before HasRows is tested leaves the answer
        ' as "does not exist".
        Return ParentCatExists
    End Function


End Module
