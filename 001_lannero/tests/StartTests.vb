''' <summary>
''' L1, the start: the settings file, the connection choice in ODBC mode, and the configuration reads
''' that come before the licence checks. The tests run in a working folder that holds the shipped
''' EvviTix.ini, against the project's MariaDB (test.sh).
''' </summary>
Public Class StartTests

    Private Shared Function IniPath() As String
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
    Public Sub ConfigurationValuesComeFromTheDatabaseAndTheSecurityFileIsNotThere()
        TestDb.Connect()
        Assert.Equal("1", FindIdFieldValue("IdLngge"))
        ' No security file is named or shipped, so the start stops at its check.
        Assert.Equal("", FindIdFieldValue("srvlse"))
        Assert.Equal("", FindIdFieldValue("NoSuchField"))
    End Sub

End Class
