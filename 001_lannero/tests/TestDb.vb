''' <summary>
''' Sets up what MainForm_Load sets up before a job runs: ODBC mode with stored procedures, and the
''' connections opened on the DSN of the shipped EvviTix.ini.
''' </summary>
Public Module TestDb

    Public Sub Connect()
        MessageBoxes.Watch()
        EvviTixVariables.m_gvintWorkingDatabaseType_SQLServer_Access = 1
        EvviTixVariables.m_gvintWorkingStoreProc_SQLServer_Enabled = 1
        ConnModule.SetConnectionString()
        StartConEvviTixOdbc(EvviTixVariables.m_gvSTRWorkingDatabase_SQLServer_DSNname, EvviTixVariables.m_gvSTRWorkingDatabase_SQLServer_DSNuid, EvviTixVariables.m_gvSTRWorkingDatabase_SQLServer_DSNpwd)
    End Sub

End Module
