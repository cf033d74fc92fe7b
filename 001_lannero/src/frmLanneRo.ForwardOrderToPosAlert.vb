' Looks up a sales order by its number and copies the first matching row into a POS alert table,
' through one of two paths. When the working database type flag is 1, an ODBC stored procedure
' reads the order and a second stored procedure inserts the alert on a separate connection.
' Otherwise an OLE DB SELECT reads the order and a hand-built INSERT writes to another table. Both
' paths overwrite the shared license and password codes in ModuloVariables. Failures are reported
' by message box or status label, with the progress counter introu appended so the message shows
' how far execution got.
Imports System.Data
Imports MySql.Data.MySqlClient
Imports MySql.Data
Imports System.Data.OleDb
Imports System.Windows.Forms.Design
Imports System.Windows.Forms
Imports System.Data.SqlClient
Imports lannero.ModuloWebService
Imports System.Drawing.Drawing2D
Imports System.Drawing.Printing
Imports NAudio.Wave
Imports System.Web.Script.Serialization
Imports Microsoft.DirectX.AudioVideoPlayback

Partial Public Class frmLanneRo
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Takes the order number and connections. Only bdrSqlConexion is used, as the read connection
    ''' when not placing orders online. pTypeMultiCpny = 1 selects the company-aware insert that
    ''' also receives pCpnyID.
    ''' </summary>
    Public Sub GerneateOrderForwardOdbcPixel(ByVal bdrordernumber As String, ByVal bdrSqlConexion As Odbc.OdbcConnection, ByVal bdrSqlConexionmod As Odbc.OdbcConnection, ByVal bdrSqlConexionmodMod As Odbc.OdbcConnection, ByVal pTypeMultiCpny As Integer, ByVal pCpnyID As Integer)
        Dim mysqlcmdstring As String = ""
        Dim mysqlcmdstring_2 As String = ""
        ' Delivery zone value sent as @okds on the ODBC path. It stays 0 when the combo lookup
        ' below fails.
        Dim intserieOkdsDeliveryZone As Integer = 0

        Try
            ' Aligns the unique-ID combo with the delivery zone combo so its Text holds the
            ' matching zone ID. Any exception here is swallowed and the zone stays 0.
            vComboDeliveryZoneUniqueID(0).SelectedIndex = ctCmbDeliveryZone.SelectedIndex
            ' An empty Text becomes "0" so that the integer conversion below does not throw. For
            ' example, "" becomes "0" and then 0.
            If vComboDeliveryZoneUniqueID(0).Text = "" Then
                vComboDeliveryZoneUniqueID(0).Text = "0"
            End If
            ' Relies on implicit string-to-Integer conversion. Non-numeric text throws into the
            ' empty Catch, leaving the zone at 0.
            intserieOkdsDeliveryZone = vComboDeliveryZoneUniqueID(0).Text
        Catch ex As Exception

        End Try

        ' SqlConexionmod carries the order lookup and its reader. pSqlConexionmod carries the
        ' insert, so the reader's connection is never reused while the reader is still open.
        Dim SqlConexionmod As Odbc.OdbcConnection
        Dim pSqlConexionmod As Odbc.OdbcConnection
        Dim introu As Integer
        Dim bolexiste As Boolean
        Dim stqltxt As String
        Dim fecha1 As DateTime
        Dim stqltxt1 As String
        Dim stqlvar1 As String
        Dim intlctnno As Integer
        Dim stro As String
        Dim strocustid As String
        Dim strocustname As String
        Dim strstore As String
        Dim strmail As String
        Dim strstatus As String

        bolexiste = False
        stqltxt = ""
        ' Default date. It is replaced by the row's dt column when that column is present.
        fecha1 = Global.Microsoft.VisualBasic.Now
        stqltxt1 = ""
        stqlvar1 = ""
        intlctnno = 0
        stro = ""
        strocustid = ""
        strocustname = ""
        strstore = ""
        strmail = ""
        strstatus = ""

        ' Flag value 1 takes the ODBC stored-procedure path. Every other value takes the OLE DB
        ' path.
        If EvviTixVariables.m_gvintWorkingDatabaseType_SQLServer_Access = 1 Then


            ' Online order placement reads from the online connection. Otherwise the caller's
            ' connection is used.
            If vgboolConnectionPlaceOrderServerOnline = True Then
                SqlConexionmod = ModuloConexion.sqlConncnConEvviTixOnlineMSA6b
            Else
                SqlConexionmod = bdrSqlConexion
            End If

            ' ODBC call escape syntax. The single ? receives the order number.
            stqltxt = "{call spGetSQLQueryOrderResponse20125Px (?)}"
            Dim objcmd As New Odbc.OdbcCommand(stqltxt, SqlConexionmod)
            objcmd.CommandType = CommandType.StoredProcedure
            ' Timeout in seconds, so the lookup may run for up to 20 minutes before failing.
            objcmd.CommandTimeout = 1200
            Try
                ' The trimmed order number is bound with size 20. If binding fails, the status
                ' label shows the error and the method exits before any connection is opened, with
                ' introu still 0.
                objcmd.Parameters.Add("@sopno", Odbc.OdbcType.NVarChar, 20).Value = bdrordernumber.Trim
            Catch ex As Exception


                lblStatus.Text = "Error #4555100, " & Err.Description & ". Please Contact your system manager. " & introu
                objcmd.Dispose()
                SqlConexionmod.Close()
                Exit Sub

            End Try


            ' Progress markers: 2 before opening, 3 after the reader runs, 4 after the insert, 23
            ' after the row loop. The catch blocks append the last value to their message.
            introu = 2
            Try
                SqlConexionmod.Open()

                Dim rdodbcrs As Odbc.OdbcDataReader
                rdodbcrs = objcmd.ExecuteReader
                introu = 3
                ' Only the first row is used. bolexiste flips on that row and Exit Do ends the
                ' loop, so any further rows are ignored.
                If rdodbcrs.HasRows = True Then
                    Do While rdodbcrs.Read
                        If bolexiste = False Then
                            bolexiste = True

                            ' A DBNull column gives "" from ToString, so this test sends both null
                            ' and empty values to the default. A direct assignment from DBNull
                            ' would throw.
                            If Not String.IsNullOrEmpty(rdodbcrs("ph").ToString()) Then
                                strocustid = rdodbcrs("ph")
                            Else
                                strocustid = ""

                            End If


                            If Not String.IsNullOrEmpty(rdodbcrs("sopnmbr").ToString()) Then

                                stro = rdodbcrs("sopnmbr")
                            Else

                                stro = ""

                            End If

                            If Not String.IsNullOrEmpty(rdodbcrs("eml").ToString()) Then
                                strmail = rdodbcrs("eml")
                            Else
                                strmail = ""

                            End If

                            If Not String.IsNullOrEmpty(rdodbcrs("sttus").ToString()) Then
                                strstatus = rdodbcrs("sttus")
                            Else
                                strstatus = ""

                            End If

                            If Not String.IsNullOrEmpty(rdodbcrs("dt").ToString()) Then

                                ' Implicit conversion to DateTime. The value is later reduced to
                                ' its date part, so the time of day is not sent.
                                fecha1 = rdodbcrs("dt")

                            Else
                                fecha1 = Global.Microsoft.VisualBasic.Now
                            End If
                            ' A missing location number becomes 0 rather than failing the Integer
                            ' conversion.
                            If Not String.IsNullOrEmpty(rdodbcrs("lctnno").ToString()) Then
                                intlctnno = rdodbcrs("lctnno")

                            Else
                                intlctnno = 0

                            End If
                            If Not String.IsNullOrEmpty(rdodbcrs("lctnid").ToString()) Then
                                strocustname = rdodbcrs("lctnid")
                            Else
                                strocustname = ""

                            End If
                            If Not String.IsNullOrEmpty(rdodbcrs("lctnnm").ToString()) Then
                                strstore = rdodbcrs("lctnnm")
                            Else
                                strstore = ""

                            End If
                            If Not String.IsNullOrEmpty(rdodbcrs("licensecde").ToString()) Then
                                ' These codes are written to shared module variables, not locals,
                                ' so they remain set after this method returns. An empty column
                                ' clears them to "".
                                ModuloVariables.mstrposlicensecode = rdodbcrs("licensecde")
                            Else
                                ModuloVariables.mstrposlicensecode = ""

                            End If
                            If Not String.IsNullOrEmpty(rdodbcrs("pwdcde").ToString()) Then
                                ModuloVariables.mstrpospasswordcode = rdodbcrs("pwdcde")
                            Else
                                ModuloVariables.mstrpospasswordcode = ""

                            End If

                            ' Picks the insert connection to match the read side: the online pair
                            ' or the local pair.
                            If vgboolConnectionPlaceOrderServerOnline = True Then
                                pSqlConexionmod = ModuloConexion.sqlConncnConEvviTixOnlineMSA7
                            Else
                                pSqlConexionmod = ModuloConexion.sqlConncnConEvviTix8
                            End If

                            ' The multi-company procedure takes 14 placeholders instead of 13. The
                            ' extra one receives the company ID.
                            If pTypeMultiCpny = 1 Then
                                'cpnyid
                                mysqlcmdstring_2 = "{call SpSopAlrtPosExtInsertr3Cpny (?,?,?,?,?,?,?,?,?,?,?,?,?,?)}"
                            Else
                                mysqlcmdstring_2 = "{call SpSopAlrtPosExtInsertr3 (?,?,?,?,?,?,?,?,?,?,?,?,?)}"
                            End If

                            Dim Sqlcmd As New Odbc.OdbcCommand(mysqlcmdstring_2, pSqlConexionmod)
                            Sqlcmd.CommandType = CommandType.StoredProcedure
                            Try

                                ' ODBC binds parameters by position, not by name. The Add order
                                ' must match the procedure's ? order, so @CpnyID must stay between
                                ' @grp and @ordy.
                                Sqlcmd.Parameters.Add("@ph", Odbc.OdbcType.NVarChar, 30).Value = strocustid.Trim
                                Sqlcmd.Parameters.Add("@eml", Odbc.OdbcType.NVarChar, 40).Value = strmail.Trim
                                Sqlcmd.Parameters.Add("@sopnmbr", Odbc.OdbcType.NVarChar, 20).Value = stro

                                Sqlcmd.Parameters.Add("@sttus", Odbc.OdbcType.NVarChar, 60).Value = strstatus.Trim
                                ' The date is sent as an eight-character yyyyMMdd string, year
                                ' then month then day, matching the parameter's size of 8.
                                Sqlcmd.Parameters.Add("@dt", Odbc.OdbcType.NVarChar, 8).Value = fecha1.ToString("yyyyMMdd")
                                Sqlcmd.Parameters.Add("@lctnid", Odbc.OdbcType.NVarChar, 60).Value = strocustname.Trim
                                Sqlcmd.Parameters.Add("@lctnnm", Odbc.OdbcType.NVarChar, 60).Value = strstore.Trim
                                Sqlcmd.Parameters.Add("@lctnno", Odbc.OdbcType.Int).Value = intlctnno
                                Sqlcmd.Parameters.Add("@licensecde", Odbc.OdbcType.NVarChar, 30).Value = ModuloVariables.mstrposlicensecode.Trim
                                Sqlcmd.Parameters.Add("@pwdcde", Odbc.OdbcType.NVarChar, 30).Value = ModuloVariables.mstrpospasswordcode.Trim
                                ' Group is always "1" and @ordy is always 0. @okds carries the
                                ' delivery zone read from the combo at the start.
                                Sqlcmd.Parameters.Add("@grp", Odbc.OdbcType.NVarChar, 30).Value = "1"
                                If pTypeMultiCpny = 1 Then
                                    'cpnyid
                                    Sqlcmd.Parameters.Add("@CpnyID", Odbc.OdbcType.Int).Value = pCpnyID
                                End If

                                Sqlcmd.Parameters.Add("@ordy", Odbc.OdbcType.Int).Value = 0
                                Sqlcmd.Parameters.Add("@okds", Odbc.OdbcType.Int).Value = intserieOkdsDeliveryZone
                            Catch ex As Exception
                                ' A binding error only shows a message. Execution still continues
                                ' to the call below with whatever parameters were added.
                                MsgBox("Error 4555101, " & Err.Description & ". Please contact your system manager. " & introu)
                            End Try

                            Try
                                ' Opens the insert connection just for this call and closes it on
                                ' both success and failure. introu becomes 4 only if the call
                                ' returns.
                                pSqlConexionmod.Open()
                                Sqlcmd.ExecuteReader()
                                introu = 4
                                pSqlConexionmod.Close()
                            Catch ex As Exception
                                pSqlConexionmod.Close()
                                MsgBox("Error 4555102, " & Err.Description & ". Please contact your system manager. " & introu)
                            End Try

                            ' Leaves the loop after the first row is copied.
                            Exit Do

                        End If
                    Loop
                    ' Reached only when the lookup returned rows. If no row matches, nothing is
                    ' inserted and no message appears.
                    introu = 23
                End If
                ' Closes the reader before its connection. Errors in the open or the read go to
                ' the catch, which closes the connection and shows error 4555104.
                rdodbcrs.Close()
                SqlConexionmod.Close()
            Catch ex As Exception
                SqlConexionmod.Close()
                MsgBox("Error 4555104, " & Err.Description & ". Please contact your system manager." & introu)
            End Try
        Else
            Try
                ' The OLE DB path reads the order row directly with a positional ? parameter.
                mysqlcmdstring = "SELECT * FROM dtSoRtPx20215 WHERE sopnmbr = ?"
                Dim Sqlcmd As OleDbCommand

                Try
                    ' A new connection object replaces the shared OledbConnEvviTix1 on every call.
                    ModuloConexion.OledbConnEvviTix1 = New System.Data.OleDb.OleDbConnection(EvviTixVariables.gStrConnectionStringDB1)
                Catch ex As Exception
                    ' If creating the connection fails, the previous shared OledbConnEvviTix1
                    ' object is still used below.
                    MsgBox("Error 7050201, " & Err.Description & ". Please contact your system manager. " & introu)
                End Try

                Sqlcmd = New OleDbCommand(mysqlcmdstring, ModuloConexion.OledbConnEvviTix1)
                Sqlcmd.CommandType = CommandType.Text
                ' OLE DB ignores parameter names and binds by position, so this value fills the
                ' single ? in the WHERE clause.
                Sqlcmd.Parameters.AddWithValue("@sopnmbr", bdrordernumber.Trim)

                Dim rdodbcrs As OleDbDataReader
                Try
                    ModuloConexion.OledbConnEvviTix1.Open()
                    rdodbcrs = Sqlcmd.ExecuteReader
                    ' Marks that the reader opened. Any failure before this point reports the
                    ' introu value 0.
                    introu = 16
                    If rdodbcrs.HasRows = True Then

                        ' Same first-row-only rule as the ODBC path: bolexiste admits one row, but
                        ' the loop keeps reading and ignores the rest.
                        Do While rdodbcrs.Read
                            If bolexiste = False Then
                                bolexiste = True

                                ' Same null-or-empty defaults as the ODBC path, field by field.
                                If Not String.IsNullOrEmpty(rdodbcrs("ph").ToString()) Then
                                    strocustid = rdodbcrs("ph")
                                Else
                                    strocustid = ""

                                End If


                                If Not String.IsNullOrEmpty(rdodbcrs("sopnmbr").ToString()) Then

                                    stro = rdodbcrs("sopnmbr")
                                Else

                                    stro = ""

                                End If

                                If Not String.IsNullOrEmpty(rdodbcrs("eml").ToString()) Then
                                    strmail = rdodbcrs("eml")
                                Else
                                    strmail = ""

                                End If

                                If Not String.IsNullOrEmpty(rdodbcrs("sttus").ToString()) Then
                                    strstatus = rdodbcrs("sttus")
                                Else
                                    strstatus = ""

                                End If

                                If Not String.IsNullOrEmpty(rdodbcrs("dt").ToString()) Then
                                    fecha1 = rdodbcrs("dt")
                                Else
                                    fecha1 = Global.Microsoft.VisualBasic.Now

                                End If
                                If Not String.IsNullOrEmpty(rdodbcrs("lctnno").ToString()) Then
                                    intlctnno = rdodbcrs("lctnno")
                                Else
                                    intlctnno = 0

                                End If
                                If Not String.IsNullOrEmpty(rdodbcrs("lctnid").ToString()) Then
                                    strocustname = rdodbcrs("lctnid")
                                Else
                                    strocustname = ""

                                End If
                                If Not String.IsNullOrEmpty(rdodbcrs("lctnnm").ToString()) Then
                                    strstore = rdodbcrs("lctnnm")
                                Else
                                    strstore = ""

                                End If
                                If Not String.IsNullOrEmpty(rdodbcrs("licensecde").ToString()) Then
                                    ModuloVariables.mstrposlicensecode = rdodbcrs("licensecde")
                                Else
                                    ModuloVariables.mstrposlicensecode = ""

                                End If
                                If Not String.IsNullOrEmpty(rdodbcrs("pwdcde").ToString()) Then
                                    ModuloVariables.mstrpospasswordcode = rdodbcrs("pwdcde")
                                Else
                                    ModuloVariables.mstrpospasswordcode = ""

                                End If

                                ' Builds matching column and value lists. Each entry is prefixed
                                ' with a comma, and the leading comma is stripped afterwards.
                                stqltxt1 = ""
                                stqlvar1 = ""
                                stqltxt1 += ",ph"
                                stqlvar1 += ",?"
                                stqltxt1 += ",eml"
                                stqlvar1 += ",?"
                                stqltxt1 += ",sopnmbr"
                                stqlvar1 += ",?"
                                introu = 321
                                stqltxt1 += ",sttus"
                                stqlvar1 += ",?"
                                stqltxt1 += ",dt"
                                stqlvar1 += ",?"
                                stqltxt1 += ",lctnid"
                                stqlvar1 += ",?"
                                stqltxt1 += ",lctnnm"
                                stqlvar1 += ",?"
                                stqltxt1 += ",lctnno"
                                stqlvar1 += ",?"

                                stqltxt1 += ",licensecde"
                                stqlvar1 += ",?"
                                stqltxt1 += ",pwdcde"
                                stqlvar1 += ",?"
                                stqltxt1 += ",grp"
                                ' grp, ordy and okds are written into the SQL as literals, not
                                ' parameters, so the statement has exactly ten ? placeholders for
                                ' the ten parameters added below. Here okds is always 0, unlike
                                ' the delivery zone sent on the ODBC path.
                                stqlvar1 += ",'1'"

                                stqltxt1 += ",ordy"
                                stqlvar1 += "," & 0

                                stqltxt1 += ",okds"
                                stqlvar1 += "," & 0

                                introu = 50
                                ' Strips the first comma. For example, ",ph,eml" has length 7, and
                                ' Right(…, 6) leaves "ph,eml".
                                If Strings.Left(stqltxt1.Trim, 1) = "," Then
                                    stqltxt1 = Strings.Right(stqltxt1.Trim, stqltxt1.Length - 1)
                                End If

                                If Strings.Left(stqlvar1.Trim, 1) = "," Then
                                    stqlvar1 = Strings.Right(stqlvar1.Trim, stqlvar1.Length - 1)
                                End If

                                ' The text holds only fixed column names, literals and ? markers.
                                ' All row values travel as parameters.
                                mysqlcmdstring = "Insert into dtSoRtPx20255 ( " & stqltxt1 & " )  values (" & stqlvar1 & ")"
                                Dim Sqlcm51d As OleDbCommand

                                Try
                                    ' The insert gets its own connection so it does not share
                                    ' OledbConnEvviTix1 with the open reader.
                                    ModuloConexion.OledbConnEvviTix2 = New System.Data.OleDb.OleDbConnection(EvviTixVariables.gStrConnectionStringDB1)
                                Catch ex As Exception

                                End Try

                                ' Binds the insert to the second shared connection created just
                                ' above.
                                Sqlcm51d = New OleDbCommand(mysqlcmdstring, ModuloConexion.OledbConnEvviTix2)

                                Sqlcm51d.CommandType = CommandType.Text
                                ' These parameters must follow the column order built above: ph,
                                ' eml, sopnmbr, sttus, dt, lctnid, lctnnm, lctnno, licensecde,
                                ' pwdcde.
                                Sqlcm51d.Parameters.AddWithValue("@ph", strocustid.Trim)
                                Sqlcm51d.Parameters.AddWithValue("@eml", strmail.Trim)
                                Sqlcm51d.Parameters.AddWithValue("@sopnmbr", stro.Trim)
                                Sqlcm51d.Parameters.AddWithValue("@sttus", strstatus)
                                ' Typed as a date and reduced to its date part, so the time of day
                                ' is dropped.
                                Sqlcm51d.Parameters.Add("@dt", OleDbType.Date).Value = fecha1.Date
                                ' Location ID and name are cut to 20 characters here. The ODBC
                                ' path sends up to 60.
                                Sqlcm51d.Parameters.AddWithValue("@lctnid", Strings.Left(strocustname.Trim, 20))
                                Sqlcm51d.Parameters.AddWithValue("@lctnnm", Strings.Left(strstore.Trim, 20))
                                Sqlcm51d.Parameters.AddWithValue("@lctnno", intlctnno)
                                Sqlcm51d.Parameters.AddWithValue("@licensecde", ModuloVariables.mstrposlicensecode.Trim)
                                Sqlcm51d.Parameters.AddWithValue("@pwdcde", ModuloVariables.mstrpospasswordcode.Trim)

                                Try
                                    ' Each insert opens and closes OledbConnEvviTix2 on its own. A
                                    ' failure shows error 4555202 and does not stop the read loop.
                                    ModuloConexion.OledbConnEvviTix2.Open()
                                    Sqlcm51d.ExecuteNonQuery()
                                    introu = 4
                                    ModuloConexion.OledbConnEvviTix2.Close()
                                Catch ex As Exception
                                    ModuloConexion.OledbConnEvviTix2.Close()
                                    MsgBox("Error 4555202, " & Err.Description & ". Please contact your system manager. " & introu)
                                End Try


                            End If
                        Loop
                    End If
                    ' Set whether or not a row was found. The read connection is then closed.
                    introu = 4
                    ModuloConexion.OledbConnEvviTix1.Close()

                Catch ex As Exception

                    ' A failure while opening or reading shows this error and then closes the read
                    ' connection.
                    MsgBox("Error 7150202, " & Err.Description & ". Please contact your system manager. " & introu)
                    ModuloConexion.OledbConnEvviTix1.Close()
                End Try

            Catch ex As Exception
                ' The outer catch covers errors outside the inner blocks, such as building the
                ' command on a connection that failed to be created.
                MsgBox("Error 4555204, " & Err.Description & ". Please contact your system manager." & introu)
            End Try

        End If

    End Sub

End Class
