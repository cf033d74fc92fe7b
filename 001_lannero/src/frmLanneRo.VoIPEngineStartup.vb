' Starts the SIP softphone side of the form through the shared vsuao user-agent object and reports
' its failures on lblDisplayInfo. InitVaxVoIPObject fills blank connection settings with defaults,
' then tries successive SIP ports until initialization succeeds. OpenLines opens each voice line
' on its own RTP port, again stepping past ports that cannot be opened. Both read the object's
' last error code: 11 means "try the next port", and any other code goes to ErrorMessages, which
' turns it into label text. FillComboBox lists one entry per line using the shared line count
' m_nTotalLine.
Imports System.Runtime.InteropServices
Imports VaxSIPUserAgent
Imports System.IO
Imports NAudio.Wave

Imports System.Data.SqlClient

Partial Public Class frmLanneRo
    Inherits System.Windows.Forms.Form

#Region "VoIP--Funtion"
    Friend WithEvents btnSelectSrvChrg As System.Windows.Forms.Button
    Friend WithEvents btnCloseSrvChrg As System.Windows.Forms.Button
    Friend WithEvents btnFixedAmntSrvChrg As System.Windows.Forms.Button
    ''' <summary>
    ''' Grid columns and buttons are declared WithEvents, so event handlers elsewhere in the form
    ''' can attach to them with Handles clauses.
    ''' </summary>
    Friend WithEvents Username As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Size As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Status As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents TalkingTo As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Ext As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Tax As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ItemID As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ItemSizeID As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents StoreID As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents StoreName As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ItemCost As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents FreeShippingIncluded As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents TaxPayment As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents TaxIncluded As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents PriceMode As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ProductNote As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ItemType As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DescriptionWebSite As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ModType As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ModGrp As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ItemNumber As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ModQty As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents RowItemNo As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents GrpCodeId As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents GroupOfGroup As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents KeyOpt As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DetailModOfMod As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents RelModDocId As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents RelModModID As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ItemIDPx As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ParentID As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents AnswerID As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents AnswerPrice As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ForcedAnswer As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ComboItemID As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column1ComboItmType As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ComboMealGroupId As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ComboMealObject As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents ComboMealInf1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Column1ComboGroupItemDef As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents Img As System.Windows.Forms.DataGridViewImageColumn
    Friend WithEvents RndDiscountID As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents UserDef1 As System.Windows.Forms.DataGridViewTextBoxColumn

    ''' <summary>
    ''' Reads the last error code from vsuao and shows the matching message in lblDisplayInfo. Code
    ''' 11 is the "local port cannot be opened" case that the startup routines treat as a retry
    ''' signal rather than a failure.
    ''' </summary>
    Private Sub ErrorMessages()
        Dim errnum As Object
        Dim errdesc As String = ""
        errnum = vsuao.GetVaxObjectError()
        If errnum = 10 Then
            errdesc = "You are not Online, please click the 'Online' button first."
        End If
        If errnum = 11 Then
            errdesc = "Cann't open local communication port. Another softphone (x-Ten, x-lite or skype etc) is already running. Please close it first."
        End If
        If errnum = 12 Then
            ' Code 12 shows no message. It only marks auto-registration as active and no longer
            ' trying, so the label is cleared.
            m_gboolAutoRegisterIsTrying = False
            m_gboolAutoRegisterIsActive = True
        End If
        If errnum = 13 Then
            errdesc = "Fail to initialize VaxVoIP task window."
        End If
        If errnum = 14 Then
            errdesc = "Cann't access Input/Mic device or device is already in use."
        End If
        If errnum = 15 Then
            errdesc = "Cann't access Output/Speaker device or device is already in use."
        End If
        If errnum = 16 Then
            errdesc = "Input/Mic device is not open."
        End If
        If errnum = 17 Then
            errdesc = "Output/Speaker device is not open."
        End If
        If errnum = 18 Then
            errdesc = "Your sound device does not support mic volume."
        End If
        If errnum = 19 Then
            errdesc = "Your sound device does not support speaker volume."
        End If
        If errnum = 20 Then
            errdesc = "Recording media initialization fail."
        End If
        If errnum = 21 Then
            errdesc = "Cann't open the wave file."
        End If
        If errnum = 22 Then
            errdesc = "Provided SIP URI is not valid."
        End If
        If errnum = 23 Then
            errdesc = "Codec is not supported."
        End If
        If errnum = 24 Then
            errdesc = "Error to create SDP (Session Description Protocol) request."
        End If
        If errnum = 25 Then
            errdesc = "Error to create CONNECTION request. Please check the provided SIP URI is valid."
        End If
        If errnum = 26 Then
            errdesc = "Error to create REGISTER request. Please check the provided SIP URI is valid."
        End If
        If errnum = 27 Then
            errdesc = "Error to create UN-REGISTER request. Please check the provided SIP URI is valid."
        End If
        If errnum = 28 Then
            errdesc = "Error to create DISCONNECT request."
        End If
        If errnum = 29 Then
            errdesc = "Line No is not valid."
        End If
        If errnum = 30 Then
            errdesc = "Line is already busy."
        End If
        If errnum = 31 Then
            errdesc = "Line is not open."
        End If
        If errnum = 32 Then
            errdesc = "Invalid Call-Id."
        End If
        If errnum = 33 Then
            errdesc = "Provided value is not valid."
        End If
        If errnum = 34 Then
            errdesc = "Selected line is not in voice session."
        End If
        If errnum = 35 Then
            errdesc = "Fail to read wave file."
        End If
        If errnum = 36 Then
            errdesc = "Fail to write wave file."
        End If
        If errnum = 37 Then
            errdesc = "Unsupported wave file format."
        End If
        If errnum = 38 Then
            errdesc = "Error to create CANCEL request."
        End If
        If errnum = 39 Then
            errdesc = "License limit exceeded."
        End If
        If errnum = 40 Then
            errdesc = "Unable to find contact or contact is not added."
        End If
        If errnum = 41 Then
            errdesc = "Remote user is not online or remote user is failed to subscribe to the SIP SERVER"
        End If
        If errnum = 42 Then
            errdesc = "Error to create chat status message."
        End If
        If errnum = 43 Then
            errdesc = "Error to create add contact message."
        End If
        ' The label is written on every call, so a code with no match, or code 12, leaves it blank
        ' rather than keeping an older message.
        lblDisplayInfo.Text = errdesc

    End Sub

    ''' <summary>
    ''' Rebuilds the line selector with one entry per line. Str puts a leading space before positive
    ''' numbers, so the first entry reads "Line- 1".
    ''' </summary>
    Private Sub FillComboBox()
        Dim I As Integer = 0

        Me.cboLineSel.Items.Clear()

        For I = 0 To m_nTotalLine - 1
            Me.cboLineSel.Items.Add("Line-" & Str(I + 1))
        Next I
        ' Selects the first line. If m_nTotalLine is zero the list is empty, and setting index 0
        ' throws.
        Me.cboLineSel.SelectedIndex = 0
    End Sub

    Private Sub UpdateStatusCombo()

    End Sub

    ''' <summary>
    ''' Returns True once the user agent initializes on some SIP port below 7000. It returns False
    ''' if another error stops the search or no port in range works.
    ''' </summary>
    Private Function InitVaxVoIPObject(ByVal MyIP As String) As Boolean
        Dim port As Short
        Dim status As Boolean
        status = False
        Try
            ' A blank setting uses 5060. A non-numeric or out-of-Short-range value makes CShort
            ' throw and also falls back to 5060; for example, "70000" gives 5060.
            If vstrAppSIPPortVoIP.Trim <> "" Then
                port = CShort(vstrAppSIPPortVoIP)
            Else
                port = 5060
            End If
        Catch ex As Exception
            port = 5060

        End Try
        ' These defaults are written back into the shared settings, so later readers see the
        ' filled-in authorization ID and domain.
        If vstrVoIpSipAuthorizedUserId.Trim = "" Then
            vstrVoIpSipAuthorizedUserId = vstrVoIpSipLoginUserId
        End If
        vboolVoIpSipCaptureSoundDevice = True
        ' The domain falls back to the trimmed proxy address when no domain is configured.
        If vstrVoIpSIPDomainServer.Trim = "" Then
            vstrVoIpSIPDomainServer = vstrVoIpSIPProxyServer.Trim
        End If
        ' The search starts at the chosen port. With a start of 5060, where 5060 and 5061 are
        ' busy, the agent initializes on 5062.
        While port < 7000
            status = vsuao.InitializeEx(False, MyIP, port, vstrVoIpSipLoginUserId, vstrVoIpSipAuthorizedUserId, _
                             vstrVoIpSipPassword, vstrVoIpSipDisplayName, vstrVoIpSIPDomainServer, vstrVoIpSIPProxyServer, _
                             vstrVoIpSipOutBoundProxyServer, vboolVoIpSipCaptureSoundDevice, m_nTotalLine)
            If status = True Then
                Exit While
            Else
                ' Only error 11 moves on to the next port. Any other error is reported and ends
                ' the loop with status False while port is still below 7000.
                If 11 <> vsuao.GetVaxObjectError() Then
                    ErrorMessages()
                    Exit While
                End If
            End If
            port = port + 1

        End While

        ' This is reached after every port up to 6999 was busy. It is also reached when the
        ' configured start was already 7000 or more, in which case the loop never ran.
        If port >= 7000 Then
            MsgBox("Cann't open SIP communication port.")
            InitVaxVoIPObject = False
            Exit Function
        End If

        InitVaxVoIPObject = status
    End Function

    Private Function OpenLines(ByVal MyIP As String, ByVal TotalNoOfLine As Short) As Boolean

        Dim I As Integer = 0
        Dim port As Integer
        Dim status As Boolean
        Dim bPort As Integer = 0
        status = False

        ' A stored value of 0 means no RTP base port was chosen, so 7000 is used.
        If vintAppSIPRptPortVoipSelected = 0 Then
            port = 7000
        Else
            port = CInt(vintAppSIPRptPortVoipSelected)
        End If
        bPort = 0
        For I = 0 To TotalNoOfLine - 1
            status = vsuao.OpenLine(I, False, MyIP, port)
            If status = False Then
                ' Any error other than 11 is reported and stops opening the remaining lines, so
                ' earlier lines stay open while the function returns False.
                If 11 <> vsuao.GetVaxObjectError() Then
                    ErrorMessages()
                    Exit For
                Else
                    bPort = bPort + 1
                    I = I - 1
                End If
            End If
            port = port + 2
            ' The retry budget is the line count plus 1000. For 4 lines, opening gives up after
            ' 1004 busy ports in total.
            If bPort >= TotalNoOfLine + 1000 Then
                MsgBox("Unable to open RTP communication port.")
                status = False
                Exit For
            End If
        Next I
        OpenLines = status
    End Function

#End Region
End Class
