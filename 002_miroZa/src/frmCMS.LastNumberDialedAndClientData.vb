' Records how far a dialer has got through a campaign's call list, and loads the client data of
' the row being dialed into form state. SaveLastNumberDialed looks up the row keyed by station,
' group station, group status, agent id, state and campaign, then updates or inserts it. It uses
' stored procedures over ODBC or text SQL over OLE DB, depending on two form-level flags.
' SetClientDataFields copies columns of one row of dgrdCallList into "calling now" fields and into
' per-line arrays indexed by cboLineSel.SelectedIndex. Both methods share form connections, flags
' and column positions, and log failures to logcall.log instead of raising them.
Imports System.Data.SqlClient
Imports System.Data.OleDb
Imports AxVAXSIPUSERAGENTOCXLib.AxVaxSIPUserAgent
Imports System.Data.Odbc
Imports System.Math
Imports Microsoft.Office.Interop
Imports VB = Microsoft.VisualBasic
Imports System.Drawing.Color
Imports System.Drawing.Printing
Imports System.Media
Imports System.Net.NetworkInformation

Partial Public Class frmCMS
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Upserts one progress row for the six key values, which are trimmed before every use, so
    ''' surrounding spaces never affect matching. The list, called and pending totals arrive as text
    ''' and must hold numeric text, for example "1200". A failed lookup or write logs an entry and
    ''' returns early. A failed parameter build returns with no entry at all.
    ''' </summary>
    Public Sub SaveLastNumberDialed(ByVal sldStation As String, ByVal sldGroupStation As String, ByVal sldGroupStatus As String, ByVal sldAgentId As String, ByVal sldState As String, ByVal sldCampaign As String, ByVal sldNumberIndex As Long, ByVal sldTotalList As String, ByVal sldTotalCalled As String, ByVal sldTotalPending As String, ByVal sldAgentName As String, ByVal sldTotalPaginationUploaded As Long)

        ' The ODBC reader serves the stored-procedure lookup and the OLE DB reader serves the
        ' text-SQL lookup; only HasRows is read from either, never a column value.
        Dim sqlReader As OdbcDataReader
        Dim sqlComm2 As OleDbCommand
        Dim sqlReader2 As OleDbDataReader
        Dim sqlComm1 As OleDbCommand

        Dim SqlCmd As OdbcCommand
        Dim SqlCmd1 As OdbcCommand
        Dim sqlParam As OdbcParameter
        Dim SqlCmd3 As OdbcCommand

        ' Set by the lookup on whichever path runs, and it alone decides between the update and
        ' the insert.
        Dim boolsqlReader As Boolean

        Dim sqlFieldsString As String
        Dim sqlValuesString As String
        Dim sqlUpdateString As String

        Dim sqlStringAuxSql As String = ""

        ' Marks progress through the method: 7 once the OLE DB branch is entered, 4 once either
        ' lookup has executed.
        Dim IntListWorkDataBase As Integer = 0

        boolsqlReader = False

        Try

            ' Both flags must equal 1 to use stored procedures. Any other combination, for example
            ' 1 and 0, takes the OLE DB text-SQL path further down.
            If m_gvintWorkingStoreProc_SQLServer_Enabled = 1 And m_gvintWorkingDatabaseType_SQLServer_Access = 1 Then

                ' ODBC call escape syntax. The six ? markers are bound by position, so parameters
                ' must be added in the procedure's order; the names passed to Add do not decide
                ' the binding.
                sqlStringAuxSql = "{call spGetLstNmbrDlddtDlLstD94001 (?,?,?,?,?,?)}"

                SqlCmd = New OdbcCommand(sqlStringAuxSql, sqlConncnConEvviTixStatus)
                SqlCmd.CommandType = CommandType.StoredProcedure

                ' An error while building these parameters is swallowed and execution goes on to
                ' the lookup with whatever parameters were added.
                Try

                    ' The sizes used here (80, 80, 60, 6, 60, 80) are repeated for the same keys
                    ' in the update and the insert, so all three calls describe the key the same
                    ' way.
                    sqlParam = SqlCmd.Parameters.Add("@cab", OdbcType.NVarChar, 80)
                    sqlParam.Value = sldStation.Trim
                    sqlParam = SqlCmd.Parameters.Add("@GrpSt", OdbcType.NVarChar, 80)
                    sqlParam.Value = sldGroupStation.Trim
                    sqlParam = SqlCmd.Parameters.Add("@sttus", OdbcType.NVarChar, 60)
                    sqlParam.Value = sldGroupStatus.Trim
                    sqlParam = SqlCmd.Parameters.Add("@SlsmId", OdbcType.NVarChar, 6)
                    sqlParam.Value = sldAgentId.Trim
                    sqlParam = SqlCmd.Parameters.Add("@St", OdbcType.NVarChar, 60)
                    sqlParam.Value = sldState.Trim
                    sqlParam = SqlCmd.Parameters.Add("@Cmpng", OdbcType.NVarChar, 80)
                    sqlParam.Value = sldCampaign.Trim

                Catch ex3 As Exception
                End Try

                Try

                    ' The shared connection is opened only for this lookup and closed right after.
                    ' HasRows is read before the close, which is why the test sits inside this
                    ' block.
                    sqlConncnConEvviTixStatus.Open()
                    sqlReader = SqlCmd.ExecuteReader()
                    IntListWorkDataBase = 4

                    ' More than one matching row also counts as found, so duplicate keys lead to
                    ' the update, never to a second insert.
                    If sqlReader.HasRows Then

                        boolsqlReader = True

                    Else

                        boolsqlReader = False

                    End If

                    sqlConncnConEvviTixStatus.Close()

                Catch ex3 As Exception

                    ' Closing here keeps the shared connection from staying open into the next
                    ' call after a failed lookup.
                    sqlConncnConEvviTixStatus.Close()
                    WriteLogFilesACD("logcall.log", "Error 1002, SaveLastNumberDialed lookup: " & ex3.Message.ToString)
                    Exit Sub

                End Try


                ' If the lookup threw, for example because the connection failed, the method has
                ' already returned, so only a completed lookup reaches the choice below.
                If boolsqlReader = True Then

                    ' Twelve positional markers: six values (list index, date, three totals,
                    ' pagination total), then the six key fields. The write runs on a different
                    ' connection from the lookup.
                    sqlStringAuxSql = "{call spUpdateSQLLstNmbrDlddtDlLstD94001 (?,?,?,?,?,?,?,?,?,?,?,?)}"

                    SqlCmd1 = New OdbcCommand(sqlStringAuxSql, sqlConncnConCallCenterDEx)
                    SqlCmd1.CommandType = CommandType.StoredProcedure

                    Try

                        ' The totals are bound as Double from string arguments, so the text is
                        ' converted when the command runs. Text that is not numeric fails there
                        ' and is logged as an update error.
                        sqlParam = SqlCmd1.Parameters.Add("@lstNo", OdbcType.Int)
                        sqlParam.Value = sldNumberIndex
                        sqlParam = SqlCmd1.Parameters.Add("@dt", OdbcType.DateTime)
                        ' The timestamp is taken from the local clock when the parameter is bound,
                        ' not when the procedure runs.
                        sqlParam.Value = Now
                        sqlParam = SqlCmd1.Parameters.Add("@ttLst", OdbcType.Double)
                        sqlParam.Value = sldTotalList
                        sqlParam = SqlCmd1.Parameters.Add("@ttClled", OdbcType.Double)
                        sqlParam.Value = sldTotalCalled
                        sqlParam = SqlCmd1.Parameters.Add("@ttPdte", OdbcType.Double)
                        sqlParam.Value = sldTotalPending
                        sqlParam = SqlCmd1.Parameters.Add("@lstPgnTt", OdbcType.Int)
                        sqlParam.Value = sldTotalPaginationUploaded
                        sqlParam = SqlCmd1.Parameters.Add("@cab", OdbcType.NVarChar, 80)
                        sqlParam.Value = sldStation.Trim
                        sqlParam = SqlCmd1.Parameters.Add("@GrpSt", OdbcType.NVarChar, 80)
                        sqlParam.Value = sldGroupStation.Trim
                        sqlParam = SqlCmd1.Parameters.Add("@sttus", OdbcType.NVarChar, 60)
                        sqlParam.Value = sldGroupStatus.Trim
                        sqlParam = SqlCmd1.Parameters.Add("@SlsmId", OdbcType.NVarChar, 6)
                        sqlParam.Value = sldAgentId.Trim
                        sqlParam = SqlCmd1.Parameters.Add("@St", OdbcType.NVarChar, 60)
                        sqlParam.Value = sldState.Trim
                        sqlParam = SqlCmd1.Parameters.Add("@Cmpng", OdbcType.NVarChar, 80)
                        sqlParam.Value = sldCampaign.Trim


                    Catch ex3 As Exception

                        ' A failure while adding parameters disposes the command and returns
                        ' without writing to the log.
                        SqlCmd1.Dispose()
                        Exit Sub

                    End Try

                    ' Index 1 is @dt, the second parameter added. A scale of 7 allows seven
                    ' fractional-second digits. Reordering the Add calls would put this scale on
                    ' the wrong parameter.
                    If m_vboolEnabledSQLAzureDbLocal = True Then

                        SqlCmd1.Parameters(1).Scale = 7

                    End If

                    ' The connection is opened per write and closed on both success and failure,
                    ' so the next call finds it closed.
                    Try
                        sqlConncnConCallCenterDEx.Open()
                        SqlCmd1.ExecuteNonQuery()
                        sqlConncnConCallCenterDEx.Close()

                    Catch ex3 As Exception

                        sqlConncnConCallCenterDEx.Close()
                        WriteLogFilesACD("logcall.log", "Error 1002, SaveLastNumberDialed update: " & ex3.Message.ToString)
                        Exit Sub

                    End Try

                Else

                    ' Same twelve parameters in the same order as the update procedure. Neither
                    ' procedure call passes the agent name, unlike the OLE DB insert.
                    sqlStringAuxSql = "{call spInsertSQLLstNmbrDlddtDlLstD94001 (?,?,?,?,?,?,?,?,?,?,?,?)}"

                    SqlCmd3 = New OdbcCommand(sqlStringAuxSql, sqlConncnConCallCenterDEx)
                    SqlCmd3.CommandType = CommandType.StoredProcedure

                    Try

                        sqlParam = SqlCmd3.Parameters.Add("@lstNo", OdbcType.Int)
                        sqlParam.Value = sldNumberIndex
                        sqlParam = SqlCmd3.Parameters.Add("@dt", OdbcType.DateTime)
                        sqlParam.Value = Now
                        sqlParam = SqlCmd3.Parameters.Add("@ttLst", OdbcType.Double)
                        sqlParam.Value = sldTotalList
                        sqlParam = SqlCmd3.Parameters.Add("@ttClled", OdbcType.Double)
                        sqlParam.Value = sldTotalCalled
                        sqlParam = SqlCmd3.Parameters.Add("@ttPdte", OdbcType.Double)
                        sqlParam.Value = sldTotalPending
                        sqlParam = SqlCmd3.Parameters.Add("@lstPgnTt", OdbcType.Int)
                        sqlParam.Value = sldTotalPaginationUploaded
                        sqlParam = SqlCmd3.Parameters.Add("@cab", OdbcType.NVarChar, 80)
                        sqlParam.Value = sldStation.Trim
                        sqlParam = SqlCmd3.Parameters.Add("@GrpSt", OdbcType.NVarChar, 80)
                        sqlParam.Value = sldGroupStation.Trim
                        sqlParam = SqlCmd3.Parameters.Add("@sttus", OdbcType.NVarChar, 60)
                        sqlParam.Value = sldGroupStatus.Trim
                        sqlParam = SqlCmd3.Parameters.Add("@SlsmId", OdbcType.NVarChar, 6)
                        sqlParam.Value = sldAgentId.Trim
                        sqlParam = SqlCmd3.Parameters.Add("@St", OdbcType.NVarChar, 60)
                        sqlParam.Value = sldState.Trim
                        sqlParam = SqlCmd3.Parameters.Add("@Cmpng", OdbcType.NVarChar, 80)
                        sqlParam.Value = sldCampaign.Trim

                    Catch ex3 As Exception

                        ' As with the update, a parameter failure disposes the command and returns
                        ' with no log entry.
                        SqlCmd3.Dispose()
                        Exit Sub

                    End Try

                    ' Same scale rule as the update: Parameters(1) must stay the @dt parameter.
                    If m_vboolEnabledSQLAzureDbLocal = True Then

                        SqlCmd3.Parameters(1).Scale = 7

                    End If

                    Try
                        sqlConncnConCallCenterDEx.Open()
                        SqlCmd3.ExecuteNonQuery()
                        sqlConncnConCallCenterDEx.Close()

                    Catch ex3 As Exception

                        sqlConncnConCallCenterDEx.Close()
                        WriteLogFilesACD("logcall.log", "Error 1002, SaveLastNumberDialed insert: " & ex3.Message.ToString)
                        Exit Sub

                    End Try

                End If

            Else

                ' OLE DB path with text SQL, used whenever the stored-procedure condition above is
                ' false.
                IntListWorkDataBase = 7

                ' sqlString is not declared in this method, so it is form-level state and is
                ' overwritten here. OLE DB also binds ? by position, so the six AddWithValue calls
                ' must follow the WHERE order.
                sqlString = "select * from dtDlLstD94001 where cab = ? and GrpSt = ? and sttus = ? and SlsmId = ? and St = ? and Cmpng = ?"

                Try

                    ' A fresh connection object is built from gStrConnectionStringDB1 on each
                    ' call. If construction throws, the error is ignored and the command below
                    ' uses whatever OledbConnEvviTix4 already holds.
                    OledbConnEvviTix4 = New OleDbConnection(gStrConnectionStringDB1)

                Catch ex3 As Exception

                End Try

                sqlComm2 = New OleDbCommand(sqlString, OledbConnEvviTix4)
                sqlComm2.CommandType = CommandType.Text
                sqlComm2.Parameters.AddWithValue("@cab", sldStation.Trim)
                sqlComm2.Parameters.AddWithValue("@GrpSt", sldGroupStation.Trim)
                sqlComm2.Parameters.AddWithValue("@sttus", sldGroupStatus.Trim)
                sqlComm2.Parameters.AddWithValue("@SlsmId", sldAgentId.Trim)
                sqlComm2.Parameters.AddWithValue("@St", sldState.Trim)
                sqlComm2.Parameters.AddWithValue("@Cmpng", sldCampaign.Trim)

                Try

                    ' Opened only for the existence check; HasRows is captured before the
                    ' connection and reader are closed.
                    OledbConnEvviTix4.Open()

                    sqlReader2 = sqlComm2.ExecuteReader()

                    IntListWorkDataBase = 4

                    If sqlReader2.HasRows Then

                        boolsqlReader = True

                    Else

                        boolsqlReader = False

                    End If

                    OledbConnEvviTix4.Close()
                    sqlReader2.Close()

                Catch ex3 As Exception

                    OledbConnEvviTix4.Close()
                    WriteLogFilesACD("logcall.log", "Error 1002, SaveLastNumberDialed lookup: " & ex3.Message.ToString)
                    Exit Sub

                End Try


                If boolsqlReader = True Then

                    ' Each SET item is appended with a leading comma, and the first comma is
                    ' stripped afterwards. For example, ", lstNo = 15, dt = …" becomes " lstNo =
                    ' 15, dt = …".
                    sqlUpdateString = ""

                    ' lstNo and lstPgnTt are written into the SQL as literal numbers, and dt as
                    ' the text from FormatDateInUse. So only the three totals use markers, and
                    ' that text must already be a complete date literal for the database.
                    sqlUpdateString = sqlUpdateString & ", lstNo = " & sldNumberIndex
                    ' The formatted date is also stored in the form-level m_gvstrTodayDate, so
                    ' other code reading that field sees this moment.
                    m_gvstrTodayDate = FormatDateInUse(Now)
                    sqlUpdateString = sqlUpdateString & ", dt = " & m_gvstrTodayDate
                    sqlUpdateString = sqlUpdateString & ", ttLst = ?"
                    sqlUpdateString = sqlUpdateString & ", ttClled = ?"
                    sqlUpdateString = sqlUpdateString & ", ttPdte = ?"
                    sqlUpdateString = sqlUpdateString & ", lstPgnTt = " & sldTotalPaginationUploaded

                    If Strings.Left(sqlUpdateString.Trim, 1) = "," Then

                        sqlUpdateString = Strings.Right(sqlUpdateString.Trim, sqlUpdateString.Length - 1)

                    End If

                    ' The WHERE keys match the lookup exactly, so the update hits the row or rows
                    ' the lookup found.
                    sqlString = "Update dtDlLstD94001 set " & sqlUpdateString & " where cab = ? and GrpSt = ? and sttus = ? and SlsmId = ? and St = ? and Cmpng = ?"

                    Try
                        ' A new connection per write; if it cannot be built, the method returns
                        ' with no log entry.
                        OledbConnEvviTix3 = New OleDbConnection(gStrConnectionStringDB1)
                    Catch ex3 As Exception
                        Exit Sub
                    End Try

                    sqlComm1 = New OleDbCommand(sqlString, OledbConnEvviTix3)
                    sqlComm1.CommandType = CommandType.Text
                    ' Nine values in marker order: the three totals from the SET clause, then the
                    ' six keys from the WHERE. They are passed as trimmed strings, and the
                    ' database converts the totals.
                    sqlComm1.Parameters.AddWithValue("@ttLst", sldTotalList.Trim)
                    sqlComm1.Parameters.AddWithValue("@ttClled", sldTotalCalled.Trim)
                    sqlComm1.Parameters.AddWithValue("@ttPdte", sldTotalPending.Trim)
                    sqlComm1.Parameters.AddWithValue("@cab", sldStation.Trim)
                    sqlComm1.Parameters.AddWithValue("@GrpSt", sldGroupStation.Trim)
                    sqlComm1.Parameters.AddWithValue("@sttus", sldGroupStatus.Trim)
                    sqlComm1.Parameters.AddWithValue("@SlsmId", sldAgentId.Trim)
                    sqlComm1.Parameters.AddWithValue("@St", sldState.Trim)
                    sqlComm1.Parameters.AddWithValue("@Cmpng", sldCampaign.Trim)

                    Try
                        OledbConnEvviTix3.Open()
                        sqlComm1.ExecuteNonQuery()
                        OledbConnEvviTix3.Close()

                    Catch ex3 As Exception

                        OledbConnEvviTix3.Close()
                        WriteLogFilesACD("logcall.log", "Error 1002, SaveLastNumberDialed update: " & ex3.Message.ToString)
                        Exit Sub

                    End Try

                Else

                    ' Column and value lists are built in step, so their positions match. cab,
                    ' GrpSt, sttus, SlsmId, slsmn, St and Cmpng take markers. lstNo, dt and
                    ' lstPgnTt are literals, and the three totals take markers again. With index
                    ' 15 and pagination 3, the values list is "?,?,?,?,?,?,?,15,<date>,?,?,?,3",
                    ' holding ten markers.
                    sqlFieldsString = "cab"
                    sqlValuesString = "?"
                    sqlFieldsString = sqlFieldsString & ",GrpSt"
                    sqlValuesString = sqlValuesString & ",?"
                    sqlFieldsString = sqlFieldsString & ",sttus"
                    sqlValuesString = sqlValuesString & ",?"
                    sqlFieldsString = sqlFieldsString & ",SlsmId"
                    sqlValuesString = sqlValuesString & ",?"
                    sqlFieldsString = sqlFieldsString & ",slsmn"
                    sqlValuesString = sqlValuesString & ",?"
                    sqlFieldsString = sqlFieldsString & ",St"
                    sqlValuesString = sqlValuesString & ",?"
                    sqlFieldsString = sqlFieldsString & ",Cmpng"
                    sqlValuesString = sqlValuesString & ",?"
                    sqlFieldsString = sqlFieldsString & ",lstNo"
                    sqlValuesString = sqlValuesString & "," & sldNumberIndex
                    ' The date is formatted again here and stored in m_gvstrTodayDate, in the same
                    ' way as the update branch.
                    m_gvstrTodayDate = FormatDateInUse(Now)
                    sqlFieldsString = sqlFieldsString & ",dt"
                    sqlValuesString = sqlValuesString & "," & m_gvstrTodayDate
                    sqlFieldsString = sqlFieldsString & ",ttLst"
                    sqlValuesString = sqlValuesString & ",?"
                    sqlFieldsString = sqlFieldsString & ",ttClled"
                    sqlValuesString = sqlValuesString & ",?"
                    sqlFieldsString = sqlFieldsString & ",ttPdte"
                    sqlValuesString = sqlValuesString & ",?"
                    sqlFieldsString = sqlFieldsString & ",lstPgnTt"
                    sqlValuesString = sqlValuesString & "," & sldTotalPaginationUploaded

                    ' The field list begins with "cab", not a comma, so this strip is not taken as
                    ' the list is built here.
                    If Strings.Left(sqlFieldsString.Trim, 1) = "," Then

                        sqlFieldsString = Strings.Right(sqlFieldsString.Trim, sqlFieldsString.Length - 1)

                    End If

                    ' The values list begins with "?", so this condition is false as the list is
                    ' built here.
                    If Strings.Left(sqlValuesString.Trim, 1) = "," Then

                        sqlValuesString = Strings.Right(sqlValuesString.Trim, sqlValuesString.Trim - 1)

                    End If

                    sqlString = "Insert into dtDlLstD94001 ( " & sqlFieldsString & " )  values (" & sqlValuesString & ")"

                    Try
                        ' A new connection per insert; a construction failure returns with no log
                        ' entry.
                        OledbConnEvviTix3 = New OleDbConnection(gStrConnectionStringDB1)
                    Catch ex3 As Exception
                        Exit Sub
                    End Try

                    sqlComm1 = New OleDbCommand(sqlString, OledbConnEvviTix3)
                    sqlComm1.CommandType = CommandType.Text
                    ' Ten values, one for each marker in column order. This is the only write that
                    ' stores the agent name (slsmn).
                    sqlComm1.Parameters.AddWithValue("@cab", sldStation.Trim)
                    sqlComm1.Parameters.AddWithValue("@GrpSt", sldGroupStation.Trim)
                    sqlComm1.Parameters.AddWithValue("@sttus", sldGroupStatus.Trim)
                    sqlComm1.Parameters.AddWithValue("@SlsmId", sldAgentId.Trim)
                    sqlComm1.Parameters.AddWithValue("@slsmn", sldAgentName.Trim)
                    sqlComm1.Parameters.AddWithValue("@St", sldState.Trim)
                    sqlComm1.Parameters.AddWithValue("@Cmpng", sldCampaign.Trim)
                    sqlComm1.Parameters.AddWithValue("@ttLst", sldTotalList.Trim)
                    sqlComm1.Parameters.AddWithValue("@ttClled", sldTotalCalled.Trim)
                    sqlComm1.Parameters.AddWithValue("@ttPdte", sldTotalPending.Trim)

                    'Open the connection
                    Try
                        OledbConnEvviTix3.Open()

                        'and execute the DML statement
                        sqlComm1.ExecuteNonQuery()
                        OledbConnEvviTix3.Close()

                    Catch ex3 As Exception

                        OledbConnEvviTix3.Close()
                        WriteLogFilesACD("logcall.log", "Error 1002, SaveLastNumberDialed insert: " & ex3.Message.ToString)
                        Exit Sub

                    End Try

                End If

            End If

            ' This runs only after the lookup and the write have completed. It is skipped on the
            ' Exit Sub paths, which include a failed lookup or write.
            vstrtxtLastNumberDialed = sldNumberIndex

        Catch ex As Exception

            ' Catches anything thrown outside the inner Try blocks, such as building the OLE DB
            ' lookup command, and only logs it. vstrtxtLastNumberDialed then keeps its previous
            ' value.
            WriteLogFilesACD("logcall.log", "Error 1002, Setting activation key. Please Contact your system manager." & ex.Message.ToString)

        End Try

    End Sub

    ''' <summary>
    ''' Reads the grid at row sdfRowDialedNumbers, paired with the column positions held in the
    ''' vIntPosition… fields, which must already point at the right columns. Each value goes to a
    ''' scalar field for the current call and to the array slot of the line selected in cboLineSel.
    ''' If any read fails, fields assigned before it keep their new values and the rest keep their
    ''' old ones.
    ''' </summary>
    Public Sub SetClientDataFields(ByVal sdfRowDialedNumbers As Long)

        Try

            ' Only the per-line copy of the name goes through ClearInvalidCharFromName, so the
            ' scalar name and the array name can differ for the same row.
            varNameClientCallingNow = Trim(dgrdCallList.Item(sdfRowDialedNumbers, vIntPositionNameClientList))
            varPDNameClientCallingNow(cboLineSel.SelectedIndex) = ClearInvalidCharFromName(Trim(dgrdCallList.Item(sdfRowDialedNumbers, vIntPositionNameClientList)))
            varStateClientCallingNow = Trim(dgrdCallList.Item(sdfRowDialedNumbers, vIntPositionStateClientList))
            varPDStateClientCallingNow(cboLineSel.SelectedIndex) = Trim(dgrdCallList.Item(sdfRowDialedNumbers, vIntPositionStateClientList))
            varZipCodeClientCallingNow = Trim(dgrdCallList.Item(sdfRowDialedNumbers, vIntPositionZipCodeClientList))
            varPDZipCodeClientCallingNow(cboLineSel.SelectedIndex) = Trim(dgrdCallList.Item(sdfRowDialedNumbers, vIntPositionZipCodeClientList))
            ' The zip code is also copied to vstrtxtCallingZipCode, a third destination besides
            ' the scalar and the array slot.
            vstrtxtCallingZipCode = Trim(dgrdCallList.Item(sdfRowDialedNumbers, vIntPositionZipCodeClientList))
            varAddressClientCallingNow = Trim(dgrdCallList.Item(sdfRowDialedNumbers, vIntPositionAddressClientList))
            varPDAddressClientCallingNow(cboLineSel.SelectedIndex) = Trim(dgrdCallList.Item(sdfRowDialedNumbers, vIntPositionAddressClientList))
            varCityClientCallingNow = Trim(dgrdCallList.Item(sdfRowDialedNumbers, vIntPositionCityClientList))
            varPDCityClientCallingNow(cboLineSel.SelectedIndex) = Trim(dgrdCallList.Item(sdfRowDialedNumbers, vIntPositionCityClientList))
            ' From here on, cells are read with ToString.Trim instead of Trim(), so a cell holding
            ' Nothing throws. The catch below logs it and stops the copying at that field.
            varNextDateToCallClientCallingNow = dgrdCallList.Item(sdfRowDialedNumbers, vIntPositionNextDateToCallClientList).ToString.Trim
            varPDNextDateToCallClientCallingNow(cboLineSel.SelectedIndex) = dgrdCallList.Item(sdfRowDialedNumbers, vIntPositionNextDateToCallClientList).ToString.Trim
            varLastDateToCallClientCallingNow = dgrdCallList.Item(sdfRowDialedNumbers, vIntPositionLastDateToCallClientList).ToString.Trim
            varPDLastDateToCallClientCallingNow(cboLineSel.SelectedIndex) = dgrdCallList.Item(sdfRowDialedNumbers, vIntPositionLastDateToCallClientList).ToString.Trim
            varLastDateOrderClientCallingNow = dgrdCallList.Item(sdfRowDialedNumbers, vIntPositionLastDateOrderClientList).ToString.Trim
            varPDLastDateOrderClientCallingNow(cboLineSel.SelectedIndex) = dgrdCallList.Item(sdfRowDialedNumbers, vIntPositionLastDateOrderClientList).ToString.Trim
            varLastItemOrderClientCallingNow = dgrdCallList.Item(sdfRowDialedNumbers, vIntPositionLastItemOrderClientList).ToString.Trim
            varPDLastItemOrderClientCallingNow(cboLineSel.SelectedIndex) = dgrdCallList.Item(sdfRowDialedNumbers, vIntPositionLastItemOrderClientList).ToString.Trim
            varLastRxOrderClientCallingNow = dgrdCallList.Item(sdfRowDialedNumbers, vIntPositionLastRxOrderClientList).ToString.Trim
            varPDLastRxOrderClientCallingNow(cboLineSel.SelectedIndex) = dgrdCallList.Item(sdfRowDialedNumbers, vIntPositionLastRxOrderClientList).ToString.Trim
            varLastStoreOrderClientCallingNow = dgrdCallList.Item(sdfRowDialedNumbers, vIntPositionLastStoreOrderClientList).ToString.Trim
            varPDLastStoreOrderClientCallingNow(cboLineSel.SelectedIndex) = dgrdCallList.Item(sdfRowDialedNumbers, vIntPositionLastStoreOrderClientList).ToString.Trim
            varLastTrackIdOrderClientCallingNow = dgrdCallList.Item(sdfRowDialedNumbers, vIntPositionLastTrackIdOrderClientList).ToString.Trim
            varPDLastTrackIdOrderClientCallingNow(cboLineSel.SelectedIndex) = dgrdCallList.Item(sdfRowDialedNumbers, vIntPositionLastTrackIdOrderClientList).ToString.Trim
            ' Group and status from the grid are kept per line, alongside the group and status
            ' that SaveLastNumberDialed uses as keys.
            varGroupClientCallingNow = dgrdCallList.Item(sdfRowDialedNumbers, vIntPositionGroupClientList).ToString.Trim
            varPDGroupClientCallingNow(cboLineSel.SelectedIndex) = dgrdCallList.Item(sdfRowDialedNumbers, vIntPositionGroupClientList).ToString.Trim
            varStatusClientCallingNow = dgrdCallList.Item(sdfRowDialedNumbers, vIntPositionStatusClientList).ToString.Trim
            varPDStatusClientCallingNow(cboLineSel.SelectedIndex) = dgrdCallList.Item(sdfRowDialedNumbers, vIntPositionStatusClientList).ToString.Trim
            ' Email, fax and contact follow the same pattern: one scalar and one slot per selected
            ' line.
            vvarClientEmailCallingNow = dgrdCallList.Item(sdfRowDialedNumbers, vIntPositionEmailClientList).ToString.Trim
            vvarPDClientEmailCallingNow(cboLineSel.SelectedIndex) = dgrdCallList.Item(sdfRowDialedNumbers, vIntPositionEmailClientList).ToString.Trim
            vvarClientFaxCallingNow = dgrdCallList.Item(sdfRowDialedNumbers, vIntPositionFaxClientList).ToString.Trim
            vvarPDClientFaxCallingNow(cboLineSel.SelectedIndex) = dgrdCallList.Item(sdfRowDialedNumbers, vIntPositionFaxClientList).ToString.Trim
            vvarClientContactCallingNow = dgrdCallList.Item(sdfRowDialedNumbers, vIntPositionContactClientList).ToString.Trim
            vvarPDClientContactCallingNow(cboLineSel.SelectedIndex) = dgrdCallList.Item(sdfRowDialedNumbers, vIntPositionContactClientList).ToString.Trim

            'Debt profile campaign
            If vboolProfileCampaign = "Debt Collection Profile" Then

                ' The six amount fields are filled only for this exact profile text and have no
                ' per-line arrays. For any other profile they keep whatever values they held
                ' before.
                vvarClientAmount030CallingNow = dgrdCallList.Item(sdfRowDialedNumbers, vIntPositionAmount030ClientList).ToString.Trim
                vvarClientAmount3160CallingNow = dgrdCallList.Item(sdfRowDialedNumbers, vIntPositionAmount3160ClientList).ToString.Trim
                vvarClientAmount6190CallingNow = dgrdCallList.Item(sdfRowDialedNumbers, vIntPositionAmount6190ClientList).ToString.Trim
                vvarClientAmount91120CallingNow = dgrdCallList.Item(sdfRowDialedNumbers, vIntPositionAmount91120ClientList).ToString.Trim
                vvarClientAmountm120CallingNow = dgrdCallList.Item(sdfRowDialedNumbers, vIntPositionAmountm120ClientList).ToString.Trim
                vvarClientAmountTotalCallingNow = dgrdCallList.Item(sdfRowDialedNumbers, vIntPositionAmountTotalClientList).ToString.Trim

            End If

        Catch ex As Exception

            ' Logs the failure and returns normally, so a caller cannot tell whether all fields
            ' were refreshed.
            WriteLogFilesACD("logcall.log", "Error 1002, Setting activation key. Please Contact your system manager." & ex.Message.ToString)

        End Try

    End Sub

End Class
