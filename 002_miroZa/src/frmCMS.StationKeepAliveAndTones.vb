' Records this workstation's agent session in the station table and keeps its busy flag current.
' It also looks up a skill-set menu's default routing extension, sets up mixer volumes and level
' meters, plays and stops the ring tone, and keeps per-line mute, conference and listen settings.
' Each database method picks its path from two shared mode flags: when both equal 1 it calls ODBC
' stored procedures on shared connections, otherwise it runs parameterized OLE DB text SQL. The
' database methods return nothing; their results reach callers through shared form fields, and
' their failures are mostly logged or swallowed. SetInitValuesforSoundControl must run before the
' volume setters because it opens hmixer and fills volCtrl and micCtrl, and the per-line check
' fields are a working copy that SetComboMuteLine loads from the per-line arrays and the fSetCheck
' methods write back.
Imports System.Data.OleDb.OleDbConnection
Imports System.Data.OleDb

Imports NAudio.Wave
Imports System.IO
Imports System.Runtime.InteropServices
Imports System.Net.Mail
Imports System.Media

Imports System.Object
Imports Microsoft.DirectX.AudioVideoPlayback

Imports System.Net.NetworkInformation

Imports System.Security.Cryptography

Partial Public Class frmCMS
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Finds the default routing extension for the named skill-set menu and leaves it in
    ''' vstrDefaultAcdSkillSetCallRoutingExt, which is the only way callers receive the result.
    ''' </summary>
    Private Sub FindSkillSetMenuDefault(ByVal skillMenu As String)
        Dim sqlString As String = ""
        Dim sqlcmdReadSkillSetMenuRecCount As Integer = 0

        Dim vlstrAcceptanceDropDownMenuName As String = ""

        ' Emptying the field first means a missing menu, an empty result or a failed query all
        ' leave it empty rather than holding the previous menu's extension.
        vstrDefaultAcdSkillSetCallRoutingExt = ""
        sqlcmdReadSkillSetMenuRecCount = 0
        Try

            If m_gvintWorkingStoreProc_SQLServer_Enabled = 1 And m_gvintWorkingDatabaseType_SQLServer_Access = 1 Then
                sqlString = "{call spGetSQLACDMnu55101 (?)}"
                Dim sqlcmdReadSkillSetMenu As New Odbc.OdbcCommand(sqlString, sqlConncnConEvviTix)
                Dim sqlsdrSkillSetMenu As Odbc.OdbcDataReader

                sqlcmdReadSkillSetMenu.CommandType = CommandType.StoredProcedure


                Try
                    ' If skillMenu is Nothing, Trim throws here, and this catch disposes the
                    ' command and leaves with the extension still empty, without writing to the
                    ' log.
                    sqlcmdReadSkillSetMenu.Parameters.Add("@MnuNm", Odbc.OdbcType.NVarChar, 60).Value = skillMenu.Trim()

                Catch ex As Exception
                    sqlcmdReadSkillSetMenu.Dispose()
                    Exit Sub
                End Try
                Try
                    sqlConncnConEvviTix.Open()

                    sqlsdrSkillSetMenu = sqlcmdReadSkillSetMenu.ExecuteReader()

                    ' The count only marks progress: 4 once the reader exists, 9 once it has rows.
                    sqlcmdReadSkillSetMenuRecCount = 4
                    If sqlsdrSkillSetMenu.HasRows Then
                        sqlcmdReadSkillSetMenuRecCount = 9

                        ' Every row overwrites the field, so with several matching rows the last
                        ' one read wins. A later row whose ExtNo is empty or DBNull (which
                        ' ToString turns into an empty string) clears an extension found earlier;
                        ' for example, rows "2001" then "" leave the field empty.
                        Do While sqlsdrSkillSetMenu.Read()
                            If Not String.IsNullOrEmpty(sqlsdrSkillSetMenu("ExtNo").ToString()) Then
                                vstrDefaultAcdSkillSetCallRoutingExt = sqlsdrSkillSetMenu("ExtNo").ToString().Trim()
                            Else
                                vstrDefaultAcdSkillSetCallRoutingExt = ""
                            End If
                        Loop
                    End If
                    ' Closing here and in the catch returns the shared ODBC connection to the
                    ' closed state, because the next caller opens it again and opening an already
                    ' open connection throws.
                    sqlConncnConEvviTix.Close()


                Catch ex As Exception
                    ' Failures on this path are not logged; only the empty extension shows them.
                    sqlConncnConEvviTix.Close()
                End Try
            Else
                ' Every returned row has the same MnuNm, so the ORDER BY does not fix which row is
                ' read last and therefore kept.
                sqlString = "select MnuNm,ExtNo from dtAcaMnu55101 where MnuNm = ?  order by MnuNm"


                Try
                    ' Each call replaces OledbConnEvviTix1 with a new connection object. The
                    ' keep-alive update later reuses whichever connection was set last.
                    OledbConnEvviTix1 = New System.Data.OleDb.OleDbConnection(gStrConnectionStringDB1)
                Catch ex As Exception
                    WriteLogFilesACD("logAcd.log", "Error 1002, Setting activation key. Please Contact your system manager." & Err.Description)
                End Try

                Dim oledbcmdReadSkillSetMenu As New System.Data.OleDb.OleDbCommand(sqlString, OledbConnEvviTix1)
                Dim dtrSkillSetMenu As System.Data.OleDb.OleDbDataReader

                oledbcmdReadSkillSetMenu.CommandType = CommandType.Text
                ' Unlike the ODBC path, this Trim is not inside an inner Try, so a Nothing menu
                ' name is caught by the outer handler and logged.
                oledbcmdReadSkillSetMenu.Parameters.AddWithValue("@MnuNm", skillMenu.Trim())


                Try
                    OledbConnEvviTix1.Open()

                    dtrSkillSetMenu = oledbcmdReadSkillSetMenu.ExecuteReader()

                    sqlcmdReadSkillSetMenuRecCount = 4
                    If dtrSkillSetMenu.HasRows Then
                        sqlcmdReadSkillSetMenuRecCount = 9

                        Do While dtrSkillSetMenu.Read()
                            If Not String.IsNullOrEmpty(dtrSkillSetMenu("ExtNo").ToString()) Then
                                vstrDefaultAcdSkillSetCallRoutingExt = dtrSkillSetMenu("ExtNo").ToString().Trim()
                            Else
                                vstrDefaultAcdSkillSetCallRoutingExt = ""
                            End If
                        Loop
                    End If

                    OledbConnEvviTix1.Close()

                Catch ex As Exception
                    OledbConnEvviTix1.Close()
                    WriteLogFilesACD("logAcd.log", "Error 1002, Setting activation key. Please Contact your system manager." & ex.Message.ToString)
                End Try
            End If

        Catch ex As Exception
            WriteLogFilesACD("logAcd.log", "Error 1002, Setting activation key. Please Contact your system manager." & ex.Message.ToString)
        End Try
    End Sub
    ''' <summary>
    ''' Sets the busy flag on the station row whose hstnm matches the trimmed host name. Anything
    ''' that escapes the inner handlers is swallowed by the empty outer catch, and the affected-row
    ''' count stays local, so callers cannot tell whether a row changed.
    ''' </summary>
    Public Sub UpdateKeepAliveHostnameAgent(ByVal ukhHostname As String, ByVal ukBusy As Boolean)
        Dim vlblnIsSelected As Boolean = False

        Dim vlstrdt As String = ""

        Dim CloudTime As String = ""

        Dim vllngdtLmSttn70101UniqueID As Integer = 0

        Dim vlstr13 As String = ""
        Dim vlstr72 As String = ""

        Dim result As Integer = 0
        Try

            If m_gvintWorkingStoreProc_SQLServer_Enabled = 1 And m_gvintWorkingDatabaseType_SQLServer_Access = 1 Then
                sqlString = "{call spUpdateSQLAgentsttsSttn70101ForAcdKeepAliveOn (?,?)}"
                Dim sqlCmdEnPof As New System.Data.Odbc.OdbcCommand(sqlString, sqlConnEvviTixOdbc)

                ' If adding a parameter fails, the error is logged but execution still goes on to
                ' run the command.
                Try
                    sqlCmdEnPof.Parameters.Add(New System.Data.Odbc.OdbcParameter("@hstnm", System.Data.Odbc.OdbcType.NText, 60))
                    sqlCmdEnPof.Parameters("@hstnm").Value = ukhHostname.Trim()

                    sqlCmdEnPof.Parameters.Add(New System.Data.Odbc.OdbcParameter("@bsy", System.Data.SqlDbType.Bit))
                    sqlCmdEnPof.Parameters("@bsy").Value = ukBusy

                Catch ex As Exception
                    WriteLogFilesACD("logsec.log", "Error 1002, Trying to read licensed key. Please Contact your system manager." & ex.Message.ToString)

                End Try
                Try
                    sqlConnEvviTixOdbc.Open()
                    result = sqlCmdEnPof.ExecuteNonQuery()
                    sqlConnEvviTixOdbc.Close()

                Catch ex As Exception
                    WriteLogFilesACD("logsec.log", "Error 1002, Setting activation key. Please Contact your system manager." & ex.Message.ToString)
                End Try
            Else

                ' OLE DB binds parameters by position, not by name. They must be added in
                ' placeholder order, bsy first and hstnm second. This branch does not create
                ' OledbConnEvviTix1, so it must already hold a connection built elsewhere.
                sqlString = "Update dtLmSttn70101 set bsy = ? where hstnm = ?"
                Dim comand As New OleDbCommand(sqlString, OledbConnEvviTix1)
                comand.CommandType = CommandType.Text
                comand.Parameters.AddWithValue("@bsy", ukBusy)
                comand.Parameters.AddWithValue("@hstnm", ukhHostname.Trim())
                ' We use a try/catch here because if the method throws an exception
                ' we want to close the connection here

                Dim result29016 As Integer = 0

                ' A zero result29016 means no station row has that host name; an UPDATE does not
                ' create the row, so SetearStationHostName must have registered it first.
                Try
                    OledbConnEvviTix1.Open()
                    result29016 = comand.ExecuteNonQuery()
                    OledbConnEvviTix1.Close()

                Catch ex As Exception
                    WriteLogFilesACD("logerr2.log", "Error 1002, Trying to read licensed key. Please Contact your system manager." & ex.Message.ToString)
                    OledbConnEvviTix1.Close()
                    comand.Dispose()

                End Try
            End If

        Catch ex As Exception
        End Try
    End Sub
    ''' <summary>
    ''' Registers or refreshes this station's row in dtLmSttn70101, keyed by
    ''' varStrStationHostNameMonitoring. It first checks whether a row with that host name exists,
    ''' then runs an update or an insert, and it writes nothing when the monitoring host name is
    ''' blank. sshStation and sshAgentName are used only on the OLE DB path; the stored procedures
    ''' take the agent from varSalesmanId and the station from m_vlngStationUniqueID.
    ''' </summary>
    Public Sub SetearStationHostName(ByVal sshStation As String, ByVal sshAgentName As String)
        If varStrStationHostNameMonitoring.Trim() = "" Then
            Exit Sub
        End If

        Dim SkillSetMenuQueueID As Long = -1

        ' The queue ID starts at -1 and takes whatever FindSkillMenuQueueID returns for the
        ' selected ACD group; it is sent as @idQgrp only on the stored-procedure path.
        SkillSetMenuQueueID = FindSkillMenuQueueID(varDialerAcdGroupSelected)
        Try

            ' A failure in either lookup is swallowed, leaving m_vlngStationUniqueID or
            ' m_vlngCampaignUniqueID at their earlier values, and those values are still sent to
            ' the stored procedure below.
            m_vlngStationUniqueID = GetStationUniqueID(varStationOnSales.Trim())
            m_vlngCampaignUniqueID = GetCampaignUniqueID(gvarDialerCampaignSelected.Trim())
        Catch ex As Exception
        End Try


        Dim vlblnIsSelected2 As Boolean = False
        Dim vlstrResult As String = ""
        Dim vlstrSqlString As String = ""
        Dim result As Integer = 0
        Dim sqlstring2 As String = ""
        Dim vlblnIsSelected As Boolean = False
        Dim sqlData29001 As Odbc.OdbcDataReader
        Dim vlstrdt29001 As String = ""
        Dim result11 As Integer
        Dim posicion29001 As Integer = 0

        If m_gvintWorkingStoreProc_SQLServer_Enabled = 1 And m_gvintWorkingDatabaseType_SQLServer_Access = 1 Then
            sqlString = "{call spGetSQLSttnHstnmdtLmSttn70101 (?)}"



            Dim sqlCmdEnPof29001 As New System.Data.Odbc.OdbcCommand(sqlString, sqlConnEvviTixOdbc)


            sqlCmdEnPof29001.CommandType = CommandType.StoredProcedure

            Try

                sqlCmdEnPof29001.Parameters.Add("@hstnm", Odbc.OdbcType.NVarChar, 80).Value = varStrStationHostNameMonitoring.Trim()

            Catch ex As Exception
                WriteLogFilesACD("logsec.log", "Error 3001, Creating parameter verify licensed. Please Contact your system manager." & ex.Message.ToString)
                sqlConnEvviTixOdbc.Close()

                Exit Sub
            End Try

            Try
                sqlConnEvviTixOdbc.Open()
                sqlData29001 = sqlCmdEnPof29001.ExecuteReader()
                posicion29001 = 3
                ' Only HasRows is read; this existence test alone chooses between the update and
                ' insert procedures.
                If sqlData29001.HasRows Then
                    vlblnIsSelected2 = True

                Else
                    vlblnIsSelected2 = False
                End If
            Catch ex As Exception
                WriteLogFilesACD("logsec.log", "Error 1002, Trying to read licensed key. Please Contact your system manager." & ex.Message.ToString)
                sqlConnEvviTixOdbc.Close()
                sqlCmdEnPof29001.Dispose()
                Exit Sub
            End Try
            ' The first command is disposed and the connection closed before the second command is
            ' built, so that command can open the connection again; the error path does the same
            ' cleanup before Exit Sub.
            sqlCmdEnPof29001.Dispose()

            sqlConnEvviTixOdbc.Close()
            If vlblnIsSelected2 Then
                ' Both procedures take twelve parameters in the same order, so one parameter list
                ' below serves either branch.
                sqlString = "{call spUpdateSQLSttnHstnmdtLmSttn70101R2 (?,?,?,?,?,?,?,?,?,?,?,?)}"
            Else
                sqlString = "{call spInsertSQLSttnHstnmdtLmSttn70101R2 (?,?,?,?,?,?,?,?,?,?,?,?)}"
            End If

            Dim sqlCmdEnPof0022 As New System.Data.Odbc.OdbcCommand(sqlString, sqlConnEvviTixOdbc)

            Try
                ' ODBC binds these to the ? placeholders by position, so the Add order must match
                ' the procedure's parameter order; the names only let the Value assignments below
                ' find each parameter.
                sqlCmdEnPof0022.Parameters.Add(New System.Data.Odbc.OdbcParameter("@hstnm", System.Data.Odbc.OdbcType.NText, 80))
                sqlCmdEnPof0022.Parameters.Add(New System.Data.Odbc.OdbcParameter("@slsmId", System.Data.Odbc.OdbcType.NText, 6))
                sqlCmdEnPof0022.Parameters.Add(New System.Data.Odbc.OdbcParameter("@dt", System.Data.Odbc.OdbcType.NText, 8))
                sqlCmdEnPof0022.Parameters.Add(New System.Data.Odbc.OdbcParameter("@tM", System.Data.Odbc.OdbcType.NText, 8))
                sqlCmdEnPof0022.Parameters.Add(New System.Data.Odbc.OdbcParameter("@IpAddr", System.Data.Odbc.OdbcType.NText, 40))
                sqlCmdEnPof0022.Parameters.Add(New System.Data.Odbc.OdbcParameter("@MnPort", System.Data.Odbc.OdbcType.NText, 10))
                sqlCmdEnPof0022.Parameters.Add(New System.Data.Odbc.OdbcParameter("@MnIpAddr", System.Data.Odbc.OdbcType.NText, 40))
                sqlCmdEnPof0022.Parameters.Add(New System.Data.Odbc.OdbcParameter("@usrExt", System.Data.Odbc.OdbcType.NText, 20))
                sqlCmdEnPof0022.Parameters.Add(New System.Data.Odbc.OdbcParameter("@usrtp", System.Data.Odbc.OdbcType.NText, 60))
                sqlCmdEnPof0022.Parameters.Add(New System.Data.Odbc.OdbcParameter("@idSttn", System.Data.SqlDbType.BigInt))
                sqlCmdEnPof0022.Parameters.Add(New System.Data.Odbc.OdbcParameter("@idCmpgn", System.Data.SqlDbType.BigInt))
                sqlCmdEnPof0022.Parameters.Add(New System.Data.Odbc.OdbcParameter("@idQgrp", System.Data.SqlDbType.BigInt))
                sqlCmdEnPof0022.Parameters("@hstnm").Value = varStrStationHostNameMonitoring.Trim()
                sqlCmdEnPof0022.Parameters("@slsmId").Value = varSalesmanId.Trim()
                ' @dt is an eight-digit year-month-day string and @tM a 24-hour time, both read
                ' from the local clock when the call runs.
                sqlCmdEnPof0022.Parameters("@dt").Value = Now.ToString("yyyyMMdd")
                sqlCmdEnPof0022.Parameters("@tM").Value = Now.ToString("HH:mm:ss")
                sqlCmdEnPof0022.Parameters("@IpAddr").Value = vstrLocalIpAddressHostName.Trim()
                sqlCmdEnPof0022.Parameters("@MnPort").Value = m_gintInitListenerPort.ToString().Trim()
                sqlCmdEnPof0022.Parameters("@MnIpAddr").Value = m_gintInitListenerPort.ToString().Trim()
                sqlCmdEnPof0022.Parameters("@usrExt").Value = vstrVoIpSipLoginUserId.Trim()
                sqlCmdEnPof0022.Parameters("@usrtp").Value = m_varStrUserTypeLoginccd.Trim()
                sqlCmdEnPof0022.Parameters("@idSttn").Value = m_vlngStationUniqueID

                sqlCmdEnPof0022.Parameters("@idCmpgn").Value = m_vlngCampaignUniqueID

                sqlCmdEnPof0022.Parameters("@idQgrp").Value = SkillSetMenuQueueID


            Catch ex As Exception
                WriteLogFilesACD("logsec.log", "Error 1002, Trying to read licensed key. Please Contact your system manager." & ex.Message.ToString)

            End Try
            ' If the parameter block above failed, this still runs with whatever values were set
            ' before the error.
            Try
                sqlConnEvviTixOdbc.Open()
                result11 = sqlCmdEnPof0022.ExecuteNonQuery()

                sqlConnEvviTixOdbc.Close()

            Catch ex As Exception
                WriteLogFilesACD("logsec.log", "Error 1002, Setting activation key. Please Contact your system manager." & ex.Message.ToString)
            End Try


        Else
            ' This is the same existence test as the stored-procedure path, run as text SQL on a
            ' newly built OLE DB connection.
            sqlString = "Select * from dtLmSttn70101 Where hstnm = ?"


            Try
                OledbConnEvviTix1 = New System.Data.OleDb.OleDbConnection(gStrConnectionStringDB1)
            Catch ex As Exception
                WriteLogFilesACD("logAcd.log", "Error 1002, Setting activation key. Please Contact your system manager." & Err.Description)
            End Try

            Dim comandoUpdateIniciar29001 As New OleDbCommand(sqlString, OledbConnEvviTix1)
            Dim drdatos As OleDbDataReader
            comandoUpdateIniciar29001.CommandType = CommandType.Text
            comandoUpdateIniciar29001.Parameters.AddWithValue("@hstnm", varStrStationHostNameMonitoring.Trim())
            Try

                OledbConnEvviTix1.Open()


                drdatos = comandoUpdateIniciar29001.ExecuteReader()
                posicion29001 = 3
                If drdatos.HasRows Then
                    vlblnIsSelected2 = True

                Else
                    vlblnIsSelected2 = False
                End If


            Catch ex As Exception
                WriteLogFilesACD("logerr2.log", "Error 1002, Trying to read licensed key. Please Contact your system manager." & ex.Message.ToString)
                OledbConnEvviTix1.Close()
                comandoUpdateIniciar29001.Dispose()
                Exit Sub
            End Try
            comandoUpdateIniciar29001.Dispose()

            OledbConnEvviTix1.Close()
            If vlblnIsSelected2 Then

                ' The update changes only the agent name, IP address, cleared mnIpAddr and group
                ' name; the date, time, port, extension and user type written at insert time stay
                ' as they were.
                sqlString = "Update dtLmSttn70101 set slsmn = ?, IpAddr = ?, mnIpAddr = '', GrpNm = ? where hstnm = ?"
            Else
                sqlString = "Insert into dtLmSttn70101 (cab , hstnm,slsmid, slsmn, dt, tM, IpAddr,MnPort,MnIpAddr,usrExt,GrpNm,usrtp ) " & _
                            "values (?,?,?,?,?,?,?,?,?,?,?,?)"
            End If


            Dim comand As New OleDbCommand(sqlString, OledbConnEvviTix1)
            comand.CommandType = CommandType.Text
            ' Values are added in placeholder order because OLE DB binds by position. hstnm is
            ' added last for the update, to match its WHERE clause, and second for the insert, to
            ' match the column list.
            If vlblnIsSelected2 Then
                comand.Parameters.AddWithValue("@slsmn", Trim(sshAgentName))
                comand.Parameters.AddWithValue("@IpAddr", Trim(vstrLocalIpAddressHostName))
                comand.Parameters.AddWithValue("@GrpNm", Trim(gvarDialerCampaignSelected))
                comand.Parameters.AddWithValue("@hstnm", Trim(varStrStationHostNameMonitoring))
            Else
                comand.Parameters.AddWithValue("@cab", Trim(sshStation))
                comand.Parameters.AddWithValue("@hstnm", Trim(varStrStationHostNameMonitoring))
                comand.Parameters.AddWithValue("@slsmid", varSalesmanId.Trim())
                comand.Parameters.AddWithValue("@slsmn", Trim(sshAgentName))
                ' This path stores the date as month/day/year with slashes, unlike the eight-digit
                ' year-month-day string the stored procedure receives, so rows written by the two
                ' paths hold different date formats.
                comand.Parameters.AddWithValue("@dt", Now.ToString("MM/dd/yyyy"))
                comand.Parameters.AddWithValue("@tM", Now.ToString("HH:mm:ss"))
                comand.Parameters.AddWithValue("@IpAddr", Trim(vstrLocalIpAddressHostName))
                comand.Parameters.AddWithValue("@MnPort", m_gintInitListenerPort.ToString().Trim())
                comand.Parameters.AddWithValue("@MnIpAddr", m_gintInitListenerPort.ToString().Trim())
                comand.Parameters.AddWithValue("@usrExt", vstrVoIpSipLoginUserId.Trim())
                ' GrpNm holds the selected campaign name, in both the update and the insert.
                comand.Parameters.AddWithValue("@GrpNm", gvarDialerCampaignSelected.Trim())
                comand.Parameters.AddWithValue("@usrtp", m_varStrUserTypeLoginccd.Trim())
            End If
            ' We use a try/catch here because if the method throws an exception
            ' we want to close the connection here

            Dim result29016 As Integer = 0
            Try
                OledbConnEvviTix1.Open()
                result29016 = comand.ExecuteNonQuery()
                OledbConnEvviTix1.Close()

            Catch ex As Exception
                WriteLogFilesACD("logerr2.log", "Error 1002, Trying to read licensed key. Please Contact your system manager." & ex.Message.ToString)

                OledbConnEvviTix1.Close()
                comand.Dispose()

            End Try
        End If
    End Sub
    ''' <summary>
    ''' Opens mixer device 0 into hmixer, finds the speaker and microphone volume controls, then
    ''' sets both sliders and pushes their values to the mixer. If MixerOpen returns nonzero, the
    ''' method exits before the sliders are touched.
    ''' </summary>
    Public Sub SetInitValuesforSoundControl()

        Dim rcGetVolume, VolSpk As Long
        Dim vlstrvolSpk As String
        Try
            vboolMixerOpened = True
            ' vboolMixerOpened is set true before the call and cleared only on a nonzero return;
            ' if MixerOpen throws, the empty catch leaves it true and the control lookups still
            ' run.
            rc = MixerOpen(hmixer, 0, 0, 0, 0)
            If rc <> 0 Then
                vboolMixerOpened = False
                Exit Sub
            End If

        Catch ex As Exception

        End Try


        'Modificar info. para el volume
        If vboolMixerOpened Then
            ' Each lookup fills its control variable for the volume setters; the speaker lookup's
            ' status in ok is replaced by the microphone's.
            ok = GetVolumeControl(hmixer, MIXERLINE_COMPONENTTYPE_DST_SPEAKERS, MIXERCONTROL_CONTROLTYPE_VOLUME, volCtrl)
            ok = GetVolumeControl(hmixer, MIXERLINE_COMPONENTTYPE_SRC_MICROPHONE, MIXERCONTROL_CONTROLTYPE_VOLUME, micCtrl)

        End If

        vlstrvolSpk = ""
        ' Keeps the last four hex digits, the low 16 bits, of the device-0 volume and converts
        ' them to a number through an "&h" literal. For example, VolSpk = &H8000FFFF gives "FFFF",
        ' then "&hFFFF", and CLng returns 65535; a value needing fewer digits, such as 255, passes
        ' through whole as "&hFF".
        rcGetVolume = waveOutGetVolume(0, VolSpk)
        vlstrvolSpk = "&h" & Strings.Right(Hex(VolSpk), 4)

        ' A vlongVolumenSpeakerDefaul of 0 means no default is configured; any other value is used
        ' for the speaker slider here and for the microphone slider below.
        If vlongVolumenSpeakerDefaul = 0 Then
            SliderSpkVol.Value = CLng(vlstrvolSpk)
        Else
            SliderSpkVol.Value = vlongVolumenSpeakerDefaul
        End If


        If vlongVolumenSpeakerDefaul = 0 Then
            ' Without a default, the microphone starts at 58% of its range: half the maximum plus
            ' 8%. With Maximum 100 this gives 50 + 8 = 58; with Maximum 65535 it gives 32767.5 +
            ' 5242.8, which CInt rounds to 37010.
            SliderMicVol.Value = CInt((SliderMicVol.Maximum / 2) + (SliderMicVol.Maximum * 0.08))
        Else
            SliderMicVol.Value = vlongVolumenSpeakerDefaul
        End If


        vstrval = SliderMicVol.Value

        ' The microphone level is applied before the speaker level, and both pass through the
        ' shared vstrval field as strings.
        SetVolumenMicrophone(vstrval)

        vstrval = SliderSpkVol.Value

        SetVolumenPlayControl(vstrval)

    End Sub
    ''' <summary>
    ''' PlaySound receives the file and flags unchanged; its return code stays in synctype and is
    ''' not passed back to the caller.
    ''' </summary>
    Public Sub Reproducir_WAV(ByVal Archivo As String, ByVal flags As Long)
        Dim synctype As Long


        synctype = PlaySound(Archivo, 0, flags)

    End Sub
    ''' <summary>
    ''' Sends the value through the shared vol field to the speaker control, so it depends on
    ''' SetInitValuesforSoundControl having filled hmixer and volCtrl first.
    ''' </summary>
    Public Sub SetVolumenPlayControl(ByVal svpValue As String)

        'Modificar info. para el volume
        vol = svpValue
        SetVolumeControl(hmixer, volCtrl, vol)

    End Sub
    ''' <summary>
    ''' Works like the speaker setter but targets micCtrl; both setters share vol, which keeps the
    ''' last value applied by either one.
    ''' </summary>
    Public Sub SetVolumenMicrophone(ByVal svmValue As String)

        'Modificar info. para el volume
        vol = svmValue
        SetVolumeControl(hmixer, micCtrl, vol)

    End Sub

    ''' <summary>
    ''' Runs on every ProgressTimer tick. It refreshes the speaker and microphone meters from vsuao,
    ''' applies any trackbar level queued through the two flags, and polls dialer status. Each
    ''' queued level is applied only once, because its flag is cleared before the value is written.
    ''' </summary>
    Private Sub ProgressTimer_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ProgressTimer.Tick
        SpkProgBar.Value = vsuao.GetSpkSoundLevel()
        MicProgBar.Value = vsuao.GetMicSoundLevel()

        If vboolSetTBLevelValue Then
            vboolSetTBLevelValue = False
            tbSpeaker.Value = vlngTbLevelValueToSet
            tbSpeaker.Refresh()
        End If

        If vboolMicSetTBLevelValue Then
            vboolMicSetTBLevelValue = False
            tbMicphone.Value = vlngMicTbLevelValueToSet
            tbMicphone.Refresh()
        End If

        ' While a predictive campaign runs, outbound status is checked on every tick. Otherwise a
        ' check runs only after vBoolchkStatusDialer is raised, and the flag is cleared so each
        ' request is served once; an inbound check runs only while FindAnyLineBusy reports a busy
        ' line.
        If vboolTimerStatusDialerEnabled Then
            If vgBoolPredictiveDialerCampaignStarted Then
                StatusDialerOutBoundVoIP()
            Else
                If vBoolchkStatusDialer Then
                    vBoolchkStatusDialer = False
                    If gmboolvarDialerOnOutBoundCall Then
                        StatusDialerOutBoundVoIP()
                    Else
                        If FindAnyLineBusy() Then
                            StatusDialerInboundVoIP()
                        End If
                    End If
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' Clears the campaign-script and transfer-message state. It then looks up any transfer note
    ''' stored for the number in cmbNumberToDial for this station, agent and SIP user, and shows the
    ''' note when one is found. varRestartTimerStopped is set true at the end even when the lookup
    ''' fails, because the empty catch falls through to it.
    ''' </summary>
    Public Sub StatusDialerInboundVoIP()
        Dim result29016 As Integer = 0

        vboolCampignScriptIsRunning = False
        vboolCallRunningCampignScriptStop = False
        vboolCallRunningCampignScriptPaused = False

        Try
            vboolDeleteCallTrnasferMessage = False
            vstrPhoneDeleteCallTrnasferMessage = ""
            vstrNoteDeleteCallTrnasferMessage = ""

            Dim varTransferCallInformationNote As String

            Dim vlstrAsteriskUserLo As String = ""

            ' Picks the SIP user name for the note lookup, and a numeric login ID is used as is.
            ' Otherwise, when the display-name-as-extension is non-empty and numeric, the custom
            ' display name is preferred if set, falling back to that extension; failing both, the
            ' non-numeric login ID is used. For example, login "agent7", display extension "204"
            ' and no custom name give "204".
            If IsNumeric(vstrVoIpSipLoginUserId.Trim()) = False Then
                If Not vstrVoIpSipDisplayNameAsExtension.Trim() = "" And IsNumeric(vstrVoIpSipDisplayNameAsExtension.Trim()) = True Then
                    If Not m_gstrLocalCustomVoIpSipDisplayName.Trim() = "" Then

                        vlstrAsteriskUserLo = m_gstrLocalCustomVoIpSipDisplayName.Trim()

                    Else

                        vlstrAsteriskUserLo = vstrVoIpSipDisplayNameAsExtension.Trim()
                    End If
                Else


                    vlstrAsteriskUserLo = vstrVoIpSipLoginUserId.Trim()

                End If
            Else

                vlstrAsteriskUserLo = vstrVoIpSipLoginUserId.Trim()
            End If

            varTransferCallInformationNote = FindIfExistCallTransferedNoteInfo(cmbNumberToDial.Text.Trim(), varStrStationHostNameMonitoring.Trim(), varSalesmanId.Trim(), vlstrAsteriskUserLo.Trim())
            If Not varTransferCallInformationNote.Trim() = "" Then
                ShowCallTransferNote(cmbNumberToDial.Text.Trim(), varTransferCallInformationNote.Trim())
            End If


        Catch ex As Exception
        End Try
        varRestartTimerStopped = True

    End Sub
    ''' <summary>
    ''' Each call replaces the label text, so only the latest status message is visible.
    ''' </summary>
    Private Sub AddToStatusLog(ByVal StatusLog As String)
        lblDisplayInfo.Text = StatusLog
    End Sub

    Private Sub ListIncomingCallIds_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub ComboIncomingCall_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)


    End Sub

    Private Sub Label15_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub
    ''' <summary>
    ''' Using the same line number for both sides is refused before vsuao is asked to join the
    ''' lines; a failed join is reported through ErrorMessages and nothing else changes.
    ''' </summary>
    Private Sub fBtnConsultTransfer(ByVal pctLineNoA As Integer, ByVal pctLineNoB As Integer)
        Dim vIntLineNoA As Integer = 0
        Dim vIntLineNoB As Integer = 0
        vIntLineNoA = pctLineNoA
        vIntLineNoB = pctLineNoB

        If vIntLineNoA = vIntLineNoB Then
            MessageBox.Show("Please select two different lines.")
            Exit Sub
        End If

        If Not vsuao.JoinTwoLine(vIntLineNoA, vIntLineNoB) Then
            ErrorMessages()
            Exit Sub
        End If

    End Sub
    'Info used for m_bPlayDialTone

    ' 
    ' Method: StartTone
    ' 
    Private Sub StartTone()
        Dim alarm As String = "ring.wav" ' path to audio file
        Dim flags As Long = 131083 ' Plays the sound file asynchronously and loops it
        ' winmm.dll is a Windows library: where it is missing the call throws and no tone plays,
        ' and the call handlers that ring or stop the tone go on.
        Try
            PlaySound(alarm, 0, flags)
        Catch ex As Exception
        End Try

    End Sub

    ' 
    ' Method: StopTone
    ' 
    Private Sub StopTone()
        Dim alarm As String = Nothing ' path to audio file
        Dim flags As Long = 0 ' this must be set to 0 to stop sounds
        Try
            PlaySound(alarm, 0, flags)
        Catch ex As Exception
        End Try

    End Sub

    ' 
    ' Method: StartDialTone
    ' 
    Private Sub StartDialTone()
        ' The tone plays only while the dial-tone flag is on, so the value fCheckPlayDialTone sets
        ' decides whether dialing is heard.
        If m_bPlayDialTone Then

            StartTone()
        End If

    End Sub

    ' 
    '  Method: StopDialTone
    ' 
    Private Sub StopDialTone()
        ' StopDialTone is gated by the same flag, so a tone started while the flag was on has to
        ' be stopped before the flag turns off.
        If m_bPlayDialTone Then

            StopTone()
        End If

    End Sub
    Private Sub fCheckPlayDialTone()

        ' If tone is currently playing, stop it
        If m_bPlayDialTone Then
            ' Stopping while the flag is still on ensures a looping tone does not keep playing
            ' after the flag turns off below, since StopDialTone would then no longer stop it.
            StopTone()

        End If


        ' The dial tone is enabled only when vboolVoIpSipCheckPlayDialTone is false, because the
        ' flag is set to its inverse.
        m_bPlayDialTone = Not vboolVoIpSipCheckPlayDialTone


    End Sub

    ''' <summary>
    ''' Copies the stored per-line settings for the given line into the check fields that the
    ''' fSetCheck methods read. A value of -1 means no line and leaves the check fields unchanged;
    ''' any other value must be a valid index into all six arrays.
    ''' </summary>
    Private Sub SetComboMuteLine(ByVal scmlLineNo As Integer)

        Dim vIntLineNo As Integer = 0
        vIntLineNo = scmlLineNo


        If vIntLineNo = -1 Then
            Exit Sub
        End If


        vboolVoIpSipCheckMuteLineMIC = m_arrayMuteLineMIC(vIntLineNo)
        vboolVoIpSipCheckMuteLineSPK = m_arrayMuteLineSPK(vIntLineNo)
        vboolVoIpSipCheckAllowListenConf = m_arrayAllowListenConf(vIntLineNo)
        vboolVoIpSipCheckAllowSpeakConf = m_arrayAllowSpeakConf(vIntLineNo)
        vboolVoIpSipCheckLeftSpkListen = m_arrayListenLeftSpk(vIntLineNo)
        vboolVoIpCheckRightSpkListen = m_arrayListenRightSpk(vIntLineNo)


    End Sub


    Private Sub fSetCheckMuteLineMIC(ByVal smlLineNo As Integer)
        Dim vIntLineNo As Integer = 0
        vIntLineNo = smlLineNo
        ' The array is updated only after vsuao accepts the mute change, so it keeps the last
        ' state the engine accepted; after a failure the check field and the array can differ.
        If Not vsuao.MuteLineMIC(vIntLineNo, vboolVoIpSipCheckMuteLineMIC) Then
            ErrorMessages()
            Exit Sub
        End If

        m_arrayMuteLineMIC(vIntLineNo) = vboolVoIpSipCheckMuteLineMIC

    End Sub

    Private Sub fSetCheckMuteLineSPK(ByVal scmlLineNo As Integer)
        Dim vIntLineNo As Integer = 0
        vIntLineNo = scmlLineNo
        ' As with the microphone, the speaker-mute array changes only when vsuao accepts the new
        ' state.
        If Not vsuao.MuteLineSPK(vIntLineNo, vboolVoIpSipCheckMuteLineSPK) Then
            ErrorMessages()
            Exit Sub
        End If

        m_arrayMuteLineSPK(vIntLineNo) = vboolVoIpSipCheckMuteLineSPK

    End Sub

    Private Sub fSetCheckAllowListenConf(ByVal slcLineNo As Integer)
        Dim vIntLineNo As Integer = 0
        vIntLineNo = slcLineNo


        ' Unlike the mute setters, this only records the setting; nothing is sent to vsuao here.
        m_arrayAllowListenConf(vIntLineNo) = vboolVoIpSipCheckAllowListenConf

    End Sub


    Private Sub fSetCheckAllowSpeakConf(ByVal scscLineNo As Integer)
        Dim vIntLineNo As Integer = 0
        vIntLineNo = scscLineNo


        m_arrayAllowSpeakConf(vIntLineNo) = vboolVoIpSipCheckAllowSpeakConf

    End Sub
    ''' <summary>
    ''' Maps the two listen flags to a channel code: 0 for left only, 1 for right only, and 2
    ''' otherwise, which covers both on and both off. For example, True with False gives 0, and
    ''' False with False gives 2.
    ''' </summary>
    Private Function SpkListenChannel(ByVal ListenLeft As Boolean, ByVal ListenRight As Boolean) As Short

        If (ListenLeft = True And ListenRight = False) Then
            SpkListenChannel = 0
        ElseIf (ListenLeft = False And ListenRight = True) Then
            SpkListenChannel = 1
        Else
            SpkListenChannel = 2 ' both
        End If
    End Function

    Private Sub fSetCheckLeftSpkListen(ByVal srpfLineNo As Integer)
        Dim vIntLineNo As Integer = 0
        vIntLineNo = srpfLineNo

        ' If both sides would be off, the right side is switched back on so at least one channel
        ' stays selected, and SpkListenChannel then returns 1. Only the left setting is stored in
        ' its array here.
        If vboolVoIpSipCheckLeftSpkListen = False And vboolVoIpCheckRightSpkListen = False Then
            vboolVoIpCheckRightSpkListen = True
        End If

        m_arrayListenLeftSpk(vIntLineNo) = vboolVoIpSipCheckLeftSpkListen
    End Sub

End Class
