' Stand-in for the VaxSIP softphone ActiveX control as wrapped for WinForms
' (AxVAXSIPUSERAGENTOCXLib.AxVaxSIPUserAgentOCX), its _DVaxSIPUserAgentOCXEvents_*Event argument
' classes and their handler delegates. The real control is a Windows-only COM/ActiveX component.
' This one talks to no SIP server and carries no sound: it keeps the state of its lines (open,
' busy, on hold, muted, recording, playing a wave) and raises the events a device would raise for
' what the program asks (dial -> ringing and connected, hang-up -> disconnected, register ->
' registered, wave played to its end -> play-wave-done). Public Raise* methods let a test or a run
' play the far end: an incoming call, a caller who gives up, a remote hang-up, a keypad digit.
' SetLicenceKey only records the key: no licence is granted or checked here.

Namespace AxVAXSIPUSERAGENTOCXLib

#Region "Event arguments and handler delegates"

    Public Class _DVaxSIPUserAgentOCXEvents_OnIncomingCallEvent
        Public callId As String
        Public displayName As String
        Public userName As String
        Public fromURI As String
        Public toURI As String

        Public Sub New(ByVal callId As String, ByVal displayName As String, ByVal userName As String, ByVal fromURI As String, ByVal toURI As String)
            Me.callId = callId
            Me.displayName = displayName
            Me.userName = userName
            Me.fromURI = fromURI
            Me.toURI = toURI
        End Sub
    End Class
    Public Delegate Sub _DVaxSIPUserAgentOCXEvents_OnIncomingCallEventHandler(ByVal sender As Object, ByVal e As _DVaxSIPUserAgentOCXEvents_OnIncomingCallEvent)

    Public Class _DVaxSIPUserAgentOCXEvents_OnIncomingCallRingingStartEvent
        Public callId As String

        Public Sub New(ByVal callId As String)
            Me.callId = callId
        End Sub
    End Class
    Public Delegate Sub _DVaxSIPUserAgentOCXEvents_OnIncomingCallRingingStartEventHandler(ByVal sender As Object, ByVal e As _DVaxSIPUserAgentOCXEvents_OnIncomingCallRingingStartEvent)

    Public Class _DVaxSIPUserAgentOCXEvents_OnIncomingCallRingingStopEvent
        Public callId As String

        Public Sub New(ByVal callId As String)
            Me.callId = callId
        End Sub
    End Class
    Public Delegate Sub _DVaxSIPUserAgentOCXEvents_OnIncomingCallRingingStopEventHandler(ByVal sender As Object, ByVal e As _DVaxSIPUserAgentOCXEvents_OnIncomingCallRingingStopEvent)

    Public Class _DVaxSIPUserAgentOCXEvents_OnSuccessToConnectEvent
        Public lineNo As Integer
        Public toRTPIP As String
        Public toRTPPort As Integer

        Public Sub New(ByVal lineNo As Integer, ByVal toRTPIP As String, ByVal toRTPPort As Integer)
            Me.lineNo = lineNo
            Me.toRTPIP = toRTPIP
            Me.toRTPPort = toRTPPort
        End Sub
    End Class
    Public Delegate Sub _DVaxSIPUserAgentOCXEvents_OnSuccessToConnectEventHandler(ByVal sender As Object, ByVal e As _DVaxSIPUserAgentOCXEvents_OnSuccessToConnectEvent)

    Public Class _DVaxSIPUserAgentOCXEvents_OnDisconnectCallEvent
        Public lineNo As Integer

        Public Sub New(ByVal lineNo As Integer)
            Me.lineNo = lineNo
        End Sub
    End Class
    Public Delegate Sub _DVaxSIPUserAgentOCXEvents_OnDisconnectCallEventHandler(ByVal sender As Object, ByVal e As _DVaxSIPUserAgentOCXEvents_OnDisconnectCallEvent)

    Public Class _DVaxSIPUserAgentOCXEvents_OnCallTransferAcceptedEvent
        Public lineNo As Integer

        Public Sub New(ByVal lineNo As Integer)
            Me.lineNo = lineNo
        End Sub
    End Class
    Public Delegate Sub _DVaxSIPUserAgentOCXEvents_OnCallTransferAcceptedEventHandler(ByVal sender As Object, ByVal e As _DVaxSIPUserAgentOCXEvents_OnCallTransferAcceptedEvent)

    Public Class _DVaxSIPUserAgentOCXEvents_OnPlayWaveDoneEvent
        Public lineNo As Integer

        Public Sub New(ByVal lineNo As Integer)
            Me.lineNo = lineNo
        End Sub
    End Class
    Public Delegate Sub _DVaxSIPUserAgentOCXEvents_OnPlayWaveDoneEventHandler(ByVal sender As Object, ByVal e As _DVaxSIPUserAgentOCXEvents_OnPlayWaveDoneEvent)

    Public Class _DVaxSIPUserAgentOCXEvents_OnDTMFDigitEvent
        Public lineNo As Integer
        Public digit As String

        Public Sub New(ByVal lineNo As Integer, ByVal digit As String)
            Me.lineNo = lineNo
            Me.digit = digit
        End Sub
    End Class
    Public Delegate Sub _DVaxSIPUserAgentOCXEvents_OnDTMFDigitEventHandler(ByVal sender As Object, ByVal e As _DVaxSIPUserAgentOCXEvents_OnDTMFDigitEvent)

    ''' <summary>Fields shared by the SIP response events (line, status code, reason phrase).</summary>
    Public MustInherit Class VaxSIPResponseEventBase
        Public lineNo As Integer
        Public statusCode As Integer
        Public reasonPhrase As String

        Protected Sub New(ByVal lineNo As Integer, ByVal statusCode As Integer, ByVal reasonPhrase As String)
            Me.lineNo = lineNo
            Me.statusCode = statusCode
            Me.reasonPhrase = reasonPhrase
        End Sub
    End Class

    Public Class _DVaxSIPUserAgentOCXEvents_OnProvisionalResponseEvent
        Inherits VaxSIPResponseEventBase
        Public Sub New(ByVal lineNo As Integer, ByVal statusCode As Integer, ByVal reasonPhrase As String)
            MyBase.New(lineNo, statusCode, reasonPhrase)
        End Sub
    End Class
    Public Delegate Sub _DVaxSIPUserAgentOCXEvents_OnProvisionalResponseEventHandler(ByVal sender As Object, ByVal e As _DVaxSIPUserAgentOCXEvents_OnProvisionalResponseEvent)

    Public Class _DVaxSIPUserAgentOCXEvents_OnRedirectionResponseEvent
        Inherits VaxSIPResponseEventBase
        Public Sub New(ByVal lineNo As Integer, ByVal statusCode As Integer, ByVal reasonPhrase As String)
            MyBase.New(lineNo, statusCode, reasonPhrase)
        End Sub
    End Class
    Public Delegate Sub _DVaxSIPUserAgentOCXEvents_OnRedirectionResponseEventHandler(ByVal sender As Object, ByVal e As _DVaxSIPUserAgentOCXEvents_OnRedirectionResponseEvent)

    Public Class _DVaxSIPUserAgentOCXEvents_OnRequestFailureResponseEvent
        Inherits VaxSIPResponseEventBase
        Public Sub New(ByVal lineNo As Integer, ByVal statusCode As Integer, ByVal reasonPhrase As String)
            MyBase.New(lineNo, statusCode, reasonPhrase)
        End Sub
    End Class
    Public Delegate Sub _DVaxSIPUserAgentOCXEvents_OnRequestFailureResponseEventHandler(ByVal sender As Object, ByVal e As _DVaxSIPUserAgentOCXEvents_OnRequestFailureResponseEvent)

    Public Class _DVaxSIPUserAgentOCXEvents_OnServerFailureResponseEvent
        Inherits VaxSIPResponseEventBase
        Public Sub New(ByVal lineNo As Integer, ByVal statusCode As Integer, ByVal reasonPhrase As String)
            MyBase.New(lineNo, statusCode, reasonPhrase)
        End Sub
    End Class
    Public Delegate Sub _DVaxSIPUserAgentOCXEvents_OnServerFailureResponseEventHandler(ByVal sender As Object, ByVal e As _DVaxSIPUserAgentOCXEvents_OnServerFailureResponseEvent)

    Public Class _DVaxSIPUserAgentOCXEvents_OnGeneralFailureResponseEvent
        Inherits VaxSIPResponseEventBase
        Public Sub New(ByVal lineNo As Integer, ByVal statusCode As Integer, ByVal reasonPhrase As String)
            MyBase.New(lineNo, statusCode, reasonPhrase)
        End Sub
    End Class
    Public Delegate Sub _DVaxSIPUserAgentOCXEvents_OnGeneralFailureResponseEventHandler(ByVal sender As Object, ByVal e As _DVaxSIPUserAgentOCXEvents_OnGeneralFailureResponseEvent)

    Public Class _DVaxSIPUserAgentOCXEvents_OnFailToTransferEvent
        Inherits VaxSIPResponseEventBase
        Public Sub New(ByVal lineNo As Integer, ByVal statusCode As Integer, ByVal reasonPhrase As String)
            MyBase.New(lineNo, statusCode, reasonPhrase)
        End Sub
    End Class
    Public Delegate Sub _DVaxSIPUserAgentOCXEvents_OnFailToTransferEventHandler(ByVal sender As Object, ByVal e As _DVaxSIPUserAgentOCXEvents_OnFailToTransferEvent)

    Public Class _DVaxSIPUserAgentOCXEvents_OnFailToRegisterExEvent
        Public statusCode As Integer
        Public reasonPhrase As String

        Public Sub New(ByVal statusCode As Integer, ByVal reasonPhrase As String)
            Me.statusCode = statusCode
            Me.reasonPhrase = reasonPhrase
        End Sub
    End Class
    Public Delegate Sub _DVaxSIPUserAgentOCXEvents_OnFailToRegisterExEventHandler(ByVal sender As Object, ByVal e As _DVaxSIPUserAgentOCXEvents_OnFailToRegisterExEvent)

    Public Class _DVaxSIPUserAgentOCXEvents_OnFailToReRegisterExEvent
        Public statusCode As Integer
        Public reasonPhrase As String

        Public Sub New(ByVal statusCode As Integer, ByVal reasonPhrase As String)
            Me.statusCode = statusCode
            Me.reasonPhrase = reasonPhrase
        End Sub
    End Class
    Public Delegate Sub _DVaxSIPUserAgentOCXEvents_OnFailToReRegisterExEventHandler(ByVal sender As Object, ByVal e As _DVaxSIPUserAgentOCXEvents_OnFailToReRegisterExEvent)

#End Region

    ''' <summary>The softphone control placed on the main forms as vsuao.</summary>
    Public Class AxVaxSIPUserAgentOCX
        Inherits System.Windows.Forms.Control
        Implements ISupportInitialize

        ' Error codes read back through GetVaxObjectError (the programs' ErrorMessages lists them).
        Private Const ErrNotOnline As Integer = 10
        Private Const ErrOpenWaveFile As Integer = 21
        Private Const ErrInvalidURI As Integer = 22
        Private Const ErrInvalidLine As Integer = 29
        Private Const ErrLineBusy As Integer = 30
        Private Const ErrLineNotOpen As Integer = 31
        Private Const ErrInvalidCallId As Integer = 32
        Private Const ErrInvalidValue As Integer = 33
        Private Const ErrNoVoiceSession As Integer = 34
        Private Const ErrReadWaveFile As Integer = 35
        Private Const ErrWriteWaveFile As Integer = 36

        ''' <summary>State of one line.</summary>
        Private Class LineState
            Public Open As Boolean
            Public Busy As Boolean
            Public Hold As Boolean
            Public MuteMic As Boolean
            Public MuteSpk As Boolean
            Public RemoteURI As String = ""
            Public JoinedTo As Integer = -1
            Public Recording As Boolean
            Public RecordStarted As DateTime
            Public RecordedSeconds As Double
            Public WaveFile As String = ""
            Public WaveDuration As Double
            Public WavePosition As Double
            Public WavePlaying As Boolean
            Public WaveStarted As DateTime

            Public Function RecordingSeconds() As Double
                If Recording Then Return RecordedSeconds + (DateTime.Now - RecordStarted).TotalSeconds
                Return RecordedSeconds
            End Function

            Public Function WaveSeconds() As Double
                If WavePlaying Then Return Math.Min(WaveDuration, WavePosition + (DateTime.Now - WaveStarted).TotalSeconds)
                Return WavePosition
            End Function
        End Class

        Private m_objOcxState As System.Windows.Forms.AxHost.State
        Private m_arrLines() As LineState
        Private ReadOnly m_lstIncomingCallIds As New List(Of String)
        Private m_intLastError As Integer
        Private m_strLicenceKey As String = ""
        Private m_strListenIP As String = ""
        Private m_intListenPort As Integer
        Private m_strLoginId As String = ""
        Private m_strDisplayName As String = ""
        Private m_strDomain As String = ""
        Private m_strProxy As String = ""
        Private m_bRegistered As Boolean
        Private m_intKeepAliveSeconds As Integer
        Private m_bMicMuted As Boolean
        Private m_bSpkMuted As Boolean
        Private m_intMicVolume As Integer = 125
        Private m_intSpkVolume As Integer = 125
        Private m_bMicBoost As Boolean
        Private m_bAGC As Boolean
        Private m_intAGCLevel As Integer
        Private m_bEchoNoiseCancellation As Boolean
        Private m_bForceInbandDTMF As Boolean
        Private m_bDonotDisturb As Boolean
        Private ReadOnly m_lstVoiceCodecs As New List(Of Integer) From {0, 1, 2, 3, 4}
        Private WithEvents m_tmrWave As New System.Windows.Forms.Timer With {.Interval = 200}

#Region "Events"
        Public Event OnIncomingCall As _DVaxSIPUserAgentOCXEvents_OnIncomingCallEventHandler
        Public Event OnIncomingCallRingingStart As _DVaxSIPUserAgentOCXEvents_OnIncomingCallRingingStartEventHandler
        Public Event OnIncomingCallRingingStop As _DVaxSIPUserAgentOCXEvents_OnIncomingCallRingingStopEventHandler
        Public Event OnSuccessToConnect As _DVaxSIPUserAgentOCXEvents_OnSuccessToConnectEventHandler
        Public Event OnDisconnectCall As _DVaxSIPUserAgentOCXEvents_OnDisconnectCallEventHandler
        Public Event OnCallTransferAccepted As _DVaxSIPUserAgentOCXEvents_OnCallTransferAcceptedEventHandler
        Public Event OnPlayWaveDone As _DVaxSIPUserAgentOCXEvents_OnPlayWaveDoneEventHandler
        Public Event OnDTMFDigit As _DVaxSIPUserAgentOCXEvents_OnDTMFDigitEventHandler
        Public Event OnProvisionalResponse As _DVaxSIPUserAgentOCXEvents_OnProvisionalResponseEventHandler
        Public Event OnRedirectionResponse As _DVaxSIPUserAgentOCXEvents_OnRedirectionResponseEventHandler
        Public Event OnRequestFailureResponse As _DVaxSIPUserAgentOCXEvents_OnRequestFailureResponseEventHandler
        Public Event OnServerFailureResponse As _DVaxSIPUserAgentOCXEvents_OnServerFailureResponseEventHandler
        Public Event OnGeneralFailureResponse As _DVaxSIPUserAgentOCXEvents_OnGeneralFailureResponseEventHandler
        Public Event OnFailToTransfer As _DVaxSIPUserAgentOCXEvents_OnFailToTransferEventHandler
        Public Event OnTryingToRegister As EventHandler
        Public Event OnSuccessToRegister As EventHandler
        Public Event OnFailToRegisterEx As _DVaxSIPUserAgentOCXEvents_OnFailToRegisterExEventHandler
        Public Event OnTryingToReRegister As EventHandler
        Public Event OnSuccessToReRegister As EventHandler
        Public Event OnFailToReRegisterEx As _DVaxSIPUserAgentOCXEvents_OnFailToReRegisterExEventHandler
        Public Event OnTryingToUnRegister As EventHandler
        Public Event OnSuccessToUnRegister As EventHandler
        Public Event OnFailToUnRegister As EventHandler
#End Region

        ''' <summary>Saved designer state of the ActiveX control; kept as given (Nothing is accepted).</summary>
        <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
        Public Property OcxState As System.Windows.Forms.AxHost.State
            Get
                Return m_objOcxState
            End Get
            Set(ByVal value As System.Windows.Forms.AxHost.State)
                m_objOcxState = value
            End Set
        End Property

        ''' <summary>
        ''' Both methods are empty here, and the class derives from Control. A wrapper generated for
        ''' an ActiveX control derives from AxHost instead, where BeginInit and EndInit bracket the
        ''' designer's setup of the control before the underlying ActiveX object is created.
        ''' </summary>
        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
        End Sub

        Protected Overrides Sub Dispose(ByVal disposing As Boolean)
            If disposing Then m_tmrWave.Dispose()
            MyBase.Dispose(disposing)
        End Sub

        ''' <summary>
        ''' Raises a device event after the current call returns, on the form's thread, the way the
        ''' control's events arrive; before the control has a window the event is raised at once.
        ''' </summary>
        Private Sub Post(ByVal raise As Action)
            If IsHandleCreated AndAlso Not IsDisposed Then
                BeginInvoke(raise)
            Else
                raise()
            End If
        End Sub

        ''' <summary>The line, or Nothing with the error set when the engine is off or the number is wrong.</summary>
        Private Function GetLine(ByVal lineNo As Integer) As LineState
            If m_arrLines Is Nothing Then
                m_intLastError = ErrNotOnline
                Return Nothing
            End If
            If lineNo < 0 Or lineNo > m_arrLines.Length - 1 Then
                m_intLastError = ErrInvalidLine
                Return Nothing
            End If
            Return m_arrLines(lineNo)
        End Function

        ''' <summary>The line when it is open and in a call, else Nothing with the error set.</summary>
        Private Function GetBusyLine(ByVal lineNo As Integer) As LineState
            Dim objLine As LineState = GetLine(lineNo)
            If objLine Is Nothing Then Return Nothing
            If Not objLine.Busy Then
                m_intLastError = ErrNoVoiceSession
                Return Nothing
            End If
            Return objLine
        End Function

#Region "Engine, lines and registration"

        ''' <summary>Records the licence key; nothing is granted or checked by this stand-in.</summary>
        Public Sub SetLicenceKey(ByVal licenceKey As String)
            m_strLicenceKey = licenceKey
        End Sub

        ''' <summary>An IPv4 address of this machine (127.0.0.1 when it has no other).</summary>
        Public Function GetMyIP() As String
            Try
                For Each objAddr As Net.IPAddress In Net.Dns.GetHostAddresses(Net.Dns.GetHostName())
                    If objAddr.AddressFamily = Net.Sockets.AddressFamily.InterNetwork AndAlso Not Net.IPAddress.IsLoopback(objAddr) Then
                        Return objAddr.ToString()
                    End If
                Next
            Catch ex As Net.Sockets.SocketException
            End Try
            Return Net.IPAddress.Loopback.ToString()
        End Function

        ''' <summary>Starts the engine with the account and the number of lines; the lines are closed until OpenLine.</summary>
        Public Function InitializeEx(ByVal bindToListenIP As Boolean, ByVal listenIP As String, ByVal listenPort As Integer, ByVal loginId As String,
                                     ByVal loginUserId As String, ByVal loginPwd As String, ByVal displayName As String, ByVal domainRealm As String,
                                     ByVal sipProxy As String, ByVal sipOutboundProxy As String, ByVal useSoundDevice As Boolean, ByVal totalLine As Integer) As Boolean
            If totalLine < 1 Then
                m_intLastError = ErrInvalidValue
                Return False
            End If
            UnInitialize()
            m_strListenIP = listenIP
            m_intListenPort = listenPort
            m_strLoginId = loginId
            m_strDisplayName = displayName
            m_strDomain = domainRealm
            m_strProxy = sipProxy
            ReDim m_arrLines(totalLine - 1)
            For i As Integer = 0 To totalLine - 1
                m_arrLines(i) = New LineState()
            Next
            Return True
        End Function

        ''' <summary>Stops the engine: every line, call, recording and wave is dropped.</summary>
        Public Sub UnInitialize()
            m_tmrWave.Stop()
            m_arrLines = Nothing
            m_lstIncomingCallIds.Clear()
            m_bRegistered = False
        End Sub

        Public Function OpenLine(ByVal lineNo As Integer, ByVal bindToRTPListenIP As Boolean, ByVal rtpListenIP As String, ByVal rtpListenPort As Integer) As Boolean
            Dim objLine As LineState = GetLine(lineNo)
            If objLine Is Nothing Then Return False
            objLine.Open = True
            Return True
        End Function

        ''' <summary>Registers the account; OnTryingToRegister then OnSuccessToRegister follow.</summary>
        Public Function RegisterToProxy(ByVal expire As Integer) As Boolean
            If m_arrLines Is Nothing Then
                m_intLastError = ErrNotOnline
                Return False
            End If
            m_bRegistered = True
            Post(Sub() RaiseEvent OnTryingToRegister(Me, EventArgs.Empty))
            Post(Sub() RaiseEvent OnSuccessToRegister(Me, EventArgs.Empty))
            Return True
        End Function

        ''' <summary>Removes the registration; OnTryingToUnRegister then OnSuccessToUnRegister follow.</summary>
        Public Function UnRegisterToProxy() As Boolean
            If m_arrLines Is Nothing Then
                m_intLastError = ErrNotOnline
                Return False
            End If
            m_bRegistered = False
            Post(Sub() RaiseEvent OnTryingToUnRegister(Me, EventArgs.Empty))
            Post(Sub() RaiseEvent OnSuccessToUnRegister(Me, EventArgs.Empty))
            Return True
        End Function

        ''' <summary>Records the keep-alive interval in seconds.</summary>
        Public Sub EnableKeepAlive(ByVal seconds As Integer)
            m_intKeepAliveSeconds = seconds
        End Sub

        Public Function GetVaxObjectError() As Integer
            Return m_intLastError
        End Function

        Public Function IsLineOpen(ByVal lineNo As Integer) As Boolean
            Dim objLine As LineState = GetLine(lineNo)
            Return objLine IsNot Nothing AndAlso objLine.Open
        End Function

        Public Function IsLineBusy(ByVal lineNo As Integer) As Boolean
            Dim objLine As LineState = GetLine(lineNo)
            Return objLine IsNot Nothing AndAlso objLine.Busy
        End Function

        Public Function IsLineHold(ByVal lineNo As Integer) As Boolean
            Dim objLine As LineState = GetLine(lineNo)
            Return objLine IsNot Nothing AndAlso objLine.Hold
        End Function

#End Region

#Region "Calls"

        ''' <summary>Calls a SIP URI on an open, free line: OnProvisionalResponse (180) then OnSuccessToConnect follow.</summary>
        Public Function Connect(ByVal lineNo As Integer, ByVal toURI As String, ByVal inputDeviceId As Integer, ByVal outputDeviceId As Integer) As Boolean
            Dim objLine As LineState = GetLine(lineNo)
            If objLine Is Nothing Then Return False
            If Not objLine.Open Then
                m_intLastError = ErrLineNotOpen
                Return False
            End If
            If objLine.Busy Then
                m_intLastError = ErrLineBusy
                Return False
            End If
            If String.IsNullOrEmpty(toURI) OrElse toURI.Trim() = "" Then
                m_intLastError = ErrInvalidURI
                Return False
            End If
            objLine.Busy = True
            objLine.Hold = False
            objLine.RemoteURI = toURI.Trim()
            ' The far end's media address is the host part of the URI.
            Dim strHost As String = objLine.RemoteURI.Substring(objLine.RemoteURI.LastIndexOf("@"c) + 1)
            If strHost.StartsWith("sip:", StringComparison.OrdinalIgnoreCase) Then strHost = strHost.Substring(4)
            Post(Sub() RaiseEvent OnProvisionalResponse(Me, New _DVaxSIPUserAgentOCXEvents_OnProvisionalResponseEvent(lineNo, 180, "Ringing")))
            Post(Sub() RaiseEvent OnSuccessToConnect(Me, New _DVaxSIPUserAgentOCXEvents_OnSuccessToConnectEvent(lineNo, strHost, m_intListenPort)))
            Return True
        End Function

        ''' <summary>Dials a bare number through the proxy (or the domain when no proxy is set), as Connect.</summary>
        Public Function DialCall(ByVal lineNo As Integer, ByVal dialNo As String, ByVal inputDeviceId As Integer, ByVal outputDeviceId As Integer) As Boolean
            Dim strServer As String = If(String.IsNullOrEmpty(m_strProxy), m_strDomain, m_strProxy)
            Return Connect(lineNo, "sip:" & dialNo & "@" & strServer, inputDeviceId, outputDeviceId)
        End Function

        ''' <summary>Hangs up the call on the line: OnDisconnectCall follows.</summary>
        Public Function Disconnect(ByVal lineNo As Integer) As Boolean
            Dim objLine As LineState = GetBusyLine(lineNo)
            If objLine Is Nothing Then Return False
            EndCall(lineNo)
            Post(Sub() RaiseEvent OnDisconnectCall(Me, New _DVaxSIPUserAgentOCXEvents_OnDisconnectCallEvent(lineNo)))
            Return True
        End Function

        ''' <summary>Frees a line whose call ended; a recording running on it stops.</summary>
        Private Sub EndCall(ByVal lineNo As Integer)
            Dim objLine As LineState = m_arrLines(lineNo)
            If objLine.Recording Then StopRecording(lineNo)
            objLine.Busy = False
            objLine.Hold = False
            objLine.RemoteURI = ""
            If objLine.JoinedTo >= 0 Then m_arrLines(objLine.JoinedTo).JoinedTo = -1
            objLine.JoinedTo = -1
        End Sub

        ''' <summary>Answers the ringing call with that call id on an open, free line: OnSuccessToConnect follows.</summary>
        Public Function AcceptCall(ByVal lineNo As Integer, ByVal callId As String, ByVal inputDeviceId As Integer, ByVal outputDeviceId As Integer) As Boolean
            Dim objLine As LineState = GetLine(lineNo)
            If objLine Is Nothing Then Return False
            If Not m_lstIncomingCallIds.Contains(callId) Then
                m_intLastError = ErrInvalidCallId
                Return False
            End If
            If Not objLine.Open Then
                m_intLastError = ErrLineNotOpen
                Return False
            End If
            If objLine.Busy Then
                m_intLastError = ErrLineBusy
                Return False
            End If
            m_lstIncomingCallIds.Remove(callId)
            objLine.Busy = True
            objLine.Hold = False
            objLine.RemoteURI = callId
            Post(Sub() RaiseEvent OnSuccessToConnect(Me, New _DVaxSIPUserAgentOCXEvents_OnSuccessToConnectEvent(lineNo, "", m_intListenPort)))
            Return True
        End Function

        ''' <summary>Turns down the ringing call with that call id.</summary>
        Public Function RejectCall(ByVal callId As String) As Boolean
            If Not m_lstIncomingCallIds.Remove(callId) Then
                m_intLastError = ErrInvalidCallId
                Return False
            End If
            Return True
        End Function

        Public Function HoldLine(ByVal lineNo As Integer) As Boolean
            Dim objLine As LineState = GetBusyLine(lineNo)
            If objLine Is Nothing Then Return False
            objLine.Hold = True
            Return True
        End Function

        Public Function UnHoldLine(ByVal lineNo As Integer) As Boolean
            Dim objLine As LineState = GetBusyLine(lineNo)
            If objLine Is Nothing Then Return False
            objLine.Hold = False
            Return True
        End Function

        ''' <summary>Hands the call on the line over to another party: OnCallTransferAccepted, then the line is freed (OnDisconnectCall).</summary>
        Public Function TransferCall(ByVal lineNo As Integer, ByVal toURI As String) As Boolean
            Dim objLine As LineState = GetBusyLine(lineNo)
            If objLine Is Nothing Then Return False
            If String.IsNullOrEmpty(toURI) OrElse toURI.Trim() = "" Then
                m_intLastError = ErrInvalidURI
                Return False
            End If
            EndCall(lineNo)
            Post(Sub() RaiseEvent OnCallTransferAccepted(Me, New _DVaxSIPUserAgentOCXEvents_OnCallTransferAcceptedEvent(lineNo)))
            Post(Sub() RaiseEvent OnDisconnectCall(Me, New _DVaxSIPUserAgentOCXEvents_OnDisconnectCallEvent(lineNo)))
            Return True
        End Function

        ''' <summary>Transfer to a bare number or extension, as TransferCall.</summary>
        Public Function TransferCallEx(ByVal lineNo As Integer, ByVal toUserName As String) As Boolean
            Return TransferCall(lineNo, toUserName)
        End Function

        ''' <summary>Joins the calls of two lines into a conference; both are taken off hold.</summary>
        Public Function JoinTwoLine(ByVal lineNoA As Integer, ByVal lineNoB As Integer) As Boolean
            Dim objLineA As LineState = GetBusyLine(lineNoA)
            If objLineA Is Nothing Then Return False
            Dim objLineB As LineState = GetBusyLine(lineNoB)
            If objLineB Is Nothing Then Return False
            If lineNoA = lineNoB Then
                m_intLastError = ErrInvalidValue
                Return False
            End If
            objLineA.Hold = False
            objLineB.Hold = False
            objLineA.JoinedTo = lineNoB
            objLineB.JoinedTo = lineNoA
            Return True
        End Function

        ''' <summary>Sends a keypad digit on the call of the line.</summary>
        Public Function DigitDTMF(ByVal lineNo As Integer, ByVal digit As String) As Boolean
            Dim objLine As LineState = GetBusyLine(lineNo)
            If objLine Is Nothing Then Return False
            If String.IsNullOrEmpty(digit) OrElse "0123456789*#".IndexOf(digit(0)) < 0 Then
                m_intLastError = ErrInvalidValue
                Return False
            End If
            Return True
        End Function

#End Region

#Region "Sound devices, volumes and switches"

        Public Function GetAudioInDevTotal() As Integer
            Return HostEndpoints(NAudio.CoreAudioApi.DataFlow.Capture).Count
        End Function

        Public Function GetAudioInDevName(ByVal deviceId As Integer) As String
            Return HostEndpoints(NAudio.CoreAudioApi.DataFlow.Capture)(deviceId).FriendlyName
        End Function

        Public Function GetAudioOutDevTotal() As Integer
            Return HostEndpoints(NAudio.CoreAudioApi.DataFlow.Render).Count
        End Function

        Public Function GetAudioOutDevName(ByVal deviceId As Integer) As String
            Return HostEndpoints(NAudio.CoreAudioApi.DataFlow.Render)(deviceId).FriendlyName
        End Function

        ''' <summary>The host's active sound endpoints of one direction (the same ones NAudio's stand-in lists).</summary>
        Private Shared Function HostEndpoints(ByVal flow As NAudio.CoreAudioApi.DataFlow) As NAudio.CoreAudioApi.MMDeviceCollection
            Return New NAudio.CoreAudioApi.MMDeviceEnumerator().EnumerateAudioEndPoints(flow, NAudio.CoreAudioApi.DeviceState.Active)
        End Function

        ''' <summary>Mutes the sound device for every line; False (error 10) while the engine is off.</summary>
        Public Function MuteMic(ByVal mute As Boolean) As Boolean
            m_bMicMuted = mute
            If m_arrLines Is Nothing Then
                m_intLastError = ErrNotOnline
                Return False
            End If
            Return True
        End Function

        ''' <summary>Mutes the sound device for every line; False (error 10) while the engine is off.</summary>
        Public Function MuteSpk(ByVal mute As Boolean) As Boolean
            m_bSpkMuted = mute
            If m_arrLines Is Nothing Then
                m_intLastError = ErrNotOnline
                Return False
            End If
            Return True
        End Function

        Public Function MuteLineMIC(ByVal lineNo As Integer, ByVal mute As Boolean) As Boolean
            Dim objLine As LineState = GetLine(lineNo)
            If objLine Is Nothing Then Return False
            objLine.MuteMic = mute
            Return True
        End Function

        Public Function MuteLineSPK(ByVal lineNo As Integer, ByVal mute As Boolean) As Boolean
            Dim objLine As LineState = GetLine(lineNo)
            If objLine Is Nothing Then Return False
            objLine.MuteSpk = mute
            Return True
        End Function

        ''' <summary>Microphone volume, 0 to 255.</summary>
        Public Sub SetMicVolume(ByVal volume As Integer)
            m_intMicVolume = Math.Max(0, Math.Min(255, volume))
        End Sub

        Public Function GetMicVolume() As Integer
            Return m_intMicVolume
        End Function

        ''' <summary>Speaker volume, 0 to 255.</summary>
        Public Sub SetSpkVolume(ByVal volume As Integer)
            m_intSpkVolume = Math.Max(0, Math.Min(255, volume))
        End Sub

        Public Function GetSpkVolume() As Integer
            Return m_intSpkVolume
        End Function

        ''' <summary>Level of the sound now going through the microphone; this stand-in carries only silence.</summary>
        Public Function GetMicSoundLevel() As Integer
            Return 0
        End Function

        ''' <summary>Level of the sound now going to the speaker; this stand-in carries only silence.</summary>
        Public Function GetSpkSoundLevel() As Integer
            Return 0
        End Function

        Public Function EnableMicBoost() As Boolean
            m_bMicBoost = True
            Return True
        End Function

        Public Function DisableMicBoost() As Boolean
            m_bMicBoost = False
            Return True
        End Function

        Public Function IsMicBoostEnable() As Boolean
            Return m_bMicBoost
        End Function

        ''' <summary>Automatic gain control at the given level.</summary>
        Public Function EnableAGC(ByVal level As Integer) As Boolean
            m_bAGC = True
            m_intAGCLevel = level
            Return True
        End Function

        Public Function DisableAGC() As Boolean
            m_bAGC = False
            Return True
        End Function

        Public Function EnableEchoNoiseCancellation() As Boolean
            m_bEchoNoiseCancellation = True
            Return True
        End Function

        Public Function DisableEchoNoiseCancellation() As Boolean
            m_bEchoNoiseCancellation = False
            Return True
        End Function

        Public Function EnableForceInbandDTMF() As Boolean
            m_bForceInbandDTMF = True
            Return True
        End Function

        Public Function DisableForceInbandDTMF() As Boolean
            m_bForceInbandDTMF = False
            Return True
        End Function

        ''' <summary>While on, incoming calls are turned away unoffered.</summary>
        Public Function EnableDonotDisturb() As Boolean
            m_bDonotDisturb = True
            Return True
        End Function

        Public Function DisableDonotDisturb() As Boolean
            m_bDonotDisturb = False
            Return True
        End Function

        ''' <summary>Voice codec numbers: 0 GSM 6.10, 1 iLBC, 2 G.711 A-law, 3 G.711 u-law, 4 G.729.</summary>
        Public Function SelectVoiceCodec(ByVal codecNo As Integer) As Boolean
            If codecNo < 0 Or codecNo > 4 Then
                m_intLastError = ErrInvalidValue
                Return False
            End If
            If Not m_lstVoiceCodecs.Contains(codecNo) Then m_lstVoiceCodecs.Add(codecNo)
            Return True
        End Function

        Public Function DeselectVoiceCodec(ByVal codecNo As Integer) As Boolean
            If codecNo < 0 Or codecNo > 4 Then
                m_intLastError = ErrInvalidValue
                Return False
            End If
            m_lstVoiceCodecs.Remove(codecNo)
            Return True
        End Function

        Public Sub SelectAllVoiceCodec()
            For intCodec As Integer = 0 To 4
                SelectVoiceCodec(intCodec)
            Next
        End Sub

        Public Sub DeselectAllVoiceCodec()
            m_lstVoiceCodecs.Clear()
        End Sub

#End Region

#Region "Recording"

        ''' <summary>Starts (or resumes) recording the call on an open line.</summary>
        Public Function StartRecording(ByVal lineNo As Integer, ByVal recordVoice As Integer, ByVal recordCompress As Boolean) As Boolean
            Dim objLine As LineState = GetLine(lineNo)
            If objLine Is Nothing Then Return False
            If Not objLine.Open Then
                m_intLastError = ErrLineNotOpen
                Return False
            End If
            If Not objLine.Recording Then
                objLine.Recording = True
                objLine.RecordStarted = DateTime.Now
            End If
            Return True
        End Function

        Public Function StopRecording(ByVal lineNo As Integer) As Boolean
            Dim objLine As LineState = GetLine(lineNo)
            If objLine Is Nothing Then Return False
            If objLine.Recording Then
                objLine.RecordedSeconds = objLine.RecordingSeconds()
                objLine.Recording = False
            End If
            Return True
        End Function

        ''' <summary>Drops what was recorded so far on the line.</summary>
        Public Function ResetRecording(ByVal lineNo As Integer) As Boolean
            Dim objLine As LineState = GetLine(lineNo)
            If objLine Is Nothing Then Return False
            objLine.RecordedSeconds = 0
            objLine.RecordStarted = DateTime.Now
            Return True
        End Function

        Public Function IsRecording(ByVal lineNo As Integer) As Boolean
            Dim objLine As LineState = GetLine(lineNo)
            Return objLine IsNot Nothing AndAlso objLine.Recording
        End Function

        ''' <summary>Writes what the line recorded (silence, as long as the recording ran) to a PCM .wav file.</summary>
        Public Function SaveRecordingToWaveFile(ByVal lineNo As Integer, ByVal fileName As String) As Boolean
            Dim objLine As LineState = GetLine(lineNo)
            If objLine Is Nothing Then Return False
            Try
                Global.Stubs.WaveFileInfo.WriteSilence(fileName, objLine.RecordingSeconds())
                Return True
            Catch ex As Exception When TypeOf ex Is IO.IOException OrElse TypeOf ex Is UnauthorizedAccessException OrElse TypeOf ex Is ArgumentException OrElse TypeOf ex Is NotSupportedException
                m_intLastError = ErrWriteWaveFile
                Return False
            End Try
        End Function

#End Region

#Region "Playing wave files on a line"

        ''' <summary>Opens a .wav file to be played on the line.</summary>
        Public Function PlayWaveOpen(ByVal lineNo As Integer, ByVal fileName As String) As Boolean
            Dim objLine As LineState = GetLine(lineNo)
            If objLine Is Nothing Then Return False
            If String.IsNullOrEmpty(fileName) OrElse Not IO.File.Exists(fileName) Then
                m_intLastError = ErrOpenWaveFile
                Return False
            End If
            Try
                objLine.WaveDuration = Global.Stubs.WaveFileInfo.ReadDurationSeconds(fileName)
            Catch ex As Exception When TypeOf ex Is IO.IOException OrElse TypeOf ex Is UnauthorizedAccessException
                m_intLastError = ErrReadWaveFile
                Return False
            End Try
            objLine.WaveFile = fileName
            objLine.WavePosition = 0
            objLine.WavePlaying = False
            Return True
        End Function

        ''' <summary>Plays the opened wave (from where it stands); OnPlayWaveDone follows at its end.</summary>
        Public Function PlayWaveStart(ByVal lineNo As Integer, ByVal listen As Boolean) As Boolean
            Dim objLine As LineState = GetLine(lineNo)
            If objLine Is Nothing Then Return False
            If objLine.WaveFile = "" Then
                m_intLastError = ErrOpenWaveFile
                Return False
            End If
            If Not objLine.WavePlaying Then
                objLine.WavePlaying = True
                objLine.WaveStarted = DateTime.Now
            End If
            m_tmrWave.Start()
            Return True
        End Function

        Public Function PlayWavePause(ByVal lineNo As Integer) As Boolean
            Dim objLine As LineState = GetLine(lineNo)
            If objLine Is Nothing Then Return False
            objLine.WavePosition = objLine.WaveSeconds()
            objLine.WavePlaying = False
            Return True
        End Function

        ''' <summary>Stops the wave and closes it.</summary>
        Public Function PlayWaveStop(ByVal lineNo As Integer) As Boolean
            Dim objLine As LineState = GetLine(lineNo)
            If objLine Is Nothing Then Return False
            objLine.WavePlaying = False
            objLine.WavePosition = 0
            objLine.WaveFile = ""
            Return True
        End Function

        ''' <summary>Moves the wave to the given second.</summary>
        Public Function PlayWaveSkipTo(ByVal lineNo As Integer, ByVal seconds As Integer) As Boolean
            Dim objLine As LineState = GetLine(lineNo)
            If objLine Is Nothing Then Return False
            If objLine.WaveFile = "" Then
                m_intLastError = ErrOpenWaveFile
                Return False
            End If
            objLine.WavePosition = Math.Max(0, Math.Min(objLine.WaveDuration, seconds))
            objLine.WaveStarted = DateTime.Now
            Return True
        End Function

        ''' <summary>Position of the wave in whole seconds.</summary>
        Public Function PlayWavePosition(ByVal lineNo As Integer) As Integer
            Dim objLine As LineState = GetLine(lineNo)
            If objLine Is Nothing Then Return 0
            Return CInt(Math.Floor(objLine.WaveSeconds()))
        End Function

        Public Function IsWaveFilePlaying(ByVal lineNo As Integer) As Boolean
            Dim objLine As LineState = GetLine(lineNo)
            Return objLine IsNot Nothing AndAlso objLine.WavePlaying
        End Function

        ''' <summary>Ends the waves that reached their end and raises OnPlayWaveDone for their lines.</summary>
        Private Sub m_tmrWave_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles m_tmrWave.Tick
            If m_arrLines Is Nothing Then
                m_tmrWave.Stop()
                Exit Sub
            End If
            Dim bAnyPlaying As Boolean = False
            For intLine As Integer = 0 To m_arrLines.Length - 1
                Dim objLine As LineState = m_arrLines(intLine)
                If objLine.WavePlaying Then
                    If objLine.WaveSeconds() >= objLine.WaveDuration Then
                        objLine.WavePlaying = False
                        objLine.WavePosition = 0
                        RaiseEvent OnPlayWaveDone(Me, New _DVaxSIPUserAgentOCXEvents_OnPlayWaveDoneEvent(intLine))
                    Else
                        bAnyPlaying = True
                    End If
                End If
            Next
            If Not bAnyPlaying Then m_tmrWave.Stop()
        End Sub

#End Region

#Region "The far end (for tests and runs)"

        ''' <summary>
        ''' A call comes in: OnIncomingCall, then OnIncomingCallRingingStart. The call rings until
        ''' AcceptCall, RejectCall or RaiseIncomingCallCancelled. Ignored while the engine is off or
        ''' Do Not Disturb is on.
        ''' </summary>
        Public Sub RaiseIncomingCall(ByVal callId As String, ByVal displayName As String, ByVal userName As String, ByVal fromURI As String, ByVal toURI As String)
            If InvokeRequired Then
                Invoke(New Action(Sub() RaiseIncomingCall(callId, displayName, userName, fromURI, toURI)))
                Exit Sub
            End If
            If m_arrLines Is Nothing OrElse m_bDonotDisturb Then Exit Sub
            m_lstIncomingCallIds.Add(callId)
            RaiseEvent OnIncomingCall(Me, New _DVaxSIPUserAgentOCXEvents_OnIncomingCallEvent(callId, displayName, userName, fromURI, toURI))
            RaiseEvent OnIncomingCallRingingStart(Me, New _DVaxSIPUserAgentOCXEvents_OnIncomingCallRingingStartEvent(callId))
        End Sub

        ''' <summary>The caller of a ringing call gives up: OnIncomingCallRingingStop.</summary>
        Public Sub RaiseIncomingCallCancelled(ByVal callId As String)
            If InvokeRequired Then
                Invoke(New Action(Sub() RaiseIncomingCallCancelled(callId)))
                Exit Sub
            End If
            If Not m_lstIncomingCallIds.Remove(callId) Then Exit Sub
            RaiseEvent OnIncomingCallRingingStop(Me, New _DVaxSIPUserAgentOCXEvents_OnIncomingCallRingingStopEvent(callId))
        End Sub

        ''' <summary>The far end hangs up the call on the line: OnDisconnectCall.</summary>
        Public Sub RaiseDisconnectCall(ByVal lineNo As Integer)
            If InvokeRequired Then
                Invoke(New Action(Sub() RaiseDisconnectCall(lineNo)))
                Exit Sub
            End If
            If GetBusyLine(lineNo) Is Nothing Then Exit Sub
            EndCall(lineNo)
            RaiseEvent OnDisconnectCall(Me, New _DVaxSIPUserAgentOCXEvents_OnDisconnectCallEvent(lineNo))
        End Sub

        ''' <summary>The far end presses a key on the call of the line: OnDTMFDigit.</summary>
        Public Sub RaiseDTMFDigit(ByVal lineNo As Integer, ByVal digit As String)
            If InvokeRequired Then
                Invoke(New Action(Sub() RaiseDTMFDigit(lineNo, digit)))
                Exit Sub
            End If
            If GetBusyLine(lineNo) Is Nothing Then Exit Sub
            RaiseEvent OnDTMFDigit(Me, New _DVaxSIPUserAgentOCXEvents_OnDTMFDigitEvent(lineNo, digit))
        End Sub

#End Region

    End Class

End Namespace
