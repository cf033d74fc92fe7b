''' <summary>
''' The console as its Load leaves it just past the activation check: the database connected in ODBC
''' mode, the variables initialised and the load section run that the login timer starts. The
''' activation check itself is not passed: the tests begin behind it.
''' </summary>
Public Module CmsForm

    Public Function Create() As frmCMS
        MessageBoxes.Watch()
        EvviTixVariables.m_gvintWorkingDatabaseType_SQLServer_Access = 1
        EvviTixVariables.m_gvintWorkingStoreProc_SQLServer_Enabled = 1
        SetConnectionString()
        ModuloConexion.StartConEvviTixOdbc(EvviTixVariables.m_gvSTRWorkingDatabase_SQLServer_DSNname, EvviTixVariables.m_gvSTRWorkingDatabase_SQLServer_DSNuid, EvviTixVariables.m_gvSTRWorkingDatabase_SQLServer_DSNpwd)
        Dim frm As New frmCMS
        frm.InitVariables()
        frm.StartLoadSection()
        Return frm
    End Function

    ''' <summary>
    ''' Calls a member that the form keeps Private, as its own controls' events would.
    ''' </summary>
    Public Function CallPrivate(ByVal obj As Object, ByVal strName As String, ByVal ParamArray args() As Object) As Object
        Dim m = obj.GetType().GetMethod(strName, Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Public)
        Return m.Invoke(obj, args)
    End Function

End Module
