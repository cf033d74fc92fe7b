''' <summary>
''' The main form as its Load leaves it just past the licence checks: the database connected in ODBC
''' mode, the variables initialised, the combos filled and the load section run. The licence checks
''' themselves are not passed: the tests begin behind them.
''' </summary>
Public Module LanneroForm

    Public Function Create() As frmLanneRo
        TestDb.Connect()
        Dim frm As New frmLanneRo
        ' What MainForm_Load creates before the checks: element 0 of the store and zone combo arrays
        ' (and 0 to 2 of the user-defined store fields), and the two value boxes.
        For Each strField As String In {"vComboBranchLocationMerchantID", "vComboBranchLocationMerchantnO", "vComboBranchLocationMenuDef", "vComboBranchLocationMenuPrdID", "vComboDeliveryZoneTimeStart", "vComboDeliveryZoneTimeEnd", "vComboDeliveryZoneEnabledTime", "vComboOrderTypeUniqueID", "vComboBranchLocationMenuCompanyID", "vComboDeliveryZoneUniqueID", "vComboStoreLocationUniqueID", "vComboStoreLocationGeoCode", "vComboStoreFutureOrder", "vComboStoreCustomSettingStoreAsApi", "vComboStoreCustomTaxPlan", "vComboStoreCustomUserDef"}
            Dim vCombos() As ComboBox = CType(GetType(frmLanneRo).GetField(strField, Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Public).GetValue(frm), ComboBox())
            For i As Integer = 0 To If(strField = "vComboStoreCustomUserDef", 2, 0)
                vCombos(i) = New ComboBox
            Next
        Next
        frm.vTextBoxASMemberID = New TextBox
        frm.vTextBoxMemberLastTokenNo = New TextBox
        frm.InitVariables()
        EvviTixVariables.m_vintCallCenterDExProgramInitialized = True
        frm.FillMultiplesCombosSqlSpLocal(ModuloConexion.sqlConncnConEvviTix, 0)
        frm.fnSetoffAllPictLines()
        frm.StartLoadSection()
        Return frm
    End Function

End Module
