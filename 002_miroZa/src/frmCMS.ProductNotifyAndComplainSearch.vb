' Handles two actions on this form: marking an out-of-sales product as ready for sale, and
' searching the complaints grid. The ready-for-sale handler takes item, name and location from the
' selected out-of-sales row into text boxes. It then runs an update procedure over ODBC, removes
' the item/location record with DeleteProductNotifyedSelected, and requeries the out-of-sales list
' for that location. Each database step opens its form-level connection just before executing and
' closes it afterwards, and on failure only while it is open. The complaint search either reloads
' and filters the dv2 view or hands a grid lookup to ClassDataControles.
Imports System.Data.SqlClient
Imports System.Data.Odbc

Partial Public Class frmCMS
    Inherits System.Windows.Forms.Form

    Private Sub btnDeleteNotify_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnDeleteNotify.Click
        Try

            ' A CurrentRowIndex of -1 means no row is selected, so reading cells below would fail.
            If Me.dgrdOutofsales.CurrentRowIndex = -1 Then
                Exit Sub
            End If
            ' Columns 0, 1 and 2 are copied into the text boxes, whose trimmed values feed both
            ' procedures and the requery further down.
            txtItemReady.Text = dgrdOutofsales(dgrdOutofsales.CurrentRowIndex, 0)
            txtItemNameReady.Text = dgrdOutofsales(dgrdOutofsales.CurrentRowIndex, 1)
            txtLocationReady.Text = dgrdOutofsales(dgrdOutofsales.CurrentRowIndex, 2)

            Dim varComand As String
            ' ODBC call escape syntax: the four ? markers are bound by position in the order the
            ' parameters are added, so the names given to Add do not match them up.
            varComand = "{call spUpdateSQLTabledtItmout20120r1(?,?,?,?)}"

            Dim sqlcomand As New OdbcCommand(varComand, sqlConnEvviTixOdbcUpdate15)

            ' Creating a new command using the parameters.
            sqlcomand.CommandType = CommandType.StoredProcedure

            Try
                ' Keep these Add calls in the procedure's parameter order: item, location, a fixed
                ' note of up to 180 characters, then the integer 3.
                Dim in_Item As OdbcParameter = sqlcomand.Parameters.Add("@itmcd", OdbcType.NVarChar, 20)
                in_Item.Value = txtItemReady.Text.Trim
                in_Item = sqlcomand.Parameters.Add("@stcd", OdbcType.NVarChar, 20)
                in_Item.Value = txtLocationReady.Text.Trim
                in_Item = sqlcomand.Parameters.Add("@nte", OdbcType.NVarChar, 180)
                in_Item.Value = "Item ready for sales"
                in_Item = sqlcomand.Parameters.Add("@ntfyd", OdbcType.Int)
                in_Item.Value = 3
            Catch ex As Exception
                Me.stbStatus.Items(0).Text = "Error 41001, Creating parameter to send orders. Please Contact your system manager." & ex.Message.ToString
                sqlcomand.Dispose()
                sqlConnEvviTixOdbcUpdate15.Close()
                Exit Sub
            End Try

            ' executing stored procedure.
            Try
                ' Opening here assumes the connection is closed on entry; it is closed again on
                ' success and in the catch below.
                sqlConnEvviTixOdbcUpdate15.Open()
                sqlcomand.ExecuteNonQuery()
                ' Closing connection. 
                sqlConnEvviTixOdbcUpdate15.Close()
            Catch ex As Exception
                Me.stbStatus.Items(0).Text = "Error 41001, " & ex.Message.ToString & ". Please Contact your system manager."
                sqlcomand.Dispose()
                If sqlConnEvviTixOdbcUpdate15.State = ConnectionState.Open Then
                    sqlConnEvviTixOdbcUpdate15.Close()
                End If
                Exit Sub
            End Try

            ' Reached only after the update succeeded, so a failed update leaves the grid and the
            ' notify group unchanged.
            grpNotify.BringToFront()
            grpNotify.Visible = True
            vlngNotifyProductReadyCounter = 0
            vboolNotifyCallCenterProductReady = True
            ' The delete runs before the requery so the refreshed list is read after the record
            ' for this item and location is removed.
            Call DeleteProductNotifyedSelected(txtItemReady.Text.Trim, txtLocationReady.Text.Trim)
            Call StartQueryProductsOutofSales("", txtLocationReady.Text.Trim)
        Catch ex As Exception
            ' Err.Description reports the same failure as ex, through the VB Err object.
            MsgBox("Error #e440990, " & Err.Description & ". Please contact your system manager. ", , )
        End Try
    End Sub

    Private Sub DeleteProductNotifyedSelected(ByVal pstrItemReady As String, ByVal pstrLocationReady As String)
        Try
            ' Blank item or location, after trimming, stops here, so the delete procedure never
            ' runs with empty keys.
            If pstrItemReady.Trim = "" Or pstrLocationReady.Trim = "" Then
                ' we have to be shure that thera are values when we pass from there...
                MsgBox("leaving by item/loc ready", MsgBoxStyle.OkOnly, )
                Exit Sub
            End If

            Dim strCommand As String = ""
            Dim intnumberOfRows As Integer = 0

            strCommand = "{call SpDeletedtItmout20120 (?, ?)}"

            ' This delete writes through a different connection from the update in
            ' btnDeleteNotify_Click.
            Dim sqlcomand As New OdbcCommand(strCommand, sqlConnEvviNoOdbcMod) ' connection to write.

            ' Creating a new command using the parameters.
            sqlcomand.CommandType = CommandType.StoredProcedure

            Try
                Dim in_Item As OdbcParameter = sqlcomand.Parameters.Add("@itmcd", OdbcType.NVarChar, 20)
                in_Item.Value = pstrItemReady.Trim

                in_Item = sqlcomand.Parameters.Add("@stcd", OdbcType.NVarChar, 20)
                in_Item.Value = pstrLocationReady.Trim

            Catch ex As Exception
                sqlcomand.Dispose()
                sqlConnEvviNoOdbcMod.Close()
                ' Only the parameter-building failure resets vboolProccessingOrdernow; an
                ' execution failure leaves it as it was.
                vboolProccessingOrdernow = False
                MsgBox("Error #d445507, " & Err.Description & ". Please contact your system manager. ", , )
                Exit Sub
            End Try

            ' executing stored procedure that deletes the notified product.
            Try
                sqlConnEvviNoOdbcMod.Open()
                intnumberOfRows = sqlcomand.ExecuteNonQuery()
                ' Closing connection. 
                sqlConnEvviNoOdbcMod.Close()
            Catch ex As Exception
                MsgBox("Error #d445508, " & Err.Description & ". Please contact your system manager. ", , )
                If sqlConnEvviNoOdbcMod.State = ConnectionState.Open Then
                    sqlConnEvviNoOdbcMod.Close()
                End If
            End Try

        Catch ex As Exception
            MsgBox("Error #d445509, " & Err.Description & ". Please contact your system manager. ", , )
        End Try
    End Sub

    Private Sub btnFindComplain_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFindComplain.Click
        Try

            ' The location name is stored before validation, so it is updated even when the search
            ' is rejected.
            mstrposLocationName = cmbGeneralLocationId.Text.Trim

            If cmbComplainFind.Text = "" Or cmbComplainCompare.Text = "" Then
                MsgBox("Must to select a valid criteria.", vbCritical + vbOKOnly)
                Exit Sub
            End If

            ' Without the filter a search value is required. With the filter, the complaints of the
            ' location are listed again with only those whose chosen field starts with the value,
            ' which may be empty, and the grid search is skipped.
            If Not chkUsefilterComplain.Checked Then
                If cmbComplainParams.Text = "" Then
                    MsgBox("Must to select the correct parameter", vbCritical + vbOKOnly)
                    Exit Sub
                End If

            ElseIf chkUsefilterComplain.Checked Then

                ' varComboIndicesReales3 lines up index by index with cmbComplainFind, so choosing
                ' the same index turns the displayed criterion into the field name.
                varComboIndicesReales3.SelectedIndex = cmbComplainFind.SelectedIndex
                ' The refresh reloads the complaints first, so the filter applies to the fresh
                ' rows.
                Call btnRefreshComplain_Click(sender, e)
                ' Quotes are doubled for the filter syntax: field Name with value O'B gives "Name
                ' like 'O''B%'", a prefix match.
                dv2.RowFilter = varComboIndicesReales3.Text.Trim & " like '" & cmbComplainParams.Text.Trim.Replace("'", "''") & "%'"

                Exit Sub
            End If

            Try
                If cmbComplainParams.Text <> "" Then
                    varComboIndicesReales3.SelectedIndex = cmbComplainFind.SelectedIndex
                    ' The field name is upper-cased, while the search value is passed as typed.
                    Dim varBusqueda3 = (varComboIndicesReales3.Text.Trim).ToUpper
                    Dim varBusqueda2 = cmbComplainParams.Text
                    clasedcontrol2 = New ClassDataControles

                    Dim encontrado2 As Boolean = clasedcontrol2.FindDataGridView(varBusqueda3,
                                                                                 varBusqueda2,
                                                                                 dv2,
                                                                                 dtb2,
                                                                                 dgrdComplains)
                    ' With auto search on, a miss shows no message, but the value still reaches
                    ' the history below.
                    If encontrado2 = False Then
                        If chkAutoSearch.Checked = False Then
                            MsgBox("Record not found", vbOKOnly)
                        End If
                        GoTo Siguiente2
                    End If

                    ' Focus moves to the grid during an automatic search or whenever auto search
                    ' is not checked.
                    If varBuscandoArticuloAutomatico = True Or chkAutoSearch.CheckState <> CheckState.Checked Then
                        dgrdComplains.Focus()
                    End If
                Else
                    Exit Sub
                End If
Siguiente2:
                ' Every search adds its upper-cased text to the list, so repeated searches add
                ' duplicate entries.
                cmbComplainParams.Items.Add(cmbComplainParams.Text.ToUpper.Trim)
                varBuscandoArticuloAutomatico = False
            Catch exc4 As System.FormatException
            Catch exc4B As Exception
                ' Other exceptions show their full text, while a FormatException from the search
                ' is ignored without a message, as is any error in the outer block.
                MsgBox(exc4B.ToString)
            End Try
        Catch exc5 As Exception
        End Try
    End Sub
End Class
