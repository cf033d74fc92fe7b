' Copies the stored settings of one named SIP server account, such as proxy and domain,
' credentials, codec flags, dialing rules, recording paths and message digits, into form fields
' and EvviTixVariables. Three readers share nearly one column-to-field mapping: a filter over a
' cached DataTable, an ODBC stored procedure, and an OLE DB text query. The procedure runs only
' when the table gave no usable row. Empty or null columns fall back to fixed defaults for most
' settings, but a few are written only when the column has text. sqlConncnConEvviTix8 must be
' closed on entry, since this call opens and closes it.
Imports System.IO
Imports System.Data.OleDb
Imports System.Data.Odbc

Partial Public Class frmLanneRo
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Loads the settings of one SIP server account into the form's fields and into
    ''' EvviTixVariables. With database type 1 it first tries the cached table
    ''' dtSpSrvr92101SIPServerAccount_DT, and it calls the stored procedure only when no cached
    ''' row was applied. With any other database type it reads the Access table through OLE DB.
    ''' Nothing is returned, and no exception from the lookups reaches the caller: failures are
    ''' shown in a message box, written to the log file, or both. The account name must not be
    ''' Nothing, because Trim is called on it before the first Try.
    ''' </summary>
    Public Sub SetConfigurationSipServerSettings(ByVal cssSipServerAccount As String)
        ' A name that is empty or only blanks skips the whole body, so no setting changes and no
        ' message or log entry appears; for example "   " trims to "" and the method returns at
        ' once. Every lookup below uses the trimmed name, so " Main " and "Main" look up the same
        ' account.
        If Not cssSipServerAccount.Trim = "" Then
            ' intOption is a progress marker appended to each error dialog so the failing step can
            ' be told from the message. It is set just before each column is read, and some
            ' numbers are set at more than one point: 3 is set before the table lookup and again
            ' before AnsMshOn, so a number alone does not always name a single step.
            Dim intOption As Integer = 0
            ' Holds the ODBC call text built in the stored-procedure part; it stays empty in the
            ' Access branch.
            Dim strSqlErrSelect As String = ""

            Try
                ' Declared here, outside the branch, but only read in the Access (OLE DB) branch
                ' at the Else below.
                Dim OledbDtrConfigSettingsSipSrvrAcc As OleDbDataReader
                ' Only the value 1 selects the cache-then-stored-procedure path; every other
                ' value, including 0, goes to the Access branch.
                If (m_gvintWorkingDatabaseType_SQLServer_Access = 1) Then    ' Si se activa el uso de SQLServer esta parte debe de tener un valor de 1
                    Dim dtrOdbreaderConfigSettingsSipSrvrAccount As OdbcDataReader
                    ' Set to True only after one cached row has been fully applied. It both stops
                    ' the row loop and, checked after the lookup, suppresses the stored procedure.
                    ' If any exception happens before it is set, it stays False and the procedure
                    ' is tried.
                    Dim varLoadControlCenterLastSettings As Boolean = False
                    ' Index into the matched-row array; starts at 0 and rises by one for each row
                    ' passed over.
                    Dim intTotalDataRowsReturn As Integer = 0
                    ' Highest valid index into the matched-row array, set to one less than the
                    ' number of matches.
                    Dim intTotalRowsEvviTix As Integer

                    ' A failure inside Select reports 3 in the dialog.
                    intOption = 3

                    Dim drDatarow81013 As DataRow()
                    Try
                        ' The filter is a DataTable expression, so single quotes in the name are
                        ' doubled: Ann's Line becomes AccNm = 'Ann''s Line' and does not end the
                        ' literal early. If dtSpSrvr92101SIPServerAccount_DT is Nothing, this line
                        ' throws, the Catch with message 515224 shows it, the flag stays False,
                        ' and the stored procedure is tried next.
                        drDatarow81013 = dtSpSrvr92101SIPServerAccount_DT.Select("AccNm = '" & cssSipServerAccount.Trim.Replace("'", "''") & "'")

                        ' From here a failure before the loop starts reports 4.
                        intOption = 4  ' Se usa dentro del bloque , no despues de salir de la rutina.
                        ' DataTable.Select returns an empty array rather than Nothing when no row
                        ' matches, so this test passes on no match and the empty case is handled
                        ' by the loop bound instead.
                        If Not drDatarow81013 Is Nothing Then

                            Try
                                ' With no matches Length is 0, so the bound is -1 and the While
                                ' below never runs; with 2 matches the bound is 1 and indexes 0
                                ' and 1 are tried in turn.
                                intTotalRowsEvviTix = drDatarow81013.Length - 1
                                intTotalDataRowsReturn = 0
                                ' Rows are tried in the order Select returned them until one is
                                ' applied; together with the Exit While below, at most one row is
                                ' copied, so with duplicate account names the first row with a
                                ' non-empty AccNm wins.
                                While intTotalDataRowsReturn <= intTotalRowsEvviTix

                                    ' A failure while reading AccNm reports 7; the marker is
                                    ' overwritten again as each column of the row is read.
                                    intOption = 7
                                    ' ToString of a DBNull item is an empty string, so this test
                                    ' and every similar one below treat null and empty the same. A
                                    ' row with an empty AccNm is passed over without setting the
                                    ' flag, and the loop moves to the next index.
                                    If Not String.IsNullOrEmpty(drDatarow81013(intTotalDataRowsReturn).Item("AccNm").ToString) Then

                                        intOption = 8
                                        ' The same guard repeats for every column: only
                                        ' text-bearing values are assigned, and the Else supplies
                                        ' the default. The item is an Object and is converted to
                                        ' the target's type on assignment, so a value that cannot
                                        ' convert throws and is reported with the current
                                        ' intOption.
                                        If Not String.IsNullOrEmpty(drDatarow81013(intTotalDataRowsReturn).Item("AnsOn").ToString) Then
                                            ' a true value , zero is false, and any other value is true and also -1.
                                            EvviTixVariables.gmboolvarAnsweringModeOn = drDatarow81013(intTotalDataRowsReturn).Item("AnsOn")
                                        Else
                                            EvviTixVariables.gmboolvarAnsweringModeOn = False
                                        End If

                                        ' intOption returns to 3 here, so a failure on AnsMshOn
                                        ' reports the same number as a failed Select.
                                        intOption = 3
                                        If Not String.IsNullOrEmpty(drDatarow81013(intTotalDataRowsReturn).Item("AnsMshOn").ToString) Then
                                            ' a true value , zero is false, and any other value is true and also -1.
                                            EvviTixVariables.gmboolvarAnswerMachineOn = drDatarow81013(intTotalDataRowsReturn).Item("AnsMshOn")
                                        Else
                                            EvviTixVariables.gmboolvarAnswerMachineOn = False
                                        End If

                                        intOption = 4
                                        ' Column phLen feeds vintAppSIPRptPortVoipSelected; a null
                                        ' or empty value gives 0.
                                        If Not String.IsNullOrEmpty(drDatarow81013(intTotalDataRowsReturn).Item("phLen").ToString) Then
                                            vintAppSIPRptPortVoipSelected = drDatarow81013(intTotalDataRowsReturn).Item("phLen")
                                        Else
                                            vintAppSIPRptPortVoipSelected = 0
                                        End If

                                        intOption = 5
                                        ' Dialing-rule text columns default to an empty string, so
                                        ' a missing area code or dial prefix is stored as ""
                                        ' rather than Nothing.
                                        If Not String.IsNullOrEmpty(drDatarow81013(intTotalDataRowsReturn).Item("LocACde").ToString) Then
                                            EvviTixVariables.varDialingRulesLocalAreaCode = drDatarow81013(intTotalDataRowsReturn).Item("LocACde")
                                        Else
                                            EvviTixVariables.varDialingRulesLocalAreaCode = ""
                                        End If

                                        intOption = 6
                                        If Not String.IsNullOrEmpty(drDatarow81013(intTotalDataRowsReturn).Item("LocCallDl").ToString) Then
                                            EvviTixVariables.varDialingRulesUsedForLocalCalls = drDatarow81013(intTotalDataRowsReturn).Item("LocCallDl")
                                        Else
                                            EvviTixVariables.varDialingRulesUsedForLocalCalls = ""
                                        End If

                                        intOption = 7
                                        If Not String.IsNullOrEmpty(drDatarow81013(intTotalDataRowsReturn).Item("LngDCallDl").ToString) Then
                                            EvviTixVariables.varDialingRulesUsedForLongDistanceCalls = drDatarow81013(intTotalDataRowsReturn).Item("LngDCallDl")
                                        Else
                                            EvviTixVariables.varDialingRulesUsedForLongDistanceCalls = ""
                                        End If

                                        intOption = 8
                                        If Not String.IsNullOrEmpty(drDatarow81013(intTotalDataRowsReturn).Item("DiaUTne").ToString) Then
                                            ' In this cached branch the Object is assigned
                                            ' directly, while the ODBC and OLE DB branches wrap
                                            ' the same DiaUTne and DiaUPlse columns in CBool.
                                            EvviTixVariables.varDialingRulesUseToneOnCalls = drDatarow81013(intTotalDataRowsReturn).Item("DiaUTne")
                                        Else
                                            EvviTixVariables.varDialingRulesUseToneOnCalls = False
                                        End If

                                        intOption = 9
                                        ' Tone and pulse get their defaults independently, so a
                                        ' row with both columns empty leaves both dialing settings
                                        ' False.
                                        If Not String.IsNullOrEmpty(drDatarow81013(intTotalDataRowsReturn).Item("DiaUPlse").ToString) Then
                                            EvviTixVariables.varDialingRulesUsePulseOnCalls = drDatarow81013(intTotalDataRowsReturn).Item("DiaUPlse")
                                        Else
                                            EvviTixVariables.varDialingRulesUsePulseOnCalls = False
                                        End If

                                        intOption = 10
                                        ' Column done feeds m_gvintEnabledRegisterFailOver; a null
                                        ' or empty value sets it to False.
                                        If Not String.IsNullOrEmpty(drDatarow81013(intTotalDataRowsReturn).Item("done").ToString) Then
                                            ' a true value , zero is false, and any other value is true and also -1.
                                            EvviTixVariables.m_gvintEnabledRegisterFailOver = drDatarow81013(intTotalDataRowsReturn).Item("done")
                                        Else
                                            EvviTixVariables.m_gvintEnabledRegisterFailOver = False
                                        End If

                                        intOption = 11
                                        ' si vBoolCBAcceptOnOffering , permite poner en disponible inclusive , cuando se usa lista de agentes conectados por lineas de telefono tradicionales.
                                        ' Por default para lista de agentes conectados por demora , esta desactivada para lista de agentes conectados por lineas vop.
                                        If Not String.IsNullOrEmpty(drDatarow81013(intTotalDataRowsReturn).Item("AccOnOffr").ToString) AndAlso drDatarow81013(intTotalDataRowsReturn).Item("AccOnOffr") = True Then
                                            vBoolCBAcceptOnOffering = True
                                        Else
                                            vBoolCBAcceptOnOffering = False
                                        End If

                                        intOption = 12
                                        ' Same guarded True comparison as AccOnOffr: a null, empty
                                        ' or False column clears vBoolCbAnswerOnOffering.
                                        If Not String.IsNullOrEmpty(drDatarow81013(intTotalDataRowsReturn).Item("AnsOnOffr").ToString) AndAlso drDatarow81013(intTotalDataRowsReturn).Item("AnsOnOffr") = True Then
                                            vBoolCbAnswerOnOffering = True
                                        Else
                                            vBoolCbAnswerOnOffering = False
                                        End If

                                        intOption = 13
                                        ' There is no Else here, so an empty FileWavPB leaves
                                        ' vStrEdPlayBackWaveFileName at whatever it held before
                                        ' this call, possibly a value from an account loaded
                                        ' earlier. Blanks around the name are trimmed: " hold.wav
                                        ' " becomes "hold.wav".
                                        If Not String.IsNullOrEmpty(drDatarow81013(intTotalDataRowsReturn).Item("FileWavPB").ToString) Then
                                            vStrEdPlayBackWaveFileName = drDatarow81013(intTotalDataRowsReturn).Item("FileWavPB").ToString.Trim
                                        End If

                                        intOption = 14
                                        If Not String.IsNullOrEmpty(drDatarow81013(intTotalDataRowsReturn).Item("RinOnAns").ToString) Then
                                            ' The trimmed text is assigned to
                                            ' vIntAutoAnswerAfterRings and converted on
                                            ' assignment; like the previous column it has no Else,
                                            ' so empty keeps the prior value.
                                            vIntAutoAnswerAfterRings = drDatarow81013(intTotalDataRowsReturn).Item("RinOnAns").ToString.Trim
                                        End If

                                        intOption = 15
                                        If Not String.IsNullOrEmpty(drDatarow81013(intTotalDataRowsReturn).Item("SignDet").ToString) Then
                                            ' CBool also accepts the text True or False and
                                            ' numeric text; other text throws
                                            ' InvalidCastException, which the row Catch reports as
                                            ' 15. No Else, so empty keeps the earlier value, as
                                            ' for AstarSignDet and SingDetAccrcy below.
                                            vboolOnSignalsDetect = CBool(drDatarow81013(intTotalDataRowsReturn).Item("SignDet"))
                                        End If

                                        intOption = 16
                                        If Not String.IsNullOrEmpty(drDatarow81013(intTotalDataRowsReturn).Item("AstarSignDet").ToString) Then
                                            vboolCbAutoStartOnConn = CBool(drDatarow81013(intTotalDataRowsReturn).Item("AstarSignDet"))
                                        End If

                                        intOption = 17
                                        If Not String.IsNullOrEmpty(drDatarow81013(intTotalDataRowsReturn).Item("SingDetAccrcy").ToString) Then
                                            ' The accuracy text is copied unchanged, without
                                            ' trimming, unlike the wave file name above.
                                            vstrTxtAccuracy = drDatarow81013(intTotalDataRowsReturn).Item("SingDetAccrcy")
                                        End If

                                        intOption = 18
                                        If Not String.IsNullOrEmpty(drDatarow81013(intTotalDataRowsReturn).Item("SingDetMonTp").ToString) Then
                                        End If

                                        intOption = 19
                                        ' A path is kept only when it has text; otherwise the Else
                                        ' builds the default.
                                        If Not String.IsNullOrEmpty(drDatarow81013(intTotalDataRowsReturn).Item("CallRecPath").ToString) AndAlso drDatarow81013(intTotalDataRowsReturn).Item("CallRecPath") <> "" Then
                                            vStrPathToRecordCall = drDatarow81013(intTotalDataRowsReturn).Item("CallRecPath")
                                        Else
                                            ' The default folder is Monitoring under the process's
                                            ' current working directory at the time of this call;
                                            ' with the current directory C:\App the result is
                                            ' C:\App\Monitoring. If the working directory changes
                                            ' later, a later call yields a different default.
                                            vStrPathToRecordCall = Directory.GetCurrentDirectory() + "\Monitoring"
                                        End If

                                        intOption = 20
                                        If Not String.IsNullOrEmpty(drDatarow81013(intTotalDataRowsReturn).Item("MsgRecPath").ToString) Then
                                            ' The message-recording and deleted-message paths use
                                            ' the same Monitoring default, so with all three path
                                            ' columns empty all three settings name one folder.
                                            vStrEdPathFileRecordwaveOnAnswerMessages = drDatarow81013(intTotalDataRowsReturn).Item("MsgRecPath")
                                        Else
                                            vStrEdPathFileRecordwaveOnAnswerMessages = Directory.GetCurrentDirectory() + "\Monitoring"
                                        End If

                                        intOption = 21
                                        If Not String.IsNullOrEmpty(drDatarow81013(intTotalDataRowsReturn).Item("MsgRecPathDl").ToString) Then
                                            vStrEdPathFileDeleteRecordwaveOnAnswerMessages = drDatarow81013(intTotalDataRowsReturn).Item("MsgRecPathDl")
                                        Else
                                            vStrEdPathFileDeleteRecordwaveOnAnswerMessages = Directory.GetCurrentDirectory() + "\Monitoring"
                                        End If

                                        intOption = 22
                                        If Not String.IsNullOrEmpty(drDatarow81013(intTotalDataRowsReturn).Item("LinNmDef").ToString) Then
                                            ' LinNmDef names the default line; empty gives "".
                                            vstrLineNameSetAsDefault = drDatarow81013(intTotalDataRowsReturn).Item("LinNmDef")
                                        Else
                                            vstrLineNameSetAsDefault = ""
                                        End If

                                        intOption = 23
                                        If Not String.IsNullOrEmpty(drDatarow81013(intTotalDataRowsReturn).Item("VolSpDef").ToString) Then
                                            ' Speaker and microphone volumes each default to 0
                                            ' when the column is empty.
                                            vlongVolumenSpeakerDefaul = drDatarow81013(intTotalDataRowsReturn).Item("VolSpDef")
                                        Else
                                            vlongVolumenSpeakerDefaul = 0
                                        End If

                                        intOption = 24
                                        If Not String.IsNullOrEmpty(drDatarow81013(intTotalDataRowsReturn).Item("VolMcDef").ToString) Then
                                            vlongVolumenMicrophoneDefault = drDatarow81013(intTotalDataRowsReturn).Item("VolMcDef")
                                        Else
                                            vlongVolumenMicrophoneDefault = 0
                                        End If

                                        intOption = 25
                                        If Not String.IsNullOrEmpty(drDatarow81013(intTotalDataRowsReturn).Item("AppMtor").ToString) Then
                                            ' AppMtor feeds the string setting vstrAppSIPPortVoIP,
                                            ' while SpPrt below feeds the integer
                                            ' vintAppSIPPortVoIP, so the two port-named settings
                                            ' come from different columns.
                                            vstrAppSIPPortVoIP = drDatarow81013(intTotalDataRowsReturn).Item("AppMtor")
                                        Else
                                            vstrAppSIPPortVoIP = ""
                                        End If

                                        intOption = 26
                                        If Not String.IsNullOrEmpty(drDatarow81013(intTotalDataRowsReturn).Item("SpPrt").ToString) Then
                                            ' A null or empty SpPrt gives port 0.
                                            vintAppSIPPortVoIP = drDatarow81013(intTotalDataRowsReturn).Item("SpPrt")
                                        Else
                                            vintAppSIPPortVoIP = 0
                                        End If

                                        ' No intOption update precedes the proxy and domain
                                        ' columns, so a failure on either reports 26.
                                        If Not String.IsNullOrEmpty(drDatarow81013(intTotalDataRowsReturn).Item("vopSpPxy").ToString) Then
                                            vstrVoIpSIPProxyServer = drDatarow81013(intTotalDataRowsReturn).Item("vopSpPxy")
                                        Else
                                            vstrVoIpSIPProxyServer = ""
                                        End If

                                        If Not String.IsNullOrEmpty(drDatarow81013(intTotalDataRowsReturn).Item("locdom").ToString) Then
                                            vstrVoIpSIPDomainServer = drDatarow81013(intTotalDataRowsReturn).Item("locdom")
                                        Else
                                            vstrVoIpSIPDomainServer = ""
                                        End If

                                        intOption = 27
                                        ' The outbound proxy defaults to an empty string,
                                        ' independent of the proxy server read above.
                                        If Not String.IsNullOrEmpty(drDatarow81013(intTotalDataRowsReturn).Item("vopSpOPxy").ToString) Then
                                            vstrVoIpSipOutBoundProxyServer = drDatarow81013(intTotalDataRowsReturn).Item("vopSpOPxy")
                                        Else
                                            vstrVoIpSipOutBoundProxyServer = ""
                                        End If

                                        intOption = 28
                                        If Not String.IsNullOrEmpty(drDatarow81013(intTotalDataRowsReturn).Item("OnRgstrSipPxy").ToString) Then
                                            ' CBool conversion; null or empty turns registration
                                            ' to the proxy off.
                                            vboolVoIpSipRegisterToSipProxy = CBool(drDatarow81013(intTotalDataRowsReturn).Item("OnRgstrSipPxy"))
                                        Else
                                            vboolVoIpSipRegisterToSipProxy = False
                                        End If

                                        intOption = 29
                                        If Not String.IsNullOrEmpty(drDatarow81013(intTotalDataRowsReturn).Item("OnGrlUsrSip").ToString) Then
                                            vboolUseGeneralVoIpSipLoginParameters = CBool(drDatarow81013(intTotalDataRowsReturn).Item("OnGrlUsrSip"))
                                        Else
                                            vboolUseGeneralVoIpSipLoginParameters = False
                                        End If

                                        intOption = 30
                                        If Not String.IsNullOrEmpty(drDatarow81013(intTotalDataRowsReturn).Item("OnDplyNmGrl").ToString) Then
                                            ' This flag must be read before DplyNm, because the
                                            ' display-name step further down tests the value set
                                            ' here for the same row.
                                            vboolUseGeneralVoIpSipDisplayName = CBool(drDatarow81013(intTotalDataRowsReturn).Item("OnDplyNmGrl"))
                                        Else
                                            vboolUseGeneralVoIpSipDisplayName = False
                                        End If

                                        intOption = 31
                                        If Not String.IsNullOrEmpty(drDatarow81013(intTotalDataRowsReturn).Item("TtGrlLn").ToString) Then
                                            ' A null or empty TtGrlLn gives 2 lines rather than 0.
                                            vintVoIpSipTotalLine = drDatarow81013(intTotalDataRowsReturn).Item("TtGrlLn")
                                        Else
                                            vintVoIpSipTotalLine = 2
                                        End If

                                        ' No intOption update precedes LgUsr, SingDetMonTp or Pwd,
                                        ' so a failure on any of them reports 31.
                                        If Not String.IsNullOrEmpty(drDatarow81013(intTotalDataRowsReturn).Item("LgUsr").ToString) Then
                                            vstrVoIpSipLoginUserId = drDatarow81013(intTotalDataRowsReturn).Item("LgUsr")
                                        Else
                                            vstrVoIpSipLoginUserId = ""
                                        End If

                                        ' The authorized user id is read from column SingDetMonTp.
                                        If Not String.IsNullOrEmpty(drDatarow81013(intTotalDataRowsReturn).Item("SingDetMonTp").ToString) Then
                                            vstrVoIpSipAuthorizedUserId = drDatarow81013(intTotalDataRowsReturn).Item("SingDetMonTp")
                                        Else
                                            vstrVoIpSipAuthorizedUserId = ""
                                        End If

                                        If Not String.IsNullOrEmpty(drDatarow81013(intTotalDataRowsReturn).Item("Pwd").ToString) Then
                                            vstrVoIpSipPassword = drDatarow81013(intTotalDataRowsReturn).Item("Pwd")
                                        Else
                                            vstrVoIpSipPassword = ""
                                        End If

                                        intOption = 33
                                        ' vstrVoIpSipDisplayName changes only when the general
                                        ' display-name flag set above is True; when it is False,
                                        ' the setting keeps its earlier value even if DplyNm has
                                        ' text.
                                        If vboolUseGeneralVoIpSipDisplayName = True Then
                                            If Not String.IsNullOrEmpty(drDatarow81013(intTotalDataRowsReturn).Item("DplyNm").ToString) Then
                                                vstrVoIpSipDisplayName = drDatarow81013(intTotalDataRowsReturn).Item("DplyNm")
                                            Else
                                                vstrVoIpSipDisplayName = ""
                                            End If
                                        End If

                                        intOption = 34
                                        If Not String.IsNullOrEmpty(drDatarow81013(intTotalDataRowsReturn).Item("DplyNm").ToString) Then
                                            ' vstrVoIpSipDisplayNameAsExtension takes DplyNm
                                            ' whatever the flag is, so with the flag True both
                                            ' display-name settings end up equal.
                                            vstrVoIpSipDisplayNameAsExtension = drDatarow81013(intTotalDataRowsReturn).Item("DplyNm")
                                        Else
                                            vstrVoIpSipDisplayNameAsExtension = ""
                                        End If

                                        If Not String.IsNullOrEmpty(drDatarow81013(intTotalDataRowsReturn).Item("OnUseCabLnDef").ToString) Then
                                            ' No intOption update precedes OnUseCabLnDef, so a
                                            ' failure here reports 34.
                                            vboolActivateVoIpSipStationLineDefault = CBool(drDatarow81013(intTotalDataRowsReturn).Item("OnUseCabLnDef"))
                                        Else
                                            vboolActivateVoIpSipStationLineDefault = False
                                        End If

                                        intOption = 35
                                        ' Codec and audio options are stored as integers 1 or 0
                                        ' rather than Booleans: a column equal to True gives 1,
                                        ' and False, null or empty gives 0. For example cdcG711U =
                                        ' True with cdcILBC null gives vIntchkCheckG711U = 1 and
                                        ' vIntchkCheckiLBC = 0.
                                        If Not String.IsNullOrEmpty(drDatarow81013(intTotalDataRowsReturn).Item("cdcGSM610").ToString) AndAlso drDatarow81013(intTotalDataRowsReturn).Item("cdcGSM610") = True Then
                                            vIntchkCheckGSM610 = 1
                                        Else
                                            vIntchkCheckGSM610 = 0
                                        End If

                                        intOption = 36
                                        If Not String.IsNullOrEmpty(drDatarow81013(intTotalDataRowsReturn).Item("cdcILBC").ToString) AndAlso drDatarow81013(intTotalDataRowsReturn).Item("cdcILBC") = True Then
                                            vIntchkCheckiLBC = 1
                                        Else
                                            vIntchkCheckiLBC = 0
                                        End If

                                        intOption = 37
                                        If Not String.IsNullOrEmpty(drDatarow81013(intTotalDataRowsReturn).Item("cdcG711A").ToString) AndAlso drDatarow81013(intTotalDataRowsReturn).Item("cdcG711A") = True Then
                                            vIntchkCheckG711A = 1
                                        Else
                                            vIntchkCheckG711A = 0
                                        End If

                                        intOption = 38
                                        If Not String.IsNullOrEmpty(drDatarow81013(intTotalDataRowsReturn).Item("cdcG711U").ToString) AndAlso drDatarow81013(intTotalDataRowsReturn).Item("cdcG711U") = True Then
                                            vIntchkCheckG711U = 1
                                        Else
                                            vIntchkCheckG711U = 0
                                        End If

                                        intOption = 39
                                        ' Echo cancel, AGC, mic boost and do-not-disturb follow
                                        ' the same 1 or 0 rule as the codecs.
                                        If Not String.IsNullOrEmpty(drDatarow81013(intTotalDataRowsReturn).Item("vopEchoCncl").ToString) AndAlso drDatarow81013(intTotalDataRowsReturn).Item("vopEchoCncl") = True Then
                                            vIntchkCheckEchoCancel = 1
                                        Else
                                            vIntchkCheckEchoCancel = 0
                                        End If

                                        intOption = 40
                                        If Not String.IsNullOrEmpty(drDatarow81013(intTotalDataRowsReturn).Item("vopAGC").ToString) AndAlso drDatarow81013(intTotalDataRowsReturn).Item("vopAGC") = True Then
                                            vIntchkCheckAGC = 1
                                        Else
                                            vIntchkCheckAGC = 0
                                        End If

                                        intOption = 41
                                        If Not String.IsNullOrEmpty(drDatarow81013(intTotalDataRowsReturn).Item("vopMicBoost").ToString) AndAlso drDatarow81013(intTotalDataRowsReturn).Item("vopMicBoost") = True Then
                                            vIntchkCheckMicBoost = 1
                                        Else
                                            vIntchkCheckMicBoost = 0
                                        End If

                                        intOption = 42
                                        If Not String.IsNullOrEmpty(drDatarow81013(intTotalDataRowsReturn).Item("vopNDisturb").ToString) AndAlso drDatarow81013(intTotalDataRowsReturn).Item("vopNDisturb") = True Then
                                            vIntchkCheckDisturb = 1
                                        Else
                                            vIntchkCheckDisturb = 0
                                        End If

                                        intOption = 43
                                        If Not String.IsNullOrEmpty(drDatarow81013(intTotalDataRowsReturn).Item("DlrPBx").ToString) Then
                                            ' DlrPBx is read again for
                                            ' vboolPDDialerRunningAnswerMachineLocal further down,
                                            ' so after a row is applied the two settings hold the
                                            ' same value.
                                            vboolPDDialerRunningOnPBx = CBool(drDatarow81013(intTotalDataRowsReturn).Item("DlrPBx"))
                                        Else
                                            vboolPDDialerRunningOnPBx = False
                                        End If

                                        intOption = 44
                                        If Not String.IsNullOrEmpty(drDatarow81013(intTotalDataRowsReturn).Item("OnHgupDiscnnt").ToString) Then
                                            vboolHangupDialNextOnClientHangupPhone = CBool(drDatarow81013(intTotalDataRowsReturn).Item("OnHgupDiscnnt"))
                                        Else
                                            vboolHangupDialNextOnClientHangupPhone = False
                                        End If

                                        intOption = 45
                                        If Not String.IsNullOrEmpty(drDatarow81013(intTotalDataRowsReturn).Item("OnGrlvopSpPxy").ToString) Then
                                            vboolUseGeneralSipProxyServer = CBool(drDatarow81013(intTotalDataRowsReturn).Item("OnGrlvopSpPxy"))
                                        Else
                                            vboolUseGeneralSipProxyServer = False
                                        End If

                                        intOption = 46
                                        If Not String.IsNullOrEmpty(drDatarow81013(intTotalDataRowsReturn).Item("InbCllrIdTp").ToString) Then
                                            ' CLng accepts numbers or numeric text; a fractional
                                            ' value is rounded to the nearest whole number with
                                            ' halves going to the even neighbour, so 2.5 gives 2
                                            ' and 3.5 gives 4.
                                            vlngOnInboundCallerIdType = CLng(drDatarow81013(intTotalDataRowsReturn).Item("InbCllrIdTp"))
                                        Else
                                            vlngOnInboundCallerIdType = 0
                                        End If

                                        intOption = 47
                                        If Not String.IsNullOrEmpty(drDatarow81013(intTotalDataRowsReturn).Item("MsgPckup").ToString) Then
                                            vstrMessagesPickupString = drDatarow81013(intTotalDataRowsReturn).Item("MsgPckup")
                                        Else
                                            ' An empty MsgPckup falls back to the literal text
                                            ' *89.
                                            vstrMessagesPickupString = "*89"
                                        End If

                                        intOption = 48
                                        If Not String.IsNullOrEmpty(drDatarow81013(intTotalDataRowsReturn).Item("OnHngpOutss").ToString) Then
                                            vboolEnabledRingOutBoundCallToHangupInSeconds = CBool(drDatarow81013(intTotalDataRowsReturn).Item("OnHngpOutss"))
                                        Else
                                            vboolEnabledRingOutBoundCallToHangupInSeconds = False
                                        End If

                                        intOption = 49
                                        If Not String.IsNullOrEmpty(drDatarow81013(intTotalDataRowsReturn).Item("TtRngsToHngpOutss").ToString) Then
                                            vintTotalRingOutBoundCallToHangupInSeconds = drDatarow81013(intTotalDataRowsReturn).Item("TtRngsToHngpOutss")
                                        Else
                                            ' An empty TtRngsToHngpOutss falls back to 17.
                                            vintTotalRingOutBoundCallToHangupInSeconds = 17
                                        End If

                                        intOption = 50
                                        If Not String.IsNullOrEmpty(drDatarow81013(intTotalDataRowsReturn).Item("msgPly").ToString) Then
                                            ' The four message digit columns are trimmed and have
                                            ' no Else, so an empty column keeps the digit held
                                            ' before this call.
                                            vstrDigitPlayMessages = drDatarow81013(intTotalDataRowsReturn).Item("msgPly").ToString.Trim
                                        End If

                                        intOption = 51
                                        If Not String.IsNullOrEmpty(drDatarow81013(intTotalDataRowsReturn).Item("msgNxt").ToString) Then
                                            vstrDigitNextMessages = drDatarow81013(intTotalDataRowsReturn).Item("msgNxt").ToString.Trim
                                        End If

                                        intOption = 52
                                        If Not String.IsNullOrEmpty(drDatarow81013(intTotalDataRowsReturn).Item("msgRpt").ToString) Then
                                            vstrDigitRepeatMessages = drDatarow81013(intTotalDataRowsReturn).Item("msgRpt").ToString.Trim
                                        End If

                                        intOption = 53
                                        If Not String.IsNullOrEmpty(drDatarow81013(intTotalDataRowsReturn).Item("msgDlt").ToString) Then
                                            vstrDigitDeleteMessages = drDatarow81013(intTotalDataRowsReturn).Item("msgDlt").ToString.Trim
                                        End If

                                        intOption = 54
                                        If Not String.IsNullOrEmpty(drDatarow81013(intTotalDataRowsReturn).Item("OnMltplExtCab").ToString) Then
                                            ' Here the value is turned into trimmed text before
                                            ' CBool, whereas the other CBool columns pass the raw
                                            ' Object.
                                            vboolEnabledMultipleExtensionsOnCab = CBool(drDatarow81013(intTotalDataRowsReturn).Item("OnMltplExtCab").ToString.Trim)
                                        Else
                                            vboolEnabledMultipleExtensionsOnCab = False
                                        End If

                                        intOption = 55
                                        If Not String.IsNullOrEmpty(drDatarow81013(intTotalDataRowsReturn).Item("DlrPBx").ToString) Then
                                            ' Same source column as vboolPDDialerRunningOnPBx
                                            ' above, with the same False default.
                                            vboolPDDialerRunningAnswerMachineLocal = CBool(drDatarow81013(intTotalDataRowsReturn).Item("DlrPBx"))
                                        Else
                                            vboolPDDialerRunningAnswerMachineLocal = False
                                        End If

                                        intOption = 56
                                        If Not String.IsNullOrEmpty(drDatarow81013(intTotalDataRowsReturn).Item("OnMltplCllsInb").ToString) Then
                                            ' OnMltplCllsInb feeds the disallow-multiple-calls
                                            ' flag; null or empty sets it False.
                                            vboolPDDisallowAgentsManageMultipleCallsCampaign = CBool(drDatarow81013(intTotalDataRowsReturn).Item("OnMltplCllsInb"))
                                        Else
                                            vboolPDDisallowAgentsManageMultipleCallsCampaign = False
                                        End If

                                        intOption = 57
                                        If Not String.IsNullOrEmpty(drDatarow81013(intTotalDataRowsReturn).Item("ActnOnMltplCllsInb").ToString) Then
                                            ' CInt with no Else: an empty column leaves the
                                            ' previous action value, and a fractional number
                                            ' rounds to even as with CLng.
                                            vintActionOnDisallowAgentsManageMultipleCalls = CInt(drDatarow81013(intTotalDataRowsReturn).Item("ActnOnMltplCllsInb"))
                                        End If

                                        intOption = 58
                                        If Not String.IsNullOrEmpty(drDatarow81013(intTotalDataRowsReturn).Item("ExtOnMltplCllsInb").ToString) Then
                                            ' The extension text is trimmed; empty gives "".
                                            vstrExtensionOnDisallowAgentsManageMultipleCalls = drDatarow81013(intTotalDataRowsReturn).Item("ExtOnMltplCllsInb").ToString.Trim
                                        Else
                                            vstrExtensionOnDisallowAgentsManageMultipleCalls = ""
                                        End If

                                        intOption = 59
                                        If Not String.IsNullOrEmpty(drDatarow81013(intTotalDataRowsReturn).Item("EnbldIncPopAgnBsy").ToString) Then
                                            vboolShowIncCallsPopupWhenAgentBusy = CBool(drDatarow81013(intTotalDataRowsReturn).Item("EnbldIncPopAgnBsy"))
                                        Else
                                            vboolShowIncCallsPopupWhenAgentBusy = False
                                        End If

                                        ' DomPrt supplies the backup failover account name; no
                                        ' intOption update precedes it, so a failure here reports
                                        ' 59.
                                        If Not String.IsNullOrEmpty(drDatarow81013(intTotalDataRowsReturn).Item("DomPrt").ToString) Then
                                            m_gvstrSipServerAccountSelectedBackupFailOver = drDatarow81013(intTotalDataRowsReturn).Item("DomPrt")
                                        Else
                                            m_gvstrSipServerAccountSelectedBackupFailOver = ""
                                        End If

                                        intOption = 60
                                        ' vstrdataDialPlanSQLString is copied from
                                        ' vstrSipServerAccountSelectedDefault, not from the row or
                                        ' from cssSipServerAccount, so it reflects whatever
                                        ' default account was selected before this call.
                                        vstrdataDialPlanSQLString = vstrSipServerAccountSelectedDefault.Trim

                                        ' Set only after every column above was copied; an
                                        ' exception earlier in the row leaves it False, so the
                                        ' stored procedure then reloads the account and overwrites
                                        ' the settings already copied from the cache.
                                        varLoadControlCenterLastSettings = True
                                    End If

                                    ' Stops after the first applied row, so later matching rows
                                    ' cannot overwrite its settings.
                                    If varLoadControlCenterLastSettings = True Then Exit While

                                    ' Reached only for a row with an empty AccNm, moving on to the
                                    ' next match.
                                    intTotalDataRowsReturn += 1
                                End While
                            Catch ex As Exception
                                ' Err.Description carries the caught exception's message and
                                ' intOption the last step reached; the dialog blocks until
                                ' dismissed, after which the stored-procedure check still runs.
                                MsgBox("Error #515124, " & Err.Description & ". " & "Please contact your system manager. " & intOption, MsgBoxStyle.OkOnly)
                            End Try
                        End If
                    Catch ex As Exception
                        ' Handles failures of Select itself and of the array check; execution then
                        ' continues to the stored-procedure check with the flag False.
                        MsgBox("Error #515224, " & Err.Description & ". " & "Please contact your system manager. " & intOption, MsgBoxStyle.OkOnly)
                    End Try

                    ' Parte para usar acceso a datos por medio de SQLServer
                    If varLoadControlCenterLastSettings = False Then

                        ' ODBC call escape syntax with one positional placeholder; ODBC binds
                        ' parameters by position, so the single parameter added below fills the ?
                        ' whatever name it is given.
                        strSqlErrSelect = "{call spGetCSQLTablesdtSpSrvr92101(?)}"
                        ' The command uses the shared connection sqlConncnConEvviTix8, which this
                        ' method opens and closes again below.
                        Dim cmdComOdbcResultSelect = New OdbcCommand(strSqlErrSelect, sqlConncnConEvviTix8)

                        cmdComOdbcResultSelect.CommandType = CommandType.StoredProcedure
                        Try
                            ' The trimmed account name is sent as an NVarChar parameter of size
                            ' 60.
                            cmdComOdbcResultSelect.Parameters.Add("@AccNm", OdbcType.NVarChar, 60).Value = cssSipServerAccount.Trim

                        Catch ex As Exception
                            ' If adding the parameter fails, the command is disposed and the
                            ' method returns with no dialog or log entry, leaving every setting as
                            ' the cached attempt left it.
                            cmdComOdbcResultSelect.Dispose()
                            Exit Sub

                        End Try

                        Try
                            ' Open throws if the connection is already open, so this method
                            ' expects sqlConncnConEvviTix8 closed on entry; such a failure is
                            ' handled by the Catch with message 87009.
                            sqlConncnConEvviTix8.Open()
                            dtrOdbreaderConfigSettingsSipSrvrAccount = cmdComOdbcResultSelect.ExecuteReader()
                            ' With no rows nothing is assigned; the connection is still closed
                            ' below and no message is shown.
                            If dtrOdbreaderConfigSettingsSipSrvrAccount.HasRows() Then
                                ' A failure on the first row's AnsOn column reports 9; on later
                                ' rows it reports 60, left over from the end of the previous row.
                                intOption = 9  ' Se usa dentro del bloque , no despues de salir de la rutina.

                                ' Unlike the cached path there is no Exit While: every returned
                                ' row is applied in turn. With two rows, the second row's values
                                ' replace the first for each column that has an Else default,
                                ' while columns without one keep the last non-empty value.
                                While dtrOdbreaderConfigSettingsSipSrvrAccount.Read

                                    ' This path does not test AccNm before applying a row; each
                                    ' row the procedure returns is taken as the account's
                                    ' settings.
                                    If Not String.IsNullOrEmpty(dtrOdbreaderConfigSettingsSipSrvrAccount("AnsOn").ToString) Then
                                        ' a true value , zero is false, and any other value is true and also -1.
                                        EvviTixVariables.gmboolvarAnsweringModeOn = dtrOdbreaderConfigSettingsSipSrvrAccount("AnsOn")
                                    Else
                                        EvviTixVariables.gmboolvarAnsweringModeOn = False
                                    End If

                                    intOption = 3
                                    If Not String.IsNullOrEmpty(dtrOdbreaderConfigSettingsSipSrvrAccount("AnsMshOn").ToString) Then
                                        ' a true value , zero is false, and any other value is true and also -1.
                                        EvviTixVariables.gmboolvarAnswerMachineOn = dtrOdbreaderConfigSettingsSipSrvrAccount("AnsMshOn")
                                    Else
                                        EvviTixVariables.gmboolvarAnswerMachineOn = False
                                    End If

                                    intOption = 4
                                    If Not String.IsNullOrEmpty(dtrOdbreaderConfigSettingsSipSrvrAccount("phLen").ToString) Then
                                        vintAppSIPRptPortVoipSelected = dtrOdbreaderConfigSettingsSipSrvrAccount("phLen")
                                    Else
                                        vintAppSIPRptPortVoipSelected = 0
                                    End If

                                    intOption = 5
                                    If Not String.IsNullOrEmpty(dtrOdbreaderConfigSettingsSipSrvrAccount("LocACde").ToString) Then
                                        EvviTixVariables.varDialingRulesLocalAreaCode = dtrOdbreaderConfigSettingsSipSrvrAccount("LocACde")
                                    Else
                                        EvviTixVariables.varDialingRulesLocalAreaCode = ""
                                    End If

                                    intOption = 6
                                    If Not String.IsNullOrEmpty(dtrOdbreaderConfigSettingsSipSrvrAccount("LocCallDl").ToString) Then
                                        EvviTixVariables.varDialingRulesUsedForLocalCalls = dtrOdbreaderConfigSettingsSipSrvrAccount("LocCallDl")
                                    Else
                                        EvviTixVariables.varDialingRulesUsedForLocalCalls = ""
                                    End If

                                    intOption = 7
                                    If Not String.IsNullOrEmpty(dtrOdbreaderConfigSettingsSipSrvrAccount("LngDCallDl").ToString) Then
                                        EvviTixVariables.varDialingRulesUsedForLongDistanceCalls = dtrOdbreaderConfigSettingsSipSrvrAccount("LngDCallDl")
                                    Else
                                        EvviTixVariables.varDialingRulesUsedForLongDistanceCalls = ""
                                    End If

                                    intOption = 8
                                    If Not String.IsNullOrEmpty(dtrOdbreaderConfigSettingsSipSrvrAccount("DiaUTne").ToString) Then
                                        ' CBool also accepts the text True or False; other
                                        ' non-numeric text throws InvalidCastException, which the
                                        ' Catch reports with message 87009.
                                        EvviTixVariables.varDialingRulesUseToneOnCalls = CBool(dtrOdbreaderConfigSettingsSipSrvrAccount("DiaUTne"))
                                    Else
                                        EvviTixVariables.varDialingRulesUseToneOnCalls = False
                                    End If

                                    intOption = 9
                                    If Not String.IsNullOrEmpty(dtrOdbreaderConfigSettingsSipSrvrAccount("DiaUPlse").ToString) Then
                                        EvviTixVariables.varDialingRulesUsePulseOnCalls = CBool(dtrOdbreaderConfigSettingsSipSrvrAccount("DiaUPlse"))
                                    Else
                                        EvviTixVariables.varDialingRulesUsePulseOnCalls = False
                                    End If

                                    intOption = 10
                                    If Not String.IsNullOrEmpty(dtrOdbreaderConfigSettingsSipSrvrAccount("done").ToString) Then
                                        ' a true value , zero is false, and any other value is true and also -1.
                                        EvviTixVariables.m_gvintEnabledRegisterFailOver = dtrOdbreaderConfigSettingsSipSrvrAccount("done")
                                    Else
                                        EvviTixVariables.m_gvintEnabledRegisterFailOver = False
                                    End If

                                    intOption = 11
                                    ' si vBoolCBAcceptOnOffering , permite poner en disponible inclusive , cuando se usa lista de agentes conectados por lineas de telefono tradicionales.
                                    ' Por default para lista de agentes conectados por demora , esta desactivada para lista de agentes conectados por lineas vop.
                                    If Not String.IsNullOrEmpty(dtrOdbreaderConfigSettingsSipSrvrAccount("AccOnOffr").ToString) AndAlso dtrOdbreaderConfigSettingsSipSrvrAccount("AccOnOffr") = True Then
                                        vBoolCBAcceptOnOffering = True
                                    Else
                                        vBoolCBAcceptOnOffering = False
                                    End If

                                    intOption = 12
                                    If Not String.IsNullOrEmpty(dtrOdbreaderConfigSettingsSipSrvrAccount("AnsOnOffr").ToString) AndAlso dtrOdbreaderConfigSettingsSipSrvrAccount("AnsOnOffr") = True Then
                                        vBoolCbAnswerOnOffering = True
                                    Else
                                        vBoolCbAnswerOnOffering = False
                                    End If

                                    intOption = 13
                                    If Not String.IsNullOrEmpty(dtrOdbreaderConfigSettingsSipSrvrAccount("FileWavPB").ToString) Then
                                        ' Trimmed via ToString.Trim; with no Else an empty column
                                        ' keeps the earlier file name.
                                        vStrEdPlayBackWaveFileName = dtrOdbreaderConfigSettingsSipSrvrAccount("FileWavPB").ToString.Trim
                                    End If

                                    intOption = 14
                                    If Not String.IsNullOrEmpty(dtrOdbreaderConfigSettingsSipSrvrAccount("RinOnAns").ToString) Then
                                        ' The trimmed text is converted on assignment; empty keeps
                                        ' the earlier ring count.
                                        vIntAutoAnswerAfterRings = dtrOdbreaderConfigSettingsSipSrvrAccount("RinOnAns").ToString.Trim
                                    End If

                                    intOption = 15
                                    If Not String.IsNullOrEmpty(dtrOdbreaderConfigSettingsSipSrvrAccount("SignDet").ToString) Then
                                        vboolOnSignalsDetect = CBool(dtrOdbreaderConfigSettingsSipSrvrAccount("SignDet"))
                                    End If

                                    intOption = 16
                                    If Not String.IsNullOrEmpty(dtrOdbreaderConfigSettingsSipSrvrAccount("AstarSignDet").ToString) Then
                                        vboolCbAutoStartOnConn = CBool(dtrOdbreaderConfigSettingsSipSrvrAccount("AstarSignDet"))
                                    End If

                                    intOption = 17
                                    If Not String.IsNullOrEmpty(dtrOdbreaderConfigSettingsSipSrvrAccount("SingDetAccrcy").ToString) Then
                                        vstrTxtAccuracy = dtrOdbreaderConfigSettingsSipSrvrAccount("SingDetAccrcy")
                                    End If

                                    intOption = 18
                                    If Not String.IsNullOrEmpty(dtrOdbreaderConfigSettingsSipSrvrAccount("SingDetMonTp").ToString) Then
                                    End If

                                    intOption = 19
                                    ' Null or empty falls back to Monitoring under the current
                                    ' working directory, as in the cached path.
                                    If Not String.IsNullOrEmpty(dtrOdbreaderConfigSettingsSipSrvrAccount("CallRecPath").ToString) AndAlso dtrOdbreaderConfigSettingsSipSrvrAccount("CallRecPath") <> "" Then
                                        vStrPathToRecordCall = dtrOdbreaderConfigSettingsSipSrvrAccount("CallRecPath")
                                    Else
                                        vStrPathToRecordCall = Directory.GetCurrentDirectory() + "\Monitoring"
                                    End If

                                    intOption = 20
                                    If Not String.IsNullOrEmpty(dtrOdbreaderConfigSettingsSipSrvrAccount("MsgRecPath").ToString) Then
                                        vStrEdPathFileRecordwaveOnAnswerMessages = dtrOdbreaderConfigSettingsSipSrvrAccount("MsgRecPath")
                                    Else
                                        vStrEdPathFileRecordwaveOnAnswerMessages = Directory.GetCurrentDirectory() + "\Monitoring"
                                    End If

                                    intOption = 21
                                    If Not String.IsNullOrEmpty(dtrOdbreaderConfigSettingsSipSrvrAccount("MsgRecPathDl").ToString) Then
                                        vStrEdPathFileDeleteRecordwaveOnAnswerMessages = dtrOdbreaderConfigSettingsSipSrvrAccount("MsgRecPathDl")
                                    Else
                                        vStrEdPathFileDeleteRecordwaveOnAnswerMessages = Directory.GetCurrentDirectory() + "\Monitoring"
                                    End If

                                    intOption = 22
                                    If Not String.IsNullOrEmpty(dtrOdbreaderConfigSettingsSipSrvrAccount("LinNmDef").ToString) Then
                                        vstrLineNameSetAsDefault = dtrOdbreaderConfigSettingsSipSrvrAccount("LinNmDef")
                                    Else
                                        vstrLineNameSetAsDefault = ""
                                    End If

                                    intOption = 23
                                    If Not String.IsNullOrEmpty(dtrOdbreaderConfigSettingsSipSrvrAccount("VolSpDef").ToString) Then
                                        vlongVolumenSpeakerDefaul = dtrOdbreaderConfigSettingsSipSrvrAccount("VolSpDef")
                                    Else
                                        vlongVolumenSpeakerDefaul = 0
                                    End If

                                    intOption = 24
                                    If Not String.IsNullOrEmpty(dtrOdbreaderConfigSettingsSipSrvrAccount("VolMcDef").ToString) Then
                                        vlongVolumenMicrophoneDefault = dtrOdbreaderConfigSettingsSipSrvrAccount("VolMcDef")
                                    Else
                                        vlongVolumenMicrophoneDefault = 0
                                    End If

                                    intOption = 25
                                    If Not String.IsNullOrEmpty(dtrOdbreaderConfigSettingsSipSrvrAccount("AppMtor").ToString) Then
                                        vstrAppSIPPortVoIP = dtrOdbreaderConfigSettingsSipSrvrAccount("AppMtor")
                                    Else
                                        vstrAppSIPPortVoIP = ""
                                    End If

                                    intOption = 26
                                    ' Proxy and domain share intOption 26, since no update
                                    ' precedes locdom.
                                    If Not String.IsNullOrEmpty(dtrOdbreaderConfigSettingsSipSrvrAccount("vopSpPxy").ToString) Then
                                        vstrVoIpSIPProxyServer = dtrOdbreaderConfigSettingsSipSrvrAccount("vopSpPxy")
                                    Else
                                        vstrVoIpSIPProxyServer = ""
                                    End If

                                    If Not String.IsNullOrEmpty(dtrOdbreaderConfigSettingsSipSrvrAccount("locdom").ToString) Then
                                        vstrVoIpSIPDomainServer = dtrOdbreaderConfigSettingsSipSrvrAccount("locdom")
                                    Else
                                        vstrVoIpSIPDomainServer = ""
                                    End If

                                    intOption = 27
                                    If Not String.IsNullOrEmpty(dtrOdbreaderConfigSettingsSipSrvrAccount("vopSpOPxy").ToString) Then
                                        vstrVoIpSipOutBoundProxyServer = dtrOdbreaderConfigSettingsSipSrvrAccount("vopSpOPxy")
                                    Else
                                        vstrVoIpSipOutBoundProxyServer = ""
                                    End If

                                    intOption = 28
                                    If Not String.IsNullOrEmpty(dtrOdbreaderConfigSettingsSipSrvrAccount("OnRgstrSipPxy").ToString) Then
                                        vboolVoIpSipRegisterToSipProxy = CBool(dtrOdbreaderConfigSettingsSipSrvrAccount("OnRgstrSipPxy"))
                                    Else
                                        vboolVoIpSipRegisterToSipProxy = False
                                    End If

                                    intOption = 29
                                    If Not String.IsNullOrEmpty(dtrOdbreaderConfigSettingsSipSrvrAccount("OnGrlUsrSip").ToString) Then
                                        vboolUseGeneralVoIpSipLoginParameters = CBool(dtrOdbreaderConfigSettingsSipSrvrAccount("OnGrlUsrSip"))
                                    Else
                                        vboolUseGeneralVoIpSipLoginParameters = False
                                    End If

                                    intOption = 30
                                    If Not String.IsNullOrEmpty(dtrOdbreaderConfigSettingsSipSrvrAccount("OnDplyNmGrl").ToString) Then
                                        vboolUseGeneralVoIpSipDisplayName = CBool(dtrOdbreaderConfigSettingsSipSrvrAccount("OnDplyNmGrl"))
                                    Else
                                        vboolUseGeneralVoIpSipDisplayName = False
                                    End If

                                    intOption = 31
                                    If Not String.IsNullOrEmpty(dtrOdbreaderConfigSettingsSipSrvrAccount("TtGrlLn").ToString) Then
                                        vintVoIpSipTotalLine = dtrOdbreaderConfigSettingsSipSrvrAccount("TtGrlLn")
                                    Else
                                        vintVoIpSipTotalLine = 2
                                    End If

                                    If Not String.IsNullOrEmpty(dtrOdbreaderConfigSettingsSipSrvrAccount("LgUsr").ToString) Then
                                        vstrVoIpSipLoginUserId = dtrOdbreaderConfigSettingsSipSrvrAccount("LgUsr")
                                    Else
                                        vstrVoIpSipLoginUserId = ""
                                    End If

                                    If Not String.IsNullOrEmpty(dtrOdbreaderConfigSettingsSipSrvrAccount("SingDetMonTp").ToString) Then
                                        vstrVoIpSipAuthorizedUserId = dtrOdbreaderConfigSettingsSipSrvrAccount("SingDetMonTp")
                                    Else
                                        vstrVoIpSipAuthorizedUserId = ""
                                    End If

                                    If Not String.IsNullOrEmpty(dtrOdbreaderConfigSettingsSipSrvrAccount("Pwd").ToString) Then
                                        vstrVoIpSipPassword = dtrOdbreaderConfigSettingsSipSrvrAccount("Pwd")
                                    Else
                                        vstrVoIpSipPassword = ""
                                    End If

                                    intOption = 33
                                    ' Depends on vboolUseGeneralVoIpSipDisplayName set earlier in
                                    ' this same row; when False the display name keeps its earlier
                                    ' value.
                                    If vboolUseGeneralVoIpSipDisplayName = True Then
                                        If Not String.IsNullOrEmpty(dtrOdbreaderConfigSettingsSipSrvrAccount("DplyNm").ToString) Then
                                            vstrVoIpSipDisplayName = dtrOdbreaderConfigSettingsSipSrvrAccount("DplyNm")
                                        Else
                                            vstrVoIpSipDisplayName = ""
                                        End If
                                    End If

                                    intOption = 34
                                    ' Copied whatever the flag, so with the flag True both
                                    ' display-name settings hold the same DplyNm text.
                                    If Not String.IsNullOrEmpty(dtrOdbreaderConfigSettingsSipSrvrAccount("DplyNm").ToString) Then
                                        vstrVoIpSipDisplayNameAsExtension = dtrOdbreaderConfigSettingsSipSrvrAccount("DplyNm")
                                    Else
                                        vstrVoIpSipDisplayNameAsExtension = ""
                                    End If

                                    If Not String.IsNullOrEmpty(dtrOdbreaderConfigSettingsSipSrvrAccount("OnUseCabLnDef").ToString) Then
                                        vboolActivateVoIpSipStationLineDefault = CBool(dtrOdbreaderConfigSettingsSipSrvrAccount("OnUseCabLnDef"))
                                    Else
                                        vboolActivateVoIpSipStationLineDefault = False
                                    End If

                                    intOption = 35
                                    ' Codec and audio flags become 1 when the column equals True
                                    ' and 0 otherwise, including null.
                                    If Not String.IsNullOrEmpty(dtrOdbreaderConfigSettingsSipSrvrAccount("cdcGSM610").ToString) AndAlso dtrOdbreaderConfigSettingsSipSrvrAccount("cdcGSM610") = True Then
                                        vIntchkCheckGSM610 = 1
                                    Else
                                        vIntchkCheckGSM610 = 0
                                    End If

                                    intOption = 36
                                    If Not String.IsNullOrEmpty(dtrOdbreaderConfigSettingsSipSrvrAccount("cdcILBC").ToString) AndAlso dtrOdbreaderConfigSettingsSipSrvrAccount("cdcILBC") = True Then
                                        vIntchkCheckiLBC = 1
                                    Else
                                        vIntchkCheckiLBC = 0
                                    End If

                                    intOption = 37
                                    If Not String.IsNullOrEmpty(dtrOdbreaderConfigSettingsSipSrvrAccount("cdcG711A").ToString) AndAlso dtrOdbreaderConfigSettingsSipSrvrAccount("cdcG711A") = True Then
                                        vIntchkCheckG711A = 1
                                    Else
                                        vIntchkCheckG711A = 0
                                    End If

                                    intOption = 38
                                    If Not String.IsNullOrEmpty(dtrOdbreaderConfigSettingsSipSrvrAccount("cdcG711U").ToString) AndAlso dtrOdbreaderConfigSettingsSipSrvrAccount("cdcG711U") = True Then
                                        vIntchkCheckG711U = 1
                                    Else
                                        vIntchkCheckG711U = 0
                                    End If

                                    intOption = 39
                                    If Not String.IsNullOrEmpty(dtrOdbreaderConfigSettingsSipSrvrAccount("vopEchoCncl").ToString) AndAlso dtrOdbreaderConfigSettingsSipSrvrAccount("vopEchoCncl") = True Then
                                        vIntchkCheckEchoCancel = 1
                                    Else
                                        vIntchkCheckEchoCancel = 0
                                    End If

                                    intOption = 40
                                    If Not String.IsNullOrEmpty(dtrOdbreaderConfigSettingsSipSrvrAccount("vopAGC").ToString) AndAlso dtrOdbreaderConfigSettingsSipSrvrAccount("vopAGC") = True Then
                                        vIntchkCheckAGC = 1
                                    Else
                                        vIntchkCheckAGC = 0
                                    End If

                                    intOption = 41
                                    If Not String.IsNullOrEmpty(dtrOdbreaderConfigSettingsSipSrvrAccount("vopMicBoost").ToString) AndAlso dtrOdbreaderConfigSettingsSipSrvrAccount("vopMicBoost") = True Then
                                        vIntchkCheckMicBoost = 1
                                    Else
                                        vIntchkCheckMicBoost = 0
                                    End If

                                    intOption = 42
                                    If Not String.IsNullOrEmpty(dtrOdbreaderConfigSettingsSipSrvrAccount("vopNDisturb").ToString) AndAlso dtrOdbreaderConfigSettingsSipSrvrAccount("vopNDisturb") = True Then
                                        vIntchkCheckDisturb = 1
                                    Else
                                        vIntchkCheckDisturb = 0
                                    End If

                                    intOption = 43
                                    ' DlrPBx also feeds vboolPDDialerRunningAnswerMachineLocal
                                    ' further down, so both end equal after each row.
                                    If Not String.IsNullOrEmpty(dtrOdbreaderConfigSettingsSipSrvrAccount("DlrPBx").ToString) Then
                                        vboolPDDialerRunningOnPBx = CBool(dtrOdbreaderConfigSettingsSipSrvrAccount("DlrPBx"))
                                    Else
                                        vboolPDDialerRunningOnPBx = False
                                    End If

                                    intOption = 44
                                    If Not String.IsNullOrEmpty(dtrOdbreaderConfigSettingsSipSrvrAccount("OnHgupDiscnnt").ToString) Then
                                        vboolHangupDialNextOnClientHangupPhone = CBool(dtrOdbreaderConfigSettingsSipSrvrAccount("OnHgupDiscnnt"))
                                    Else
                                        vboolHangupDialNextOnClientHangupPhone = False
                                    End If

                                    intOption = 45
                                    If Not String.IsNullOrEmpty(dtrOdbreaderConfigSettingsSipSrvrAccount("OnGrlvopSpPxy").ToString) Then
                                        vboolUseGeneralSipProxyServer = CBool(dtrOdbreaderConfigSettingsSipSrvrAccount("OnGrlvopSpPxy"))
                                    Else
                                        vboolUseGeneralSipProxyServer = False
                                    End If

                                    intOption = 46
                                    If Not String.IsNullOrEmpty(dtrOdbreaderConfigSettingsSipSrvrAccount("InbCllrIdTp").ToString) Then
                                        ' CLng rounds fractional values to the nearest whole
                                        ' number, halves to even, and throws on non-numeric text.
                                        vlngOnInboundCallerIdType = CLng(dtrOdbreaderConfigSettingsSipSrvrAccount("InbCllrIdTp"))
                                    Else
                                        vlngOnInboundCallerIdType = 0
                                    End If

                                    intOption = 47
                                    If Not String.IsNullOrEmpty(dtrOdbreaderConfigSettingsSipSrvrAccount("MsgPckup").ToString) Then
                                        vstrMessagesPickupString = dtrOdbreaderConfigSettingsSipSrvrAccount("MsgPckup")
                                    Else
                                        vstrMessagesPickupString = "*89"
                                    End If

                                    intOption = 48
                                    If Not String.IsNullOrEmpty(dtrOdbreaderConfigSettingsSipSrvrAccount("OnHngpOutss").ToString) Then
                                        vboolEnabledRingOutBoundCallToHangupInSeconds = CBool(dtrOdbreaderConfigSettingsSipSrvrAccount("OnHngpOutss"))
                                    Else
                                        vboolEnabledRingOutBoundCallToHangupInSeconds = False
                                    End If

                                    intOption = 49
                                    If Not String.IsNullOrEmpty(dtrOdbreaderConfigSettingsSipSrvrAccount("TtRngsToHngpOutss").ToString) Then
                                        ' Defaults to 17 when the column is null or empty.
                                        vintTotalRingOutBoundCallToHangupInSeconds = dtrOdbreaderConfigSettingsSipSrvrAccount("TtRngsToHngpOutss")
                                    Else
                                        vintTotalRingOutBoundCallToHangupInSeconds = 17
                                    End If

                                    intOption = 50
                                    If Not String.IsNullOrEmpty(dtrOdbreaderConfigSettingsSipSrvrAccount("msgPly").ToString) Then
                                        vstrDigitPlayMessages = dtrOdbreaderConfigSettingsSipSrvrAccount("msgPly").ToString.Trim
                                    End If

                                    intOption = 51
                                    If Not String.IsNullOrEmpty(dtrOdbreaderConfigSettingsSipSrvrAccount("msgNxt").ToString) Then
                                        vstrDigitNextMessages = dtrOdbreaderConfigSettingsSipSrvrAccount("msgNxt").ToString.Trim
                                    End If

                                    intOption = 52
                                    If Not String.IsNullOrEmpty(dtrOdbreaderConfigSettingsSipSrvrAccount("msgRpt").ToString) Then
                                        vstrDigitRepeatMessages = dtrOdbreaderConfigSettingsSipSrvrAccount("msgRpt").ToString.Trim
                                    End If

                                    intOption = 53
                                    If Not String.IsNullOrEmpty(dtrOdbreaderConfigSettingsSipSrvrAccount("msgDlt").ToString) Then
                                        vstrDigitDeleteMessages = dtrOdbreaderConfigSettingsSipSrvrAccount("msgDlt").ToString.Trim
                                    End If

                                    intOption = 54
                                    If Not String.IsNullOrEmpty(dtrOdbreaderConfigSettingsSipSrvrAccount("OnMltplExtCab").ToString) Then
                                        ' The value is converted to trimmed text before CBool,
                                        ' unlike the other Boolean columns.
                                        vboolEnabledMultipleExtensionsOnCab = CBool(dtrOdbreaderConfigSettingsSipSrvrAccount("OnMltplExtCab").ToString.Trim)
                                    Else
                                        vboolEnabledMultipleExtensionsOnCab = False
                                    End If

                                    intOption = 55
                                    If Not String.IsNullOrEmpty(dtrOdbreaderConfigSettingsSipSrvrAccount("DlrPBx").ToString) Then
                                        vboolPDDialerRunningAnswerMachineLocal = CBool(dtrOdbreaderConfigSettingsSipSrvrAccount("DlrPBx"))
                                    Else
                                        vboolPDDialerRunningAnswerMachineLocal = False
                                    End If

                                    intOption = 56
                                    If Not String.IsNullOrEmpty(dtrOdbreaderConfigSettingsSipSrvrAccount("OnMltplCllsInb").ToString) Then
                                        vboolPDDisallowAgentsManageMultipleCallsCampaign = CBool(dtrOdbreaderConfigSettingsSipSrvrAccount("OnMltplCllsInb"))
                                    Else
                                        vboolPDDisallowAgentsManageMultipleCallsCampaign = False
                                    End If

                                    intOption = 57
                                    ' No Else, so an empty column keeps the action value held
                                    ' before this row.
                                    If Not String.IsNullOrEmpty(dtrOdbreaderConfigSettingsSipSrvrAccount("ActnOnMltplCllsInb").ToString) Then
                                        vintActionOnDisallowAgentsManageMultipleCalls = CInt(dtrOdbreaderConfigSettingsSipSrvrAccount("ActnOnMltplCllsInb"))
                                    End If

                                    intOption = 58
                                    If Not String.IsNullOrEmpty(dtrOdbreaderConfigSettingsSipSrvrAccount("ExtOnMltplCllsInb").ToString) Then
                                        vstrExtensionOnDisallowAgentsManageMultipleCalls = dtrOdbreaderConfigSettingsSipSrvrAccount("ExtOnMltplCllsInb").ToString.Trim
                                    Else
                                        vstrExtensionOnDisallowAgentsManageMultipleCalls = ""
                                    End If

                                    intOption = 59
                                    If Not String.IsNullOrEmpty(dtrOdbreaderConfigSettingsSipSrvrAccount("EnbldIncPopAgnBsy").ToString) Then
                                        vboolShowIncCallsPopupWhenAgentBusy = CBool(dtrOdbreaderConfigSettingsSipSrvrAccount("EnbldIncPopAgnBsy"))
                                    Else
                                        vboolShowIncCallsPopupWhenAgentBusy = False
                                    End If

                                    ' No intOption update precedes DomPrt, so a failure here
                                    ' reports 59.
                                    If Not String.IsNullOrEmpty(dtrOdbreaderConfigSettingsSipSrvrAccount("DomPrt").ToString) Then
                                        m_gvstrSipServerAccountSelectedBackupFailOver = dtrOdbreaderConfigSettingsSipSrvrAccount("DomPrt")
                                    Else
                                        m_gvstrSipServerAccountSelectedBackupFailOver = ""
                                    End If

                                    intOption = 60
                                    ' Copied from the previously selected default account, not
                                    ' from the row, so every row sets the same value.
                                    vstrdataDialPlanSQLString = vstrSipServerAccountSelectedDefault.Trim

                                End While
                            End If

                            ' Reached after all rows, or directly when HasRows was False.
                            sqlConncnConEvviTix8.Close()

                        Catch Exc As Exception
                            ' The connection is closed before logging so a later call can open it
                            ' again; if Close itself throws, that exception leaves this Catch and
                            ' is only logged by the outermost Catch with 90017.
                            sqlConncnConEvviTix8.Close()
                            ' The log file is Logfile.txt under the current directory, the same
                            ' base directory used for the Monitoring defaults.
                            Modgrl.UpdateLog("Error 87009 " + Exc.Message, CurDir.Trim() + "\Logfile.txt")
                            ' Here the log entry is written before the dialog appears.
                            MsgBox("Error #87009, " & Err.Description & ". " & "Please contact your system manager. " & intOption, MsgBoxStyle.OkOnly)

                        End Try

                    End If

                Else
                    ' intOption 1 marks the Access path; a failure opening the connection or
                    ' running the query reports 1.
                    intOption = 1
                    ' sqlString is not declared in this method, so this call overwrites whatever
                    ' query text it held. OLE DB binds ? by position, so the parameter added below
                    ' fills it whatever name it carries.
                    sqlString = "select * from dtSpSrvr92101 where AccNm = ?"

                    Try
                        ' A new OleDbConnection from gStrConnectionStringDB1 is assigned to
                        ' the shared field OledbConnEvviTix1 on every call, replacing the one it
                        ' held before.
                        OledbConnEvviTix1 = New OleDb.OleDbConnection(gStrConnectionStringDB1)
                    Catch Exc As Exception

                    End Try

                    ' The command is built outside any inner Try, so an exception here reaches
                    ' only the outermost Catch, which logs 90017 without a dialog.
                    Dim dbrComEvviTixOledbSelect = New OleDb.OleDbCommand(sqlString, OledbConnEvviTix1)
                    dbrComEvviTixOledbSelect.CommandType = CommandType.Text
                    ' AddWithValue infers the parameter type from the String value of the trimmed
                    ' name.
                    dbrComEvviTixOledbSelect.Parameters.AddWithValue("@AccNm", cssSipServerAccount.Trim)

                    Try

                        ' Opens the connection created just above for this call.
                        OledbConnEvviTix1.Open()
                        OledbDtrConfigSettingsSipSrvrAcc = dbrComEvviTixOledbSelect.ExecuteReader()
                        ' With no rows nothing is assigned and the connection is closed below
                        ' without a message.
                        If OledbDtrConfigSettingsSipSrvrAcc.HasRows() Then
                            intOption = 9  ' Se usa dentro del bloque , no despues de salir de la rutina.
                            ' As in the ODBC path every returned row is applied with no early
                            ' exit, so the last row decides each column that has an Else default.
                            While OledbDtrConfigSettingsSipSrvrAcc.Read

                                If Not String.IsNullOrEmpty(OledbDtrConfigSettingsSipSrvrAcc("AnsOn").ToString) Then
                                    ' a true value , zero is false, and any other value is true and also -1.
                                    EvviTixVariables.gmboolvarAnsweringModeOn = OledbDtrConfigSettingsSipSrvrAcc("AnsOn")
                                Else
                                    EvviTixVariables.gmboolvarAnsweringModeOn = False
                                End If

                                intOption = 3
                                If Not String.IsNullOrEmpty(OledbDtrConfigSettingsSipSrvrAcc("AnsMshOn").ToString) Then
                                    ' a true value , zero is false, and any other value is true and also -1.
                                    EvviTixVariables.gmboolvarAnswerMachineOn = OledbDtrConfigSettingsSipSrvrAcc("AnsMshOn")
                                Else
                                    EvviTixVariables.gmboolvarAnswerMachineOn = False
                                End If

                                intOption = 4
                                If Not String.IsNullOrEmpty(OledbDtrConfigSettingsSipSrvrAcc("phLen").ToString) Then
                                    vintAppSIPRptPortVoipSelected = OledbDtrConfigSettingsSipSrvrAcc("phLen")
                                Else
                                    vintAppSIPRptPortVoipSelected = 0
                                End If

                                intOption = 5
                                If Not String.IsNullOrEmpty(OledbDtrConfigSettingsSipSrvrAcc("LocACde").ToString) Then
                                    EvviTixVariables.varDialingRulesLocalAreaCode = OledbDtrConfigSettingsSipSrvrAcc("LocACde")
                                Else
                                    EvviTixVariables.varDialingRulesLocalAreaCode = ""
                                End If

                                intOption = 6
                                If Not String.IsNullOrEmpty(OledbDtrConfigSettingsSipSrvrAcc("LocCallDl").ToString) Then
                                    EvviTixVariables.varDialingRulesUsedForLocalCalls = OledbDtrConfigSettingsSipSrvrAcc("LocCallDl")
                                Else
                                    EvviTixVariables.varDialingRulesUsedForLocalCalls = ""
                                End If

                                intOption = 7
                                If Not String.IsNullOrEmpty(OledbDtrConfigSettingsSipSrvrAcc("LngDCallDl").ToString) Then
                                    EvviTixVariables.varDialingRulesUsedForLongDistanceCalls = OledbDtrConfigSettingsSipSrvrAcc("LngDCallDl")
                                Else
                                    EvviTixVariables.varDialingRulesUsedForLongDistanceCalls = ""
                                End If

                                intOption = 8
                                If Not String.IsNullOrEmpty(OledbDtrConfigSettingsSipSrvrAcc("DiaUTne").ToString) Then
                                    ' CBool also accepts the text True or False; other non-numeric
                                    ' text throws and is reported with message 87010.
                                    EvviTixVariables.varDialingRulesUseToneOnCalls = CBool(OledbDtrConfigSettingsSipSrvrAcc("DiaUTne"))
                                Else
                                    EvviTixVariables.varDialingRulesUseToneOnCalls = False
                                End If

                                intOption = 9
                                If Not String.IsNullOrEmpty(OledbDtrConfigSettingsSipSrvrAcc("DiaUPlse").ToString) Then
                                    EvviTixVariables.varDialingRulesUsePulseOnCalls = CBool(OledbDtrConfigSettingsSipSrvrAcc("DiaUPlse"))
                                Else
                                    EvviTixVariables.varDialingRulesUsePulseOnCalls = False
                                End If

                                intOption = 10
                                If Not String.IsNullOrEmpty(OledbDtrConfigSettingsSipSrvrAcc("done").ToString) Then
                                    ' a true value , zero is false, and any other value is true and also -1.
                                    EvviTixVariables.m_gvintEnabledRegisterFailOver = OledbDtrConfigSettingsSipSrvrAcc("done")
                                Else
                                    EvviTixVariables.m_gvintEnabledRegisterFailOver = False
                                End If

                                intOption = 11
                                ' si vBoolCBAcceptOnOffering , permite poner en disponible inclusive , cuando se usa lista de agentes conectados por lineas de telefono tradicionales.
                                ' Por default para lista de agentes conectados por demora , esta desactivada para lista de agentes conectados por lineas vop.
                                If Not String.IsNullOrEmpty(OledbDtrConfigSettingsSipSrvrAcc("AccOnOffr").ToString) AndAlso OledbDtrConfigSettingsSipSrvrAcc("AccOnOffr") = True Then
                                    vBoolCBAcceptOnOffering = True
                                Else
                                    vBoolCBAcceptOnOffering = False
                                End If

                                intOption = 12
                                If Not String.IsNullOrEmpty(OledbDtrConfigSettingsSipSrvrAcc("AnsOnOffr").ToString) AndAlso OledbDtrConfigSettingsSipSrvrAcc("AnsOnOffr") = True Then
                                    vBoolCbAnswerOnOffering = True
                                Else
                                    vBoolCbAnswerOnOffering = False
                                End If

                                intOption = 13
                                If Not String.IsNullOrEmpty(OledbDtrConfigSettingsSipSrvrAcc("FileWavPB").ToString) Then
                                    ' The VB Trim function converts the column Object to String
                                    ' before trimming; the ODBC path reaches the same result with
                                    ' ToString.Trim.
                                    vStrEdPlayBackWaveFileName = Trim(OledbDtrConfigSettingsSipSrvrAcc("FileWavPB"))
                                End If

                                intOption = 14
                                If Not String.IsNullOrEmpty(OledbDtrConfigSettingsSipSrvrAcc("RinOnAns").ToString) Then
                                    ' No Else, so an empty RinOnAns keeps the ring count held
                                    ' before this call.
                                    vIntAutoAnswerAfterRings = Trim(OledbDtrConfigSettingsSipSrvrAcc("RinOnAns"))
                                End If

                                intOption = 15
                                If Not String.IsNullOrEmpty(OledbDtrConfigSettingsSipSrvrAcc("SignDet").ToString) Then
                                    vboolOnSignalsDetect = CBool(OledbDtrConfigSettingsSipSrvrAcc("SignDet"))
                                End If

                                intOption = 16
                                If Not String.IsNullOrEmpty(OledbDtrConfigSettingsSipSrvrAcc("AstarSignDet").ToString) Then
                                    vboolCbAutoStartOnConn = CBool(OledbDtrConfigSettingsSipSrvrAcc("AstarSignDet"))
                                End If

                                intOption = 17
                                If Not String.IsNullOrEmpty(OledbDtrConfigSettingsSipSrvrAcc("SingDetAccrcy").ToString) Then
                                    vstrTxtAccuracy = OledbDtrConfigSettingsSipSrvrAcc("SingDetAccrcy")
                                End If

                                intOption = 18
                                If Not String.IsNullOrEmpty(OledbDtrConfigSettingsSipSrvrAcc("SingDetMonTp").ToString) Then
                                End If

                                intOption = 19
                                ' Null or empty falls back to Monitoring under the current working
                                ' directory.
                                If Not String.IsNullOrEmpty(OledbDtrConfigSettingsSipSrvrAcc("CallRecPath").ToString) AndAlso OledbDtrConfigSettingsSipSrvrAcc("CallRecPath") <> "" Then
                                    vStrPathToRecordCall = OledbDtrConfigSettingsSipSrvrAcc("CallRecPath")
                                Else
                                    vStrPathToRecordCall = Directory.GetCurrentDirectory() + "\Monitoring"
                                End If

                                intOption = 20
                                If Not String.IsNullOrEmpty(OledbDtrConfigSettingsSipSrvrAcc("MsgRecPath").ToString) Then
                                    vStrEdPathFileRecordwaveOnAnswerMessages = OledbDtrConfigSettingsSipSrvrAcc("MsgRecPath")
                                Else
                                    vStrEdPathFileRecordwaveOnAnswerMessages = Directory.GetCurrentDirectory() + "\Monitoring"
                                End If

                                intOption = 21
                                If Not String.IsNullOrEmpty(OledbDtrConfigSettingsSipSrvrAcc("MsgRecPathDl").ToString) Then
                                    vStrEdPathFileDeleteRecordwaveOnAnswerMessages = OledbDtrConfigSettingsSipSrvrAcc("MsgRecPathDl")
                                Else
                                    vStrEdPathFileDeleteRecordwaveOnAnswerMessages = Directory.GetCurrentDirectory() + "\Monitoring"
                                End If

                                intOption = 22
                                If Not String.IsNullOrEmpty(OledbDtrConfigSettingsSipSrvrAcc("LinNmDef").ToString) Then
                                    vstrLineNameSetAsDefault = OledbDtrConfigSettingsSipSrvrAcc("LinNmDef")
                                Else
                                    vstrLineNameSetAsDefault = ""
                                End If

                                intOption = 23
                                If Not String.IsNullOrEmpty(OledbDtrConfigSettingsSipSrvrAcc("VolSpDef").ToString) Then
                                    vlongVolumenSpeakerDefaul = OledbDtrConfigSettingsSipSrvrAcc("VolSpDef")
                                Else
                                    vlongVolumenSpeakerDefaul = 0
                                End If

                                intOption = 24
                                If Not String.IsNullOrEmpty(OledbDtrConfigSettingsSipSrvrAcc("VolMcDef").ToString) Then
                                    vlongVolumenMicrophoneDefault = OledbDtrConfigSettingsSipSrvrAcc("VolMcDef")
                                Else
                                    vlongVolumenMicrophoneDefault = 0
                                End If

                                intOption = 25
                                If Not String.IsNullOrEmpty(OledbDtrConfigSettingsSipSrvrAcc("AppMtor").ToString) Then
                                    vstrAppSIPPortVoIP = OledbDtrConfigSettingsSipSrvrAcc("AppMtor")
                                Else
                                    vstrAppSIPPortVoIP = ""
                                End If

                                intOption = 26
                                If Not String.IsNullOrEmpty(OledbDtrConfigSettingsSipSrvrAcc("vopSpPxy").ToString) Then
                                    vstrVoIpSIPProxyServer = OledbDtrConfigSettingsSipSrvrAcc("vopSpPxy")
                                Else
                                    vstrVoIpSIPProxyServer = ""
                                End If

                                If Not String.IsNullOrEmpty(OledbDtrConfigSettingsSipSrvrAcc("locdom").ToString) Then
                                    vstrVoIpSIPDomainServer = OledbDtrConfigSettingsSipSrvrAcc("locdom")
                                Else
                                    vstrVoIpSIPDomainServer = ""
                                End If

                                intOption = 27
                                If Not String.IsNullOrEmpty(OledbDtrConfigSettingsSipSrvrAcc("vopSpOPxy").ToString) Then
                                    vstrVoIpSipOutBoundProxyServer = OledbDtrConfigSettingsSipSrvrAcc("vopSpOPxy")
                                Else
                                    vstrVoIpSipOutBoundProxyServer = ""
                                End If

                                intOption = 28
                                If Not String.IsNullOrEmpty(OledbDtrConfigSettingsSipSrvrAcc("OnRgstrSipPxy").ToString) Then
                                    vboolVoIpSipRegisterToSipProxy = CBool(OledbDtrConfigSettingsSipSrvrAcc("OnRgstrSipPxy"))
                                Else
                                    vboolVoIpSipRegisterToSipProxy = False
                                End If

                                intOption = 29
                                If Not String.IsNullOrEmpty(OledbDtrConfigSettingsSipSrvrAcc("OnGrlUsrSip").ToString) Then
                                    vboolUseGeneralVoIpSipLoginParameters = CBool(OledbDtrConfigSettingsSipSrvrAcc("OnGrlUsrSip"))
                                Else
                                    vboolUseGeneralVoIpSipLoginParameters = False
                                End If

                                intOption = 30
                                If Not String.IsNullOrEmpty(OledbDtrConfigSettingsSipSrvrAcc("OnDplyNmGrl").ToString) Then
                                    vboolUseGeneralVoIpSipDisplayName = CBool(OledbDtrConfigSettingsSipSrvrAcc("OnDplyNmGrl"))
                                Else
                                    vboolUseGeneralVoIpSipDisplayName = False
                                End If

                                intOption = 31
                                If Not String.IsNullOrEmpty(OledbDtrConfigSettingsSipSrvrAcc("TtGrlLn").ToString) Then
                                    vintVoIpSipTotalLine = OledbDtrConfigSettingsSipSrvrAcc("TtGrlLn")
                                Else
                                    vintVoIpSipTotalLine = 2
                                End If

                                If Not String.IsNullOrEmpty(OledbDtrConfigSettingsSipSrvrAcc("LgUsr").ToString) Then
                                    vstrVoIpSipLoginUserId = OledbDtrConfigSettingsSipSrvrAcc("LgUsr")
                                Else
                                    vstrVoIpSipLoginUserId = ""
                                End If

                                ' The authorized user id comes from column SingDetMonTp, as in the
                                ' other two branches.
                                If Not String.IsNullOrEmpty(OledbDtrConfigSettingsSipSrvrAcc("SingDetMonTp").ToString) Then
                                    vstrVoIpSipAuthorizedUserId = OledbDtrConfigSettingsSipSrvrAcc("SingDetMonTp")
                                Else
                                    vstrVoIpSipAuthorizedUserId = ""
                                End If

                                If Not String.IsNullOrEmpty(OledbDtrConfigSettingsSipSrvrAcc("Pwd").ToString) Then
                                    vstrVoIpSipPassword = OledbDtrConfigSettingsSipSrvrAcc("Pwd")
                                Else
                                    vstrVoIpSipPassword = ""
                                End If

                                intOption = 33
                                ' Tests the flag set from OnDplyNmGrl earlier in this row; when
                                ' False the display name keeps its earlier value.
                                If vboolUseGeneralVoIpSipDisplayName = True Then
                                    If Not String.IsNullOrEmpty(OledbDtrConfigSettingsSipSrvrAcc("DplyNm").ToString) Then
                                        vstrVoIpSipDisplayName = OledbDtrConfigSettingsSipSrvrAcc("DplyNm")
                                    Else
                                        vstrVoIpSipDisplayName = ""
                                    End If
                                End If

                                intOption = 34
                                If Not String.IsNullOrEmpty(OledbDtrConfigSettingsSipSrvrAcc("DplyNm").ToString) Then
                                    vstrVoIpSipDisplayNameAsExtension = OledbDtrConfigSettingsSipSrvrAcc("DplyNm")
                                Else
                                    vstrVoIpSipDisplayNameAsExtension = ""
                                End If

                                If Not String.IsNullOrEmpty(OledbDtrConfigSettingsSipSrvrAcc("OnUseCabLnDef").ToString) Then
                                    vboolActivateVoIpSipStationLineDefault = CBool(OledbDtrConfigSettingsSipSrvrAcc("OnUseCabLnDef"))
                                Else
                                    vboolActivateVoIpSipStationLineDefault = False
                                End If

                                intOption = 35
                                ' The same 1 or 0 mapping for codec and audio options as in the
                                ' other branches.
                                If Not String.IsNullOrEmpty(OledbDtrConfigSettingsSipSrvrAcc("cdcGSM610").ToString) AndAlso OledbDtrConfigSettingsSipSrvrAcc("cdcGSM610") = True Then
                                    vIntchkCheckGSM610 = 1
                                Else
                                    vIntchkCheckGSM610 = 0
                                End If

                                intOption = 36
                                If Not String.IsNullOrEmpty(OledbDtrConfigSettingsSipSrvrAcc("cdcILBC").ToString) AndAlso OledbDtrConfigSettingsSipSrvrAcc("cdcILBC") = True Then
                                    vIntchkCheckiLBC = 1
                                Else
                                    vIntchkCheckiLBC = 0
                                End If

                                intOption = 37
                                If Not String.IsNullOrEmpty(OledbDtrConfigSettingsSipSrvrAcc("cdcG711A").ToString) AndAlso OledbDtrConfigSettingsSipSrvrAcc("cdcG711A") = True Then
                                    vIntchkCheckG711A = 1
                                Else
                                    vIntchkCheckG711A = 0
                                End If

                                intOption = 38
                                If Not String.IsNullOrEmpty(OledbDtrConfigSettingsSipSrvrAcc("cdcG711U").ToString) AndAlso OledbDtrConfigSettingsSipSrvrAcc("cdcG711U") = True Then
                                    vIntchkCheckG711U = 1
                                Else
                                    vIntchkCheckG711U = 0
                                End If

                                intOption = 39
                                If Not String.IsNullOrEmpty(OledbDtrConfigSettingsSipSrvrAcc("vopEchoCncl").ToString) AndAlso OledbDtrConfigSettingsSipSrvrAcc("vopEchoCncl") = True Then
                                    vIntchkCheckEchoCancel = 1
                                Else
                                    vIntchkCheckEchoCancel = 0
                                End If

                                intOption = 40
                                If Not String.IsNullOrEmpty(OledbDtrConfigSettingsSipSrvrAcc("vopAGC").ToString) AndAlso OledbDtrConfigSettingsSipSrvrAcc("vopAGC") = True Then
                                    vIntchkCheckAGC = 1
                                Else
                                    vIntchkCheckAGC = 0
                                End If

                                intOption = 41
                                If Not String.IsNullOrEmpty(OledbDtrConfigSettingsSipSrvrAcc("vopMicBoost").ToString) AndAlso OledbDtrConfigSettingsSipSrvrAcc("vopMicBoost") = True Then
                                    vIntchkCheckMicBoost = 1
                                Else
                                    vIntchkCheckMicBoost = 0
                                End If

                                intOption = 42
                                If Not String.IsNullOrEmpty(OledbDtrConfigSettingsSipSrvrAcc("vopNDisturb").ToString) AndAlso OledbDtrConfigSettingsSipSrvrAcc("vopNDisturb") = True Then
                                    vIntchkCheckDisturb = 1
                                Else
                                    vIntchkCheckDisturb = 0
                                End If

                                intOption = 43
                                If Not String.IsNullOrEmpty(OledbDtrConfigSettingsSipSrvrAcc("DlrPBx").ToString) Then
                                    vboolPDDialerRunningOnPBx = CBool(OledbDtrConfigSettingsSipSrvrAcc("DlrPBx"))
                                Else
                                    vboolPDDialerRunningOnPBx = False
                                End If

                                intOption = 44
                                If Not String.IsNullOrEmpty(OledbDtrConfigSettingsSipSrvrAcc("OnHgupDiscnnt").ToString) Then
                                    vboolHangupDialNextOnClientHangupPhone = CBool(OledbDtrConfigSettingsSipSrvrAcc("OnHgupDiscnnt"))
                                Else
                                    vboolHangupDialNextOnClientHangupPhone = False
                                End If

                                intOption = 45
                                If Not String.IsNullOrEmpty(OledbDtrConfigSettingsSipSrvrAcc("OnGrlvopSpPxy").ToString) Then
                                    vboolUseGeneralSipProxyServer = CBool(OledbDtrConfigSettingsSipSrvrAcc("OnGrlvopSpPxy"))
                                Else
                                    vboolUseGeneralSipProxyServer = False
                                End If

                                intOption = 46
                                If Not String.IsNullOrEmpty(OledbDtrConfigSettingsSipSrvrAcc("InbCllrIdTp").ToString) Then
                                    vlngOnInboundCallerIdType = CLng(OledbDtrConfigSettingsSipSrvrAcc("InbCllrIdTp"))
                                Else
                                    vlngOnInboundCallerIdType = 0
                                End If

                                intOption = 47
                                If Not String.IsNullOrEmpty(OledbDtrConfigSettingsSipSrvrAcc("MsgPckup").ToString) Then
                                    vstrMessagesPickupString = OledbDtrConfigSettingsSipSrvrAcc("MsgPckup")
                                Else
                                    vstrMessagesPickupString = "*89"
                                End If

                                intOption = 48
                                If Not String.IsNullOrEmpty(OledbDtrConfigSettingsSipSrvrAcc("OnHngpOutss").ToString) Then
                                    vboolEnabledRingOutBoundCallToHangupInSeconds = CBool(OledbDtrConfigSettingsSipSrvrAcc("OnHngpOutss"))
                                Else
                                    vboolEnabledRingOutBoundCallToHangupInSeconds = False
                                End If

                                intOption = 49
                                If Not String.IsNullOrEmpty(OledbDtrConfigSettingsSipSrvrAcc("TtRngsToHngpOutss").ToString) Then
                                    vintTotalRingOutBoundCallToHangupInSeconds = OledbDtrConfigSettingsSipSrvrAcc("TtRngsToHngpOutss")
                                Else
                                    vintTotalRingOutBoundCallToHangupInSeconds = 17
                                End If

                                intOption = 50
                                If Not String.IsNullOrEmpty(OledbDtrConfigSettingsSipSrvrAcc("msgPly").ToString) Then
                                    vstrDigitPlayMessages = Trim(OledbDtrConfigSettingsSipSrvrAcc("msgPly"))
                                End If

                                intOption = 51
                                If Not String.IsNullOrEmpty(OledbDtrConfigSettingsSipSrvrAcc("msgNxt").ToString) Then
                                    vstrDigitNextMessages = Trim(OledbDtrConfigSettingsSipSrvrAcc("msgNxt"))
                                End If

                                intOption = 52
                                If Not String.IsNullOrEmpty(OledbDtrConfigSettingsSipSrvrAcc("msgRpt").ToString) Then
                                    vstrDigitRepeatMessages = Trim(OledbDtrConfigSettingsSipSrvrAcc("msgRpt"))
                                End If

                                intOption = 53
                                If Not String.IsNullOrEmpty(OledbDtrConfigSettingsSipSrvrAcc("msgDlt").ToString) Then
                                    vstrDigitDeleteMessages = Trim(OledbDtrConfigSettingsSipSrvrAcc("msgDlt"))
                                End If

                                intOption = 54
                                If Not String.IsNullOrEmpty(OledbDtrConfigSettingsSipSrvrAcc("OnMltplExtCab").ToString) Then
                                    ' CBool of the trimmed text, matching the ToString.Trim form
                                    ' used in the other branches.
                                    vboolEnabledMultipleExtensionsOnCab = CBool(Trim(OledbDtrConfigSettingsSipSrvrAcc("OnMltplExtCab")))
                                Else
                                    vboolEnabledMultipleExtensionsOnCab = False
                                End If

                                intOption = 55
                                If Not String.IsNullOrEmpty(OledbDtrConfigSettingsSipSrvrAcc("DlrPBx").ToString) Then
                                    vboolPDDialerRunningAnswerMachineLocal = CBool(OledbDtrConfigSettingsSipSrvrAcc("DlrPBx"))
                                Else
                                    vboolPDDialerRunningAnswerMachineLocal = False
                                End If

                                intOption = 56
                                If Not String.IsNullOrEmpty(OledbDtrConfigSettingsSipSrvrAcc("OnMltplCllsInb").ToString) Then
                                    vboolPDDisallowAgentsManageMultipleCallsCampaign = CBool(OledbDtrConfigSettingsSipSrvrAcc("OnMltplCllsInb"))
                                Else
                                    vboolPDDisallowAgentsManageMultipleCallsCampaign = False
                                End If

                                intOption = 57
                                If Not String.IsNullOrEmpty(OledbDtrConfigSettingsSipSrvrAcc("ActnOnMltplCllsInb").ToString) Then
                                    vintActionOnDisallowAgentsManageMultipleCalls = CInt(OledbDtrConfigSettingsSipSrvrAcc("ActnOnMltplCllsInb"))
                                End If

                                intOption = 58
                                If Not String.IsNullOrEmpty(OledbDtrConfigSettingsSipSrvrAcc("ExtOnMltplCllsInb").ToString) Then
                                    vstrExtensionOnDisallowAgentsManageMultipleCalls = Trim(OledbDtrConfigSettingsSipSrvrAcc("ExtOnMltplCllsInb"))
                                Else
                                    vstrExtensionOnDisallowAgentsManageMultipleCalls = ""
                                End If

                                intOption = 59
                                If Not String.IsNullOrEmpty(OledbDtrConfigSettingsSipSrvrAcc("EnbldIncPopAgnBsy").ToString) Then
                                    vboolShowIncCallsPopupWhenAgentBusy = CBool(OledbDtrConfigSettingsSipSrvrAcc("EnbldIncPopAgnBsy"))
                                Else
                                    vboolShowIncCallsPopupWhenAgentBusy = False
                                End If

                                ' Only this branch sets intOption to 60 before DomPrt, so a DomPrt
                                ' failure reports 60 here but 59 in the other two branches.
                                intOption = 60
                                If Not String.IsNullOrEmpty(OledbDtrConfigSettingsSipSrvrAcc("DomPrt").ToString) Then
                                    m_gvstrSipServerAccountSelectedBackupFailOver = OledbDtrConfigSettingsSipSrvrAcc("DomPrt")
                                Else
                                    m_gvstrSipServerAccountSelectedBackupFailOver = ""
                                End If

                                ' Copied from the previously selected default account, not from
                                ' the row.
                                vstrdataDialPlanSQLString = vstrSipServerAccountSelectedDefault.Trim

                            End While
                        End If

                        ' Reached after all rows, or directly when HasRows was False.
                        OledbConnEvviTix1.Close()

                    Catch Exc As Exception

                        ' Closes the connection opened above; an exception from Close itself
                        ' leaves this Catch and is logged by the outermost Catch.
                        OledbConnEvviTix1.Close()
                        ' Here the dialog comes before the log entry, so the log line is written
                        ' only after the user dismisses the message, the reverse of the ODBC
                        ' branch.
                        MsgBox("Error #87010" + Err.Description + ". " + "Please contact your systema. ")
                        Modgrl.UpdateLog("Error 87010 " + Exc.Message, CurDir.Trim() + "\Logfile.txt")

                    End Try
                End If

            Catch ex As Exception
                ' Outermost handler: it logs but shows no dialog, and catches anything thrown
                ' outside the inner Try blocks, including exceptions raised inside the inner Catch
                ' blocks. It also ends the method, so settings copied before the failure stay in
                ' place.
                Modgrl.UpdateLog("Error 90017 " + ex.Message, CurDir.Trim() + "\Logfile.txt")

            End Try
        End If

    End Sub

End Class
