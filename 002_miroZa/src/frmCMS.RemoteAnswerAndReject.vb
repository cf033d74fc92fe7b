Imports System
Imports System.Data.SqlClient
Imports VB = Microsoft.VisualBasic
Imports NAudio.Mixer
Imports NAudio.Wave
Imports System.Threading
Imports System.Runtime.InteropServices
Imports AxVAXSIPUSERAGENTOCXLib

Partial Public Class frmCMS
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Accepts the call whose id is passed in, for the row selected in the incoming-call grid, on
    ''' the first free line. After the SIP accept it resolves the queue call id and skill set, marks
    ''' the queue entry ACCEPTED, optionally posts station statistics, and preselects a disposition
    ''' matching the skill set. Caller phone and name come from grid cells 0 and 1, while the
    ''' ringing times come from the global arrays, so the grid selection and
    ''' gIncomingCallSelectedItemIndexArray must refer to the same call.
    ''' </summary>
    Public Sub RemoteAnswerOnIncomingCallv2(ByVal pCallID As String)
        Dim UpdateAnswerDuration As Integer
        Dim vstrCallId As String
        Dim field As Integer

        Try

            ' CurrentRow is Nothing when the grid has no current row; reading Index then throws
            ' and control goes to the outer catch instead of reaching the -1 check.
            SelectedItemIndex = Me.dgrdGrdIncomingCall.CurrentRow.Index

            If SelectedItemIndex = -1 Then
                Exit Sub
            End If
            Dim iAgentTransferExtension As Integer = 0

            UpdateStatusCallStationMon2("Accepting")

            vstrCallId = CStr(pCallID)

            Try

            Catch ex As Exception
            End Try

            If vboolPDDialerRunningOnPBx = True Then
                ' FindLine gives -1 when no line is free, and both dialer modes take the same path
                ' here. The method stops before any per-line array is written, since LineNo
                ' indexes all of them.
                LineNo = FindLine()
                If LineNo = -1 Then
                    MsgBox("No line is free")
                    Exit Sub
                End If
            Else
                LineNo = FindLine()
                If LineNo = -1 Then
                    MsgBox("No line is free")
                    Exit Sub
                End If
            End If

            vInboundPhone = Me.dgrdGrdIncomingCall.Rows(SelectedItemIndex).Cells(0).Value
            vInboundName = Me.dgrdGrdIncomingCall.Rows(SelectedItemIndex).Cells(1).Value

            ' Name and phone are kept twice per line, in the generic calling-now arrays and in the
            ' inbound ones. The inbound phone is the one later tested against "NOPHONE" and passed
            ' to UpdateCallQueueDuration.
            varPDNameClientCallingNow(LineNo) = ClearInvalidCharFromName(vInboundName)
            varPDNameClientCallingInboundNow(LineNo) = ClearInvalidCharFromName(vInboundName)

            varPDPhoneClientCallingNow(LineNo) = vInboundPhone
            varPDPhoneClientCallingInboundNow(LineNo) = vInboundPhone

            SetRecordingParamsOnInBound(LineNo)

            ' Ringing start, end and result for the selected queue entry move into this line's
            ' slots; ElapsedTimeMS and UpdateCallQueueDuration read them from here.
            m_vdteIncomingCallAgentStartTime(LineNo) = gArrayRingingStartIncomingCallListSelected(gIncomingCallSelectedItemIndexArray)
            m_vdteIncomingCallAgentEndTime(LineNo) = gArrayRingingEndIncomingCallListSelected(gIncomingCallSelectedItemIndexArray)

            m_vStrIncomingCallAgentResult(LineNo) = gArrayResultIncomingCallListSelected(gIncomingCallSelectedItemIndexArray)

            ' The dialer status is only seeded when blank; a value set by an earlier action is
            ' kept.
            If varStrStatusUserAccionFromDialerAuto.Trim = "" Then
                varStrStatusUserAccionFromDialerAuto = m_vStrIncomingCallAgentResult(LineNo)
            End If

            ' Audio list indices are shifted down by one, so the first entry of ListAudioIn or
            ' ListAudioOut is sent as -1 and the second as 0. If the accept returns False nothing
            ' after this runs, which leaves the call in the grid and the queue entry untouched.
            Result = vsuao.AcceptCall(LineNo, vstrCallId, ListAudioIn.SelectedIndex - 1, ListAudioOut.SelectedIndex - 1)

            If Result = False Then
                ErrorMessages()
                Exit Sub
            End If

            'Aceptar la misma llamada por el usario
            m_vstrIncomingCallCallIdOrdering = FindAgentCallIdFromQueue(varStrStationHostNameMonitoring.Trim, vstrVoIpSipLoginUserId.Trim, varSalesmanId.Trim)

            ' If the queue lookup for this station, SIP user and salesman comes back blank, the
            ' SIP call id is used instead as the per-line agent call id.
            If m_vstrIncomingCallCallIdOrdering.Trim = "" Then
                m_vstrIncomingCallCallIdOrdering = vstrCallId
            End If

            m_vStrIncomingCallAgentCallId(LineNo) = m_vstrIncomingCallCallIdOrdering
            m_vstrIncomingCallCallIdOrdering = m_vstrIncomingCallCallIdOrdering

            'Capturar del calll id la skill set del campaign que sirva para obtener los datos del cliente
            m_vstrSkillSetNameDialedOnIVR = FindSkillSetByCallID(m_vstrIncomingCallCallIdOrdering.Trim)
            ' The skill set found from the call id is also appended to the caller-info label. A
            ' blank result skips the disposition preselection at the end.
            m_vstrSkillSetNameSelectedAuxTemp = m_vstrSkillSetNameDialedOnIVR.Trim

            'Mostrar el skillset del campaign 
            Me.lblCallerInfo.Text = Me.lblCallerInfo.Text & "    " & m_vstrSkillSetNameDialedOnIVR.Trim

            'Remover de la lista 
            RemoveCallIdFromList(vstrCallId)

            m_varPDPhoneClientCallIdOrdering = varPDPhoneClientCallingInboundNow(LineNo).Trim

            ' Both branches record ACCEPTED with the ringing start and end copied above, whether
            ' or not the phone is the "NOPHONE" marker.
            If varPDPhoneClientCallingInboundNow(LineNo).Trim = "NOPHONE" Then
                UpdateCallQueueDuration(LineNo, varPDPhoneClientCallingInboundNow(LineNo).Trim, vstrVoIpSipLoginUserId.Trim, varSalesmanId.Trim, "ACCEPTED", "ACCEPTED", m_vStrIncomingCallAgentCallId(LineNo), gvstrGralUserLoggedInEnployeeGroup.Trim, m_vdteIncomingCallAgentStartTime(LineNo), m_vdteIncomingCallAgentEndTime(LineNo), 1)
            Else
                UpdateCallQueueDuration(LineNo, varPDPhoneClientCallingInboundNow(LineNo).Trim, vstrVoIpSipLoginUserId.Trim, varSalesmanId.Trim, "ACCEPTED", "ACCEPTED", m_vStrIncomingCallAgentCallId(LineNo), gvstrGralUserLoggedInEnployeeGroup.Trim, m_vdteIncomingCallAgentStartTime(LineNo), m_vdteIncomingCallAgentEndTime(LineNo), 1)
            End If

            ' Once the call is removed, the first remaining row is highlighted; the check avoids
            ' indexing an empty grid.
            If dgrdGrdIncomingCall.RowCount > 0 Then
                dgrdGrdIncomingCall.Rows(0).Selected = True
            End If

            ' Both flags end True for a remote answer from the grid; fmTAPIExAnswerPredictive
            ' leaves the first one False.
            vboolRemoteAnswerOnIncomingCall = True
            gmboolvarDialerAnsweringCall = True

            ' vboolUpdateStatusCallStationRunning works as a busy flag around
            ' UpdateAnswerDurationCallStationMon: the loop spins until the flag is False, sets it,
            ' does the update and clears it. If the flag stays set, field reaches 1000, the flag
            ' is forced False and the next pass takes it, so there are at most 1001 passes with no
            ' wait between them. vbool is a form field, not a local.
            If m_gvintUpdateAnswerDurationCallStation = 1 Then
                vbool = True
                field = 0
                Do While vbool = True
                    field = field + 1

                    If vboolUpdateStatusCallStationRunning = False Then
                        vboolUpdateStatusCallStationRunning = True
                        vbool = False

                        UpdateAnswerDuration = 18
                        ' The ring time in milliseconds between ringing start and end is stored
                        ' per line and sent with the offered and handled inbound counters. The
                        ' last argument is 0 here and 1 on the reject path.
                        m_vstrRecordingPreIncomingCallDuration(LineNo) = ElapsedTimeMS(m_vdteIncomingCallAgentStartTime(LineNo), m_vdteIncomingCallAgentEndTime(LineNo))

                        UpdateAnswerDuration = 19
                        UpdateAnswerDurationCallStationMon(m_vstrRecordingPreIncomingCallDuration(LineNo), m_vdteIncomingCallAgentStartTime(LineNo), m_vdteIncomingCallAgentEndTime(LineNo), _
                                                           "TtCllOffrd", m_vcntCountForTotalOfferedCallsInbound, _
                                                           "TtCllHln", m_vcntCountForTotalHandlinCallsInbound, _
                                                           0)
                        vboolUpdateStatusCallStationRunning = False

                        UpdateAnswerDuration = 20

                        Exit Do
                    End If

                    If field >= 1000 Then
                        field = 0
                        vboolUpdateStatusCallStationRunning = False
                    End If
                Loop
            End If

            ' The skill set name is searched as an item of lstCallDisposition. On a match (index 0
            ' or higher) it is selected, the call is marked as dispositioned with that text, and
            ' the script shown in lstDispositionScript is kept. Errors here are swallowed, so the
            ' call stays accepted.
            If m_vstrSkillSetNameDialedOnIVR.Trim <> "" Then
                Try
                    iAgentTransferExtension = BuscarIndiceList(lstCallDisposition, m_vstrSkillSetNameDialedOnIVR.Trim)

                    If (iAgentTransferExtension >= 0) Then
                        lstCallDisposition.SelectedIndex = iAgentTransferExtension
                        vboolStatusCampaingFromDispositioningDone = True 'Tipificacion
                        varStrStatusCampaingFromDispositioning = lstCallDisposition.Text.Trim
                        m_vstrSScriptIDFromkillSetDialedOnIVR = lstDispositionScript.Text.Trim
                    End If
                Catch ex As Exception
                End Try
            End If

        Catch ex As Exception
            ' Anything thrown above ends here; steps already done, such as the SIP accept or the
            ' grid removal, are not undone.
            UpdateLog("Error 670001 " & ex.Message, CurDir().Trim & "\Logfile.txt")
        End Try


    End Sub


    ''' <summary>
    ''' Accepts the call in the selected grid row for predictive dialing, taking its SIP call id
    ''' from cell 2. Unlike RemoteAnswerOnIncomingCallv2, it updates neither the call queue nor the
    ''' station statistics, and it leaves vboolRemoteAnswerOnIncomingCall False. Client data is
    ''' fetched with FindClientDataFields only when the caller id differs from the phone already
    ''' held for the chosen line and is not "NONAME".
    ''' </summary>
    Public Sub fmTAPIExAnswerPredictive()
        Dim vstrCallId As String
        Dim vstrCallerId As String
        Dim vstrName As String

        Try

            SelectedItemIndex = Me.dgrdGrdIncomingCall.CurrentRow.Index

            If SelectedItemIndex = -1 Then
                Exit Sub
            End If

            ' Here cell 2 holds the SIP call id, while RemoteAnswerOnIncomingCallv2 receives it as
            ' a parameter.
            vstrCallId = Me.dgrdGrdIncomingCall.Rows(SelectedItemIndex).Cells(2).Value

            'obtener una llamada libre
            If vboolPDDialerRunningOnPBx = True Then
                LineNo = FindLine()
                If LineNo = -1 Then
                    MsgBox("No line is free")
                    Exit Sub
                End If
            Else
                LineNo = FindLine()
                If LineNo = -1 Then
                    MsgBox("No line is free")
                    Exit Sub
                End If
            End If

            'Busciar los datos del cliente que se está marcando del telefono
            vstrCallerId = Me.dgrdGrdIncomingCall.Rows(SelectedItemIndex).Cells(0).Value
            vstrName = Me.dgrdGrdIncomingCall.Rows(SelectedItemIndex).Cells(1).Value

            'Buscar en la BD por el numero de telefono los datos del cliente, 
            'solo si no se encuentra sus datos en la BD
            'Si ya hay dato del cliente, buscar en la base por el nombre
            'del cliente para obtener el numero telefonico que se está marcando
            If vstrCallerId.Trim <> varPDPhoneClientCallingNow(LineNo).Trim And vstrCallerId.Trim <> "NONAME" Then
                'Obtener de la BD el numbre y el numero de telefono del cliente
                FindClientDataFields(vstrCallerId.Trim)
            Else
                ' This branch runs when the caller id matches the line's current phone or is
                ' "NONAME"; the grid name, cleaned by ClearInvalidCharFromName, and the grid
                ' number are stored as they are.
                varPDNameClientCallingNow(LineNo) = ClearInvalidCharFromName(vstrName)
                varPDPhoneClientCallingInboundNow(LineNo) = vstrCallerId
            End If

            SetRecordingParamsOnInBound(LineNo)

            ' A False result leaves the call in the grid and shows the error messages.
            Result = vsuao.AcceptCall(LineNo, vstrCallId, ListAudioIn.SelectedIndex - 1, ListAudioOut.SelectedIndex - 1)

            If Result = False Then
                ErrorMessages()
                Exit Sub
            End If

            'Remover de la lista 
            RemoveCallIdFromList(vstrCallId)

            If dgrdGrdIncomingCall.RowCount > 0 Then
                dgrdGrdIncomingCall.Rows(0).Selected = True
            End If

            ' A predictive answer is not flagged as remote, but the dialer-answering flag is still
            ' set True.
            vboolRemoteAnswerOnIncomingCall = False
            gmboolvarDialerAnsweringCall = True

        Catch ex As Exception
            UpdateLog("Error 670002 " & ex.Message, CurDir().Trim & "\Logfile.txt")
        End Try
    End Sub

    ''' <summary>
    ''' Rejects the call in the selected grid row, using the line chosen in cboLineSel as the index
    ''' for every per-line array instead of a line from FindLine. Any recording on that line is
    ''' stopped first; then come the SIP reject, removal from the grid and a REJECTED queue update.
    ''' A rejected-call record is saved only when no recording was stopped, and station statistics
    ''' go out with the rejected counter when that option is on.
    ''' </summary>
    Public Sub RemoteHangupRejectingIncomingCall()
        Dim field As Integer
        Dim vboolRecordingWasStopped As Boolean
        Dim vstrCallId As String
        Dim UpdateAnswerDuration As Integer = 0

        UpdateStatusCallStationMon2("Rejecting call")

        Try

            m_vdteIncomingCallAgentStartTime(cboLineSel.SelectedIndex) = gArrayRingingStartIncomingCallListSelected(gIncomingCallSelectedItemIndexArray)
            m_vdteIncomingCallAgentEndTime(cboLineSel.SelectedIndex) = gArrayRingingEndIncomingCallListSelected(gIncomingCallSelectedItemIndexArray)

            m_vStrIncomingCallAgentResult(cboLineSel.SelectedIndex) = gArrayResultIncomingCallListSelected(gIncomingCallSelectedItemIndexArray)

            If varStrStatusUserAccionFromDialerAuto.Trim = "" Then
                varStrStatusUserAccionFromDialerAuto = m_vStrIncomingCallAgentResult(cboLineSel.SelectedIndex)
            End If

            vboolRecordingWasStopped = False

            ' The recording is stopped before the grid selection is checked, so even an early exit
            ' below leaves it stopped.
            If vBoolOnRecordingCall(cboLineSel.SelectedIndex) = True Then
                UpdateAnswerDuration = 3
                vboolRecordingWasStopped = True
                fmTAPIExStopRecord(vstrVoIpSipFileNameBeingRecorded(cboLineSel.SelectedIndex), cboLineSel.SelectedIndex)
                UpdateAnswerDuration = 4
            End If

            SelectedItemIndex = Me.dgrdGrdIncomingCall.CurrentRow.Index
            UpdateAnswerDuration = 5

            If SelectedItemIndex = -1 Then
                Exit Sub
            End If

            UpdateAnswerDuration = 6

            vstrCallId = Me.dgrdGrdIncomingCall.Rows(SelectedItemIndex).Cells(2).Value
            ' A failed reject exits before the call id is stored, the row removed or the queue
            ' updated.
            Result = vsuao.RejectCall(vstrCallId)

            If Result = False Then
                ErrorMessages()
                Exit Sub
            End If

            UpdateAnswerDuration = 8

            m_vStrIncomingCallAgentCallId(cboLineSel.SelectedIndex) = vstrCallId
            UpdateAnswerDuration = 9

            'Remover de la lista 
            RemoveCallIdFromList(vstrCallId)

            'LIMPIAR POR SI SE LE MARCABA AL CLIENTE Y SE LE COLGÓ, QÚE NO SE QUEDEN LAS VARIABLES LOCKED

            If varPDPhoneClientCallingInboundNow(cboLineSel.SelectedIndex).Trim = "NOPHONE" Then
                UpdateCallQueueDuration(cboLineSel.SelectedIndex, varPDPhoneClientCallingInboundNow(cboLineSel.SelectedIndex).Trim, vstrVoIpSipLoginUserId.Trim, varSalesmanId.Trim, "REJECTED", "REJECTED", m_vStrIncomingCallAgentCallId(cboLineSel.SelectedIndex), gvstrGralUserLoggedInEnployeeGroup.Trim, m_vdteIncomingCallAgentStartTime(cboLineSel.SelectedIndex), m_vdteIncomingCallAgentEndTime(cboLineSel.SelectedIndex), 1)
            Else
                UpdateCallQueueDuration(cboLineSel.SelectedIndex, varPDPhoneClientCallingInboundNow(cboLineSel.SelectedIndex).Trim, vstrVoIpSipLoginUserId.Trim, varSalesmanId.Trim, "REJECTED", "REJECTED", m_vStrIncomingCallAgentCallId(cboLineSel.SelectedIndex), gvstrGralUserLoggedInEnployeeGroup.Trim, m_vdteIncomingCallAgentStartTime(cboLineSel.SelectedIndex), m_vdteIncomingCallAgentEndTime(cboLineSel.SelectedIndex), 1)
            End If

            UpdateAnswerDuration = 11

            'Seleccionar primer llamada en la lista
            If dgrdGrdIncomingCall.RowCount > 0 Then
                dgrdGrdIncomingCall.Rows(0).Selected = True
            End If

            ' SaveRecordedCallDurationRejected runs only when no recording was active on the line.
            ' Before it runs, the line's call type is set to "InBound" and its group and status
            ' are copied from the current-client fields.
            If vboolRecordingWasStopped = False Then
                varCallTypeRecordingCallNow(cboLineSel.SelectedIndex) = "InBound"
                varPDGroupClientCallingNow(cboLineSel.SelectedIndex) = varGroupClientCallingNow.Trim
                varPDStatusClientCallingNow(cboLineSel.SelectedIndex) = varStatusClientCallingNow.Trim

                'Guardar datos de la llamada recibida pero abandonada por el cliente
                SaveRecordedCallDurationRejected(cboLineSel.SelectedIndex, m_vboolEnabledCompanyID, vintSelectedDefaultCpnyID)
            End If

            UpdateAnswerDuration = 12

            ' The same busy-flag loop as in RemoteAnswerOnIncomingCallv2, here sending the offered
            ' and rejected inbound counters with 1 as the last argument. field starts at 0 as a
            ' local.
            If m_gvintUpdateAnswerDurationCallStation = 1 Then
                vbool = True

                Do While vbool = True
                    field = field + 1

                    If vboolUpdateStatusCallStationRunning = False Then
                        vboolUpdateStatusCallStationRunning = True
                        vbool = False

                        UpdateAnswerDuration = 17

                        m_vstrRecordingPreIncomingCallDuration(cboLineSel.SelectedIndex) = ElapsedTimeMS(m_vdteIncomingCallAgentStartTime(cboLineSel.SelectedIndex), m_vdteIncomingCallAgentEndTime(cboLineSel.SelectedIndex))

                        UpdateAnswerDurationCallStationMon(m_vstrRecordingPreIncomingCallDuration(cboLineSel.SelectedIndex), m_vdteIncomingCallAgentStartTime(cboLineSel.SelectedIndex), m_vdteIncomingCallAgentEndTime(cboLineSel.SelectedIndex), _
                                                           "TtCllOffrd", m_vcntCountForTotalOfferedCallsInbound, _
                                                           "TtCllRjtd", m_vcntCountForTotalRejectedCallsInbound, _
                                                           1)
                        vboolUpdateStatusCallStationRunning = False

                        Exit Do
                    End If

                    If field >= 1000 Then
                        field = 0
                        vboolUpdateStatusCallStationRunning = False
                    End If
                Loop
            End If
        Catch ex As Exception
            UpdateLog("Error 670003 " & ex.Message, CurDir().Trim & "\Logfile.txt")
        End Try

    End Sub

    ''' <summary>
    ''' Handles a queued call that arrives while the agent is busy. With a forward-on-busy extension
    ''' set and a free line, it accepts the call with -1 for both audio indices, transfers it to the
    ''' extension, waits 225 ms and disconnects the line. With no extension, no free line or a
    ''' failed accept, it rejects through fmTAPIExHangupRejectingBusyQueue, passing on the call id,
    ''' caller id and start time.
    ''' </summary>
    Public Sub fmTAPIExAnswerAndTransferOnBusyQueue(ByVal CallId As String, pcallerid As String, pDateStart As Date)

        Dim newCall As Object
        Dim vstrLogin As String

        Try
            If vstrForwardOnBusyExtension.Trim = "" Then
                fmTAPIExHangupRejectingBusyQueue(CallId, pcallerid, pDateStart)
                Exit Sub
            End If

            LineNo = FindLine()
            If LineNo = -1 Then
                fmTAPIExHangupRejectingBusyQueue(CallId, pcallerid, pDateStart)
                Exit Sub
            End If

            ' The flag is set before the accept and is not cleared anywhere in this method.
            vboolAnsweringCallOnBusy = True
            newCall = vsuao.AcceptCall(LineNo, CallId, -1, -1)

            ' newCall is declared Object, so the comparison with False is late-bound on whatever
            ' AcceptCall returned.
            If newCall = False Then
                fmTAPIExHangupRejectingBusyQueue(CallId, pcallerid, pDateStart)
                ErrorMessages()
                Exit Sub
            End If

            'Transferir llamada
            vstrLogin = ""
            vstrLogin = vstrForwardOnBusyExtension.Trim
            Dim ipAddress As Object = "sip:" & vstrLogin & "@" & vstrVoIpSIPProxyServer
            ' A failed transfer only shows the error messages; the line is still disconnected
            ' after the 225 ms pause.
            newCall = vsuao.TransferCallEx(LineNo, vstrLogin)

            If newCall = False Then
                ErrorMessages()
            End If

            'Colgar llamada
            System.Threading.Thread.Sleep(225)
            newCall = vsuao.Disconnect(LineNo)

            If newCall = False Then
                ErrorMessages()
            End If

            'Desaparecer linea
            m_gvlngTotalLinesOpenNow = m_gvlngTotalLinesOpenNow - 1

            ' The open-line count is decremented and clamped at 0, so 1 becomes 0 and 0 stays 0
            ' rather than -1, before fnSetOffPictLastLine receives it.
            If m_gvlngTotalLinesOpenNow < 1 Then
                m_gvlngTotalLinesOpenNow = 0
            End If

            Call fnSetOffPictLastLine(m_gvlngTotalLinesOpenNow)

            ' Both answering flags end False after a forwarded call.
            vboolRemoteAnswerOnIncomingCall = False
            gmboolvarDialerAnsweringCall = False
        Catch ex As Exception
            UpdateLog("Error 813016 " & ex.Message & ". transfering call busy. ", CurDir().Trim & "\Logfile.txt")
        End Try

    End Sub

    ''' <summary>
    ''' Busy answer for the selected grid row. It stops the dial tone, rejects through
    ''' fmTAPIExHangupRejecting when no forward-on-busy extension is set, and otherwise accepts the
    ''' row's call from cell 2 on a free line with the selected audio devices, after setting
    ''' vboolAnsweringCallOnBusy.
    ''' </summary>
    Public Sub fmTAPIExAnswerOnBusy()
        Dim vstrCallId As String

        Try
            'Volar el dial tone
            StopDialTone()

            ' fmTAPIExHangupRejecting works on the same grid selection and on the line in
            ' cboLineSel.
            If vstrForwardOnBusyExtension.Trim = "" Then
                fmTAPIExHangupRejecting()
                Exit Sub
            End If

            SelectedItemIndex = Me.dgrdGrdIncomingCall.CurrentRow.Index

            If SelectedItemIndex = -1 Then
                Exit Sub
            End If

            vstrCallId = Me.dgrdGrdIncomingCall.Rows(SelectedItemIndex).Cells(2).Value

            If vboolPDDialerRunningOnPBx = True Then
                LineNo = FindLine()
                If LineNo = -1 Then
                    MsgBox("No line is free")
                    Exit Sub
                End If
            Else
                LineNo = FindLine()
                If LineNo = -1 Then
                    MsgBox("No line is free")
                    Exit Sub
                End If
            End If

            vboolAnsweringCallOnBusy = True

            Result = vsuao.AcceptCall(LineNo, vstrCallId, ListAudioIn.SelectedIndex - 1, ListAudioOut.SelectedIndex - 1)


            ' On a failed accept the call is still removed from the grid, unlike the other accept
            ' paths, so it leaves the list either way.
            If Result = False Then
                RemoveCallIdFromList(vstrCallId)
                ErrorMessages()
                Exit Sub
            End If

            'Remover de la lista 
            RemoveCallIdFromList(vstrCallId)

            If dgrdGrdIncomingCall.RowCount > 0 Then
                dgrdGrdIncomingCall.Rows(0).Selected = True
            End If

            ' Both answering flags end False here, as on the busy-queue path.
            vboolRemoteAnswerOnIncomingCall = False
            gmboolvarDialerAnsweringCall = False

        Catch ex As Exception
            UpdateLog("Error 811016 " & ex.Message, CurDir().Trim & "\Logfile.txt")
        End Try

    End Sub

    ''' <summary>
    ''' Rejects the current inbound call for the line in cboLineSel, or only does the local cleanup
    ''' when the agent already hung up on the handset. It stops the dial tone and any recording,
    ''' resets the logoff timer count, copies the ringing times and result into the line's slots,
    ''' sets State to 2, clears the double-line ringing flags and the calling-now variables, and
    ''' saves a rejected-call record when no recording was stopped.
    ''' </summary>
    Public Sub fmTAPIExHangupRejecting()
        Dim vboolRecordingWasStopped As Boolean
        Dim vstrCallId As String

        Dim UpdateAnswerDuration As Integer

        Try
            'Colgar el dial tone para no hacer el reset del phone, al colgarle la llamada 
            'al cliente.
            StopDialTone()

            EvviTixVariables.varTimeCountForLogoffTimer = 0

            m_vdteIncomingCallAgentStartTime(cboLineSel.SelectedIndex) = gArrayRingingStartIncomingCallListSelected(gIncomingCallSelectedItemIndexArray)
            m_vdteIncomingCallAgentEndTime(cboLineSel.SelectedIndex) = gArrayRingingEndIncomingCallListSelected(gIncomingCallSelectedItemIndexArray)

            m_vStrIncomingCallAgentResult(cboLineSel.SelectedIndex) = gArrayResultIncomingCallListSelected(gIncomingCallSelectedItemIndexArray)

            If varStrStatusUserAccionFromDialerAuto.Trim = "" Then
                varStrStatusUserAccionFromDialerAuto = m_vStrIncomingCallAgentResult(cboLineSel.SelectedIndex)
            End If

            vboolRecordingWasStopped = False

            If vBoolOnRecordingCall(cboLineSel.SelectedIndex) = True Then
                UpdateAnswerDuration = 3
                vboolRecordingWasStopped = True
                fmTAPIExStopRecord(vstrVoIpSipFileNameBeingRecorded(cboLineSel.SelectedIndex), cboLineSel.SelectedIndex)
                UpdateAnswerDuration = 4
            End If

            ' With vboolRemoteHangUpPhoneByAgent False, the reject is issued here from the grid
            ' selection. A missing selection or a failed RejectCall exits early, which also skips
            ' State, the flag clearing, ClearVariableCallingNow and the save below.
            If EvviTixVariables.vboolRemoteHangUpPhoneByAgent = False Then

                SelectedItemIndex = Me.dgrdGrdIncomingCall.CurrentRow.Index

                If SelectedItemIndex = -1 Then
                    Exit Sub
                End If

                vstrCallId = Me.dgrdGrdIncomingCall.Rows(SelectedItemIndex).Cells(2).Value
                Result = vsuao.RejectCall(vstrCallId)

                If Result = False Then
                    ErrorMessages()
                    Exit Sub
                End If

                m_vStrIncomingCallAgentCallId(cboLineSel.SelectedIndex) = vstrCallId

                RemoveCallIdFromList(vstrCallId)

                'LIMPIAR POR SI SE LE MARCABA AL CLIENTE Y SE LE COLGÓ, QÚE NO SE QUEDEN LAS VARIABLES LOCKED

                If varPDPhoneClientCallingInboundNow(cboLineSel.SelectedIndex).Trim = "NOPHONE" Then
                    UpdateCallQueueDuration(cboLineSel.SelectedIndex, varPDPhoneClientCallingInboundNow(cboLineSel.SelectedIndex).Trim, vstrVoIpSipLoginUserId.Trim, varSalesmanId.Trim, "REJECTED", "REJECTED", m_vStrIncomingCallAgentCallId(cboLineSel.SelectedIndex), gvstrGralUserLoggedInEnployeeGroup.Trim, m_vdteIncomingCallAgentStartTime(cboLineSel.SelectedIndex), m_vdteIncomingCallAgentEndTime(cboLineSel.SelectedIndex), 1)
                Else
                    UpdateCallQueueDuration(cboLineSel.SelectedIndex, varPDPhoneClientCallingInboundNow(cboLineSel.SelectedIndex).Trim, vstrVoIpSipLoginUserId.Trim, varSalesmanId.Trim, "REJECTED", "REJECTED", m_vStrIncomingCallAgentCallId(cboLineSel.SelectedIndex), gvstrGralUserLoggedInEnployeeGroup.Trim, m_vdteIncomingCallAgentStartTime(cboLineSel.SelectedIndex), m_vdteIncomingCallAgentEndTime(cboLineSel.SelectedIndex), 1)
                End If

                'Seleccionar primer llamada en la lista
                If dgrdGrdIncomingCall.RowCount > 0 Then
                    dgrdGrdIncomingCall.Rows(0).Selected = True
                End If

                vgboolPDIncomingcallDetectedTimerRemoteAttendedCall = False

            Else
                'Está rechazando la llamada physicamente con el telefono
                'La llamada la elimina el TAPI, no hay que mandar escuchar un evento 
                'del TAPI para eliminarla
                vboolRemoteHangUpPhoneByAgent = False
            End If

            ' These run on both the grid path and the handset path.
            State = 2
            UpdateAnswerDuration = 2
            EvviTixVariables.vboolOnAnotherCallRingingDoubleLineRejectNoIdle = False
            EvviTixVariables.vboolOnCallRingingDoubleLineDescartedOnOfferingMsg = False
            EvviTixVariables.vboolOnAnotherCallRingingDoubleLineToMsg = False

            ' ClearVariableCallingNow runs before the save block, so any calling-now field it
            ' resets is already reset when the group and status are copied below.
            ClearVariableCallingNow()

            UpdateAnswerDuration = 5

            If vboolRecordingWasStopped = False Then
                varCallTypeRecordingCallNow(cboLineSel.SelectedIndex) = "InBound"
                varPDGroupClientCallingNow(cboLineSel.SelectedIndex) = varGroupClientCallingNow.Trim
                varPDStatusClientCallingNow(cboLineSel.SelectedIndex) = varStatusClientCallingNow.Trim

                'Guardar datos de la llamada recibida pero abandonada por el cliente
                SaveRecordedCallDurationRejected(cboLineSel.SelectedIndex, m_vboolEnabledCompanyID, vintSelectedDefaultCpnyID)
            End If

        Catch ex As Exception
            UpdateLog("Error 811016 " & ex.Message, CurDir().Trim & "\Logfile.txt")
        End Try

    End Sub

    ''' <summary>
    ''' Rejects a call offered while busy, given its SIP id, caller id and ring start. It logs,
    ''' rejects, records REJECTED BUSY in the queue, clears the ringing flags and saves a
    ''' missed-call record with status "BUSY REJECTED".
    ''' </summary>
    Public Sub fmTAPIExHangupRejectingBusyQueue(ByVal CallId As String, pcallerid As String, pDateStart As Date)
        Dim vboolRecordingWasStopped As Boolean
        Dim pDateEnd As Date
        Dim CallStatus As String = ""

        Dim UpdateAnswerDuration As Integer

        Try
            'Colgar el dial tone para no hacer el reset del phone, al colgarle la llamada 
            'al cliente.

            StopDialTone()
            EvviTixVariables.varTimeCountForLogoffTimer = 0

            WriteLogFilesCallCenter("Rejecting now. incoming call ")

            ' The end time is taken before RejectCall, so the queue update and the missed-call
            ' record share the same value.
            pDateEnd = Now
            CallStatus = "BUSY REJECTED"

            Result = vsuao.RejectCall(CallId)

            ' A failed reject exits with no queue update and no missed-call record.
            If Result = False Then
                ErrorMessages()
                Exit Sub
            End If

            ' No line is taken for this call, so line index 0 is passed; the times are the
            ' pDateStart parameter and pDateEnd.
            UpdateCallQueueDuration(0, pcallerid.Trim, vstrVoIpSipLoginUserId.Trim, varSalesmanId.Trim, "REJECTED BUSY",
                                    "REJECTED BUSY", CallId, gvstrGralUserLoggedInEnployeeGroup.Trim, pDateStart,
                                    pDateEnd, 1)

            vgboolPDIncomingcallDetectedTimerRemoteAttendedCall = False

            State = 2
            UpdateAnswerDuration = 2
            EvviTixVariables.vboolOnAnotherCallRingingDoubleLineRejectNoIdle = False
            EvviTixVariables.vboolOnCallRingingDoubleLineDescartedOnOfferingMsg = False
            EvviTixVariables.vboolOnAnotherCallRingingDoubleLineToMsg = False


            ' vboolRecordingWasStopped keeps its default False in this method, so this block runs
            ' after every successful reject. The line in cboLineSel gets an end time of Now, while
            ' the saved record uses pDateEnd.
            If vboolRecordingWasStopped = False Then
                m_vdteIncomingCallAgentEndTime(cboLineSel.SelectedIndex) = Now

                'Guardar datos de la llamada recibida pero abandonada por el cliente
                SaveRecordedCallDurationRejectedMissedCall(pcallerid.Trim, CallId, pDateStart, pDateEnd,
                                                           varSalesmanId.Trim,
                                                           varSalesmanName.Trim, lblStationInf.Text.Trim,
                                                           gvarDialerCampaignSelected.Trim, CallStatus.Trim,
                                                           m_vboolEnabledCompanyID, vintSelectedDefaultCpnyID)
            End If

        Catch ex As Exception
            UpdateLog("Error 811016 " & ex.Message, CurDir().Trim & "\Logfile.txt")
        End Try

    End Sub

End Class
