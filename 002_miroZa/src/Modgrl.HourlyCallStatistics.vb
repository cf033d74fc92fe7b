' Checks whether a delivery-zone record or a same-day agent break-time record exists, and writes
' hourly call statistics. Each routine picks its data path from the shared database-type flag. A
' value of 1 sends a positional stored-procedure call through a module-level ODBC connection. Any
' other value runs a text command through an OleDb connection rebuilt from the shared connection
' string. Every routine opens its connection just before executing and closes it on both the
' success and failure paths. Exceptions are caught rather than passed to the caller, and are
' reported through a log file or a message box.
Option Strict Off
Option Explicit On
Imports System.Data.OleDb
Imports System.Data.SqlClient
Imports System.Data.Odbc
Imports Microsoft.Win32
Imports AxVAXSIPUSERAGENTOCXLib
Partial Module Modgrl
    ''' <summary>
    ''' Returns True when the lookup for the trimmed zone and branch, delivery code and company
    ''' yields at least one row. Only the presence of a row is checked; no column is read.
    ''' </summary>
    Public Function FindIfDeliveryZoneExist(ByVal bpnDeliveryZone As String, ByVal bpnBranchID As String, ByVal bpnDeliveryCodeID As Integer, ByVal bpnCompany As Integer) As Boolean
        Dim apintDbServerType As String = ""
        ' OK is set to progress markers (443, 4, 450) along the SQL Server path but is not read in
        ' this function.
        Dim OK As Integer = 0
        Dim strsql As String = ""
        Dim strsql2 As String = ""
        Dim rs As Odbc.OdbcDataReader
        Dim rs2 As OleDbDataReader
        ' Starts False, so any failure before a reader answers leaves the result as "no match".
        Dim rsExist As Boolean = False
        Try
            ' A flag value of 1 selects SQL Server through ODBC; every other value falls to the
            ' Access branch.
            If EvviTixVariables.m_gvintWorkingDatabaseType_SQLServer_Access = 1 Then '1 SQLServer
                OK = 443
                ' ODBC call escape syntax: the four ? markers are bound by position in the order
                ' the parameters are added below, not by the names given to them.
                strsql = "{call spGetSQLSpdtIvDlzn15112srcdznR5v2 (?,?,?,?)}"
                Dim command As New System.Data.Odbc.OdbcCommand(strsql, sqlConncnConEvviTix)
                Dim prm As Odbc.OdbcParameter
                command.CommandType = CommandType.StoredProcedure
                Try
                    ' Zone and branch are trimmed before binding, so leading and trailing spaces
                    ' never reach the procedure; 60 and 20 are the declared nvarchar sizes.
                    prm = command.Parameters.Add("@dzne", Odbc.OdbcType.NVarChar, 60)
                    prm.Value = CType(bpnDeliveryZone.Trim(), String)
                    prm = command.Parameters.Add("@rxcd", Odbc.OdbcType.NVarChar, 20)
                    prm.Value = CType(bpnBranchID.Trim(), String)

                    prm = command.Parameters.Add("@CodeID", Odbc.OdbcType.Int)
                    prm.Value = bpnDeliveryCodeID
                    prm = command.Parameters.Add("@CpnyID", Odbc.OdbcType.Int)
                    prm.Value = bpnCompany
                Catch ex As Exception
                    ' A failure while building parameters disposes the command and leaves before
                    ' the connection is touched.
                    command.Dispose()
                    Return ""
                End Try
                Try
                    ' If the shared connection is already open, Open throws, the catch closes it,
                    ' and the result stays False.
                    sqlConncnConEvviTix.Open()

                    rs = command.ExecuteReader()
                    OK = 4
                    ' HasRows is enough for an existence test, so the reader is never advanced.
                    If rs.HasRows Then
                        rsExist = True
                    Else
                        rsExist = False
                    End If
                    sqlConncnConEvviTix.Close()
                Catch ex As Exception
                    sqlConncnConEvviTix.Close()
                End Try
                OK = 450
            Else '0 AccessDB
                ' Zone and branch go in as positional OleDb parameters, while code and company are
                ' concatenated into the text; their Integer types keep those parts numeric.
                strsql2 = "Select * from dtIvDlzn15112 where dzne = ? and rxcd = ? and CodeID = " & bpnDeliveryCodeID & " and cpnyID = " & bpnCompany
                Try
                    ' A new connection replaces the module-level one on each call; if construction
                    ' throws, the previous instance is kept and used below.
                    OledbConnEvviTix1 = New OleDbConnection(EvviTixVariables.gStrConnectionStringDB1)
                Catch ex As Exception

                End Try
                Dim oleDBcommand1 As OleDb.OleDbCommand = New OleDb.OleDbCommand(strsql2, OledbConnEvviTix1)
                oleDBcommand1.CommandType = CommandType.Text
                ' OleDb binds by position and ignores these names, so the add order must match the
                ' ? order in the text: zone first, then branch.
                oleDBcommand1.Parameters.AddWithValue("@dzne", bpnDeliveryZone.Trim())
                oleDBcommand1.Parameters.AddWithValue("@rxcd", bpnBranchID.Trim())
                Try
                    OledbConnEvviTix1.Open()
                    rs2 = oleDBcommand1.ExecuteReader()
                    OK = 4
                    If rs2.HasRows Then
                        rsExist = True
                    Else
                        rsExist = False
                    End If
                    OledbConnEvviTix1.Close()
                    rs2.Close()
                Catch ex As Exception
                    OledbConnEvviTix1.Close()

                End Try
            End If
        Catch ex As Exception
            ' Outer failures are appended to Logfile.txt in the current working directory, so the
            ' file's location follows any change of that directory.
            UpdateLog("Error 640001 " & ex.Message, CurDir().Trim() + "\Logfile.txt")

        End Try
        Return rsExist
    End Function
    Public Function FindAgentBreakTimeExistValue(ByVal apiAgentId As String) As Boolean
        Dim OK As Integer = 0
        Dim strsql As String = ""
        Dim rs As Odbc.OdbcDataReader
        Dim rs2 As OleDbDataReader
        Dim strsql4 As String = ""
        Dim bTimeLeft As Long = 0
        Dim rsExist As Boolean = False
        Dim todayDate As String = ""
        strsql = ""
        strsql4 = ""
        ' The date is captured once before branching, so both paths test the same day even if the
        ' call runs across midnight.
        todayDate = Now.ToString("yyyyMMdd")
        Try
            If EvviTixVariables.m_gvintWorkingDatabaseType_SQLServer_Access = 1 Then '1 SQLServer
                OK = 443
                strsql = "{call spGetSQLTablesdtAgTmBk25120(?,?)}"
                Dim command As New System.Data.Odbc.OdbcCommand(strsql, sqlConncnConEvviTix6)
                Dim prm As Odbc.OdbcParameter
                command.CommandType = CommandType.StoredProcedure
                Try
                    ' Agent ids are declared as nvarchar(6) and bound first, matching the first ?
                    ' in the call text.
                    prm = command.Parameters.Add("@slsmid", Odbc.OdbcType.NVarChar, 6)
                    prm.Value = CType(apiAgentId.Trim(), String)
                    prm = command.Parameters.Add("@dt", Odbc.OdbcType.NVarChar, 8)
                    prm.Value = CType(todayDate.Trim(), String)
                Catch ex As Exception
                    ' Unlike the zone lookup, a setup failure here only shows a message and still
                    ' goes on to execute the command.
                    MsgBox("Error 4456302, " + Err.Description + ". Please contact your system manager. " + CStr(OK))
                End Try
                Try
                    sqlConncnConEvviTix6.Open()
                    rs = command.ExecuteReader()
                    OK = 4
                    If rs.HasRows Then
                        ' 9 marks that a row was found; OK is appended to every error message
                        ' below to show how far the routine got.
                        OK = 9
                        rsExist = True
                    Else
                        rsExist = False
                    End If
                    sqlConncnConEvviTix6.Close()
                Catch ex As Exception
                    sqlConncnConEvviTix6.Close()
                    MsgBox("Error 4456303, " + Err.Description + ". Please contact your system manager. " + CStr(OK))
                End Try
                OK = 450
            Else '0 AccessDB
                ' The date is embedded in the text as a literal while the agent id is bound
                ' positionally; rows are ordered, but only their existence is used.
                strsql4 = "select slsmid,slsmn,dt,tmlft from dtAgTmBk25120 Where slsmid = ? and convert(nvarchar(8),dt,112) = '" + todayDate + "' order by itmcd"
                Try
                    OledbConnEvviTix6 = New OleDbConnection(EvviTixVariables.gStrConnectionStringDB1)
                Catch ex As Exception
                    MsgBox("Error 4456304, " + Err.Description + ". Please contact your system manager. " + CStr(OK))
                End Try
                Dim oleDBcommand1a As OleDb.OleDbCommand = New OleDb.OleDbCommand(strsql4, OledbConnEvviTix6)
                oleDBcommand1a.CommandType = CommandType.Text
                oleDBcommand1a.Parameters.AddWithValue("@slsmid", apiAgentId.Trim())
                Try
                    OledbConnEvviTix6.Open()
                    rs2 = oleDBcommand1a.ExecuteReader()
                    OK = 4
                    If rs2.HasRows Then
                        OK = 9

                        rsExist = True
                    Else
                        rsExist = False
                    End If
                    OledbConnEvviTix6.Close()
                    rs2.Close()
                Catch ex As Exception
                    OledbConnEvviTix6.Close()
                    MsgBox("Error 4456305, " + Err.Description + ". Please contact your system manager. " + CStr(OK))
                End Try
            End If
        Catch ex As Exception
            MsgBox("Error 4456306, " + Err.Description + ". Please contact your system manager. " + CStr(OK))

        End Try
        Return rsExist
    End Function
    ''' <summary>
    ''' Sends one hourly statistics change for a queue, campaign, hour and date; pFieldSel tells the
    ''' stored procedure which field to change, and psrcStatus is not used.
    ''' </summary>
    Public Sub UpdateCallStatisticsByHours(ByVal pupdValue As String, ByVal pupdValue2 As String, ByVal pFieldSel As Integer, ByVal psrcStatus As String, ByVal pintHour As Integer, ByVal pQueueId As Long, ByVal pCpmgID As String, ByVal pDate As Date)
        Dim OK As Integer
        Dim strsql As String = ""
        Dim strsql2 As String = ""
        Try
            If EvviTixVariables.m_gvintWorkingDatabaseType_SQLServer_Access = 1 Then '1 SQLServer
                OK = 443
                strsql = "{call spUpdateSQLQulstdtSmCllH10210Flds (?, ?, ?, ?, ?, ?, ?, ?)}"
                Dim command As New System.Data.Odbc.OdbcCommand(strsql, sqlConncnConCallCenterDEx)
                Dim prm As Odbc.OdbcParameter
                command.CommandType = CommandType.StoredProcedure
                Dim updator As Long = 0
                ' Selectors 7, 9 and 10 carry text: the numeric slot is sent as 0 and pupdValue
                ' goes to the nvarchar(8) slot. For example, selector 3 with "12" sends 12 and "",
                ' while selector 9 with "08:30" sends 0 and "08:30".
                If pFieldSel = 7 Or pFieldSel = 9 Or pFieldSel = 10 Then
                    updator = 0
                Else
                    ' CLng on empty or non-numeric text throws here, outside the parameter Try, so
                    ' the outer catch logs it and nothing is sent.
                    updator = CLng(pupdValue.ToString().Trim())
                End If

                Try
                    prm = command.Parameters.Add("@ValueField", Odbc.OdbcType.BigInt)
                    prm.Value = updator
                    prm = command.Parameters.Add("@ValueField2", Odbc.OdbcType.BigInt)
                    ' pupdValue2 is converted for every selector and, unlike in the insert
                    ' routine, is not defaulted; an empty value throws, and the catch below shows
                    ' a message and exits.
                    prm.Value = CLng(pupdValue2.ToString().Trim())
                    If pFieldSel = 7 Or pFieldSel = 9 Or pFieldSel = 10 Then
                        prm = command.Parameters.Add("@ValueField3", Odbc.OdbcType.NVarChar, 8)
                        prm.Value = pupdValue.ToString().Trim()
                    Else
                        prm = command.Parameters.Add("@ValueField3", Odbc.OdbcType.NVarChar, 8)
                        prm.Value = ""
                    End If
                    prm = command.Parameters.Add("@FieldSel", Odbc.OdbcType.Int)
                    prm.Value = pFieldSel
                    prm = command.Parameters.Add("@hh", Odbc.OdbcType.BigInt)
                    prm.Value = pintHour
                    ' The hour goes as BigInt and the queue id as Numeric; pCpmgID is passed as
                    ' the string it arrives in, under a Numeric type.
                    prm = command.Parameters.Add("@idQgrp", Odbc.OdbcType.Numeric)
                    prm.Value = pQueueId
                    prm = command.Parameters.Add("@idCmpgn", Odbc.OdbcType.Numeric)
                    prm.Value = pCpmgID
                    prm = command.Parameters.Add("@dt", Odbc.OdbcType.NVarChar, 8)
                    ' Only yyyyMMdd is sent, so the time-of-day part of pDate has no effect.
                    prm.Value = pDate.ToString("yyyyMMdd")

                Catch ex As Exception
                    command.Dispose()
                    MsgBox("Error#445667 " + Err.Description + ". Please contact your system manager. ")
                    Exit Sub
                End Try
                Try
                    sqlConncnConCallCenterDEx.Open()
                    ' The affected-row count is discarded, so a call that matches no row looks the
                    ' same as one that updates a row.
                    command.ExecuteNonQuery()
                    sqlConncnConCallCenterDEx.Close()
                Catch ex As Exception
                    sqlConncnConCallCenterDEx.Close()
                    MsgBox("Error#445668 " + Err.Description + ". Please contact your system manager. ")
                End Try
                OK = 450
            Else '0 AccessDB
                ' The Access path sets CllAcpted from pCpmgID, bound positionally, and builds its
                ' filter as quoted text from pintHour and pQueueId. pFieldSel, both values and the
                ' date play no part here.
                strsql2 = "update dtSmCllH10210 set CllAcpted = ? WHERE hh = '" & pintHour & "' and idCmpgn = '" & pintHour & "' and idQgrp = '" & pQueueId & "'"
                Try
                    OledbConnEvviTix3 = New OleDbConnection(EvviTixVariables.gStrConnectionStringDB1)
                Catch ex As Exception
                    ' If the connection cannot be built, the routine returns without writing or
                    ' logging.
                    Exit Sub
                End Try
                Dim oleDBcommand1a As OleDb.OleDbCommand = New OleDb.OleDbCommand(strsql2, OledbConnEvviTix3)
                oleDBcommand1a.CommandType = CommandType.Text
                oleDBcommand1a.Parameters.AddWithValue("@CllAcpted", pCpmgID.Trim())
                Try
                    OledbConnEvviTix3.Open()
                    oleDBcommand1a.ExecuteNonQuery()
                    OledbConnEvviTix3.Close()
                Catch ex As Exception
                    OledbConnEvviTix3.Close()
                End Try
            End If
        Catch ex As Exception
            ' Conversion failures and other uncaught errors from either branch end here, appended
            ' to the working-directory log file.
            UpdateLog("Error 640001 " & ex.Message, CurDir().Trim() + "\Logfile.txt")
        End Try
    End Sub
    ''' <summary>
    ''' Counterpart of UpdateCallStatisticsByHours that goes through the insert stored procedure,
    ''' with the same eight-parameter layout and the same rules for selectors 7, 9 and 10.
    ''' </summary>
    Public Sub InsertCallStatisticsByHours(ByVal pupdValue As String, ByVal pupdValue2 As String, ByVal pFieldSel As Integer, ByVal psrcStatus As String, ByVal pintHour As Integer, ByVal pQueueId As Long, ByVal pCpmgID As String, ByVal pDate As Date)
        Dim OK As Integer
        Dim strsql As String = ""
        Dim strsql2 As String = ""
        ' An empty or blank second value becomes "0" before any branch, so the later CLng gets a
        ' number; for example, "  " trims to "" and is replaced. A Nothing value throws here,
        ' before the Try, and reaches the caller.
        If pupdValue2.ToString().Trim() = "" Then
            pupdValue2 = "0"
        End If
        Try
            If EvviTixVariables.m_gvintWorkingDatabaseType_SQLServer_Access = 1 Then '1 SQLServer
                OK = 443
                strsql = "{call spInsertSQLQulstdtSmCllH10210Flds (?, ?, ?, ?, ?, ?, ?, ?)}"
                Dim command As New System.Data.Odbc.OdbcCommand(strsql, sqlConncnConCallCenterDEx)
                Dim prm As Odbc.OdbcParameter
                command.CommandType = CommandType.StoredProcedure
                Dim updator As Long = 0
                If pFieldSel = 7 Or pFieldSel = 9 Or pFieldSel = 10 Then
                    updator = 0
                Else
                    ' As in the update routine, non-numeric pupdValue for other selectors throws
                    ' here and is logged by the outer catch.
                    updator = CLng(pupdValue.ToString().Trim())
                End If

                Try
                    prm = command.Parameters.Add("@ValueField", Odbc.OdbcType.BigInt)
                    prm.Value = updator
                    prm = command.Parameters.Add("@ValueField2", Odbc.OdbcType.BigInt)
                    prm.Value = CLng(pupdValue2.ToString().Trim())
                    ' Text selectors again send 0 in the numeric slot and the raw trimmed text, up
                    ' to nvarchar(8), in the third slot.
                    If pFieldSel = 7 Or pFieldSel = 9 Or pFieldSel = 10 Then
                        prm = command.Parameters.Add("@ValueField3", Odbc.OdbcType.NVarChar, 8)
                        prm.Value = pupdValue.ToString().Trim()
                    Else
                        prm = command.Parameters.Add("@ValueField3", Odbc.OdbcType.NVarChar, 8)
                        prm.Value = ""
                    End If
                    prm = command.Parameters.Add("@FieldSel", Odbc.OdbcType.Int)
                    prm.Value = pFieldSel
                    prm = command.Parameters.Add("@hh", Odbc.OdbcType.BigInt)
                    prm.Value = pintHour
                    prm = command.Parameters.Add("@idQgrp", Odbc.OdbcType.Numeric)
                    prm.Value = pQueueId
                    prm = command.Parameters.Add("@idCmpgn", Odbc.OdbcType.Numeric)
                    prm.Value = pCpmgID
                    prm = command.Parameters.Add("@dt", Odbc.OdbcType.NVarChar, 8)
                    prm.Value = pDate.ToString("yyyyMMdd")

                Catch ex As Exception
                    command.Dispose()
                    MsgBox("Error#445567 " + Err.Description + ". Please contact your system manager. ")
                    Exit Sub
                End Try
                Try
                    sqlConncnConCallCenterDEx.Open()
                    ' The result of the insert is not checked; failures only surface through the
                    ' message box in the catch.
                    command.ExecuteNonQuery()
                    sqlConncnConCallCenterDEx.Close()
                Catch ex As Exception
                    sqlConncnConCallCenterDEx.Close()
                    MsgBox("Error#445568 " + Err.Description + ". Please contact your system manager. ")
                End Try
                OK = 450
            Else '0 AccessDB
                ' The Access path runs the same UPDATE statement as UpdateCallStatisticsByHours,
                ' so here it changes existing rows rather than adding one.
                strsql2 = "update dtSmCllH10210 set CllAcpted = ? WHERE hh = '" & pintHour & "' and idCmpgn = '" & pintHour & "' and idQgrp = '" & pQueueId & "'"
                Try
                    OledbConnEvviTix3 = New OleDbConnection(EvviTixVariables.gStrConnectionStringDB1)
                Catch ex As Exception
                    Exit Sub
                End Try
                Dim oleDBcommand1a As OleDb.OleDbCommand = New OleDb.OleDbCommand(strsql2, OledbConnEvviTix3)
                oleDBcommand1a.CommandType = CommandType.Text
                oleDBcommand1a.Parameters.AddWithValue("@CllAcpted", pCpmgID.Trim())
                Try
                    OledbConnEvviTix3.Open()
                    oleDBcommand1a.ExecuteNonQuery()
                    OledbConnEvviTix3.Close()
                Catch ex As Exception
                    OledbConnEvviTix3.Close()
                End Try
            End If
        Catch ex As Exception
            ' Errors outside the inner handlers, including CLng failures in the SQL Server branch,
            ' are logged with the same code as the update routine.
            UpdateLog("Error 640001 " & ex.Message, CurDir().Trim() + "\Logfile.txt")
        End Try
    End Sub

End Module
