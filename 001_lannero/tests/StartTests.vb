''' <summary>
''' The start: the settings file, the connection choice in ODBC mode, the configuration reads
''' that come before the licence checks, and past them the login and the campaign of the settings.
''' The tests run in a working folder that holds the shipped EvviTix.ini, against the project's
''' MariaDB (test.sh).
''' </summary>
Public Class StartTests
    Implements IDisposable

    ''' <summary>Puts back what the login and the campaign of the start set, for the other tests.</summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        EvviTixVariables.boolLoginUser = False
        EvviTixVariables.gvarDialerCampaignSelected = ""
        EvviTixVariables.varSalesmanId = ""
        EvviTixVariables.varSalesmanName = ""
        EvviTixVariables.gvstrGralUserLoggedInEnployeeID = ""
        EvviTixVariables.gvstrGralUserLoggedInEnployeeName = ""
    End Sub

    ''' <summary>
    ''' While it lives, answers the login dialog the way a user does: the user and password typed in,
    ''' then OK. A dialog still open after that (the login refused) is cancelled.
    ''' </summary>
    Private Class AnsweredLogin
        Implements IDisposable
        Private WithEvents tmrLogin As New Timer With {.Interval = 100}
        Private ReadOnly m_strUser, m_strPassword As String
        Private m_bAnswered As Boolean

        Public Sub New(ByVal strUser As String, ByVal strPassword As String)
            m_strUser = strUser
            m_strPassword = strPassword
            tmrLogin.Start()
        End Sub

        Private Sub tmrLogin_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles tmrLogin.Tick
            Dim dlg As frmLoginModule = Application.OpenForms.OfType(Of frmLoginModule).FirstOrDefault
            If dlg Is Nothing Then Return
            If m_bAnswered Then
                RaiseClick(dlg.btnCancel)
                Return
            End If
            m_bAnswered = True
            dlg.txtUser.Text = m_strUser
            dlg.txtPassword.Text = m_strPassword
            RaiseClick(dlg.btnOk)
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            tmrLogin.Stop()
            tmrLogin.Dispose()
        End Sub
    End Class

    Friend Shared Function IniPath() As String
        Return System.IO.Directory.GetCurrentDirectory & "\" & "EvviTix.ini"
    End Function

    <Fact>
    Public Sub SettingsFileGivesItsValueOrTheDefault()
        Dim ini As New IniFile(IniPath)
        Assert.Equal("1", ini.GetString("EvviTixInit", "databaseconnectiontype", "0"))
        Assert.Equal("EvviTix", ini.GetString("evvitixodbc", "DSN", ""))
        Assert.Equal("9", ini.GetString("C2KPOLICY", "WebIPOSOnlineInterfaceInUse", "9"))
        Assert.Equal("x", New IniFile(IniPath() & ".missing").GetString("EvviTixInit", "databaseconnectiontype", "x"))
    End Sub

    <Fact>
    Public Sub OdbcModeTakesTheDsnOfTheSettingsFileForBothConnections()
        EvviTixVariables.m_gvintWorkingDatabaseType_SQLServer_Access = 1
        ConnModule.SetConnectionString()
        Assert.Equal("EvviTix", EvviTixVariables.m_gvSTRWorkingDatabase_SQLServer_DSNname)
        Assert.Equal("evvitix", EvviTixVariables.m_gvSTRWorkingDatabase_SQLServer_DSNuid)
        Assert.Equal("EvviTix", EvviTixVariables.m_gvSTRDBCloudDatabase_SQLServer_DSNname)
        Assert.Equal("evvitix", EvviTixVariables.m_gvSTRDBCloudDatabase_SQLServer_DSNpwd)
        Assert.Equal("", EvviTixVariables.gStrConnectionStringDB1)
    End Sub

    <Fact>
    Public Sub TheDataFolderOfCcdbInitIsTheOneUsed()
        Dim strIni As String = System.IO.Directory.GetCurrentDirectory & "\ccdbInit.ini"
        Dim strFolder As String = System.IO.Directory.CreateDirectory("DataFolder").FullName & System.IO.Path.DirectorySeparatorChar
        System.IO.File.WriteAllText(strIni, strFolder & ",0" & vbCrLf)
        Try
            Assert.Equal(strFolder, ConnModule.vLoadRuta())
        Finally
            System.IO.File.Delete(strIni)
        End Try
    End Sub

    <Fact>
    Public Sub ConfigurationValuesComeFromTheDatabaseAndTheSecurityFileIsNotThere()
        TestDb.Connect()
        Assert.Equal("1", FindIdFieldValue("IdLngge"))
        ' No security file is named or shipped, so the start stops at its check.
        Assert.Equal("", FindIdFieldValue("srvlse"))
        Assert.Equal("", FindIdFieldValue("NoSuchField"))
    End Sub

    ' The login timer's tick logs the user in; the agent (id and name) that the agent-state,
    ' break and login-time rows are written for is the user db/ ships.
    <Fact>
    Public Sub LoginTimerLogsTheAgentIn()
        Using frm As frmLanneRo = LanneroForm.Create(), login As New AnsweredLogin("agent", "agent")
            RaiseTick(frm.TimerLogin)
        End Using
        Assert.Equal("AG1", EvviTixVariables.varSalesmanId)
        Assert.Equal("Main Agent", EvviTixVariables.varSalesmanName)
    End Sub

    ' The campaign that Load reads from the shipped settings, before its checks, is shown, and
    ' db/ holds its row.
    <Fact>
    Public Sub TheCampaignOfTheSettingsIsShownAndHasItsRow()
        EvviTixVariables.gvarDialerCampaignSelected = New IniFile(IniPath).GetString("PIXELPOINT", "DialerCampaign", "")
        Using frm As frmLanneRo = LanneroForm.Create()
            Assert.Equal("Campaign: main campaign ", frm.lblCampaign.Text)
            Assert.True(ModuloVariables.m_gvlngCampaignUniqueID > 0)
        End Using
    End Sub

End Class
