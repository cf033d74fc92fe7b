' Stand-in for NAudio's CoreAudioApi (namespace NAudio.CoreAudioApi), the only part of NAudio the
' programs use. The real package calls Windows' ole32.dll and fails under Mono at
' New MMDeviceEnumerator(), which would stop both main forms from being created.
' The sound device is the host: one playback endpoint ("Speakers") and one capture endpoint
' ("Microphone"), kept for the whole process so every enumerator sees the same volumes.
' Only the members the programs call: MMDeviceEnumerator.EnumerateAudioEndPoints, MMDeviceCollection,
' MMDevice (FriendlyName, State, AudioEndpointVolume), AudioEndpointVolume (MasterVolumeLevel,
' MasterVolumeLevelScalar, Mute, OnVolumeNotification), AudioVolumeNotificationData.MasterVolume,
' DataFlow, DeviceState.
Namespace NAudio.CoreAudioApi

    Public Enum DataFlow
        Render = 0
        Capture = 1
        All = 2
    End Enum

    <Flags()>
    Public Enum DeviceState
        Active = 1
        Disabled = 2
        NotPresent = 4
        Unplugged = 8
        All = 15
    End Enum

    Public Delegate Sub AudioEndpointVolumeNotificationDelegate(ByVal data As AudioVolumeNotificationData)

    Public Class AudioVolumeNotificationData
        Private ReadOnly m_sngMasterVolume As Single
        Private ReadOnly m_bMuted As Boolean

        Public Sub New(ByVal masterVolume As Single, ByVal muted As Boolean)
            m_sngMasterVolume = masterVolume
            m_bMuted = muted
        End Sub

        ''' <summary>New volume, 0.0 to 1.0.</summary>
        Public ReadOnly Property MasterVolume As Single
            Get
                Return m_sngMasterVolume
            End Get
        End Property

        Public ReadOnly Property Muted As Boolean
            Get
                Return m_bMuted
            End Get
        End Property
    End Class

    Public Class AudioEndpointVolume
        ' Lowest level in decibels, the level of a scalar of 0.
        Private Const MinDb As Single = -96.0F

        Private m_sngScalar As Single = 0.5F
        Private m_bMute As Boolean

        ''' <summary>Raised after every change of volume or mute.</summary>
        Public Event OnVolumeNotification As AudioEndpointVolumeNotificationDelegate

        ''' <summary>Volume as 0.0 to 1.0.</summary>
        Public Property MasterVolumeLevelScalar As Single
            Get
                Return m_sngScalar
            End Get
            Set(ByVal value As Single)
                If value < 0.0F Or value > 1.0F Then Throw New ArgumentOutOfRangeException("value")
                m_sngScalar = value
                RaiseEvent OnVolumeNotification(New AudioVolumeNotificationData(m_sngScalar, m_bMute))
            End Set
        End Property

        ''' <summary>Volume in decibels (0 dB is full volume).</summary>
        Public Property MasterVolumeLevel As Single
            Get
                If m_sngScalar <= 0.0F Then Return MinDb
                Return CSng(Math.Max(MinDb, 20 * Math.Log10(m_sngScalar)))
            End Get
            Set(ByVal value As Single)
                If value > 0.0F Or value < MinDb Then Throw New ArgumentOutOfRangeException("value")
                MasterVolumeLevelScalar = If(value = MinDb, 0.0F, CSng(Math.Pow(10, value / 20)))
            End Set
        End Property

        Public Property Mute As Boolean
            Get
                Return m_bMute
            End Get
            Set(ByVal value As Boolean)
                m_bMute = value
                RaiseEvent OnVolumeNotification(New AudioVolumeNotificationData(m_sngScalar, m_bMute))
            End Set
        End Property
    End Class

    Public Class MMDevice
        Private ReadOnly m_strFriendlyName As String
        Private ReadOnly m_eDataFlow As DataFlow
        Private ReadOnly m_eState As DeviceState
        Private ReadOnly m_objVolume As New AudioEndpointVolume()

        Friend Sub New(ByVal friendlyName As String, ByVal flow As DataFlow, ByVal state As DeviceState)
            m_strFriendlyName = friendlyName
            m_eDataFlow = flow
            m_eState = state
        End Sub

        Public ReadOnly Property FriendlyName As String
            Get
                Return m_strFriendlyName
            End Get
        End Property

        Public ReadOnly Property DataFlow As DataFlow
            Get
                Return m_eDataFlow
            End Get
        End Property

        Public ReadOnly Property State As DeviceState
            Get
                Return m_eState
            End Get
        End Property

        Public ReadOnly Property AudioEndpointVolume As AudioEndpointVolume
            Get
                Return m_objVolume
            End Get
        End Property

        Public Overrides Function ToString() As String
            Return m_strFriendlyName
        End Function
    End Class

    Public Class MMDeviceCollection
        Implements IEnumerable(Of MMDevice)

        Private ReadOnly m_lstDevices As List(Of MMDevice)

        Friend Sub New(ByVal devices As List(Of MMDevice))
            m_lstDevices = devices
        End Sub

        Public ReadOnly Property Count As Integer
            Get
                Return m_lstDevices.Count
            End Get
        End Property

        Default Public ReadOnly Property Item(ByVal index As Integer) As MMDevice
            Get
                Return m_lstDevices(index)
            End Get
        End Property

        Public Function GetEnumerator() As IEnumerator(Of MMDevice) Implements IEnumerable(Of MMDevice).GetEnumerator
            Return m_lstDevices.GetEnumerator()
        End Function

        Private Function GetEnumeratorObj() As Collections.IEnumerator Implements Collections.IEnumerable.GetEnumerator
            Return GetEnumerator()
        End Function
    End Class

    Public Class MMDeviceEnumerator

        ' The host's endpoints, shared by every enumerator of the process.
        Private Shared ReadOnly s_lstEndpoints As New List(Of MMDevice) From {
            New MMDevice("Speakers", DataFlow.Render, DeviceState.Active),
            New MMDevice("Microphone", DataFlow.Capture, DeviceState.Active)}

        ''' <summary>The endpoints of the given direction whose state is one of stateMask.</summary>
        Public Function EnumerateAudioEndPoints(ByVal dataFlow As DataFlow, ByVal stateMask As DeviceState) As MMDeviceCollection
            Dim lst As New List(Of MMDevice)
            For Each dev As MMDevice In s_lstEndpoints
                If (dataFlow = DataFlow.All OrElse dev.DataFlow = dataFlow) AndAlso (dev.State And stateMask) <> 0 Then
                    lst.Add(dev)
                End If
            Next
            Return New MMDeviceCollection(lst)
        End Function

    End Class

End Namespace
