' Holds part of the frmCMS form. It exports ListView2 to an Excel workbook through Office interop,
' routes toolbar and menu clicks to other handlers or SIP settings windows, and refills the user
' and queue filter combo boxes from ODBC or OLE DB queries. The four fill routines follow one
' sequence: clear the target combos, build the command, open the connection, append trimmed values
' row by row, close the reader and connection, and show a message box if anything throws. Dragging
' a row from dgrdListQueueTime onto dgrdListCallStatus copies it and may record a forwarded call.
Imports System.Data.OleDb
Imports AxVAXSIPUSERAGENTOCXLib
Imports System.Data.Odbc
Imports System.Threading
Imports System.IO.Ports
Imports Microsoft.VisualBasic.DateAndTime

Partial Public Class frmCMS
    Inherits System.Windows.Forms.Form

#Region "Declaraciones Transf. Llamada "

#End Region

    ' Item del Combo 


#Region "Exportar Excel"

    ''' <summary>
    ''' Writes every non-empty ListView2 cell into the first sheet of a new workbook and saves it in
    ''' a folder the user picks. Sheet row 1 holds column headers, so list item r goes to sheet row
    ''' r + 2 and subitem c goes to column c + 1. For example, item 0 subitem 2 lands in cell (2,
    ''' 3). Errors from the Excel startup, the dialog or the cleanup are swallowed by the outer
    ''' Catch with no message.
    ''' </summary>
    Private Sub tstBtnExportQS_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tstBtnExportQS.Click

        Dim vintRow, vintCol, vintRegs As Integer           'Declaramos variables tipo entero para trabajar en los ciclos for
        Dim vstrFile As String          'Una variable string donde vamos a poner el nombre con que queremos guardar nuestra hoja
        Dim vobjMissing2 As Object    'Una veriable Missing.Value que usaremos al momento de Guardar la hoja
        ' The stamp goes down to the second, so two exports started within the same second get the
        ' same file name.
        vstrFile = "Qsrpt" & Microsoft.VisualBasic.Now.ToString("yyyyMMddHHmmss") & ".xlsx"  'Aqui en la variable que desarrollamos arriba le ponemos el nombre que llevara la hoja
        'Ruta de salida de archivo exportado
        vobjMissing2 = System.Reflection.Missing.Value 'Asignamos a la variable Missing.value el tipo Missing
        vintCol = 0 'Ponemos las variables enteras en 0 (CERO)
        vintRegs = 0
        Dim pathDest As String = ""
        vintRow = 0
        Dim flg As Boolean = True
        Dim Arch As String = ""
        Dim fbd As FolderBrowserDialog = New FolderBrowserDialog
        Try
            ' Excel is started and the workbook created before the folder dialog opens, so every
            ' exit path after this point has to close, quit and release these objects.
            Dim vobjExcelApp As New Microsoft.Office.Interop.Excel.Application
            Dim vobjBookExcelBook As Microsoft.Office.Interop.Excel.Workbook = vobjExcelApp.Workbooks.Add(vobjMissing2)
            Dim vobjWorksheet As Microsoft.Office.Interop.Excel.Worksheet = vobjBookExcelBook.Sheets(1)
            fbd.ShowNewFolderButton = True
            Dim vsdlFolderOpt As Integer
            Dim rutafolder As System.Environment.SpecialFolder
            Dim vintColHeader As Integer

            Dim vdlgResult As DialogResult = fbd.ShowDialog()
            If (vdlgResult = DialogResult.OK) Then
                pathDest = fbd.SelectedPath
                rutafolder = fbd.RootFolder
            ElseIf (vdlgResult = DialogResult.Cancel) Then
                ' On Cancel, the book is closed without saving and Excel is quit. The three COM
                ' references are released so the Excel process does not keep running after the
                ' handler returns.
                vobjBookExcelBook.Close(False, System.Reflection.Missing.Value, System.Reflection.Missing.Value)
                vobjExcelApp.Quit()
                System.Runtime.InteropServices.Marshal.ReleaseComObject(vobjExcelApp)
                System.Runtime.InteropServices.Marshal.ReleaseComObject(vobjBookExcelBook)
                System.Runtime.InteropServices.Marshal.ReleaseComObject(vobjWorksheet)
                Exit Sub

            End If
            'Comenzamos con los ciclos for
            vsdlFolderOpt = 0
            ' Each list row has its own Try, so an exception in one row drops only the rest of
            ' that row and the export carries on with the next.
            For vintRegs = 0 To ListView2.Items.Count - 1
                Try
                    '''''''''''''''''''''''''''''''''''''''''
                    ' inserta Detalle 
                    '''''''''''''''''''''''''''''''''''''''''
                    For vsdlFolderOpt = 0 To ListView2.Items(vintRegs).SubItems.Count - 1
                        ' ItemText is a form-level field and is left holding the text of the last
                        ' cell visited.
                        ItemText = ListView2.Items(vintRegs).SubItems(vsdlFolderOpt).Text
                        ' Empty subitems are skipped, which leaves the matching sheet cell blank.
                        If Not String.IsNullOrEmpty(ListView2.Items(vintRegs).SubItems(vsdlFolderOpt).Text) Then

                            vobjWorksheet.Cells(vintRegs + 2, vsdlFolderOpt + 1) = ListView2.Items(vintRegs).SubItems(vsdlFolderOpt).Text.Trim

                            ' Row 1 is rewritten from ListView2.Columns for each written cell, up
                            ' to that row's subitem count. A row with more subitems than the list
                            ' has columns throws here, and the per-row Catch abandons the rest of
                            ' that row.
                            For vintColHeader = 1 To ListView2.Items(vintRegs).SubItems.Count
                                vobjWorksheet.Cells(1, vintColHeader) = ListView2.Columns(vintColHeader - 1).Text.Trim
                                vobjWorksheet.Cells(vintRegs + 2, vsdlFolderOpt + 1) = ListView2.Items(vintRegs).SubItems(vsdlFolderOpt).Text.Trim
                            Next
                        End If
                    Next vsdlFolderOpt

                Catch ex As Exception
                End Try
            Next
            ' SaveAs saves the whole workbook. A failed save is shown; either way the book is
            ' then closed without saving again.
            Try
                ' The file is written as the selected folder plus a backslash plus the timestamped
                ' name. A failed save is shown to the user, and cleanup still follows.
                vobjWorksheet.SaveAs(pathDest & "\" & vstrFile) 'Guardamos el archivo
            Catch ex As Exception
                MessageBox.Show("Error: Exportando Excel :" & ex.Message)
            End Try
            ' Close(False) avoids a second save prompt because SaveAs has already written the
            ' file.
            vobjBookExcelBook.Close(False, System.Reflection.Missing.Value, System.Reflection.Missing.Value) 'Cerramos el libro
            vobjExcelApp.Quit() 'Cerramos la hoja
            System.Runtime.InteropServices.Marshal.ReleaseComObject(vobjExcelApp) 'Liberamos el objeto
            System.Runtime.InteropServices.Marshal.ReleaseComObject(vobjBookExcelBook) 'Liberamos el libro
            System.Runtime.InteropServices.Marshal.ReleaseComObject(vobjWorksheet) 'Liberamos el objeto hoja de calculo

        Catch ex As Exception

        End Try
    End Sub

#End Region

    ''' <summary>
    ''' Opens one of two modeless SIP configuration windows and enables TimerQuery, depending on
    ''' vboolUseGeneralVoIpSipLoginParameters. The flag vboolExecutingChangeInSIPAccount is cleared
    ''' first in either branch. Because Show is modeless, the handler returns right away while the
    ''' window stays open.
    ''' </summary>
    Private Sub tstbtnServerPROXY_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tstbtnServerPROXY.Click
        vboolExecutingChangeInSIPAccount = False
        If vboolUseGeneralVoIpSipLoginParameters = False Then
            TimerQuery.Enabled = True
            Dim frmSipUserDetailsX As New frmSipUserDetails
            ' With per-station login parameters, the window gets the trimmed monitoring host name
            ' through its Tag.
            frmSipUserDetailsX.Tag = varStrStationHostNameMonitoring.Trim
            frmSipUserDetailsX.Show()

        Else
            TimerQuery.Enabled = True
            Dim frmSipSettingsltelX As New frmSipSettingslte
            ' With general login parameters, the Tag carries the trimmed selected SIP server
            ' account instead.
            frmSipSettingsltelX.Tag = vstrSipServerAccountSelected.Trim
            frmSipSettingsltelX.Show()
        End If
    End Sub

    ''' <summary>
    ''' The menu exit item reuses the toolbar exit handler, so both follow the same exit path.
    ''' </summary>
    Private Sub tstbtnMnuExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tstbtnMnuExit.Click
        tstBtnExit_Click(sender, e)
    End Sub

    ''' <summary>
    ''' Dials the selected extension by placing it in cmbNumberToDial and then running the
    ''' direct-dial handler. A blank or all-space extension does nothing.
    ''' </summary>
    Private Sub lblDialUser_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblDialUser.Click
        If Not txtExtensionSelected.Text.Trim = "" Then
            cmbNumberToDial.Text = txtExtensionSelected.Text.Trim
            DialDirect_Click(sender, e)
        End If
    End Sub

    ''' <summary>
    ''' The register menu item reuses the on/off-line button handler with the same sender and
    ''' arguments.
    ''' </summary>
    Private Sub tstmnuRegister_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tstmnuRegister.Click
        Call cmdOnOffLine_Click(sender, e)
    End Sub

    ''' <summary>
    ''' The SIP account menu item opens the same window as the toolbar proxy button.
    ''' </summary>
    Private Sub tstmnuSipAccount_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tstmnuSipAccount.Click
        Call tstbtnServerPROXY_Click(sender, e)
    End Sub


    ''' <summary>
    ''' Reloads the user name combos and the user ID combos over ODBC. With psqlType = 1, pSqlQuery
    ''' runs as plain text. With any other value it runs as a stored procedure: pSqlQuery if it is
    ''' not blank, otherwise spGetSQLTablesDetails with psqlTable and the order column "id". The
    ''' result set must contain Slsmn and SlsmId columns, or the first Read throws and the error
    ''' message is shown.
    ''' </summary>
    Public Sub FillComboSqlSpUsersInfLocal(ByVal pSqlQuery As String, ByVal psqlType As Integer, ByVal psqlTable As String,
                                               ByVal rgStrConexion As Odbc.OdbcConnection, Optional ByVal pImgType As Integer = 0)
        Dim vblnInfClasif As Boolean = False
        Dim vcmd As OdbcCommand
        Dim vrgSqlDataReader As OdbcDataReader
        Dim vstrInfClasif As String

        Dim vintCnt As Integer = 0
        Dim vintCnt2 As Integer
        Dim vstrSlsmn As String
        Dim vstrSlsmId As String

        Dim vstrTemp As String = ""
        Dim vstrArticulo As String
        Dim vstrTemp2 As String = ""
        vstrInfClasif = ""
        vstrArticulo = ""
        vintCnt2 = 0
        vstrSlsmn = ""
        vstrSlsmId = ""

        Dim vstrSqlQuery As String = ""

        ' All twelve combos are cleared up front, so a refill replaces the old entries. A failure
        ' later on leaves them empty or partly filled.
        cmbUserFilter.Items.Clear()
        cmbUserFilterQ.Items.Clear()
        cmbUserFilterQV.Items.Clear()
        cmbSupervFilterQV.Items.Clear()
        cmbUserFilterQO.Items.Clear()
        cmbUserBrkTm.Items.Clear()
        '-- 
        cmbUserIDFilter.Items.Clear()
        cmbUserIDFilterQ.Items.Clear()
        cmbUserIDFilterQV.Items.Clear()
        cmbSupervIDFilterQV.Items.Clear()
        cmbUserIDFilterQO.Items.Clear()
        cmbUserIDBrkTm.Items.Clear()
        '--

        If psqlType = 1 Then
            vcmd = New OdbcCommand(pSqlQuery, rgStrConexion)
            vcmd.CommandType = CommandType.Text
        Else
            If pSqlQuery.Trim = "" Then
                ' The ODBC call escape uses positional ? markers. The two parameters below bind in
                ' the order they are added, whatever names they carry.
                vstrSqlQuery = "{call spGetSQLTablesDetails (?,?)}"
                vcmd = New OdbcCommand(vstrSqlQuery, rgStrConexion)
            Else
                vcmd = New OdbcCommand(pSqlQuery, rgStrConexion)
            End If
            vcmd.CommandType = CommandType.StoredProcedure
        End If

        ' Parameters are added only for the default procedure call. A caller-supplied procedure
        ' text must carry its own arguments.
        If Not (psqlType = 1) And pSqlQuery.Trim = "" Then
            Try
                Dim pmtName As OdbcParameter = vcmd.Parameters.Add("@tblName", OdbcType.NVarChar, 128)
                pmtName.Value = psqlTable.Trim
                pmtName = vcmd.Parameters.Add("@tblOrder", OdbcType.NVarChar, 100)
                pmtName.Value = "id"
            Catch ex As Exception
                ' If adding the parameters fails, the command is disposed,
                ' sqlConnEvviTixOdbcUpdate15 is closed, and the method returns with the combos
                ' already cleared.
                vcmd.Dispose()
                sqlConnEvviTixOdbcUpdate15.Close()
                Exit Sub
            End Try
        End If
        Try
            ' Open throws if the passed connection is already open. The Catch then closes it and
            ' shows the error, so callers should pass a closed connection. Both exit paths close
            ' it again, which lets the same connection be reused on later calls.
            rgStrConexion.Open()

            vrgSqlDataReader = vcmd.ExecuteReader

            While vrgSqlDataReader.Read
                ' A row is used only when both Slsmn and SlsmId are non-empty; a database null
                ' also converts to an empty string. This keeps each name combo index-aligned with
                ' its ID combo. For example, rows (A,1), (B,null), (C,3) yield names A, C and IDs
                ' 1, 3, so index 1 pairs C with 3.
                If Not String.IsNullOrEmpty(vrgSqlDataReader("Slsmn").ToString) And
                        Not String.IsNullOrEmpty(vrgSqlDataReader("SlsmId").ToString) Then
                    '-- 
                    If Not String.IsNullOrEmpty(vrgSqlDataReader("Slsmn").ToString) Then
                        vstrSlsmn = vrgSqlDataReader("Slsmn").ToString.Trim
                    Else
                        vstrSlsmn = ""
                    End If
                    If Not String.IsNullOrEmpty(vrgSqlDataReader("SlsmId").ToString) Then
                        vstrSlsmId = vrgSqlDataReader("SlsmId").ToString.Trim
                    Else
                        vstrSlsmId = ""
                    End If
                    '--
                    cmbUserFilter.Items.Add(vstrSlsmn)
                    ' Duplicates are not filtered: a name that appears in two rows shows up twice
                    ' in every combo.
                    cmbUserFilterQ.Items.Add(vstrSlsmn)
                    cmbUserFilterQV.Items.Add(vstrSlsmn)
                    cmbSupervFilterQV.Items.Add(vstrSlsmn)
                    cmbUserFilterQO.Items.Add(vstrSlsmn)
                    '--
                    cmbUserBrkTm.Items.Add(vstrSlsmn)
                    '--
                    cmbUserIDFilter.Items.Add(vstrSlsmId)
                    cmbUserIDFilterQ.Items.Add(vstrSlsmId)
                    cmbUserIDFilterQV.Items.Add(vstrSlsmId)
                    cmbSupervIDFilterQV.Items.Add(vstrSlsmId)
                    cmbUserIDFilterQO.Items.Add(vstrSlsmId)
                    '--
                    cmbUserIDBrkTm.Items.Add(vstrSlsmId)
                Else
                    ' Skipped rows reset the working values and add nothing to any combo.
                    vstrSlsmn = ""
                    vstrSlsmId = ""
                    Continue While
                End If
            End While

            ' The reader is closed before the connection. If an exception occurs mid-read, the
            ' Catch closes only the connection, and the combos keep the rows added so far.
            vrgSqlDataReader.Close()

            rgStrConexion.Close()
        Catch ex As Exception
            rgStrConexion.Close()
            MessageBox.Show("Error: Llenando combos :" & ex.Message)
        End Try
    End Sub


    ''' <summary>
    ''' Reloads the user combos over OLE DB, always as plain text, ignoring psqlType. Unlike the
    ''' ODBC version, it fills five name/ID pairs and leaves cmbUserBrkTm and cmbUserIDBrkTm
    ''' untouched.
    ''' </summary>
    Public Sub FillComboSqlOledbUsersInfLocal(ByVal pSqlQuery As String, ByVal psqlType As Integer,
                                               ByVal rgStrConexion As OleDbConnection, Optional ByVal pImgType As Integer = 0)
        Dim vblnInfClasif As Boolean = False
        Dim vcmd As OleDbCommand
        Dim vrgSqlDataReader As OleDbDataReader
        Dim vstrInfClasif As String

        Dim vintCnt As Integer = 0
        Dim vintCnt2 As Integer
        Dim vstrSlsmn As String
        Dim vstrSlsmId As String

        Dim vstrTemp As String = ""
        Dim vstrArticulo As String
        Dim vstrTemp2 As String = ""
        vstrInfClasif = ""
        vstrArticulo = ""
        vintCnt2 = 0
        vstrSlsmn = ""
        vstrSlsmId = ""

        cmbUserFilter.Items.Clear()
        cmbUserFilterQ.Items.Clear()
        cmbUserFilterQV.Items.Clear()
        cmbSupervFilterQV.Items.Clear()
        cmbUserFilterQO.Items.Clear()
        '--
        cmbUserIDFilter.Items.Clear()
        cmbUserIDFilterQ.Items.Clear()
        cmbUserIDFilterQV.Items.Clear()
        cmbSupervIDFilterQV.Items.Clear()
        cmbUserIDFilterQO.Items.Clear()

        Try
            ' rgStrConexion is replaced by a new connection built from gStrConnectionStringDB1, so
            ' the caller's connection object is never opened here. The parameter is ByVal, so the
            ' caller's variable is unchanged. If construction throws, the passed connection is
            ' used instead.
            rgStrConexion = New OleDbConnection(gStrConnectionStringDB1)
        Catch ex As Exception
        End Try
        vcmd = New OleDbCommand(pSqlQuery, rgStrConexion)
        vcmd.CommandType = CommandType.Text

        Try
            rgStrConexion.Open()

            vrgSqlDataReader = vcmd.ExecuteReader

            While vrgSqlDataReader.Read
                ' Same both-values rule as the ODBC version, which keeps the name and ID combos
                ' the same length.
                If Not String.IsNullOrEmpty(vrgSqlDataReader("Slsmn").ToString) And
                        Not String.IsNullOrEmpty(vrgSqlDataReader("SlsmId").ToString) Then
                    '-- 
                    If Not String.IsNullOrEmpty(vrgSqlDataReader("Slsmn").ToString) Then
                        vstrSlsmn = vrgSqlDataReader("Slsmn").ToString.Trim
                    Else
                        vstrSlsmn = ""
                    End If
                    If Not String.IsNullOrEmpty(vrgSqlDataReader("SlsmId").ToString) Then
                        vstrSlsmId = vrgSqlDataReader("SlsmId").ToString.Trim
                    Else
                        vstrSlsmId = ""
                    End If
                    '--
                    cmbUserFilter.Items.Add(vstrSlsmn)
                    cmbUserFilterQ.Items.Add(vstrSlsmn)
                    cmbUserFilterQV.Items.Add(vstrSlsmn)
                    cmbSupervFilterQV.Items.Add(vstrSlsmn)
                    cmbUserFilterQO.Items.Add(vstrSlsmn)
                    '--
                    cmbUserIDFilter.Items.Add(vstrSlsmId)
                    cmbUserIDFilterQ.Items.Add(vstrSlsmId)
                    cmbUserIDFilterQV.Items.Add(vstrSlsmId)
                    cmbSupervIDFilterQV.Items.Add(vstrSlsmId)
                    cmbUserIDFilterQO.Items.Add(vstrSlsmId)
                Else
                    vstrSlsmn = ""
                    vstrSlsmId = ""
                    Continue While
                End If
            End While

            ' Only the locally created connection is closed. The caller's connection is left in
            ' whatever state it had.
            vrgSqlDataReader.Close()

            rgStrConexion.Close()
        Catch ex As Exception
            rgStrConexion.Close()
            MessageBox.Show("Error: Llenando combos :" & ex.Message)
        End Try
    End Sub


    ''' <summary>
    ''' Reloads the three queue combos over ODBC from the MnuNm column. The command is chosen the
    ''' same way as in FillComboSqlSpUsersInfLocal, and the default call again uses psqlTable with
    ''' order "id".
    ''' </summary>
    Public Sub FillComboSqlSpQueueInfLocal(ByVal pSqlQuery As String, ByVal psqlType As Integer, ByVal psqlTable As String,
                                               ByVal rgStrConexion As Odbc.OdbcConnection, Optional ByVal pImgType As Integer = 0)
        Dim vblnInfClasif As Boolean = False
        Dim vcmd As OdbcCommand
        Dim vrgSqlDataReader As OdbcDataReader
        Dim vstrInfClasif As String

        Dim vintCnt As Integer = 0
        Dim vintCnt2 As Integer
        Dim vstrSlsmn As String
        Dim vstrSlsmId As String

        Dim vstrTemp As String = ""
        Dim vstrArticulo As String
        Dim vstrTemp2 As String = ""
        vstrInfClasif = ""
        vstrArticulo = ""
        vintCnt2 = 0
        vstrSlsmn = ""
        vstrSlsmId = ""

        Dim vstrSqlQuery As String = ""

        ' Clearing first means a failed query leaves the queue combos empty.
        cmbQueueList.Items.Clear()
        cmbQueueStatistics.Items.Clear()
        cmbQueueQV.Items.Clear()

        If psqlType = 1 Then
            vcmd = New OdbcCommand(pSqlQuery, rgStrConexion)
            vcmd.CommandType = CommandType.Text
        Else
            If pSqlQuery.Trim = "" Then
                vstrSqlQuery = "{call spGetSQLTablesDetails (?,?)}"
                vcmd = New OdbcCommand(vstrSqlQuery, rgStrConexion)
            Else
                vcmd = New OdbcCommand(pSqlQuery, rgStrConexion)
            End If
            vcmd.CommandType = CommandType.StoredProcedure
        End If

        ' Parameters are bound only when the default spGetSQLTablesDetails call is used.
        If Not (psqlType = 1) And pSqlQuery.Trim = "" Then
            Try
                Dim pmtName As OdbcParameter = vcmd.Parameters.Add("@tblName", OdbcType.NVarChar, 128)
                pmtName.Value = psqlTable.Trim
                pmtName = vcmd.Parameters.Add("@tblOrder", OdbcType.NVarChar, 100)
                pmtName.Value = "id"
            Catch ex As Exception
                vcmd.Dispose()
                sqlConnEvviTixOdbcUpdate15.Close()
                Exit Sub
            End Try
        End If
        Try
            ' The connection must be closed on entry; both exit paths close it again.
            rgStrConexion.Open()

            vrgSqlDataReader = vcmd.ExecuteReader

            While vrgSqlDataReader.Read
                ' Rows with an empty or null MnuNm are skipped. Every other row is added to all
                ' three combos in read order, duplicates included.
                If Not String.IsNullOrEmpty(vrgSqlDataReader("MnuNm").ToString) Then
                    '-- 
                    If Not String.IsNullOrEmpty(vrgSqlDataReader("MnuNm").ToString) Then
                        vstrSlsmn = vrgSqlDataReader("MnuNm").ToString.Trim
                    Else
                        vstrSlsmn = ""
                    End If
                    '--
                    cmbQueueList.Items.Add(vstrSlsmn)
                    cmbQueueStatistics.Items.Add(vstrSlsmn)
                    cmbQueueQV.Items.Add(vstrSlsmn)
                Else
                    vstrSlsmn = ""
                    vstrSlsmId = ""
                    Continue While
                End If
            End While

            ' On a mid-read exception, the combos keep the queues read before the failure.
            vrgSqlDataReader.Close()

            rgStrConexion.Close()
        Catch ex As Exception
            rgStrConexion.Close()
            MessageBox.Show("Error: Llenando combos :" & ex.Message)
        End Try
    End Sub


    ''' <summary>
    ''' OLE DB counterpart of the queue loader. It ignores psqlType and always runs pSqlQuery as
    ''' text on a new connection built from gStrConnectionStringDB1.
    ''' </summary>
    Public Sub FillComboSqlOledbQueueInfLocal(ByVal pSqlQuery As String, ByVal psqlType As Integer,
                                               ByVal rgStrConexion As OleDbConnection, Optional ByVal pImgType As Integer = 0)
        Dim vblnInfClasif As Boolean = False
        Dim vcmd As OleDbCommand
        Dim vrgSqlDataReader As OleDbDataReader
        Dim vstrInfClasif As String

        Dim vintCnt As Integer = 0
        Dim vintCnt2 As Integer
        Dim vstrSlsmn As String
        Dim vstrSlsmId As String

        Dim vstrTemp As String = ""
        Dim vstrArticulo As String
        Dim vstrTemp2 As String = ""
        vstrInfClasif = ""
        vstrArticulo = ""
        vintCnt2 = 0
        vstrSlsmn = ""
        vstrSlsmId = ""

        cmbQueueList.Items.Clear()
        cmbQueueStatistics.Items.Clear()
        cmbQueueQV.Items.Clear()

        Try
            ' The new connection replaces the passed one only inside this method. If its
            ' construction throws, the command falls back to the caller's connection.
            rgStrConexion = New OleDbConnection(gStrConnectionStringDB1)
        Catch ex As Exception
        End Try
        vcmd = New OleDbCommand(pSqlQuery, rgStrConexion)
        vcmd.CommandType = CommandType.Text

        Try
            rgStrConexion.Open()

            vrgSqlDataReader = vcmd.ExecuteReader

            While vrgSqlDataReader.Read
                ' Same MnuNm filter as the ODBC loader, so both paths give the three combos
                ' identical contents for the same data.
                If Not String.IsNullOrEmpty(vrgSqlDataReader("MnuNm").ToString) Then
                    '-- 
                    If Not String.IsNullOrEmpty(vrgSqlDataReader("MnuNm").ToString) Then
                        vstrSlsmn = vrgSqlDataReader("MnuNm").ToString.Trim
                    Else
                        vstrSlsmn = ""
                    End If
                    '--
                    cmbQueueList.Items.Add(vstrSlsmn)
                    cmbQueueStatistics.Items.Add(vstrSlsmn)
                    cmbQueueQV.Items.Add(vstrSlsmn)
                    '--
                Else
                    vstrSlsmn = ""
                    vstrSlsmId = ""
                    Continue While
                End If
            End While

            vrgSqlDataReader.Close()

            rgStrConexion.Close()
        Catch ex As Exception
            rgStrConexion.Close()
            MessageBox.Show("Error: Llenando combos :" & ex.Message)
        End Try
    End Sub

    Private Sub dgrdListQueueTime_CellContentClick_1(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgrdListQueueTime.CellContentClick

    End Sub

    ''' <summary>
    ''' Starts a copy drag of the row at fromIndex once the left button is held and the pointer
    ''' leaves dragRect. No drag starts while dragRect is Rectangle.Empty.
    ''' </summary>
    Private Sub dgrdListQueueTime_MouseMove(sender As System.Object, e As System.Windows.Forms.MouseEventArgs) Handles dgrdListQueueTime.MouseMove

        Try
            ' The bit test accepts the left button even when other buttons are held at the same
            ' time.
            If (e.Button And MouseButtons.Left) = MouseButtons.Left Then

                If Me.dragRect <> Rectangle.Empty AndAlso Not Me.dragRect.Contains(e.X, e.Y) Then
                    ' The DataGridViewRow object itself is the drag payload; the drop handler
                    ' reads it back by type.
                    Me.dgrdListQueueTime.DoDragDrop(Me.dgrdListQueueTime.Rows(fromIndex),
                      DragDropEffects.Copy)
                End If

            End If

        Catch ex As Exception

        End Try

    End Sub

    ''' <summary>
    ''' A click on cell content runs the same logic as a double-click on the grid.
    ''' </summary>
    Private Sub dgrdListCallStatus_CellContentClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgrdListCallStatus.CellContentClick
        Call dgrdListCallStatus_DoubleClick(sender, e)
    End Sub

    ''' <summary>
    ''' Records a forwarded call when a queue row is dropped onto a call status row. The customer
    ''' name comes from cell 0 of the dragged row, and the phone and PBX numbers come from cells 4
    ''' and 5 of the target row. A drop outside any row gives RowIndex -1, and a null cell value
    ''' makes ToString throw. Either way the empty Catch swallows the exception and nothing is
    ''' recorded.
    ''' </summary>
    Private Sub dgrdListCallStatus_DragDrop(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles dgrdListCallStatus.DragDrop
        Try
            ' DragEventArgs gives screen coordinates, which must be converted to grid client
            ' coordinates before the hit test.
            Dim p As Point = dgrdListCallStatus.PointToClient(New Point(e.X, e.Y))
            ' dragIndex is a form field, so it keeps the last drop target after this handler
            ' returns.
            dragIndex = dgrdListCallStatus.HitTest(p.X, p.Y).RowIndex
            If e.Effect = DragDropEffects.Copy Then
                Dim insertIndex As Integer = dragIndex
                ' If the payload is not a DataGridViewRow, GetData returns Nothing, the Cells
                ' access below throws, and the drop is ignored.
                Dim rowToMove As DataGridViewRow =
                  CType(e.Data.GetData(GetType(DataGridViewRow)), DataGridViewRow)
                '***************
                Dim vStrCustomerName As String = ""
                Dim vStrCustomerPhone As String = ""
                Dim varStrTransferPbxNumber As String = ""

                If Not rowToMove.Cells(0).Value.ToString.Trim = "" Then
                    vStrCustomerName = rowToMove.Cells(0).Value.ToString.Trim
                End If
                If Not dgrdListCallStatus.Rows(insertIndex).Cells(4).Value.ToString.Trim = "" Then
                    vStrCustomerPhone = dgrdListCallStatus.Rows(insertIndex).Cells(4).Value.ToString.Trim
                End If
                If Not dgrdListCallStatus.Rows(insertIndex).Cells(5).Value.ToString.Trim = "" Then
                    varStrTransferPbxNumber = dgrdListCallStatus.Rows(insertIndex).Cells(5).Value.ToString.Trim
                End If

                ' InsertCustomerCallForwarded is called only when all three values are non-blank,
                ' always with 1 as the last argument. The grid's Tag is then cleared.
                If Not vStrCustomerName.Trim = "" And Not vStrCustomerPhone.Trim = "" And Not varStrTransferPbxNumber.Trim = "" Then

                    InsertCustomerCallForwarded(vStrCustomerName.Trim,
                                                vStrCustomerPhone.Trim,
                                                varStrTransferPbxNumber.Trim,
                                                1)
                    dgrdListCallStatus.Tag = ""
                End If
                '****************
            End If
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Any dragged data is accepted as Copy, so the drop handler's Copy check always passes and the
    ''' payload type is checked there instead.
    ''' </summary>
    Private Sub dgrdListCallStatus_DragEnter(ByVal sender As Object, ByVal e As System.Windows.Forms.DragEventArgs) Handles dgrdListCallStatus.DragEnter
        e.Effect = DragDropEffects.Copy
    End Sub

End Class
