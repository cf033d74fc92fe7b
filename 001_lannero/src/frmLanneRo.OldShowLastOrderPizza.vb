Imports System.Drawing.Printing
Imports System.ComponentModel
Imports System.Runtime.InteropServices
Imports Microsoft.DirectX.AudioVideoPlayback
Imports System.Media
Imports System.Timers
Imports System.Math
Imports System.Net.Mail
Imports System.Data.OleDb
Imports System.Data.Odbc
Imports AxVAXSIPUSERAGENTOCXLib
Imports MySql.Data.Types
Imports MySql.Data.MySqlClient
Imports System.Data.OleDb.OleDbConnection

Partial Public Class frmLanneRo
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Loads one order into the header boxes and into grdItemsMod2.
    ''' m_gvintWorkingDatabaseType_SQLServer_Access picks the source: 1 means SQL Server through
    ''' ODBC stored procedures, anything else means Access through OLE DB.
    ''' </summary>
    Public Sub oldShowLastOrderPizzaold(ByVal eoOrderId As String, eoLastOrder As Boolean)
        ' The query text and reader variables come in sets, one set per query level: order rows
        ' (no suffix), modifiers (4), sub-modifiers (5) and the notes pass (6). The v-prefixed
        ' names belong to the ODBC branch and the p-prefixed names to the OLE DB branch. Only one
        ' branch runs per call, so in each call the set belonging to the other branch is never
        ' assigned.
        Dim pStrSQL = ""
        Dim vStrSQL = ""
        Dim vReader1 As System.Data.Odbc.OdbcDataReader
        Dim p1Reader1 As System.Data.OleDb.OleDbDataReader
        Dim pStrSQL4 = ""
        Dim vStrSQL4 = ""
        Dim vReader4 As System.Data.Odbc.OdbcDataReader
        Dim p1Reader4 As System.Data.OleDb.OleDbDataReader
        Dim pStrSQL5 = ""
        Dim vStrSQL5 = ""
        Dim vReader5 As System.Data.Odbc.OdbcDataReader
        Dim p1Reader5 As System.Data.OleDb.OleDbDataReader
        Dim vStrSQL6 = ""
        Dim vReader6 As System.Data.Odbc.OdbcDataReader
        Dim pStrSQL6 = ""
        Dim p1Reader6 As System.Data.OleDb.OleDbDataReader

        ' There are two separate first-row flags for the sub-modifier loops: vFirstTimeItem for
        ' the ODBC branch and vFirstTimeItemMod for the OLE DB branch. Each is set back to True
        ' before every sub-modifier query, so the starting values here only act as defaults.
        Dim vFirstTimeItem As Boolean = True
        Dim vFirstTimeItemMod As Boolean = True
        ' These are scratch values for cutting a MODGRPID at its first dash. The modifier and
        ' sub-modifier loops of both branches overwrite them before reading them, so no value
        ' carries over from one row to the next.
        Dim vLenModifier As Integer = 0
        Dim vCutModifier As String = ""
        Dim vCClass As New ClassDataControles()
        ' After the first Rows.Add, vRowIndex holds the position returned by the most recent
        ' Rows.Add. The starting value of 1 is replaced before any row is looked up through it.
        ' The sub-modifier code depends on it still naming the last modifier row that was added.
        Dim vRowIndex As Integer = 0
        vRowIndex = 1
        ' On the OLE DB branch this stays 0 until the first reader is open. A 446002 message
        ' ending in 0 therefore means the connection could not be opened or the query could not
        ' run. On the ODBC branch it is set to 443 before the command is built, so a 4451035
        ' message with 443 points to the same stage there.
        Dim vDataBaseErrNBR As Integer = 0
        ' vItmCode is the current item's raw code. It is set from every item row and stays in use
        ' while that item's modifiers and sub-modifiers are read: FindModifierUseMinMaxSold
        ' receives it at both levels, and sub-modifier rows copy it into cell 6.
        Dim vItmCode As String = ""
        ' These three ids carry keys from one level to the next. vItmModID goes from an item row
        ' into the modifier query, and vModID with vModModID go from a modifier row into the
        ' sub-modifier query. Each is rewritten from its column on every row that reaches that
        ' step, and an empty column sets it to an empty string.
        Dim vModID As String = ""
        Dim vModModID As String = ""
        Dim vItmModID As String = ""
        Dim vLongDate1 As DateTime
        Dim vLongDate2 As DateTime
        ' vItmCodeId is the first key of the modifier query: the raw vItmCode, or in mode 1 the
        ' result of FindItemsRefCode. vModItmRefCode plays the same role for the ODBC sub-modifier
        ' query.
        Dim vItmCodeId As String = ""
        Dim vModItmRefCode As String = ""
        ' vItmModCodeId is a shared holder for FindItemsCodeId results. It is reassigned just
        ' before each use, so its value only means something on the line right after the call.
        Dim vItmModCodeId As String = ""
        ' vModGroupId is the number cut from MODGRPID, and vModSelectionLimit is the text
        ' FindModifierUseMinMaxSold returns for it. Both are recomputed for each modifier and
        ' sub-modifier that has a non-blank group.
        Dim vModGroupId As Integer = 0
        Dim vModSelectionLimit As String = ""


        ' The grid is cleared first so it holds only this order's rows. A failure part-way through
        ' leaves the rows added so far.
        Me.grdItemsMod2.Rows.Clear()
        ' vFirstTime is set to False on the first order row and never reset during the call. When
        ' several rows come back, only the first row's header columns are shown, and later rows
        ' matter only for their item data.
        Dim vFirstTime As Boolean = True
        Try
            ' This flag decides only the source and the access technology.
            ' m_gvintPOSOnlineInterfaceInUse is checked separately inside both branches. It picks
            ' the ODBC order procedure and the ODBC description column, decides whether codes pass
            ' through FindItemsRefCode and FindItemsCodeId, and chooses which notes query runs at
            ' the end.
            If m_gvintWorkingDatabaseType_SQLServer_Access = 1 Then
                'SQL Server
                vDataBaseErrNBR = 443
                ' Mode 2 selects one order procedure, and every other value, 0 and 1 included,
                ' selects the second. Both take the order id as their only argument. The loop
                ' below reads the same fixed f-prefixed column names from either one, and a column
                ' that is not returned makes the reader's indexer throw, ending the read with
                ' 4451035.
                If m_gvintPOSOnlineInterfaceInUse = 2 Then
                    vStrSQL = "{call spGetSQLTablesQuerydtSoRtOd20108SrcR2NVWPxV2(?)}"
                Else
                    vStrSQL = "{call spGetSQLTablesQuerydtSoRtOd20108SrcR2NVWAlhV2(?)}"
                End If

                ' The command is built on sqlConnEvviTixOdbcSrc, a form-level connection that this
                ' method opens and closes but does not create. It has to exist with a usable
                ' connection string before the call.
                Dim msSqlComm33 As New System.Data.Odbc.OdbcCommand(vStrSQL, sqlConnEvviTixOdbcSrc)
                ' With CommandType.StoredProcedure the ODBC driver runs the text as an ODBC call
                ' escape, and each "?" in it is one positional argument.
                msSqlComm33.CommandType = CommandType.StoredProcedure
                Try
                    ' The order id is trimmed here and in every later query and comparison in this
                    ' method. Leading or trailing spaces in eoOrderId therefore never change which
                    ' rows are matched.
                    msSqlComm33.Parameters.Add("@IdOrd", OdbcType.NVarChar, 20).Value = eoOrderId.Trim
                Catch ex As Exception
                    ' A failure here is reported, but execution continues to the Open below with
                    ' whatever parameters were bound.
                    MsgBox("Error 445001, " & Err.Description & ". Please contact your system manager. " & vDataBaseErrNBR)
                End Try
                Try
                    ' Open throws if the connection is already open. Every exit from this block
                    ' therefore closes sqlConnEvviTixOdbcSrc, either after the loop or in the Catch.
                    sqlConnEvviTixOdbcSrc.Open()
                    ' ExecuteReader returns a forward-only reader. The header columns and the item
                    ' columns come from the same single pass over the rows, and no row is read
                    ' twice.
                    vReader1 = msSqlComm33.ExecuteReader()
                    ' vDataBaseErrNBR is a progress marker appended to each error message to show
                    ' how far the method got. Several values, such as 4, 9, 60, 100 and 197, are
                    ' used in more than one section, so read it together with the error code.
                    vDataBaseErrNBR = 4
                    ' If the procedure returns no rows, the grid stays empty. Every header box and
                    ' the caption keep whatever text the previously shown order left there,
                    ' because they are written only inside this loop.
                    If vReader1.HasRows Then
                        vDataBaseErrNBR = 9
                        ' Each pass handles one order row. The first row also fills the header,
                        ' and any row whose id matches becomes an item line. That item's modifier
                        ' and sub-modifier lines are read and added before the next order row is
                        ' read.
                        Do While vReader1.Read()
                            vDataBaseErrNBR = 11
                            ' Header fields are taken only from the first row returned. The
                            ' following rows, one per item, only add grid lines.
                            If vFirstTime = True Then
                                vFirstTime = False

                                ' ToString on a DBNull value returns an empty string, so each
                                ' IsNullOrEmpty test in this method treats a NULL column and an
                                ' empty one alike. The Else branch then clears the box instead of
                                ' leaving the previous order's text.
                                If Not String.IsNullOrEmpty(vReader1("fIdOrd").ToString()) Then
                                    Me.txtCPInfo46LOFOrderID.Text = vReader1("fIdOrd").ToString().Trim()
                                Else
                                    Me.txtCPInfo46LOFOrderID.Text = ""
                                End If

                                ' A value made only of spaces passes the test, but it is trimmed
                                ' to an empty string, so the box ends up empty in that case too.
                                If Not String.IsNullOrEmpty(vReader1("fOrdrId").ToString()) Then
                                    Me.txtCPInfo47LOFOnlineOrderID.Text = vReader1("fOrdrId").ToString().Trim()
                                Else
                                    Me.txtCPInfo47LOFOnlineOrderID.Text = ""
                                End If
                                vDataBaseErrNBR = 12
                                ' An empty ready-time box is filled with 30 before use. With that
                                ' default, an order placed at 14:10:00 shows a ready time of
                                ' 14:40:00.
                                If cmbStoreReadyTime.Text.Trim = "" Then
                                    ' The combo box text itself becomes "30", so the user sees the
                                    ' default. Later calls find the box already filled and skip
                                    ' this step.
                                    cmbStoreReadyTime.Text = 30
                                End If
                                ' The value is taken before the time columns are read. The
                                ' ready-time addition below therefore uses the combo box text as
                                ' it stands at this call.
                                vdblBranchLocationReadyTime = cmbStoreReadyTime.Text.Trim

                                ' Three cases follow. With both fdt and ftm, the order time is
                                ' formatted and a ready time is computed. With only fdt, the box
                                ' shows fdt as it comes and the ready-time box is left as it was.
                                ' With no fdt, the order-time box is cleared and the ready-time
                                ' box is again left alone.
                                If Not String.IsNullOrEmpty(vReader1("fdt").ToString()) Then
                                    If Not String.IsNullOrEmpty(vReader1("ftm").ToString()) Then
                                        Try
                                            ' Date and time come from separate columns. Each is
                                            ' parsed on its own and then joined as "MM/dd/yyyy
                                            ' HH:mm:ss", so the box always shows a month-first
                                            ' date.
                                            Me.txtCPInfo49LOFOrderTime.Text = CDate(vReader1("fdt").ToString().Trim()).ToString("MM/dd/yyyy") + " " + CDate(vReader1("ftm").ToString().Trim()).ToString("HH:mm:ss")
                                            vDataBaseErrNBR = 13
                                            ' The order time is taken from the two parsed values,
                                            ' not from the text just built. If a parse fails, the
                                            ' empty Catch swallows it and the ready-time box keeps
                                            ' whatever it held before.
                                            vLongDate1 = CDate(vReader1("fdt").ToString().Trim()).Date.Add(CDate(vReader1("ftm").ToString().Trim()).TimeOfDay)
                                            vDataBaseErrNBR = 14
                                            ' DateAdd with "n" adds minutes. Only the time of day
                                            ' is shown, so a ready time past midnight, such as
                                            ' 23:50:00 plus 30 giving 00:20:00, shows no change of
                                            ' date.
                                            vLongDate2 = DateAdd("n", vdblBranchLocationReadyTime, vLongDate1)
                                            vDataBaseErrNBR = 15
                                            ' For example, with the combo box at 45 and an order
                                            ' time of 11:20:00, this box shows 12:05:00.
                                            Me.txtCPInfo50LOFReadyTime.Text = vLongDate2.ToString("HH:mm:ss")
                                        Catch ex As Exception
                                        End Try
                                    Else
                                        ' Here fdt is shown as the provider turns it into text,
                                        ' without the MM/dd/yyyy formatting used when both columns
                                        ' are present.
                                        Me.txtCPInfo49LOFOrderTime.Text = vReader1("fdt").ToString().Trim()
                                    End If
                                Else
                                    Me.txtCPInfo49LOFOrderTime.Text = ""
                                End If
                                ' The markers run 18 and then 17, so a message ending in 17 means
                                ' the status box has already been written.
                                vDataBaseErrNBR = 18
                                If Not String.IsNullOrEmpty(vReader1("fsttus").ToString()) Then
                                    Me.txtCPInfo51LOFStatus.Text = vReader1("fsttus").ToString().Trim()
                                Else
                                    Me.txtCPInfo51LOFStatus.Text = ""
                                End If
                                vDataBaseErrNBR = 17
                                If Not String.IsNullOrEmpty(vReader1("fslsmn").ToString()) Then
                                    Me.txtCPInfo52LOFAgentName.Text = vReader1("fslsmn").ToString().Trim()
                                Else
                                    Me.txtCPInfo52LOFAgentName.Text = ""
                                End If
                                ' The caption takes fnm. An empty fnm clears the caption whatever
                                ' eoLastOrder is.
                                If Not String.IsNullOrEmpty(vReader1("fnm").ToString()) Then
                                    ' eoLastOrder changes only the caption text. The Access path
                                    ' always adds the suffix.
                                    If eoLastOrder Then
                                        Me.lblHInfo21LastOrderInf.Text = vReader1("fnm").ToString().Trim() + ": Last Order Informations"
                                    Else
                                        Me.lblHInfo21LastOrderInf.Text = vReader1("fnm").ToString().Trim()
                                    End If
                                Else
                                    Me.lblHInfo21LastOrderInf.Text = ""
                                End If
                                vDataBaseErrNBR = 20
                                ' The address box is rebuilt line by line: zip code, address
                                ' lines, city, state. Each append trims the text first, so a
                                ' leading line break left by a blank zip code is dropped once a
                                ' later part is added.
                                Me.txtCPInfo45LOFOrderAddress.Text = ""
                                If Not String.IsNullOrEmpty(vReader1("fzpcd").ToString()) Then
                                    Me.txtCPInfo45LOFOrderAddress.Text = vReader1("fzpcd").ToString().Trim()
                                End If
                                vDataBaseErrNBR = 21
                                ' Worked example: zip "60601", faddr "12 Lake St" and fcty
                                ' "Springfield" give three lines, "60601", "12 Lake St" and
                                ' "Springfield". With an empty zip, the first append yields a line
                                ' break followed by "12 Lake St", and the trim in the next append
                                ' removes that break.
                                If Not String.IsNullOrEmpty(vReader1("faddr").ToString()) Then
                                    Me.txtCPInfo45LOFOrderAddress.Text = Me.txtCPInfo45LOFOrderAddress.Text.Trim() + vbCrLf + vReader1("faddr").ToString().Trim()
                                End If
                                If Not String.IsNullOrEmpty(vReader1("faddr2").ToString()) Then
                                    Me.txtCPInfo45LOFOrderAddress.Text = Me.txtCPInfo45LOFOrderAddress.Text.Trim() + vbCrLf + vReader1("faddr2").ToString().Trim()
                                End If
                                vDataBaseErrNBR = 22
                                If Not String.IsNullOrEmpty(vReader1("fcty").ToString()) Then
                                    Me.txtCPInfo45LOFOrderAddress.Text = Me.txtCPInfo45LOFOrderAddress.Text.Trim() + vbCrLf + vReader1("fcty").ToString().Trim()
                                End If
                                If Not String.IsNullOrEmpty(vReader1("fst").ToString()) Then
                                    Me.txtCPInfo45LOFOrderAddress.Text = Me.txtCPInfo45LOFOrderAddress.Text.Trim() + vbCrLf + vReader1("fst").ToString().Trim()
                                End If
                                Me.txtCPInfo53LOFPaymentType.Text = ""
                                ' CInt throws on a non-numeric payment type, which ends the read
                                ' with 4451035 before any item is loaded. The payment type box is
                                ' cleared on the line above and is not filled here.
                                If Not String.IsNullOrEmpty(vReader1("fPymtTp").ToString()) Then
                                    ' vPeymentType is a form-level field. When fPymtTp is empty it
                                    ' is not reset, so it keeps the value from the previously
                                    ' shown order.
                                    vPeymentType = CInt(vReader1("fPymtTp").ToString().Trim())
                                End If
                                vDataBaseErrNBR = 25
                                ' The approval number, branch and order type follow the same
                                ' pattern as the other header boxes: trimmed text, or an empty box
                                ' when the column is NULL or empty.
                                If Not String.IsNullOrEmpty(vReader1("fCrdOrdCfrmNo").ToString()) Then
                                    Me.txtCPInfo55LOFApprovalNo.Text = vReader1("fCrdOrdCfrmNo").ToString().Trim()
                                Else
                                    Me.txtCPInfo55LOFApprovalNo.Text = ""
                                End If
                                vDataBaseErrNBR = 26
                                ' frxcd is kept in a form-level field rather than shown. An empty
                                ' value resets the field, so a value left over from an earlier
                                ' order is never kept.
                                If Not String.IsNullOrEmpty(vReader1("frxcd").ToString()) Then
                                    vstrNotifyOrderComplainLocationid = vReader1("frxcd").ToString().Trim()
                                Else
                                    vstrNotifyOrderComplainLocationid = ""
                                End If
                                vDataBaseErrNBR = 27
                                ' On this branch the branch box shows the frxnm column itself. The
                                ' OLE DB branch shows the current cmbStores text there instead.
                                If Not String.IsNullOrEmpty(vReader1("frxnm").ToString()) Then
                                    Me.txtCPInfo54LOFBranch.Text = vReader1("frxnm").ToString().Trim()
                                Else
                                    Me.txtCPInfo54LOFBranch.Text = ""
                                End If
                                If Not String.IsNullOrEmpty(vReader1("fSoTp").ToString()) Then
                                    Me.txtCPInfo56LOFOrderType.Text = vReader1("fSoTp").ToString().Trim()
                                Else
                                    Me.txtCPInfo56LOFOrderType.Text = ""
                                End If
                                vDataBaseErrNBR = 30
                            End If
                            ' The marker is 30 at the end of the header and 31 for every row. A
                            ' 442501 message showing 31 means the item row failed before its first
                            ' cell was written.
                            vDataBaseErrNBR = 31

                            ' Only rows whose trimmed order id equals the trimmed eoOrderId become
                            ' grid items, and the comparison is case-sensitive. The header above
                            ' is filled from the first row even if that row fails this test.
                            If vReader1("fidOrd").ToString().Trim = eoOrderId.Trim Then
                                Try
                                    If Not String.IsNullOrEmpty(vReader1("fItmcd").ToString()) Then
                                        vItmCode = vReader1("fItmcd").ToString().Trim()
                                    Else
                                        vItmCode = ""
                                    End If
                                    ' CreateCells gives the new row one cell per grid column,
                                    ' using the grid's cell templates. The code writes cells 0
                                    ' through 28, so grdItemsMod2 needs at least 29 columns.
                                    ' Otherwise the first out-of-range index throws and the row is
                                    ' not added.
                                    Dim vDataGridViewRow1 As DataGridViewRow = New DataGridViewRow()
                                    vDataGridViewRow1.CreateCells(grdItemsMod2)
                                    vDataBaseErrNBR = 34

                                    ' Column 16 holds the row kind: the ftp value for items,
                                    ' defaulting to "1", and a fixed "2" for modifier and
                                    ' sub-modifier rows.
                                    If Not String.IsNullOrEmpty(vReader1("ftp").ToString()) Then
                                        ' Cell 16 is copied from ftp whenever it is present, so an
                                        ' item's row kind is whatever text the source stores
                                        ' there. The default of "1" applies only when ftp is
                                        ' empty.
                                        vDataGridViewRow1.Cells(16).Value = vReader1("ftp").ToString().Trim()
                                    Else
                                        vDataGridViewRow1.Cells(16).Value = "1"
                                    End If
                                    If Not String.IsNullOrEmpty(vReader1("fqty").ToString()) Then
                                        ' Missing numeric values get defaults: quantity 1, and
                                        ' price, tax and cost 0. The ftt column of an item
                                        ' defaults to an empty string, while modifier rows default
                                        ' it to 0.
                                        vDataGridViewRow1.Cells(0).Value = vReader1("fqty")
                                    Else
                                        vDataGridViewRow1.Cells(0).Value = 1
                                    End If
                                    vDataBaseErrNBR = 55
                                    If Not String.IsNullOrEmpty(vReader1("fszeId").ToString()) Then
                                        ' Column 7 holds the size id. The SQL Server path leaves
                                        ' column 1 empty, while the Access path fills it from sze.
                                        vDataGridViewRow1.Cells(7).Value = vReader1("fszeId")
                                    Else
                                        vDataGridViewRow1.Cells(7).Value = ""
                                    End If
                                    vDataBaseErrNBR = 56
                                    vDataBaseErrNBR = 57
                                    If Not String.IsNullOrEmpty(vReader1("fItmcd").ToString()) Then
                                        ' Item rows keep the raw fItmcd in cell 6 in every mode.
                                        ' In mode 1, modifier and sub-modifier rows get a
                                        ' FindItemsCodeId result in that column instead.
                                        vDataGridViewRow1.Cells(6).Value = vReader1("fItmcd")
                                    Else
                                        vDataGridViewRow1.Cells(6).Value = ""
                                    End If
                                    vDataBaseErrNBR = 58
                                    ' In mode 1, column 2 shows the full description fItmDs. Other
                                    ' modes prefer the short fItmDsSh and fall back to fItmDs.
                                    ' Column 17 always receives the full description.
                                    If m_gvintPOSOnlineInterfaceInUse = 1 Then
                                        If Not String.IsNullOrEmpty(vReader1("fItmDs").ToString()) Then
                                            vDataGridViewRow1.Cells(2).Value = vReader1("fItmDs")
                                        Else
                                            vDataGridViewRow1.Cells(2).Value = ""
                                        End If
                                    Else
                                        If Not String.IsNullOrEmpty(vReader1("fItmDsSh").ToString()) Then
                                            vDataGridViewRow1.Cells(2).Value = vReader1("fItmDsSh")
                                        ElseIf Not String.IsNullOrEmpty(vReader1("fItmDs").ToString()) Then
                                            vDataGridViewRow1.Cells(2).Value = vReader1("fItmDs")
                                        Else
                                            vDataGridViewRow1.Cells(2).Value = ""
                                        End If
                                    End If
                                    If Not String.IsNullOrEmpty(vReader1("fItmDs").ToString()) Then
                                        vDataGridViewRow1.Cells(17).Value = vReader1("fItmDs")
                                    Else
                                        vDataGridViewRow1.Cells(17).Value = ""
                                    End If
                                    vDataBaseErrNBR = 59
                                    If Not String.IsNullOrEmpty(vReader1("fprc").ToString()) Then
                                        ' The price, tax and cost cells receive the column values
                                        ' as returned, without conversion, so their type follows
                                        ' the provider's column type. The defaults for price,
                                        ' ftxMto and cost are the Integer 0.
                                        vDataGridViewRow1.Cells(3).Value = vReader1("fprc")
                                    Else
                                        vDataGridViewRow1.Cells(3).Value = 0
                                    End If
                                    vDataBaseErrNBR = 60
                                    If Not String.IsNullOrEmpty(vReader1("ftt").ToString()) Then
                                        vDataGridViewRow1.Cells(4).Value = vReader1("ftt")
                                    Else
                                        vDataGridViewRow1.Cells(4).Value = ""
                                    End If
                                    vDataBaseErrNBR = 61
                                    If Not String.IsNullOrEmpty(vReader1("ftxMto").ToString()) Then
                                        vDataGridViewRow1.Cells(5).Value = vReader1("ftxMto")
                                    Else
                                        vDataGridViewRow1.Cells(5).Value = 0
                                    End If
                                    vDataBaseErrNBR = 60
                                    ' Cells 8 and 9 take fRxCd and fRxNm from every item row,
                                    ' trimmed. The header took the same columns only from the
                                    ' first row.
                                    If Not String.IsNullOrEmpty(vReader1("fRxCd").ToString()) Then
                                        vDataGridViewRow1.Cells(8).Value = vReader1("fRxCd").ToString().Trim()
                                    Else
                                        vDataGridViewRow1.Cells(8).Value = ""
                                    End If
                                    vDataBaseErrNBR = 62
                                    If Not String.IsNullOrEmpty(vReader1("fRxNm").ToString()) Then
                                        vDataGridViewRow1.Cells(9).Value = vReader1("fRxNm").ToString().Trim()
                                    Else
                                        vDataGridViewRow1.Cells(9).Value = ""
                                    End If
                                    vDataBaseErrNBR = 63
                                    If Not String.IsNullOrEmpty(vReader1("fcst").ToString()) Then
                                        vDataGridViewRow1.Cells(10).Value = vReader1("fcst")
                                    Else
                                        vDataGridViewRow1.Cells(10).Value = 0
                                    End If
                                    ' vItmModID from this row is the third key of the modifier
                                    ' query below, linking each modifier to this particular item
                                    ' line.
                                    If Not String.IsNullOrEmpty(vReader1("fItmModId").ToString()) Then
                                        vDataGridViewRow1.Cells(27).Value = vReader1("fItmModId").ToString().Trim()
                                        vItmModID = vReader1("fItmModId").ToString().Trim()
                                    Else
                                        vDataGridViewRow1.Cells(27).Value = ""
                                        vItmModID = ""
                                    End If
                                    ' Rows are appended in reading order, so the grid shows each
                                    ' item followed by its modifiers, and each modifier followed
                                    ' by its sub-modifiers. Cell 22 records the position each row
                                    ' was given.
                                    vRowIndex = Me.grdItemsMod2.Rows.Add(vDataGridViewRow1)
                                    Me.grdItemsMod2.Rows(vRowIndex).Cells(22).Value = vRowIndex
                                    vDataGridViewRow1.Dispose()
                                Catch ex As Exception
                                    ' This handler covers only this item row. Afterwards execution
                                    ' still goes on to the modifier query, using vItmCode and
                                    ' vItmModID as they stand at that moment.
                                    MsgBox("Error 442501, " & Err.Description & ". Please contact your system manager. " & vDataBaseErrNBR)
                                End Try
                                vDataBaseErrNBR = 64
                                ' In mode 1 the item code goes through FindItemsRefCode before it
                                ' is used as the modifier key. Other modes pass the raw code.
                                If m_gvintPOSOnlineInterfaceInUse = 1 Then
                                    ' The mapped code serves only as the lookup key.
                                    ' FindModifierUseMinMaxSold and the sub-modifier cell 6 keep
                                    ' using the raw vItmCode.
                                    vItmCodeId = FindItemsRefCode(vItmCode.Trim)
                                Else
                                    vItmCodeId = vItmCode
                                End If
                                'Mods######
                                'Mods######
                                vStrSQL4 = "{call spGetSQLTablesOrderDetailMod3Params(?,?,?)}"

                                ' Each nesting level has its own connection. The outer reader on
                                ' sqlConnEvviTixOdbcSrc stays open while this query runs, and an
                                ' ADO.NET connection with an open data reader cannot run a second
                                ' command. This command and connection open are repeated for every
                                ' item row.
                                Dim msSqlComm444 As New System.Data.Odbc.OdbcCommand(vStrSQL4, sqlConncnConEvviTix4)
                                msSqlComm444.CommandType = CommandType.StoredProcedure
                                Try
                                    ' ODBC binds "?" markers by position, not by name. These three
                                    ' Add calls must stay in the procedure's parameter order: item
                                    ' code, order id, item-modifier id.
                                    msSqlComm444.Parameters.Add("@ITEMNUMBR", OdbcType.NVarChar, 20).Value = vItmCodeId.Trim
                                    msSqlComm444.Parameters.Add("@SOPNUMBR", OdbcType.NVarChar, 20).Value = eoOrderId.Trim
                                    msSqlComm444.Parameters.Add("@ItmModId", OdbcType.NVarChar, 10).Value = vItmModID.Trim
                                Catch ex As Exception
                                    MsgBox("Error 442301," & Err.Description & ". Please contact your system manager. " & vDataBaseErrNBR)
                                End Try
                                Try
                                    ' The close after the loop, or in the Catch, must always run.
                                    ' Otherwise the next item's Open on this same connection
                                    ' throws and reports 445003.
                                    sqlConncnConEvviTix4.Open()
                                    vReader4 = msSqlComm444.ExecuteReader()
                                    vDataBaseErrNBR = 71
                                    ' An item with no modifiers adds nothing more, and the
                                    ' connection is closed right after.
                                    If vReader4.HasRows Then
                                        vDataBaseErrNBR = 72
                                        ' The Try inside this loop makes each modifier row
                                        ' independent of the others. One bad row shows 442503, and
                                        ' the loop reads the next one.
                                        Do While vReader4.Read()
                                            Try
                                                Dim vDataGridViewRow1 As DataGridViewRow = New DataGridViewRow()
                                                vDataGridViewRow1.CreateCells(grdItemsMod2)
                                                vDataBaseErrNBR = 73
                                                ' Modifier rows get cell 26 = 0 to mark the first
                                                ' level, whereas sub-modifiers get 1. Cell 24 starts
                                                ' at 0 and is set to 1 only if a sub-modifier is
                                                ' found.
                                                vDataGridViewRow1.Cells(16).Value = "2"
                                                vDataBaseErrNBR = 73
                                                vDataGridViewRow1.Cells(26).Value = 0
                                                vDataBaseErrNBR = 74
                                                vDataGridViewRow1.Cells(24).Value = 0
                                                vDataBaseErrNBR = 75
                                                vDataBaseErrNBR = 76
                                                ' And evaluates both tests, which does no harm here
                                                ' because ToString on a DBNull gives an empty
                                                ' string. The second test excludes a group made only
                                                ' of spaces, which the first test lets through.
                                                If Not String.IsNullOrEmpty(vReader4("MODGRPID").ToString()) _
                                                And vReader4("MODGRPID").ToString().Trim() <> "" Then
                                                    ' MODGRPID holds a group number, optionally followed
                                                    ' by '-' and more text. Only the part before the
                                                    ' first dash is kept. For example, "12-3" gives "12"
                                                    ' and "7" stays "7". InStr is 1-based, which is why
                                                    ' Left takes vLenModifier - 1 characters.
                                                    vLenModifier = InStr(vReader4("MODGRPID").ToString().Trim(), "-", CompareMethod.Text)
                                                    ' A group that starts with a dash, such as "-5",
                                                    ' gives vLenModifier 1 and an empty prefix, which
                                                    ' CInt rejects. A group with no dash is kept whole
                                                    ' before conversion.
                                                    If vLenModifier > 0 Then
                                                        vCutModifier = Microsoft.VisualBasic.Left(vReader4("MODGRPID").ToString().Trim(), vLenModifier - 1)
                                                    Else
                                                        vCutModifier = vReader4("MODGRPID").ToString().Trim()
                                                    End If
                                                    ' CInt throws if the kept prefix is not numeric, for
                                                    ' example "A-1" gives "A". Here the Catch below
                                                    ' reports 442503, this modifier row is not added,
                                                    ' and the loop goes on with the next modifier.
                                                    vModGroupId = CInt(vCutModifier)
                                                    ' The selection limit is looked up with the top
                                                    ' item's code and the order id, for modifiers and
                                                    ' sub-modifiers alike.
                                                    vModSelectionLimit = FindModifierUseMinMaxSold(vModGroupId, vItmCode.Trim, eoOrderId.Trim)
                                                    ' Cell 19 holds the trimmed limit text. A modifier
                                                    ' without a group gets an empty cell 19, and no
                                                    ' lookup is made for it.
                                                    vDataGridViewRow1.Cells(19).Value = vModSelectionLimit.Trim
                                                Else
                                                    vDataGridViewRow1.Cells(19).Value = ""
                                                End If
                                                vDataBaseErrNBR = 94
                                                If Not String.IsNullOrEmpty(vReader4("ITEMID").ToString()) Then


                                                    vDataBaseErrNBR = 95

                                                    ' vModID keeps the raw ITEMID as the key for the
                                                    ' sub-modifier query. In mode 1, cell 20 shows the
                                                    ' value returned by FindItemsCodeId instead.
                                                    vModID = vReader4("ITEMID").ToString().Trim()
                                                    vDataBaseErrNBR = 96
                                                    If m_gvintPOSOnlineInterfaceInUse = 1 Then
                                                        vDataBaseErrNBR = 197
                                                        ' In mode 1, cell 20 shows FindItemsCodeId of the
                                                        ' trimmed ITEMID. In other modes it holds the raw
                                                        ' column value, untrimmed.
                                                        vItmModCodeId = FindItemsCodeId(vReader4("ITEMID").ToString().Trim)
                                                        vDataBaseErrNBR = 98
                                                        vDataGridViewRow1.Cells(20).Value = vItmModCodeId.Trim
                                                    Else
                                                        vDataGridViewRow1.Cells(20).Value = vReader4("ITEMID")
                                                    End If


                                                Else
                                                    vDataGridViewRow1.Cells(20).Value = ""
                                                    ' An empty ITEMID clears vModID, so no sub-modifier
                                                    ' query runs for this row.
                                                    vModID = ""
                                                End If
                                                vDataBaseErrNBR = 100
                                                If Not String.IsNullOrEmpty(vReader4("QTY").ToString()) Then
                                                    ' A modifier's quantity goes to cell 21, not cell 0.
                                                    ' Cell 0 is never written on modifier or
                                                    ' sub-modifier rows; only item rows fill it.
                                                    vDataGridViewRow1.Cells(21).Value = vReader4("QTY")
                                                Else
                                                    vDataGridViewRow1.Cells(21).Value = 1
                                                End If
                                                vDataBaseErrNBR = 101
                                                If Not String.IsNullOrEmpty(vReader4("MODCODE").ToString()) Then
                                                    ' Cell 18 holds MODCODE as returned, or an empty
                                                    ' string.
                                                    vDataGridViewRow1.Cells(18).Value = vReader4("MODCODE")


                                                Else
                                                    vDataGridViewRow1.Cells(18).Value = ""


                                                End If
                                                vDataBaseErrNBR = 102
                                                ' Modifier rows put their own ITEMNUMBR in cell 6.
                                                ' In mode 1, Trim turns the column value into a
                                                ' string before FindItemsCodeId sees it.
                                                If Not String.IsNullOrEmpty(vReader4("ITEMNUMBR").ToString()) Then
                                                    If m_gvintPOSOnlineInterfaceInUse = 1 Then
                                                        vItmModCodeId = FindItemsCodeId(Trim(vReader4("ITEMNUMBR")))
                                                        vDataGridViewRow1.Cells(6).Value = vItmModCodeId
                                                    Else
                                                        vDataGridViewRow1.Cells(6).Value = vReader4("ITEMNUMBR")
                                                    End If
                                                Else
                                                    vDataGridViewRow1.Cells(6).Value = ""
                                                End If

                                                vDataBaseErrNBR = 103
                                                If Not String.IsNullOrEmpty(vReader4("ITEMMODNAME").ToString()) Then
                                                    ' Modifier names are indented by ten spaces in the
                                                    ' description column so they read as children of the
                                                    ' item above them.
                                                    vDataGridViewRow1.Cells(2).Value = Space(10) + vReader4("ITEMMODNAME").ToString().Trim()
                                                Else
                                                    vDataGridViewRow1.Cells(2).Value = ""
                                                End If

                                                vDataBaseErrNBR = 104
                                                ' The modifier's price, Tt and txMto go to cells 3
                                                ' to 5. These are the same columns the item row used
                                                ' for its price, ftt and ftxMto.
                                                If Not String.IsNullOrEmpty(vReader4("prc").ToString()) Then
                                                    vDataGridViewRow1.Cells(3).Value = vReader4("prc")
                                                Else
                                                    vDataGridViewRow1.Cells(3).Value = 0
                                                End If
                                                If Not String.IsNullOrEmpty(vReader4("Tt").ToString()) Then
                                                    vDataGridViewRow1.Cells(4).Value = vReader4("Tt")
                                                Else
                                                    vDataGridViewRow1.Cells(4).Value = 0
                                                End If
                                                If Not String.IsNullOrEmpty(vReader4("txMto").ToString()) Then
                                                    vDataGridViewRow1.Cells(5).Value = vReader4("txMto")
                                                Else
                                                    vDataGridViewRow1.Cells(5).Value = 0
                                                End If
                                                If Not String.IsNullOrEmpty(vReader4("ModModId").ToString()) Then
                                                    vDataGridViewRow1.Cells(28).Value = vReader4("ModModId")
                                                    ' vModModID from this row narrows the sub-modifier
                                                    ' query below to the sub-modifiers of this one
                                                    ' modifier line.
                                                    vModModID = vReader4("ModModId").ToString().Trim()
                                                Else
                                                    vDataGridViewRow1.Cells(28).Value = ""
                                                    vModModID = ""
                                                End If
                                                ' Cell 27 on a modifier row comes from the
                                                ' modifier's own ItmModId column. It is the same
                                                ' cell that item rows fill from fItmModId.
                                                If Not String.IsNullOrEmpty(vReader4("ItmModId").ToString()) Then
                                                    vDataGridViewRow1.Cells(27).Value = vReader4("ItmModId")
                                                Else
                                                    vDataGridViewRow1.Cells(27).Value = ""


                                                End If
                                                ' Once this row is added, vRowIndex points at this
                                                ' modifier row. The sub-modifier loop below depends
                                                ' on that to flag its parent, so no other row may be
                                                ' added between here and that loop.
                                                vRowIndex = Me.grdItemsMod2.Rows.Add(vDataGridViewRow1)
                                                Me.grdItemsMod2.Rows(vRowIndex).Cells(22).Value = vRowIndex
                                                vDataGridViewRow1.Dispose()
                                            Catch ex As Exception
                                                ' The message carries the marker of the last step
                                                ' reached. On this level that is a value from 73 to
                                                ' 104, or 197 for the mode 1 ITEMID lookup.
                                                MsgBox("Error 442503," & Err.Description & ". Please contact your system manager. " & vDataBaseErrNBR)
                                                ' If vModID were left set, vRowIndex would still
                                                ' name the previous row, and the first sub-modifier
                                                ' would mark that row as its parent.
                                                vModID = ""
                                            End Try


                                            'Mods-Mods######
                                            If vModID.Trim <> "" Then
                                                ' In mode 1 the modifier key is mapped with
                                                ' FindItemsRefCode before the query, the same way
                                                ' the item code is mapped for the modifier query.
                                                If m_gvintPOSOnlineInterfaceInUse = 1 Then
                                                    vModItmRefCode = FindItemsRefCode(vModID.Trim)
                                                Else
                                                    vModItmRefCode = vModID
                                                End If
                                                vStrSQL5 = "{call spGetSQLTablesOrderDetailModMod3Params(?,?,?)}"
                                                ' The third level again needs its own connection,
                                                ' because the readers on sqlConnEvviTixOdbcSrc and
                                                ' sqlConncnConEvviTix4 are both still open. It is
                                                ' opened and closed once for every modifier that has
                                                ' an ITEMID.
                                                Dim msSqlComm555 As New System.Data.Odbc.OdbcCommand(vStrSQL5, sqlConncnConEvviTix5)
                                                msSqlComm555.CommandType = CommandType.StoredProcedure
                                                Try
                                                    ' The bindings are positional, so the order must
                                                    ' stay item code, order id, modifier-modifier id. A
                                                    ' failure while adding them is swallowed, and the
                                                    ' procedure then runs with whatever parameters were
                                                    ' bound.
                                                    msSqlComm555.Parameters.Add("@ITEMNUMBR", OdbcType.NVarChar, 100).Value = vModItmRefCode.Trim
                                                    msSqlComm555.Parameters.Add("@SOPNUMBR", OdbcType.NVarChar, 100).Value = eoOrderId.Trim
                                                    msSqlComm555.Parameters.Add("@ModModId", OdbcType.NVarChar, 160).Value = vModModID.Trim
                                                Catch ex As Exception
                                                End Try
                                                Try

                                                    ' This connection is reopened for every modifier, so
                                                    ' the Close after the loop and the Close in the
                                                    ' Catch must both stay in place.
                                                    sqlConncnConEvviTix5.Open()
                                                    vReader5 = msSqlComm555.ExecuteReader()

                                                    vDataBaseErrNBR = 4
                                                    ' The flag is reset for every modifier so that each
                                                    ' parent row is marked only once, on its first
                                                    ' sub-modifier.
                                                    vFirstTimeItem = True
                                                    ' With no sub-modifiers, the parent keeps cell 24 =
                                                    ' 0, and its cell 23 is never written.
                                                    If vReader5.HasRows Then
                                                        vDataBaseErrNBR = 9
                                                        ' Each sub-modifier row lands directly after its
                                                        ' parent or after an earlier sibling, because
                                                        ' nothing else adds rows between the modifier's
                                                        ' Rows.Add and the end of this loop.
                                                        Do While vReader5.Read()
                                                            If vFirstTimeItem = True Then
                                                                vFirstTimeItem = False

                                                                ' vRowIndex still holds the position of the modifier
                                                                ' row added just above, so the first sub-modifier
                                                                ' read marks that parent row: cell 24 becomes 1 and
                                                                ' cell 23 gets the modifier's item id. This has to
                                                                ' happen before the Rows.Add further down, because
                                                                ' that call moves vRowIndex to the new child row.
                                                                Me.grdItemsMod2.Rows(vRowIndex).Cells(24).Value = 1

                                                                vDataBaseErrNBR = 113

                                                                If m_gvintPOSOnlineInterfaceInUse = 1 Then
                                                                    ' In mode 1 the parent's cell 23 gets
                                                                    ' FindItemsCodeId of vModID, the same trimmed ITEMID
                                                                    ' that produced its cell 20. In both modes, cells 20
                                                                    ' and 23 of a parent therefore come from the same
                                                                    ' ITEMID value.
                                                                    vItmModCodeId = FindItemsCodeId(vModID.Trim)
                                                                    Me.grdItemsMod2.Rows(vRowIndex).Cells(23).Value = vItmModCodeId.Trim
                                                                Else
                                                                    Me.grdItemsMod2.Rows(vRowIndex).Cells(23).Value = vModID.Trim
                                                                End If
                                                                vDataBaseErrNBR = 114

                                                            End If
                                                            ' Sub-modifier rows use the same column layout as
                                                            ' modifier rows. Only cells 6, 23 and 26 are filled
                                                            ' differently, and cell 24 is left unset.
                                                            Dim vDataGridViewRow1 As DataGridViewRow = New DataGridViewRow()
                                                            vDataGridViewRow1.CreateCells(grdItemsMod2)
                                                            vDataBaseErrNBR = 115
                                                            vDataGridViewRow1.Cells(16).Value = "2"
                                                            vDataGridViewRow1.Cells(26).Value = 1
                                                            vDataBaseErrNBR = 116
                                                            If Not String.IsNullOrEmpty(vReader5("MODGRPID").ToString()) _
                                                            And vReader5("MODGRPID").ToString().Trim() <> "" Then
                                                                vLenModifier = InStr(vReader5("MODGRPID").ToString().Trim(), "-", CompareMethod.Text)
                                                                If vLenModifier > 0 Then
                                                                    vCutModifier = Microsoft.VisualBasic.Left(vReader5("MODGRPID").ToString().Trim(), vLenModifier - 1)
                                                                Else
                                                                    vCutModifier = vReader5("MODGRPID").ToString().Trim()
                                                                End If
                                                                ' This level has no handler per row. A CInt failure,
                                                                ' for example on a group "X-2", leaves the loop for
                                                                ' the Catch below, which closes sqlConncnConEvviTix5
                                                                ' and shows 445002. The remaining sub-modifiers of
                                                                ' this modifier are skipped, and the modifier loop
                                                                ' goes on.
                                                                vModGroupId = CInt(vCutModifier)
                                                                vModSelectionLimit = FindModifierUseMinMaxSold(vModGroupId, vItmCode.Trim, eoOrderId.Trim)
                                                                vDataGridViewRow1.Cells(19).Value = vModSelectionLimit.Trim
                                                            Else
                                                                vDataGridViewRow1.Cells(19).Value = ""
                                                            End If
                                                            vDataBaseErrNBR = 117
                                                            If Not String.IsNullOrEmpty(vReader5("ITEMID").ToString()) Then

                                                                If m_gvintPOSOnlineInterfaceInUse = 1 Then
                                                                    ' FindItemsCodeId receives the ITEMID text untrimmed
                                                                    ' here, whereas the modifier level trims it first.
                                                                    vItmModCodeId = FindItemsCodeId(vReader5("ITEMID").ToString())
                                                                    vDataGridViewRow1.Cells(20).Value = vItmModCodeId
                                                                Else
                                                                    vDataGridViewRow1.Cells(20).Value = vReader5("ITEMID")
                                                                End If

                                                            Else
                                                                vDataGridViewRow1.Cells(20).Value = ""
                                                            End If
                                                            vDataBaseErrNBR = 119
                                                            If Not String.IsNullOrEmpty(vReader5("QTY").ToString()) Then
                                                                vDataGridViewRow1.Cells(21).Value = vReader5("QTY")
                                                            Else
                                                                vDataGridViewRow1.Cells(21).Value = 1
                                                            End If
                                                            vDataBaseErrNBR = 120
                                                            If Not String.IsNullOrEmpty(vReader5("MODCODE").ToString()) Then
                                                                vDataGridViewRow1.Cells(18).Value = vReader5("MODCODE")
                                                            Else
                                                                vDataGridViewRow1.Cells(18).Value = ""
                                                            End If
                                                            vDataBaseErrNBR = 121
                                                            ' Sub-modifier rows carry the top item's code in
                                                            ' cell 6 and their own ITEMNUMBR in cell 23. This
                                                            ' matches what the parent modifier row received in
                                                            ' cell 23.
                                                            If m_gvintPOSOnlineInterfaceInUse = 1 Then
                                                                vItmModCodeId = FindItemsCodeId(vItmCode.Trim)
                                                                vDataGridViewRow1.Cells(6).Value = vItmModCodeId
                                                            Else
                                                                vDataGridViewRow1.Cells(6).Value = vItmCode
                                                            End If

                                                            If Not String.IsNullOrEmpty(vReader5("ITEMNUMBR").ToString()) Then
                                                                If m_gvintPOSOnlineInterfaceInUse = 1 Then
                                                                    vItmModCodeId = FindItemsCodeId(vReader5("ITEMNUMBR").ToString().Trim)
                                                                    vDataGridViewRow1.Cells(23).Value = vItmModCodeId
                                                                Else
                                                                    vDataGridViewRow1.Cells(23).Value = vReader5("ITEMNUMBR")
                                                                End If

                                                            Else
                                                                vDataGridViewRow1.Cells(23).Value = ""
                                                            End If

                                                            vDataBaseErrNBR = 122
                                                            If Not String.IsNullOrEmpty(vReader5("ITEMMODNAME").ToString()) Then
                                                                ' Sub-modifiers use the same ten-space indent as
                                                                ' modifiers. Cell 26 = 1 is what tells the two
                                                                ' levels apart.
                                                                vDataGridViewRow1.Cells(2).Value = Space(10) + vReader5("ITEMMODNAME").ToString().Trim()
                                                            Else
                                                                vDataGridViewRow1.Cells(2).Value = ""
                                                            End If

                                                            vDataBaseErrNBR = 123
                                                            If Not String.IsNullOrEmpty(vReader5("prc").ToString()) Then
                                                                vDataGridViewRow1.Cells(3).Value = vReader5("prc")
                                                            Else
                                                                vDataGridViewRow1.Cells(3).Value = 0
                                                            End If
                                                            vDataBaseErrNBR = 124
                                                            If Not String.IsNullOrEmpty(vReader5("Tt").ToString()) Then
                                                                vDataGridViewRow1.Cells(4).Value = vReader5("Tt")
                                                            Else
                                                                vDataGridViewRow1.Cells(4).Value = 0
                                                            End If
                                                            If Not String.IsNullOrEmpty(vReader5("txMto").ToString()) Then
                                                                vDataGridViewRow1.Cells(5).Value = vReader5("txMto")
                                                            Else
                                                                vDataGridViewRow1.Cells(5).Value = 0
                                                            End If
                                                            ' Cells 28 and 27 take the sub-modifier's own
                                                            ' ModModId and ItmModId. This is the last level, so
                                                            ' neither value is used as a query key.
                                                            If Not String.IsNullOrEmpty(vReader5("ModModId").ToString()) Then
                                                                vDataGridViewRow1.Cells(28).Value = vReader5("ModModId")
                                                            Else
                                                                vDataGridViewRow1.Cells(28).Value = ""
                                                            End If
                                                            If Not String.IsNullOrEmpty(vReader5("ItmModId").ToString()) Then
                                                                vDataGridViewRow1.Cells(27).Value = vReader5("ItmModId")
                                                            Else
                                                                vDataGridViewRow1.Cells(27).Value = ""
                                                            End If
                                                            ' Rows.Add returns the new row's position, and the
                                                            ' next line writes it into cell 22 so every row
                                                            ' carries its own index. After this call vRowIndex
                                                            ' names the child row, not the parent modifier.
                                                            vRowIndex = Me.grdItemsMod2.Rows.Add(vDataGridViewRow1)
                                                            Me.grdItemsMod2.Rows(vRowIndex).Cells(22).Value = vRowIndex
                                                            vDataGridViewRow1.Dispose()

                                                        Loop
                                                    End If
                                                    sqlConncnConEvviTix5.Close()

                                                Catch ex As Exception
                                                    sqlConncnConEvviTix5.Close()
                                                    MsgBox("Error 445002, " & Err.Description & ". Please contact your system manager. " & vDataBaseErrNBR)
                                                End Try

                                            End If


                                        Loop
                                    End If
                                    ' After the last modifier of this item the connection is
                                    ' closed. The item loop then reads the next order row and
                                    ' reopens the connection for that row's modifiers.
                                    sqlConncnConEvviTix4.Close()
                                Catch ex As Exception
                                    ' A failure at this level ends the modifier read for this item
                                    ' only. The Catch sits inside the order-row loop, so that loop
                                    ' goes on with the next row.
                                    MsgBox("Error 445003, " & Err.Description & ". Please contact your system manager. " & vDataBaseErrNBR)
                                    sqlConncnConEvviTix4.Close()
                                End Try

                            End If
                        Loop
                    End If
                    sqlConnEvviTixOdbcSrc.Close()
                Catch ex As Exception
                    ' An error here stops the order-row loop and leaves the header and the rows
                    ' added so far in place. Control then moves on to the notes pass below, which
                    ' still runs.
                    MsgBox("Error 4451035, " & Err.Description & ". Please contact your system manager. " & vDataBaseErrNBR)
                    sqlConnEvviTixOdbcSrc.Close()
                End Try
                vDataBaseErrNBR = 450
            Else
                'Access
                pStrSQL = "select * from dtSoRtOd20108 Where IdOrd = ?"

                Try
                    ' The Access path builds a new OleDbConnection from gStrConnectionStringDB1
                    ' for each query. If creation fails, the message is shown and the Open below
                    ' throws into the handler for 446002.
                    OledbConnEvviTix2 = New OleDb.OleDbConnection(gStrConnectionStringDB1)
                Catch errOpenConAccess As Exception
                    ' Error 90180 reports a connection object that could not be created, with the
                    ' exception's own text on a second line.
                    MessageBox.Show("Error 90180,:" + vbCrLf + errOpenConAccess.Message)
                End Try

                Dim msSqlComm1 As New System.Data.OleDb.OleDbCommand(pStrSQL, OledbConnEvviTix2)
                msSqlComm1.CommandType = CommandType.Text
                msSqlComm1.Parameters.AddWithValue("@IdOrd", eoOrderId.Trim())
                Try
                    ' The connection object was created just above, so it starts closed, and this
                    ' Open does not fail for being already open.
                    OledbConnEvviTix2.Open()
                    p1Reader1 = msSqlComm1.ExecuteReader()
                    vDataBaseErrNBR = 4
                    ' As on the ODBC branch, no rows leaves the header boxes unchanged and the
                    ' grid empty.
                    If p1Reader1.HasRows Then
                        vDataBaseErrNBR = 9
                        Do While p1Reader1.Read()
                            If vFirstTime = True Then
                                vFirstTime = False

                                If Not String.IsNullOrEmpty(p1Reader1("IdOrd").ToString()) Then
                                    Me.txtCPInfo46LOFOrderID.Text = p1Reader1("IdOrd").ToString().Trim()
                                Else
                                    Me.txtCPInfo46LOFOrderID.Text = ""
                                End If

                                If Not String.IsNullOrEmpty(p1Reader1("OrdrId").ToString()) Then
                                    Me.txtCPInfo47LOFOnlineOrderID.Text = p1Reader1("OrdrId").ToString().Trim()
                                Else
                                    Me.txtCPInfo47LOFOnlineOrderID.Text = ""
                                End If

                                ' The three cases match the ODBC branch. Both columns give an
                                ' order time and a ready time. dt alone gives only the order time.
                                ' No dt clears the order-time box, and the ready-time box keeps
                                ' its earlier text.
                                If Not String.IsNullOrEmpty(p1Reader1("dt").ToString()) Then
                                    If Not String.IsNullOrEmpty(p1Reader1("tm").ToString()) Then
                                        ' On the Access path the order time is shown as the raw dt
                                        ' and tm text, not reformatted. The ready time uses the
                                        ' value already held in vdblBranchLocationReadyTime,
                                        ' because this path does not read cmbStoreReadyTime.
                                        Me.txtCPInfo49LOFOrderTime.Text = p1Reader1("dt").ToString().Trim() + " " + p1Reader1("tm").ToString().Trim()
                                        vDataBaseErrNBR = 99
                                        ' There is no handler around this CDate. An unparsable
                                        ' date or time ends the whole read with 446002 before any
                                        ' item row is added.
                                        vLongDate1 = CDate(p1Reader1("dt").ToString().Trim() + " " + p1Reader1("tm").ToString().Trim())
                                        vDataBaseErrNBR = 100
                                        ' For example, with vdblBranchLocationReadyTime at 20 and
                                        ' an order time of 18:50:00, vLongDate2 is 19:10:00 on the
                                        ' same day.
                                        vLongDate2 = DateAdd("n", vdblBranchLocationReadyTime, vLongDate1)
                                        vDataBaseErrNBR = 101
                                        ' Assigning a DateTime to Text gives the full date and
                                        ' time in the current culture's default format. The SQL
                                        ' Server path shows only HH:mm:ss.
                                        Me.txtCPInfo50LOFReadyTime.Text = vLongDate2
                                    Else
                                        Me.txtCPInfo49LOFOrderTime.Text = p1Reader1("dt").ToString().Trim()
                                    End If
                                Else
                                    Me.txtCPInfo49LOFOrderTime.Text = ""
                                End If

                                If Not String.IsNullOrEmpty(p1Reader1("sttus").ToString()) Then
                                    Me.txtCPInfo51LOFStatus.Text = p1Reader1("sttus").ToString().Trim()
                                Else
                                    Me.txtCPInfo51LOFStatus.Text = ""
                                End If

                                If Not String.IsNullOrEmpty(p1Reader1("slsmn").ToString()) Then
                                    Me.txtCPInfo52LOFAgentName.Text = p1Reader1("slsmn").ToString().Trim()
                                Else
                                    Me.txtCPInfo52LOFAgentName.Text = ""
                                End If
                                If Not String.IsNullOrEmpty(p1Reader1("nm").ToString()) Then
                                    Me.lblHInfo21LastOrderInf.Text = p1Reader1("nm").ToString().Trim() + ": Last Order Informations"
                                Else
                                    Me.lblHInfo21LastOrderInf.Text = ""
                                End If

                                ' On this branch the address is built from zpcd, addr, cty and st
                                ' only. There is no second address line.
                                Me.txtCPInfo45LOFOrderAddress.Text = ""
                                If Not String.IsNullOrEmpty(p1Reader1("zpcd").ToString()) Then
                                    Me.txtCPInfo45LOFOrderAddress.Text = p1Reader1("zpcd").ToString().Trim()
                                End If
                                If Not String.IsNullOrEmpty(p1Reader1("addr").ToString()) Then
                                    Me.txtCPInfo45LOFOrderAddress.Text = Me.txtCPInfo45LOFOrderAddress.Text.Trim() + vbCrLf + p1Reader1("addr").ToString().Trim()

                                End If
                                If Not String.IsNullOrEmpty(p1Reader1("cty").ToString()) Then
                                    Me.txtCPInfo45LOFOrderAddress.Text = Me.txtCPInfo45LOFOrderAddress.Text.Trim() + vbCrLf + p1Reader1("cty").ToString().Trim()

                                End If
                                If Not String.IsNullOrEmpty(p1Reader1("st").ToString()) Then
                                    Me.txtCPInfo45LOFOrderAddress.Text = Me.txtCPInfo45LOFOrderAddress.Text.Trim() + vbCrLf + p1Reader1("st").ToString().Trim()

                                End If
                                Me.txtCPInfo53LOFPaymentType.Text = ""
                                ' As on the SQL Server path, a non-numeric PymtTp makes CInt
                                ' throw. The read then ends with 446002 before any item row is
                                ' added.
                                If Not String.IsNullOrEmpty(p1Reader1("PymtTp").ToString()) Then
                                    vPeymentType = CInt(p1Reader1("PymtTp").ToString().Trim())
                                End If

                                If Not String.IsNullOrEmpty(p1Reader1("CrdOrdCfrmNo").ToString()) Then
                                    Me.txtCPInfo55LOFApprovalNo.Text = p1Reader1("CrdOrdCfrmNo").ToString().Trim()
                                Else
                                    Me.txtCPInfo55LOFApprovalNo.Text = ""
                                End If

                                ' rxcd goes into the same form-level
                                ' vstrNotifyOrderComplainLocationid as on the ODBC branch, and it
                                ' is likewise cleared when empty.
                                If Not String.IsNullOrEmpty(p1Reader1("rxcd").ToString()) Then
                                    vstrNotifyOrderComplainLocationid = p1Reader1("rxcd").ToString().Trim()
                                Else
                                    vstrNotifyOrderComplainLocationid = ""
                                End If

                                If Not String.IsNullOrEmpty(p1Reader1("rxnm").ToString()) Then
                                    ' When rxnm has a value, the branch box shows the current
                                    ' cmbStores text rather than the column itself. An empty rxnm
                                    ' clears the box.
                                    Me.txtCPInfo54LOFBranch.Text = Me.cmbStores.Text.Trim

                                Else
                                    Me.txtCPInfo54LOFBranch.Text = ""
                                End If

                                If Not String.IsNullOrEmpty(p1Reader1("SoTp").ToString()) Then
                                    Me.txtCPInfo56LOFOrderType.Text = p1Reader1("SoTp").ToString().Trim()
                                Else
                                    Me.txtCPInfo56LOFOrderType.Text = ""
                                End If
                            End If

                            ' This name differs in case from "IdOrd" above. The reader's name
                            ' lookup falls back to a case-insensitive match, so both refer to the
                            ' same column. The match rule itself is the same as on the ODBC
                            ' branch.
                            If p1Reader1("idOrd").ToString().Trim = eoOrderId.Trim Then
                                ' Unlike the ODBC branch, building an item row has no handler of
                                ' its own here. Any failure in the cells below ends the whole
                                ' order read with 446002 and skips the remaining items.
                                If Not String.IsNullOrEmpty(p1Reader1("Itmcd").ToString()) Then
                                    vItmCode = p1Reader1("Itmcd").ToString().Trim()
                                Else
                                    vItmCode = ""
                                End If

                                Dim vDataGridViewRow1 As DataGridViewRow = New DataGridViewRow()
                                vDataGridViewRow1.CreateCells(grdItemsMod2)
                                vDataBaseErrNBR = 54

                                If Not String.IsNullOrEmpty(p1Reader1("tp").ToString()) Then
                                    vDataGridViewRow1.Cells(16).Value = p1Reader1("tp").ToString().Trim()
                                Else
                                    vDataGridViewRow1.Cells(16).Value = "1"
                                End If
                                If Not String.IsNullOrEmpty(p1Reader1("qty").ToString()) Then
                                    vDataGridViewRow1.Cells(0).Value = p1Reader1("qty")
                                Else
                                    vDataGridViewRow1.Cells(0).Value = 1
                                End If
                                vDataBaseErrNBR = 55
                                If Not String.IsNullOrEmpty(p1Reader1("szeId").ToString()) Then
                                    vDataGridViewRow1.Cells(7).Value = p1Reader1("szeId")
                                Else
                                    vDataGridViewRow1.Cells(7).Value = ""
                                End If

                                vDataBaseErrNBR = 56
                                If Not String.IsNullOrEmpty(p1Reader1("sze").ToString()) Then
                                    vDataGridViewRow1.Cells(1).Value = p1Reader1("sze")
                                Else
                                    vDataGridViewRow1.Cells(1).Value = ""
                                End If

                                vDataBaseErrNBR = 57
                                If Not String.IsNullOrEmpty(p1Reader1("Itmcd").ToString()) Then
                                    vDataGridViewRow1.Cells(6).Value = p1Reader1("Itmcd")
                                Else
                                    vDataGridViewRow1.Cells(6).Value = ""
                                End If

                                vDataBaseErrNBR = 58
                                ' This branch shows ItmDsSh in cell 2 in every mode, with no
                                ' fallback to ItmDs. An item that has only a long description
                                ' shows a blank cell 2, and its text appears only in cell 17.
                                If Not String.IsNullOrEmpty(p1Reader1("ItmDsSh").ToString()) Then
                                    vDataGridViewRow1.Cells(2).Value = p1Reader1("ItmDsSh")
                                Else
                                    vDataGridViewRow1.Cells(2).Value = ""
                                End If
                                If Not String.IsNullOrEmpty(p1Reader1("ItmDs").ToString()) Then
                                    vDataGridViewRow1.Cells(17).Value = p1Reader1("ItmDs")
                                Else
                                    vDataGridViewRow1.Cells(17).Value = ""
                                End If
                                vDataBaseErrNBR = 59
                                If Not String.IsNullOrEmpty(p1Reader1("prc").ToString()) Then
                                    vDataGridViewRow1.Cells(3).Value = p1Reader1("prc")
                                Else
                                    vDataGridViewRow1.Cells(3).Value = 0
                                End If
                                vDataBaseErrNBR = 60
                                If Not String.IsNullOrEmpty(p1Reader1("tt").ToString()) Then
                                    vDataGridViewRow1.Cells(4).Value = p1Reader1("tt")
                                Else
                                    vDataGridViewRow1.Cells(4).Value = ""
                                End If
                                vDataBaseErrNBR = 61
                                If Not String.IsNullOrEmpty(p1Reader1("txMto").ToString()) Then
                                    vDataGridViewRow1.Cells(5).Value = p1Reader1("txMto")
                                Else
                                    vDataGridViewRow1.Cells(5).Value = 0
                                End If
                                vDataBaseErrNBR = 60
                                If Not String.IsNullOrEmpty(p1Reader1("RxCd").ToString()) Then
                                    vDataGridViewRow1.Cells(8).Value = p1Reader1("RxCd").ToString().Trim()
                                Else
                                    vDataGridViewRow1.Cells(8).Value = ""
                                End If
                                vDataBaseErrNBR = 62
                                If Not String.IsNullOrEmpty(p1Reader1("RxNm").ToString()) Then
                                    vDataGridViewRow1.Cells(9).Value = p1Reader1("RxNm").ToString().Trim()
                                Else
                                    vDataGridViewRow1.Cells(9).Value = ""
                                End If
                                vDataBaseErrNBR = 63
                                If Not String.IsNullOrEmpty(p1Reader1("cst").ToString()) Then
                                    vDataGridViewRow1.Cells(10).Value = p1Reader1("cst")
                                Else
                                    vDataGridViewRow1.Cells(10).Value = 0
                                End If
                                If Not String.IsNullOrEmpty(p1Reader1("ItmModId").ToString()) Then
                                    vDataGridViewRow1.Cells(27).Value = p1Reader1("ItmModId").ToString().Trim()
                                    vItmModID = p1Reader1("ItmModId").ToString().Trim()
                                Else
                                    vDataGridViewRow1.Cells(27).Value = ""
                                    vItmModID = ""
                                End If
                                ' The item row is added before its modifier query runs, so its
                                ' modifier rows land below it.
                                vRowIndex = Me.grdItemsMod2.Rows.Add(vDataGridViewRow1)
                                Me.grdItemsMod2.Rows(vRowIndex).Cells(22).Value = vRowIndex
                                vDataGridViewRow1.Dispose()
                                'Mods######
                                vDataBaseErrNBR = 64
                                ' Mode 1 maps the item code through FindItemsRefCode here as well,
                                ' so both branches pass the modifier query a key produced the same
                                ' way.
                                If m_gvintPOSOnlineInterfaceInUse = 1 Then
                                    vItmCodeId = FindItemsRefCode(vItmCode.Trim)
                                Else
                                    vItmCodeId = vItmCode
                                End If
                                '### getting the group for specific item
                                pStrSQL4 = "SELECT * FROM dtSoRtMd20116 WHERE ITEMNUMBR = ? AND SOPNUMBR = ? and ItmModId = ?"
                                Try
                                    ' A fresh connection is created for every item, so the reader
                                    ' on OledbConnEvviTix2 can stay open while this query runs.
                                    OledbConnEvviTix4 = New OleDb.OleDbConnection(gStrConnectionStringDB1)
                                Catch errOpenConAccess As Exception
                                    MessageBox.Show("Error 90180,:" + vbCrLf + errOpenConAccess.Message)
                                End Try

                                Dim msSqlComm444 As New System.Data.OleDb.OleDbCommand(pStrSQL4, OledbConnEvviTix4)
                                msSqlComm444.CommandType = CommandType.Text
                                ' OLE DB also binds "?" by position, and the names given to
                                ' AddWithValue are ignored. The order must match ITEMNUMBR,
                                ' SOPNUMBR, ItmModId in the WHERE clause above.
                                msSqlComm444.Parameters.AddWithValue("@ITEMNUMBR", vItmCodeId.Trim)
                                msSqlComm444.Parameters.AddWithValue("@SOPNUMBR", eoOrderId.Trim)
                                ' An item without an ItmModId queries with an empty third key. The
                                ' comparison then matches only modifier rows whose ItmModId is an
                                ' empty string, not those where it is NULL.
                                msSqlComm444.Parameters.AddWithValue("@ItmModId", vItmModID.Trim)
                                Try

                                    ' OledbConnEvviTix4 is a new object for each item, so this
                                    ' Open works on a connection that starts closed.
                                    OledbConnEvviTix4.Open()
                                    p1Reader4 = msSqlComm444.ExecuteReader()


                                    vDataBaseErrNBR = 4
                                    ' An item with no modifiers adds nothing more, and its
                                    ' connection is closed just after.
                                    If p1Reader4.HasRows Then
                                        vDataBaseErrNBR = 9
                                        Do While p1Reader4.Read()
                                            ' Modifier rows on this branch use vDataGridViewRow4
                                            ' and the same cell layout as ODBC modifier rows: "2"
                                            ' in cell 16, 0 in cell 26 and 0 in cell 24.
                                            Dim vDataGridViewRow4 As DataGridViewRow = New DataGridViewRow()
                                            vDataGridViewRow4.CreateCells(grdItemsMod2)
                                            vDataBaseErrNBR = 93
                                            vDataGridViewRow4.Cells(16).Value = "2"


                                            ' Markers 193 to 196, 198 and 199 are set only here,
                                            ' at the start and the group step of an OLE DB
                                            ' modifier row. 197 is also set before each mode 1
                                            ' ITEMID lookup on both branches, so a message showing
                                            ' 197 can point to either step.
                                            vDataBaseErrNBR = 193
                                            vDataGridViewRow4.Cells(26).Value = 0
                                            vDataBaseErrNBR = 194
                                            vDataGridViewRow4.Cells(24).Value = 0
                                            vDataBaseErrNBR = 195
                                            vDataBaseErrNBR = 196
                                            If Not String.IsNullOrEmpty(p1Reader4("MODGRPID").ToString()) _
                                            And p1Reader4("MODGRPID").ToString().Trim() <> "" Then
                                                vDataBaseErrNBR = 197
                                                vLenModifier = InStr(p1Reader4("MODGRPID").ToString().Trim(), "-", CompareMethod.Text)
                                                If vLenModifier > 0 Then
                                                    vCutModifier = Microsoft.VisualBasic.Left(p1Reader4("MODGRPID").ToString().Trim(), vLenModifier - 1)
                                                Else
                                                    vCutModifier = p1Reader4("MODGRPID").ToString().Trim()
                                                End If
                                                ' This Access loop has no per-row handler. A CInt
                                                ' failure on a non-numeric group prefix leaves the
                                                ' loop, reports 446001, and skips all remaining
                                                ' modifiers of this item.
                                                vModGroupId = CInt(vCutModifier)
                                                vModSelectionLimit = FindModifierUseMinMaxSold(vModGroupId, vItmCode.Trim, eoOrderId.Trim)
                                                vDataBaseErrNBR = 198
                                                vDataGridViewRow4.Cells(19).Value = vModSelectionLimit.Trim
                                            Else
                                                vDataBaseErrNBR = 199
                                                vDataGridViewRow4.Cells(19).Value = ""
                                            End If
                                            vDataBaseErrNBR = 94
                                            If Not String.IsNullOrEmpty(p1Reader4("ITEMID").ToString()) Then

                                                vDataBaseErrNBR = 95

                                                vModID = p1Reader4("ITEMID").ToString().Trim()
                                                vDataBaseErrNBR = 96
                                                If m_gvintPOSOnlineInterfaceInUse = 1 Then
                                                    vDataBaseErrNBR = 197
                                                    vItmModCodeId = FindItemsCodeId(p1Reader4("ITEMID").ToString().Trim)
                                                    vDataBaseErrNBR = 98
                                                    vDataGridViewRow4.Cells(20).Value = vItmModCodeId.Trim
                                                Else
                                                    vDataGridViewRow4.Cells(20).Value = p1Reader4("ITEMID")
                                                End If


                                            Else
                                                vDataGridViewRow4.Cells(20).Value = ""
                                                vModID = ""
                                            End If
                                            vDataBaseErrNBR = 100
                                            If Not String.IsNullOrEmpty(p1Reader4("QTY").ToString()) Then
                                                vDataGridViewRow4.Cells(21).Value = p1Reader4("QTY")
                                            Else
                                                vDataGridViewRow4.Cells(21).Value = 1
                                            End If
                                            vDataBaseErrNBR = 101
                                            If Not String.IsNullOrEmpty(p1Reader4("MODCODE").ToString()) Then
                                                vDataGridViewRow4.Cells(18).Value = p1Reader4("MODCODE")


                                            Else
                                                vDataGridViewRow4.Cells(18).Value = ""


                                            End If
                                            vDataBaseErrNBR = 102
                                            If Not String.IsNullOrEmpty(p1Reader4("ITEMNUMBR").ToString()) Then
                                                If m_gvintPOSOnlineInterfaceInUse = 1 Then
                                                    vItmModCodeId = FindItemsCodeId(Trim(p1Reader4("ITEMNUMBR")))
                                                    vDataGridViewRow4.Cells(6).Value = vItmModCodeId
                                                Else
                                                    vDataGridViewRow4.Cells(6).Value = p1Reader4("ITEMNUMBR")
                                                End If
                                            Else
                                                vDataGridViewRow4.Cells(6).Value = ""
                                            End If

                                            vDataBaseErrNBR = 103
                                            If Not String.IsNullOrEmpty(p1Reader4("ITEMMODNAME").ToString()) Then
                                                vDataGridViewRow4.Cells(2).Value = Space(10) + p1Reader4("ITEMMODNAME").ToString().Trim()
                                            Else
                                                vDataGridViewRow4.Cells(2).Value = ""
                                            End If

                                            vDataBaseErrNBR = 104
                                            If Not String.IsNullOrEmpty(p1Reader4("prc").ToString()) Then
                                                vDataGridViewRow4.Cells(3).Value = p1Reader4("prc")
                                            Else
                                                vDataGridViewRow4.Cells(3).Value = 0
                                            End If
                                            If Not String.IsNullOrEmpty(p1Reader4("Tt").ToString()) Then
                                                vDataGridViewRow4.Cells(4).Value = p1Reader4("Tt")
                                            Else
                                                vDataGridViewRow4.Cells(4).Value = 0
                                            End If
                                            If Not String.IsNullOrEmpty(p1Reader4("txMto").ToString()) Then
                                                vDataGridViewRow4.Cells(5).Value = p1Reader4("txMto")
                                            Else
                                                vDataGridViewRow4.Cells(5).Value = 0
                                            End If
                                            ' An empty ModModId sets vModModID to an empty string.
                                            ' The sub-modifier query then looks for rows whose
                                            ' ModModId is an empty string.
                                            If Not String.IsNullOrEmpty(p1Reader4("ModModId").ToString()) Then
                                                vDataGridViewRow4.Cells(28).Value = p1Reader4("ModModId")
                                                vModModID = p1Reader4("ModModId").ToString().Trim()
                                            Else
                                                vDataGridViewRow4.Cells(28).Value = ""
                                                vModModID = ""
                                            End If
                                            If Not String.IsNullOrEmpty(p1Reader4("ItmModId").ToString()) Then
                                                vDataGridViewRow4.Cells(27).Value = p1Reader4("ItmModId")
                                            Else
                                                vDataGridViewRow4.Cells(27).Value = ""
                                            End If
                                            ' vRowIndex now names this modifier row. The
                                            ' sub-modifier loop below uses it to flag the parent,
                                            ' so nothing else may add a row before that loop runs.
                                            vRowIndex = Me.grdItemsMod2.Rows.Add(vDataGridViewRow4)
                                            Me.grdItemsMod2.Rows(vRowIndex).Cells(22).Value = vRowIndex
                                            vDataGridViewRow4.Dispose()


                                            'Mods-Mods######
                                            If vModID.Trim <> "" Then
                                                ' Sub-modifiers are read straight from their table.
                                                ' The keys are the raw modifier code, the order id
                                                ' and vModModID.
                                                pStrSQL5 = "SELECT * FROM dtSoRtMd20117 WHERE ITEMNUMBR = ? AND SOPNUMBR = ? and ModModId = ?"
                                                Try
                                                    ' A new connection is created for every modifier
                                                    ' that has an ITEMID, independent of the two outer
                                                    ' readers.
                                                    OledbConnEvviTix5 = New OleDb.OleDbConnection(gStrConnectionStringDB1)
                                                Catch errOpenConAccess As Exception
                                                    MessageBox.Show("Error 90180,:" + vbCrLf + errOpenConAccess.Message)
                                                End Try

                                                Dim msSqlComm555 As New System.Data.OleDb.OleDbCommand(pStrSQL5, OledbConnEvviTix5)
                                                msSqlComm555.CommandType = CommandType.Text
                                                ' Unlike the SQL Server path, this uses the raw
                                                ' vModID even in mode 1, without the
                                                ' FindItemsRefCode mapping. The order must match
                                                ' ITEMNUMBR, SOPNUMBR, ModModId in the query text.
                                                msSqlComm555.Parameters.AddWithValue("@ITEMNUMBR", vModID.Trim)
                                                msSqlComm555.Parameters.AddWithValue("@SOPNUMBR", eoOrderId.Trim)
                                                msSqlComm555.Parameters.AddWithValue("@ModModId", vModModID.Trim)
                                                Try

                                                    OledbConnEvviTix5.Open()
                                                    p1Reader5 = msSqlComm555.ExecuteReader()


                                                    vDataBaseErrNBR = 4
                                                    ' This is a separate flag from the SQL Server path's
                                                    ' vFirstTimeItem, reset per modifier for the same
                                                    ' reason.
                                                    vFirstTimeItemMod = True
                                                    ' As on the ODBC branch, a modifier with no
                                                    ' sub-modifiers keeps cell 24 at 0 and gets no cell
                                                    ' 23.
                                                    If p1Reader5.HasRows Then
                                                        vDataBaseErrNBR = 9
                                                        Do While p1Reader5.Read()
                                                            If vFirstTimeItemMod = True Then
                                                                vFirstTimeItemMod = False

                                                                ' As on the SQL Server path, vRowIndex here still
                                                                ' names the modifier row added just above. The first
                                                                ' sub-modifier therefore flags that parent (cell 24
                                                                ' = 1, cell 23 = its item id) before the Rows.Add
                                                                ' below moves vRowIndex to the child.
                                                                Me.grdItemsMod2.Rows(vRowIndex).Cells(24).Value = 1

                                                                vDataBaseErrNBR = 113

                                                                If m_gvintPOSOnlineInterfaceInUse = 1 Then
                                                                    vItmModCodeId = FindItemsCodeId(vModID.Trim)
                                                                    Me.grdItemsMod2.Rows(vRowIndex).Cells(23).Value = vItmModCodeId.Trim
                                                                Else
                                                                    Me.grdItemsMod2.Rows(vRowIndex).Cells(23).Value = vModID.Trim
                                                                End If
                                                                vDataBaseErrNBR = 114

                                                            End If
                                                            ' vDataGridViewRow5 rows mark the second level with
                                                            ' 1 in cell 26 and leave cell 24 unset.
                                                            Dim vDataGridViewRow5 As DataGridViewRow = New DataGridViewRow()
                                                            vDataGridViewRow5.CreateCells(grdItemsMod2)
                                                            vDataBaseErrNBR = 115
                                                            vDataGridViewRow5.Cells(16).Value = "2"
                                                            vDataGridViewRow5.Cells(26).Value = 1
                                                            vDataBaseErrNBR = 116
                                                            If Not String.IsNullOrEmpty(p1Reader5("MODGRPID").ToString()) _
                                                            And p1Reader5("MODGRPID").ToString().Trim() <> "" Then
                                                                vLenModifier = InStr(p1Reader5("MODGRPID").ToString().Trim(), "-", CompareMethod.Text)
                                                                If vLenModifier > 0 Then
                                                                    vCutModifier = Microsoft.VisualBasic.Left(p1Reader5("MODGRPID").ToString().Trim(), vLenModifier - 1)
                                                                Else
                                                                    vCutModifier = p1Reader5("MODGRPID").ToString().Trim()
                                                                End If
                                                                ' A non-numeric group prefix throws here and lands
                                                                ' in the Catch below, which shows a message. The
                                                                ' remaining sub-modifiers of this modifier are then
                                                                ' skipped.
                                                                vModGroupId = CInt(vCutModifier)
                                                                vModSelectionLimit = FindModifierUseMinMaxSold(vModGroupId, vItmCode.Trim, eoOrderId.Trim)
                                                                vDataGridViewRow5.Cells(19).Value = vModSelectionLimit.Trim
                                                            Else
                                                                vDataGridViewRow5.Cells(19).Value = ""
                                                            End If
                                                            vDataBaseErrNBR = 117
                                                            If Not String.IsNullOrEmpty(p1Reader5("ITEMID").ToString()) Then

                                                                If m_gvintPOSOnlineInterfaceInUse = 1 Then
                                                                    vItmModCodeId = FindItemsCodeId(p1Reader5("ITEMID").ToString())
                                                                    vDataGridViewRow5.Cells(20).Value = vItmModCodeId
                                                                Else
                                                                    vDataGridViewRow5.Cells(20).Value = p1Reader5("ITEMID")
                                                                End If

                                                            Else
                                                                vDataGridViewRow5.Cells(20).Value = ""
                                                            End If
                                                            vDataBaseErrNBR = 119
                                                            If Not String.IsNullOrEmpty(p1Reader5("QTY").ToString()) Then
                                                                vDataGridViewRow5.Cells(21).Value = p1Reader5("QTY")
                                                            Else
                                                                vDataGridViewRow5.Cells(21).Value = 1
                                                            End If
                                                            vDataBaseErrNBR = 120
                                                            If Not String.IsNullOrEmpty(p1Reader5("MODCODE").ToString()) Then
                                                                vDataGridViewRow5.Cells(18).Value = p1Reader5("MODCODE")
                                                            Else
                                                                vDataGridViewRow5.Cells(18).Value = ""
                                                            End If
                                                            vDataBaseErrNBR = 121
                                                            ' The top item's code goes to cell 6, mapped in mode
                                                            ' 1, and the sub-modifier's ITEMNUMBR goes to cell
                                                            ' 23. This is the same placement as on the ODBC
                                                            ' branch.
                                                            If m_gvintPOSOnlineInterfaceInUse = 1 Then
                                                                vItmModCodeId = FindItemsCodeId(vItmCode.Trim)
                                                                vDataGridViewRow5.Cells(6).Value = vItmModCodeId
                                                            Else
                                                                vDataGridViewRow5.Cells(6).Value = vItmCode
                                                            End If

                                                            If Not String.IsNullOrEmpty(p1Reader5("ITEMNUMBR").ToString()) Then
                                                                If m_gvintPOSOnlineInterfaceInUse = 1 Then
                                                                    vItmModCodeId = FindItemsCodeId(p1Reader5("ITEMNUMBR").ToString().Trim)
                                                                    vDataGridViewRow5.Cells(23).Value = vItmModCodeId
                                                                Else
                                                                    vDataGridViewRow5.Cells(23).Value = p1Reader5("ITEMNUMBR")
                                                                End If

                                                            Else
                                                                vDataGridViewRow5.Cells(23).Value = ""
                                                            End If

                                                            vDataBaseErrNBR = 122
                                                            If Not String.IsNullOrEmpty(p1Reader5("ITEMMODNAME").ToString()) Then
                                                                vDataGridViewRow5.Cells(2).Value = Space(10) + p1Reader5("ITEMMODNAME").ToString().Trim()
                                                            Else
                                                                vDataGridViewRow5.Cells(2).Value = ""
                                                            End If

                                                            vDataBaseErrNBR = 123
                                                            If Not String.IsNullOrEmpty(p1Reader5("prc").ToString()) Then
                                                                vDataGridViewRow5.Cells(3).Value = p1Reader5("prc")
                                                            Else
                                                                vDataGridViewRow5.Cells(3).Value = 0
                                                            End If
                                                            vDataBaseErrNBR = 124
                                                            If Not String.IsNullOrEmpty(p1Reader5("Tt").ToString()) Then
                                                                vDataGridViewRow5.Cells(4).Value = p1Reader5("Tt")
                                                            Else
                                                                vDataGridViewRow5.Cells(4).Value = 0
                                                            End If
                                                            If Not String.IsNullOrEmpty(p1Reader5("txMto").ToString()) Then
                                                                vDataGridViewRow5.Cells(5).Value = p1Reader5("txMto")
                                                            Else
                                                                vDataGridViewRow5.Cells(5).Value = 0
                                                            End If
                                                            If Not String.IsNullOrEmpty(p1Reader5("ModModId").ToString()) Then
                                                                vDataGridViewRow5.Cells(28).Value = p1Reader5("ModModId")
                                                            Else
                                                                vDataGridViewRow5.Cells(28).Value = ""
                                                            End If
                                                            If Not String.IsNullOrEmpty(p1Reader5("ItmModId").ToString()) Then
                                                                vDataGridViewRow5.Cells(27).Value = p1Reader5("ItmModId")
                                                            Else
                                                                vDataGridViewRow5.Cells(27).Value = ""
                                                            End If
                                                            ' Rows.Add moves vRowIndex to this child row. The
                                                            ' parent was flagged earlier in the same pass, so
                                                            ' later siblings no longer need its index.
                                                            vRowIndex = Me.grdItemsMod2.Rows.Add(vDataGridViewRow5)
                                                            Me.grdItemsMod2.Rows(vRowIndex).Cells(22).Value = vRowIndex
                                                            vDataGridViewRow5.Dispose()
                                                        Loop
                                                    End If
                                                    OledbConnEvviTix5.Close()
                                                    p1Reader5.Close()

                                                Catch ex As Exception
                                                    ' A failure while reading sub-modifiers is closed
                                                    ' out and reported. The modifier loop
                                                    ' continues with the next modifier.
                                                    OledbConnEvviTix5.Close()
                                                    MsgBox("Error 446003, " & Err.Description & ". Please contact your system manager. " & vDataBaseErrNBR)
                                                End Try

                                            End If


                                        Loop
                                    End If
                                    ' After the last modifier, the item's connection is closed,
                                    ' and the order-row loop moves on to the next row.
                                    OledbConnEvviTix4.Close()
                                    p1Reader4.Close()
                                Catch ex As Exception
                                    ' A failure here ends the modifiers of this item only. The
                                    ' Catch lies inside the order-row loop, so the next order row
                                    ' is still read.
                                    MsgBox("Error 446001, " & Err.Description & ". Please contact your system manager. " & vDataBaseErrNBR)
                                    OledbConnEvviTix4.Close()
                                End Try
                            End If
                        Loop

                    End If
                    OledbConnEvviTix2.Close()
                    p1Reader1.Close()
                Catch ex As Exception
                    ' This is reported when the order read fails on this branch. Rows already in
                    ' the grid remain, and the notes pass below still runs.
                    MsgBox("Error 446002, " & Err.Description & ". Please contact your system manager. " & vDataBaseErrNBR)
                    OledbConnEvviTix2.Close()
                End Try
            End If
            ' This notes and ready-time pass runs after all items are loaded. Modes 0 and 1 read
            ' one source, while mode 2 reads another with different column names. Any ready time
            ' found here replaces the one computed from the order time.
            If m_gvintPOSOnlineInterfaceInUse = 0 Or
              m_gvintPOSOnlineInterfaceInUse = 1 Then
                ' This Try has an empty Catch. Anything the inner handlers do not catch, such as a
                ' failure while building the command, ends the notes pass without a message.
                Try
                    ' The same source flag as above chooses between the ODBC procedure and a
                    ' direct table query.
                    If m_gvintWorkingDatabaseType_SQLServer_Access = 1 Then
                        'SQL Server
                        vDataBaseErrNBR = 443
                        ' The procedure takes one positional argument, the order id.
                        vStrSQL6 = "{call spGetSQLTablesQuerydtSoRtIf20115Src(?)}"
                        ' This reuses sqlConncnConEvviTix6. Open throws if the connection is still
                        ' open, so both exits below close it.
                        Dim msSqlComm11 As New System.Data.Odbc.OdbcCommand(vStrSQL6, sqlConncnConEvviTix6)
                        msSqlComm11.CommandType = CommandType.StoredProcedure
                        Try
                            msSqlComm11.Parameters.Add("@SOPNUMBR", OdbcType.NVarChar, 20).Value = eoOrderId.Trim
                        Catch ex As Exception
                        End Try

                        Try
                            sqlConncnConEvviTix6.Open()
                            vReader6 = msSqlComm11.ExecuteReader()
                            vDataBaseErrNBR = 4
                            ' With no rows, the address box holds only the address built from the
                            ' first order row.
                            If vReader6.HasRows Then
                                vDataBaseErrNBR = 9
                                ' Each row can add up to three notes, in the order note,
                                ' deliverynote, itemnote. For example, a row with note "Ring
                                ' twice" and itemnote "No onions" adds those two lines in that
                                ' order, after the address.
                                Do While vReader6.Read()
                                    ' Notes are appended to the address box, each on its own line
                                    ' after the address lines. Calling the method again rebuilds
                                    ' the address first, so notes do not pile up across calls.
                                    If Not String.IsNullOrEmpty(vReader6("note").ToString()) Then
                                        Me.txtCPInfo45LOFOrderAddress.Text = Me.txtCPInfo45LOFOrderAddress.Text.Trim() + vbCrLf + vReader6("note").ToString().Trim()
                                    End If
                                    If Not String.IsNullOrEmpty(vReader6("deliverynote").ToString()) Then
                                        Me.txtCPInfo45LOFOrderAddress.Text = Me.txtCPInfo45LOFOrderAddress.Text.Trim() + vbCrLf + vReader6("deliverynote").ToString().Trim()
                                    End If
                                    If Not String.IsNullOrEmpty(vReader6("itemnote").ToString()) Then
                                        Me.txtCPInfo45LOFOrderAddress.Text = Me.txtCPInfo45LOFOrderAddress.Text.Trim() + vbCrLf + vReader6("itemnote").ToString().Trim()
                                    End If


                                    ' Every row overwrites the ready time, so the last row wins,
                                    ' and an empty readydatetime clears the box. The computed
                                    ' ready time survives only if the query returns no rows.
                                    If Not String.IsNullOrEmpty(vReader6("readydatetime").ToString()) Then
                                        Me.txtCPInfo50LOFReadyTime.Text = vReader6("readydatetime").ToString().Trim()
                                    Else
                                        Me.txtCPInfo50LOFReadyTime.Text = ""
                                    End If
                                Loop
                            End If
                            sqlConncnConEvviTix6.Close()

                        Catch ex As Exception
                            ' Code 447001 is also used by the mode 2 notes pass below, and both
                            ' passes use the markers 443, 4 and 9. The value of
                            ' m_gvintPOSOnlineInterfaceInUse at the time tells them apart.
                            MsgBox("Error 447001, " & Err.Description & ". Please contact your system manager. " & vDataBaseErrNBR)
                            sqlConncnConEvviTix6.Close()
                        End Try
                        vDataBaseErrNBR = 450
                    Else
                        'Access
                        pStrSQL6 = "select * from dtSoRtIf20115 Where SOPNUMBR = ?"

                        Try
                            ' A new connection object is created each time this pass runs on the
                            ' OLE DB branch.
                            OledbConnEvviTix6 = New OleDb.OleDbConnection(gStrConnectionStringDB1)
                        Catch errOpenConAccess As Exception
                            MessageBox.Show("Error 90180,:" + vbCrLf + errOpenConAccess.Message)
                        End Try

                        Dim msSqlComm11 As New System.Data.OleDb.OleDbCommand(pStrSQL6, OledbConnEvviTix6)
                        msSqlComm11.CommandType = CommandType.Text
                        msSqlComm11.Parameters.AddWithValue("@SOPNUMBR", eoOrderId.Trim())
                        Try
                            OledbConnEvviTix6.Open()
                            p1Reader6 = msSqlComm11.ExecuteReader()
                            vDataBaseErrNBR = 4
                            If p1Reader6.HasRows Then
                                vDataBaseErrNBR = 9
                                Do While p1Reader6.Read()


                                    ' The Access source only supplies the ready time. No notes are
                                    ' appended on this path, and an empty value clears the box.
                                    If Not String.IsNullOrEmpty(p1Reader6("readydatetime").ToString()) Then
                                        Me.txtCPInfo50LOFReadyTime.Text = p1Reader6("readydatetime").ToString().Trim()
                                    Else
                                        Me.txtCPInfo50LOFReadyTime.Text = ""
                                    End If
                                Loop
                            End If
                            OledbConnEvviTix6.Close()
                            p1Reader6.Close()

                        Catch ex As Exception
                            ' Code 448001 is shared with the mode 2 OLE DB notes pass below.
                            MsgBox("Error 448001, " & Err.Description & ". Please contact your system manager. " & vDataBaseErrNBR)
                            OledbConnEvviTix6.Close()
                        End Try
                    End If
                Catch
                End Try
            End If
            ' This is a separate If rather than an Else. The two tests exclude each other, so at
            ' most one notes pass runs, and a mode other than 0, 1 and 2 skips both.
            If m_gvintPOSOnlineInterfaceInUse = 2 Then
                Try
                    If m_gvintWorkingDatabaseType_SQLServer_Access = 1 Then
                        'SQL Server
                        vDataBaseErrNBR = 443
                        ' The mode 2 procedure takes the order id as its single positional
                        ' argument. The name @sopnmbr only labels it.
                        vStrSQL6 = "{call spGetSQLTablesQuerydtSoRtPx20215Src(?)}"
                        ' This uses the same sqlConncnConEvviTix6 as the other notes pass. Only
                        ' one of the two runs per call, so they never hold it open at the same
                        ' time.
                        Dim msSqlComm11 As New System.Data.Odbc.OdbcCommand(vStrSQL6, sqlConncnConEvviTix6)
                        msSqlComm11.CommandType = CommandType.StoredProcedure
                        Try
                            msSqlComm11.Parameters.Add("@sopnmbr", OdbcType.NVarChar, 20).Value = eoOrderId.Trim
                        Catch ex As Exception
                        End Try

                        Try
                            sqlConncnConEvviTix6.Open()
                            vReader6 = msSqlComm11.ExecuteReader()
                            vDataBaseErrNBR = 4
                            If vReader6.HasRows Then
                                vDataBaseErrNBR = 9
                                Do While vReader6.Read()
                                    ' Notes are appended after the address as in the other pass,
                                    ' in the order note, dlvrynte, itemnote.
                                    If Not String.IsNullOrEmpty(vReader6("note").ToString()) Then
                                        Me.txtCPInfo45LOFOrderAddress.Text = Me.txtCPInfo45LOFOrderAddress.Text.Trim() + vbCrLf + vReader6("note").ToString().Trim()
                                    End If
                                    ' Mode 2 uses the column names dlvrynte and readytime instead
                                    ' of deliverynote and readydatetime. On the Access side it
                                    ' still reads readydatetime.
                                    If Not String.IsNullOrEmpty(vReader6("dlvrynte").ToString()) Then
                                        Me.txtCPInfo45LOFOrderAddress.Text = Me.txtCPInfo45LOFOrderAddress.Text.Trim() + vbCrLf + vReader6("dlvrynte").ToString().Trim()
                                    End If
                                    If Not String.IsNullOrEmpty(vReader6("itemnote").ToString()) Then
                                        Me.txtCPInfo45LOFOrderAddress.Text = Me.txtCPInfo45LOFOrderAddress.Text.Trim() + vbCrLf + vReader6("itemnote").ToString().Trim()
                                    End If


                                    ' A non-empty readytime replaces whatever the order-time
                                    ' computation put in the box.
                                    If Not String.IsNullOrEmpty(vReader6("readytime").ToString()) Then
                                        Me.txtCPInfo50LOFReadyTime.Text = vReader6("readytime").ToString().Trim()
                                    Else
                                        Me.txtCPInfo50LOFReadyTime.Text = ""
                                    End If
                                Loop
                            End If
                            sqlConncnConEvviTix6.Close()

                        Catch ex As Exception
                            MsgBox("Error 447001, " & Err.Description & ". Please contact your system manager. " & vDataBaseErrNBR)
                            sqlConncnConEvviTix6.Close()
                        End Try
                        vDataBaseErrNBR = 450
                    Else
                        'Access
                        pStrSQL6 = "select * from dtSoRtPx20215 Where sopnmbr = ?"

                        Try
                            OledbConnEvviTix6 = New OleDb.OleDbConnection(gStrConnectionStringDB1)
                        Catch errOpenConAccess As Exception
                            MessageBox.Show("Error 90180,:" + vbCrLf + errOpenConAccess.Message)
                        End Try

                        Dim msSqlComm11 As New System.Data.OleDb.OleDbCommand(pStrSQL6, OledbConnEvviTix6)
                        msSqlComm11.CommandType = CommandType.Text
                        msSqlComm11.Parameters.AddWithValue("@sopnmbr", eoOrderId.Trim())
                        Try
                            OledbConnEvviTix6.Open()
                            p1Reader6 = msSqlComm11.ExecuteReader()
                            vDataBaseErrNBR = 4
                            If p1Reader6.HasRows Then
                                vDataBaseErrNBR = 9
                                Do While p1Reader6.Read()


                                    ' This reads readydatetime, not readytime as the SQL Server
                                    ' branch of mode 2 does. Each row overwrites the previous
                                    ' value, so the last row wins.
                                    If Not String.IsNullOrEmpty(p1Reader6("readydatetime").ToString()) Then
                                        Me.txtCPInfo50LOFReadyTime.Text = p1Reader6("readydatetime").ToString().Trim()
                                    Else
                                        Me.txtCPInfo50LOFReadyTime.Text = ""
                                    End If
                                Loop
                            End If
                            OledbConnEvviTix6.Close()
                            p1Reader6.Close()

                        Catch ex As Exception
                            MsgBox("Error 448001, " & Err.Description & ". Please contact your system manager. " & vDataBaseErrNBR)
                            OledbConnEvviTix6.Close()
                        End Try
                    End If
                Catch
                End Try
            End If
        Catch ex As Exception
            ' The outermost handler catches anything the inner blocks do not, such as a failure
            ' while creating the first command.
            MsgBox("Error 444001, " & Err.Description & ". Please contact your system manager. " & vDataBaseErrNBR)
        End Try
    End Sub
End Class
