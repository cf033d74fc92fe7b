' Records a finished call's duration and running totals for the monitored station, tracks the
' agent's post-call wrap-up period, selects a row in the incoming-call grid and stamps the
' last-call date on the customer being dialed. The duration routine looks up the station's host
' name in dtDlSHst94020, then either updates or inserts its row. It uses ODBC stored procedures
' when both SQL Server settings are 1, and parameterized OLE DB SQL text otherwise. The wrap-up
' timer and the restart button share form-level flags such as m_vboolAgentWrapupTimeOn and
' m_vboolAgentWrapupTimeAllreadyStarted. Both end wrap-up the same way, either sending a dial
' string through fSetWrapupTimeOnOffParams or reporting a status. Most errors are written to
' Logfile.txt in the current directory rather than raised.
Option Explicit On
Imports System
Imports System.String
Imports System.Net.Sockets
Imports miroZa.ModuloConexion
Imports Microsoft.Office.Interop
Imports System.Data.OleDb
Imports System.Data.Odbc
Imports System.Runtime.InteropServices
Imports Microsoft.DirectX
Imports Microsoft.DirectX.AudioVideoPlayback
Imports Microsoft.CSharp
Imports Microsoft.VisualBasic
Partial Public Class frmCMS
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' udcDuration is stored as given in CllDur, while the seconds added to the running total come
    ''' from the two times. Each call adds its duration once, so calling it twice for the same call
    ''' counts that call twice.
    ''' </summary>
    Public Sub UpdateDurationCallStation(ByVal udcDuration As String, ByVal udcTimeStart As DateTime, ByVal udcTimeEnd As DateTime)

        Dim varmboolStationHostNamefound As Boolean
        Dim varlongDuration As Long

        vboolUpdateStatusCallStationRunning = True
        Dim errLocal As Integer = 0

        Dim ScmddtmcnEvviTixPR2_INF As String
        Dim ScmddtmcnEvviTixPR2_INF1 As String
        Dim cmddtmcnEvviTixPR2_INF As System.Data.Odbc.OdbcCommand
        Dim rsdtmcnEvviTixPR2_INF As Data.Odbc.OdbcDataReader
        Dim vprmMsterExteDtm94020_Id As System.Data.Odbc.OdbcParameter
        Dim rsdtmcnEvviTixPR1_INF As Data.OleDb.OleDbDataReader

        Dim sSQL As String = ""
        ScmddtmcnEvviTixPR2_INF = ""
        ScmddtmcnEvviTixPR2_INF1 = ""

        ' DateDiff in seconds gives 125 for a start of 10:00:00 and an end of 10:02:05. An end
        ' earlier than the start gives a negative number, which lowers the total.
        varlongDuration = DateDiff(DateInterval.Second, udcTimeStart, udcTimeEnd)

        ' The total is kept across calls and is what goes into ttDur. The connected-call count is
        ' only read here; it is used as the divisor and as ttCll.
        vcntPredictiveDialerTotalDurationCallConnected = vcntPredictiveDialerTotalDurationCallConnected + varlongDuration

        ' The quotient is converted to Long with Visual Basic's round-half-to-even rule. For
        ' example, 125 seconds over 2 calls is 62.5, which becomes 62, not 63.
        Dim varlongAvgDuration As Long = vcntPredictiveDialerTotalDurationCallConnected / vcntPredictiveDialerTotalCallConnected

        ' The OLE DB lookup below only tests whether any row came back. Every name in this list
        ' must still be an existing column, though, or the select fails.
        Dim sMiSql As String = "HostName,Station,DplyNm,LoginUser,ExtNmTo,SlsmId,slsmn,Onln,TmCllSt,TmCllEn,CllDur,ttCll,ttDur,prmDur"

        Try
            ' When both settings equal 1, the work is done through stored procedures on the ODBC
            ' connections and the method leaves before the OLE DB section. Any other combination
            ' falls through to the OLE DB path.
            Try
                'SQL Server select dtll
                'Funcionamiento usando store procedure
                If EvviTixVariables.m_gvintWorkingStoreProc_SQLServer_Enabled = 1 And EvviTixVariables.m_gvintWorkingDatabaseType_SQLServer_Access = 1 Then
                    errLocal = 443
                    ' This is ODBC call-escape syntax. Its single marker takes the host-name
                    ' parameter added below.
                    ScmddtmcnEvviTixPR2_INF = "{call spGetDurCllSttndtDlSHst94020 (?)}"
                    cmddtmcnEvviTixPR2_INF = New System.Data.Odbc.OdbcCommand(ScmddtmcnEvviTixPR2_INF, sqlConncnConEvviTix)
                    cmddtmcnEvviTixPR2_INF.CommandType = CommandType.StoredProcedure

                    Try
                        ' ODBC binds "?" markers by position, so the order of Parameters.Add
                        ' calls, not the names, decides which value each marker receives.
                        vprmMsterExteDtm94020_Id = cmddtmcnEvviTixPR2_INF.Parameters.Add("@HostName", Data.Odbc.OdbcType.NVarChar, 80)
                        vprmMsterExteDtm94020_Id.Value = EvviTixVariables.varStrStationHostNameMonitoring.Trim
                    Catch ex2 As Exception
                        cmddtmcnEvviTixPR2_INF.Dispose()
                    End Try

                    Try
                        ' The connection is a shared form field, so it is closed on both success
                        ' and failure. Opening a connection that is already open throws, and the
                        ' next call would fail.
                        sqlConncnConEvviTix.Open()
                        rsdtmcnEvviTixPR2_INF = cmddtmcnEvviTixPR2_INF.ExecuteReader
                        errLocal = 4
                        ' Any row returned for the host name selects the update procedure. No rows
                        ' selects the insert procedure.
                        If rsdtmcnEvviTixPR2_INF.HasRows() Then
                            varmboolStationHostNamefound = True
                        Else
                            varmboolStationHostNamefound = False
                        End If
                        sqlConncnConEvviTix.Close()
                    Catch ex3 As Exception
                        sqlConncnConEvviTix.Close()
                        Throw
                    End Try

                    If varmboolStationHostNamefound Then

                        ' The fifteen markers take the fifteen parameters in the order they are
                        ' added, Station through prmdur.
                        ScmddtmcnEvviTixPR2_INF1 = "{call spSQLUpdateDurCllSttndtDlSHst94020 (?,?,?,?,?,?,?,?,?,?,?,?,?,?,?)}"
                        ' The update and insert run on sqlConncnConCallCenterDEx, while the lookup
                        ' above used sqlConncnConEvviTix.
                        cmddtmcnEvviTixPR2_INF = New System.Data.Odbc.OdbcCommand(ScmddtmcnEvviTixPR2_INF1, sqlConncnConCallCenterDEx)
                        cmddtmcnEvviTixPR2_INF.CommandType = CommandType.StoredProcedure
                        Try
                            vprmMsterExteDtm94020_Id = cmddtmcnEvviTixPR2_INF.Parameters.Add("@Station", Data.Odbc.OdbcType.NVarChar, 80)
                            vprmMsterExteDtm94020_Id.Value = lblStationInf.Text.Trim

                            vprmMsterExteDtm94020_Id = cmddtmcnEvviTixPR2_INF.Parameters.Add("@hostname", Data.Odbc.OdbcType.NVarChar, 80)
                            vprmMsterExteDtm94020_Id.Value = EvviTixVariables.varStrStationHostNameMonitoring.Trim

                            vprmMsterExteDtm94020_Id = cmddtmcnEvviTixPR2_INF.Parameters.Add("@dplynm", Data.Odbc.OdbcType.NVarChar, 160)
                            vprmMsterExteDtm94020_Id.Value = vstrVoIpSipDisplayName.Trim

                            vprmMsterExteDtm94020_Id = cmddtmcnEvviTixPR2_INF.Parameters.Add("@loginuser", Data.Odbc.OdbcType.NVarChar, 160)
                            vprmMsterExteDtm94020_Id.Value = vstrVoIpSipLoginUserId.Trim

                            vprmMsterExteDtm94020_Id = cmddtmcnEvviTixPR2_INF.Parameters.Add("@extnmto", Data.Odbc.OdbcType.NVarChar, 160)
                            vprmMsterExteDtm94020_Id.Value = vstrVoIpSipExtHostName.Trim

                            ' @dt receives the moment of writing, which is separate from the
                            ' call's own start and end times.
                            vprmMsterExteDtm94020_Id = cmddtmcnEvviTixPR2_INF.Parameters.Add("@dt", Data.Odbc.OdbcType.DateTime)
                            vprmMsterExteDtm94020_Id.Value = Now()

                            vprmMsterExteDtm94020_Id = cmddtmcnEvviTixPR2_INF.Parameters.Add("@onln", Data.Odbc.OdbcType.Bit)
                            vprmMsterExteDtm94020_Id.Value = vboolExtensionHostOnLine

                            vprmMsterExteDtm94020_Id = cmddtmcnEvviTixPR2_INF.Parameters.Add("@status", Data.Odbc.OdbcType.NVarChar, 120)
                            ' The status column is always sent as an empty string from this
                            ' method.
                            vprmMsterExteDtm94020_Id.Value = ""

                            vprmMsterExteDtm94020_Id = cmddtmcnEvviTixPR2_INF.Parameters.Add("@tmcllst", Data.Odbc.OdbcType.DateTime)
                            vprmMsterExteDtm94020_Id.Value = udcTimeStart

                            vprmMsterExteDtm94020_Id = cmddtmcnEvviTixPR2_INF.Parameters.Add("@tmcllen", Data.Odbc.OdbcType.DateTime)
                            vprmMsterExteDtm94020_Id.Value = udcTimeEnd

                            vprmMsterExteDtm94020_Id = cmddtmcnEvviTixPR2_INF.Parameters.Add("@clldur", Data.Odbc.OdbcType.NVarChar, 80)
                            vprmMsterExteDtm94020_Id.Value = udcDuration.Trim

                            vprmMsterExteDtm94020_Id = cmddtmcnEvviTixPR2_INF.Parameters.Add("@slsmid", Data.Odbc.OdbcType.NVarChar, 6)
                            vprmMsterExteDtm94020_Id.Value = EvviTixVariables.varSalesmanId.Trim

                            vprmMsterExteDtm94020_Id = cmddtmcnEvviTixPR2_INF.Parameters.Add("@slsmn", Data.Odbc.OdbcType.NVarChar, 80)
                            vprmMsterExteDtm94020_Id.Value = EvviTixVariables.varSalesmanName.Trim

                            vprmMsterExteDtm94020_Id = cmddtmcnEvviTixPR2_INF.Parameters.Add("@ttdur", Data.Odbc.OdbcType.Int)
                            ' Both the total and the average sent below already include the call
                            ' just recorded.
                            vprmMsterExteDtm94020_Id.Value = vcntPredictiveDialerTotalDurationCallConnected

                            vprmMsterExteDtm94020_Id = cmddtmcnEvviTixPR2_INF.Parameters.Add("@prmdur", Data.Odbc.OdbcType.NVarChar, 80)
                            vprmMsterExteDtm94020_Id.Value = varlongAvgDuration

                        Catch ex2 As Exception
                            ' A failure while building parameters leaves the method without
                            ' logging and without writing anything.
                            cmddtmcnEvviTixPR2_INF.Dispose()
                            Exit Sub
                        End Try

                        If m_vboolEnabledSQLAzureDbLocal Then
                            ' By order of addition, indices 5, 8 and 9 are @dt, @tmcllst and
                            ' @tmcllen. When the Azure flag is set, these three date-time values
                            ' get a scale of 7. Inserting or reordering parameters above moves
                            ' these indices.
                            cmddtmcnEvviTixPR2_INF.Parameters(5).Scale = 7
                            cmddtmcnEvviTixPR2_INF.Parameters(8).Scale = 7
                            cmddtmcnEvviTixPR2_INF.Parameters(9).Scale = 7
                        End If

                        Try
                            sqlConncnConCallCenterDEx.Open()
                            cmddtmcnEvviTixPR2_INF.ExecuteNonQuery()
                            sqlConncnConCallCenterDEx.Close()
                        Catch ex2 As Exception
                            sqlConncnConCallCenterDEx.Close()
                            Throw
                        End Try
                    Else

                        ' The insert procedure receives exactly the same fifteen parameters as the
                        ' update procedure. A change to the list has to be made in both branches.
                        ScmddtmcnEvviTixPR2_INF1 = "{call spSQLInsertDurCllSttndtDlSHst94020 (?,?,?,?,?,?,?,?,?,?,?,?,?,?,?)}"
                        cmddtmcnEvviTixPR2_INF = New System.Data.Odbc.OdbcCommand(ScmddtmcnEvviTixPR2_INF1, sqlConncnConCallCenterDEx)
                        cmddtmcnEvviTixPR2_INF.CommandType = CommandType.StoredProcedure
                        Try
                            vprmMsterExteDtm94020_Id = cmddtmcnEvviTixPR2_INF.Parameters.Add("@Station", Data.Odbc.OdbcType.NVarChar, 80)
                            vprmMsterExteDtm94020_Id.Value = lblStationInf.Text.Trim

                            vprmMsterExteDtm94020_Id = cmddtmcnEvviTixPR2_INF.Parameters.Add("@hostname", Data.Odbc.OdbcType.NVarChar, 80)
                            vprmMsterExteDtm94020_Id.Value = EvviTixVariables.varStrStationHostNameMonitoring.Trim

                            vprmMsterExteDtm94020_Id = cmddtmcnEvviTixPR2_INF.Parameters.Add("@dplynm", Data.Odbc.OdbcType.NVarChar, 160)
                            vprmMsterExteDtm94020_Id.Value = vstrVoIpSipDisplayName.Trim

                            vprmMsterExteDtm94020_Id = cmddtmcnEvviTixPR2_INF.Parameters.Add("@loginuser", Data.Odbc.OdbcType.NVarChar, 160)
                            vprmMsterExteDtm94020_Id.Value = vstrVoIpSipLoginUserId.Trim

                            vprmMsterExteDtm94020_Id = cmddtmcnEvviTixPR2_INF.Parameters.Add("@extnmto", Data.Odbc.OdbcType.NVarChar, 160)
                            vprmMsterExteDtm94020_Id.Value = vstrVoIpSipExtHostName.Trim

                            vprmMsterExteDtm94020_Id = cmddtmcnEvviTixPR2_INF.Parameters.Add("@dt", Data.Odbc.OdbcType.DateTime)
                            vprmMsterExteDtm94020_Id.Value = Now()

                            vprmMsterExteDtm94020_Id = cmddtmcnEvviTixPR2_INF.Parameters.Add("@onln", Data.Odbc.OdbcType.Bit)
                            vprmMsterExteDtm94020_Id.Value = vboolExtensionHostOnLine

                            vprmMsterExteDtm94020_Id = cmddtmcnEvviTixPR2_INF.Parameters.Add("@status", Data.Odbc.OdbcType.NVarChar, 120)
                            vprmMsterExteDtm94020_Id.Value = ""

                            vprmMsterExteDtm94020_Id = cmddtmcnEvviTixPR2_INF.Parameters.Add("@tmcllst", Data.Odbc.OdbcType.DateTime)
                            vprmMsterExteDtm94020_Id.Value = udcTimeStart

                            vprmMsterExteDtm94020_Id = cmddtmcnEvviTixPR2_INF.Parameters.Add("@tmcllen", Data.Odbc.OdbcType.DateTime)
                            vprmMsterExteDtm94020_Id.Value = udcTimeEnd

                            vprmMsterExteDtm94020_Id = cmddtmcnEvviTixPR2_INF.Parameters.Add("@clldur", Data.Odbc.OdbcType.NVarChar, 80)
                            vprmMsterExteDtm94020_Id.Value = udcDuration.Trim

                            vprmMsterExteDtm94020_Id = cmddtmcnEvviTixPR2_INF.Parameters.Add("@slsmid", Data.Odbc.OdbcType.NVarChar, 6)
                            vprmMsterExteDtm94020_Id.Value = EvviTixVariables.varSalesmanId.Trim

                            vprmMsterExteDtm94020_Id = cmddtmcnEvviTixPR2_INF.Parameters.Add("@slsmn", Data.Odbc.OdbcType.NVarChar, 80)
                            vprmMsterExteDtm94020_Id.Value = EvviTixVariables.varSalesmanName.Trim

                            vprmMsterExteDtm94020_Id = cmddtmcnEvviTixPR2_INF.Parameters.Add("@ttdur", Data.Odbc.OdbcType.Int)
                            vprmMsterExteDtm94020_Id.Value = vcntPredictiveDialerTotalDurationCallConnected

                            vprmMsterExteDtm94020_Id = cmddtmcnEvviTixPR2_INF.Parameters.Add("@prmdur", Data.Odbc.OdbcType.NVarChar, 80)
                            vprmMsterExteDtm94020_Id.Value = varlongAvgDuration

                        Catch ex2 As Exception
                            cmddtmcnEvviTixPR2_INF.Dispose()
                            Exit Sub
                        End Try

                        If m_vboolEnabledSQLAzureDbLocal Then
                            cmddtmcnEvviTixPR2_INF.Parameters(5).Scale = 7
                            cmddtmcnEvviTixPR2_INF.Parameters(8).Scale = 7
                            cmddtmcnEvviTixPR2_INF.Parameters(9).Scale = 7
                        End If

                        Try
                            sqlConncnConCallCenterDEx.Open()
                            cmddtmcnEvviTixPR2_INF.ExecuteNonQuery()
                            sqlConncnConCallCenterDEx.Close()
                        Catch ex2 As Exception
                            sqlConncnConCallCenterDEx.Close()
                            Throw
                        End Try
                    End If

                    errLocal = 450
                    ' The stored-procedure path ends here, so the OLE DB code below runs only when
                    ' the two SQL Server settings are not both 1.
                    Exit Sub
                End If

                ' OLE DB also binds "?" by position. The "@HostName" name given below only labels
                ' the parameter.
                sSQL = "select " & sMiSql & " from dtDlSHst94020 Where HostName = ?"

                Try
                    OledbConnEvviTix1 = New OleDb.OleDbConnection(EvviTixVariables.gStrConnectionStringDB1)
                Catch ex1 As Exception

                End Try
                Dim cmddtmcnEvviTixPR1_INF As New OleDb.OleDbCommand(sSQL, OledbConnEvviTix1)
                cmddtmcnEvviTixPR1_INF.CommandType = CommandType.Text
                cmddtmcnEvviTixPR1_INF.Parameters.AddWithValue("@HostName", EvviTixVariables.varStrStationHostNameMonitoring.Trim)

                Try
                    OledbConnEvviTix1.Open()
                    ' As in the ODBC path, only HasRows is used, to choose between update and
                    ' insert.
                    rsdtmcnEvviTixPR1_INF = cmddtmcnEvviTixPR1_INF.ExecuteReader
                    errLocal = 4
                    If rsdtmcnEvviTixPR1_INF.HasRows() Then
                        varmboolStationHostNamefound = True
                    Else
                        varmboolStationHostNamefound = False
                    End If
                    OledbConnEvviTix1.Close()
                    rsdtmcnEvviTixPR1_INF.Close()
                Catch ex3 As Exception
                    OledbConnEvviTix1.Close()
                    Throw
                End Try

                ' Msql1 collects insert column names and Msql2 their values or markers, with
                ' MsqlParams2 holding the bound values in marker order. MsqlUpdate and
                ' MsqlParamsUpdate do the same for the update. Each piece starts with a comma,
                ' which is stripped before use.
                Dim Msql1 = ""
                Dim Msql2 = ""
                Dim MsqlUpdate = ""
                Dim MsqlParams2 As New List(Of Object)
                Dim MsqlParamsUpdate As New List(Of Object)

                ' Host name, station, SIP names and salesman fields are written only when a new
                ' row is created. An existing row keeps those values. Only this path upper-cases
                ' the salesman name; the stored procedures send it unchanged.
                If Not varmboolStationHostNamefound Then
                    'insert
                    Msql1 = Msql1 & ",HostName"
                    Msql2 = Msql2 & ",?"
                    MsqlParams2.Add(EvviTixVariables.varStrStationHostNameMonitoring.Trim)
                    Msql1 = Msql1 & ",Station"
                    Msql2 = Msql2 & ",?"
                    MsqlParams2.Add(lblStationInf.Text.Trim)
                    Msql1 = Msql1 & ",DplyNm"
                    Msql2 = Msql2 & ",?"
                    MsqlParams2.Add(vstrVoIpSipDisplayName.Trim)
                    Msql1 = Msql1 & ",LoginUser"
                    Msql2 = Msql2 & ",?"
                    MsqlParams2.Add(vstrVoIpSipLoginUserId.Trim)
                    Msql1 = Msql1 & ",ExtNmTo"
                    Msql2 = Msql2 & ",?"
                    MsqlParams2.Add(vstrVoIpSipExtHostName.Trim)
                    Msql1 = Msql1 & ",SlsmId"
                    Msql2 = Msql2 & ",?"
                    MsqlParams2.Add(EvviTixVariables.varSalesmanId.Trim)
                    Msql1 = Msql1 & ",slsmn"
                    Msql2 = Msql2 & ",?"
                    MsqlParams2.Add(EvviTixVariables.varSalesmanName.Trim.ToUpper)
                End If

                ' The call times, CllDur and the identity columns travel as parameters. Onln and
                ' the totals are written into the SQL text through string conversion. A Boolean
                ' becomes True or False.
                Msql1 = Msql1 & ",Onln"
                Msql2 = Msql2 & "," & vboolExtensionHostOnLine
                MsqlUpdate = MsqlUpdate & ", Onln = " & vboolExtensionHostOnLine
                ' Call start, call end and CllDur are added to both lists, so an update and an
                ' insert write the same call data.
                Msql1 = Msql1 & ",TmCllSt"
                Msql2 = Msql2 & ",?"
                MsqlParams2.Add(udcTimeStart)
                MsqlUpdate = MsqlUpdate & ", TmCllSt = ?"
                MsqlParamsUpdate.Add(udcTimeStart)
                Msql1 = Msql1 & ",TmCllEn"
                Msql2 = Msql2 & ",?"
                MsqlParams2.Add(udcTimeEnd)
                MsqlUpdate = MsqlUpdate & ", TmCllEn = ?"
                MsqlParamsUpdate.Add(udcTimeEnd)
                Msql1 = Msql1 & ",CllDur"
                Msql2 = Msql2 & ",?"
                MsqlParams2.Add(udcDuration.Trim)
                MsqlUpdate = MsqlUpdate & ", CllDur = ?"
                MsqlParamsUpdate.Add(udcDuration.Trim)
                Msql1 = Msql1 & ",ttCll"
                Msql2 = Msql2 & "," & vcntPredictiveDialerTotalCallConnected
                MsqlUpdate = MsqlUpdate & ", ttCll = " & vcntPredictiveDialerTotalCallConnected
                Msql1 = Msql1 & ",ttDur"
                Msql2 = Msql2 & "," & vcntPredictiveDialerTotalDurationCallConnected
                MsqlUpdate = MsqlUpdate & ", ttDur = " & vcntPredictiveDialerTotalDurationCallConnected
                Msql1 = Msql1 & ",prmDur"
                Msql2 = Msql2 & "," & varlongAvgDuration
                MsqlUpdate = MsqlUpdate & ", prmDur = " & varlongAvgDuration

                If varmboolStationHostNamefound Then
                    ' MsqlUpdate begins with ", Onln = ", so Trim leaves it unchanged and Right
                    ' drops just the comma. With 5 calls totalling 300 seconds, the result reads
                    ' "set  Onln = True, TmCllSt = ?, TmCllEn = ?, CllDur = ?, ttCll = 5, ttDur =
                    ' 300, prmDur = 60 where HostName = ?".
                    If Strings.Left(MsqlUpdate.Trim, 1) = "," Then
                        MsqlUpdate = Strings.Right(MsqlUpdate.Trim, MsqlUpdate.Length - 1)
                    End If
                    sSQL = "Update dtDlSHst94020 set " & MsqlUpdate & " where HostName = ?"
                    MsqlParamsUpdate.Add(EvviTixVariables.varStrStationHostNameMonitoring.Trim)
                    Try
                        ' If the connection cannot be created, the method returns without writing
                        ' or logging.
                        OledbConnEvviTix3 = New OleDb.OleDbConnection(EvviTixVariables.gStrConnectionStringDB1)
                    Catch ex1 As Exception
                        Exit Sub
                    End Try

                    Dim cmddtmcnEvviTixPR1_INF1 As New OleDb.OleDbCommand(sSQL, OledbConnEvviTix3)
                    cmddtmcnEvviTixPR1_INF1.CommandType = CommandType.Text
                    ' OLE DB placeholders are positional. This list holds TmCllSt, TmCllEn and
                    ' CllDur first and HostName last, matching the "?" marks of the SET clause and
                    ' the "?" in the WHERE clause. The call times go as OLE DB Date values, as
                    ' Access refuses a timestamp with a fraction of a second.
                    For Each vobjParamValue As Object In MsqlParamsUpdate
                        If TypeOf vobjParamValue Is Date Then cmddtmcnEvviTixPR1_INF1.Parameters.Add("?", OleDb.OleDbType.Date).Value = vobjParamValue Else cmddtmcnEvviTixPR1_INF1.Parameters.AddWithValue("?", vobjParamValue)
                    Next
                    Try
                        OledbConnEvviTix3.Open()
                        cmddtmcnEvviTixPR1_INF1.ExecuteNonQuery()
                        OledbConnEvviTix3.Close()
                    Catch ex2 As Exception
                        OledbConnEvviTix3.Close()
                        Throw
                    End Try
                Else
                    ' For a new row, the stripped lists become
                    ' "HostName,Station,DplyNm,LoginUser,ExtNmTo,SlsmId,slsmn,Onln,TmCllSt,TmCllEn,CllDur,ttCll,ttDur,prmDur"
                    ' and seven markers, the Onln literal, three markers and the three totals.
                    If Strings.Left(Msql1.Trim, 1) = "," Then
                        Msql1 = Strings.Right(Msql1.Trim, Msql1.Length - 1)
                    End If
                    If Strings.Left(Msql2.Trim, 1) = "," Then
                        Msql2 = Strings.Right(Msql2.Trim, Msql2.Length - 1)
                    End If
                    sSQL = "Insert into dtDlSHst94020 ( " & Msql1 & " )  values (" & Msql2 & ")"

                    Try
                        OledbConnEvviTix3 = New OleDb.OleDbConnection(EvviTixVariables.gStrConnectionStringDB1)
                    Catch ex1 As Exception
                        Exit Sub
                    End Try

                    Dim cmddtmcnEvviTixPR1_INF1 As New OleDb.OleDbCommand(sSQL, OledbConnEvviTix3)
                    cmddtmcnEvviTixPR1_INF1.CommandType = CommandType.Text
                    ' The insert list holds the seven identity values first and TmCllSt, TmCllEn
                    ' and CllDur last, in the same order as the "?" marks in Msql2.
                    For Each vobjParamValue As Object In MsqlParams2
                        If TypeOf vobjParamValue Is Date Then cmddtmcnEvviTixPR1_INF1.Parameters.Add("?", OleDb.OleDbType.Date).Value = vobjParamValue Else cmddtmcnEvviTixPR1_INF1.Parameters.AddWithValue("?", vobjParamValue)
                    Next

                    Try
                        OledbConnEvviTix3.Open()
                        cmddtmcnEvviTixPR1_INF1.ExecuteNonQuery()
                        OledbConnEvviTix3.Close()
                    Catch ex2 As Exception
                        OledbConnEvviTix3.Close()
                        Throw
                    End Try
                End If

            Catch ex4 As Exception
                ' Any failure in the body is passed to the handler below, which logs it.
                Throw
            End Try
        Catch ex As Exception
            ' All errors from the body end here and are logged with code 650005 to Logfile.txt in
            ' the current directory, not raised to the caller.
            UpdateLog("Error 650005 " & ex.Message, CurDir.Trim & "\Logfile.txt")
        End Try
        Exit Sub
        'ok 11 04 2016
    End Sub

    ''' <summary>
    ''' Makes the grid row at the given index current; a negative or out-of-range index takes row 0
    ''' instead. The method returns False only when the grid is empty or an exception was logged.
    ''' </summary>
    Public Function AssignSelectedIncomingCallRemote(ByVal ascSelectedIndex As Integer) As Boolean
        Dim i As Integer = 0
        Dim xvmboolIncomingCallStationSelected As Boolean = False

        Try

            xvmboolIncomingCallStationSelected = False

            If dgrdGrdIncomingCall.Rows.Count > 0 Then
                ' The loop acts as a range check. In a five-row grid an index of 3 selects row 3,
                ' while 7 or -1 never matches and falls through to row 0.
                For i = 0 To dgrdGrdIncomingCall.Rows.Count - 1
                    If i = ascSelectedIndex Then
                        'Buscar la extension y seleccionar
                        dgrdGrdIncomingCall.CurrentCell = dgrdGrdIncomingCall.Rows(ascSelectedIndex).Cells(0)
                        xvmboolIncomingCallStationSelected = True
                        Exit For
                    End If
                Next
                If Not xvmboolIncomingCallStationSelected Then
                    dgrdGrdIncomingCall.CurrentCell = dgrdGrdIncomingCall.Rows(0).Cells(0)
                    xvmboolIncomingCallStationSelected = True
                End If
            End If
        Catch ex As Exception
            ' This uses the same code 650005 as the duration routine, so the message text is what
            ' tells the two apart in the log.
            UpdateLog("Error 650005 " & ex.Message, CurDir.Trim & "\Logfile.txt")
        End Try

        Return xvmboolIncomingCallStationSelected

    End Function

    Private Sub TimerWrapup_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles TimerWrapup.Tick

        Try

            ' When the campaign has wrap-up disabled, the tick does nothing at all, not even the
            ' talk-time label.
            If Not m_vboolAgentWrapupTimeEnabledCampaign Then
                Exit Sub
            End If

            If vboolStartClockTalkTime Then
                ' This is the wall-clock time in 12-hour form, not an elapsed time. At 14:05:09
                ' the label shows 02:05:09.
                lblTalkTime.Text = Now().ToString("hh:mm:ss")
            Else
                lblTalkTime.Text = ""
            End If

            ' The timer is paused while the tick runs and resumed on the last line of the Try. An
            ' exception resumes it in the Catch instead. The early exit above happens
            ' before the pause, so the timer keeps ticking while the campaign has wrap-up
            ' disabled.
            TimerWrapup.Enabled = False

            If m_vboolAgentWrapupTimeOn Then
                ' Start and now are compared as full date and time values.
                m_vstrDurationForWrapupTimeStart = ElapsedTimeMS(m_vdteWrapupTimeStart, Now())
                m_vlongTimeForWrapupTimeStart = Math.Abs(Hour(CDate(m_vstrDurationForWrapupTimeStart)) * 3600 + Minute(CDate(m_vstrDurationForWrapupTimeStart)) * 60 + Second(CDate(m_vstrDurationForWrapupTimeStart)))
                ' With a limit of 60, the tick that first sees 60 or more seconds ends wrap-up.
                ' Every earlier tick takes the still-running branch.
                If m_vlongTimeForWrapupTimeStart >= m_vlongAgentWrapupTime Then
                    'terminar wrapup
                    m_vboolAgentWrapupTimeOn = False
                    tlpWrapTime.Visible = False
                    ' When wrap-up parameters are enabled, a non-blank second parameter is sent as
                    ' a dial string. Otherwise the station status is reported as "Offline Queue"
                    ' or "Restarting", depending on the offline-queue flag.
                    If m_vboolAgentWrapupTimeEnabledParams Then
                        If Not m_vlongAgentWrapupTimeParam2.Trim = "" Then
                            'Set wrap time on HOLD PORQUE TIEmPO ES CUMPLIDO
                            fSetWrapupTimeOnOffParams(m_vlongAgentWrapupTimeParam2)
                        End If
                    Else
                        m_vboolAgentOffLineWrapupTimeOn = False
                        If m_vboolAgentOffLineQueueTimeOn Then
                            UpdateStatusCallStationMon2("Offline Queue")
                        Else
                            UpdateStatusCallStationMon2("Restarting")
                        End If
                    End If
                    ' This flag is cleared together with the on flag, as the restart button also
                    ' does.
                    m_vboolAgentWrapupTimeAllreadyStarted = False
                Else
                    'sigue en wrapup
                    If Not tlpWrapTime.Visible Then
                        ' The panel is placed and shown only when hidden, so it is positioned once
                        ' per wrap-up rather than on every tick.
                        tlpWrapTime.BringToFront()
                        tlpWrapTime.Top = 235
                        tlpWrapTime.Left = 10
                        tlpWrapTime.Visible = True
                    End If
                    lblWrapTime.Text = "Wrap-up Elapsed Time : " & m_vlongTimeForWrapupTimeStart
                    ' The label toggles between black and red on each tick to blink. If its color
                    ' is set to anything else elsewhere, neither test matches and the blinking
                    ' stops.
                    If lblWrapTime.ForeColor = Color.Black Then
                        lblWrapTime.ForeColor = Color.Red
                    ElseIf lblWrapTime.ForeColor = Color.Red Then
                        lblWrapTime.ForeColor = Color.Black
                    End If
                End If
            End If

            TimerWrapup.Enabled = True

        Catch ex2 As Exception
            UpdateLog("Error 210005 " & ex2.Message, CurDir.Trim & "\Logfile.txt")
            ' The timer is resumed after logging, so one failed tick does not stop later ticks.
            TimerWrapup.Enabled = True
        End Try

    End Sub

    ''' <summary>
    ''' Acts only when the caption, trimmed, is "Restart" (in any case). It ends wrap-up the same
    ''' way the timer does when time runs out.
    ''' </summary>
    Private Sub btnRestartWrap_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnRestartWrap.Click
        Try
            If btnRestartWrap.Text.Trim.ToLower = "restart" Then
                ' Unlike the timer, this does not check whether wrap-up is running. A click while
                ' idle still sends the dial string or reports the status.
                m_vboolAgentWrapupTimeOn = False
                m_vboolAgentWrapupTimeAllreadyStarted = False
                tlpWrapTime.Visible = False
                If m_vboolAgentWrapupTimeEnabledParams Then
                    If Not m_vlongAgentWrapupTimeParam2.Trim = "" Then
                        'Set wrap time on HOLD PORQUE TIEmPO ES CUMPLIDO
                        fSetWrapupTimeOnOffParams(m_vlongAgentWrapupTimeParam2)
                    End If
                Else
                    m_vboolAgentOffLineWrapupTimeOn = False
                    If m_vboolAgentOffLineQueueTimeOn Then
                        UpdateStatusCallStationMon2("Offline Queue")
                    Else
                        UpdateStatusCallStationMon2("Restarting")
                    End If
                End If
            End If
        Catch ex As Exception
            UpdateLog("Error 210005 " & ex.Message, CurDir.Trim & "\Logfile.txt")
        End Try

    End Sub

    Private Sub fSetWrapupTimeOnOffParams(ByVal swtParam As String)

        Dim sSQL = ""

        ' A blank parameter sends nothing.
        If swtParam.Trim = "" Then
            Exit Sub
        End If

        Try
            ' The message is the parameter, two commas and the login user. A parameter A and user
            ' 101 give "A,,101".
            sSQL = swtParam.Trim & ",," & vstrVoIpSipLoginUserId.Trim
            DialDirectSend(sSQL)
            ' The sleep blocks whichever thread called this method for 1.5 seconds; from the timer
            ' tick and the button click, that is the thread running those handlers.
            System.Threading.Thread.Sleep(1500)
        Catch ex As Exception
            UpdateLog("Error 210005 " & ex.Message, CurDir.Trim & "\Logfile.txt")
        End Try

    End Sub

    Public Sub UpdateDataPhoneCalled()
        Try

            ' With no line selected there is no index into the per-line arrays, so nothing is
            ' recorded.
            If cboLineSel.SelectedIndex = -1 Then
                Exit Sub
            End If

            ' A number shorter than the minimum dial length is skipped. For example, a 7-character
            ' number is skipped when the minimum is 10.
            If varPDPhoneClientCallingNow(cboLineSel.SelectedIndex).Trim.Length < EvviTixVariables.vglobalPhoneLenghtToDial Then
                Exit Sub
            End If

            ' Data is recorded only while the dialer flag shows a call being placed.
            If EvviTixVariables.gmboolvarDialerDialingCall = False Then
                Exit Sub
            End If

            ' The selected line's index reads five parallel arrays, so each must hold at least as
            ' many entries as the line selector has items.
            xvcallingNumber = varPDPhoneClientCallingNow(cboLineSel.SelectedIndex)
            xvcallingname = varPDNameClientCallingNow(cboLineSel.SelectedIndex)
            xvcallingstate = varPDStateClientCallingNow(cboLineSel.SelectedIndex)
            xvcallingStatusClient = varPDStatusClientCallingNow(cboLineSel.SelectedIndex)
            xvcallingGroupClient = varPDGroupClientCallingNow(cboLineSel.SelectedIndex)

            ' Stored as yyyyMMdd, the form the dialer compares lstdtcll with to skip a customer
            ' already called today.
            SetClientDataField("ph", xvcallingNumber.Trim, "lstdtcll", Now().ToString("yyyyMMdd"))

            ' Clearing this status happens only after the last-call date was written; an exception
            ' before it leaves the status unchanged.
            EvviTixVariables.varStrStatusUserAccionFromDialerAuto = "" 'Tomado la reuuesta

        Catch ex19 As Exception
            ' Errors are logged with code 340006 and are not raised to the caller.
            UpdateLog("Error 340006 " & ex19.Message, CurDir.Trim & "\Logfile.txt")
        End Try
        'ok 11 04 2016
    End Sub

End Class
