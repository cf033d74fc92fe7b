' Stores a customer's birthday (month and day) the first time a phone and name pair is seen with
' that date, and polls shared flags on a timer to act on results that other parts of the form
' publish. UpdateCustomerDoB picks a path by database type: ODBC stored procedures on one path,
' OleDb SQL text on the other. On both paths a lookup on phone, name, month and day decides
' whether a row is inserted. TimerQuery_Tick reads flags and values set elsewhere in the shared
' form state, clears each flag before acting, and stops the timer after some of them. The
' remaining handlers hide panels or clear the customer fields.
Imports System
Imports System.Data
Imports System.Data.Odbc
Imports System.Data.SqlClient
Imports System.Math
Imports System.Runtime.InteropServices
Imports AxVAXSIPUSERAGENTOCXLib
Imports NAudio.Wave
Imports System.Web.Script.Serialization
Imports MySql.Data
Imports MySql.Data.MySqlClient
Partial Public Class frmLanneRo
    Inherits System.Windows.Forms.Form
    'Sales Type Definitions

    Friend WithEvents txtUserdefined6 As System.Windows.Forms.TextBox
    ''' <summary>
    ''' Declared WithEvents so that the Handles TimerQuery.Tick clause below can attach
    ''' TimerQuery_Tick.
    ''' </summary>
    Friend WithEvents TimerQuery As System.Windows.Forms.Timer

#Region "Administration of Birthday And Customer Phones viewing"


    ''' <summary>
    ''' Looks up a birthday row for the customer in txtPhoneClient and txtClientName with the month
    ''' and day from dtpDateCustomer1, and inserts one only when the lookup finds no row. intExtMode
    ''' is appended to every error message and records how far the method got: 443 once the ODBC
    ''' path starts, 4 after a reader ran, 9 when a matching row was found.
    ''' </summary>
    Sub UpdateCustomerDoB()
        Dim intExtMode As Integer = 0
        Dim boolNeedToInsertRecord As Boolean = False
        Dim intMonth As Integer = 0
        Dim intday As Integer = 0
        Dim SqlColumns As String = ""
        Dim SqlValues As String = ""
        Dim gStrSpName As String = ""
        Dim gStrsqlSentence As String = ""
        ' The dates are compared as yyyyMMdd strings, so a picker left on today's date, whatever
        ' its time part, saves nothing.
        If dtpDateCustomer1.Value.ToString("yyyyMMdd") <> Now.ToString("yyyyMMdd") Then
            intExtMode = 0
            boolNeedToInsertRecord = False
            intMonth = 0
            intday = 0
            SqlColumns = ""
            SqlValues = ""
            gStrSpName = ""
            gStrsqlSentence = ""
            ' Only the month and day are kept; the year from the picker is not used.
            intMonth = dtpDateCustomer1.Value.Month
            intday = dtpDateCustomer1.Value.Day
            Try
                Try
                    ' A value of 1 selects the ODBC stored-procedure path; any other value selects
                    ' OleDb with SQL text on gStrConnectionStringDB1.
                    If m_gvintWorkingDatabaseType_SQLServer_Access = 1 Then
                        intExtMode = 443
                        gStrSpName = "{call spGetSQLTablesQueryHappyBirddtCtDobG10111R2 (?,?,?,?)}"
                        Dim sqlSpSpGetSQLTablesQueryHappyBirddt_Ct_DobR2 As New OdbcCommand(gStrSpName, sqlConncnConEvviTix)
                        sqlSpSpGetSQLTablesQueryHappyBirddt_Ct_DobR2.CommandType = CommandType.StoredProcedure
                        Try
                            ' ODBC binds the ? markers by position, so these four parameters must
                            ' stay in the same order as in the call text: phone, name, month, day.
                            sqlSpSpGetSQLTablesQueryHappyBirddt_Ct_DobR2.Parameters.Add("@ph", Odbc.OdbcType.NVarChar, 20).Value = txtPhoneClient.Text.Trim
                            sqlSpSpGetSQLTablesQueryHappyBirddt_Ct_DobR2.Parameters.Add("@nm", Odbc.OdbcType.NVarChar, 80).Value = txtClientName.Text.Trim
                            sqlSpSpGetSQLTablesQueryHappyBirddt_Ct_DobR2.Parameters.Add("@mm", Odbc.OdbcType.Int).Value = intMonth
                            sqlSpSpGetSQLTablesQueryHappyBirddt_Ct_DobR2.Parameters.Add("@dd", Odbc.OdbcType.Int).Value = intday
                        Catch ex As Exception
                            sqlSpSpGetSQLTablesQueryHappyBirddt_Ct_DobR2.Dispose()
                            MsgBox("Error #2101010, " & Err.Description & _
                                ".Please contact your system manager. " & CStr(intExtMode), vbOKOnly)
                        End Try
                        Try
                            sqlConncnConEvviTix.Open()
                            Dim oDr_SpGetSQLTablesQueryHappyBirddt_Ct_DobG10111R2 As Odbc.OdbcDataReader
                            oDr_SpGetSQLTablesQueryHappyBirddt_Ct_DobG10111R2 = sqlSpSpGetSQLTablesQueryHappyBirddt_Ct_DobR2.ExecuteReader()
                            intExtMode = 4
                            ' Whether a row exists is all that is checked; none of the row's
                            ' contents are read.
                            If oDr_SpGetSQLTablesQueryHappyBirddt_Ct_DobG10111R2.HasRows = True Then
                                intExtMode = 9
                                boolNeedToInsertRecord = False
                            Else
                                boolNeedToInsertRecord = True
                            End If
                            sqlConncnConEvviTix.Close()
                        Catch ex As Exception
                            sqlConncnConEvviTix.Close()
                            MsgBox("Error #2101011, " & Err.Description & _
                                ".Please contact your system manager. " & CStr(intExtMode), vbOKOnly)
                        End Try
                        ' The insert runs on sqlConncnConCallCenterDEx, a different connection
                        ' from the lookup's.
                        If boolNeedToInsertRecord Then
                            gStrsqlSentence = "{call SpInsertCustmrDobInf (?,?,?,?,?)}"
                            Dim sqlSpInsertCustmrDobSpCs As New OdbcCommand(gStrsqlSentence, sqlConncnConCallCenterDEx)
                            sqlSpInsertCustmrDobSpCs.CommandType = CommandType.StoredProcedure
                            ' The dob parameter gets today's date as yyyyMMdd, and that value is
                            ' also kept in the shared m_gvstrTodayDate field. The month and day
                            ' parameters come from the picker.
                            m_gvstrTodayDate = Now.ToString("yyyyMMdd")
                            Try
                                sqlSpInsertCustmrDobSpCs.Parameters.Add("@pph", Odbc.OdbcType.NVarChar, 30).Value = txtPhoneClient.Text.Trim
                                sqlSpInsertCustmrDobSpCs.Parameters.Add("@pnm", Odbc.OdbcType.NVarChar, 80).Value = txtClientName.Text.Trim
                                sqlSpInsertCustmrDobSpCs.Parameters.Add("@pdob", Odbc.OdbcType.NVarChar, 8).Value = m_gvstrTodayDate
                                sqlSpInsertCustmrDobSpCs.Parameters.Add("@pmm", Odbc.OdbcType.Int).Value = intMonth
                                ' As with the lookup, ODBC binds these parameters by position, so
                                ' their order (phone, name, dob, month, day) must match the
                                ' procedure. Their names are not used to bind them.
                                sqlSpInsertCustmrDobSpCs.Parameters.Add("pdd", Odbc.OdbcType.Int).Value = intday
                            Catch ex As Exception
                                sqlSpInsertCustmrDobSpCs.Dispose()
                                MsgBox("Error #2101012, " & Err.Description & _
                                    ".Please contact your system manager. " & CStr(intExtMode), vbOKOnly)
                            End Try
                            Try
                                sqlConncnConCallCenterDEx.Open()
                                sqlSpInsertCustmrDobSpCs.ExecuteNonQuery()
                                sqlConncnConCallCenterDEx.Close()
                            Catch ex As Exception
                                sqlConncnConCallCenterDEx.Close()
                                MsgBox("Error #2101013, " & Err.Description & _
                                    ".Please contact your system manager. " & CStr(intExtMode), vbOKOnly)
                            End Try
                        End If
                    Else
                        ' Phone and name are passed as parameters, and the month and day integers
                        ' are written into the SQL text. For example, March 14 adds "and mm = 3
                        ' and dd = 14".
                        sqlString = "select * from dtCtDobG10111 where ph = ?" & _
                        " and nm = ?" & _
                        " and mm = " & CStr(intMonth) & _
                        " and dd = " & CStr(intday)
                        Try
                            OledbConnEvviTix1 = New System.Data.OleDb.OleDbConnection(gStrConnectionStringDB1)
                        Catch ex As Exception
                            MsgBox("Error #2101014, " & Err.Description & _
                                ".Please contact your system manager. " & CStr(intExtMode), vbOKOnly)
                        End Try
                        Dim sqlComm As System.Data.OleDb.OleDbCommand = New System.Data.OleDb.OleDbCommand(sqlString, OledbConnEvviTix1)
                        ' OleDb binds ? markers by position, so the phone parameter must be added
                        ' before the name parameter.
                        sqlComm.Parameters.AddWithValue("@ph", txtPhoneClient.Text.Trim)
                        sqlComm.Parameters.AddWithValue("@nm", txtClientName.Text.Trim)
                        sqlComm.CommandType = CommandType.Text
                        Try
                            OledbConnEvviTix1.Open()
                            Dim oDrphm2dtCtDobG10111R2 As System.Data.OleDb.OleDbDataReader
                            oDrphm2dtCtDobG10111R2 = sqlComm.ExecuteReader()
                            intExtMode = 4
                            If oDrphm2dtCtDobG10111R2.HasRows = True Then
                                boolNeedToInsertRecord = False
                            Else
                                boolNeedToInsertRecord = True
                            End If
                            OledbConnEvviTix1.Close()
                            oDrphm2dtCtDobG10111R2.Close()
                        Catch ex As Exception
                            OledbConnEvviTix1.Close()
                            MsgBox("Error #2101015, " & Err.Description & _
                                ".Please contact your system manager. " & CStr(intExtMode), vbOKOnly)
                        End Try
                        ' Each column and value is added with a leading comma, and the first comma
                        ' is cut off afterwards.
                        If boolNeedToInsertRecord = True Then
                            SqlColumns = SqlColumns & ",ph"
                            SqlValues = SqlValues & ",?"
                            SqlColumns = SqlColumns & ",nm"
                            SqlValues = SqlValues & ",?"
                            SqlColumns = SqlColumns & ",dob"
                            ' The dob value is whatever the shared m_gvstrTodayDate field holds at
                            ' this moment. It is written into the SQL text without quotes.
                            SqlValues = SqlValues & "," & m_gvstrTodayDate
                            SqlColumns = SqlColumns & ",mm"
                            SqlValues = SqlValues & "," & CStr(intMonth)
                            SqlColumns = SqlColumns & ",dd"
                            SqlValues = SqlValues & "," & CStr(intday)
                            ' For example, ",ph,nm,dob,mm,dd" starts with a comma, so Right(text,
                            ' length - 1) leaves "ph,nm,dob,mm,dd". The values list ",?,?,…" is
                            ' trimmed the same way.
                            If Strings.Left(SqlColumns.Trim, 1) = "," Then
                                SqlColumns = Strings.Right(SqlColumns.Trim, SqlColumns.Length - 1)
                            End If
                            If Strings.Left(SqlValues.Trim, 1) = "," Then
                                SqlValues = Strings.Right(SqlValues.Trim, SqlValues.Length - 1)
                            End If
                            sqlString = "Insert into dtCtDobG10111 ( " & SqlColumns & " )  values (" & SqlValues & ")"
                            Try
                                OledbConnEvviTix3 = New System.Data.OleDb.OleDbConnection(gStrConnectionStringDB1)
                            Catch ex As Exception
                                MsgBox("Error #2101016, " & Err.Description & _
                                    ".Please contact your system manager. " & CStr(intExtMode), vbOKOnly)
                            End Try
                            Dim sqlComm2 As System.Data.OleDb.OleDbCommand = New System.Data.OleDb.OleDbCommand(sqlString, OledbConnEvviTix3)
                            ' The order of these parameters matches the two ? markers, which are
                            ' the first two entries in SqlValues.
                            sqlComm2.Parameters.AddWithValue("@ph", Trim(txtPhoneClient.Text))
                            sqlComm2.Parameters.AddWithValue("@nm", Trim(txtClientName.Text))
                            sqlComm2.CommandType = CommandType.Text
                            Try
                                OledbConnEvviTix3.Open()
                                sqlComm2.ExecuteNonQuery()
                                OledbConnEvviTix3.Close()
                            Catch ex As Exception
                                OledbConnEvviTix3.Close()
                                MsgBox("Error #2101017, " & Err.Description & _
                                    ".Please contact your system manager. " & CStr(intExtMode), vbOKOnly)
                            End Try
                        End If
                    End If
                Catch ex As Exception
                    ' Errors that escape the inner blocks are appended to Logfile.txt in the
                    ' current working directory before the message is shown.
                    UpdateLog("Error #2101018 " & Err.Description, CurDir.Trim & "\Logfile.txt")
                    MsgBox("Error #2101018, " & Err.Description & _
                        ".Please contact your system manager. " & CStr(intExtMode), vbOKOnly)
                End Try
            Catch ex As Exception
                ' The outer handler logs under its own error number, so it can be told apart from
                ' the inner handler in the log.
                UpdateLog("Error #2101019 " & Err.Description, CurDir.Trim & "\Logfile.txt")
                MsgBox("Error #2101019, " & Err.Description & _
                        ".Please contact your system manager. " & CStr(intExtMode), vbOKOnly)
            End Try
        End If
    End Sub

    Private Sub btnCloseBird_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCloseBird.Click
        tlpBirdday.Visible = False
    End Sub

    ''' <summary>
    ''' Blanks the customer text fields and puts back the default "Person" picture. Errors are
    ''' ignored, so a missing resource leaves the fields cleared and the old picture in place.
    ''' </summary>
    Public Sub Clearcustomerfields()
        Try
            txtPhoneClient.Text = ""
            txtNote.Text = ""
            txtClientName.Text = ""
            txtResidentialPhone.Text = ""
            txtWorkPhone.Text = ""
            txtOfficePhone.Text = ""
            txtMobilePhone.Text = ""
            txtUserdefined1.Text = ""
            txtUserdefined2.Text = ""
            txtUserdefined3.Text = ""
            txtUserdefined4.Text = ""
            txtUserdefined5.Text = ""
            txtUserdefined6.Text = ""
            Try
                pictContactImg.Image = My.Resources.Resources.ResourceManager.GetObject("Person")
                pictContactImg.Refresh()
            Catch ex As Exception

            End Try
        Catch ex As Exception
        End Try
    End Sub

    Private Sub btnCloseContactPhone_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCloseContactPhone.Click
        tlpContactPhone.Visible = False
    End Sub

    Private Sub txtPhoneClient_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
    End Sub

#End Region

    ''' <summary>
    ''' Each tick checks the flags that other code sets after a lookup, and clears each flag before
    ''' doing the work. This way a result is handled once, on the form's thread. intExtMode becomes
    ''' 1 when company IDs are enabled and is passed only to EditOrderPizza.
    ''' </summary>
    Private Sub TimerQuery_Tick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TimerQuery.Tick
        Dim cn As New ClassDataControles
        Dim intExtMode As Integer = 0
        If m_vboolEnabledCompanyID Then
            intExtMode = 1
        End If
        ' Stops the timer and loads the client chosen by name. An empty selected name still clears
        ' the flag and stops the timer.
        If vboolExecutingQueryReturnClient = True Then
            vboolExecutingQueryReturnClient = False
            TimerQuery.Enabled = False
            If m_gvstrcustomernameselected.Trim <> "" Then
                FindClientDataFields(m_gvstrcustomernameselected.Trim)
            End If
        End If
        If vboolExecutingQueryReturnAdressID = True Then
            vboolExecutingQueryReturnAdressID = False
            TimerQuery.Enabled = False
            If m_gvstrcustomerAddressIDselected.Trim <> "" Then

                ' The selected address ID is turned into a combo index. The address is then loaded
                ' from the combo's text by "IdAddr". If no ID was chosen, the selected phone is
                ' used to look up the address.
                cmbIdAddress.SelectedIndex = cn.BuscarIndiceCombo(cmbIdAddress, m_gvstrcustomerAddressIDselected.Trim)
                SelectCustomerAdress("IdAddr", cmbIdAddress.Text.Trim, "", "", 0, True)
            Else
                If m_gvstrcustomerAddressIDPhoneselected.Trim <> "" Then

                    SelectCustomerAdressByPhone(m_gvstrcustomerAddressIDPhoneselected.Trim)
                End If
            End If
        End If
        If vboolExecutingQueryReturnProfileName = True Then

            vboolExecutingQueryReturnProfileName = False
            TimerQuery.Enabled = False
            txtClientName.Text = m_gvstrcustomerProfilenameselected.Trim

            ' A token is shown only when all three settings match: online interface 4, web
            ' integration enabled, and web interface 9.
            If m_gvintPOSOnlineInterfaceInUse = 4 And m_vboolPolicyEnabledSubPosOptionWebIntegreation And m_gvintPolicyWebIPOSOnlineInterfaceInUse = 9 Then
                DisplayTokenNumberBluePayByPhoneAndName(txtPhoneClient.Text.Trim, txtClientName.Text.Trim, sqlConnEvviTixOdbcUpdate19_4)
            End If
        End If
        ' This branch does not stop the timer. It copies the found sales type into the label and
        ' the selection fields.
        If vboolExecutingQueryReturnSalesType = True Then
            vboolExecutingQueryReturnSalesType = False
            lblSalesNcfTypePixel.Text = strVarFindSalesType
            vintSelectedSalesTypeNum = intVarFindSalesType
            vintSelectedSalesTypeGroup = strVarSalesTypeGroup
            ' A non-empty company RNC marks the next item as a comment.
            ' m_gvstrPixelRNCCommentCode, when set, replaces the ID that FindItemCommentInfo
            ' returned.
            If txtCustomerProfileInf57CmpnyRnc.Text.Trim <> "" Then
                vstrItemCommentid = FindItemCommentInfo()
                If m_gvstrPixelRNCCommentCode.Trim <> "" Then
                    vstrItemCommentid = m_gvstrPixelRNCCommentCode.Trim
                End If
                vboolItemisComment = True
            End If
            If vboolItemisComment = True Then
                vboolItemisComment = False
                ' Interface 1 with an NCF comment code gives NCF type text. Interfaces 1 to 4
                ' otherwise give RNC text, so interface 1 without that code also gets RNC text.
                ' Any other interface leaves the text unchanged.
                If m_gvintPOSOnlineInterfaceInUse = 1 And m_gvstrPixelNCFTypeCommentCode.Trim <> "" Then
                    vstrItemCommentText = "Ncf Type: " & (lblSalesNcfTypePixel.Text.Trim)
                ElseIf m_gvintPOSOnlineInterfaceInUse = 1 Or _
                    m_gvintPOSOnlineInterfaceInUse = 2 Or _
                    m_gvintPOSOnlineInterfaceInUse = 3 Or _
                    m_gvintPOSOnlineInterfaceInUse = 4 Then
                    vstrItemCommentText = ("Rnc " & txtCustomerProfileInf57CmpnyRnc.Text.Trim)
                End If

                vstrItemCommentid = ""
            End If

        End If

        If vboolExecutingChangeInSIPAccount = True Then
            vboolExecutingChangeInSIPAccount = False
            ' The accounts cached at start are dropped, so the account just saved is read again.
            If Not dtSpSrvr92101SIPServerAccount_DT Is Nothing Then dtSpSrvr92101SIPServerAccount_DT.Clear()
            'set up line status
            fnFindDefaultSipServerAccount()
            ' After the default account is reloaded, the user, proxy, extension and auth labels
            ' are refreshed from the fields it sets.
            lblUserInf.Text = "User : " & varUserNameLoginDialer.ToLower.Trim
            lblProxyInf.Text = vstrSipServerAccountSelected.Trim & " : " & vstrVoIpSIPProxyServer.Trim
            lblExtension.Text = vstrVoIpSipLoginUserId.Trim
            tstSipStatus.Text = "Auth : " & vstrVoIpSipAuthorizedUserId.Trim

            ' The line is reset and the station is reported as "Off line" to both the station
            ' monitor and its statistics.
            mnuResetLine()
            SetOffOnLineCallStationMon(True, "Off line", varSalesmanName, varStationOnSales)
            SetOffOnLineCallStationMonStatistic(True, "Off line", varSalesmanName, varStationOnSales)
        End If

        ' Counts ticks. On the 900th tick the count goes back to 0 and the promo screen items are
        ' refreshed, so the refresh interval is 900 times the timer interval. Errors from the
        ' refresh are ignored.
        m_vintDisplayHourPromoScreenItemsCount += 1
        If m_vintDisplayHourPromoScreenItemsCount >= 900 Then
            m_vintDisplayHourPromoScreenItemsCount = 0
            Try
                AddDisplayHourPromoScreenItems(m_vboolEnabledCompanyID, vintSelectedCallCpnyID)
            Catch ex As Exception

            End Try
        End If
        ' The finding flag is cleared on every tick where it is set, even when no order was
        ' selected. An order is opened for editing only when the selected flag is also set and an
        ' order number is present.
        If m_gvboolFindingOrderCopyFromCustomerHistory = True Then
            m_gvboolFindingOrderCopyFromCustomerHistory = False

            If m_gvboolSelectedOrderCopyFromCustomerHistory = True Then
                m_gvboolSelectedOrderCopyFromCustomerHistory = False
                TimerQuery.Enabled = False
                If m_gvstrSelectedOrderNoFromCustomerHistory.Trim <> "" Then
                    EditOrderPizza(m_gvstrSelectedOrderNoFromCustomerHistory.Trim, intExtMode, vintSelectedCallCpnyID)
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Hides the extra-fields panel.
    ''' </summary>
    Private Sub btnMoreFields_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnMoreFields.Click
        tpMoreFields.Visible = False
    End Sub
End Class
