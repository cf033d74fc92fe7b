' Looks up the default routing extension for a skill-set menu, keeps per-hostname station rows
' (busy flag, keep-alive off, registration) and upserts a store location record. Each method
' branches on m_gvintWorkingDatabaseType_SQLServer_Access: the value 1 selects ODBC calls to
' stored procedures, and any other value selects OLE DB text SQL against dtLmSttn70101 or
' dtAcaMnu55101. The methods share the form's connection objects and the sqlString field. Each
' method opens and closes its connection around a single command. Failures are logged through
' WriteLogFilesACD or shown in a message box and are not rethrown, so callers see no exception.
Option Strict Off
Option Explicit On

Imports System.Math
Imports System.Data
Imports System.Data.Odbc
Imports System.Data.OleDb
Imports System.Array
Imports System.Web
Imports System.Net.Dns
Imports Microsoft.DirectX.AudioVideoPlayback
Imports System.Text.UTF8Encoding
Imports System.Xml.Serialization
Imports System.Drawing.Printing
Imports NAudio.Wave
Imports System.Data.Common

Partial Public Class frmLanneRo
	Inherits System.Windows.Forms.Form
	
	''' <summary>
	''' Writes its answer to vstrDefaultAcdSkillSetCallRoutingExt, which is cleared first, so any
	''' failed or empty lookup leaves an empty string. In mode 1 the cached
	''' dtAcaMnu55101QueueList_DT is searched first, and the stored procedure is called only when
	''' the cache has no matching row.
	''' </summary>
	Private Sub FindSkillSetMenuDefault(ByVal skillMenu As String)
		Dim SqlStringSQl As String = ""
		Dim sqlReaderSql As Odbc.OdbcDataReader
		Dim OledbReaderOle As OleDb.OleDbDataReader
		Dim sqlSstring As String = ""
		vstrDefaultAcdSkillSetCallRoutingExt = ""
		Dim sqlQuerysql As OdbcCommand
		Dim sqloleQueryOle As OleDbCommand
		' Step marker appended to the message boxes, so the number shown tells which stage failed:
		' 3 during Select, 4 after it, and 7 or 8 inside the row loop.
		Dim sngVarBreakTime As Integer = 0
		
		Try
			If m_gvintWorkingDatabaseType_SQLServer_Access = 1 Then
				Dim iFoundRecord As Boolean = False
				Dim dataRowFound As DataRow()
				Dim idxRowFound As Integer = 0
				sngVarBreakTime = 3
				Try
					' DataTable.Select takes a filter expression string, so single quotes are
					' doubled: a menu named O'Neil becomes the literal 'O''Neil'.
					dataRowFound = dtAcaMnu55101QueueList_DT.Select("MnuNm = '" & skillMenu.Trim().Replace("'", "''") & "'")
					sngVarBreakTime = 4
					If Not dataRowFound Is Nothing Then
						Try
							For idxRowFound = 0 To dataRowFound.Length - 1
								sngVarBreakTime = 7
								' The first row with a non-empty MnuNm counts as found even when
								' its ExtNo is empty, and in that case the stored procedure is
								' skipped.
								If Not String.IsNullOrEmpty(dataRowFound(idxRowFound)("MnuNm").ToString()) Then
									sngVarBreakTime = 8
									If Not String.IsNullOrEmpty(dataRowFound(idxRowFound)("ExtNo").ToString()) Then
										vstrDefaultAcdSkillSetCallRoutingExt = dataRowFound(idxRowFound)("ExtNo").ToString().Trim()
									Else
										vstrDefaultAcdSkillSetCallRoutingExt = ""
									End If
									iFoundRecord = True
								End If
								If (iFoundRecord) Then
									Exit For
								End If
							Next
						Catch exDataTableCounterException As Exception
							MsgBox("Error #515122, " & Err.Description & ". Please contact your system manager. " & sngVarBreakTime)
						End Try
					End If
				Catch exFindDataTableField As Exception
					MsgBox("Error #515222, " & Err.Description & ". Please contact your system manager. " & sngVarBreakTime)
				End Try
				
				' Also reached when Select threw, because iFoundRecord is then still False.
				If Not iFoundRecord Then
					SqlStringSQl = "{call spGetSQLACDMnu55101 (?)}"
					sqlQuerysql = New OdbcCommand(SqlStringSQl, sqlConncnConEvviTix)
					sqlQuerysql.CommandType = CommandType.StoredProcedure
					Try
						' If the parameter cannot be bound, the method returns with the extension
						' still empty.
						sqlQuerysql.Parameters.Add("@MnuNm", OdbcType.NVarChar, 60).Value = skillMenu.Trim()
					Catch ex As Exception
						sqlQuerysql.Dispose()
						Exit Sub
					End Try
					Try
						sqlConncnConEvviTix.Open()
						sqlReaderSql = sqlQuerysql.ExecuteReader()
						sngVarBreakTime = 4
						If sqlReaderSql.HasRows Then
							sngVarBreakTime = 9
							' Each row read overwrites the result, so here the last row's ExtNo
							' wins, whereas the cache branch keeps the first match.
							Do While sqlReaderSql.Read()
								If Not String.IsNullOrEmpty(sqlReaderSql("ExtNo").ToString()) Then
									vstrDefaultAcdSkillSetCallRoutingExt = sqlReaderSql("ExtNo").ToString().Trim()
								Else
									vstrDefaultAcdSkillSetCallRoutingExt = ""
								End If
							Loop
						End If
						sqlConncnConEvviTix.Close()
					Catch ex As Exception
						' Read errors only close the connection, and the result keeps whatever the
						' rows read so far assigned.
						sqlConncnConEvviTix.Close()
					End Try
				End If
			Else
				' OLE DB binds the ? placeholders by position, so the single parameter added below
				' fills MnuNm.
				sqlSstring = "select MnuNm,ExtNo from dtAcaMnu55101 where MnuNm = ?  order by MnuNm"
				Try
					' Replaces the shared OledbConnEvviTix1 with a fresh connection on every call.
					' Other methods in this class reuse that field.
					OledbConnEvviTix1 = New OleDbConnection(gStrConnectionStringDB1)
				Catch ex As Exception
					WriteLogFilesACD("logAcd.log", "Error 1002, Setting activation key. Please Contact your system manager." & Err.Description)
				End Try
				sqloleQueryOle = New OleDb.OleDbCommand(sqlSstring, OledbConnEvviTix1)
				sqloleQueryOle.CommandType = CommandType.Text
				sqloleQueryOle.Parameters.AddWithValue("@MnuNm", skillMenu.Trim())
				Try
					OledbConnEvviTix1.Open()
					OledbReaderOle = sqloleQueryOle.ExecuteReader()
					sngVarBreakTime = 4
					If OledbReaderOle.HasRows Then
						sngVarBreakTime = 9
						Do While OledbReaderOle.Read()
							If Not String.IsNullOrEmpty(OledbReaderOle("ExtNo").ToString()) Then
								vstrDefaultAcdSkillSetCallRoutingExt = OledbReaderOle("ExtNo").ToString().Trim()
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
	''' Sets the busy flag of the station row that matches the trimmed hostname. Mode 1 passes the
	''' hostname and the flag to a stored procedure, and the other mode runs a direct UPDATE.
	''' </summary>
	Public Sub UpdateKeepAliveHostnameAgent(ByVal ukhHostname As String, ByVal ukBusy As Boolean)
		Dim sqlQuerysql As OdbcCommand
		Dim sqloleQueryOle As OleDbCommand
		
		Try
			If m_gvintWorkingDatabaseType_SQLServer_Access = 1 Then
				' sqlString is a shared field, and each method here overwrites it before building
				' its command.
				sqlString = "{call spUpdateSQLAgentsttsSttn70101ForAcdKeepAliveOn (?,?)}"
				sqlQuerysql = New Odbc.OdbcCommand(sqlString, sqlConnEvviTixOdbc)
				Try
					sqlQuerysql.Parameters.Add(New Odbc.OdbcParameter("@hstnm", OdbcType.NText, 60))
					sqlQuerysql.Parameters("@hstnm").Value = ukhHostname.Trim()
					sqlQuerysql.Parameters.Add(New Odbc.OdbcParameter("@bsy", SqlDbType.Bit))
					sqlQuerysql.Parameters("@bsy").Value = ukBusy
				Catch ex As Exception
					' A binding failure is logged, but execution is still attempted with whatever
					' parameters were added.
					WriteLogFilesACD("logsec.log", "Error 1002, Trying to read licensed key. Please Contact your system manager." & ex.Message.ToString)
				End Try
			
				Try
					sqlConnEvviTixOdbc.Open()
					sqlQuerysql.ExecuteNonQuery()
					sqlConnEvviTixOdbc.Close()
				Catch ex As Exception
					WriteLogFilesACD("logsec.log", "Error 1002, Setting activation key. Please Contact your system manager." & ex.Message.ToString)
				End Try
			Else
				' The Boolean is concatenated as text, giving for example "set bsy = True". Only
				' the hostname is a bound parameter.
				sqlString = "Update dtLmSttn70101 set bsy = " & ukBusy & " where hstnm = ?"
				
				' Uses OledbConnEvviTix1 as it currently stands, so that field must already hold a
				' connection, for example one created by FindSkillSetMenuDefault or
				' SetearStationHostName.
				sqloleQueryOle = New OleDb.OleDbCommand(sqlString, OledbConnEvviTix1)
				sqloleQueryOle.CommandType = CommandType.Text
				sqloleQueryOle.Parameters.AddWithValue("@hstnm", ukhHostname.Trim())
				Try
					OledbConnEvviTix1.Open()
					sqloleQueryOle.ExecuteNonQuery()
					OledbConnEvviTix1.Close()
				Catch ex As Exception
					WriteLogFilesACD("logerr2.log", "Error 1002, Trying to read licensed key. Please Contact your system manager." & ex.Message.ToString)
					' On failure the connection is closed and the command disposed. The outer
					' Catch discards any other exception without logging.
					OledbConnEvviTix1.Close()
					sqloleQueryOle.Dispose()
				End Try
			End If
		Catch ex As Exception
		End Try
	End Sub
	''' <summary>
	''' Turns keep-alive off for the station row that matches the trimmed hostname. The OLE DB
	''' branch sets kpalve to 0, and mode 1 delegates to a stored procedure.
	''' </summary>
	Public Sub UpdateKeepAliveHostnameAgentOff(ByVal ukhHostname As String)
		Dim sqlQuerysql As OdbcCommand
		Dim sqloleQueryOle As OleDbCommand
		
		Try
			If m_gvintWorkingDatabaseType_SQLServer_Access = 1 Then
				
				sqlString = "{call spUpdateSQLAgentsttsSttn70101ForAcdKeepAliveOffR1 (?)}"
				sqlQuerysql = New Odbc.OdbcCommand(sqlString, sqlConnEvviTixOdbc)
				Try
					sqlQuerysql.Parameters.Add(New Odbc.OdbcParameter("@hstnm", OdbcType.NText, 60))
					sqlQuerysql.Parameters("@hstnm").Value = ukhHostname.Trim()
				Catch ex As Exception
					WriteLogFilesACD("logsec.log", "Error 1002, Trying to read licensed key. Please Contact your system manager." & ex.Message.ToString)
				End Try
				
				Try
					sqlConnEvviTixOdbc.Open()
					sqlQuerysql.ExecuteNonQuery()
					sqlConnEvviTixOdbc.Close()
				Catch ex As Exception
					WriteLogFilesACD("logsec.log", "Error 1002, Setting activation key. Please Contact your system manager." & ex.Message.ToString)
				End Try
			Else
				' Only the hostname is bound, so the ? maps to hstnm.
				sqlString = "Update dtLmSttn70101 set kpalve = 0 where hstnm = ?"
				
				sqloleQueryOle = New OleDb.OleDbCommand(sqlString, OledbConnEvviTix1)
				sqloleQueryOle.CommandType = CommandType.Text
				sqloleQueryOle.Parameters.AddWithValue("@hstnm", ukhHostname.Trim())
				Try
					OledbConnEvviTix1.Open()
					sqloleQueryOle.ExecuteNonQuery()
					OledbConnEvviTix1.Close()
				Catch ex As Exception
					WriteLogFilesACD("logerr2.log", "Error 1002, Trying to read licensed key. Please Contact your system manager." & ex.Message.ToString)
					OledbConnEvviTix1.Close()
					sqloleQueryOle.Dispose()
				End Try
			End If
		Catch ex As Exception
		End Try
	End Sub
	''' <summary>
	''' Registers or refreshes the station row keyed by varStrStationHostNameMonitoring. It first
	''' checks whether that hostname exists, then runs an update or an insert. Nothing happens when
	''' the hostname is blank.
	''' </summary>
	Public Sub SetearStationHostName(ByVal sshStation As String, ByVal sshAgentName As String)
		Dim sqlQuerysql As OdbcCommand
		If varStrStationHostNameMonitoring.Trim() <> "" Then
			Dim llgroupMenuCodeFound As Long = -1
			' The queue id comes from the module global when it is positive. Otherwise it is
			' looked up by the selected ACD group name.
			llgroupMenuCodeFound = m_gvlngACDSelectedIdQueue
			If llgroupMenuCodeFound <= 0 Then
				llgroupMenuCodeFound = FindSkillMenuQueueID(varDialerAcdGroupSelected.Trim())
			End If
			
			Try
				' Station and campaign ids follow the same pattern: the global value is used when
				' positive, else a lookup by name. Lookup exceptions are discarded and the
				' previous values are left in place.
				m_vlngStationUniqueID = ModuloVariables.m_gvlngStationUniqueID
				If m_vlngStationUniqueID <= 0 Then
					m_vlngStationUniqueID = GetStationUniqueID(varStationOnSales.Trim())
				End If
				m_vlngCampaignUniqueID = ModuloVariables.m_gvlngCampaignUniqueID
				If m_vlngCampaignUniqueID <= 0 Then
					m_vlngCampaignUniqueID = GetCampaignUniqueID(gvarDialerCampaignSelected.Trim())
				End If
			Catch ex As Exception
			End Try
			
			Dim vlbFoundStationHostname As Boolean = False
			Dim agentExtension As String = ""
			' A numeric login id is used as is. Otherwise a non-empty numeric display name is
			' used, and failing that the login id. Login "jdoe" with display "2041" gives "2041",
			' and login "2041" gives "2041" whatever the display name is.
			If Not IsNumeric(vstrVoIpSipLoginUserId.Trim()) Then
				If vstrVoIpSipDisplayNameAsExtension.Trim() <> "" And IsNumeric(vstrVoIpSipDisplayNameAsExtension.Trim()) Then
					agentExtension = vstrVoIpSipDisplayNameAsExtension.Trim()
				Else
					agentExtension = vstrVoIpSipLoginUserId.Trim()
				End If
			Else
				agentExtension = vstrVoIpSipLoginUserId.Trim()
			End If
			
			If m_gvintWorkingDatabaseType_SQLServer_Access = 1 Then
				sqlString = "{call spGetSQLSttnHstnmdtLmSttn70101 (?)}"
				sqlQuerysql = New Odbc.OdbcCommand(sqlString, sqlConnEvviTixOdbc)
				sqlQuerysql.CommandType = CommandType.StoredProcedure
				Try
					sqlQuerysql.Parameters.Add("@hstnm", OdbcType.NVarChar, 80).Value = varStrStationHostNameMonitoring.Trim()
				Catch ex As Exception
					WriteLogFilesACD("logsec.log", "Error 3001, Creating parameter verify licensed. Please Contact your system manager." & ex.Message.ToString)
					sqlConnEvviTixOdbc.Close()
					Exit Sub
				End Try
				Try
					sqlConnEvviTixOdbc.Open()
					Dim sqlReadersql As Odbc.OdbcDataReader = sqlQuerysql.ExecuteReader()
					' Existence is decided only by HasRows. The reader is not read, and closing
					' the connection below ends it.
					If sqlReadersql.HasRows Then
						vlbFoundStationHostname = True
					Else
						vlbFoundStationHostname = False
					End If
				Catch ex As Exception
					WriteLogFilesACD("logsec.log", "Error 1002, Trying to read licensed key. Please Contact your system manager." & ex.Message.ToString)
					sqlConnEvviTixOdbc.Close()
					sqlQuerysql.Dispose()
					Exit Sub
				End Try
				sqlQuerysql.Dispose()
				sqlConnEvviTixOdbc.Close()
				' The update and insert procedures take the same twelve parameters in the same
				' order, so a single binding block serves both.
				If vlbFoundStationHostname Then
					sqlString = "{call spUpdateSQLSttnHstnmdtLmSttn70101R2 (?,?,?,?,?,?,?,?,?,?,?,?)}"
				Else
					sqlString = "{call spInsertSQLSttnHstnmdtLmSttn70101R2 (?,?,?,?,?,?,?,?,?,?,?,?)}"
				End If
				sqlQuerysql = New OdbcCommand(sqlString, sqlConnEvviTixOdbc)
				Try
					sqlQuerysql.Parameters.Add(New Odbc.OdbcParameter("@hstnm", OdbcType.NText, 80))
					sqlQuerysql.Parameters("@hstnm").Value = varStrStationHostNameMonitoring.Trim()
					sqlQuerysql.Parameters.Add(New Odbc.OdbcParameter("@slsmId", OdbcType.NText, 6))
					sqlQuerysql.Parameters("@slsmId").Value = varSalesmanId.Trim()
					sqlQuerysql.Parameters.Add(New Odbc.OdbcParameter("@dt", OdbcType.NText, 8))
					' The date is sent as an eight-character yyyyMMdd string and the time as
					' 24-hour HH:mm:ss.
					sqlQuerysql.Parameters("@dt").Value = Now().ToString("yyyyMMdd")
					sqlQuerysql.Parameters.Add(New Odbc.OdbcParameter("@tM", OdbcType.NText, 8))
					sqlQuerysql.Parameters("@tM").Value = Now().ToString("HH:mm:ss")
					sqlQuerysql.Parameters.Add(New Odbc.OdbcParameter("@IpAddr", OdbcType.NText, 40))
					sqlQuerysql.Parameters("@IpAddr").Value = vstrLocalIpAddressHostName.Trim()
					sqlQuerysql.Parameters.Add(New Odbc.OdbcParameter("@MnPort", OdbcType.NText, 10))
					sqlQuerysql.Parameters("@MnPort").Value = m_gintInitListenerPort.ToString().Trim()
					sqlQuerysql.Parameters.Add(New Odbc.OdbcParameter("@MnIpAddr", OdbcType.NText, 40))
					sqlQuerysql.Parameters("@MnIpAddr").Value = m_gintInitListenerPort.ToString().Trim()
					sqlQuerysql.Parameters.Add(New Odbc.OdbcParameter("@usrExt", OdbcType.NText, 20))
					sqlQuerysql.Parameters("@usrExt").Value = agentExtension.Trim()
					sqlQuerysql.Parameters.Add(New Odbc.OdbcParameter("@usrtp", OdbcType.NText, 60))
					sqlQuerysql.Parameters("@usrtp").Value = m_varStrUserTypeLoginccd.Trim()
					sqlQuerysql.Parameters.Add(New Odbc.OdbcParameter("@idSttn", SqlDbType.BigInt))
					sqlQuerysql.Parameters("@idSttn").Value = m_vlngStationUniqueID
					sqlQuerysql.Parameters.Add(New Odbc.OdbcParameter("@idCmpgn", SqlDbType.BigInt))
					sqlQuerysql.Parameters("@idCmpgn").Value = m_vlngCampaignUniqueID
					sqlQuerysql.Parameters.Add(New Odbc.OdbcParameter("@idQgrp", SqlDbType.BigInt))
					sqlQuerysql.Parameters("@idQgrp").Value = llgroupMenuCodeFound
				Catch ex As Exception
					WriteLogFilesACD("logsec.log", "Error 1002, Trying to read licensed key. Please Contact your system manager." & ex.Message.ToString)
				End Try
				
				Try
					sqlConnEvviTixOdbc.Open()
					sqlQuerysql.ExecuteNonQuery()
					sqlConnEvviTixOdbc.Close()
				Catch ex As Exception
					WriteLogFilesACD("logsec.log", "Error 1002, Setting activation key. Please Contact your system manager." & ex.Message.ToString)
				End Try
			Else
				' The OLE DB branch checks existence with a SELECT on the hostname, using a
				' connection rebuilt from gStrConnectionStringDB1.
				sqlString = "Select * from dtLmSttn70101 Where hstnm = ?"
				Try
					OledbConnEvviTix1 = New OleDbConnection(gStrConnectionStringDB1)
				Catch ex As Exception
					WriteLogFilesACD("logAcd.log", "Error 1002, Setting activation key. Please Contact your system manager." & Err.Description)
				End Try
				Dim sqloleQueryOle1 As New OleDbCommand(sqlString, OledbConnEvviTix1)
				sqloleQueryOle1.CommandType = CommandType.Text
				sqloleQueryOle1.Parameters.AddWithValue("@hstnm", varStrStationHostNameMonitoring.Trim())
				
				Try
					OledbConnEvviTix1.Open()
					Dim dataReadersql As OleDbDataReader = sqloleQueryOle1.ExecuteReader()
					If dataReadersql.HasRows Then
						vlbFoundStationHostname = True
					Else
						vlbFoundStationHostname = False
					End If
				Catch ex As Exception
					WriteLogFilesACD("logerr2.log", "Error 1002, Trying to read licensed key. Please Contact your system manager." & ex.Message.ToString)
					OledbConnEvviTix1.Close()
					sqloleQueryOle1.Dispose()
					Exit Sub
				End Try
				sqloleQueryOle1.Dispose()
				OledbConnEvviTix1.Close()
				
				If vlbFoundStationHostname Then
					' The update changes only the agent name and IP address, blanks mnIpAddr and
					' sets GrpNm to the campaign. The insert embeds the date as MM/dd/yyyy and the
					' time as literals in the SQL text.
					sqlString = "Update dtLmSttn70101 set slsmn = ?, IpAddr = ?, mnIpAddr = '', GrpNm = ? where hstnm = ?"
				Else
					sqlString = "Insert into dtLmSttn70101 (cab , hstnm,slsmid, slsmn, dt, tM, IpAddr,MnPort,MnIpAddr,usrExt,GrpNm,usrtp ) values (?,?,?,?,'" & Now().ToString("MM/dd/yyyy") & "','" & Now().ToString("HH:mm:ss") & "',?,'" & m_gintInitListenerPort.ToString().Trim() & "','" & m_gintInitListenerPort.ToString().Trim() & "',?,?,?)"
				End If
				Dim sqloleQuery As New OleDbCommand(sqlString, OledbConnEvviTix1)
				sqloleQuery.CommandType = CommandType.Text
				' Parameters must be added in the order of the ? placeholders of the chosen
				' statement, because OLE DB ignores the names.
				If vlbFoundStationHostname Then
					sqloleQuery.Parameters.AddWithValue("@slsmn", sshAgentName.Trim())
					sqloleQuery.Parameters.AddWithValue("@IpAddr", vstrLocalIpAddressHostName.Trim())
					sqloleQuery.Parameters.AddWithValue("@GrpNm", gvarDialerCampaignSelected.Trim())
					sqloleQuery.Parameters.AddWithValue("@hstnm", varStrStationHostNameMonitoring.Trim())
				Else
					sqloleQuery.Parameters.AddWithValue("@cab", Trim(sshStation))
					sqloleQuery.Parameters.AddWithValue("@hstnm", varStrStationHostNameMonitoring.Trim())
					sqloleQuery.Parameters.AddWithValue("@slsmid", varSalesmanId.Trim())
					sqloleQuery.Parameters.AddWithValue("@slsmn", Trim(sshAgentName))
					sqloleQuery.Parameters.AddWithValue("@IpAddr", Trim(vstrLocalIpAddressHostName))
					' The insert stores vstrVoIpSipLoginUserId directly, not the agentExtension
					' chosen above.
					sqloleQuery.Parameters.AddWithValue("@usrExt", vstrVoIpSipLoginUserId.Trim())
					sqloleQuery.Parameters.AddWithValue("@GrpNm", gvarDialerCampaignSelected.Trim())
					sqloleQuery.Parameters.AddWithValue("@usrtp", m_varStrUserTypeLoginccd.Trim())
				End If
				
				Try
					OledbConnEvviTix1.Open()
					sqloleQuery.ExecuteNonQuery()
					OledbConnEvviTix1.Close()
				Catch ex As Exception
					WriteLogFilesACD("logerr2.log", "Error 1002, Trying to read licensed key. Please Contact your system manager." & ex.Message.ToString)
					OledbConnEvviTix1.Close()
					sqloleQuery.Dispose()
				End Try
			End If
		End If
	End Sub
	''' <summary>
	''' Upserts a location record through sqlConncnConEvviTixOnlineMSA13, and only in mode 1. Any
	''' other database mode does nothing.
	''' </summary>
	Public Sub InsertStoreDBAzureOnline(ByVal sshLocationID As String, ByVal sshLocationName As String, ByVal sshcty As String, ByVal sshph As String, ByVal sshLocNo As Integer, ByVal sshliccde As String, ByVal sshpwdcde As String, ByVal sshrdyTm As Integer, ByVal sshMrchntid As String, ByVal sshMrchntNo As String, ByVal sshGrpMnuDf As String, ByVal sshMnuID As String, ByVal sshPrdID As String, ByVal sshGeocode As String, ByVal sshGgApiKey As String, ByVal sshCodeID As Integer, ByVal pTypeMultiCpny As Integer, ByVal pCpnyID As Integer)
		
		' The existence check receives pTypeMultiCpny before the remap below, so a 0 is passed to
		' it unchanged.
		Dim vlbFoundLocation As Boolean = FindStoreInOrderDBAzureOline(sshLocationID.Trim(), pTypeMultiCpny, pCpnyID)
		' After this remap both 0 and 1 add @CpnyID as the seventeenth parameter, and any other
		' value leaves it off.
		If pTypeMultiCpny = 0 Then
			pTypeMultiCpny = 1
		End If
		
		Dim sqlQuerysql As OdbcCommand
		If m_gvintWorkingDatabaseType_SQLServer_Access = 1 Then
			If vlbFoundLocation Then
				sqlString = "{call SpUpdatedSQLTablesdtIvWhse15111v3 (?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?)}"
			Else
				sqlString = "{call SpInsertSQLTablesdtIvWhse15111v3 (?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?,?)}"
			End If
			sqlQuerysql = New OdbcCommand(sqlString, sqlConncnConEvviTixOnlineMSA13)
			sqlQuerysql.CommandType = CommandType.StoredProcedure
			Try
				sqlQuerysql.Parameters.Add("@rxcd", OdbcType.NVarChar, 20).Value = sshLocationID.Trim
				sqlQuerysql.Parameters.Add("@rxnm", OdbcType.NVarChar, 80).Value = sshLocationName.Trim
				sqlQuerysql.Parameters.Add("@cty", OdbcType.NVarChar, 60).Value = sshcty.Trim
				sqlQuerysql.Parameters.Add("@ph", OdbcType.NVarChar, 20).Value = sshph.Trim
				sqlQuerysql.Parameters.Add("@locno", OdbcType.Int).Value = sshLocNo
				sqlQuerysql.Parameters.Add("@liccde", OdbcType.NVarChar, 30).Value = sshliccde.Trim
				sqlQuerysql.Parameters.Add("@pwdcde", OdbcType.NVarChar, 30).Value = sshpwdcde.Trim
				sqlQuerysql.Parameters.Add("@rdyTm", OdbcType.Int).Value = sshrdyTm
				sqlQuerysql.Parameters.Add("@mrchntid", OdbcType.NVarChar, 12).Value = sshMrchntid.Trim
				sqlQuerysql.Parameters.Add("@mrchntNo", OdbcType.NVarChar, 12).Value = sshMrchntNo.Trim
				sqlQuerysql.Parameters.Add("@grpMnuDf", OdbcType.NVarChar, 30).Value = sshGrpMnuDf.Trim
				sqlQuerysql.Parameters.Add("@mnuID", OdbcType.NVarChar, 10).Value = sshMnuID.Trim
				sqlQuerysql.Parameters.Add("@PrdID", OdbcType.NVarChar, 10).Value = sshPrdID.Trim
				sqlQuerysql.Parameters.Add("@geocode", OdbcType.NVarChar, 80).Value = sshGeocode.Trim
				sqlQuerysql.Parameters.Add("@GgApiKey", OdbcType.NText).Value = sshGgApiKey.Trim
				sqlQuerysql.Parameters.Add("@codeID", OdbcType.Int).Value = sshCodeID
				' Only this flag decides whether the company id is sent. The other sixteen
				' parameters are bound in placeholder order.
				If pTypeMultiCpny = 1 Then
					sqlQuerysql.Parameters.Add("@CpnyID", OdbcType.Int).Value = pCpnyID
				End If
			Catch ex As Exception
				WriteLogFilesACD("logsec.log", "Error 3001, Creating parameter verify licensed. Please Contact your system manager." & ex.Message.ToString)
				' This Catch closes sqlConnEvviTixOdbc, not the connection the command was built
				' on, and then leaves the method.
				sqlConnEvviTixOdbc.Close()
				Exit Sub
			End Try
			Try
				sqlConncnConEvviTixOnlineMSA13.Open()
				' The procedure is run through ExecuteReader, but no rows are read, and closing
				' the connection ends the reader.
				Dim sqlReadersql As Odbc.OdbcDataReader = sqlQuerysql.ExecuteReader()
				sqlConncnConEvviTixOnlineMSA13.Close()
				sqlQuerysql.Dispose()
			Catch ex As Exception
				WriteLogFilesACD("logsec.log", "Error 1002, Trying to read licensed key. Please Contact your system manager." & ex.Message.ToString)
				sqlConncnConEvviTixOnlineMSA13.Close()
				sqlQuerysql.Dispose()
			End Try
		End If
	End Sub
End Class
