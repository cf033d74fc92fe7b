' Loads one company's configuration rows from the database into shared EvviTixVariables settings
' and this form's fields, and drives the panel where the operator picks that company. Three search
' buttons show the selection panel. Choosing a name in one combo moves a parallel ID combo to the
' same index, and the Ok button parses that ID and calls the loader. The loader reads either
' through ODBC and a stored procedure or through OleDb and a text query, depending on a shared
' database-type flag, and each row overwrites the values of the row before it. After the read, a
' store menu filter can replace the default product ID with a branch combo's value.
Imports System.IO.Ports
Imports System.Data.SqlClient
Imports AxVAXSIPUSERAGENTOCXLib
Imports Microsoft.DirectX.AudioVideoPlayback
Imports System.Data.OleDb
Imports System.Drawing.Printing

Partial Public Class frmLanneRo
    Inherits System.Windows.Forms.Form

    'added new to control max len of dlvry fields
    'End new

    ''' <summary>
    ''' Loads the settings row(s) for pCpnyID into the shared EvviTixVariables values and this form's
    ''' fields. Every error is swallowed, so a failed or empty read leaves all earlier values in
    ''' place and the method still returns normally.
    ''' </summary>
    Public Sub FindCompanyInfoByCpnyID(ByVal pCpnyID As Integer)
        ' Only the OleDb branch uses this query text; the ODBC branch uses xSQLSelect with a bound
        ' parameter instead.
        Dim xsqlstring As String = ""
        Dim xSQLSelect As String = ""
        Try
            ' A flag value of 1 selects the ODBC stored-procedure path, and any other value
            ' selects the OleDb text query below. The two paths read different sets of columns.
            If (EvviTixVariables.m_gvintWorkingDatabaseType_SQLServer_Access = 1) Then
                xSQLSelect = "{call spGetSQLTabledtLCfgQu70215src3(?)}"
                ' The command runs on a module-level connection that other code also uses. It must
                ' be closed on entry, because Open on an already open connection throws, and that
                ' lands in the catch further down.
                Dim Comd2KForeign As New Odbc.OdbcCommand(xSQLSelect, ModuloConexion.sqlConncnConEvviTixStart2)
                Comd2KForeign.CommandType = CommandType.StoredProcedure

                ' If binding the company ID fails, the error is dropped here and the call still
                ' runs.
                Try
                    Comd2KForeign.Parameters.Add("@CpnyID", Odbc.OdbcType.Int).Value = pCpnyID

                Catch ex As Exception

                End Try
                Dim dReader2 As Odbc.OdbcDataReader
                Try
                    ModuloConexion.sqlConncnConEvviTixStart2.Open()
                    dReader2 = Comd2KForeign.ExecuteReader()

                    ' With no rows, no shared value is touched, but the MaxLength block after this
                    ' try still runs with whatever lengths the fields already hold.
                    If dReader2.HasRows Then
                        Do While dReader2.Read()

                            ' A database NULL gives "" from ToString, so this test treats NULL and
                            ' empty text alike. The raw value is then converted implicitly to the
                            ' target's type, and a value that cannot convert throws. That throw
                            ' ends the loop in the catch, leaving the later fields of the row
                            ' unchanged.
                            If (Not String.IsNullOrEmpty(dReader2.Item("SttnNo").ToString())) Then
                                EvviTixVariables.m_gvintCompanyDefaultStationnNo = dReader2.Item("SttnNo")
                            Else
                                EvviTixVariables.m_gvintCompanyDefaultStationnNo = 0

                            End If
                            If (Not String.IsNullOrEmpty(dReader2.Item("mnuGrp").ToString())) Then
                                EvviTixVariables.m_gvstrCompanyDefaultMenuID = dReader2.Item("mnuGrp")

                            Else
                                EvviTixVariables.m_gvstrCompanyDefaultMenuID = ""

                            End If
                            If (Not String.IsNullOrEmpty(dReader2.Item("PrdID").ToString())) Then
                                EvviTixVariables.m_gvstrCompanyDefaultProdID = dReader2.Item("PrdID")
                            Else
                                EvviTixVariables.m_gvstrCompanyDefaultProdID = ""
                            End If

                            If (Not String.IsNullOrEmpty(dReader2.Item("DsnNm").ToString())) Then
                                EvviTixVariables.m_gvSTRCompanyDBCloudDatabase_SQLServer_DSNname = dReader2.Item("DsnNm").ToString().Trim()
                            Else
                                EvviTixVariables.m_gvSTRCompanyDBCloudDatabase_SQLServer_DSNname = ""

                            End If
                            If (Not String.IsNullOrEmpty(dReader2.Item("DsnUsr").ToString())) Then
                                EvviTixVariables.m_gvSTRCompanyDBCloudDatabase_SQLServer_DSNuid = dReader2.Item("DsnUsr").ToString().Trim()
                            Else
                                EvviTixVariables.m_gvSTRCompanyDBCloudDatabase_SQLServer_DSNuid = ""

                            End If
                            If (Not String.IsNullOrEmpty(dReader2.Item("DsnPwd").ToString())) Then
                                EvviTixVariables.m_gvSTRCompanyDBCloudDatabase_SQLServer_DSNpwd = dReader2.Item("DsnPwd").ToString().Trim()
                            Else
                                EvviTixVariables.m_gvSTRCompanyDBCloudDatabase_SQLServer_DSNpwd = ""

                            End If
                            If (Not String.IsNullOrEmpty(dReader2.Item("WlcmMsg").ToString())) Then
                                EvviTixVariables.m_gvstrCompanyDefaultWelcomeMsg = dReader2.Item("WlcmMsg").ToString().Trim()
                            Else
                                EvviTixVariables.m_gvstrCompanyDefaultWelcomeMsg = ""

                            End If
                            ' Company name has its own Try, so an error reading this column, such
                            ' as a missing column, only blanks the name and lets the rest of the
                            ' row load.
                            Try
                                If (Not String.IsNullOrEmpty(dReader2.Item("CpnyNm").ToString())) Then
                                    EvviTixVariables.m_gvstrCompanyDefaultCompanyName = dReader2.Item("CpnyNm").ToString().Trim()
                                Else
                                    EvviTixVariables.m_gvstrCompanyDefaultCompanyName = ""

                                End If

                            Catch ex As Exception
                                EvviTixVariables.m_gvstrCompanyDefaultCompanyName = ""

                            End Try
                            ' For this flag and the two that follow, a NULL resets the value to
                            ' False rather than keeping the current one.
                            If (Not String.IsNullOrEmpty(dReader2.Item("EnbldGrpNo").ToString())) Then
                                EvviTixVariables.m_gvboolCompanyEnabledSendPixelGroupNum = dReader2.Item("EnbldGrpNo")
                            Else
                                EvviTixVariables.m_gvboolCompanyEnabledSendPixelGroupNum = False
                            End If
                            If (Not String.IsNullOrEmpty(dReader2.Item("EnbldAzScaleLoc").ToString())) Then
                                EvviTixVariables.m_vboolEnabledSQLAzureDbLocal = dReader2.Item("EnbldAzScaleLoc")
                            Else
                                EvviTixVariables.m_vboolEnabledSQLAzureDbLocal = False
                            End If
                            If (Not String.IsNullOrEmpty(dReader2.Item("EnbldAzScaleCld").ToString())) Then
                                EvviTixVariables.m_vboolEnabledSQLAzureDbCloud = dReader2.Item("EnbldAzScaleCld")
                            Else
                                EvviTixVariables.m_vboolEnabledSQLAzureDbCloud = False
                            End If

                            ' The backup field always ends up equal to the shared interface value.
                            ' A NULL leaves the shared value as it was and copies it into the
                            ' backup.
                            If (Not String.IsNullOrEmpty(dReader2.Item("PosTp").ToString())) Then
                                m_gvintPOSOnlineInterfaceInUse_backup = dReader2.Item("PosTp")
                                EvviTixVariables.m_gvintPOSOnlineInterfaceInUse = m_gvintPOSOnlineInterfaceInUse_backup
                            Else
                                m_gvintPOSOnlineInterfaceInUse_backup = EvviTixVariables.m_gvintPOSOnlineInterfaceInUse

                            End If

                            ' Tax exception, price type and condiment settings fall back to the
                            ' current shared value on NULL and are then written back. A NULL
                            ' column therefore keeps the running setting instead of clearing it.
                            If (Not String.IsNullOrEmpty(dReader2.Item("EnbldTxExcptn").ToString())) Then
                                _vboolValTaxExceptionEnabled = dReader2.Item("EnbldTxExcptn")
                            Else
                                _vboolValTaxExceptionEnabled = EvviTixVariables.m_vgApplyTaxExceptionByOrderTypeEnabled
                            End If
                            EvviTixVariables.m_vgApplyTaxExceptionByOrderTypeEnabled = _vboolValTaxExceptionEnabled

                            If (Not String.IsNullOrEmpty(dReader2.Item("TxExcptnTp").ToString())) Then
                                _vstrTaxExceptionType = dReader2.Item("TxExcptnTp")
                            Else
                                _vstrTaxExceptionType = EvviTixVariables.m_vgApplyTaxExceptionByOrderType
                            End If
                            ' Only the shared copy is trimmed. A column value " X " stays " X " in
                            ' _vstrTaxExceptionType but becomes "X" in EvviTixVariables.
                            EvviTixVariables.m_vgApplyTaxExceptionByOrderType = _vstrTaxExceptionType.Trim()

                            If (Not String.IsNullOrEmpty(dReader2.Item("dfltPrc").ToString())) Then
                                _vintDefaultPriceValCompany = dReader2.Item("dfltPrc")
                            Else
                                _vintDefaultPriceValCompany = EvviTixVariables.v_gintPixelProductPriceType
                            End If
                            EvviTixVariables.v_gintPixelProductPriceType = _vintDefaultPriceValCompany

                            If (Not String.IsNullOrEmpty(dReader2.Item("EnbldCndAsItm").ToString())) Then
                                m_vboolEnabledSendCondimentAsItems_Company = dReader2.Item("EnbldCndAsItm")
                            Else
                                m_vboolEnabledSendCondimentAsItems_Company = m_vboolEnabledSendCondimentAsItems
                            End If
                            m_vboolEnabledSendCondimentAsItems = m_vboolEnabledSendCondimentAsItems_Company
                            ' This copies the group-number flag set from EnbldGrpNo earlier in the
                            ' same row, so it reflects this row's value or False.
                            m_vboolEnabledMemberGroupNumber = EvviTixVariables.m_gvboolCompanyEnabledSendPixelGroupNum

                            'added new to control max len of dlvry fields
                            If (Not String.IsNullOrEmpty(dReader2.Item("MxLenAddr1").ToString())) Then
                                ' Each max length falls back to a fixed default on NULL. Those
                                ' defaults are 40, 80 and 32 for the three address lines, 32 for
                                ' state, 30 for city, 10 for zip code, and 32 each for delivery
                                ' note, order note and tax ID.
                                m_gvintMaxLenAddress1 = dReader2.Item("MxLenAddr1")
                            Else
                                m_gvintMaxLenAddress1 = 40
                            End If

                            If (Not String.IsNullOrEmpty(dReader2.Item("MxLenAddr2").ToString())) Then
                                m_gvintMaxLenAddress2 = dReader2.Item("MxLenAddr2")
                            Else
                                m_gvintMaxLenAddress2 = 80
                            End If

                            If (Not String.IsNullOrEmpty(dReader2.Item("MxLenAddr3").ToString())) Then
                                m_gvintMaxLenAddress3 = dReader2.Item("MxLenAddr3")
                            Else
                                m_gvintMaxLenAddress3 = 32
                            End If

                            If (Not String.IsNullOrEmpty(dReader2.Item("MxLenSt").ToString())) Then
                                m_gvintMaxLenState = dReader2.Item("MxLenSt")
                            Else
                                m_gvintMaxLenState = 32
                            End If

                            If (Not String.IsNullOrEmpty(dReader2.Item("MxLenCty").ToString())) Then
                                m_gvintMaxLenCity = dReader2.Item("MxLenCty")
                            Else
                                m_gvintMaxLenCity = 30
                            End If

                            If (Not String.IsNullOrEmpty(dReader2.Item("MxLenZpcd").ToString())) Then
                                m_gvintMaxLenZipCode = dReader2.Item("MxLenZpcd")
                            Else
                                m_gvintMaxLenZipCode = 10
                            End If

                            If (Not String.IsNullOrEmpty(dReader2.Item("MxLenDlvryNte").ToString())) Then
                                m_gvintMaxLenDlvryNte = dReader2.Item("MxLenDlvryNte")
                            Else
                                m_gvintMaxLenDlvryNte = 32
                            End If

                            If (Not String.IsNullOrEmpty(dReader2.Item("MxLenOrdrNte").ToString())) Then
                                m_gvintMaxLenOrdrNte = dReader2.Item("MxLenOrdrNte")
                            Else
                                m_gvintMaxLenOrdrNte = 32
                            End If

                            If (Not String.IsNullOrEmpty(dReader2.Item("MxLenTxId").ToString())) Then
                                m_gvintMaxLenTaxId = dReader2.Item("MxLenTxId")
                            Else
                                m_gvintMaxLenTaxId = 32
                            End If
                            'End new

                            'read from table dtLCfgQu70215 value for google api key
                            Try
                                ' The API key is read inside its own Try. An error here leaves the
                                ' previous key in place and does not stop the row.
                                If (Not String.IsNullOrEmpty(dReader2.Item("GgApiKey").ToString())) Then
                                    EvviTixVariables.m_gvstrGoogleApiKey = dReader2.Item("GgApiKey").ToString().Trim()
                                Else
                                    EvviTixVariables.m_gvstrGoogleApiKey = ""
                                End If
                            Catch ex As Exception
                            End Try

                            Try
                                If (Not String.IsNullOrEmpty(dReader2.Item("dtebtch").ToString())) Then
                                    ' On NULL, or on any error such as a failed date conversion or
                                    ' a missing column, the batch date becomes the current local
                                    ' date and time.
                                    EvviTixVariables.m_dteBusinessDateBatch = dReader2.Item("dtebtch")
                                Else
                                    EvviTixVariables.m_dteBusinessDateBatch = Now
                                End If
                            Catch ex As Exception
                                EvviTixVariables.m_dteBusinessDateBatch = Now
                            End Try

                        Loop
                    End If
                    ' The shared connection is closed on both success and failure, so the next
                    ' caller can open it again.
                    ModuloConexion.sqlConncnConEvviTixStart2.Close()

                Catch myerror As Exception
                    ModuloConexion.sqlConncnConEvviTixStart2.Close()
                End Try

                'added new to control max len of dlvry fields
                cmbAddressClient.MaxLength = m_gvintMaxLenAddress1
                ' These assignments, together with the address combo just above, sit outside the
                ' read's try. They cap how many characters the delivery and customer boxes accept,
                ' and a failed read still applies the lengths the fields held before.
                txtAddressClient2.MaxLength = m_gvintMaxLenAddress2
                txtCustomerProfileInf64Addr3.MaxLength = m_gvintMaxLenAddress3
                txtCustomerProfileInf59State.MaxLength = m_gvintMaxLenState
                cmbCityClient0.MaxLength = m_gvintMaxLenCity
                txtCustomerProfileInf58ZpCd.MaxLength = m_gvintMaxLenZipCode
                txtOrderNote1Delivery.MaxLength = m_gvintMaxLenDlvryNte
                txtOrderNote2Order.MaxLength = m_gvintMaxLenOrdrNte
                txtCustomerProfileInf57CmpnyRnc.MaxLength = m_gvintMaxLenTaxId
                'End new

            Else
                ' pCpnyID is an Integer, so the text is plain digits; for 7 the query ends "Where
                ' CpnyID = 7 order by id". Ordering by id means the row with the highest id is
                ' applied last and wins.
                xsqlstring = "select * from dtLCfgQu70215 Where CpnyID = " & pCpnyID & " order by id"

                Try
                    ' A new OleDb connection replaces the module's shared one on every call in
                    ' this branch.
                    ModuloConexion.OledbConnEvviTix4 = New OleDbConnection(EvviTixVariables.gStrConnectionStringDB1)

                Catch ex As Exception
                    ' The error is shown to the user and execution continues to build the command.
                    MessageBox.Show("Error 90180,:" & vbCrLf & ex.Message)

                End Try

                Dim Comd2KForeign As New OleDbCommand(xsqlstring, ModuloConexion.OledbConnEvviTix4)
                Comd2KForeign.CommandType = CommandType.Text

                Dim dReader2 As OleDbDataReader
                Try
                    ModuloConexion.OledbConnEvviTix4.Open()
                    dReader2 = Comd2KForeign.ExecuteReader()

                    ' Same NULL-or-empty test and row-overwrite behaviour as the ODBC branch, but
                    ' the station number text is trimmed before conversion here.
                    If dReader2.HasRows Then
                        Do While dReader2.Read()

                            If (Not String.IsNullOrEmpty(dReader2.Item("SttnNo").ToString())) Then
                                EvviTixVariables.m_gvintCompanyDefaultStationnNo = dReader2.Item("SttnNo").ToString().Trim()
                            Else
                                EvviTixVariables.m_gvintCompanyDefaultStationnNo = 0

                            End If

                            If (Not String.IsNullOrEmpty(dReader2.Item("mnuGrp").ToString())) Then
                                EvviTixVariables.m_gvstrCompanyDefaultMenuID = dReader2.Item("mnuGrp").ToString().Trim()
                            Else
                                EvviTixVariables.m_gvstrCompanyDefaultMenuID = ""

                            End If
                            If (Not String.IsNullOrEmpty(dReader2.Item("PrdID").ToString())) Then
                                EvviTixVariables.m_gvstrCompanyDefaultProdID = dReader2.Item("PrdID").ToString().Trim()
                            Else
                                EvviTixVariables.m_gvstrCompanyDefaultProdID = ""

                            End If
                            If (Not String.IsNullOrEmpty(dReader2.Item("PrdID").ToString())) Then
                                EvviTixVariables.m_gvstrCompanyDefaultProdID = dReader2.Item("PrdID").ToString().Trim()
                            Else
                                EvviTixVariables.m_gvstrCompanyDefaultProdID = ""

                            End If

                            If (Not String.IsNullOrEmpty(dReader2.Item("DsnNm").ToString())) Then
                                EvviTixVariables.m_gvSTRCompanyDBCloudDatabase_SQLServer_DSNname = dReader2.Item("DsnNm").ToString().Trim()
                            Else
                                EvviTixVariables.m_gvSTRCompanyDBCloudDatabase_SQLServer_DSNname = ""

                            End If
                            If (Not String.IsNullOrEmpty(dReader2.Item("DsnUsr").ToString())) Then
                                EvviTixVariables.m_gvSTRCompanyDBCloudDatabase_SQLServer_DSNuid = dReader2.Item("DsnUsr").ToString().Trim()
                            Else
                                EvviTixVariables.m_gvSTRCompanyDBCloudDatabase_SQLServer_DSNuid = ""

                            End If

                            If (Not String.IsNullOrEmpty(dReader2.Item("DsnPwd").ToString())) Then
                                EvviTixVariables.m_gvSTRCompanyDBCloudDatabase_SQLServer_DSNpwd = dReader2.Item("DsnPwd").ToString().Trim()
                            Else
                                EvviTixVariables.m_gvSTRCompanyDBCloudDatabase_SQLServer_DSNpwd = ""

                            End If

                            If (Not String.IsNullOrEmpty(dReader2.Item("WlcmMsg").ToString())) Then
                                EvviTixVariables.m_gvstrCompanyDefaultWelcomeMsg = dReader2.Item("WlcmMsg").ToString().Trim()
                            Else
                                EvviTixVariables.m_gvstrCompanyDefaultWelcomeMsg = ""

                            End If
                            ' This branch does not read company name, max lengths, API key or
                            ' batch date, so those keep their previous values.
                            If (Not String.IsNullOrEmpty(dReader2.Item("EnbldGrpNo").ToString())) Then
                                EvviTixVariables.m_gvboolCompanyEnabledSendPixelGroupNum = dReader2.Item("EnbldGrpNo")
                            Else
                                EvviTixVariables.m_gvboolCompanyEnabledSendPixelGroupNum = False
                            End If

                            If (Not String.IsNullOrEmpty(dReader2.Item("EnbldAzScaleLoc").ToString())) Then
                                EvviTixVariables.m_vboolEnabledSQLAzureDbLocal = dReader2.Item("EnbldAzScaleLoc")
                            Else
                                EvviTixVariables.m_vboolEnabledSQLAzureDbLocal = False
                            End If

                            If (Not String.IsNullOrEmpty(dReader2.Item("EnbldAzScaleCld").ToString())) Then
                                EvviTixVariables.m_vboolEnabledSQLAzureDbCloud = dReader2.Item("EnbldAzScaleCld")
                            Else
                                EvviTixVariables.m_vboolEnabledSQLAzureDbCloud = False
                            End If

                            If (Not String.IsNullOrEmpty(dReader2.Item("PosTp").ToString())) Then
                                ' This sets the interface value and its backup the same way as the
                                ' ODBC branch.
                                m_gvintPOSOnlineInterfaceInUse_backup = dReader2.Item("PosTp")
                                EvviTixVariables.m_gvintPOSOnlineInterfaceInUse = m_gvintPOSOnlineInterfaceInUse_backup
                            Else
                                m_gvintPOSOnlineInterfaceInUse_backup = EvviTixVariables.m_gvintPOSOnlineInterfaceInUse

                            End If

                            ' Same keep-current fallback for tax exception, price type and
                            ' condiment flags as the ODBC branch.
                            If (Not String.IsNullOrEmpty(dReader2.Item("EnbldTxExcptn").ToString())) Then
                                _vboolValTaxExceptionEnabled = dReader2.Item("EnbldTxExcptn")
                            Else
                                _vboolValTaxExceptionEnabled = EvviTixVariables.m_vgApplyTaxExceptionByOrderTypeEnabled
                            End If
                            EvviTixVariables.m_vgApplyTaxExceptionByOrderTypeEnabled = _vboolValTaxExceptionEnabled

                            If (Not String.IsNullOrEmpty(dReader2.Item("TxExcptnTp").ToString())) Then
                                _vstrTaxExceptionType = dReader2.Item("TxExcptnTp")
                            Else
                                _vstrTaxExceptionType = EvviTixVariables.m_vgApplyTaxExceptionByOrderType
                            End If
                            EvviTixVariables.m_vgApplyTaxExceptionByOrderType = _vstrTaxExceptionType.Trim()

                            If (Not String.IsNullOrEmpty(dReader2.Item("dfltPrc").ToString())) Then
                                _vintDefaultPriceValCompany = dReader2.Item("dfltPrc")
                            Else
                                _vintDefaultPriceValCompany = EvviTixVariables.v_gintPixelProductPriceType
                            End If
                            EvviTixVariables.v_gintPixelProductPriceType = _vintDefaultPriceValCompany

                            If (Not String.IsNullOrEmpty(dReader2.Item("EnbldCndAsItm").ToString())) Then
                                m_vboolEnabledSendCondimentAsItems_Company = dReader2.Item("EnbldCndAsItm")
                            Else
                                m_vboolEnabledSendCondimentAsItems_Company = m_vboolEnabledSendCondimentAsItems
                            End If
                            m_vboolEnabledSendCondimentAsItems = m_vboolEnabledSendCondimentAsItems_Company
                            ' Taken from the EnbldGrpNo value just read for this row.
                            m_vboolEnabledMemberGroupNumber = EvviTixVariables.m_gvboolCompanyEnabledSendPixelGroupNum

                        Loop
                    End If
                    ' The reader is closed after the connection here, and only on the success
                    ' path.
                    ModuloConexion.OledbConnEvviTix4.Close()
                    dReader2.Close()

                Catch myerror As Exception
                    ModuloConexion.OledbConnEvviTix4.Close()
                End Try
            End If

        Catch ex As Exception

        End Try
        ' This runs after the read, so a branch-specific product ID takes precedence over the
        ' company row's PrdID. Any error here, for example from the branch combo, is ignored.
        Try
            If (_vboolEnabledMenuFilterByStore = True) Then
                ' The comparison is on trimmed text, so "A " and "A" count as equal and cause no
                ' change. If the company row gave "A" and the first branch combo shows "B", the
                ' default becomes "B". An empty combo keeps the company value.
                If (vComboBranchLocationMenuPrdID(0).Text.Trim() <> "" And vComboBranchLocationMenuPrdID(0).Text.Trim() <> EvviTixVariables.m_gvstrCompanyDefaultProdID.Trim()) Then
                    EvviTixVariables.m_gvstrCompanyDefaultProdID = vComboBranchLocationMenuPrdID(0).Text.Trim()
                End If
            End If
        Catch ex As Exception
        End Try

    End Sub

    ''' <summary>
    ''' The company buttons of the order, call and queue searches open the company choice.
    ''' </summary>
    Private Sub btnSelCompany_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSelCompanyOrd.Click, btnSelCompanyCall.Click, btnSelCompanyQueue.Click
        ' BringToFront puts the panel above any overlapping controls before it is shown.
        tlpSelectCompany.BringToFront()
        tlpSelectCompany.Visible = True
    End Sub

    Private Sub cmbCompanySelected_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbCompanySelected.SelectedIndexChanged
        ' The name and ID combos are kept parallel by index. The guard skips indexes beyond the ID
        ' list; with 3 IDs, picking name index 2 selects ID index 2. A cleared selection (-1)
        ' passes the guard and clears the ID combo too.
        If cmbCompanySelected.SelectedIndex < cmbCompanySelectedID.Items.Count Then cmbCompanySelectedID.SelectedIndex = cmbCompanySelected.SelectedIndex
    End Sub

    ''' <summary>
    ''' Ok keeps the company chosen as the default company and loads its settings.
    ''' </summary>
    Private Sub btnCloseCompanySel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCloseCompanySel.Click
        ' Empty or non-numeric ID text skips the load entirely, and the panel is still hidden
        ' below.
        If IsNumeric(cmbCompanySelectedID.Text.Trim) Then
            vintSelectedDefaultCpnyID = CInt(cmbCompanySelectedID.Text.Trim)
            ' The chosen ID is stored in vintSelectedDefaultCpnyID before loading, so it keeps the
            ' operator's choice even if the load reads nothing.
            FindCompanyInfoByCpnyID(vintSelectedDefaultCpnyID)
        End If
        ' The panel is hidden whether or not a company was loaded.
        tlpSelectCompany.Visible = False
    End Sub


End Class
