' Handles part of the contacts form. Several amount text boxes accept only numeric keystrokes and
' move focus with the arrow and Enter keys. A timer shows remote contact details once a query
' reply flag is raised. A small panel adds a new value to one of four lookup tables and then
' refills the matching combo boxes. AddNewValueField first checks whether the trimmed value
' already exists, using ODBC stored procedures when m_gvintWorkingDatabaseType_SQLServer_Access is
' 1 and OLE DB text queries otherwise, and it inserts the value only when that check returns no
' row. StartQueryContact loads the shared grid arrays at slot 0 and hands them to
' ClassDataControles, which fills dgvGridQuery filtered on the phone column.
Imports System.Data.Odbc
Imports System.Data.OleDb
Imports System.Threading
Partial Public Class frmContacts
    Inherits System.Windows.Forms.Form

    REM *** Nuevos objetos para construir grid 
    '' Definition of array and objects

    Private Sub txtUserDefined11_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim zblLetra As Boolean = (Char.IsLetter(e.KeyChar) Or Char.IsSymbol(e.KeyChar)) And Not Char.IsControl(e.KeyChar)
        Dim zblDigit As Boolean = Char.IsDigit(e.KeyChar)
        ' Only digits, the period and control characters such as Backspace reach the box, and any
        ' other key is swallowed by setting Handled to True. Nothing counts how many periods are
        ' typed, so a sequence like "1.2.3" passes the filter keystroke by keystroke.
        If Not zblDigit And Not e.KeyChar = "." And Not Char.IsControl(e.KeyChar) Then e.Handled = True
    End Sub

    Private Sub txtUserDefined11_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    ''' <summary>
    ''' Up moves focus to the previous control in tab order, while Down and Enter move it to the
    ''' next one. The loop keeps asking GetNextControl until it lands on a control that can take
    ''' focus and has TabStop set, and it focuses only that control.
    ''' </summary>
    Private Sub txtUserDefined12_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        ' A form with no child controls has nothing to move focus to, so the handler returns
        ' before the search starts.
        If Me.Controls.Count = 0 Then Exit Sub
        If e.KeyCode = Keys.Up Or e.KeyCode = Keys.Down Or e.KeyCode = Keys.Enter Then
            Dim actual As Control = Me.ActiveControl
            Dim forward As Boolean = False
            If e.KeyCode = Keys.Down Then forward = True
            If e.KeyCode = Keys.Enter Then forward = True
            Do
                actual = Me.GetNextControl(actual, forward)

                If actual IsNot Nothing AndAlso actual.CanFocus AndAlso actual.TabStop Then
                    actual.Focus()
                    Exit Do
                End If
            Loop
        End If
    End Sub

    ''' <summary>
    ''' Uses the same digit-and-period filter as txtUserDefined11_KeyPress.
    ''' </summary>
    Private Sub txtUserDefined12_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim zblLetra As Boolean = (Char.IsLetter(e.KeyChar) Or Char.IsSymbol(e.KeyChar)) And Not Char.IsControl(e.KeyChar)
        Dim zblDigit As Boolean = Char.IsDigit(e.KeyChar)
        If Not zblDigit And Not e.KeyChar = "." And Not Char.IsControl(e.KeyChar) Then e.Handled = True
    End Sub

    Private Sub txtUserDefined12_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    ''' <summary>
    ''' Polls two flags that are set elsewhere. When either flag is set, the handler stops the timer
    ''' and clears the flag before showing the contact, so one reply leads to one display for that
    ''' flag. If m_gvstrcustomernameselected is blank, the display is skipped, but the timer still
    ''' stays off.
    ''' </summary>
    Private Sub TimerQuery_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TimerQuery.Tick
        ' Call receiving an APP Group message control

        If m_vboolExecutingQueryReturn = True Then
            TimerQuery.Enabled = False
            m_vboolExecutingQueryReturn = False
            If m_gvstrcustomernameselected.Trim() <> "" Then
                DisplayContactInfRemote(m_gvstrcustomernameselected.Trim())
            End If

        End If

        ' This flag is cleared only here. Its branch also clears m_vboolExecutingQueryReturn, so
        ' both flags end up False after it runs.
        If vboolExecutingQueryReturnClient = True Then
            vboolExecutingQueryReturnClient = False
            TimerQuery.Enabled = False
            m_vboolExecutingQueryReturn = False
            If m_gvstrcustomernameselected.Trim() <> "" Then
                DisplayContactInfRemote(m_gvstrcustomernameselected.Trim())
            End If

        End If
    End Sub

    ''' <summary>
    ''' Uses the same Up, Down and Enter focus movement as txtUserDefined12_KeyDown.
    ''' </summary>
    Private Sub txtTotalDebt_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        If Me.Controls.Count = 0 Then Exit Sub
        If e.KeyCode = Keys.Up Or e.KeyCode = Keys.Down Or e.KeyCode = Keys.Enter Then
            Dim actual As Control = Me.ActiveControl
            Dim forward As Boolean = False
            If e.KeyCode = Keys.Down Then forward = True
            If e.KeyCode = Keys.Enter Then forward = True
            Do
                actual = Me.GetNextControl(actual, forward)

                If actual IsNot Nothing AndAlso actual.CanFocus AndAlso actual.TabStop Then
                    actual.Focus()
                    Exit Do
                End If
            Loop
        End If

    End Sub

    ''' <summary>
    ''' Uses the same keystroke filter as the other amount boxes: digits, the period and control
    ''' keys only.
    ''' </summary>
    Private Sub txtTotalDebt_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim zblLetra As Boolean = (Char.IsLetter(e.KeyChar) Or Char.IsSymbol(e.KeyChar)) And Not Char.IsControl(e.KeyChar)
        Dim zblDigit As Boolean = Char.IsDigit(e.KeyChar)
        If Not zblDigit And Not e.KeyChar = "." And Not Char.IsControl(e.KeyChar) Then e.Handled = True
    End Sub

    Private Sub txtTotalDebt_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    ''' <summary>
    ''' Uses the same focus-walking logic as txtUserDefined12_KeyDown.
    ''' </summary>
    Private Sub txtPaymentArrears_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        If Me.Controls.Count = 0 Then Exit Sub
        If e.KeyCode = Keys.Up Or e.KeyCode = Keys.Down Or e.KeyCode = Keys.Enter Then
            Dim actual As Control = Me.ActiveControl
            Dim forward As Boolean = False
            If e.KeyCode = Keys.Down Then forward = True
            If e.KeyCode = Keys.Enter Then forward = True
            Do
                actual = Me.GetNextControl(actual, forward)

                If actual IsNot Nothing AndAlso actual.CanFocus AndAlso actual.TabStop Then
                    actual.Focus()
                    Exit Do
                End If
            Loop
        End If

    End Sub

    Private Sub txtPaymentArrears_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim zblLetra As Boolean = (Char.IsLetter(e.KeyChar) Or Char.IsSymbol(e.KeyChar)) And Not Char.IsControl(e.KeyChar)
        Dim zblDigit As Boolean = Char.IsDigit(e.KeyChar)
        If Not zblDigit And Not e.KeyChar = "." And Not Char.IsControl(e.KeyChar) Then e.Handled = True
    End Sub

    Private Sub txtPaymentArrears_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub txtPaymentAdvanced_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        If Me.Controls.Count = 0 Then Exit Sub
        If e.KeyCode = Keys.Up Or e.KeyCode = Keys.Down Or e.KeyCode = Keys.Enter Then
            Dim actual As Control = Me.ActiveControl
            Dim forward As Boolean = False
            If e.KeyCode = Keys.Down Then forward = True
            If e.KeyCode = Keys.Enter Then forward = True
            Do
                actual = Me.GetNextControl(actual, forward)

                If actual IsNot Nothing AndAlso actual.CanFocus AndAlso actual.TabStop Then
                    actual.Focus()
                    Exit Do
                End If
            Loop
        End If

    End Sub

    Private Sub txtPaymentAdvanced_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim zblLetra As Boolean = (Char.IsLetter(e.KeyChar) Or Char.IsSymbol(e.KeyChar)) And Not Char.IsControl(e.KeyChar)
        Dim zblDigit As Boolean = Char.IsDigit(e.KeyChar)
        If Not zblDigit And Not e.KeyChar = "." And Not Char.IsControl(e.KeyChar) Then e.Handled = True
    End Sub

    Private Sub txtPaymentAdvanced_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub txtMonthlyPayment_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        If Me.Controls.Count = 0 Then Exit Sub
        If e.KeyCode = Keys.Up Or e.KeyCode = Keys.Down Or e.KeyCode = Keys.Enter Then
            Dim actual As Control = Me.ActiveControl
            Dim forward As Boolean = False
            If e.KeyCode = Keys.Down Then forward = True
            If e.KeyCode = Keys.Enter Then forward = True
            Do
                actual = Me.GetNextControl(actual, forward)

                If actual IsNot Nothing AndAlso actual.CanFocus AndAlso actual.TabStop Then
                    actual.Focus()
                    Exit Do
                End If
            Loop
        End If

    End Sub

    Private Sub txtMonthlyPayment_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim zblLetra As Boolean = (Char.IsLetter(e.KeyChar) Or Char.IsSymbol(e.KeyChar)) And Not Char.IsControl(e.KeyChar)
        Dim zblDigit As Boolean = Char.IsDigit(e.KeyChar)
        If Not zblDigit And Not e.KeyChar = "." And Not Char.IsControl(e.KeyChar) Then e.Handled = True
    End Sub

    Private Sub txtMonthlyPayment_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub txtPromissoryQuota_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        If Me.Controls.Count = 0 Then Exit Sub
        If e.KeyCode = Keys.Up Or e.KeyCode = Keys.Down Or e.KeyCode = Keys.Enter Then
            Dim actual As Control = Me.ActiveControl
            Dim forward As Boolean = False
            If e.KeyCode = Keys.Down Then forward = True
            If e.KeyCode = Keys.Enter Then forward = True
            Do
                actual = Me.GetNextControl(actual, forward)

                If actual IsNot Nothing AndAlso actual.CanFocus AndAlso actual.TabStop Then
                    actual.Focus()
                    Exit Do
                End If
            Loop
        End If

    End Sub

    Private Sub txtPromissoryQuota_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim zblLetra As Boolean = (Char.IsLetter(e.KeyChar) Or Char.IsSymbol(e.KeyChar)) And Not Char.IsControl(e.KeyChar)
        Dim zblDigit As Boolean = Char.IsDigit(e.KeyChar)
        If Not zblDigit And Not e.KeyChar = "." And Not Char.IsControl(e.KeyChar) Then e.Handled = True
    End Sub

    Private Sub txtPromissoryQuota_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    ''' <summary>
    ''' Uses the same numeric filter. This box has no KeyDown handler in this file, so arrow keys
    ''' keep their default behaviour here.
    ''' </summary>
    Private Sub txtQuotasArrears_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim zblLetra As Boolean = (Char.IsLetter(e.KeyChar) Or Char.IsSymbol(e.KeyChar)) And Not Char.IsControl(e.KeyChar)
        Dim zblDigit As Boolean = Char.IsDigit(e.KeyChar)
        If Not zblDigit And Not e.KeyChar = "." And Not Char.IsControl(e.KeyChar) Then e.Handled = True
    End Sub

    Private Sub txtQuotasArrears_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub txtYearPayment_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs)
        Dim zblLetra As Boolean = (Char.IsLetter(e.KeyChar) Or Char.IsSymbol(e.KeyChar)) And Not Char.IsControl(e.KeyChar)
        Dim zblDigit As Boolean = Char.IsDigit(e.KeyChar)
        If Not zblDigit And Not e.KeyChar = "." And Not Char.IsControl(e.KeyChar) Then e.Handled = True
    End Sub

    Private Sub txtYearPayment_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

    End Sub

    Private Sub tstbImport_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tstbImport.Click
        Try

        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' The menu item calls the toolbar button's handler, so both entry points run the same import
    ''' code.
    ''' </summary>
    Private Sub ImportToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ImportToolStripMenuItem.Click
        tstbImport_Click(sender, e)
    End Sub

    ''' <summary>
    ''' Keeps the ID combo and the description combo on the same row index.
    ''' cmbPriority_SelectedIndexChanged does the reverse, and the pairing relies on both lists
    ''' holding their rows in the same order.
    ''' </summary>
    Private Sub cmbPriorityID_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        cmbPriority.SelectedIndex = cmbPriorityID.SelectedIndex
    End Sub

    ''' <summary>
    ''' Hides the add-value panel without saving anything.
    ''' </summary>
    Private Sub btnCloseNew_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCloseNew.Click
        tlpAddNewValue.Visible = False
    End Sub
    ''' <summary>
    ''' Adds pstrNewValue to the lookup table selected by pParamType (1 to 4), unless a row with the
    ''' same trimmed description is already there. Any other code leaves the command text empty, so
    ''' executing it fails and the error is caught. The sub never raises an error to its caller: the
    ''' ODBC path logs and shows a message box, while the OLE DB path only logs.
    ''' </summary>
    Public Sub AddNewValueField(ByVal pstrNewValue As String, ByVal pParamType As Integer)

        ' Description
        ' Universal Subroutine executed to insert unique combobox fields
        '   pstrNewValue = New value field
        '   pParamType = Combo Type Code

        Dim m_strsql As String = ""
        Dim Reader As OdbcDataReader
        Dim ReaderOle As OleDbDataReader
        Dim m_boolreadok As Boolean = False
        Dim m_gintusedbfile As Boolean = False
        Dim m_intReadingAccount As Integer = 0
        Dim m_strconfigvalue As String = ""
        Dim m_longGroupTableDefaultSkillId As Long = -1

        ' Blank or whitespace-only input returns before any database work, so this method never
        ' inserts an empty entry.
        If pstrNewValue.Trim = "" Then Exit Sub

        ' Only type 4 uses this ID. It goes in as the third insert parameter, converted to text.
        m_longGroupTableDefaultSkillId = FindSkillMenuQueueID(gvstrGralUserLoggedInEnployeeGroup.Trim)  ' Executed in modgrl

                REM How to Create a New Combo Value
                ' 1. Any member each of combos array
                ' 2. Specific handle for Combos fields located on Banking account and Proactive Dailer
                ' Global Array
                '   (1) Territories
                '   (2) Customer Types
                '   (3) Category Financial
                '   (4) New Source Skills in a Session         
                ' Individual combo box handlers
                ' 1. Add its handler in the global subroutine variables depends on the table handler
                '   a. Banking Accounts Add Page
                '   b. Collection reload
                '   c. Imports?
                '   d. Account information page

        If m_gvintWorkingDatabaseType_SQLServer_Access = 1 Then
            ' Each lookup procedure receives the trimmed value as its single parameter. Any
            ' returned row means the value already exists.
            Select Case pParamType

                Case 1

                    m_strsql = "{call SpGetSQLSpdtCrZne060200Src (?)}"

                Case 2
                    m_strsql = "{call SpGetSQLSpdtCrTpCt60198Src (?)}"

                Case 3
                    m_strsql = "{call SpGetSQLSpdtCrCtgr60199Src (?)}"

                Case 4
                    m_strsql = "{call SpGetSQLSpdtAcSkll55116Src (?)}"

            End Select
            ' The lookup uses the shared sqlConnEvviTixOdbc connection, which must be closed on
            ' entry because Open is called on it below.
            Dim cmdAccountReading As New OdbcCommand(m_strsql, sqlConnEvviTixOdbc)
            cmdAccountReading.CommandType = CommandType.StoredProcedure
            Try
                Dim parmGroup As OdbcParameter = cmdAccountReading.Parameters.Add("@SrcValue", OdbcType.NVarChar, 60)
                parmGroup.Value = pstrNewValue.Trim
            Catch Ex As Exception
                ' If building the parameter fails, the connection is closed and the sub returns
                ' before any query runs.
                WriteLogFilesACD("logsec.log", "Error 3001, Creating parameter verify licensed. Please Contact your system manager." & Ex.Message.ToString)
                sqlConnEvviTixOdbc.Close()
                MsgBox("Error #123406 " & Err.Description & ". Please contact your system manager. ")
                Exit Sub
            End Try
            Try
                ' The connection is opened and closed around each command rather than held open.
                ' HasRows is read before closing because the reader depends on the open
                ' connection.
                sqlConnEvviTixOdbc.Open()
                Reader = cmdAccountReading.ExecuteReader()
                m_intReadingAccount = 3
                If Reader.HasRows Then
                    m_gintusedbfile = True
                Else
                    m_gintusedbfile = False
                End If
                sqlConnEvviTixOdbc.Close()
            Catch Ex As Exception
                WriteLogFilesACD("logsec.log", "Error 1002, Trying to read licensed key. Please Contact your system manager." & Ex.Message.ToString)
                sqlConnEvviTixOdbc.Close()
                cmdAccountReading.Dispose()
                MsgBox("Error #123407 " & Err.Description & ". Please contact your system manager. ")
                Exit Sub
            End Try
            cmdAccountReading.Dispose()
            ' Only a lookup that returned no rows leads to an insert. An existing description is
            ' left unchanged and nothing is reported to the user.
            If m_gintusedbfile = False Then
                ' Insert the current setting
                Select Case pParamType

                    Case 1

                        m_strsql = "{call SpInsertspaccntsrvdtCrZne060200 (?,?)}"

                    Case 2
                        m_strsql = "{call SpInsertspaccntsrvdtCrTpCt60198 (?,?)}"

                    Case 3
                        m_strsql = "{call SpInsertspaccntsrvdtCrCtgr60199 (?,?)}"

                    Case 4
                        m_strsql = "{call SpInsertspaccntsrvdtAcSkll55116 (?,?,?)}"

                End Select
                Dim cmdwritelicense As New OdbcCommand(m_strsql, sqlConnEvviTixOdbc)
                Try
                    Select Case pParamType

                        ' The code column gets the first 10 characters of the trimmed value and
                        ' the description gets all of it. For example, "North Pacific Region"
                        ' gives code "North Paci" and description "North Pacific Region".
                        Case 1
                            cmdwritelicense.Parameters.Add(New OdbcParameter("@cd", OdbcType.NText, 10))
                            cmdwritelicense.Parameters("@cd").Value = Microsoft.VisualBasic.Left(pstrNewValue.Trim(), 10)
                            cmdwritelicense.Parameters.Add(New OdbcParameter("@dsc", OdbcType.NText, 80))
                            cmdwritelicense.Parameters("@dsc").Value = pstrNewValue.Trim()
                        Case 2
                            cmdwritelicense.Parameters.Add(New OdbcParameter("@cd", OdbcType.NText, 10))
                            cmdwritelicense.Parameters("@cd").Value = Microsoft.VisualBasic.Left(pstrNewValue.Trim(), 10)
                            cmdwritelicense.Parameters.Add(New OdbcParameter("@des", OdbcType.NText, 80))
                            cmdwritelicense.Parameters("@des").Value = pstrNewValue.Trim()
                        Case 3
                            cmdwritelicense.Parameters.Add(New OdbcParameter("@cd", OdbcType.NText, 10))
                            cmdwritelicense.Parameters("@cd").Value = Microsoft.VisualBasic.Left(pstrNewValue.Trim(), 10)
                            cmdwritelicense.Parameters.Add(New OdbcParameter("@des", OdbcType.NText, 80))
                            cmdwritelicense.Parameters("@des").Value = pstrNewValue.Trim()
                        ' Type 4 uses an 8-character code instead, so the same input gives "North
                        ' Pa". It also sends the skill ID as a third parameter; for example, an ID
                        ' of 12 is sent as "12".
                        Case 4
                            cmdwritelicense.Parameters.Add(New OdbcParameter("@cd", OdbcType.NText, 8))
                            cmdwritelicense.Parameters("@cd").Value = Microsoft.VisualBasic.Left(pstrNewValue.Trim(), 8)
                            cmdwritelicense.Parameters.Add(New OdbcParameter("@dsc", OdbcType.NText, 80))
                            cmdwritelicense.Parameters("@dsc").Value = pstrNewValue.Trim()
                            cmdwritelicense.Parameters.Add(New OdbcParameter("@AcdGrpId", OdbcType.NText, 20))
                            cmdwritelicense.Parameters("@AcdGrpId").Value = m_longGroupTableDefaultSkillId.ToString().Trim

                    End Select

                Catch Ex As Exception
                    WriteLogFilesACD("logsec.log", "Error 1002, Trying to read licensed key. Please Contact your system manager." & Ex.Message.ToString)
                    MsgBox("Error #123408 " & Err.Description & ". Please contact your system manager. ")

                End Try
                ' The row count returned by ExecuteNonQuery is not checked, so only an exception
                ' counts as a failure here.
                Try
                    sqlConnEvviTixOdbc.Open()
                    Dim cuenta As Integer = cmdwritelicense.ExecuteNonQuery()
                    sqlConnEvviTixOdbc.Close()

                Catch Ex As Exception
                    WriteLogFilesACD("logsec.log", "Error 1002, Setting activation key. Please Contact your system manager." & Ex.Message.ToString)
                    MsgBox("Error #123409 " & Err.Description & ". Please contact your system manager. ")
                    Exit Sub

                End Try
            End If

        Else


            ' ********************************************************************************************************************************
            ' Access Commands
            '*********************************************************************************************************************************          
            Select Case pParamType

                ' The Access tables are queried directly. Types 1 and 4 match on column dsc and
                ' types 2 and 3 on des, the same description columns the inserts below write to.
                Case 1

                    m_strsql = "Select * from dtCrZne060200 Where dsc = ?"

                Case 2
                    m_strsql = "Select * from dtCrTpCt60198 Where des = ?"

                Case 3
                    m_strsql = "Select * from dtCrCtgr60199 Where des = ?"

                Case 4
                    m_strsql = "Select * from dtAcSkll55116 Where dsc = ?"

            End Select


            ' If construction throws, the assignment does not happen and the previous
            ' OledbConnEvviTix1 object is the one used below.
            Try
                ' A new connection object replaces OledbConnEvviTix1 on every call, built from
                ' gStrConnectionStringDB1.
                OledbConnEvviTix1 = New OleDbConnection(gStrConnectionStringDB1)
            Catch Ex As Exception
                WriteLogFilesACD("logAcd.log", "Error 1002, Setting activation key. Please Contact your system manager." & Err.Description)
            End Try


            Dim cmdAccountReading As New OleDbCommand(m_strsql, OledbConnEvviTix1)
            cmdAccountReading.CommandType = CommandType.Text
            ' OLE DB binds ? placeholders by position, so the name "@Value" only serves as a
            ' label.
            cmdAccountReading.Parameters.AddWithValue("@Value", pstrNewValue.Trim)


            Try
                OledbConnEvviTix1.Open()
                ' Unlike the ODBC path, a failed lookup here is only written to logerr2.log and no
                ' message box is shown.
                ReaderOle = cmdAccountReading.ExecuteReader()
                m_intReadingAccount = 3 ' read accounts is in progress
                If ReaderOle.HasRows Then
                    m_gintusedbfile = True
                Else
                    m_gintusedbfile = False
                End If
            Catch Ex As Exception
                WriteLogFilesACD("logerr2.log", "Error 1002, Trying to read licensed key. Please Contact your system manager." & Ex.Message.ToString)
                OledbConnEvviTix1.Close()
                cmdAccountReading.Dispose()
                Exit Sub
            End Try
            cmdAccountReading.Dispose()
            OledbConnEvviTix1.Close()
            If m_gintusedbfile = False Then
                Select Case pParamType

                    Case 1

                        m_strsql = "Insert into dtCrZne060200 (cd , dsc ) values (?,?)"


                    Case 2
                        m_strsql = "Insert into dtCrTpCt60198 (cd , des ) values (?,?)"

                    Case 3
                        m_strsql = "Insert into dtCrCtgr60199 (cd , des ) values (?,?)"

                    Case 4
                        m_strsql = "Insert into dtAcSkll55116 (cd , dsc,RtnId ) values (?,?,?)"

                End Select
            End If

            ' Insert the current setting
            Dim cmdwritelicense As New OleDbCommand(m_strsql, OledbConnEvviTix1)
            cmdwritelicense.CommandType = CommandType.Text
            If m_gintusedbfile = False Then
                ' Left is applied to the untrimmed value here, so leading spaces would count
                ' toward the 10 or 8 characters. btnSaveNew_Click already passes a trimmed value,
                ' so from that caller the code matches the one the ODBC path builds.
                cmdwritelicense.Parameters.AddWithValue("@cd", Microsoft.VisualBasic.Left(pstrNewValue, If(pParamType = 4, 8, 10)))
                cmdwritelicense.Parameters.AddWithValue("@dsc", pstrNewValue.Trim)
                ' RtnId is added only for type 4, matching the third ? in its INSERT text. The
                ' order of the AddWithValue calls must follow the column order, because binding is
                ' positional.
                If pParamType = 4 Then cmdwritelicense.Parameters.AddWithValue("@RtnId", m_longGroupTableDefaultSkillId.ToString.Trim)
            Else
                cmdwritelicense.Parameters.AddWithValue("@Value", pstrNewValue.Trim)
            End If
            Try
                OledbConnEvviTix1.Open()
                ' A failure is logged to logerr2.log and the sub ends without telling the user.
                Dim cuenta As Integer = cmdwritelicense.ExecuteNonQuery()
                OledbConnEvviTix1.Close()
            Catch Ex As Exception
                WriteLogFilesACD("logerr2.log", "Error 1002, Trying to read licensed key. Please Contact your system manager." & Ex.Message.ToString)
                OledbConnEvviTix1.Close()
                cmdwritelicense.Dispose()

                Exit Sub
            End Try
        End If

    End Sub

    ''' <summary>
    ''' Saves the typed value under the type code held in vintAddnewValueTypeField and hides the
    ''' panel. It then reloads all four lookup combos, whichever type was changed, so a newly
    ''' inserted entry shows up in its list. The reload runs whether the insert happened, was
    ''' skipped as a duplicate or failed.
    ''' </summary>
    Private Sub btnSaveNew_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSaveNew.Click
        AddNewValueField(txtAddValueField.Text.Trim, vintAddnewValueTypeField)
        tlpAddNewValue.Visible = False

        Dim ClassDataControlesObject As New ClassDataControles
        If m_gvintWorkingDatabaseType_SQLServer_Access = 1 Then
            ' The SQL Server reload uses list procedures on sqlConncnConEvviTix, which is not the
            ' ODBC connection AddNewValueField writes through.
            ClassDataControlesObject.FillComboSqlSp(cmbTerritory, "dsc", "SpGetSQLSpdtCrZne060200Lst", 2, "", sqlConncnConEvviTix, 0)
            ClassDataControlesObject.FillComboSqlSp(cmbCustomerType, "des", "SpGetSQLSpdtCrTpCt60198Lst", 2, "", sqlConncnConEvviTix, 0)
            ClassDataControlesObject.FillComboSqlSp(cmbCategory, "des", "SpGetSQLSpdtCrCtgr60199Lst", 2, "", sqlConncnConEvviTix, 0)
            ' The two branches pass cmbPriorityID and cmbPriority in opposite positions. Keep each
            ' call matched to the parameter order of the helper it calls.
            ClassDataControlesObject.Fill2ComboSqlSp(cmbPriorityID, cmbPriority, "Id", "Dsc", "", "", "SpGetSQLSpdtAcSkll55116Lst", 2, "", sqlConncnConEvviTix, 0)

        Else
            ' The Access reload reads whole tables on OledbConnEvviTix3, which is separate from
            ' the OledbConnEvviTix1 object replaced inside AddNewValueField.
            ClassDataControlesObject.FillComboSqlOledb(cmbTerritory, "dsc", "select * from dtCrZne060200", 1, OledbConnEvviTix3, 0)
            ClassDataControlesObject.FillComboSqlOledb(cmbCustomerType, "des", "select * from dtCrTpCt60198", 1, OledbConnEvviTix3, 0)
            ClassDataControlesObject.FillComboSqlOledb(cmbCategory, "des", "select * from dtCrCtgr60199", 1, OledbConnEvviTix3, 0)
            ClassDataControlesObject.Fill2ComboSqlOledb(cmbPriority, cmbPriorityID, "Id", "Dsc", "", "", "dtAcSkll55116", 2, OledbConnEvviTix3, 0)
        End If
    End Sub

    ''' <summary>
    ''' Mirrors cmbPriorityID_SelectedIndexChanged so that selecting either combo moves the other to
    ''' the same row.
    ''' </summary>
    Private Sub cmbPriority_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        cmbPriorityID.SelectedIndex = cmbPriority.SelectedIndex
    End Sub
    ''' <summary>
    ''' Describes grid slot 0 through parallel strings: the view, the index column, the field lists,
    ''' and the column titles, widths and formats. The nth entry of each list belongs to the nth
    ''' field, nine fields here.
    ''' </summary>
    Public Sub StartQueryContact(ByVal pstrSearchString As String)
        Dim ClassDataControlesObject As New ClassDataControles
        strTabla(0) = "vwDtCtAddr10105IvWhse15111"
        strIndiceTabla(0) = "fPh"
        ' This field list carries a trailing comma and the select list below does not. The two
        ' must name the same columns in the same order.
        strCamposTabla(0) = "fIdAddr,fAddr,fAddr2,fCty,fSt,fZpCd,fLstdtOrd,fPh,fNm,"
        strCamposTablaSelect(0) = "fIdAddr,fAddr,fAddr2,fCty,fSt,fZpCd,fLstdtOrd,fPh,fNm"
        strTitulosColumnasTabla(0) = "Address ID,Address 1,Address 2,City,State,Zip Code,Sales Date,Phone,Name"
        ' Widths line up by position with the fields. For example, the eighth width, 120, sizes
        ' the Phone column (fPh), and the ninth, 160, sizes Name.
        strSizeColumnasTabla(0) = "90,160,120,100,90,90,90,120,160,"
        strFormatoColumnasTabla(0) = ";;;;;;;;;"

        ' Fresh DataSet, DataView and DataTable objects replace slot 0 on each search, so the
        ' helper fills empty objects instead of adding to an earlier result.
        ds(0) = New DataSet
        dv(0) = New DataView
        dtb(0) = New DataTable
        Try

            If m_gvintWorkingDatabaseType_SQLServer_Access = 1 Then
                ' Filters on column "fph" using pstrSearchString. The SQL Server path passes the
                ' string as given, while the Access path below trims it first.
                ClassDataControlesObject.FillGeneralQueryDataGridView(strTabla(0), strIndiceTabla(0), strCamposTabla(0), strCamposTablaSelect(0), strTitulosColumnasTabla(0), strSizeColumnasTabla(0), strFormatoColumnasTabla(0), ds(0), dtb(0), dv(0), dgvGridQuery, True, pstrSearchString, "fph", "", sqlConncnConEvviTix3)
            Else


                ClassDataControlesObject.FillQueryDataGridViewOledb(strTabla(0), strIndiceTabla(0), "fph", pstrSearchString.Trim, strCamposTabla(0), strCamposTablaSelect(0), strTitulosColumnasTabla(0), strSizeColumnasTabla(0), strFormatoColumnasTabla(0), ds(0), dtb(0), dv(0), dgvGridQuery, True, False, OledbConnEvviTix4Query2)

            End If
        Catch ex As Exception
            ' Errors are written to Logfile.txt in the directory that CurDir returns at the time
            ' of the call, and the method returns without rethrowing.
            UpdateLog("Error 3901001 " & ex.Message, CurDir().Trim() & "\Logfile.txt")
        End Try
    End Sub
End Class
