''' <summary>
''' Speaker and microphone volume through the Windows mixer (winmm.dll): open the mixer, find the
''' volume control of a line by its component type, and set that control's value.
''' </summary>
Module ModCtrlVolume

    ''' <summary>
    ''' MMSYSERR_NOERROR is the only return code that either function below treats as success. Every
    ''' other value makes it return False.
    ''' </summary>
    Public Const MMSYSERR_NOERROR As Integer = 0
    ''' <summary>
    ''' As an Integer this is the sign bit, so it reads as -2147483648. It is only ever Or'ed into
    ''' the other flags, and it tells each call that the handle passed is an open mixer handle.
    ''' </summary>
    Public Const MIXER_OBJECTF_HMIXER As Integer = &H80000000
    Public Const MIXER_GETLINEINFOF_COMPONENTTYPE As Integer = &H3
    Public Const MIXER_GETLINECONTROLSF_ONEBYTYPE As Integer = &H2
    Public Const MIXER_SETCONTROLDETAILSF_VALUE As Integer = &H0

    ''' <summary>
    ''' Destination types count up from 0 and source types from &amp;H1000. So speakers come out as
    ''' 4 and the microphone as &amp;H1003 (4099).
    ''' </summary>
    Public Const MIXERLINE_COMPONENTTYPE_DST_FIRST As Integer = &H0
    Public Const MIXERLINE_COMPONENTTYPE_SRC_FIRST As Integer = &H1000
    Public Const MIXERLINE_COMPONENTTYPE_DST_SPEAKERS As Integer = MIXERLINE_COMPONENTTYPE_DST_FIRST + 4
    Public Const MIXERLINE_COMPONENTTYPE_SRC_MICROPHONE As Integer = MIXERLINE_COMPONENTTYPE_SRC_FIRST + 3

    Public Const MIXERCONTROL_CT_CLASS_FADER As Integer = &H50000000
    Public Const MIXERCONTROL_CT_UNITS_UNSIGNED As Integer = &H30000
    ''' <summary>
    ''' &amp;H50000000 Or &amp;H30000 gives &amp;H50030000, and the volume type below is one more,
    ''' &amp;H50030001.
    ''' </summary>
    Public Const MIXERCONTROL_CONTROLTYPE_FADER As Integer = MIXERCONTROL_CT_CLASS_FADER Or MIXERCONTROL_CT_UNITS_UNSIGNED
    Public Const MIXERCONTROL_CONTROLTYPE_VOLUME As Integer = MIXERCONTROL_CONTROLTYPE_FADER + 1

    <System.Runtime.InteropServices.StructLayout(System.Runtime.InteropServices.LayoutKind.Sequential)> _
    Public Structure MIXERCONTROL
        Public cbStruct As Integer
        Public dwControlID As Integer
        Public dwControlType As Integer
        Public fdwControl As Integer
        Public cMultipleItems As Integer
        ''' <summary>
        ''' ByValTStr embeds a fixed 16-character buffer in the structure. With the default Ansi
        ''' character set each character takes one byte, which matches the A versions of the calls
        ''' declared below.
        ''' </summary>
        <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.ByValTStr, SizeConst:=16)> _
        Public szShortName As String
        <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.ByValTStr, SizeConst:=64)> _
        Public szName As String
        ''' <summary>
        ''' This is the range the mixer reports for the control. SetVolumeControl writes its value
        ''' without checking it against these bounds, so the caller has to keep the value between
        ''' them.
        ''' </summary>
        Public lMinimum As Integer
        Public lMaximum As Integer
        <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.ByValArray, SizeConst:=10)> _
        Public reserved() As Integer
    End Structure

    <System.Runtime.InteropServices.StructLayout(System.Runtime.InteropServices.LayoutKind.Sequential)> _
    Public Structure MIXERLINE
        Public cbStruct As Integer
        Public dwDestination As Integer
        Public dwSource As Integer
        Public dwLineID As Integer
        Public fdwLine As Integer
        ''' <summary>
        ''' IntPtr makes this field, and so the structure's size, follow the process bitness. That
        ''' is why cbStruct is filled from Marshal.SizeOf rather than set to a fixed number.
        ''' </summary>
        Public dwUser As IntPtr
        Public dwComponentType As Integer
        Public cChannels As Integer
        Public cConnections As Integer
        Public cControls As Integer
        <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.ByValTStr, SizeConst:=16)> _
        Public szShortName As String
        <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.ByValTStr, SizeConst:=64)> _
        Public szName As String
        Public dwType As Integer
        Public dwDeviceID As Integer
        Public wMid As Short
        Public wPid As Short
        Public vDriverVersion As Integer
        <System.Runtime.InteropServices.MarshalAs(System.Runtime.InteropServices.UnmanagedType.ByValTStr, SizeConst:=32)> _
        Public szPname As String
    End Structure

    <System.Runtime.InteropServices.StructLayout(System.Runtime.InteropServices.LayoutKind.Sequential)> _
    Public Structure MIXERLINECONTROLS
        Public cbStruct As Integer
        Public dwLineID As Integer
        ' dwControlID or dwControlType, as the flags of the call say.
        Public dwControl As Integer
        Public cControls As Integer
        ''' <summary>
        ''' This is the size of one MIXERCONTROL. pamxctrl points at unmanaged memory that the mixer
        ''' fills with cControls such structures.
        ''' </summary>
        Public cbmxctrl As Integer
        Public pamxctrl As IntPtr
    End Structure

    <System.Runtime.InteropServices.StructLayout(System.Runtime.InteropServices.LayoutKind.Sequential)> _
    Public Structure MIXERCONTROLDETAILS
        Public cbStruct As Integer
        Public dwControlID As Integer
        Public cChannels As Integer
        ''' <summary>
        ''' This stays zero because only one plain value is set, not a list of items.
        ''' </summary>
        Public item As IntPtr
        Public cbDetails As Integer
        Public paDetails As IntPtr
    End Structure

    ''' <summary>
    ''' The handle comes back as a Long and is passed as that Long to both functions below, which
    ''' wrap it in an IntPtr for each call.
    ''' </summary>
    Public Declare Function MixerOpen Lib "winmm.dll" Alias "mixerOpen" (ByRef phmx As Long, ByVal uMxId As Integer, ByVal dwCallback As Integer, ByVal dwInstance As Integer, ByVal fdwOpen As Integer) As Integer
    Private Declare Function mixerGetLineInfo Lib "winmm.dll" Alias "mixerGetLineInfoA" (ByVal hmxobj As IntPtr, ByRef pmxl As MIXERLINE, ByVal fdwInfo As Integer) As Integer
    Private Declare Function mixerGetLineControls Lib "winmm.dll" Alias "mixerGetLineControlsA" (ByVal hmxobj As IntPtr, ByRef pmxlc As MIXERLINECONTROLS, ByVal fdwControls As Integer) As Integer
    Private Declare Function mixerSetControlDetails Lib "winmm.dll" (ByVal hmxobj As IntPtr, ByRef pmxcd As MIXERCONTROLDETAILS, ByVal fdwDetails As Integer) As Integer

    ''' <summary>
    ''' Finds the control of type ctrlType (e.g. volume) on the mixer line of componentType (e.g.
    ''' speakers) and copies it into mxc. Returns True when the mixer reported both the line and
    ''' the control.
    ''' </summary>
    Public Function GetVolumeControl(ByVal hmixer As Long, ByVal componentType As Integer, ByVal ctrlType As Integer, ByRef mxc As MIXERCONTROL) As Boolean
        Dim mxl As New MIXERLINE
        Dim mxlc As New MIXERLINECONTROLS
        Dim rc As Integer

        ' The mixer reads cbStruct to learn the size of the caller's structure, so it must be set
        ' before the call.
        mxl.cbStruct = System.Runtime.InteropServices.Marshal.SizeOf(mxl)
        mxl.dwComponentType = componentType
        ' With these flags the mixer searches by dwComponentType. On success it fills in the rest
        ' of mxl, including the dwLineID used next.
        rc = mixerGetLineInfo(New IntPtr(hmixer), mxl, MIXER_OBJECTF_HMIXER Or MIXER_GETLINEINFOF_COMPONENTTYPE)
        ' On this failure mxc keeps whatever value the caller passed in.
        If rc <> MMSYSERR_NOERROR Then Return False

        mxlc.cbStruct = System.Runtime.InteropServices.Marshal.SizeOf(mxlc)
        mxlc.dwLineID = mxl.dwLineID
        mxlc.dwControl = ctrlType
        ' ONEBYTYPE asks for exactly one control of the type in dwControl, so the buffer holds one
        ' structure.
        mxlc.cControls = 1
        mxlc.cbmxctrl = System.Runtime.InteropServices.Marshal.SizeOf(GetType(MIXERCONTROL))
        mxlc.pamxctrl = System.Runtime.InteropServices.Marshal.AllocHGlobal(mxlc.cbmxctrl)
        Try
            rc = mixerGetLineControls(New IntPtr(hmixer), mxlc, MIXER_OBJECTF_HMIXER Or MIXER_GETLINECONTROLSF_ONEBYTYPE)
            If rc <> MMSYSERR_NOERROR Then Return False
            ' The control is copied out of the unmanaged buffer here, before the Finally block
            ' frees that buffer.
            mxc = CType(System.Runtime.InteropServices.Marshal.PtrToStructure(mxlc.pamxctrl, GetType(MIXERCONTROL)), MIXERCONTROL)
            Return True
        Finally
            ' This runs on every exit, including the early Return False after
            ' mixerGetLineControls.
            System.Runtime.InteropServices.Marshal.FreeHGlobal(mxlc.pamxctrl)
        End Try
    End Function

    ''' <summary>
    ''' Sets the value of the mixer control mxc (one channel, unsigned value). Returns True when
    ''' the mixer accepted it.
    ''' </summary>
    Public Function SetVolumeControl(ByVal hmixer As Long, ByVal mxc As MIXERCONTROL, ByVal volume As Long) As Boolean
        Dim mxcd As New MIXERCONTROLDETAILS
        Dim rc As Integer

        mxcd.cbStruct = System.Runtime.InteropServices.Marshal.SizeOf(mxcd)
        mxcd.dwControlID = mxc.dwControlID
        ' One channel means a single 32-bit value is written, which is why the buffer is 4 bytes.
        mxcd.cChannels = 1
        mxcd.item = IntPtr.Zero
        ' MIXERCONTROLDETAILS_UNSIGNED holds one 32-bit value.
        mxcd.cbDetails = 4
        mxcd.paDetails = System.Runtime.InteropServices.Marshal.AllocHGlobal(mxcd.cbDetails)
        Try
            ' CInt throws OverflowException for volumes above 2,147,483,647 or below
            ' -2,147,483,648, and Finally still frees the buffer. For example, 65535 is written as
            ' &HFFFF.
            System.Runtime.InteropServices.Marshal.WriteInt32(mxcd.paDetails, CInt(volume))
            rc = mixerSetControlDetails(New IntPtr(hmixer), mxcd, MIXER_OBJECTF_HMIXER Or MIXER_SETCONTROLDETAILSF_VALUE)
            ' rc is compared before Finally runs, so the buffer stays valid for the whole call.
            Return rc = MMSYSERR_NOERROR
        Finally
            System.Runtime.InteropServices.Marshal.FreeHGlobal(mxcd.paDetails)
        End Try
    End Function

End Module
