' Keeps a customer's four extra phone numbers in step between the form's text boxes and the
' customer store, keyed by the phone typed in txtPhoneClient. The flag
' m_gvintWorkingDatabaseType_SQLServer_Access chooses the path. A value of 1 calls stored
' procedures through the shared ODBC connections in ModuloConexion. Any other value runs
' parameterised SQL through OleDb against the table named in vgstrClientTableNameCampaign.
' UpdateCustomerPhoneInfo checks that a row exists, writes the numbers only then, and refreshes
' the grid through FillGridCustomerPhones; GetCustomerPhoneInfo reads the numbers back into the
' boxes. Each step opens and closes a connection around one command, so the shared connections
' must be closed on entry, since opening an open connection throws.
Imports System.Data.OleDb
Imports System.Data.OleDb.OleDbConnection
Imports System.Data.OleDb.OleDbDataAdapter
Imports System.Data.Odbc
Imports System.Math
Imports NAudio.Wave
Imports System.Web.Script.Serialization
Imports System.Data.SqlClient

Partial Public Class frmLanneRo
    Inherits System.Windows.Forms.Form

#Region "Variables"

    ''' <summary>
    ''' Filled only by SetFirstLastName; after any call with a non-null name it holds at least one
    ''' entry, even if that entry is an empty string.
    ''' </summary>
    Dim arrayNames() As String

#End Region

#Region "Update Customer Phones"

    ''' <summary>
    ''' Works in two steps: a lookup sets bExists, then a write runs only when bExists is True.
    ''' Either way the grid is reloaded for the same phone at the end.
    ''' </summary>
    Public Sub UpdateCustomerPhoneInfo()
        ' Only an exact empty string is refused, so a phone made only of blanks passes this check
        ' and is trimmed to an empty value when bound.
        If txtPhoneClient.Text = "" Then
            MsgBox("Error, Please complete the customer's information.", MsgBoxStyle.Critical)
            Exit Sub
        End If

        ' If the lookup throws, bExists keeps this False, so a failed check leads to no write at
        ' all.
        Dim bExists As Boolean = False
        Dim strSQL, strSQLAux, vFields, vValues As String
        Dim strPhoneUpdateCommand As String
        Dim strSQLClient As String
        strSQLAux = ""
        strPhoneUpdateCommand = ""
        strSQLClient = ""
        Dim cmdOleDbAux As OleDbCommand
        Dim sqlCmdOblavo As OdbcCommand
        Dim sqlCmdOblavo2 As OdbcCommand

        Try
            Try
                ' A value of 1 takes the stored-procedure path; every other value takes the OleDb
                ' path.
                If m_gvintWorkingDatabaseType_SQLServer_Access = 1 Then

                    strSQLClient = "{call spGetSQLCstmerCodintCntacInf (?)}"
                    sqlCmdOblavo = New OdbcCommand(strSQLClient, ModuloConexion.sqlConncnConEvviTix)
                    sqlCmdOblavo.CommandType = CommandType.StoredProcedure

                    Try
                        ' Only HasRows is read from this call, so the procedure just has to return
                        ' at least one row for a known phone.
                        sqlCmdOblavo.Parameters.Add("@ph", OdbcType.NVarChar, 30).Value = txtPhoneClient.Text.Trim
                    Catch ex As Exception
                        sqlCmdOblavo.Dispose()
                        Exit Sub
                    End Try

                    Try
                        ModuloConexion.sqlConncnConEvviTix.Open()
                        ' The reader is not read or closed here; closing the connection right
                        ' after ends it.
                        If sqlCmdOblavo.ExecuteReader.HasRows Then
                            bExists = True
                        Else
                            bExists = False
                        End If
                        ModuloConexion.sqlConncnConEvviTix.Close()
                    Catch ex As Exception
                        ModuloConexion.sqlConncnConEvviTix.Close()
                        MsgBox("Error " & ex.Message & ". Please contact your system manager. ")
                    End Try

                Else
                    'Look if the client exists
                    strSQLAux = "select ph,cdintct from " & vgstrClientTableNameCampaign.Trim & " where ph = ?"

                    ' The lookup and the write below each build a fresh OleDbConnection from
                    ' gStrConnectionStringDB1 rather than sharing one.
                    Try
                        ' The empty Catch leaves OledbConnEvviTix1 holding whatever it held before,
                        ' and the command below is built on that.
                        OledbConnEvviTix1 = New OleDbConnection(gStrConnectionStringDB1)
                    Catch ex As Exception
                    End Try

                    cmdOleDbAux = New OleDbCommand(strSQLAux, OledbConnEvviTix1)
                    cmdOleDbAux.CommandType = CommandType.Text
                    cmdOleDbAux.Parameters.AddWithValue("@ph", txtPhoneClient.Text.Trim)
                    Dim readerAux As OleDbDataReader

                    Try
                        OledbConnEvviTix1.Open()
                        readerAux = cmdOleDbAux.ExecuteReader()
                        If readerAux.HasRows Then
                            bExists = True
                        Else
                            bExists = False
                        End If
                        OledbConnEvviTix1.Close()
                        readerAux.Close()
                    Catch ex As Exception
                        OledbConnEvviTix1.Close()
                        MsgBox("Error " & ex.Message & ". Please contact your system manager. ")
                    End Try
                End If

            Catch ex As Exception
                MsgBox("Error " & ex.Message & ". Please contact your system manager. ")
            End Try

            vFields = ""
            vValues = ""
            strSQL = ""

            vFields = vFields & ",ph"
            vValues = vValues & ",'" & txtPhoneClient.Text.Trim & "'"

            ' When bExists is False, neither branch writes anything, so an unknown phone gets no
            ' new row.
            Try
                If m_gvintWorkingDatabaseType_SQLServer_Access = 1 Then
                    If bExists Then
                        ' Six markers are bound in order: the key phone, the four boxes, then an
                        ' empty fax value.
                        strPhoneUpdateCommand = "{call SpUpdateCtMstrCntctPhinf (?,?,?,?,?,?)}"
                        ' The write goes through sqlConncnConCallCenterDEx, a different connection
                        ' from the one used for the lookup.
                        sqlCmdOblavo2 = New OdbcCommand(strPhoneUpdateCommand, ModuloConexion.sqlConncnConCallCenterDEx)
                        sqlCmdOblavo2.CommandType = CommandType.StoredProcedure

                        Try
                            ' The key phone is declared with 30 characters, the same as in the
                            ' lookup, while the four extra numbers are declared with 20.
                            sqlCmdOblavo2.Parameters.Add("@pPh", OdbcType.NVarChar, 30).Value = txtPhoneClient.Text.Trim
                            sqlCmdOblavo2.Parameters.Add("@pRsdtlph", OdbcType.NVarChar, 20).Value = txtResidentialPhone.Text.Trim
                            sqlCmdOblavo2.Parameters.Add("@pOffcePh", OdbcType.NVarChar, 20).Value = txtOfficePhone.Text.Trim
                            sqlCmdOblavo2.Parameters.Add("@pBperPh", OdbcType.NVarChar, 20).Value = txtWorkPhone.Text.Trim
                            sqlCmdOblavo2.Parameters.Add("@pCelph", OdbcType.NVarChar, 20).Value = txtMobilePhone.Text.Trim
                            sqlCmdOblavo2.Parameters.Add("@pFxNo", OdbcType.NVarChar, 20).Value = ""

                        Catch ex As Exception
                            sqlCmdOblavo2.Dispose()
                            ' This message and the one below use Err.Description, which the
                            ' runtime fills from the exception just caught.
                            MsgBox("Error #640109 " & Err.Description & ". Please contact your system manager. ")
                            ' This exit skips the grid refresh at the end of the method.
                            Exit Sub
                        End Try

                        Try
                            ModuloConexion.sqlConncnConCallCenterDEx.Open()
                            sqlCmdOblavo2.ExecuteNonQuery()
                            ModuloConexion.sqlConncnConCallCenterDEx.Close()
                        Catch ex As Exception
                            ModuloConexion.sqlConncnConCallCenterDEx.Close()
                            MsgBox("Error #640110 " & Err.Description & ". Please contact your system manager. ")
                        End Try
                    End If
                Else
                    ' Builds the SET list as ", Rsdtlph = ?, OffcePh = ?, BperPh = ?, Celph = ?,
                    ' FxNo = ''"; the leading comma is stripped below.
                    vFields = ""
                    vValues = ""
                    strSQL = ""
                    vFields = vFields & "PH"
                    vValues = vValues & "'" & txtPhoneClient.Text.Trim & "'"
                    vFields = vFields & ",Rsdtlph"
                    vValues = vValues & ",'" & "'"
                    strSQL = strSQL & ", Rsdtlph = ?"

                    vFields = vFields & ",OffcePh"
                    vValues = vValues & ",'" & "'"
                    strSQL = strSQL & ", OffcePh = ?"

                    vFields = vFields & ",BperPh"
                    vValues = vValues & ",'" & "'"
                    strSQL = strSQL & ", BperPh = ?"

                    vFields = vFields & ",Celph"
                    vValues = vValues & ",'" & "'"
                    strSQL = strSQL & ", Celph = ?"

                    vFields = vFields & ",FxNo"
                    vValues = vValues & ",'" & "'"
                    ' FxNo gets a literal empty string rather than a marker, so the command binds
                    ' five values: four for the SET list and one for the WHERE.
                    strSQL = strSQL & ", FxNo = '" & "'"

                    ' Trace: ", Rsdtlph = ?, …" starts with a comma, and Right with Len minus 1
                    ' drops it, giving " Rsdtlph = ?, …" with its leading space kept, which the
                    ' SQL accepts.
                    If Strings.Left(Trim(strSQL), 1) = "," Then strSQL = Strings.Right(Trim(strSQL), Len(strSQL) - 1)
                    ' On this path vFields starts with "PH" and vValues with a quote, so neither
                    ' check finds a comma and both strings stay as they are.
                    If Strings.Left(vFields.Trim, 1) = "," Then vFields = Strings.Right(vFields.Trim, Len(vFields) - 1)
                    If Strings.Left(vValues.Trim, 1) = "," Then vValues = Strings.Right(vValues.Trim, Len(vValues) - 1)

                    If bExists Then
                        ' A table name cannot be bound as a parameter, so it is concatenated, and
                        ' the phone values go through "?" markers, bound in order.
                        strSQLAux = "Update " & vgstrClientTableNameCampaign.Trim & " set " & strSQL & " where ph = ?"
                        Try
                            OledbConnEvviTix3 = New OleDbConnection(gStrConnectionStringDB1)
                        Catch ex As Exception
                            ' If the connection cannot be built, the method leaves here and the
                            ' grid refresh is skipped.
                            Exit Sub
                        End Try
                        cmdOleDbAux = New OleDbCommand(strSQLAux, OledbConnEvviTix3)
                        cmdOleDbAux.CommandType = CommandType.Text
                        cmdOleDbAux.Parameters.AddWithValue("@Rsdtlph", txtResidentialPhone.Text.Trim)
                        cmdOleDbAux.Parameters.AddWithValue("@OffcePh", txtOfficePhone.Text.Trim)
                        cmdOleDbAux.Parameters.AddWithValue("@BperPh", txtWorkPhone.Text.Trim)
                        cmdOleDbAux.Parameters.AddWithValue("@Celph", txtMobilePhone.Text.Trim)
                        cmdOleDbAux.Parameters.AddWithValue("@ph", txtPhoneClient.Text.Trim)
                        Try
                            OledbConnEvviTix3.Open()
                            cmdOleDbAux.ExecuteNonQuery()
                            OledbConnEvviTix3.Close()
                        Catch ex As Exception
                            ' A failure in this update only closes the connection; no message is
                            ' shown, and the grid refresh still runs.
                            OledbConnEvviTix3.Close()
                        End Try
                    End If
                End If
            Catch ex As Exception
                ' Inner failures are both shown and written to Logfile.txt under the current
                ' working directory, not the program folder.
                MsgBox("Error #640009 " & Err.Description & ". Please contact your system manager. ")
                Modgrl.UpdateLog("Error 640001 " & ex.Message, CurDir.Trim & "\Logfile.txt")
            End Try
        Catch ex As Exception
            MsgBox("Error #640010 " & Err.Description & ". Please contact your system manager. ")
            Modgrl.UpdateLog("Error 210011 " & ex.Message, CurDir.Trim & "\Logfile.txt")
        End Try
        ' Runs after a normal finish and after any caught error, but not after the Exit Sub paths
        ' above.
        FillGridCustomerPhones(txtPhoneClient.Text.Trim)
    End Sub

    ''' <summary>
    ''' Loads the four extra numbers for the phone in txtPhoneClient into their text boxes, using
    ''' the same flag to choose between the stored procedure and OleDb.
    ''' </summary>
    Public Sub GetCustomerPhoneInfo()
        Dim SQry As String
        Dim cmdOleDbAux As OleDbCommand
        Dim readerAux As OleDbDataReader
        ' A progress marker appended to error messages so a reader can tell how far the method
        ' got. For example, 4 means the query ran, and 9 means rows were found on the
        ' stored-procedure path.
        Dim intControlWhere As Integer = 0

        ' With a blank phone, the method does nothing and the boxes keep whatever they held.
        If txtPhoneClient.Text.Trim <> "" Then
            intControlWhere = 15
            Dim SQLCdCt As String

            SQry = ""
            SQLCdCt = ""
            intControlWhere = 16

            Try
                Try
                    If m_gvintWorkingDatabaseType_SQLServer_Access = 1 Then
                        intControlWhere = 443
                        SQLCdCt = "{call spGetSQLCstmerCodintCntacInfv2 (?)}"
                        ' Uses sqlConncnConEvviTix2 and the v2 procedure, not the connection and
                        ' procedure used by the lookup in UpdateCustomerPhoneInfo.
                        Dim sqlCmdOblavo As OdbcCommand = New OdbcCommand(SQLCdCt, ModuloConexion.sqlConncnConEvviTix2)
                        sqlCmdOblavo.CommandType = CommandType.StoredProcedure

                        Try
                            sqlCmdOblavo.Parameters.Add("@ph", OdbcType.NVarChar, 30).Value = txtPhoneClient.Text.Trim
                        Catch ex As Exception
                            sqlCmdOblavo.Dispose()
                            Exit Sub
                        End Try
                        Try
                            Dim readerAux2 As OdbcDataReader

                            ModuloConexion.sqlConncnConEvviTix2.Open()

                            readerAux2 = sqlCmdOblavo.ExecuteReader()
                            intControlWhere = 4
                            ' When no row matches, the boxes are left unchanged rather than
                            ' cleared, so numbers from an earlier customer stay visible.
                            If readerAux2.HasRows Then
                                intControlWhere = 9
                                ' Each row overwrites all four boxes, so when several rows match,
                                ' the last one read wins.
                                While readerAux2.Read

                                    ' A database null turns into an empty string through ToString,
                                    ' so null and empty columns both clear the box.
                                    If Not String.IsNullOrEmpty(readerAux2("Rsdtlph").ToString()) Then
                                        txtResidentialPhone.Text = readerAux2("Rsdtlph").ToString().Trim()
                                    Else
                                        txtResidentialPhone.Text = ""
                                    End If

                                    If Not String.IsNullOrEmpty(readerAux2("OffcePh").ToString()) Then
                                        txtOfficePhone.Text = readerAux2("OffcePh").ToString().Trim()
                                    Else
                                        txtOfficePhone.Text = ""
                                    End If

                                    If Not String.IsNullOrEmpty(readerAux2("BperPh").ToString()) Then
                                        txtWorkPhone.Text = readerAux2("BperPh").ToString().Trim()
                                    Else
                                        txtWorkPhone.Text = ""
                                    End If

                                    If Not String.IsNullOrEmpty(readerAux2("Celph").ToString()) Then
                                        txtMobilePhone.Text = readerAux2("Celph").ToString().Trim()
                                    Else
                                        txtMobilePhone.Text = ""
                                    End If

                                End While
                            End If
                            ModuloConexion.sqlConncnConEvviTix2.Close()
                        Catch ex As Exception
                            ' On this path an error leaves the boxes as they were, while the OleDb
                            ' path below clears them.
                            MsgBox("#433985 " & Err.Description & ". Please contact your system manager. " & intControlWhere)
                            ModuloConexion.sqlConncnConEvviTix2.Close()
                        End Try
                        intControlWhere = 450
                    Else
                        ' Six columns are selected, but only the four phone columns are copied to
                        ' the form.
                        SQry = "select ph,cdintct,Rsdtlph,OffcePh,BperPh,Celph from " & vgstrClientTableNameCampaign.Trim & " where ph = ?"

                        Try
                            OledbConnEvviTix1 = New OleDbConnection(gStrConnectionStringDB1)
                        Catch ex As Exception
                        End Try

                        cmdOleDbAux = New OleDbCommand(SQry, OledbConnEvviTix1)
                        cmdOleDbAux.CommandType = CommandType.Text
                        cmdOleDbAux.Parameters.AddWithValue("@ph", txtPhoneClient.Text.Trim)

                        Try
                            OledbConnEvviTix1.Open()
                            readerAux = cmdOleDbAux.ExecuteReader()
                            intControlWhere = 4
                            If readerAux.HasRows Then
                                ' As on the other path, every row overwrites the boxes, so the
                                ' last matching row decides what is shown.
                                While readerAux.Read

                                    If Not String.IsNullOrEmpty(readerAux("Rsdtlph").ToString()) Then
                                        txtResidentialPhone.Text = readerAux("Rsdtlph").ToString().Trim()
                                    Else
                                        txtResidentialPhone.Text = ""
                                    End If

                                    If Not String.IsNullOrEmpty(readerAux("OffcePh").ToString()) Then
                                        txtOfficePhone.Text = readerAux("OffcePh").ToString().Trim()
                                    Else
                                        txtOfficePhone.Text = ""
                                    End If

                                    If Not String.IsNullOrEmpty(readerAux("BperPh").ToString()) Then
                                        txtWorkPhone.Text = readerAux("BperPh").ToString().Trim()
                                    Else
                                        txtWorkPhone.Text = ""
                                    End If

                                    If Not String.IsNullOrEmpty(readerAux("Celph").ToString()) Then
                                        txtMobilePhone.Text = readerAux("Celph").ToString().Trim()
                                    Else
                                        txtMobilePhone.Text = ""
                                    End If

                                End While
                            End If
                            OledbConnEvviTix1.Close()
                            readerAux.Close()
                        Catch ex As Exception
                            ' Errors in this branch are reported. The connection is closed and
                            ' the boxes are cleared.
                            OledbConnEvviTix1.Close()
                            txtResidentialPhone.Text = ""
                            txtOfficePhone.Text = ""
                            txtWorkPhone.Text = ""
                            txtMobilePhone.Text = ""
                            MsgBox("Error " & ex.Message & ". Please contact your system manager. " & intControlWhere)
                        End Try
                    End If
                Catch ex As Exception
                    ' Errors not caught inside a branch arrive here and show the progress marker
                    ' value.
                    MsgBox("Error #445909 " & Err.Description & ". Please contact your system manager. " & intControlWhere)
                End Try

            Catch ex As Exception
                ' Only errors outside the inner handler reach this log entry, and they are not
                ' shown to the user.
                Modgrl.UpdateLog("Error 210011 " & ex.Message, CurDir.Trim & "\Logfile.txt")
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Splits ccpName into the form-level arrayNames, one entry per word.
    ''' </summary>
    Public Sub SetFirstLastName(ByVal ccpName As String)
        Dim vAux As String = ""
        Dim vAux1 As String = ""
        Dim vAux2 As String = ""
        Dim intLen As Integer
        Dim i As Integer
        Dim k As Integer

        i = 0
        k = 0

        Try
            ' The name is cut to its first 40 characters after trimming, so any words past that
            ' point are lost.
            If Len(ccpName.Trim) > 40 Then
                ccpName = Strings.Left(ccpName.Trim, 40)
            End If

            ' k is one more than the index of the word being gathered, so k minus 1 is the slot it
            ' is written to.
            k = 1
            ' Resets the array, so entries from an earlier call never carry over.
            ReDim arrayNames(0)

            vAux = ccpName.Trim
            intLen = Len(vAux)

            For i = 1 To intLen
                vAux1 = Mid(vAux, i, 1)
                ' Only a plain space (code 32) splits words; tabs and other whitespace stay inside
                ' a word. Doubled spaces give empty entries: "ab  cd" yields "ab", "", "cd".
                If Asc(vAux1) = 32 Then  'Blank found
                    ' Grows the array to k plus 1 slots before storing the finished word at k
                    ' minus 1. For "ab cd ef", the first space stores "ab" at 0 and the second
                    ' stores "cd" at 1.
                    ReDim Preserve arrayNames(k)
                    arrayNames(k - 1) = vAux2.Trim

                    k = k + 1
                    vAux2 = ""
                Else
                    vAux2 = vAux2 & vAux1
                End If
            Next
            ' Stores the word after the last space. For "ab cd ef" this trims the array back to
            ' three slots and puts "ef" at 2; for an empty name the loop never runs and slot 0
            ' gets "".
            ReDim Preserve arrayNames(k - 1)
            arrayNames(k - 1) = vAux2.Trim
        Catch ex As Exception
            ' A null name throws at the first Trim, before the array is reset, so arrayNames keeps
            ' its previous contents and only the log records the error.
            Modgrl.UpdateLog("Error 210012 " & ex.Message, CurDir.Trim & "\Logfile.txt")
            Exit Sub
        End Try
    End Sub
#End Region

End Class
