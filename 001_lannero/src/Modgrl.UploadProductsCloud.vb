' Copies one item's rows from a local database to the cloud, inserting or updating each one there.
' A local stored procedure is called for the item code, and when apiEnabledCompany is True the
' company-scoped variant is used with the company ID added. Each row's columns are read into
' locals, with null or empty values replaced by defaults. FindIfProductIDExist is then checked on
' the second cloud connection, and the row goes either to an update procedure or to a longer
' insert procedure on the first cloud connection. That connection is opened and closed once per
' row, while the local connection stays open for the whole read.
Imports System
Imports Microsoft.VisualBasic
Imports System.ComponentModel
Imports AxVAXSIPUSERAGENTOCXLib
Imports System.Data.SqlClient
Imports NAudio.Wave
Imports System.Data.Odbc
Imports System.Threading.Thread
Imports MySql.Data.MySqlClient
Imports System.Security.Cryptography
Imports System.Net.Mail

Partial Module Modgrl
    ''' <summary>
    ''' bdrItemCod is trimmed before it is sent to the local procedure. apiCompanyID is passed by
    ''' value, so changes made from row data stay inside this call. The local connection and the
    ''' first cloud connection are opened here, so both must be closed when the method is called;
    ''' the second cloud connection is only handed to FindIfProductIDExist.
    ''' </summary>
    Public Sub UploadProductsCloud(ByVal bdrItemCod As String, ByVal apiEnabledCompany As Boolean, ByVal apiCompanyID As Integer, ByVal bdrsqlConnLocalOdbc As OdbcConnection, ByVal bdrSqlConexionCloud1 As Odbc.OdbcConnection, ByVal bdrSqlConexionCloud2 As Odbc.OdbcConnection)
        '''''''''Catchin price sql table on PixelPos
        Dim contrl As Integer = 0
        ' These locals hold the current row. Each is reassigned from its column, or from a
        ' default, on every pass of the read loop, so no value carries from one row to the next
        ' except apiCompanyID.
        Dim itmcd As String = ""
        Dim itmds As String = ""
        Dim usrdf1 As String = ""
        Dim prc As Double = 0
        Dim prc2 As Double = 0
        Dim prc3 As Double = 0
        Dim prc4 As Double = 0
        Dim prc5 As Double = 0
        Dim prc6 As Double = 0
        Dim prc7 As Double = 0
        Dim prc8 As Double = 0
        Dim prc9 As Double = 0
        Dim prc10 As Double = 0

        Dim tx1 As Integer = 0
        Dim tx2 As Integer = 0
        Dim tx3 As Integer = 0
        Dim tx4 As Integer = 0
        Dim tx5 As Integer = 0
        Dim usrdf2 As Double = 0

        Dim shincld As Integer = 0
        Dim fclor As String = ""
        Dim bclor As String = ""
        Dim usdItmCt As String = ""
        Dim Qstn1 As String = ""
        Dim Qstn2 As String = ""
        Dim Qstn3 As String = ""
        Dim Qstn4 As String = ""
        Dim Qstn5 As String = ""
        Dim ItmDsSh As String = ""
        Dim rfCde As String = ""
        Dim onspcal As Boolean = False
        Dim usrdf3 As String = ""
        Dim spclprc As Double = 0
        Dim wght As String = ""

        Dim uom As String = ""
        Dim uob As String = ""
        Dim cdbrr As String = ""
        Dim cfgNo As String = ""
        Dim txID As String = ""
        Dim txPymnt As Integer = 0
        Dim ItmDsCht As String = ""

        Dim bitCost As Integer = 0
        Dim KeyOpt As String = ""
        Dim idord As Integer = 0
        Dim Grp As String = ""
        Dim sqlquery As String = ""
        ' Set only after the local Open succeeds, so the outer Catch closes the local connection
        ' only when this method actually opened it.
        Dim localOpened As Boolean = False

        Try
            If apiEnabledCompany = True Then
                ' The Cpny variant takes a second argument. Its ? markers must match the
                ' parameters added below, which are one for the plain call and two for the company
                ' call.
                sqlquery = "{call spGetSQLdtRtlitm75101srcInf2Cpny(?,?)}"
            Else
                sqlquery = "{call spGetSQLdtRtlitm75101srcInf2(?)}"
            End If

            Dim sqlcmd As New Odbc.OdbcCommand(sqlquery, bdrsqlConnLocalOdbc)
            sqlcmd.CommandType = CommandType.StoredProcedure
            Dim bdr As Odbc.OdbcDataReader
            Try
                ' ODBC binds these values to the ? markers by position, not by name, so the order
                ' of the Add calls must follow the procedure's argument order.
                sqlcmd.Parameters.Add("@itmcd", OdbcType.NVarChar, 20).Value = bdrItemCod.Trim
                If apiEnabledCompany = True Then
                    sqlcmd.Parameters.Add("@CpnyID", OdbcType.Int).Value = apiCompanyID
                End If
            Catch ex As Exception
                ' contrl is still 0 at this point, so this message always ends in 0.
                MsgBox("Error #442430 " & Err.Description & ". Please contact your system manager. " & contrl)
            End Try
            ' OdbcConnection.Open throws if the connection is already open, which is why the
            ' caller must pass it closed.
            bdrsqlConnLocalOdbc.Open()
            localOpened = True

            ' The reader stays open on the local connection for the whole loop. All cloud work
            ' uses the two other connections, so the reader is never interrupted.
            bdr = sqlcmd.ExecuteReader
            If bdr.HasRows Then
                While bdr.Read
                    ' A DBNull column gives "" from ToString, so this test treats SQL NULL and an
                    ' empty string alike. Either case falls back to the default in the Else
                    ' branch.
                    If Not String.IsNullOrEmpty(bdr("itmcd").ToString) Then
                        itmcd = CStr(bdr("itmcd"))
                    Else
                        itmcd = ""
                    End If
                    If Not String.IsNullOrEmpty(bdr("itmds").ToString) Then
                        itmds = bdr("itmds").ToString.Trim
                    Else
                        itmds = ""
                    End If
                    If Not String.IsNullOrEmpty(bdr("usrdf1").ToString) Then
                        usrdf1 = CStr(bdr("usrdf1"))
                    Else
                        usrdf1 = ""
                    End If
                    If Not String.IsNullOrEmpty(bdr("prc").ToString) Then
                        prc = bdr("prc")
                    Else
                        prc = 0.0
                    End If
                    If Not String.IsNullOrEmpty(bdr("prc2").ToString) Then
                        prc2 = bdr("prc2")
                    Else
                        prc2 = 0.0
                    End If
                    If Not String.IsNullOrEmpty(bdr("prc3").ToString) Then
                        prc3 = bdr("prc3")
                    Else
                        prc3 = 0.0
                    End If
                    If Not String.IsNullOrEmpty(bdr("prc4").ToString) Then
                        prc4 = bdr("prc4")
                    Else
                        prc4 = 0.0
                    End If
                    If Not String.IsNullOrEmpty(bdr("prc5").ToString) Then
                        prc5 = bdr("prc5")
                    Else
                        prc5 = 0.0
                    End If
                    If Not String.IsNullOrEmpty(bdr("prc6").ToString) Then
                        prc6 = bdr("prc6")
                    Else
                        prc6 = 0.0
                    End If
                    If Not String.IsNullOrEmpty(bdr("prc7").ToString) Then
                        prc7 = bdr("prc7")
                    Else
                        prc7 = 0.0
                    End If
                    If Not String.IsNullOrEmpty(bdr("prc8").ToString) Then
                        prc8 = bdr("prc8")
                    Else
                        prc8 = 0.0
                    End If
                    If Not String.IsNullOrEmpty(bdr("prc9").ToString) Then
                        prc9 = bdr("prc9")
                    Else
                        prc9 = 0.0
                    End If
                    If Not String.IsNullOrEmpty(bdr("prc10").ToString) Then
                        prc10 = bdr("prc10")
                    Else
                        prc10 = 0.0
                    End If
                    If Not String.IsNullOrEmpty(bdr("tx1").ToString) Then
                        tx1 = bdr("tx1")
                    Else
                        tx1 = 0
                    End If
                    If Not String.IsNullOrEmpty(bdr("tx2").ToString) Then
                        tx2 = bdr("tx2")
                    Else
                        tx2 = 0
                    End If
                    If Not String.IsNullOrEmpty(bdr("tx3").ToString) Then
                        tx3 = bdr("tx3")
                    Else
                        tx3 = 0
                    End If
                    If Not String.IsNullOrEmpty(bdr("tx4").ToString) Then
                        tx4 = bdr("tx4")
                    Else
                        tx4 = 0
                    End If
                    If Not String.IsNullOrEmpty(bdr("tx5").ToString) Then
                        tx5 = bdr("tx5")
                    Else
                        tx5 = 0
                    End If
                    If Not String.IsNullOrEmpty(bdr("usrdf2").ToString) Then
                        usrdf2 = bdr("usrdf2")
                    Else
                        usrdf2 = 0
                    End If
                    If Not String.IsNullOrEmpty(bdr("shincld").ToString) Then
                        ' The column value is compared with True through a late-bound conversion
                        ' and stored as 1 or 0. That integer is later sent as a Bit parameter.
                        If bdr("shincld") = True Then
                            shincld = 1
                        Else
                            shincld = 0
                        End If
                    Else
                        shincld = 0
                    End If
                    If Not String.IsNullOrEmpty(bdr("fclor").ToString) Then
                        fclor = bdr("fclor")
                    Else
                        ' When the column is empty, fclor becomes the string "0" and bclor becomes
                        ' "16777088". Neither is left blank.
                        fclor = "0"
                    End If
                    If Not String.IsNullOrEmpty(bdr("bclor").ToString) Then
                        bclor = bdr("bclor")
                    Else
                        bclor = "16777088"
                    End If
                    If Not String.IsNullOrEmpty(bdr("ItmDsCht").ToString) Then
                        ItmDsCht = bdr("ItmDsCht")
                    Else
                        ItmDsCht = ""
                    End If

                    If Not String.IsNullOrEmpty(bdr("usdItmCt").ToString) Then
                        usdItmCt = bdr("usdItmCt")
                    Else
                        ' usdItmCt is a String, so assigning the integer 0 stores "0". The value
                        ' is converted back when it is bound as an Int parameter.
                        usdItmCt = 0
                    End If

                    '\\\\\\\\\\\extras
                    If Not String.IsNullOrEmpty(bdr("Qstn1").ToString) Then
                        Qstn1 = bdr("Qstn1")
                    Else
                        Qstn1 = ""
                    End If
                    If Not String.IsNullOrEmpty(bdr("Qstn2").ToString) Then
                        Qstn2 = bdr("Qstn2")
                    Else
                        Qstn2 = ""
                    End If
                    If Not String.IsNullOrEmpty(bdr("Qstn3").ToString) Then
                        Qstn3 = bdr("Qstn3")
                    Else
                        Qstn3 = ""
                    End If
                    If Not String.IsNullOrEmpty(bdr("Qstn4").ToString) Then
                        Qstn4 = bdr("Qstn4")
                    Else
                        Qstn4 = ""
                    End If
                    If Not String.IsNullOrEmpty(bdr("Qstn5").ToString) Then
                        Qstn5 = bdr("Qstn5")
                    Else
                        Qstn5 = ""
                    End If
                    If Not String.IsNullOrEmpty(bdr("ItmDsSh").ToString) Then
                        ItmDsSh = bdr("ItmDsSh")
                    Else
                        ItmDsSh = ""
                    End If
                    If Not String.IsNullOrEmpty(bdr("rfCde").ToString) Then
                        rfCde = bdr("rfCde")
                    Else
                        rfCde = ""
                    End If
                    If Not String.IsNullOrEmpty(bdr("onspcal").ToString) Then
                        onspcal = bdr("onspcal")
                    Else
                        onspcal = False
                    End If
                    If Not String.IsNullOrEmpty(bdr("usrdf3").ToString) Then
                        usrdf3 = bdr("usrdf3")
                    Else
                        ' usrdf3 is a String, so the default 0 becomes "0". It is sent as NVarChar
                        ' only on the insert path.
                        usrdf3 = 0
                    End If
                    If Not String.IsNullOrEmpty(bdr("spclprc").ToString) Then
                        spclprc = bdr("spclprc")
                    Else
                        spclprc = 0.0
                    End If
                    If Not String.IsNullOrEmpty(bdr("wght").ToString) Then
                        wght = bdr("wght")
                    Else
                        wght = ""
                    End If

                    If Not String.IsNullOrEmpty(bdr("uom").ToString) Then
                        uom = bdr("uom")
                    Else
                        uom = ""
                    End If
                    If Not String.IsNullOrEmpty(bdr("uob").ToString) Then
                        uob = bdr("uob")
                    Else
                        uob = ""
                    End If
                    If Not String.IsNullOrEmpty(bdr("cdbrr").ToString) Then
                        cdbrr = bdr("cdbrr")
                    Else
                        cdbrr = ""
                    End If
                    If Not String.IsNullOrEmpty(bdr("cfgNo").ToString) Then
                        cfgNo = bdr("cfgNo")
                    Else
                        cfgNo = ""
                    End If
                    If Not String.IsNullOrEmpty(bdr("txID").ToString) Then
                        txID = bdr("txID")
                    Else
                        txID = ""
                    End If
                    ' bitCost is the 1/0 form of onspcal and is used for the @onspcal Bit
                    ' parameter on insert. For example, a row with onspcal True sends 1.
                    If onspcal = True Then
                        bitCost = 1
                    Else
                        bitCost = 0
                    End If
                    ' txPymnt does not come from the row. Every insert sends 1.
                    txPymnt = 1
                    If Not String.IsNullOrEmpty(bdr("KeyOpt").ToString) Then
                        KeyOpt = bdr("KeyOpt")
                    Else
                        KeyOpt = ""
                    End If
                    If Not String.IsNullOrEmpty(bdr("idord").ToString) Then
                        idord = bdr("idord")
                    Else
                        idord = 0
                    End If
                    If Not String.IsNullOrEmpty(bdr("grp").ToString) Then
                        Grp = bdr("grp")
                    Else
                        Grp = ""
                    End If
                    ' For company calls, a non-empty CpnyID column replaces apiCompanyID, and that
                    ' value is used for this row's cloud call. Because the variable is not reset,
                    ' a later row with an empty CpnyID reuses the ID from the row before it.
                    If apiEnabledCompany = True Then
                        If Not String.IsNullOrEmpty(bdr("CpnyID").ToString) Then
                            apiCompanyID = CInt(bdr("CpnyID"))
                        Else
                            apiCompanyID = apiCompanyID
                        End If
                    End If
                    ' The existence check uses the trimmed item code and the company ID as they
                    ' stand now. When it returns True the row is updated; otherwise the longer
                    ' insert runs.
                    If FindIfProductIDExist(itmcd.Trim, apiEnabledCompany, apiCompanyID, bdrSqlConexionCloud2) = True Then
                        Dim sqlquery2 As String = ""
                        If apiEnabledCompany = True Then
                            ' The update path adds 28 parameters, or 29 with CpnyID last. These
                            ' must line up in order with the ? markers of the chosen procedure.
                            sqlquery2 = "{call SpUpdatedSQLTablesPrdsStatusFromPixelPOSv5Cpny (?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?)}"
                        Else
                            sqlquery2 = "{call SpUpdatedSQLTablesPrdsStatusFromPixelPOSv5 (?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?)}"
                        End If
                        Dim sqlcmd2 As New Odbc.OdbcCommand(sqlquery2, bdrSqlConexionCloud1)
                        sqlcmd2.CommandType = CommandType.StoredProcedure

                        Try
                            ' The target table name is passed as a fixed first argument on both
                            ' update and insert.
                            sqlcmd2.Parameters.Add("@tblName", OdbcType.NVarChar, 30).Value = "dtRtLitm75101"
                            sqlcmd2.Parameters.Add("@itmcd", OdbcType.NVarChar, 20).Value = itmcd.Trim
                            sqlcmd2.Parameters.Add("@Itmds", OdbcType.NVarChar, 160).Value = itmds.Trim
                            sqlcmd2.Parameters.Add("@shincld", OdbcType.Bit).Value = shincld
                            If usrdf1.Trim = "" Then
                                usrdf1 = ""
                            End If
                            sqlcmd2.Parameters.Add("@usrdf1", OdbcType.NVarChar, 20).Value = usrdf1.Trim
                            If Grp.Trim = "" Then
                                Grp = ""
                            End If
                            sqlcmd2.Parameters.Add("@Grp", OdbcType.NVarChar, 20).Value = Grp.Trim
                            ' An empty or blank KeyOpt becomes "0" before it is sent. Update sends
                            ' "0" where insert, which has no such step, would send "".
                            If KeyOpt.ToString.Trim = "" Then
                                KeyOpt = 0
                            End If
                            sqlcmd2.Parameters.Add("@KeyOpt", OdbcType.NVarChar, 20).Value = KeyOpt.Trim


                            sqlcmd2.Parameters.Add("@Prc", OdbcType.Double, 20).Value = prc
                            sqlcmd2.Parameters.Add("@Prc2", OdbcType.Double).Value = prc2
                            sqlcmd2.Parameters.Add("@Prc3", OdbcType.Double).Value = prc3
                            sqlcmd2.Parameters.Add("@Prc4", OdbcType.Double).Value = prc4
                            sqlcmd2.Parameters.Add("@Prc5", OdbcType.Double).Value = prc5
                            sqlcmd2.Parameters.Add("@Prc6", OdbcType.Double).Value = prc6
                            sqlcmd2.Parameters.Add("@Prc7", OdbcType.Double).Value = prc7
                            sqlcmd2.Parameters.Add("@Prc8", OdbcType.Double).Value = prc8
                            sqlcmd2.Parameters.Add("@Prc9", OdbcType.Double).Value = prc9
                            sqlcmd2.Parameters.Add("@Prc10", OdbcType.Double).Value = prc10
                            ' @tt always repeats the first price. For example, prc = 4.5 sends 4.5
                            ' as both @Prc and @tt.
                            sqlcmd2.Parameters.Add("@tt", OdbcType.Double).Value = prc

                            sqlcmd2.Parameters.Add("@ItmDsCht", OdbcType.NVarChar, 80).Value = ItmDsCht.Trim
                            sqlcmd2.Parameters.Add("@usdItmCt", OdbcType.Int).Value = usdItmCt
                            sqlcmd2.Parameters.Add("@ItmDsSh", OdbcType.NVarChar, 20).Value = ItmDsSh.Trim
                            sqlcmd2.Parameters.Add("@rfCde", OdbcType.NVarChar, 20).Value = rfCde.Trim
                            sqlcmd2.Parameters.Add("@idord", OdbcType.Int).Value = idord
                            sqlcmd2.Parameters.Add("@Qstn1", OdbcType.NVarChar, 20).Value = Qstn1
                            sqlcmd2.Parameters.Add("@Qstn2", OdbcType.NVarChar, 20).Value = Qstn2
                            sqlcmd2.Parameters.Add("@Qstn3", OdbcType.NVarChar, 20).Value = Qstn3
                            sqlcmd2.Parameters.Add("@Qstn4", OdbcType.NVarChar, 20).Value = Qstn4
                            sqlcmd2.Parameters.Add("@Qstn5", OdbcType.NVarChar, 20).Value = Qstn5

                            If apiEnabledCompany = True Then
                                sqlcmd2.Parameters.Add("@CpnyID", OdbcType.Int).Value = apiCompanyID
                            End If
                        Catch ex As Exception
                            MsgBox("Error 15195, Creating parameters for update. Please Contact your system manager. " & ex.Message.ToString)
                        End Try

                        ' The update runs even when the row's values are unchanged. Each row costs
                        ' one Open, one execute and one Close on the first cloud connection.
                        Try
                            ' The first cloud connection is opened here for each row, so it must
                            ' be closed on entry. A failed execute is reported after closing, so
                            ' that row is skipped with a message and the loop moves on.
                            bdrSqlConexionCloud1.Open()
                            sqlcmd2.ExecuteNonQuery()
                            bdrSqlConexionCloud1.Close()
                        Catch ex As Exception
                            bdrSqlConexionCloud1.Close()
                            MsgBox("Error updating product " & itmcd.Trim & " in cloud. Please Contact your system manager. " & ex.Message.ToString)
                        End Try
                        ' A new command is created for each row and disposed here, so parameters
                        ' never build up across rows.
                        sqlcmd2.Dispose()
                    Else
                        Dim sqlquery2 As String = ""
                        If apiEnabledCompany = True Then
                            ' The insert path adds 50 parameters, or 51 with CpnyID last. These
                            ' are more than the update's because colors, taxes, costs and measures
                            ' are sent only when the row is created.
                            sqlquery2 = "{call spInsertSQLTableDnyPrdsFromPixelPOS4v4Cpny (?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?)}"
                        Else
                            sqlquery2 = "{call spInsertSQLTableDnyPrdsFromPixelPOS4v4 (?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?)}"
                        End If
                        Dim sqlcmd2 As New Odbc.OdbcCommand(sqlquery2, bdrSqlConexionCloud1)
                        sqlcmd2.CommandType = CommandType.StoredProcedure
                        ' contrl marks how far parameter building got: 1, 6, 12, 24, 35 and
                        ' finally 44 once every parameter is added. The insert error message shows
                        ' the last value reached.
                        contrl = 1
                        Try
                            sqlcmd2.Parameters.Add("@tblName", OdbcType.NVarChar, 30).Value = "dtRtLitm75101"
                            sqlcmd2.Parameters.Add("@itmcd", OdbcType.NVarChar, 20).Value = itmcd.Trim
                            sqlcmd2.Parameters.Add("@Itmds", OdbcType.NVarChar, 160).Value = itmds.Trim
                            sqlcmd2.Parameters.Add("@usrdf1", OdbcType.NVarChar, 20).Value = usrdf1.Trim
                            contrl = 6
                            sqlcmd2.Parameters.Add("@Prc", OdbcType.Double).Value = prc
                            sqlcmd2.Parameters.Add("@Prc2", OdbcType.Double).Value = prc2
                            sqlcmd2.Parameters.Add("@Prc3", OdbcType.Double).Value = prc3
                            sqlcmd2.Parameters.Add("@Prc4", OdbcType.Double).Value = prc4
                            sqlcmd2.Parameters.Add("@Prc5", OdbcType.Double).Value = prc5
                            sqlcmd2.Parameters.Add("@Prc6", OdbcType.Double).Value = prc6
                            sqlcmd2.Parameters.Add("@Prc7", OdbcType.Double).Value = prc7
                            sqlcmd2.Parameters.Add("@Prc8", OdbcType.Double).Value = prc8
                            sqlcmd2.Parameters.Add("@Prc9", OdbcType.Double).Value = prc9
                            sqlcmd2.Parameters.Add("@Prc10", OdbcType.Double).Value = prc10
                            sqlcmd2.Parameters.Add("@tt", OdbcType.Double).Value = prc
                            ' Both cost parameters are set to the first price. A new cloud row
                            ' therefore starts with cost equal to price, for example 4.5 for all
                            ' three.
                            sqlcmd2.Parameters.Add("@cst", OdbcType.Double).Value = prc
                            sqlcmd2.Parameters.Add("@Ultcst", OdbcType.Double).Value = prc
                            contrl = 12

                            ' The Integer 1 is bound as a Bit.
                            sqlcmd2.Parameters.Add("@txPymnt", OdbcType.Bit).Value = txPymnt
                            sqlcmd2.Parameters.Add("@txId", OdbcType.NVarChar, 20).Value = txID.Trim
                            ' usrdf2 is a Double read from the row but sent as text. ToString uses
                            ' the current culture, so 2.5 may appear as "2.5" or "2,5".
                            sqlcmd2.Parameters.Add("@usrdf2", OdbcType.NVarChar, 20).Value = usrdf2.ToString.Trim
                            ' shincld is sent twice on insert: here as @OutSls and again as
                            ' @shincld near the end of the list, each in its own position.
                            sqlcmd2.Parameters.Add("@OutSls", OdbcType.Bit).Value = shincld
                            sqlcmd2.Parameters.Add("@bclor", OdbcType.NChar, 20).Value = bclor.ToString.Trim
                            sqlcmd2.Parameters.Add("@fclor", OdbcType.NChar, 20).Value = fclor.ToString.Trim

                            sqlcmd2.Parameters.Add("@ItmDsCht", OdbcType.NVarChar, 80).Value = ItmDsCht.Trim
                            sqlcmd2.Parameters.Add("@usdItmCt", OdbcType.Int).Value = usdItmCt
                            sqlcmd2.Parameters.Add("@ItmDsSh", OdbcType.NVarChar, 20).Value = ItmDsSh.Trim
                            sqlcmd2.Parameters.Add("@rfCde", OdbcType.NVarChar, 20).Value = rfCde.ToString.Trim
                            contrl = 24
                            sqlcmd2.Parameters.Add("@onspcal", OdbcType.Bit).Value = bitCost
                            sqlcmd2.Parameters.Add("@usrdf3", OdbcType.NVarChar, 20).Value = usrdf3.ToString.Trim
                            sqlcmd2.Parameters.Add("@spclprc", OdbcType.Double).Value = spclprc
                            sqlcmd2.Parameters.Add("@wght", OdbcType.NVarChar, 20).Value = wght.Trim
                            ' uom fills both @lngh and @uom. No separate length column is read
                            ' from the local row.
                            sqlcmd2.Parameters.Add("@lngh", OdbcType.NVarChar, 20).Value = uom.Trim
                            sqlcmd2.Parameters.Add("@uom", OdbcType.NVarChar, 10).Value = uom.Trim
                            sqlcmd2.Parameters.Add("@uob", OdbcType.NVarChar, 10).Value = uob.Trim
                            contrl = 35
                            sqlcmd2.Parameters.Add("@cdbrr", OdbcType.NVarChar, 13).Value = cdbrr.Trim
                            sqlcmd2.Parameters.Add("@cfgNo", OdbcType.NVarChar, 20).Value = cfgNo
                            sqlcmd2.Parameters.Add("@Grp", OdbcType.NVarChar, 20).Value = Grp.Trim
                            sqlcmd2.Parameters.Add("@KeyOpt", OdbcType.NVarChar, 20).Value = KeyOpt.Trim
                            sqlcmd2.Parameters.Add("@idord", OdbcType.Int).Value = idord
                            sqlcmd2.Parameters.Add("@tx1", OdbcType.Int).Value = tx1
                            sqlcmd2.Parameters.Add("@tx2", OdbcType.Int).Value = tx2
                            sqlcmd2.Parameters.Add("@tx3", OdbcType.Int).Value = tx3
                            sqlcmd2.Parameters.Add("@tx4", OdbcType.Int).Value = tx4
                            sqlcmd2.Parameters.Add("@tx5", OdbcType.Int).Value = tx5

                            sqlcmd2.Parameters.Add("@Qstn1", OdbcType.NVarChar, 20).Value = Qstn1
                            sqlcmd2.Parameters.Add("@Qstn2", OdbcType.NVarChar, 20).Value = Qstn2
                            sqlcmd2.Parameters.Add("@Qstn3", OdbcType.NVarChar, 20).Value = Qstn3
                            sqlcmd2.Parameters.Add("@Qstn4", OdbcType.NVarChar, 20).Value = Qstn4
                            sqlcmd2.Parameters.Add("@Qstn5", OdbcType.NVarChar, 20).Value = Qstn5

                            sqlcmd2.Parameters.Add("@shincld", OdbcType.Bit).Value = shincld

                            If apiEnabledCompany = True Then
                                sqlcmd2.Parameters.Add("@CpnyID", OdbcType.Int).Value = apiCompanyID
                            End If
                            ' When contrl reaches 44, every insert parameter, including the
                            ' optional CpnyID, has been added.
                            contrl = 44
                        Catch ex As Exception

                        End Try
                        ' As on the update path, a failed execute closes the connection and shows
                        ' a message, and the loop moves on to the next row.
                        Try
                            bdrSqlConexionCloud1.Open()
                            sqlcmd2.ExecuteNonQuery()
                            bdrSqlConexionCloud1.Close()
                        Catch ex As Exception
                            bdrSqlConexionCloud1.Close()
                            ' The contrl value in this message shows where parameter building
                            ' stopped if it ended early. A value of 44 means the failure came from
                            ' the execute itself.
                            MsgBox("Error inserting product " & itmcd.Trim & " in cloud. Please Contact your system manager. " & contrl & " " & ex.Message.ToString)
                        End Try
                        sqlcmd2.Dispose()
                    End If

                End While
            End If
            ' Cleanup runs after the loop ends or when HasRows is False. The command is disposed,
            ' then the reader is closed, then the local connection is closed.
            sqlcmd.Dispose()
            bdr.Close()
            bdrsqlConnLocalOdbc.Close()
        Catch ex As Exception
            ' Close is called only if Open succeeded earlier. Any failure in this method that is
            ' not caught inside ends here with a single message.
            If localOpened Then
                bdrsqlConnLocalOdbc.Close()
            End If
            MsgBox("Error #210199," & Err.Description & ". Please Contact your System manager. ")
        End Try

    End Sub

End Module
