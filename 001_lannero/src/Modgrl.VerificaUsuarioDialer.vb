Imports System.Data.Odbc

Partial Module Modgrl
    ''' <summary>
    ''' Checks a user name and password against dtAgScty25100 and, when a matching row passes the
    ''' level check, loads that user's profile into shared EvviTixVariables fields used elsewhere in
    ''' the program. There are two routes. When both database settings equal 1, an ODBC stored
    ''' procedure runs on the shared status connection. Otherwise a parameterised OleDb SELECT runs
    ''' on a connection built from gStrConnectionStringDB1. Failures are reported to the user
    ''' through message boxes, and the Boolean result reports whether the login was accepted.
    ''' </summary>
    Public Function VerificaUsuarioDialer(ByVal fbvUsuario As String, ByVal fbvPassword As String) As Boolean
        Dim lSQLString As String = ""
        Dim iFuncReturn As Boolean
        ' x is set to 4 once a query has executed, 9 once rows are found, and 7 before the OleDb
        ' route starts.
        Dim x As Integer
        Dim _OdbcDataReader As System.Data.Odbc.OdbcDataReader
        Dim _OledbDataReader As System.Data.OleDb.OleDbDataReader
        Dim sDatasplit As String = ""
        Dim vExtTemp As String = ""
        Dim vPhoneLenght As String = ""

        ' Starting at False means every exception path and every empty result reports failure
        ' unless a row has already passed.
        iFuncReturn = False
        x = 0
        Dim vStoredProcedure As String = ""
        Dim vIntNivel As Integer = 0
        Dim vBoolNivelValido As Boolean = False

        Try
            ' Both settings must be exactly 1 to take the stored-procedure route; any other
            ' combination falls through to the OleDb query. Both exits of this branch return, so
            ' the OleDb query never runs once this route is chosen.
            If (EvviTixVariables.m_gvintWorkingStoreProc_SQLServer_Enabled = 1) And (EvviTixVariables.m_gvintWorkingDatabaseType_SQLServer_Access = 1) Then
                ' ODBC call escape syntax; the two ? markers are bound by position, so the
                ' parameters must be added in the order usr, then pass.
                vStoredProcedure = "{call spGetvalidateusrnmpwddtAgScty25100 (?,?)}"
                Dim codbCmd25100 As New OdbcCommand(vStoredProcedure, ModuloConexion.sqlConncnConEvviTixStatus)
                codbCmd25100.CommandType = CommandType.StoredProcedure

                ' Errors while building parameters are swallowed. For example, a Nothing user name
                ' makes Trim throw here, so the command would then run with fewer values than
                ' markers.
                Try
                    Dim codbParm As OdbcParameter
                    codbParm = codbCmd25100.Parameters.Add("@usr", OdbcType.NVarChar, 60)
                    ' Both values are trimmed and upper-cased before being sent, so " jdoe " is
                    ' sent as "JDOE" and the match depends on the stored values being in that
                    ' form.
                    codbParm.Value = fbvUsuario.Trim.ToUpper
                    codbParm = codbCmd25100.Parameters.Add("@pass", OdbcType.NVarChar, 60)
                    codbParm.Value = fbvPassword.Trim.ToUpper
                Catch ex As Exception

                End Try
                Try
                    ' The connection is shared through ModuloConexion; opening it when it is
                    ' already open throws, which lands in the catch below and returns False.
                    ModuloConexion.sqlConncnConEvviTixStatus.Open()
                    _OdbcDataReader = codbCmd25100.ExecuteReader()

                    x = 4

                    ' HasRows separates a wrong name or password (no row) from a matching user
                    ' whose level is too low (row present but rejected).
                    If _OdbcDataReader.HasRows Then

                        x = 9

                        ' Each returned row is handled in turn and overwrites the session
                        ' variables and iFuncReturn, so with several rows the last one decides the
                        ' result.
                        While _OdbcDataReader.Read()
                            ' A DBNull Levl becomes "" through ToString and is treated as level 0,
                            ' which fails any positive minimum level.
                            If Not String.IsNullOrEmpty(_OdbcDataReader.Item("Levl").ToString) Then
                                vIntNivel = _OdbcDataReader.Item("Levl")
                            Else
                                vIntNivel = 0
                            End If
                            ' boolVarLoginNivel holds the minimum level. For example, with a
                            ' minimum of 3, Levl 5 is accepted and Levl 2 reaches the rejection
                            ' branch.
                            If vIntNivel >= EvviTixVariables.boolVarLoginNivel Then '------------------------------------- Ok user was valid - begin
                                '---Checking administrator level
                                If _OdbcDataReader.Item("Levl") >= 15 Then
                                    ' Levl 15 or higher sets the general administrator flag; this
                                    ' method only ever sets it to True and never clears it.
                                    EvviTixVariables.boolvarAdministradorGeneral = True
                                End If
                                '-- Asigning values to the variables that contains the data
                                If Not String.IsNullOrEmpty(_OdbcDataReader.Item("usr").ToString) Then EvviTixVariables.gvstrGralUserLoggedInUserName = _OdbcDataReader.Item("usr")
                                If Not String.IsNullOrEmpty(_OdbcDataReader.Item("Levl").ToString) Then
                                    ' The same level is kept in two shared variables, and both
                                    ' must be updated together.
                                    EvviTixVariables.vartxtNivelUsuarioGeneralLogiado = _OdbcDataReader.Item("Levl")
                                    EvviTixVariables.gvstrGralUserLoggedInUserLevel = _OdbcDataReader.Item("Levl")
                                End If
                                If Not String.IsNullOrEmpty(_OdbcDataReader.Item("ESP").ToString) Then
                                    ' ESP is assigned to a Boolean through late-bound conversion,
                                    ' so the column must hold a value VB can turn into True or
                                    ' False.
                                    EvviTixVariables.boolvarUsuarioEspecial = _OdbcDataReader.Item("ESP")
                                Else
                                    EvviTixVariables.boolvarUsuarioEspecial = False
                                End If

                                If Not String.IsNullOrEmpty(_OdbcDataReader.Item("SlsmId").ToString) Then
                                    ' SlsmId feeds three variables. When the value is empty, all
                                    ' three are set to "" so that no earlier value remains in any
                                    ' of them.
                                    EvviTixVariables.varUserIdLogin = _OdbcDataReader.Item("SlsmId")
                                    EvviTixVariables.gvstrGralUserLoggedInEnployeeID = _OdbcDataReader.Item("SlsmId")
                                    EvviTixVariables.varSalesmanId = _OdbcDataReader.Item("SlsmId")

                                Else
                                    EvviTixVariables.varUserIdLogin = ""
                                    EvviTixVariables.gvstrGralUserLoggedInEnployeeID = ""
                                    EvviTixVariables.varSalesmanId = ""

                                End If

                                If Not String.IsNullOrEmpty(_OdbcDataReader.Item("slsmn").ToString) Then
                                    ' slsmn feeds the login name, employee name and salesman name
                                    ' in the same way as the id above.
                                    EvviTixVariables.varUserNameLogin = _OdbcDataReader.Item("slsmn")
                                    EvviTixVariables.gvstrGralUserLoggedInEnployeeName = _OdbcDataReader.Item("slsmn")
                                    EvviTixVariables.varSalesmanName = _OdbcDataReader.Item("slsmn")
                                Else
                                    EvviTixVariables.varUserNameLogin = ""
                                    EvviTixVariables.gvstrGralUserLoggedInEnployeeName = ""
                                    EvviTixVariables.varSalesmanName = ""

                                End If


                                'Assinging level for varible to handle message visibility (To see all or private, level 7 is for that, until this level there is a viaible restriction)
                                If _OdbcDataReader.Item("Levl") >= 7 Then
                                    ' Example: Levl 6 gives False and Levl 7 gives True.
                                    EvviTixVariables.vBoolViewAllUserOnMessageActiveFromInternalMail = True
                                Else
                                    EvviTixVariables.vBoolViewAllUserOnMessageActiveFromInternalMail = False
                                End If
                                If Not String.IsNullOrEmpty(_OdbcDataReader.Item("emal").ToString) Then
                                    ' The e-mail address, extension, group and owner fields are
                                    ' trimmed before they are stored; the type, station and
                                    ' contact phone fields are stored as read.
                                    EvviTixVariables.gvstrGralUserLoggedInEnployeeEmail = _OdbcDataReader.Item("emal").ToString.Trim
                                Else
                                    EvviTixVariables.gvstrGralUserLoggedInEnployeeEmail = ""
                                End If

                                'Loading default ext phone in the variable and setting Login autorized
                                If Not String.IsNullOrEmpty(_OdbcDataReader.Item("GrpExt").ToString) Then
                                    EvviTixVariables.gvstrGralUserLoggedInEnployeeExtno = _OdbcDataReader.Item("GrpExt").ToString.Trim
                                Else
                                    EvviTixVariables.gvstrGralUserLoggedInEnployeeExtno = ""
                                End If
                                ''''Agregando Variables nivel General de Usuario
                                If Not String.IsNullOrEmpty(_OdbcDataReader.Item("GrpNm").ToString) Then
                                    EvviTixVariables.gvstrGralUserLoggedInEnployeeGroup = _OdbcDataReader.Item("GrpNm").ToString.Trim
                                Else
                                    EvviTixVariables.gvstrGralUserLoggedInEnployeeGroup = ""
                                End If
                                If Not String.IsNullOrEmpty(_OdbcDataReader.Item("Adm").ToString) Then
                                    ' The trimmed text is converted to Boolean on assignment, so
                                    ' Adm must hold text VB can convert, such as True, False or a
                                    ' number. Other text throws and ends in the catch with the
                                    ' result still False.
                                    EvviTixVariables.gvboolGralUserLoggedInEnployeeMstrAdmin = _OdbcDataReader.Item("Adm").ToString.Trim
                                Else
                                    EvviTixVariables.gvboolGralUserLoggedInEnployeeMstrAdmin = False
                                End If
                                If Not String.IsNullOrEmpty(_OdbcDataReader.Item("GrpOwnr").ToString) Then
                                    ' GrpOwnr goes through the same text-to-Boolean conversion as
                                    ' Adm.
                                    EvviTixVariables.gvboolGralUserLoggedInEnployeeGroupOwner = _OdbcDataReader.Item("GrpOwnr").ToString.Trim
                                Else
                                    EvviTixVariables.gvboolGralUserLoggedInEnployeeGroupOwner = False
                                End If
                                If Not String.IsNullOrEmpty(_OdbcDataReader.Item("GrpOwnrNm").ToString) Then
                                    EvviTixVariables.gvstrGralUserLoggedInEnployeeGroupOwnerName = _OdbcDataReader.Item("GrpOwnrNm").ToString.Trim
                                Else
                                    EvviTixVariables.gvstrGralUserLoggedInEnployeeGroupOwnerName = ""
                                End If
                                If Not String.IsNullOrEmpty(_OdbcDataReader.Item("tp").ToString) Then
                                    ' The user type code is also cleared in both failure branches,
                                    ' so a rejected login leaves it empty.
                                    EvviTixVariables.m_varStrUserTypeLoginccd = _OdbcDataReader.Item("tp")
                                Else
                                    EvviTixVariables.m_varStrUserTypeLoginccd = ""
                                End If
                                If Not String.IsNullOrEmpty(_OdbcDataReader.Item("cab").ToString) Then
                                    ' cab fills the station assigned to the agent, or "" when the
                                    ' column is empty.
                                    EvviTixVariables.varAgentStationAssigned = _OdbcDataReader.Item("cab")
                                Else
                                    EvviTixVariables.varAgentStationAssigned = ""
                                End If
                                If Not String.IsNullOrEmpty(_OdbcDataReader.Item("GrpNm").ToString) Then
                                    ' GrpNm is read a second time here and stored without
                                    ' trimming, while the group variable above holds the trimmed
                                    ' form.
                                    EvviTixVariables.vstrSipUserSelectedGroupName = _OdbcDataReader.Item("GrpNm")
                                Else
                                    EvviTixVariables.vstrSipUserSelectedGroupName = ""
                                End If
                                'Selecting new variable that will pick the contact number for sales department
                                If Not String.IsNullOrEmpty(_OdbcDataReader.Item("ctctph").ToString) Then
                                    ' ctctph fills the salesman contact phone, or "" when the
                                    ' column is empty.
                                    EvviTixVariables.varSalesmanContactPhone = _OdbcDataReader.Item("ctctph")
                                Else
                                    EvviTixVariables.varSalesmanContactPhone = ""
                                End If
                                'Assigning values to the variables that handle login state ok
                                EvviTixVariables.boolVarLoginGarantizado = True
                                ' The three login-state flags are set only after every profile
                                ' field has been loaded, and together with iFuncReturn they mark
                                ' the row as accepted.
                                EvviTixVariables.LoginSucceeded = True
                                EvviTixVariables.boolLoginUser = True
                                iFuncReturn = True


                            Else '------------------------------------- but NOT level to enter the Dialer
                                ' A message box is shown for each rejected row. Only the guarantee
                                ' flag, the result and the type code are reset; profile fields
                                ' loaded from an earlier accepted row in the same result stay as
                                ' they were.
                                MsgBox("User not authorized, Level not enougth", MsgBoxStyle.OkOnly, "Login")
                                EvviTixVariables.boolVarLoginGarantizado = False
                                iFuncReturn = False
                                EvviTixVariables.m_varStrUserTypeLoginccd = ""
                            End If
                        End While
                    Else
                        ' No matching row: only the login id, login name and type code are cleared
                        ' before the user is told the credentials are invalid.
                        EvviTixVariables.varUserIdLogin = ""
                        EvviTixVariables.varUserNameLogin = ""
                        EvviTixVariables.m_varStrUserTypeLoginccd = ""
                        MsgBox("Invalid user name or password, try again!", MsgBoxStyle.OkOnly, "Login")
                        iFuncReturn = False
                    End If
                    ' The shared connection is closed before returning, so the next call can open
                    ' it again.
                    ModuloConexion.sqlConncnConEvviTixStatus.Close()
                    Return iFuncReturn
                Catch ex As Exception
                    ' Any error while opening, executing or reading closes the connection and
                    ' returns the result so far, which is False unless an earlier row was
                    ' accepted.
                    ModuloConexion.sqlConncnConEvviTixStatus.Close()
                    Return iFuncReturn
                End Try
            End If
            ' From here the code runs only when the stored-procedure condition was false.
            x = 7
            ' OleDb also binds ? markers by position, so the names given to AddWithValue are not
            ' used for matching and the order usr, then pass must be kept.
            lSQLString = "Select * from dtAgScty25100 where usr = ? and pass = ? order by usr,pass "

            Try
                ' A new connection object replaces the shared one on each call. If construction
                ' fails, the error is swallowed and the command uses whatever OledbConnEvviTix4
                ' already held.
                ModuloConexion.OledbConnEvviTix4 = New OleDb.OleDbConnection(EvviTixVariables.gStrConnectionStringDB1)
            Catch ex As Exception

            End Try
            Dim oCmd As New OleDb.OleDbCommand(lSQLString, ModuloConexion.OledbConnEvviTix4)
            oCmd.CommandType = CommandType.Text
            ' Values are normalised exactly as on the ODBC route, and AddWithValue infers a string
            ' parameter type from them.
            oCmd.Parameters.AddWithValue("@usr", fbvUsuario.Trim.ToUpper)
            oCmd.Parameters.AddWithValue("@pass", fbvPassword.Trim.ToUpper)
            Try
                ' Errors from opening or executing go to the inner catch below, not to the outer
                ' log.
                ModuloConexion.OledbConnEvviTix4.Open()
                _OledbDataReader = oCmd.ExecuteReader()

                x = 4
                If _OledbDataReader.HasRows Then
                    x = 9
                    ' The field mapping in this loop mirrors the ODBC route line for line. A
                    ' change to one route has to be repeated in the other, or the two database
                    ' configurations will load different session state.
                    While _OledbDataReader.Read()
                        If Not String.IsNullOrEmpty(_OledbDataReader.Item("Levl").ToString) Then
                            vIntNivel = _OledbDataReader.Item("Levl")
                        Else
                            vIntNivel = 0
                        End If
                        ' Same rule as the ODBC route: level at or above boolVarLoginNivel is
                        ' accepted, and a DBNull level counts as 0.
                        If vIntNivel >= EvviTixVariables.boolVarLoginNivel Then '------------------------------------- Ok user was valid - begin

                            '---Checking administrator level
                            If _OledbDataReader.Item("Levl") >= 15 Then
                                ' Set only to True, as on the ODBC route.
                                EvviTixVariables.boolvarAdministradorGeneral = True
                            End If
                            '-- Asigning values to the variables that contains the data
                            If Not String.IsNullOrEmpty(_OledbDataReader.Item("usr").ToString) Then EvviTixVariables.gvstrGralUserLoggedInUserName = _OledbDataReader.Item("usr")
                            If Not String.IsNullOrEmpty(_OledbDataReader.Item("Levl").ToString) Then
                                EvviTixVariables.vartxtNivelUsuarioGeneralLogiado = _OledbDataReader.Item("Levl")
                                EvviTixVariables.gvstrGralUserLoggedInUserLevel = _OledbDataReader.Item("Levl")
                            End If
                            If Not String.IsNullOrEmpty(_OledbDataReader.Item("ESP").ToString) Then
                                EvviTixVariables.boolvarUsuarioEspecial = _OledbDataReader.Item("ESP")
                            Else
                                EvviTixVariables.boolvarUsuarioEspecial = False
                            End If
                            If Not String.IsNullOrEmpty(_OledbDataReader.Item("SlsmId").ToString) Then
                                ' SlsmId feeds three variables, all cleared together when the
                                ' value is empty.
                                EvviTixVariables.varUserIdLogin = _OledbDataReader.Item("SlsmId")
                                EvviTixVariables.gvstrGralUserLoggedInEnployeeID = _OledbDataReader.Item("SlsmId")
                                EvviTixVariables.varSalesmanId = _OledbDataReader.Item("SlsmId")
                            Else
                                EvviTixVariables.varUserIdLogin = ""
                                EvviTixVariables.gvstrGralUserLoggedInEnployeeID = ""
                                EvviTixVariables.varSalesmanId = ""
                            End If
                            If Not String.IsNullOrEmpty(_OledbDataReader.Item("slsmn").ToString) Then
                                EvviTixVariables.varUserNameLogin = _OledbDataReader.Item("slsmn")
                                EvviTixVariables.gvstrGralUserLoggedInEnployeeName = _OledbDataReader.Item("slsmn")
                                EvviTixVariables.varSalesmanName = _OledbDataReader.Item("slsmn")
                            Else
                                EvviTixVariables.varUserNameLogin = ""
                                EvviTixVariables.gvstrGralUserLoggedInEnployeeName = ""
                                EvviTixVariables.varSalesmanName = ""
                            End If


                            'Assinging level for varible to handle message visibility (To see all or private, level 7 is for that, until this level there is a viaible restriction)
                            If _OledbDataReader.Item("Levl") >= 7 Then
                                ' Level 7 is the threshold for seeing all users in internal mail,
                                ' the same as on the ODBC route.
                                EvviTixVariables.vBoolViewAllUserOnMessageActiveFromInternalMail = True
                            Else
                                EvviTixVariables.vBoolViewAllUserOnMessageActiveFromInternalMail = False
                            End If

                            If Not String.IsNullOrEmpty(_OledbDataReader.Item("emal").ToString) Then
                                EvviTixVariables.gvstrGralUserLoggedInEnployeeEmail = _OledbDataReader.Item("emal").ToString.Trim
                            Else
                                EvviTixVariables.gvstrGralUserLoggedInEnployeeEmail = ""
                            End If

                            'Loading default ext phone in the variable and setting Login autorized
                            If Not String.IsNullOrEmpty(_OledbDataReader.Item("GrpExt").ToString) Then
                                EvviTixVariables.gvstrGralUserLoggedInEnployeeExtno = _OledbDataReader.Item("GrpExt").ToString.Trim
                            Else
                                EvviTixVariables.gvstrGralUserLoggedInEnployeeExtno = ""
                            End If

                            ''''Agregando Variables nivel General de Usuario
                            If Not String.IsNullOrEmpty(_OledbDataReader.Item("GrpNm").ToString) Then
                                EvviTixVariables.gvstrGralUserLoggedInEnployeeGroup = _OledbDataReader.Item("GrpNm").ToString.Trim
                            Else
                                EvviTixVariables.gvstrGralUserLoggedInEnployeeGroup = ""
                            End If
                            If Not String.IsNullOrEmpty(_OledbDataReader.Item("Adm").ToString) Then
                                ' Adm and GrpOwnr are converted from their trimmed text to Boolean
                                ' on assignment.
                                EvviTixVariables.gvboolGralUserLoggedInEnployeeMstrAdmin = _OledbDataReader.Item("Adm").ToString.Trim
                            Else
                                EvviTixVariables.gvboolGralUserLoggedInEnployeeMstrAdmin = False
                            End If
                            If Not String.IsNullOrEmpty(_OledbDataReader.Item("GrpOwnr").ToString) Then
                                EvviTixVariables.gvboolGralUserLoggedInEnployeeGroupOwner = _OledbDataReader.Item("GrpOwnr").ToString.Trim
                            Else
                                EvviTixVariables.gvboolGralUserLoggedInEnployeeGroupOwner = False
                            End If
                            If Not String.IsNullOrEmpty(_OledbDataReader.Item("GrpOwnrNm").ToString) Then
                                EvviTixVariables.gvstrGralUserLoggedInEnployeeGroupOwnerName = _OledbDataReader.Item("GrpOwnrNm").ToString.Trim
                            Else
                                EvviTixVariables.gvstrGralUserLoggedInEnployeeGroupOwnerName = ""
                            End If
                            If Not String.IsNullOrEmpty(_OledbDataReader.Item("tp").ToString) Then
                                EvviTixVariables.m_varStrUserTypeLoginccd = _OledbDataReader.Item("tp")
                            Else
                                EvviTixVariables.m_varStrUserTypeLoginccd = ""
                            End If
                            If Not String.IsNullOrEmpty(_OledbDataReader.Item("cab").ToString) Then
                                EvviTixVariables.varAgentStationAssigned = _OledbDataReader.Item("cab")
                            Else
                                EvviTixVariables.varAgentStationAssigned = ""
                            End If
                            If Not String.IsNullOrEmpty(_OledbDataReader.Item("GrpNm").ToString) Then
                                ' The group name is stored here untrimmed, matching the ODBC
                                ' route.
                                EvviTixVariables.vstrSipUserSelectedGroupName = _OledbDataReader.Item("GrpNm")
                            Else
                                EvviTixVariables.vstrSipUserSelectedGroupName = ""
                            End If

                            'Selecting new variable that will pick the contact number for sales department
                            If Not String.IsNullOrEmpty(_OledbDataReader.Item("ctctph").ToString) Then
                                EvviTixVariables.varSalesmanContactPhone = _OledbDataReader.Item("ctctph")
                            Else
                                EvviTixVariables.varSalesmanContactPhone = ""
                            End If

                            'Assigning values to the variables that handle login state ok
                            EvviTixVariables.boolVarLoginGarantizado = True
                            ' The success flags are set last, after every field has been copied.
                            EvviTixVariables.LoginSucceeded = True
                            EvviTixVariables.boolLoginUser = True
                            iFuncReturn = True
                        Else '------------------------------------- but NOT level to enter the Dialer
                            ' The rejection message is shown once per failing row, and only the
                            ' guarantee flag, the result and the type code are reset.
                            MsgBox("User not authorized, Level not enougth", MsgBoxStyle.OkOnly, "Login")
                            EvviTixVariables.boolVarLoginGarantizado = False
                            iFuncReturn = False
                            EvviTixVariables.m_varStrUserTypeLoginccd = ""
                        End If
                    End While
                Else
                    ' The no-match case clears the same three variables as the ODBC route.
                    EvviTixVariables.varUserIdLogin = ""
                    EvviTixVariables.varUserNameLogin = ""
                    EvviTixVariables.m_varStrUserTypeLoginccd = ""
                    MsgBox("Invalid user name or password, try again!", MsgBoxStyle.OkOnly, "Login")
                    iFuncReturn = False
                End If
                ' The connection is closed before the reader; both happen only on the normal path.
                ModuloConexion.OledbConnEvviTix4.Close()
                _OledbDataReader.Close()
            Catch ex As Exception
                ' On error only the connection is closed, and the method falls through to return
                ' the result so far.
                ModuloConexion.OledbConnEvviTix4.Close()
            End Try
        Catch ex As Exception
            ' Exceptions not caught by the inner blocks, such as one from a Nothing argument
            ' passed to Trim on the OleDb route, are written with code 61110 to Logfile.txt in the
            ' current directory, and the method still returns normally.
            UpdateLog("Error 61110 " & ex.Message, CurDir.Trim & "\Logfile.txt")
        End Try
        ' Reached after the OleDb route or after a logged error; it returns True only if the last
        ' row read was accepted.
        Return iFuncReturn

    End Function

    ''' <summary>
    ''' Returns the index of the first item whose text matches, ignoring case and surrounding
    ''' spaces, or -1 when none matches.
    ''' </summary>
    Public Function BuscarIndiceCombo(ByVal bicCombo As ComboBox, ByVal bicTextoBuscar As String) As Integer

        ' Declared as Long but never larger than Items.Count - 1, so the CInt at the end cannot
        ' overflow.
        Dim vbicResultado As Long
        ' -1 is the result when nothing matches or when an error occurs before a match.
        vbicResultado = -1

        Try

            ' Each item is selected so its Text can be read, which changes SelectedIndex and
            ' raises the combo's selection events. This flag lets those handlers skip their work
            ' during the search.
            vBoolNoExecuteWhileSearchInCombo = True

            ' An empty combo has nothing to select, so -1 is returned at once.
            If bicCombo.Items.Count = 0 Then
                vbicResultado = -1
                Return -1
            End If

            With bicCombo
                ' The search stops at the first match, so with duplicate texts the lowest index is
                ' returned and the combo stays selected on that item.
                For lngCont = 0 To .Items.Count - 1
                    ' When nothing matches, the combo is left showing its last item, not the
                    ' previous selection.
                    .SelectedIndex = lngCont
                    ' Both sides are trimmed and lower-cased, so " Sales " matches an item
                    ' "sales". A Nothing search text makes Trim throw, which is logged and gives
                    ' -1.
                    If .Text.Trim.ToLower = bicTextoBuscar.Trim.ToLower Then
                        vbicResultado = lngCont
                        Exit For
                    End If
                Next
            End With

            ' Handlers see later selection changes again, but the selection left by this loop is
            ' not replayed to them.
            vBoolNoExecuteWhileSearchInCombo = False

        Catch ex As Exception
            ' Errors are logged with code 92116 to Logfile.txt in the current directory, and the
            ' index found so far is returned.
            UpdateLog("Error 92116 " & ex.Message, CurDir.Trim() & "\Logfile.txt")
        End Try

        ' CInt narrows the Long result to the Integer return type.
        Return CInt(vbicResultado)
    End Function
End Module
