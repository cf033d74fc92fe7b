' Loads one company's settings from an in-memory company DataTable into the shared
' EvviTixVariables globals and this form's own fields, instead of querying the database.
' FindCompanyInfoByCpnyID_DT copies the full row and applies the address and note length limits to
' the customer entry controls. If no row is read, it hands off to FindCompanyInfoByCpnyID, and it
' then starts the online connection with the DSN values now held in the globals.
' FindCompanyInfoMenuDtlsByCpnyID_DT copies only the station, menu, product, POS type, pricing and
' tax-exception values, starts no connection and has no fallback. Both expect
' dtcfgQu70215CompanyDT to be filled before they are called. When store menu filtering is on, both
' let the first branch location's product ID replace the company product ID.
Imports System.IO.Ports
Imports System.Data
Imports System.Data.SqlClient
Imports System.Drawing.Printing
Imports System.Security.AccessControl
Imports System.Security.Principal


Partial Public Class frmLanneRo
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Cached company table that both lookups filter by CpnyID. It must be assigned before either
    ''' method runs; if it is Nothing, Select throws, the outer catch shows error #40120029, and the
    ''' first method falls back to FindCompanyInfoByCpnyID.
    ''' </summary>
    Public dtcfgQu70215CompanyDT As DataTable

    ''' <summary>
    ''' Copies the first usable row for pCpnyID into the globals. Every empty column gets either a
    ''' fixed default or the value the global already holds, then the length limits are pushed to
    ''' the controls and the online connection is started.
    ''' </summary>
    Public Sub FindCompanyInfoByCpnyID_DT(pCpnyID As Integer)
        ' Stage marker raised as the work advances, so each error message can report how far the
        ' read got before it failed.
        Dim vLineNumber As Integer = 0
        ' Becomes True only after a row has been copied completely. It stops the loop and decides
        ' whether the fallback lookup runs.
        Dim vReadFlag As Boolean = False
        Dim vFoundCompanyLine() As DataRow
        Dim i As Integer = 0

        vLineNumber = 3
        Try
            ' The integer is concatenated into the filter expression, so pCpnyID = 12 gives
            ' "CpnyID = 12"; no matches gives an empty array and the loop does not run.
            vFoundCompanyLine = dtcfgQu70215CompanyDT.Select("CpnyID = " & pCpnyID)
            vLineNumber = 4
            If Not vFoundCompanyLine Is Nothing Then
                Try
                    For i = 0 To vFoundCompanyLine.Length - 1
                        vLineNumber = 7
                        ' A DBNull column converts to an empty string, so this test and each one
                        ' below treat NULL and blank the same way and skip to the default branch.
                        If Not String.IsNullOrEmpty(vFoundCompanyLine(i).Item("CpnyID").ToString()) Then
                            vLineNumber = 8
                            If Not String.IsNullOrEmpty(vFoundCompanyLine(i).Item("SttnNo").ToString()) Then
                                ' The column value is converted implicitly to the global's type. A
                                ' value that cannot be converted throws, which abandons this row
                                ' in the catch below and leaves vReadFlag False.
                                EvviTixVariables.m_gvintCompanyDefaultStationnNo = vFoundCompanyLine(i).Item("SttnNo")
                            Else
                                EvviTixVariables.m_gvintCompanyDefaultStationnNo = 0
                            End If
                            vLineNumber = 9
                            If Not String.IsNullOrEmpty(vFoundCompanyLine(i).Item("mnuGrp").ToString()) Then
                                EvviTixVariables.m_gvstrCompanyDefaultMenuID = vFoundCompanyLine(i).Item("mnuGrp")
                            Else
                                EvviTixVariables.m_gvstrCompanyDefaultMenuID = ""
                            End If
                            vLineNumber = 10
                            If Not String.IsNullOrEmpty(vFoundCompanyLine(i).Item("PrdID").ToString()) Then
                                EvviTixVariables.m_gvstrCompanyDefaultProdID = vFoundCompanyLine(i).Item("PrdID")
                            Else
                                EvviTixVariables.m_gvstrCompanyDefaultProdID = ""
                            End If
                            vLineNumber = 11
                            If Not String.IsNullOrEmpty(vFoundCompanyLine(i).Item("DsnNm").ToString()) Then
                                ' The DSN name, user and password are trimmed here and trimmed
                                ' again when they are handed to the connection call at the end of
                                ' this method.
                                EvviTixVariables.m_gvSTRCompanyDBCloudDatabase_SQLServer_DSNname = vFoundCompanyLine(i).Item("DsnNm").ToString().Trim()
                            Else
                                EvviTixVariables.m_gvSTRCompanyDBCloudDatabase_SQLServer_DSNname = ""
                            End If
                            vLineNumber = 12
                            If Not String.IsNullOrEmpty(vFoundCompanyLine(i).Item("DsnUsr").ToString()) Then
                                EvviTixVariables.m_gvSTRCompanyDBCloudDatabase_SQLServer_DSNuid = vFoundCompanyLine(i).Item("DsnUsr").ToString().Trim()
                            Else
                                EvviTixVariables.m_gvSTRCompanyDBCloudDatabase_SQLServer_DSNuid = ""
                            End If
                            vLineNumber = 13
                            If Not String.IsNullOrEmpty(vFoundCompanyLine(i).Item("DsnPwd").ToString()) Then
                                EvviTixVariables.m_gvSTRCompanyDBCloudDatabase_SQLServer_DSNpwd = vFoundCompanyLine(i).Item("DsnPwd").ToString().Trim()
                            Else
                                EvviTixVariables.m_gvSTRCompanyDBCloudDatabase_SQLServer_DSNpwd = ""
                            End If
                            vLineNumber = 14
                            If Not String.IsNullOrEmpty(vFoundCompanyLine(i).Item("WlcmMsg").ToString()) Then
                                EvviTixVariables.m_gvstrCompanyDefaultWelcomeMsg = vFoundCompanyLine(i).Item("WlcmMsg").ToString().Trim()
                            Else
                                EvviTixVariables.m_gvstrCompanyDefaultWelcomeMsg = ""
                            End If
                            vLineNumber = 15
                            ' The company name has its own handler, so a failure here only blanks
                            ' the name and the remaining settings are still read.
                            Try
                                If Not String.IsNullOrEmpty(vFoundCompanyLine(i).Item("CpnyNm").ToString()) Then
                                    EvviTixVariables.m_gvstrCompanyDefaultCompanyName = vFoundCompanyLine(i).Item("CpnyNm").ToString().Trim()
                                Else
                                    EvviTixVariables.m_gvstrCompanyDefaultCompanyName = ""
                                End If
                            Catch ex As Exception
                                EvviTixVariables.m_gvstrCompanyDefaultCompanyName = ""
                            End Try
                            vLineNumber = 16
                            If Not String.IsNullOrEmpty(vFoundCompanyLine(i).Item("EnbldGrpNo").ToString()) Then
                                ' The same flag is copied into m_vboolEnabledMemberGroupNumber
                                ' further down, after the condiment setting.
                                EvviTixVariables.m_gvboolCompanyEnabledSendPixelGroupNum = vFoundCompanyLine(i).Item("EnbldGrpNo")
                            Else
                                EvviTixVariables.m_gvboolCompanyEnabledSendPixelGroupNum = False
                            End If
                            vLineNumber = 16
                            If Not String.IsNullOrEmpty(vFoundCompanyLine(i).Item("EnbldAzScaleLoc").ToString()) Then
                                EvviTixVariables.m_vboolEnabledSQLAzureDbLocal = vFoundCompanyLine(i).Item("EnbldAzScaleLoc")
                            Else
                                EvviTixVariables.m_vboolEnabledSQLAzureDbLocal = False
                            End If
                            If Not String.IsNullOrEmpty(vFoundCompanyLine(i).Item("EnbldAzScaleCld").ToString()) Then
                                EvviTixVariables.m_vboolEnabledSQLAzureDbCloud = vFoundCompanyLine(i).Item("EnbldAzScaleCld")
                            Else
                                EvviTixVariables.m_vboolEnabledSQLAzureDbCloud = False
                            End If

                            ' The POS type keeps the current global when the column is empty. In
                            ' that case only the backup field is synced from the global, so both
                            ' end up holding the same value either way.
                            If Not String.IsNullOrEmpty(vFoundCompanyLine(i).Item("PosTp").ToString()) Then
                                m_gvintPOSOnlineInterfaceInUse_backup = vFoundCompanyLine(i).Item("PosTp")
                                EvviTixVariables.m_gvintPOSOnlineInterfaceInUse = m_gvintPOSOnlineInterfaceInUse_backup
                            Else
                                m_gvintPOSOnlineInterfaceInUse_backup = EvviTixVariables.m_gvintPOSOnlineInterfaceInUse
                            End If

                            ' The tax exception flag, its type and the default price below all
                            ' follow one pattern: take the row value, otherwise keep the current
                            ' global, then write the result back to the global.
                            If Not String.IsNullOrEmpty(vFoundCompanyLine(i).Item("EnbldTxExcptn").ToString()) Then
                                _vboolValTaxExceptionEnabled = vFoundCompanyLine(i).Item("EnbldTxExcptn")
                            Else
                                _vboolValTaxExceptionEnabled = EvviTixVariables.m_vgApplyTaxExceptionByOrderTypeEnabled
                            End If
                            EvviTixVariables.m_vgApplyTaxExceptionByOrderTypeEnabled = _vboolValTaxExceptionEnabled
                            If Not String.IsNullOrEmpty(vFoundCompanyLine(i).Item("TxExcptnTp").ToString()) Then
                                _vstrTaxExceptionType = vFoundCompanyLine(i).Item("TxExcptnTp")
                            Else
                                _vstrTaxExceptionType = EvviTixVariables.m_vgApplyTaxExceptionByOrderType
                            End If
                            ' Only the type is trimmed before it is stored globally; the form
                            ' field keeps the untrimmed row value.
                            EvviTixVariables.m_vgApplyTaxExceptionByOrderType = _vstrTaxExceptionType.Trim()


                            If Not String.IsNullOrEmpty(vFoundCompanyLine(i).Item("dfltPrc").ToString()) Then
                                _vintDefaultPriceValCompany = vFoundCompanyLine(i).Item("dfltPrc")
                            Else
                                _vintDefaultPriceValCompany = EvviTixVariables.v_gintPixelProductPriceType
                            End If
                            EvviTixVariables.v_gintPixelProductPriceType = _vintDefaultPriceValCompany




                            ' The company condiment setting falls back to the form's current
                            ' setting and then overwrites it, so an empty column leaves the
                            ' behaviour unchanged.
                            If Not String.IsNullOrEmpty(vFoundCompanyLine(i).Item("EnbldCndAsItm").ToString()) Then
                                m_vboolEnabledSendCondimentAsItems_Company = vFoundCompanyLine(i).Item("EnbldCndAsItm")
                            Else
                                m_vboolEnabledSendCondimentAsItems_Company = m_vboolEnabledSendCondimentAsItems
                            End If
                            m_vboolEnabledSendCondimentAsItems = m_vboolEnabledSendCondimentAsItems_Company
                            m_vboolEnabledMemberGroupNumber = EvviTixVariables.m_gvboolCompanyEnabledSendPixelGroupNum


                            ' Empty length columns use fixed defaults: 40, 80 and 32 for the three
                            ' address lines, 32 for state, 30 for city, 10 for zip code and 32
                            ' each for the delivery note, order note and tax ID. For example, a
                            ' blank MxLenAddr1 gives cmbAddressClient a MaxLength of 40.
                            If Not String.IsNullOrEmpty(vFoundCompanyLine(i).Item("MxLenAddr1").ToString()) Then
                                m_gvintMaxLenAddress1 = vFoundCompanyLine(i).Item("MxLenAddr1")
                            Else
                                m_gvintMaxLenAddress1 = 40
                            End If
                            If Not String.IsNullOrEmpty(vFoundCompanyLine(i).Item("MxLenAddr2").ToString()) Then
                                m_gvintMaxLenAddress2 = vFoundCompanyLine(i).Item("MxLenAddr2")
                            Else
                                m_gvintMaxLenAddress2 = 80
                            End If
                            If Not String.IsNullOrEmpty(vFoundCompanyLine(i).Item("MxLenAddr3").ToString()) Then
                                m_gvintMaxLenAddress3 = vFoundCompanyLine(i).Item("MxLenAddr3")
                            Else
                                m_gvintMaxLenAddress3 = 32
                            End If
                            If Not String.IsNullOrEmpty(vFoundCompanyLine(i).Item("MxLenSt").ToString()) Then
                                m_gvintMaxLenState = vFoundCompanyLine(i).Item("MxLenSt")
                            Else
                                m_gvintMaxLenState = 32
                            End If
                            If Not String.IsNullOrEmpty(vFoundCompanyLine(i).Item("MxLenCty").ToString()) Then
                                m_gvintMaxLenCity = vFoundCompanyLine(i).Item("MxLenCty")
                            Else
                                m_gvintMaxLenCity = 30
                            End If
                            If Not String.IsNullOrEmpty(vFoundCompanyLine(i).Item("MxLenZpcd").ToString()) Then
                                m_gvintMaxLenZipCode = vFoundCompanyLine(i).Item("MxLenZpcd")
                            Else
                                m_gvintMaxLenZipCode = 10
                            End If

                            If Not String.IsNullOrEmpty(vFoundCompanyLine(i).Item("MxLenDlvryNte").ToString()) Then
                                m_gvintMaxLenDlvryNte = vFoundCompanyLine(i).Item("MxLenDlvryNte")
                            Else
                                m_gvintMaxLenDlvryNte = 32
                            End If

                            If Not String.IsNullOrEmpty(vFoundCompanyLine(i).Item("MxLenOrdrNte").ToString()) Then
                                m_gvintMaxLenOrdrNte = vFoundCompanyLine(i).Item("MxLenOrdrNte")
                            Else
                                m_gvintMaxLenOrdrNte = 32
                            End If

                            If Not String.IsNullOrEmpty(vFoundCompanyLine(i).Item("MxLenTxId").ToString()) Then
                                m_gvintMaxLenTaxId = vFoundCompanyLine(i).Item("MxLenTxId")
                            Else
                                m_gvintMaxLenTaxId = 32
                            End If

                            ' Any failure while reading the API key is swallowed, and the key
                            ' keeps whatever value it had before.
                            Try
                                If Not String.IsNullOrEmpty(vFoundCompanyLine(i).Item("GgApiKey").ToString()) Then
                                    EvviTixVariables.m_gvstrGoogleApiKey = vFoundCompanyLine(i).Item("GgApiKey").ToString().Trim()
                                Else
                                    EvviTixVariables.m_gvstrGoogleApiKey = ""
                                End If
                            Catch ex As Exception
                            End Try

                            ' The limits are applied only after every length has been read, so the
                            ' controls always receive the values from this row or their defaults.
                            cmbAddressClient.MaxLength = m_gvintMaxLenAddress1
                            txtAddressClient2.MaxLength = m_gvintMaxLenAddress2
                            txtCustomerProfileInf64Addr3.MaxLength = m_gvintMaxLenAddress3
                            txtCustomerProfileInf59State.MaxLength = m_gvintMaxLenState
                            cmbCityClient0.MaxLength = m_gvintMaxLenCity
                            txtCustomerProfileInf58ZpCd.MaxLength = m_gvintMaxLenZipCode
                            txtOrderNote1Delivery.MaxLength = m_gvintMaxLenDlvryNte
                            txtOrderNote2Order.MaxLength = m_gvintMaxLenOrdrNte
                            txtCustomerProfileInf57CmpnyRnc.MaxLength = m_gvintMaxLenTaxId
                            ' Reached only when every step above succeeded. An exception on any
                            ' earlier step leaves this False, so the fallback lookup runs.
                            vReadFlag = True
                        End If
                        ' Only the first row with a non-empty CpnyID is used; any further matches
                        ' are ignored.
                        If vReadFlag Then Exit For
                    Next i
                Catch ex As Exception
                    ' Errors raised while copying a row land here with the stage marker appended.
                    ' The read stops and vReadFlag stays False.
                    MsgBox("Error #40120028, " & Err.Description & ". Please contact your system manager. " & vLineNumber)
                End Try
            End If
        Catch ex As Exception
            ' Catches failures in the Select itself, such as a missing table or a bad filter.
            MsgBox("Error #40120029, " & Err.Description & ". Please contact your system manager. " & vLineNumber)
        End Try
        ' Covers no matching row, a blank CpnyID on every match, or a read that failed part way.
        ' In each case the company is looked up through FindCompanyInfoByCpnyID instead.
        If Not vReadFlag Then
            FindCompanyInfoByCpnyID(pCpnyID)
        End If

        Try
            ' With store menu filtering on, a non-empty first branch product ID replaces the
            ' company product ID. For example, a combo showing " P2 " with the company default
            ' "P1" sets the default to "P2". Any error, such as the combo array being empty, is
            ' ignored.
            If _vboolEnabledMenuFilterByStore Then
                If vComboBranchLocationMenuPrdID(0).Text.Trim() <> "" Then
                    If vComboBranchLocationMenuPrdID(0).Text.Trim() <> EvviTixVariables.m_gvstrCompanyDefaultProdID.Trim() Then
                        EvviTixVariables.m_gvstrCompanyDefaultProdID = vComboBranchLocationMenuPrdID(0).Text.Trim()
                    End If
                End If
            End If
        Catch ex As Exception

        End Try

        ' This runs whether the settings came from the cached table or from the fallback, using
        ' whatever DSN values the globals hold at this point.
        ModuloConexion.StartConEvviTixOnlineMSA(EvviTixVariables.m_gvSTRCompanyDBCloudDatabase_SQLServer_DSNname.Trim(), EvviTixVariables.m_gvSTRCompanyDBCloudDatabase_SQLServer_DSNuid.Trim(), EvviTixVariables.m_gvSTRCompanyDBCloudDatabase_SQLServer_DSNpwd.Trim())

    End Sub

    ''' <summary>
    ''' Lighter refresh of the menu, pricing, POS type and tax values for pCpnyID from the cached
    ''' table. It leaves the DSN, address limits, welcome message, company name and Azure flags
    ''' untouched, and it does nothing further when no row is found.
    ''' </summary>
    Public Sub FindCompanyInfoMenuDtlsByCpnyID_DT(pCpnyID As Integer)
        Dim vLineNumber As Integer = 0
        Dim vReadFlag As Boolean = False
        Dim vFoundCompanyLine() As DataRow
        Dim i As Integer = 0

        vLineNumber = 3
        Try
            ' Uses the same filter and the same first-usable-row rule as the full lookup above.
            vFoundCompanyLine = dtcfgQu70215CompanyDT.Select("CpnyID = " & pCpnyID)
            vLineNumber = 4
            If Not vFoundCompanyLine Is Nothing Then
                Try
                    For i = 0 To vFoundCompanyLine.Length - 1
                        vLineNumber = 7
                        If Not String.IsNullOrEmpty(vFoundCompanyLine(i).Item("CpnyID").ToString()) Then
                            vLineNumber = 8
                            If Not String.IsNullOrEmpty(vFoundCompanyLine(i).Item("SttnNo").ToString()) Then
                                EvviTixVariables.m_gvintCompanyDefaultStationnNo = vFoundCompanyLine(i).Item("SttnNo")
                            Else
                                EvviTixVariables.m_gvintCompanyDefaultStationnNo = 0
                            End If
                            vLineNumber = 9
                            If Not String.IsNullOrEmpty(vFoundCompanyLine(i).Item("mnuGrp").ToString()) Then
                                EvviTixVariables.m_gvstrCompanyDefaultMenuID = vFoundCompanyLine(i).Item("mnuGrp")
                            Else
                                EvviTixVariables.m_gvstrCompanyDefaultMenuID = ""
                            End If
                            vLineNumber = 10
                            If Not String.IsNullOrEmpty(vFoundCompanyLine(i).Item("PrdID").ToString()) Then
                                EvviTixVariables.m_gvstrCompanyDefaultProdID = vFoundCompanyLine(i).Item("PrdID")
                            Else
                                EvviTixVariables.m_gvstrCompanyDefaultProdID = ""
                            End If
                            vLineNumber = 11
                            ' The POS type, tax exception and price values keep the current global
                            ' when their column is empty, exactly as in the full lookup.
                            If Not String.IsNullOrEmpty(vFoundCompanyLine(i).Item("PosTp").ToString()) Then
                                m_gvintPOSOnlineInterfaceInUse_backup = vFoundCompanyLine(i).Item("PosTp")
                                EvviTixVariables.m_gvintPOSOnlineInterfaceInUse = m_gvintPOSOnlineInterfaceInUse_backup
                            Else
                                m_gvintPOSOnlineInterfaceInUse_backup = EvviTixVariables.m_gvintPOSOnlineInterfaceInUse
                            End If

                            If Not String.IsNullOrEmpty(vFoundCompanyLine(i).Item("EnbldTxExcptn").ToString()) Then
                                _vboolValTaxExceptionEnabled = vFoundCompanyLine(i).Item("EnbldTxExcptn")
                            Else
                                _vboolValTaxExceptionEnabled = EvviTixVariables.m_vgApplyTaxExceptionByOrderTypeEnabled
                            End If
                            EvviTixVariables.m_vgApplyTaxExceptionByOrderTypeEnabled = _vboolValTaxExceptionEnabled
                            If Not String.IsNullOrEmpty(vFoundCompanyLine(i).Item("TxExcptnTp").ToString()) Then
                                _vstrTaxExceptionType = vFoundCompanyLine(i).Item("TxExcptnTp")
                            Else
                                _vstrTaxExceptionType = EvviTixVariables.m_vgApplyTaxExceptionByOrderType
                            End If
                            EvviTixVariables.m_vgApplyTaxExceptionByOrderType = _vstrTaxExceptionType.Trim()

                            If Not String.IsNullOrEmpty(vFoundCompanyLine(i).Item("dfltPrc").ToString()) Then
                                _vintDefaultPriceValCompany = vFoundCompanyLine(i).Item("dfltPrc")
                            Else
                                _vintDefaultPriceValCompany = EvviTixVariables.v_gintPixelProductPriceType
                            End If
                            EvviTixVariables.v_gintPixelProductPriceType = _vintDefaultPriceValCompany

                            ' EnbldGrpNo is not read in this method, so this copies whatever group
                            ' flag the globals already hold, for example from an earlier full
                            ' lookup.
                            m_vboolEnabledMemberGroupNumber = EvviTixVariables.m_gvboolCompanyEnabledSendPixelGroupNum

                            ' Ends the loop after the first usable row. Unlike the full lookup, a
                            ' False flag here triggers no fallback.
                            vReadFlag = True
                        End If
                        If vReadFlag Then Exit For
                    Next i
                Catch ex As Exception
                    MsgBox("Error #40120028, " & Err.Description & ". Please contact your system manager. " & vLineNumber)
                End Try
            End If
        Catch ex As Exception
            MsgBox("Error #40120029, " & Err.Description & ". Please contact your system manager. " & vLineNumber)
        End Try

        ' Applies the same store branch product ID override as the full lookup, and errors are
        ' likewise ignored.
        Try
            If _vboolEnabledMenuFilterByStore Then
                If vComboBranchLocationMenuPrdID(0).Text.Trim() <> "" Then
                    If vComboBranchLocationMenuPrdID(0).Text.Trim() <> EvviTixVariables.m_gvstrCompanyDefaultProdID.Trim() Then
                        EvviTixVariables.m_gvstrCompanyDefaultProdID = vComboBranchLocationMenuPrdID(0).Text.Trim()
                    End If
                End If
            End If
        Catch ex As Exception

        End Try

    End Sub

End Class
