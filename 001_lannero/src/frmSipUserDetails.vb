''' <summary>
''' SIP login of one station (dtLgnVopHstNm), keyed by its host name. The caller passes the host
''' name in Tag; an empty Tag opens the form for a new station. A save sets
''' vboolRetorningRefreshAfterSipUserEdit so that frmSipServerSettings requeries its list of SIP
''' users.
''' </summary>
Public Class frmSipUserDetails

    Public dsLgnVopHstNm As DataSet
    Private clctrl As ClassDataControles

    Private Sub frmSipUserDetails_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        varRutaDatos = vLoadRuta()
        ' An empty data path ends the whole application, as in the other settings forms.
        If varRutaDatos = "" Then
            End
        End If

        SetConnectionString()
        If m_gvintWorkingDatabaseType_SQLServer_Access = 1 Then
            StartConEvviTixOdbc(m_gvSTRWorkingDatabase_SQLServer_DSNname, m_gvSTRWorkingDatabase_SQLServer_DSNuid, m_gvSTRWorkingDatabase_SQLServer_DSNpwd)
        End If

        dsLgnVopHstNm = New DataSet
        fnClearControlsTableRecursive(Me, "dtLgnVopHstNm")

        Dim vstrHostName As String = ""
        Try
            ' Tag is Nothing when the caller set none; the station is then a new one.
            vstrHostName = Me.Tag.ToString.Trim
        Catch ex As Exception
        End Try

        If vstrHostName <> "" Then
            txtHostName.Text = vstrHostName
            clctrl = New ClassDataControles
            If m_gvintWorkingDatabaseType_SQLServer_Access = 1 Then
                clctrl.DisplayDataTableSpSemiAuto(Me, "dtLgnVopHstNm", "hstnm", vstrHostName, "nvarchar", "spGetCLognInfVopByHostNm", sqlConncnConEvviTix)
            Else
                clctrl.DisplayDataTableOledb(Me, "dtLgnVopHstNm", "*", "hstnm", vstrHostName, OledbConnEvviTix3)
            End If
            ' The host name is the key of the record, so it is not changed here.
            txtHostName.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' Updates the station's row when dtLgnVopHstNm has its host name, otherwise inserts it, and
    ''' tells frmSipServerSettings to refresh before closing.
    ''' </summary>
    Private Sub btnSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSave.Click
        If txtHostName.Text.Trim = "" Then
            MsgBox("Please enter the host name.")
            txtHostName.Focus()
            Exit Sub
        End If

        clctrl = New ClassDataControles
        Try
            If m_gvintWorkingDatabaseType_SQLServer_Access = 1 Then
                If clctrl.GetIfUpdateOrInsertDataTableSp(Me, "dtLgnVopHstNm", "P", dsLgnVopHstNm, "spGetCLognInfVopByHostNm", sqlConncnConEvviTix2) Then
                    clctrl.UpdateInsertDataTableSp(Me, "dtLgnVopHstNm", "P", dsLgnVopHstNm, "SpUpdateCLognInfVopByHostNm", sqlConncnConEvviTix3)
                Else
                    clctrl.UpdateInsertDataTableSp(Me, "dtLgnVopHstNm", "P", dsLgnVopHstNm, "SpInsertCLognInfVopByHostNm", sqlConncnConEvviTix3)
                End If
            Else
                If clctrl.GetIfUpdateOrInsertDataTableOledb("dtLgnVopHstNm", "*", "hstnm", txtHostName.Text.Trim, OledbConnEvviTix1) Then
                    clctrl.UpdateDataTableOledb(Me, "dtLgnVopHstNm", "P", dsLgnVopHstNm, OledbConnEvviTix2)
                Else
                    clctrl.InsertDataTableOledb(Me, "dtLgnVopHstNm", dsLgnVopHstNm, OledbConnEvviTix2)
                End If
            End If
        Catch ex As Exception
            UpdateLog("Error 3902001 " & ex.Message, CurDir().Trim & "\Logfile.txt")
            MsgBox("Error 3902001, " & ex.Message & ". Please contact your system manager.")
            Exit Sub
        End Try

        vboolRetorningRefreshAfterSipUserEdit = True
        Me.Close()
    End Sub

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub

End Class
