''' <summary>
''' Activation of this station. It shows the activation request that SetActivationKey stored for
''' the MAC address in m_vgstrActivationKeyMacAddressSelected, and takes the key the user types.
''' The key is stored for that MAC address and accepted only when VerifyAuthorizationKey then
''' passes; only then is m_gvBoolAutorizationKeyAllreadyActivated set. Closing the form any other
''' way leaves it False, and the caller ends the program.
''' </summary>
Public Class FrmActivationKey

    Private Sub FrmActivationKey_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Dim vcmdReadRequest As New Odbc.OdbcCommand("{call spGetActKeyInfodtSgstky98010 (?)}", sqlConncnConEvviTixOnlineLicense0)
        vcmdReadRequest.CommandType = CommandType.StoredProcedure

        txtMacAddress.Text = m_vgstrActivationKeyMacAddressSelected.Trim
        txtActivationRequest.Text = ""
        Try
            vcmdReadRequest.Parameters.Add("@MAddr", Odbc.OdbcType.NVarChar, 150).Value = Crypto.Encrypt(m_vgstrActivationKeyMacAddressSelected.Trim, m_gstrVarCryptSecurityString)
            sqlConncnConEvviTixOnlineLicense0.Open()
            Dim vdtrRequest As Odbc.OdbcDataReader = vcmdReadRequest.ExecuteReader()
            ' The request is the IntKey that SetActivationKey wrote for this MAC address.
            While vdtrRequest.Read()
                If Not String.IsNullOrEmpty(vdtrRequest("IntKey").ToString) Then
                    txtActivationRequest.Text = Crypto.Decrypt(vdtrRequest("IntKey").ToString.Trim, m_gstrVarCryptSecurityString)
                End If
            End While
            vdtrRequest.Close()
        Catch ex As Exception
            WriteLogFilesACD("logsec.log", "Error 1002, Trying to read activation request. Please Contact your system manager." & ex.Message.ToString)
        End Try
        sqlConncnConEvviTixOnlineLicense0.Close()
        vcmdReadRequest.Dispose()
    End Sub

    ''' <summary>
    ''' Stores the typed key (encrypted, in Idkey) for the MAC address and lets the program's own
    ''' VerifyAuthorizationKey decide. A key that does not verify leaves the station not activated
    ''' and the form open.
    ''' </summary>
    Private Sub btnActivate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnActivate.Click
        If txtActivationKey.Text.Trim = "" Then
            MsgBox("Please enter the activation key.")
            txtActivationKey.Focus()
            Exit Sub
        End If

        ' Positional ODBC call: MAddr first, then Idkey.
        Dim vcmdWriteKey As New Odbc.OdbcCommand("{call SpUpdateIdKyActInfdtSgstky98010 (?,?)}", sqlConncnConEvviTixOnlineLicense0)
        vcmdWriteKey.CommandType = CommandType.StoredProcedure
        Try
            vcmdWriteKey.Parameters.Add("@MAddr", Odbc.OdbcType.NVarChar, 150).Value = Crypto.Encrypt(m_vgstrActivationKeyMacAddressSelected.Trim, m_gstrVarCryptSecurityString)
            vcmdWriteKey.Parameters.Add("@Idkey", Odbc.OdbcType.NVarChar, 150).Value = Crypto.Encrypt(txtActivationKey.Text.Trim, m_gstrVarCryptSecurityString)
            sqlConncnConEvviTixOnlineLicense0.Open()
            vcmdWriteKey.ExecuteNonQuery()
        Catch ex As Exception
            WriteLogFilesACD("logsec.log", "Error 1002, Setting activation key. Please Contact your system manager." & ex.Message.ToString)
        End Try
        sqlConncnConEvviTixOnlineLicense0.Close()
        vcmdWriteKey.Dispose()

        If VerifyAuthorizationKey(m_vgstrActivationKeyMacAddressSelected.Trim, sqlConncnConEvviTixOnlineLicense0) Then
            m_gvBoolAutorizationKeyAllreadyActivated = True
            Me.Close()
        Else
            m_gvBoolAutorizationKeyAllreadyActivated = False
            MsgBox("Invalid activation key. Please contact your system manager.")
            txtActivationKey.Focus()
        End If
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub

End Class
