' Fills the form's product buttons for one menu group. It first blanks every btnPrd button, then
' finds the products whose KeyOpt matches the group option, optionally limited to one size (or
' 'All Levels') and to one company, and writes each product's name, item code and tooltip into the
' buttons in order. When m_gvintWorkingDatabaseType_SQLServer_Access is 1, the rows come from the
' cached table dtRtLitm75101Products_DT, with a stored procedure over ODBC used only if that
' yields nothing; otherwise they come from a parameterized OLE DB query.
' m_gvintPOSOnlineInterfaceInUse picks the sort order, the procedure and the description columns
' used as button names.
Partial Public Class frmLanneRo
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' dlvGroupOptions is the KeyOpt value to match and dlvGroupSizeCategory the optional size; an
    ''' empty size means no size filter on most paths. pTypeMultiCpny = 1 adds a CpnyID = pCpnyID
    ''' condition or parameter. dlbMenuGroup is not read here.
    ''' </summary>
    Public Sub DisplayProductMenuOptionsMicsCondGen(ByVal dlbMenuGroup As String, ByVal dlvGroupOptions As String, ByVal dlvGroupSizeCategory As String, ByVal pTypeMultiCpny As Integer, ByVal pCpnyID As Int32)
        Dim vclsControlesDatabase As New ClassDataControles
        Dim vMicsOLEDBView As String = ""
        Dim vMicrosSQL As String = ""
        Dim vbutton As String
        Dim vstrProductName As String = ""
        Dim vstrProductID As String = ""
        ' Progress marker appended to every error message, so a message ending in 7 means the
        ' failure happened while naming a product row.
        Dim vintErrLocation As Integer = 0
        vintErrLocation = 0
        vintErrLocation = 1
        vintErrLocation = 2
        Dim vstrOrderByModifiers As String = ""
        Dim vintTotalProductFiltered As Integer = 0
        ' Holds the number of the next button to fill, starting at 1, so after the loops it equals
        ' the matching row count plus one.
        Dim vintTotalProductFound As Integer
        Dim sqlcmd As Odbc.OdbcCommand
        Dim sqldtr As Odbc.OdbcDataReader
        Dim sqlcmdOLE As OleDb.OleDbCommand
        Dim sqldtrOLE As OleDb.OleDbDataReader
        ' 20151125
        vintTotalProductFiltered = 0
        ' Any error that escapes the inner handlers ends up here and is shown as #3337206 rather
        ' than being thrown to the caller.
        Try
            ' First we reset the buttons to blank text, blankbackcolor and forecolor using the stored backcolor and forecolor
            For i As Int32 = 1 To vintTotalProductButtonList
                ' Button names are "btnPrd" followed by the index passed through PADL with "0" and
                ' 2, and the same naming is used in every loop below, so a button only takes part
                ' if its name matches this pattern.
                vbutton = "btnPrd" & PADL(i.ToString.Trim, "0", 2)
                Try
                    ' Passing empty text, id and tooltip with the new colours blanks the button; a
                    ' failure for one button is ignored so the remaining buttons are still reset.
                    vclsControlesDatabase.fnDisplayControlsInfoRecursive(Me, vbutton, "", "", "", ctrlToolTipPrd, vNewMenuOptionsButtonBackColor, vNewMenuOptionsButtonForeColor)
                Catch ex As Exception
                    ' Error not displayed in case the first time any button is empty
                End Try
                If vstrMenuOptionsButtonBackColor.Trim <> "" Then
                End If
                If vstrMenuOptionsButtonForeColor.Trim <> "" Then
                End If
            Next

            For Each objControl As ToolStripItem In Me.tstoptPeymentType.Items
                If TypeOf objControl Is ToolStripButton Then
                    If vstrMenuOptionsButtonBackColor.Trim <> "" Then
                    End If
                    If vstrMenuOptionsButtonForeColor.Trim <> "" Then
                    End If
                End If
            Next

            vintErrLocation = 4
            vintTotalProductFiltered = 0
            vintTotalProductFound = 0
            Dim vstrSQLQueryModifiers As String = ""
            Dim vstrQualifierModifiers As String = ""
            Dim vstrMainView As String = ""
            Dim vstrSizeParameter As String = ""
            ' This query text is used only on the OLE DB path. Its ? markers are positional, so
            ' the parameters added later must follow the same order: KeyOpt first, then sze.
            vstrMainView = "select * from dtRtLitm75101 "
            ' A non-empty size adds a second marker and records the size value. Products tagged
            ' 'All Levels' match any size.
            If dlvGroupSizeCategory.Trim <> "" Then
                vstrQualifierModifiers = " Where KeyOpt = ? and ( sze = ? or sze = 'All Levels' )  and shincld = 1  "
                vstrSizeParameter = dlvGroupSizeCategory.Trim
            Else
                vstrQualifierModifiers = " Where KeyOpt = ? and shincld = 1 "
            End If
            ' Interface 1 sorts by the full description, every other value by the short one, which
            ' fits the name each interface shows on the button.
            If m_gvintPOSOnlineInterfaceInUse = 1 Then
                vstrOrderByModifiers = " order by grp,ItmDs"
            Else
                vstrOrderByModifiers = " order by grp,ItmDsSH"
            End If
            vstrSQLQueryModifiers = vstrMainView & vstrQualifierModifiers & vstrOrderByModifiers
            ' This clearing happens after vstrQualifierModifiers and vstrSizeParameter are set, so
            ' the OLE DB query keeps its size filter. Only the branches below that read
            ' dlvGroupSizeCategory directly, such as the ODBC @sze parameter, see an empty size
            ' for interface 2.
            If m_gvintPOSOnlineInterfaceInUse = 2 Then
                dlvGroupSizeCategory = "" '20171001
            End If

            Try
                ' Starts at 1 because it is used directly as the button number of the first
                ' product.
                vintTotalProductFound = 1

                ' 1 selects the SQL Server working database: the in-memory table first, then the
                ' stored procedure. Any other value uses OLE DB.
                If m_gvintWorkingDatabaseType_SQLServer_Access = 1 Then
vintErrLocation = 443
                    '------------------------------------------- Mics SQL Working Database
                    Dim SuccessfulGotInfoBySPName As Boolean = False
                    Dim arrDtProductFound() As DataRow
                    Dim vintdtProductFound As Integer = 0
                    Dim vstrQualifierProduct As String = ""
                    Dim vstrOrderByProduct As String = ""
vintErrLocation = 3
                    Try
                        If m_gvintPOSOnlineInterfaceInUse = 0 Then
                            If dlvGroupSizeCategory.Trim <> "" Then
                                ' Single quotes are doubled because the values are spliced into a
                                ' DataTable.Select filter expression. For example, a group option
                                ' O'Brien becomes 'O''Brien' inside the filter.
                                vstrQualifierProduct = "KeyOpt = '" & dlvGroupOptions.Trim.Replace("'", "''") & "' and ( sze = '" & dlvGroupSizeCategory.Trim.Replace("'", "''") & "' or sze = 'All Levels') and shincld = 1"
                                vstrOrderByProduct = "grp,ItmDsSH "
                            Else
                                vstrQualifierProduct = "KeyOpt = '" & dlvGroupOptions.Trim.Replace("'", "''") & "' and shincld = 1"
                                vstrOrderByProduct = "grp,ItmDsSH "
                            End If
                        ElseIf m_gvintPOSOnlineInterfaceInUse = 1 Then
                            ' Interface 1 always applies the size clause. With an empty size this
                            ' matches rows whose sze is an empty string or 'All Levels'.
                            vstrQualifierProduct = "KeyOpt = '" & dlvGroupOptions.Trim.Replace("'", "''") & "' and ( sze = '" & dlvGroupSizeCategory.Trim.Replace("'", "''") & "' or sze = 'All Levels') and shincld = 1"
                            vstrOrderByProduct = "grp,ItmDs "
                        ElseIf m_gvintPOSOnlineInterfaceInUse = 2 Then
                            vstrQualifierProduct = "KeyOpt = '" & dlvGroupOptions.Trim.Replace("'", "''") & "' and shincld = 1"
                            ' Interface 2 applies no size condition and sorts by idord before the
                            ' short description.
                            vstrOrderByProduct = "idord,ItmDsSH "
                        Else
                            If dlvGroupSizeCategory.Trim <> "" Then
                                vstrQualifierProduct = "KeyOpt = '" & dlvGroupOptions.Trim.Replace("'", "''") & "' and ( sze = '" & dlvGroupSizeCategory.Trim.Replace("'", "''") & "' or sze = 'All Levels') and shincld = 1"
                                vstrOrderByProduct = "grp,ItmDsSH "
                            Else
                                vstrQualifierProduct = "KeyOpt = '" & dlvGroupOptions.Trim.Replace("'", "''") & "' and shincld = 1"
                                vstrOrderByProduct = "grp,ItmDsSH "
                            End If
                        End If
                        If pTypeMultiCpny = 1 Then
                            ' pCpnyID is an integer, so it is appended without quotes.
                            vstrQualifierProduct = vstrQualifierProduct & " and CpnyID = " & pCpnyID
                        End If
                        ' Select returns the matching rows already sorted by the given order.
                        arrDtProductFound = dtRtLitm75101Products_DT.Select(vstrQualifierProduct, vstrOrderByProduct)

vintErrLocation = 4
                        If Not (arrDtProductFound Is Nothing) Then
                            Try
                                For vintdtProductFound = 0 To arrDtProductFound.Length - 1
vintErrLocation = 7
                                    ' KeyOpt is checked again, trimmed and upper-cased on both
                                    ' sides, so a row counts only if its option equals
                                    ' dlvGroupOptions apart from case and surrounding spaces. The
                                    ' same check appears in both reader loops.
                                    If Not String.IsNullOrEmpty(arrDtProductFound(vintdtProductFound)("KeyOpt").ToString) And arrDtProductFound(vintdtProductFound)("KeyOpt").ToString.Trim.ToUpper = dlvGroupOptions.Trim.ToUpper Then
vintErrLocation = 8
                                        vintTotalProductFiltered = vintTotalProductFiltered + 1
vintErrLocation = 7
                                        If m_gvintPOSOnlineInterfaceInUse = 1 Then
                                            ' Interface 1 names the button from the full
                                            ' description, falling back to the short one. The
                                            ' fallback tests only for an empty string, so a short
                                            ' description of spaces gives an empty name. Either
                                            ' value is trimmed and cut to 40 characters, so a
                                            ' 45-character description keeps its first 40.
                                            If Not String.IsNullOrEmpty(arrDtProductFound(vintdtProductFound)("ItmDs").ToString) And arrDtProductFound(vintdtProductFound)("ItmDs").ToString.Trim <> "" Then
                                                vstrProductName = Microsoft.VisualBasic.Left(arrDtProductFound(vintdtProductFound)("ItmDs").ToString.Trim, 40)
                                            ElseIf Not String.IsNullOrEmpty(arrDtProductFound(vintdtProductFound)("ItmDsSH").ToString) Then
                                                vstrProductName = Microsoft.VisualBasic.Left(arrDtProductFound(vintdtProductFound)("ItmDsSH").ToString.Trim, 40)
                                            Else
                                                vstrProductName = ""
                                            End If
                                        ElseIf m_gvintPOSOnlineInterfaceInUse = 2 Then
                                            ' Interface 2 prefers ItmDscht and then the full
                                            ' description, with the same trimming and 40-character
                                            ' cut.
                                            If Not String.IsNullOrEmpty(arrDtProductFound(vintdtProductFound)("ItmDscht").ToString) And arrDtProductFound(vintdtProductFound)("ItmDscht").ToString.Trim <> "" Then
                                                vstrProductName = Microsoft.VisualBasic.Left(arrDtProductFound(vintdtProductFound)("ItmDscht").ToString.Trim, 40)
                                            ElseIf Not String.IsNullOrEmpty(arrDtProductFound(vintdtProductFound)("ItmDs").ToString) Then
                                                vstrProductName = Microsoft.VisualBasic.Left(arrDtProductFound(vintdtProductFound)("ItmDs").ToString.Trim, 40)
                                            Else
                                                vstrProductName = ""
                                            End If
                                        Else
                                            ' All other interface values prefer the short
                                            ' description and fall back to the full one.
                                            vstrProductName = ShortOrFullItemName(arrDtProductFound(vintdtProductFound)("ItmDsSH"), arrDtProductFound(vintdtProductFound)("ItmDs"))
                                        End If
                                        ' A product without an item code is sent to the button
                                        ' with id "0".
                                        If Not String.IsNullOrEmpty(arrDtProductFound(vintdtProductFound)("ItmCd").ToString) Then
                                            vstrProductID = arrDtProductFound(vintdtProductFound)("ItmCd").ToString.Trim
                                        Else
                                            vstrProductID = "0"
                                        End If
                                        ' Products beyond the last button are not shown but are
                                        ' still counted, and that count is what enables
                                        ' btnMoreProd below.
                                        If vintTotalProductFound <= vintTotalProductButtonList Then
                                            vbutton = "btnPrd" & PADL(vintTotalProductFound.ToString.Trim, "0", 2)
                                            Try
                                                vclsControlesDatabase.fnDisplayControlsInfoRecursive(Me, vbutton, vstrProductName.Trim, vstrProductID, vstrProductName.Trim, ctrlToolTipPrd, vNewMenuOptionsButtonBackColor, vNewMenuOptionsButtonForeColor)
                                            Catch ex As Exception
                                            End Try
                                        End If
                                        vintTotalProductFound = vintTotalProductFound + 1
                                        ' A single matching row is enough to skip the stored
                                        ' procedure. If the table has no match, or the filter
                                        ' throws before any row is handled, the procedure runs
                                        ' instead.
                                        SuccessfulGotInfoBySPName = True
                                    End If
                                Next

                            Catch ex As Exception
                                ' Errors inside the row loop stop the loop. Buttons filled before
                                ' the error keep their content.
                                MsgBox("Error #785218, " & Err.Description & ". Please contact your system manager. " & vintErrLocation)
                            End Try
                        End If
                    Catch ex As Exception
                        MsgBox("Error #785318, " & Err.Description & ". Please contact your system manager. " & vintErrLocation)
                    End Try
                    ' Fallback to the server when the cached table produced no button content.
                    If SuccessfulGotInfoBySPName = False Then
                        ' Interface 0 and any value other than 1 and 2 use the same procedure
                        ' names. The Cpny variants take a fourth parameter for the company id.
                        If m_gvintPOSOnlineInterfaceInUse = 0 Then
                            If pTypeMultiCpny = 1 Then
                                vMicrosSQL = "{call spGetSQLdtRtlitm75101Mnusrc3Cpny(?,?,?,?)}"
                            Else
                                vMicrosSQL = "{call spGetSQLdtRtlitm75101Mnusrc3(?,?,?)}"
                            End If
                        ElseIf m_gvintPOSOnlineInterfaceInUse = 1 Then
                            If pTypeMultiCpny = 1 Then
                                vMicrosSQL = "{call spGetSQLdtRtlitm75101Mnusrc3MicsCpny(?,?,?,?)}"
                            Else
                                vMicrosSQL = "{call spGetSQLdtRtlitm75101Mnusrc3Mics(?,?,?)}"
                            End If
                        ElseIf m_gvintPOSOnlineInterfaceInUse = 2 Then
                            If pTypeMultiCpny = 1 Then
                                vMicrosSQL = "{call spGetSQLdtRtlitm75101Mnusrc3PixelCpny(?,?,?,?)}"
                            Else
                                vMicrosSQL = "{call spGetSQLdtRtlitm75101Mnusrc3Pixel(?,?,?)}"
                            End If
                        Else
                            If pTypeMultiCpny = 1 Then
                                vMicrosSQL = "{call spGetSQLdtRtlitm75101Mnusrc3Cpny(?,?,?,?)}"
                            Else
                                vMicrosSQL = "{call spGetSQLdtRtlitm75101Mnusrc3(?,?,?)}"
                            End If
                        End If
                        sqlcmd = New Odbc.OdbcCommand(vMicrosSQL, sqlConncnConEvviTix)
                        ' The {call ...} escape text carries the ? markers, and ODBC binds
                        ' parameters by position. The order KeyOpt, sze, Rtp and then cpnyID must
                        ' therefore match the procedure signature; the names given here are not
                        ' used for binding.
                        sqlcmd.CommandType = CommandType.StoredProcedure
                        Try
                            sqlcmd.Parameters.Add("@KeyOpt", Odbc.OdbcType.NVarChar, 60).Value = dlvGroupOptions.Trim
                            sqlcmd.Parameters.Add("@sze", Odbc.OdbcType.NVarChar, 20).Value = dlvGroupSizeCategory.Trim
                            ' The interface number itself is passed as @Rtp, so the procedure
                            ' receives the same mode that chose its name.
                            sqlcmd.Parameters.Add("@Rtp", Odbc.OdbcType.Int).Value = m_gvintPOSOnlineInterfaceInUse
                            If pTypeMultiCpny = 1 Then
                                sqlcmd.Parameters.Add("@cpnyID", Odbc.OdbcType.Int).Value = pCpnyID
                            End If
                        Catch ex As Exception
                            MsgBox("Error #3337200 " & Err.Description & ". Please contact your system manager." & vintErrLocation)
                        End Try
                        Try
                            ' The shared connection is opened here and closed on both the success
                            ' and the error path. Callers should not expect it to stay open after
                            ' this method.
                            sqlConncnConEvviTix.Open()
                            sqldtr = sqlcmd.ExecuteReader
                            vintErrLocation = 4
                            If sqldtr.HasRows Then
vintErrLocation = 9
                                While sqldtr.Read
                                    ' This loop repeats the cached-row logic for the reader's
                                    ' rows: the same KeyOpt check, naming by interface, "0" id
                                    ' fallback and button numbering, continuing from the current
                                    ' value of vintTotalProductFound.
                                    If Not String.IsNullOrEmpty(sqldtr("KeyOpt").ToString) And sqldtr("KeyOpt").ToString.Trim.ToUpper = dlvGroupOptions.Trim.ToUpper Then
                                        vintTotalProductFiltered = vintTotalProductFiltered + 1

vintErrLocation = 7
                                        If m_gvintPOSOnlineInterfaceInUse = 1 Then
                                            If Not String.IsNullOrEmpty(sqldtr("ItmDs").ToString) And sqldtr("ItmDs").ToString.Trim <> "" Then
                                                vstrProductName = Microsoft.VisualBasic.Left(sqldtr("ItmDs").ToString.Trim, 40)
                                            ElseIf Not String.IsNullOrEmpty(sqldtr("ItmDsSH").ToString) Then
                                                vstrProductName = Microsoft.VisualBasic.Left(sqldtr("ItmDsSH").ToString.Trim, 40)
                                            Else
                                                vstrProductName = ""
                                            End If
                                        ElseIf m_gvintPOSOnlineInterfaceInUse = 2 Then
                                            If Not String.IsNullOrEmpty(sqldtr("ItmDscht").ToString) And sqldtr("ItmDscht").ToString.Trim <> "" Then
                                                vstrProductName = Microsoft.VisualBasic.Left(sqldtr("ItmDscht").ToString.Trim, 40)
                                            ElseIf Not String.IsNullOrEmpty(sqldtr("ItmDs").ToString) Then
                                                vstrProductName = Microsoft.VisualBasic.Left(sqldtr("ItmDs").ToString.Trim, 40)
                                            Else
                                                vstrProductName = ""
                                            End If
                                        Else
                                            vstrProductName = ShortOrFullItemName(sqldtr("ItmDsSH"), sqldtr("ItmDs"))
                                        End If
                                        If Not String.IsNullOrEmpty(sqldtr("ItmCd").ToString) Then
                                            vstrProductID = sqldtr("ItmCd").ToString.Trim
                                        Else
                                            vstrProductID = "0"
                                        End If
                                        If vintTotalProductFound <= vintTotalProductButtonList Then
                                            vbutton = "btnPrd" & PADL(vintTotalProductFound.ToString.Trim, "0", 2)
                                            Try
                                                vclsControlesDatabase.fnDisplayControlsInfoRecursive(Me, vbutton, vstrProductName.Trim, vstrProductID, vstrProductName.Trim, ctrlToolTipPrd, vNewMenuOptionsButtonBackColor, vNewMenuOptionsButtonForeColor)
                                            Catch ex As Exception
                                            End Try
                                        End If
                                        vintTotalProductFound = vintTotalProductFound + 1
                                    End If
                                End While
                            End If
                            ' Closing happens inside the Try; the Catch closes again so a failed
                            ' read does not leave the connection open.
                            sqlConncnConEvviTix.Close()
                        Catch ex As Exception
                            sqlConncnConEvviTix.Close()
                            MsgBox("Error #3337201 " & Err.Description & ". Please contact your system manager." & vintErrLocation)
                        End Try
                    End If
vintErrLocation = 450
                Else
                    ' The OLE DB path always uses the query text built at the start, with its size
                    ' filter and interface-dependent sort.
                    vMicsOLEDBView = vstrSQLQueryModifiers

                    Try
                        ' A new connection from gStrConnectionStringDB1 is created on each call
                        ' and kept in OledbConnEvviTix1.
                        OledbConnEvviTix1 = New OleDb.OleDbConnection(gStrConnectionStringDB1)
                    Catch ex As Exception
                        MsgBox("Error #3337202 " & Err.Description & ". Please contact your system manager." & vintErrLocation)
                    End Try
                    ' If creating the connection failed, OledbConnEvviTix1 keeps whatever it held
                    ' before, and the command uses that.
                    sqlcmdOLE = New OleDb.OleDbCommand(vMicsOLEDBView, OledbConnEvviTix1)
                    sqlcmdOLE.CommandType = CommandType.Text
                    ' OLE DB also binds by position, so KeyOpt has to be added before sze to match
                    ' the two ? markers. sze is added only when the query text contains a second
                    ' marker.
                    sqlcmdOLE.Parameters.AddWithValue("@KeyOpt", dlvGroupOptions.Trim)
                    If vstrSizeParameter <> "" Then
                        sqlcmdOLE.Parameters.AddWithValue("@sze", vstrSizeParameter)
                    End If

                    Try
                        OledbConnEvviTix1.Open()
                        sqldtrOLE = sqlcmdOLE.ExecuteReader
vintErrLocation = 4
                        If sqldtrOLE.HasRows Then
vintErrLocation = 9
                            While sqldtrOLE.Read
                                ' Each row goes through the same KeyOpt check, naming rules and
                                ' button numbering as the ODBC loop, so all three sources fill the
                                ' buttons the same way.
                                If Not String.IsNullOrEmpty(sqldtrOLE("KeyOpt").ToString) And sqldtrOLE("KeyOpt").ToString.Trim.ToUpper = dlvGroupOptions.Trim.ToUpper Then
                                    vintTotalProductFiltered = vintTotalProductFiltered + 1
vintErrLocation = 7
                                    If m_gvintPOSOnlineInterfaceInUse = 1 Then
                                        If Not String.IsNullOrEmpty(sqldtrOLE("ItmDs").ToString) And sqldtrOLE("ItmDs").ToString.Trim <> "" Then
                                            vstrProductName = Microsoft.VisualBasic.Left(sqldtrOLE("ItmDs").ToString.Trim, 40)
                                        ElseIf Not String.IsNullOrEmpty(sqldtrOLE("ItmDsSH").ToString) Then
                                            vstrProductName = Microsoft.VisualBasic.Left(sqldtrOLE("ItmDsSH").ToString.Trim, 40)
                                        Else
                                            vstrProductName = ""
                                        End If
                                    ElseIf m_gvintPOSOnlineInterfaceInUse = 2 Then
                                        If Not String.IsNullOrEmpty(sqldtrOLE("ItmDscht").ToString) And sqldtrOLE("ItmDscht").ToString.Trim <> "" Then
                                            vstrProductName = Microsoft.VisualBasic.Left(sqldtrOLE("ItmDscht").ToString.Trim, 40)
                                        ElseIf Not String.IsNullOrEmpty(sqldtrOLE("ItmDs").ToString) Then
                                            vstrProductName = Microsoft.VisualBasic.Left(sqldtrOLE("ItmDs").ToString.Trim, 40)
                                        Else
                                            vstrProductName = ""
                                        End If
                                    Else
                                        vstrProductName = ShortOrFullItemName(sqldtrOLE("ItmDsSH"), sqldtrOLE("ItmDs"))
                                    End If
                                    If Not String.IsNullOrEmpty(sqldtrOLE("ItmCd").ToString) Then
                                        vstrProductID = sqldtrOLE("ItmCd").ToString.Trim
                                    Else
                                        vstrProductID = "0"
                                    End If

                                    ' Rows past the button count are skipped for display but still
                                    ' counted.
                                    If vintTotalProductFound <= vintTotalProductButtonList Then
                                        vbutton = "btnPrd" & PADL(vintTotalProductFound.ToString.Trim, "0", 2)

                                        ' 20150903
                                        Try
                                            vclsControlesDatabase.fnDisplayControlsInfoRecursive(Me, vbutton, vstrProductName.Trim, vstrProductID, vstrProductName.Trim, ctrlToolTipPrd, vNewMenuOptionsButtonBackColor, vNewMenuOptionsButtonForeColor)
                                        Catch ex As Exception

                                        End Try

                                    End If
                                    vintTotalProductFound = vintTotalProductFound + 1
                                End If
                            End While
                        End If
                        ' The connection is closed before the reader. On error only the connection
                        ' is closed and a message is shown.
                        OledbConnEvviTix1.Close()
                        sqldtrOLE.Close()
                    Catch ex As Exception
                        OledbConnEvviTix1.Close()
                        MsgBox("Error #3337204 " & Err.Description & ". Please contact your system manager." & vintErrLocation)
                    End Try
                End If
            Catch ex As Exception
                MsgBox("Error #3337205 " & Err.Description & ". Please contact your system manager." & vintErrLocation)
            End Try
            ' 20180105
            If (vintTotalProductFound - 1 > 30) Then
                btnMoreProd.Enabled = True
            Else
                btnMoreProd.Enabled = False
            End If

            Try
                ' A final pass over every button, using the same names as the first loop, calls
                ' fnClearButtonsControlsEmptyInfoRecursive after the filling is done. Failures for
                ' individual buttons are ignored.
                For i As Int32 = 1 To vintTotalProductButtonList
                    vbutton = "btnPrd" & PADL(i.ToString.Trim, "0", 2)
                    Try
                        vclsControlesDatabase.fnClearButtonsControlsEmptyInfoRecursive(Me, vbutton)
                    Catch ex As Exception
                    End Try
                Next
            Catch ex As Exception
            End Try

        Catch ex As Exception
            ' Carries the last progress marker reached, which helps locate the failing step.
            MsgBox("Error #3337206 " & Err.Description & ". Please contact your system manager." & vintErrLocation)
        End Try
    End Sub

    ''' <summary>
    ''' The name on a product or offer button when the interface is neither 1 nor 2: the short
    ''' description (ItmDsSH), else the full one (ItmDs), trimmed and cut to 40 characters.
    ''' </summary>
    Private Function ShortOrFullItemName(ByVal pShortName As Object, ByVal pFullName As Object) As String
        ' A DBNull column turns into an empty string through ToString, so a missing short
        ' description falls through to the full one.
        Dim vstrName As String = pShortName.ToString.Trim
        If vstrName = "" Then vstrName = pFullName.ToString.Trim
        ' Left returns the whole string when it is shorter than 40. For example, an empty short
        ' name and a full name "Chicken Burger" give "Chicken Burger".
        Return Microsoft.VisualBasic.Left(vstrName, 40)
    End Function
End Class
