' Edits the rows of DataSet and DataTable objects in place, finds a storage location for an item
' with a database query, numbers products into pages by category, and fills in or clears named
' buttons anywhere in a control tree. The row helpers each work on one table chosen by name and
' write, copy, sum or negate a named column. They report exceptions in a message box instead of
' passing them to the caller. LlenarUbicacionDataSet passes each row's itm to
' BuscarUbicacionRebajar, which opens and closes the given connection itself, so the connection
' must be closed when either is called. SetProductPagesByCategory calls SetProductCategoryPage
' once per category row, and the two recursive walkers stop at the first button whose per-control
' method returns something other than Nothing.
Imports System.Windows.Forms
Imports System.Data.SqlClient
Imports System.Web.Script.Serialization

Partial Public Class ClassDataControles
    ''' <summary>
    ''' Numbers the field 0, 1, 2, ... in the table's current row order and skips rows marked
    ''' Deleted, because reading or writing a deleted row's fields throws. Example: rows in states
    ''' Added, Deleted, Modified get 0, nothing, 1.
    ''' </summary>
    Public Sub RenumerarSecuencia(ByVal idrNombreCampo As String, ByVal idrTabla As String, ByVal idrdsDataSet As DataSet)
        Dim lngcont As Int32 = 0
        Dim mdrDataRowActual As DataRow
        Dim ActualNumPre As Int32 = 0

        ActualNumPre = 0

        Try
            For lngcont = 0 To idrdsDataSet.Tables(idrTabla).Rows.Count - 1
                mdrDataRowActual = idrdsDataSet.Tables(idrTabla).Rows(lngcont)
                If mdrDataRowActual.RowState <> DataRowState.Deleted Then
                    mdrDataRowActual.Item(idrNombreCampo.Trim) = ActualNumPre
                    ActualNumPre = ActualNumPre + 1
                End If
            Next
        Catch excError As Exception
            ' A missing table or column, or a value the column cannot hold, ends the loop here;
            ' rows numbered before the error keep their new values.
            MessageBox.Show(excError.Message & " Errores ")
        End Try
    End Sub
    ''' <summary>
    ''' Writes the same value into the named column of every row. A row marked Deleted makes the
    ''' assignment throw, which stops the loop after the earlier rows have changed.
    ''' </summary>
    Public Sub CambiarContenidoCampoDs(ByVal idrNombreCampo As String, _
                                      ByVal idrContenidoCampo As Object, _
                                      ByVal idrTabla As String, _
                                      ByVal idrdsDataSet As DataSet)

        Dim mdrDataRowActual As DataRow

        Try

            For Each mdrDataRowActual In idrdsDataSet.Tables(idrTabla).Rows
                mdrDataRowActual.Item(idrNombreCampo.Trim) = idrContenidoCampo
            Next
        Catch excError As Exception
            MessageBox.Show(excError.Message & " Errores ")
        End Try
    End Sub
    ''' <summary>
    ''' Changes every matching row, not just the first: a row matches when its key column, trimmed,
    ''' equals the trimmed parameter. Unlike CambiarValorUnCampoDt, neither side is upper-cased.
    ''' </summary>
    Public Sub CambiarValorUnCampoDs(ByVal idrCampoIndice As String, _
                        ByVal idrParametroCampo As String, _
                        ByVal idrNombreCampo As String, _
                        ByVal idrContenidoCampo As Object, _
                        ByVal idrTabla As String, _
                        ByVal idrdsDataSet As DataSet)

        Dim mdrDataRowActual As DataRow
        Try
            For Each mdrDataRowActual In idrdsDataSet.Tables(idrTabla).Rows
                If (Trim(mdrDataRowActual.Item(idrCampoIndice.Trim)) = idrParametroCampo.Trim) Then
                    mdrDataRowActual.Item(idrNombreCampo.Trim) = idrContenidoCampo
                End If
            Next
        Catch excError As Exception
            MessageBox.Show(excError.Message & " Errores ")
        End Try
    End Sub
    ''' <summary>
    ''' Same as CambiarValorUnCampoDs, but it takes a DataTable directly and upper-cases both
    ''' trimmed sides, so a key of "ab " matches a parameter of "AB".
    ''' </summary>
    Public Sub CambiarValorUnCampoDt(ByVal idrCampoIndice As String, _
                        ByVal idrParametroCampo As String, _
                        ByVal idrNombreCampo As String, _
                        ByVal idrContenidoCampo As Object, _
                       ByVal idrdsDataTable As DataTable)

        Dim mdrDataRowActual As DataRow
        Try
            For Each mdrDataRowActual In idrdsDataTable.Rows
                If (UCase((Trim(mdrDataRowActual.Item(idrCampoIndice.Trim)))) = UCase(Trim(idrParametroCampo))) Then
                    mdrDataRowActual.Item(idrNombreCampo.Trim) = idrContenidoCampo
                End If
            Next
        Catch excError As Exception
            MessageBox.Show(excError.Message & " Errores ")
        End Try
    End Sub
    ''' <summary>
    ''' Adds up the named column over all rows and skips DBNull values; the addition is late bound,
    ''' so each value must convert to Double. An empty table gives 0.
    ''' </summary>
    Public Function SumarColumnaCampoDs(ByVal idrNombreCampo As String, _
                                      ByVal idrTabla As String, _
                                      ByVal idrdsDataSet As DataSet) As Double

        Dim mdrDataRowActual As DataRow
        Dim SumaDocumento As Double = 0

        Try
            For Each mdrDataRowActual In idrdsDataSet.Tables(idrTabla).Rows
                If Not IsDBNull(mdrDataRowActual.Item(idrNombreCampo.Trim)) Then
                    SumaDocumento = SumaDocumento + mdrDataRowActual.Item(idrNombreCampo.Trim)
                End If
            Next

            Return SumaDocumento

        Catch excError As Exception
            ' After the message the function falls through and returns the Double default 0, which
            ' a caller cannot tell apart from a real zero total.
            MessageBox.Show(excError.Message & " Errores ")
        End Try
    End Function
    ''' <summary>
    ''' Multiplies each non-empty value by -1, so 5 becomes -5 and -3 becomes 3; calling it twice
    ''' restores the original values.
    ''' </summary>
    Public Sub CambiarSignoCantidadDataSet(ByVal idrNombreCampo As String, _
                                    ByVal idrTabla As String, _
                                    ByVal idrdsDataSet As DataSet)

        Dim mdrDataRowActual As DataRow

        Try
            For Each mdrDataRowActual In idrdsDataSet.Tables(idrTabla).Rows
                ' ToString of DBNull is an empty string, so null quantities are left as they are.
                If Not String.IsNullOrEmpty(mdrDataRowActual.Item(idrNombreCampo.Trim).ToString.ToUpper) Then
                    mdrDataRowActual.Item(idrNombreCampo.Trim) = mdrDataRowActual.Item(idrNombreCampo.Trim) * -1
                End If
            Next
        Catch excError As Exception
            MessageBox.Show(excError.Message & " Errores ")
        End Try
    End Sub
    ''' <summary>
    ''' Reads every row for one item from the given table and returns the ubica of the row with the
    ''' largest positive qty. Rows with qty zero or below serve only as a fallback. Returns "" when
    ''' nothing is found or an error occurs.
    ''' </summary>
    Public Function BuscarUbicacionRebajar(ByVal idrItem As String, _
                                            ByVal idrCantidadRebajar As Double, _
                                            ByVal idrTabla As String, _
                                        ByVal idrSqlConexion As SqlConnection) As String
        Dim comando As SqlCommand
        Dim QueryUbicacion As String = ""
        Dim drDataReader As SqlDataReader
        Dim CantidadLeida As Double
        Dim CantidadUbic As Double
        Dim LoteUbic As String
        Dim DevolverYa As Boolean = False
        Dim UbicacionNula As String = ""
        Dim UbicacionRequerida As String = ""
        Dim Ubicacion(100) As String
        Dim Lote(100) As String
        Dim Indice As Integer = 0
        Dim UbicacionDevolver As String = ""

        BuscarUbicacionRebajar = ""

        ' Only itm is bound as a parameter; the trimmed table name goes into the query text as
        ' given. Ordering by ubica decides ties and which fallback row is kept.
        QueryUbicacion = "Select * from " & idrTabla.Trim & " where itm = @itm order by ubica,itm"

        comando = New SqlCommand(QueryUbicacion, idrSqlConexion)
        ' A Nothing item is sent as an empty string.
        comando.Parameters.AddWithValue("@itm", If(idrItem, ""))
        CantidadUbic = 0

        Try
            ' Open throws if the connection is already open; the catch then closes it, and the
            ' function returns "".
            idrSqlConexion.Open()
            drDataReader = comando.ExecuteReader
            If drDataReader.HasRows Then
                While drDataReader.Read
                    ' ToString of DBNull is empty, so rows with a null ubica or a null qty are
                    ' ignored entirely.
                    If Not String.IsNullOrEmpty(drDataReader("ubica").ToString.ToUpper) And Not String.IsNullOrEmpty(drDataReader("qty").ToString.ToUpper) Then
                        CantidadLeida = drDataReader("qty")
                        If CantidadLeida > 0 Then
                            ' The strict > keeps the first location in ubica order when two rows
                            ' share the top quantity. Example: A=5, B=8, C=8 returns B.
                            If CantidadLeida > CantidadUbic Then
                                CantidadUbic = CantidadLeida
                                UbicacionDevolver = drDataReader("ubica")
                            End If
                        Else
                            ' This is overwritten on every non-positive row, so the fallback is
                            ' the last such location in ubica order. Example: A=0, B=-2 with no
                            ' positive rows returns B.
                            UbicacionNula = drDataReader("ubica")
                        End If
                    End If
                End While
            End If
            drDataReader.Close()
            idrSqlConexion.Close()
            ' When no row had both fields filled, both candidates are still "" and that is what is
            ' returned.
            If CantidadUbic > 0 Then
                BuscarUbicacionRebajar = UbicacionDevolver
            Else
                BuscarUbicacionRebajar = UbicacionNula
            End If
        Catch sqlError As Exception
            idrSqlConexion.Close()
            MessageBox.Show(" El error es en buscarubicacionrebajar " & sqlError.Message)
        End Try
    End Function
    ''' <summary>
    ''' Checks, ignoring case, whether the table has a column whose ToString text equals the trimmed
    ''' name.
    ''' </summary>
    Public Function VerificarCamposDataSet(ByVal idrNombreCampo As String,
                                     ByVal idrTabla As String,
                                     ByVal idrdsDataSet As DataSet) As Boolean

        Dim mdrDataColumnActual As DataColumn
        Dim lbSwCreado As Boolean = False

        Try
            For Each mdrDataColumnActual In idrdsDataSet.Tables(idrTabla).Columns
                If idrNombreCampo.Trim.ToUpper = mdrDataColumnActual.ToString.ToUpper Then
                    lbSwCreado = True
                    Exit For
                End If
            Next

            If lbSwCreado Then
                Return True
            Else
                Return False
            End If

        Catch excError As Exception
            ' A missing table ends up here; after the message the function returns the Boolean
            ' default False.
            MessageBox.Show(excError.Message & " Errores ")
        End Try
    End Function
    ''' <summary>
    ''' For every row, looks up a location for its itm in the UbicaxLoc table and writes it into
    ''' ubica. Each row runs its own query and opens and closes the connection once. The rows need
    ''' qty, itm and ubica columns.
    ''' </summary>
    Public Sub LlenarUbicacionDataSet(ByVal idrTabla As String, _
                                        ByVal idrdsDataSet As DataSet, _
                                        ByVal idrSqlConexion As SqlConnection)

        Dim mdrDataRowActual As DataRow
        Dim CantidadRebajar As Double = 0
        Dim Ubicacion As String = ""

        Try
            For Each mdrDataRowActual In idrdsDataSet.Tables(idrTabla).Rows
                ' Comparing the runtime type name detects DBNull; a null qty is passed on as 0.
                If mdrDataRowActual.Item("qty").GetType().ToString().ToUpper() <> "SYSTEM.DBNULL" Then
                    CantidadRebajar = mdrDataRowActual.Item("qty")
                Else
                    CantidadRebajar = 0
                End If
                If mdrDataRowActual.Item("itm").GetType().ToString().ToUpper() <> "SYSTEM.DBNULL" Then
                    Ubicacion = BuscarUbicacionRebajar(Trim(mdrDataRowActual.Item("itm")), CantidadRebajar, "UbicaxLoc", idrSqlConexion)
                Else
                    Ubicacion = ""
                End If
                mdrDataRowActual.Item("ubica") = Ubicacion
            Next
        Catch excError As Exception
            MessageBox.Show(excError.Message & " Errores ")
        End Try
    End Sub
    ''' <summary>
    ''' For each category row whose keyopt and grp are both non-blank, works out how many pages its
    ''' products fill and stores that in _pages. Rows with a blank key keep their old _pages value.
    ''' </summary>
    Public Sub SetProductPagesByCategory(ByVal idtDataTableCategory As DataTable, ByVal dtRtLitm75101ProductsDT As DataTable, ByVal pTypeMultiCpny As Boolean, ByVal pCpnyID As Integer)
        Dim dataRowActual As DataRow
        Dim strCatg As String = ""
        Dim strMenu As String = ""
        Dim strCpnyID As Integer = 0
        Dim pages As Integer = 0

        ' Any exception is swallowed without a message and ends the loop; rows processed before it
        ' keep their new _pages.
        Try
            For Each dataRowActual In idtDataTableCategory.Rows
                strCatg = dataRowActual.Item("keyopt").ToString.Trim
                strMenu = dataRowActual.Item("grp").ToString.Trim
                ' A DBNull or 0 CpnyID falls back to pCpnyID, so the caller's company applies to
                ' rows that have none.
                strCpnyID = If(IsDBNull(dataRowActual.Item("CpnyID")), 0, dataRowActual.Item("CpnyID"))
                If strCpnyID = 0 Then
                    strCpnyID = pCpnyID
                End If
                If strCatg.Trim <> "" And strMenu.Trim <> "" Then
                    pages = SetProductCategoryPage(strCatg.Trim, strMenu.Trim, dtRtLitm75101ProductsDT, pTypeMultiCpny, strCpnyID)
                    dataRowActual.Item("_pages") = pages
                End If
            Next
        Catch ex As Exception

        End Try
    End Sub
    ''' <summary>
    ''' Stamps _page on the product rows that match the category and menu, 29 rows per page, and
    ''' returns the page counter. A blank category or menu exits before the Try and returns the
    ''' Integer default 0.
    ''' </summary>
    Public Function SetProductCategoryPage(ByVal pCategory As String, ByVal pMenu As String, ByVal dtRtLitm75101Products_DT As DataTable, ByVal pTypeMultiCpny As Boolean, ByVal pCpnyID As Integer) As Integer
        Dim rowIndex As Integer = 0
        Dim iPage As Integer = 0

        Dim dtRelActual() As DataRow
        Dim i As Integer = 0
        Dim X As Integer = 0

        Dim lngpag_ As Integer = 0
        Dim lng_tvi As Integer = 0

        ' iPage is only a progress marker, appended to the error messages to show which step
        ' failed.
        iPage = 1
        If pCategory.Trim = "" Or pMenu.Trim = "" Then Exit Function
        Dim cur_itemCtgValue As String
        Dim cur_itmMnuValue As String
        Dim CurrentPage As Integer = 0
        Dim ProductsOrderRow As Integer = 0

        ProductsOrderRow = 0
        CurrentPage = 0

        ' Apostrophes and commas are removed before the values are placed in the Select filter
        ' text, where an apostrophe would end the quoted literal.
        pCategory = pCategory.Replace("'", "")
        pCategory = pCategory.Replace(",", "")

        pMenu = pMenu.Replace("'", "")
        pMenu = pMenu.Replace(",", "")

        Try
            iPage = 2
            ' In multi-company mode the filter is also limited to pCpnyID; either way the rows
            ' come back sorted by keyopt.
            If pTypeMultiCpny Then
                dtRelActual = dtRtLitm75101Products_DT.Select("keyopt = '" + pCategory.Trim + "' and grp = '" + pMenu.Trim + "' and CpnyID = " & pCpnyID, ("keyopt"))
            Else
                dtRelActual = dtRtLitm75101Products_DT.Select("keyopt = '" + pCategory.Trim + "' and grp = '" + pMenu.Trim + "'", ("keyopt"))
            End If
            iPage = 3
            CurrentPage = 1
            ProductsOrderRow = 1
            iPage = 4
            If Not dtRelActual Is Nothing Then
                Try
                    For i = 0 To dtRelActual.Length - 1
                        iPage = 7
                        If Not String.IsNullOrEmpty(dtRelActual(i).Item("keyopt").ToString) Then
                            iPage = 8
                            ' Re-checks each row's keyopt, trimmed and lower-cased, against the
                            ' category. Rows that fail this get no _page and do not advance the
                            ' counter.
                            If pCategory.Trim.ToLower = dtRelActual(i).Item("keyopt").ToString.Trim.ToLower Then
                                dtRelActual(i).Item("_page") = CurrentPage
                                ProductsOrderRow += 1
                                ' The counter starts at 1 and is raised after each stamped row, so
                                ' the 29th row pushes it to 30 and opens the next page. Example:
                                ' 29 rows all get page 1 and the function returns 2; 30 rows
                                ' return 2; no rows return 1.
                                If ProductsOrderRow >= 30 Then
                                    ProductsOrderRow = 1
                                    CurrentPage += 1
                                End If
                            End If
                        End If
                    Next
                Catch ex As Exception
                    MsgBox("Error #564242, " & Err.Description & ". Please contact your system manager. " & iPage)
                End Try
            End If
        Catch ex As Exception
            MsgBox("Error #565246, " & Err.Description & ". Please contact your system manager. " & iPage)
        End Try
        ' This is reached even after an error is caught, so a count from a partly processed list
        ' can be returned.
        Return CurrentPage
    End Function
    ''' <summary>
    ''' Copies Localid into LocalidTrx on every row; both columns must exist or the first row raises
    ''' the error message.
    ''' </summary>
    Public Sub CambiarLocalidadDataSet(ByVal idrTabla As String, _
                                ByVal idrdsDataSet As DataSet)

        Dim mdrDataRowActual As DataRow

        Try
            For Each mdrDataRowActual In idrdsDataSet.Tables(idrTabla).Rows
                mdrDataRowActual.Item("LocalidTrx") = mdrDataRowActual.Item("Localid")
            Next
        Catch excError As Exception
            MessageBox.Show(excError.Message & " Errores ")
        End Try
    End Sub
    ''' <summary>
    ''' Copies the origin column into the destination column on every row and leaves the origin
    ''' unchanged. Unlike the other helpers, the column names are not trimmed.
    ''' </summary>
    Public Sub IntercambiarContenidoCamposDs(ByVal idrCampoOrigen As String,
                                    ByVal idrCampoDestino As String,
                                    ByVal idrTabla As String, _
                                    ByVal idrdsDataSet As DataSet)

        Dim mdrDataRowActual As DataRow

        Try
            For Each mdrDataRowActual In idrdsDataSet.Tables(idrTabla).Rows
                mdrDataRowActual.Item(idrCampoDestino) = mdrDataRowActual.Item(idrCampoOrigen)
            Next
        Catch excError As Exception
            MessageBox.Show(excError.Message & " Errores ")
        End Try
    End Sub
    ''' <summary>
    ''' Marks every row for deletion. It runs from the last index to the first because Delete on a
    ''' row that was added and never accepted removes it from the collection at once, which would
    ''' shift later indices. Other rows stay in the table as Deleted until changes are accepted.
    ''' </summary>
    Public Sub EliminarRegistrosRecordSet(ByVal idrTabla As String, _
                               ByVal idrdsDataSet As DataSet)

        Dim lngcont As Int32 = 0

        Try

            For lngcont = idrdsDataSet.Tables(idrTabla).Rows.Count - 1 To 0 Step -1
                idrdsDataSet.Tables(idrTabla).Rows(lngcont).Delete()
            Next

        Catch excError As Exception
            MessageBox.Show(excError.Message & " Errores ")
        End Try
    End Sub
    ''' <summary>
    ''' DataSet.Clear drops every row of every table without marking them Deleted, so a later
    ''' adapter update sends no deletes, unlike rows removed with EliminarRegistrosRecordSet.
    ''' </summary>
    Public Sub LimpiarDataSet(ByVal idrdsDataSet As DataSet)
        Try
            idrdsDataSet.Clear()
        Catch excError As Exception
            MessageBox.Show(excError.Message & " Errores ")
        End Try
    End Sub
    ''' <summary>
    ''' Empties the data, rebinds the grid to the now empty DataSet and repaints it.
    ''' </summary>
    Public Sub LimpiarDataGrid(ByVal idrdsDataSet As DataSet, ByVal dgrdGrid As DataGrid)
        Try
            idrdsDataSet.Clear()
            dgrdGrid.DataSource = idrdsDataSet
            dgrdGrid.Refresh()
        Catch excError As Exception
            MessageBox.Show(excError.Message & " Errores ")
        End Try
    End Sub
    ''' <summary>
    ''' Acts only when the control's runtime type name is exactly Button, so subclasses of Button
    ''' never match. A name match (trimmed, ignoring case) returns True whether or not the button
    ''' was changed; any other control returns Nothing, which the recursive walker reads as not
    ''' found.
    ''' </summary>
    Public Function ClearButtonEmptyInfoCtrlDetail(ByVal cfdControlSelected As Control, _
                                          ByVal cfdNombreControlToSearch As String)

        Dim cntrctrl As Control = cfdControlSelected
        Dim cfdTIpoObjeto As String
        Dim btnButton As Button

        Try
            cfdTIpoObjeto = (cfdControlSelected.GetType.Name.ToUpperInvariant)
            If cfdTIpoObjeto = "BUTTON" Then
                Try
                    If cfdControlSelected.Name.ToString.Trim.ToUpper = cfdNombreControlToSearch.Trim.ToUpper Then
                        btnButton = CType(cfdControlSelected, Button)
                        ' Only a button with blank text is reset: its tag is emptied, it is
                        ' disabled, and its tooltip is cleared through a newly created ToolTip
                        ' component.
                        If btnButton.Text.Trim = "" Then
                            btnButton.Tag = ""
                            btnButton.Enabled = False
                            btnButton.Refresh()
                            Dim toolTip2 As New ToolTip()
                            toolTip2.SetToolTip(btnButton, String.Empty)
                        End If
                        Return True
                    End If
                Catch objException As Exception
                    MsgBox(Err.Description)
                End Try
            End If
        Catch oException As Exception

        End Try
        Return Nothing
    End Function
    ''' <summary>
    ''' Searches depth first through the children of lcwControlSel. Buttons go to
    ''' ClearButtonEmptyInfoCtrlDetail, and every other control is searched recursively. The first
    ''' result that is not Nothing is returned at once, so only the first button with the name is
    ''' handled, and children of a Button are never searched.
    ''' </summary>
    Public Function fnClearButtonsControlsEmptyInfoRecursive(ByRef lcwControlSel As Control, _
                                   ByVal bcStrNombreControlButton As String)

        Dim X As Integer
        Dim hStr As String
        Dim iReturn


        ' Any exception ends the search and returns Nothing, which looks the same to the caller as
        ' a button that was not found.
        Try
            If lcwControlSel.Controls.Count > 0 Then
                For X = 0 To lcwControlSel.Controls.Count - 1
                    hStr = lcwControlSel.Controls.Item(X).GetType.Name.ToUpperInvariant.Trim
                    Select Case hStr
                        Case "BUTTON"
                            iReturn = ClearButtonEmptyInfoCtrlDetail(lcwControlSel.Controls.Item(X), bcStrNombreControlButton)
                            If iReturn Is Nothing Then
                            Else
                                Return iReturn
                            End If
                        Case Else
                            iReturn = fnClearButtonsControlsEmptyInfoRecursive(lcwControlSel.Controls.Item(X), bcStrNombreControlButton)
                            If iReturn Is Nothing Then
                            Else
                                Return iReturn
                            End If
                    End Select
                Next
            Else
                Return Nothing
            End If
        Catch oException As Exception

        End Try

        Return Nothing
    End Function
    ''' <summary>
    ''' For a Button whose name matches (trimmed, ignoring case), sets text, tag, colours and
    ''' tooltip, enables it and returns True. The tooltip goes through the caller's ToolTip. Any
    ''' other control returns Nothing.
    ''' </summary>
    Public Function DisplayInfoCtrlDetail(ByVal cfdControlSelected As Control, _
                                          ByVal cfdNombreControlToSearch As String, _
                                          ByVal cfdTextToDisplay As String, _
                                          ByVal cfdValueTag As Object, _
                                          ByVal cfdToolTipText As String, _
                                          ByRef bcToolTipCtrl As ToolTip, _
                                          ByVal bcBackColor As System.Drawing.Color, _
                                          ByVal bcForeColor As System.Drawing.Color)

        Dim cntrctrl As Control = cfdControlSelected
        Dim cfdTIpoObjeto As String
        Dim btnButton As Button

        Try
            cfdTIpoObjeto = (cfdControlSelected.GetType.Name.ToUpperInvariant)
            If cfdTIpoObjeto = "BUTTON" Then
                Try
                    If cfdControlSelected.Name.ToString.Trim.ToUpper = cfdNombreControlToSearch.Trim.ToUpper Then
                        btnButton = CType(cfdControlSelected, Button)
                        btnButton.Text = cfdTextToDisplay.Trim
                        btnButton.Tag = cfdValueTag
                        btnButton.Enabled = True
                        btnButton.BackColor = bcBackColor
                        btnButton.ForeColor = bcForeColor
                        btnButton.Refresh()
                        bcToolTipCtrl.SetToolTip(btnButton, cfdToolTipText.Trim)
                        Return True
                    End If
                Catch objException As Exception
                    MsgBox(Err.Description)
                End Try
            End If
        Catch oException As Exception

        End Try
        Return Nothing
    End Function
    ''' <summary>
    ''' Does the same as DisplayInfoCtrlDetail and also sets a background image, stretched to fill
    ''' the button.
    ''' </summary>
    Public Function DisplayInfoCtrlDetailImg(ByVal cfdControlSelected As Control,
                                          ByVal cfdNombreControlToSearch As String,
                                          ByVal cfdTextToDisplay As String,
                                          ByVal cfdValueTag As Object,
                                          ByVal cfdToolTipText As String,
                                          ByRef bcToolTipCtrl As ToolTip,
                                          ByVal bcBackColor As System.Drawing.Color,
                                          ByVal bcForeColor As System.Drawing.Color,
                                          ByVal bcPictImg As System.Drawing.Image)

        Dim cntrctrl As Control = cfdControlSelected
        Dim cfdTIpoObjeto As String
        Dim btnButton As Button

        Try
            cfdTIpoObjeto = (cfdControlSelected.GetType.Name.ToUpperInvariant)
            If cfdTIpoObjeto = "BUTTON" Then
                Try
                    If cfdControlSelected.Name.ToString.Trim.ToUpper = cfdNombreControlToSearch.Trim.ToUpper Then
                        btnButton = CType(cfdControlSelected, Button)
                        btnButton.Text = cfdTextToDisplay.Trim
                        btnButton.Tag = cfdValueTag
                        btnButton.Enabled = True
                        btnButton.BackColor = bcBackColor
                        btnButton.ForeColor = bcForeColor
                        btnButton.BackgroundImage = bcPictImg
                        btnButton.BackgroundImageLayout = ImageLayout.Stretch
                        btnButton.ImageAlign = ContentAlignment.TopRight
                        btnButton.Refresh()
                        bcToolTipCtrl.SetToolTip(btnButton, cfdToolTipText.Trim)
                        Return True
                    End If
                Catch objException As Exception
                    MsgBox(Err.Description)
                End Try
            End If
        Catch oException As Exception

        End Try
        Return Nothing
    End Function
    ''' <summary>
    ''' Walks the tree the same way as fnClearButtonsControlsEmptyInfoRecursive and hands the
    ''' display values to DisplayInfoCtrlDetail for the first matching button; the image variant is
    ''' never called from here. Returns True when a button was found, otherwise Nothing, including
    ''' after a swallowed exception.
    ''' </summary>
    Public Function fnDisplayControlsInfoRecursive(ByRef lcwControlSel As Control, _
                                    ByVal bcStrNombreControlButton As String, _
                                    ByVal bcTextToDisplay As String, _
                                    ByVal bcValueTag As Object, _
                                    ByVal bcToolTipText As String, _
                                    ByRef bcToolTipCtrl As ToolTip, _
                                    ByVal bcBackColor As System.Drawing.Color, _
                                    ByVal bcForeColor As System.Drawing.Color)

        Dim X As Integer
        Dim hStr As String
        Dim iReturn


        Try
            If lcwControlSel.Controls.Count > 0 Then
                For X = 0 To lcwControlSel.Controls.Count - 1
                    hStr = lcwControlSel.Controls.Item(X).GetType.Name.ToUpperInvariant.Trim
                    Select Case hStr
                        Case "BUTTON"
                            iReturn = DisplayInfoCtrlDetail(lcwControlSel.Controls.Item(X), bcStrNombreControlButton, bcTextToDisplay, bcValueTag, bcToolTipText, bcToolTipCtrl, bcBackColor, bcForeColor)
                            If iReturn Is Nothing Then
                            Else
                                Return iReturn
                            End If
                        Case Else
                            iReturn = fnDisplayControlsInfoRecursive(lcwControlSel.Controls.Item(X), bcStrNombreControlButton, bcTextToDisplay, bcValueTag, bcToolTipText, bcToolTipCtrl, bcBackColor, bcForeColor)
                            If iReturn Is Nothing Then
                            Else
                                Return iReturn
                            End If
                    End Select
                Next
            Else
                Return Nothing
            End If
        Catch oException As Exception

        End Try

        Return Nothing
    End Function
End Class
