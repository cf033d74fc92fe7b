''' <summary>
''' The console as its Load leaves it just past the activation check: the database connected in ODBC
''' mode, what Load sets up before the check (the line list's columns, the default POS interface),
''' the variables initialised, the lists and combos Load fills after InitVariables on the
''' stored-procedure path, the phone controls off, and the load section run that the login timer
''' starts. The activation check itself is not passed: the tests begin behind it.
''' </summary>
Public Module CmsForm

    Public Function Create() As frmCMS
        MessageBoxes.Watch()
        EvviTixVariables.m_gvintWorkingDatabaseType_SQLServer_Access = 1
        EvviTixVariables.m_gvintWorkingStoreProc_SQLServer_Enabled = 1
        SetConnectionString()
        ModuloConexion.StartConEvviTixOdbc(EvviTixVariables.m_gvSTRWorkingDatabase_SQLServer_DSNname, EvviTixVariables.m_gvSTRWorkingDatabase_SQLServer_DSNuid, EvviTixVariables.m_gvSTRWorkingDatabase_SQLServer_DSNpwd)
        ' The connections of lannero's forms the console shows (activation, authorization, SIP
        ' settings), which Load opens on the same DSN.
        Global.lannero.ModuloConexion.StartConEvviTixOdbc(EvviTixVariables.m_gvSTRWorkingDatabase_SQLServer_DSNname, EvviTixVariables.m_gvSTRWorkingDatabase_SQLServer_DSNuid, EvviTixVariables.m_gvSTRWorkingDatabase_SQLServer_DSNpwd)
        Dim frm As New frmCMS
        ' Before the check: the line list's columns and the settings the shipped EvviTix.ini leaves
        ' at their defaults.
        frm.ListViewLineStatus.Columns.Add("Line No.", 76)
        frm.ListViewLineStatus.Columns.Add("Status", 140)
        EvviTixVariables.m_gvintPOSOnlineInterfaceInUse = 2
        frm.GetType().GetField("vintSelectedDefaultCpnyID", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).SetValue(frm, -1)

        ' Past the check.
        frm.InitVariables()
        EvviTixVariables.vboolPDIncomingcallDetectedDialogBoxLoaded = False
        Dim clsClassData As New ClassDataControles
        Dim cn As Odbc.OdbcConnection = ModuloConexion.sqlConncnConEvviTix
        frm.FillComboSqlSpUsersInfLocal("{call spGetSQLAgentAgSctylst}", 2, "", cn, 0)
        clsClassData.Fill2ComboSqlSp(frm.cmbOrderBranch, frm.cmbcmbOrderBranchID, "rxnm", "rxcd", "ALL", "ALL", "spGetSQLSpdtIvWhse15111Lst", 2, "", cn, 0)
        If frm.cmbOrderBranch.Items.Count > 0 Then
            frm.cmbOrderBranch.SelectedIndex = 0
            frm.cmbcmbOrderBranchID.SelectedIndex = 0
        End If
        clsClassData.FillComboSqlSp(frm.cmbDisposition, "sttus", "select prfle,sttus from dtCfstts35108", 1, "", cn, 0)
        frm.FillComboSqlSpQueueInfLocal("{call spGetSQLAllACDMnu55101}", 2, "", cn, 0)
        clsClassData.FillComboSqlSp(frm.cmbQueueStatistics, "MnuNm", "spGetSQLAllACDMnu55101", 2, "", cn, 0)
        clsClassData.FillComboSqlSp(frm.cmbSecondQueue, "MnuNm", "spGetSQLAllACDMnu55101", 2, "", cn, 0)
        clsClassData.FillComboSqlSp(frm.cmbCPInf11CustomerComplian, "dsc", "spGetSQLSpdtSoCmpl20510Lst", 2, "", cn, 0)
        clsClassData.FillListSqlSp(frm.lstComplainList, "dsc", "spGetSQLSpdtSoCmpl20510Lst", 2, cn, 0)
        clsClassData.FillListSqlSp(frm.lstComplainIDList, "id", "spGetSQLSpdtSoCmpl20510Lst", 2, cn, 0)
        clsClassData.Fill2ComboSqlSp(frm.cmbCompanySelected, frm.cmbCompanySelectedID, "CpnyNm", "cpnyid", "ALL", "ALL", "spGetSQLTabledtLCfgQu70215srcLst", 2, "", cn, 0)
        If frm.cmbCompanySelected.Items.Count > 0 Then
            frm.cmbCompanySelected.SelectedIndex = BuscarIndiceCombo(frm.cmbCompanySelectedID, "-1")
            frm.cmbCompanySelectedID.SelectedIndex = frm.cmbCompanySelected.SelectedIndex
        End If
        clsClassData.FillListSqlSp(frm.lstBreakOptions, "acde", "spGetSQLSpdtCfAcde35144Lst", 2, cn, 0)
        For Each cmb As ComboBox In {frm.cmbUserFilter, frm.cmbUserIDFilter, frm.cmbQueueQV, frm.cmbUserIDFilterQV, frm.cmbSupervIDFilterQV, frm.cmbUserFilterQV, frm.cmbSupervFilterQV, frm.cmbUserIDFilterQO, frm.cmbUserFilterQO, frm.cmbQueueList, frm.cmbUserFilterQ, frm.cmbUserIDFilterQ}
            cmb.Items.Add("ALL")
        Next
        For Each cmb As ComboBox In {frm.cmbUserFilter, frm.cmbQueueQV, frm.cmbUserFilterQV, frm.cmbSupervFilterQV, frm.cmbUserFilterQO, frm.cmbQueueList, frm.cmbUserFilterQ}
            cmb.SelectedIndex = BuscarIndiceCombo(cmb, "ALL")
        Next
        frm.cmbDisposition.Items.AddRange({"HANG UP", "CUSTOMER HANG UP", "CONNECTED", "REJECTED", "MISSED CALL"})
        frm.cmbDisposition.SelectedIndex = BuscarIndiceCombo(frm.cmbDisposition, "ALL")
        frm.cmbQueueStatistics.SelectedIndex = 0
        frm.DialDirect.Enabled = False
        frm.cmdHangupCall.Enabled = False
        frm.cmdHold.Enabled = False
        frm.BnTransferDial.Enabled = False
        frm.BnThreeWay.Enabled = False
        frm.cmbNumberToDial.Enabled = False
        frm.fnSetoffAllPictLines()
        EvviTixVariables.m_vintCallCenterDExProgramInitialized = True

        ' The login timer's tick: the console is the dialer's active form, then the load section.
        EvviTixVariables.vstrActiveFormOnDialer = frm.Name
        EvviTixVariables.vstrGeneralActiveForm = frm.Name
        frm.StartLoadSection()
        Return frm
    End Function

    ''' <summary>A .wav file of pSeconds of silence (8 kHz, 16 bit, mono).</summary>
    Public Sub WriteWave(ByVal pFile As String, ByVal pSeconds As Double)
        Dim intData As Integer = CInt(16000 * pSeconds)
        Using bw As New IO.BinaryWriter(IO.File.Create(pFile))
            bw.Write(Text.Encoding.ASCII.GetBytes("RIFF")) : bw.Write(36 + intData) : bw.Write(Text.Encoding.ASCII.GetBytes("WAVEfmt "))
            bw.Write(16) : bw.Write(CShort(1)) : bw.Write(CShort(1)) : bw.Write(8000) : bw.Write(16000) : bw.Write(CShort(2)) : bw.Write(CShort(16))
            bw.Write(Text.Encoding.ASCII.GetBytes("data")) : bw.Write(intData) : bw.Write(New Byte(intData - 1) {})
        End Using
    End Sub

End Module
