' Fills the form's numbered product buttons with the items allowed for one menu group and option,
' optionally narrowed by size category and company. The method first passes every btnPrd button
' empty text with the new menu colours. It then picks a data source from
' m_gvintWorkingDatabaseType_SQLServer_Access: a value of 1 filters the in-memory table
' dtRtLitm75101Products_DT and calls a stored procedure over the shared ODBC connection only if no
' row matched there; any other value runs a parameterised query over a new OLE DB connection. Each
' matching row gives a display name, chosen by m_gvintPOSOnlineInterfaceInUse, and an item code,
' which go on the next button while slots remain. A running count of matches then sets
' btnMoreProd, and a last pass over all buttons calls the clearing routine.
Imports lannero.Modgrl
Imports lannero.ModuloConexion
Imports lannero.EvviTixVariables
Imports System
Imports System.IO.Ports
Imports System.Data
Imports System.Data.Odbc
Imports System.Data.OleDb
Imports System.Windows.Forms
Imports System.Drawing
Imports System.Data.SqlClient

Partial Public Class frmLanneRo
    Inherits System.Windows.Forms.Form


#Region " Sub para Desplegar Clasificacion Menu Principal (Group) "


    ''' <summary>
    ''' dlbMenuGroup and dlvGroupOptions are always used as filters. dlvGroupSizeCategory narrows
    ''' the rows only when it is not blank. pCpnyID is applied only when pTypeMultiCpny is exactly
    ''' 1. All three strings are trimmed before use, so a value with leading or trailing spaces
    ''' still matches the stored value.
    ''' </summary>
    Public Sub DisplayProductAllowedModMenuOptionsMics(ByVal dlbMenuGroup As String, ByVal dlvGroupOptions As String, ByVal dlvGroupSizeCategory As String, ByVal pTypeMultiCpny As Integer, ByVal pCpnyID As Integer)

        ' A single helper instance handles the reset pass, the placing of each product and the
        ' final clearing pass, so all three work on the same form (Me) and the same button names.
        Dim objclsCtrls As New ClassDataControles
        ' Holds the OLE DB query text; only the non-ODBC branch reads it.
        Dim vstrQuerySQLSharePoint As String = ""
        Dim vstrsqlqry As String = ""
        ' Used only by the ODBC stored-procedure fallback.
        Dim odbccommndReadr As OdbcDataReader
        ' Used only by the OLE DB branch.
        Dim oledbReaderGroup As OleDbDataReader
        Dim vstrProductButtonName As String

        Dim vstrProductName As String = ""
        Dim vstrProductID As String = ""
        ' Stage marker that is overwritten as the method moves on and appended to the end of every
        ' error message, so a message shows which step was reached (for example 7 while a matched
        ' row is being read).
        Dim vintoptRowId As Integer = 0

        vintoptRowId = 0
        vintoptRowId = 1
        vintoptRowId = 2

        ' Counts matched rows in each data branch. The final clearing loop reuses it as its loop
        ' variable, so its count is not read after the queries.
        Dim vintRowIndex As Integer = 0
        vintRowIndex = 0

        ' Next button slot to fill and, at the end, one more than the number of matched rows;
        ' btnMoreProd is set from it.
        Dim intproductcounterlastgt As Integer
        Dim vstrQuerySqlInsert As String
        Dim vstrQueryselect As String
        Dim vstrSQLSelect As String

        Try

            ''  Se busca el Group en el DataTable Y se Despliegan Sus Productos o Items ''
            For vintRowIndex = 1 To vintTotalProductButtonList

                ' The button name is "btnPrd" followed by PADL applied to the index with "0" and
                ' 2. The same expression is used wherever a button is addressed, so the names stay
                ' consistent across the passes.
                vstrProductButtonName = "btnPrd" & PADL(vintRowIndex.ToString.Trim, "0", 2)

                ' Each button has its own Try with an empty Catch, so a failure on one name does
                ' not stop the other buttons from being processed.
                Try

                    '    Se define vstrProductButtonName para asignarle color y Nombre del productos en '
                    '    el bucle o iteración correspondiente '
                    objclsCtrls.fnDisplayControlsInfoRecursive( _
                    Me, _
                    vstrProductButtonName, _
                    "", "", "", _
                    ctrlToolTipPrd, _
                    vNewMenuOptionsButtonBackColor, _
                    vNewMenuOptionsButtonForeColor _
                    )


                Catch ex As Exception

                End Try

                If vstrMenuOptionsButtonBackColor.Trim <> "" Then


                End If

                If vstrMenuOptionsButtonForeColor.Trim <> "" Then


                End If

            Next

            ' Only ToolStripButton items of tstoptPeymentType pass the type test; other item kinds
            ' in the strip are skipped.
            For Each objctrl As ToolStripItem In tstoptPeymentType.Items
                If TypeOf objctrl Is System.Windows.Forms.ToolStripButton Then

                    If vstrMenuOptionsButtonBackColor.Trim <> "" Then

                    End If

                    If vstrMenuOptionsButtonForeColor.Trim <> "" Then

                    End If
                End If

            Next

            ''  Se cambia esta variable por que aplica a PricelevelMultipleRTL que en caso de POS Offlne permite
            ''  precios diferentes por Campos Costprice, Retailprice1,Retailprice2,Retailprice3, Retailprice4 y 
            '   Retailprie5
            vboolNovalidateMinimumOrMaximum = True


            vintoptRowId = 4

            ''  Se despliegan los productos o items que no estan definidos en el bucle o iteraciones por
            ''  parameter at, solo si hay espacios disponibles para billtons en este TAB en especifico ''

            vintRowIndex = 0
            ' The query pieces and the slot counter are reset here on each call, before the data
            ' branch is chosen.
            intproductcounterlastgt = 0
            vstrQuerySqlInsert = ""
            vstrQueryselect = ""
            vstrSQLSelect = ""
            ' The OLE DB query binds its ? markers by position, not by name, so the parameters in
            ' the OLE DB branch must be added in the order grp, KeyOpt, sze, CpnyID. The sze marker is
            ' present only when a size category is given, and the CpnyID marker only when
            ' pTypeMultiCpny is 1.
            vstrSQLSelect = "select * from dtRtLitm75101 "
            If dlvGroupSizeCategory.Trim <> "" Then
                ' A row whose sze is the literal All Levels matches any given size category, next
                ' to rows of that exact size.
                vstrQueryselect = " Where grp = ? and KeyOpt = ? and ( sze = ? or sze = '" & "All Levels" & "' ) and shincld = 1"
            Else
                vstrQueryselect = " Where grp = ? and KeyOpt = ? and shincld = 1"
            End If
            If pTypeMultiCpny = 1 Then
                vstrQueryselect = vstrQueryselect & " and CpnyID = ?"
            End If
            ' With a size category and pTypeMultiCpny = 1, the text becomes select * from
            ' dtRtLitm75101 Where grp = ? and KeyOpt = ? and ( sze = ? or sze = 'All Levels' ) and
            ' shincld = 1 and CpnyID = ? order by grp, with four markers.
            vstrQuerySqlInsert = vstrSQLSelect & vstrQueryselect & " order by grp"

            Dim vblnDataReadered As Boolean
            Dim drrowsProductosL As DataRow()
            Dim intmaxrecord As Integer
            Dim vstrSQLQuery As String, vstrProductID2D As String
            Dim odbcComando As OdbcCommand
            Dim oledbComandoGroup As OleDbCommand

            Try
                ' Starting at 1 sends the first matching row to the button at index 1.
                intproductcounterlastgt = 1

                ' A value of 1 uses the in-memory DataTable, with ODBC as the fallback; every
                ' other value goes to the OLE DB branch further down.
                If m_gvintWorkingDatabaseType_SQLServer_Access = 1 Then

                    vintoptRowId = 443
                    vblnDataReadered = False
                    intmaxrecord = 0
                    vstrSQLQuery = ""
                    vstrProductID2D = ""

                    vintoptRowId = 3
                    Try
                        ' These strings are DataTable.Select filter expressions, not SQL sent to a
                        ' server. Each single quote in a value is doubled, so a group such as
                        ' Kid's becomes 'Kid''s' inside the filter.
                        If m_gvintPOSOnlineInterfaceInUse = 0 Then

                            If dlvGroupSizeCategory.Trim <> "" Then
                                vstrSQLQuery = _
                                "grp = '" & dlbMenuGroup.Trim.Replace("'", "''") & "' and " & "KeyOpt = '" & dlvGroupOptions.Trim.Replace("'", "''") & "' and " & _
                                "( sze = '" & dlvGroupSizeCategory.Trim.Replace("'", "''") & "' or sze = '" & "All Levels" & "')" & _
                                " and shincld = 1"

                                ' The second argument of Select is the sort order. Rows for
                                ' interface 0 come back ordered by idord.
                                vstrProductID2D = "idord "
                            Else
                                vstrSQLQuery = "grp = '" & dlbMenuGroup.Trim.Replace("'", "''") & "' and " & "KeyOpt = '" & dlvGroupOptions.Trim.Replace("'", "''") & "'" & _
                                " and shincld = 1"
                                vstrProductID2D = "idord "
                            End If


                        ElseIf m_gvintPOSOnlineInterfaceInUse = 1 Then

                            If dlvGroupSizeCategory.Trim <> "" Then
                                vstrSQLQuery = _
                                "grp = '" & dlbMenuGroup.Trim.Replace("'", "''") & "' and " & "KeyOpt = '" & dlvGroupOptions.Trim.Replace("'", "''") & "' and " & _
                                "( sze = '" & dlvGroupSizeCategory.Trim.Replace("'", "''") & "' or sze = '" & "All Levels" & "')" & _
                                " and shincld = 1"

                                ' Interface 1 orders rows by group and then by ItmDs, so buttons
                                ' fill alphabetically by that name.
                                vstrProductID2D = "grp,ItmDs "
                            Else
                                vstrSQLQuery = _
                                "grp = '" & dlbMenuGroup.Trim.Replace("'", "''") & "' and " & "KeyOpt = '" & dlvGroupOptions.Trim.Replace("'", "''") & "'" & _
                                " and shincld = 1"

                                vstrProductID2D = "grp,ItmDs "
                            End If

                        ElseIf m_gvintPOSOnlineInterfaceInUse = 2 Then

                            ' Interface 2 never filters on size, even when a size category is
                            ' given, and orders rows by idord and then ItmDsSH.
                            vstrSQLQuery = _
                            "grp = '" & dlbMenuGroup.Trim.Replace("'", "''") & "' and " & "KeyOpt = '" & dlvGroupOptions.Trim.Replace("'", "''") & "'" & _
                            " and shincld = 1"
                            vstrProductID2D = "idord,ItmDsSH "

                        Else

                            ' Interface values other than 0, 1 and 2 build the same filter and
                            ' order as interface 0.
                            If dlvGroupSizeCategory.Trim <> "" Then
                                vstrSQLQuery = _
                                "grp = '" & dlbMenuGroup.Trim.Replace("'", "''") & "' and " & "KeyOpt = '" & dlvGroupOptions.Trim.Replace("'", "''") & "' and " & _
                                "( sze = '" & dlvGroupSizeCategory.Trim.Replace("'", "''") & "' or sze = '" & "All Levels" & "')" & _
                                " and shincld = 1"
                                vstrProductID2D = "idord "
                            Else
                                vstrSQLQuery = "grp = '" & dlbMenuGroup.Trim.Replace("'", "''") & "' and " & "KeyOpt = '" & dlvGroupOptions.Trim.Replace("'", "''") & "'" & _
                                " and shincld = 1"
                                vstrProductID2D = "idord "
                            End If
                        End If

                        If pTypeMultiCpny = 1 Then
                            ' The company id is appended unquoted as a number, for example " and
                            ' CpnyID = 7".
                            vstrSQLQuery = vstrSQLQuery & " and CpnyID = " & pCpnyID
                        End If
                        ' If the filter is invalid, for example because a column is missing,
                        ' Select throws. The Catch below then leaves vblnDataReadered False, so
                        ' the ODBC fallback still runs.
                        drrowsProductosL = dtRtLitm75101Products_DT.Select(vstrSQLQuery, vstrProductID2D)

                        vintoptRowId = 4
                        If drrowsProductosL IsNot Nothing Then
                            Try

                                For intmaxrecord = 0 To drrowsProductosL.Length - 1
                                    vintoptRowId = 7
                                    ' Rows are kept only if KeyOpt is non-empty and equal to the
                                    ' requested option after trimming and ignoring case. A skipped
                                    ' row does not use up a button slot.
                                    If (Not String.IsNullOrEmpty(drrowsProductosL(intmaxrecord)("KeyOpt").ToString) = True And _
                                    drrowsProductosL(intmaxrecord)("KeyOpt").ToString.Trim.ToUpper = dlvGroupOptions.Trim.ToUpper) Then

                                        vintoptRowId = 8
                                        vintRowIndex = vintRowIndex + 1
                                        vintoptRowId = 7

                                        ' The name source depends on the interface. Interface 1
                                        ' tries ItmDs, then ItmDsSH; interface 2 tries ItmDscht,
                                        ' ItmDsSH, then ItmDs; any other value tries ItmDsSH, then
                                        ' ItmDs.
                                        If m_gvintPOSOnlineInterfaceInUse = 1 Then

                                            ' ItmDs must be non-blank after trimming. The ItmDsSH
                                            ' fallback only tests for empty, so an ItmDsSH of
                                            ' spaces gives an empty name once trimmed.
                                            If (Not String.IsNullOrEmpty(drrowsProductosL(intmaxrecord)("ItmDs").ToString) = True And drrowsProductosL(intmaxrecord)("ItmDs").ToString.Trim <> "") Then

                                                ' Strings.Left keeps at most 40 characters; a
                                                ' shorter name is kept whole.
                                                vstrProductName = Strings.Left(drrowsProductosL(intmaxrecord)("ItmDs").ToString.Trim, 40)
                                            ElseIf Not String.IsNullOrEmpty(drrowsProductosL(intmaxrecord)("ItmDsSH").ToString) = True Then

                                                vstrProductName = Strings.Left(drrowsProductosL(intmaxrecord)("ItmDsSH").ToString.Trim, 40)
                                            Else
                                                vstrProductName = ""
                                            End If

                                        ElseIf m_gvintPOSOnlineInterfaceInUse = 2 Then

                                            ' Interface 2 prefers ItmDscht, then ItmDsSH, then
                                            ' ItmDs; only the first test rejects a value made only
                                            ' of spaces.
                                            If (Not String.IsNullOrEmpty(drrowsProductosL(intmaxrecord)("ItmDscht").ToString) = True And drrowsProductosL(intmaxrecord)("ItmDscht").ToString.Trim <> "") Then

                                                vstrProductName = Strings.Left(drrowsProductosL(intmaxrecord)("ItmDscht").ToString.Trim, 40)
                                            ElseIf Not String.IsNullOrEmpty(drrowsProductosL(intmaxrecord)("ItmDsSH").ToString) = True Then

                                                vstrProductName = Strings.Left(drrowsProductosL(intmaxrecord)("ItmDsSH").ToString.Trim, 40)
                                            ElseIf Not String.IsNullOrEmpty(drrowsProductosL(intmaxrecord)("ItmDs").ToString) = True Then

                                                vstrProductName = Strings.Left(drrowsProductosL(intmaxrecord)("ItmDs").ToString.Trim, 40)
                                            Else
                                                vstrProductName = ""
                                            End If

                                        Else
                                            ' The raw field objects are passed, not their strings,
                                            ' so DBNull values reach ShortOrFullItemName
                                            ' unchanged.
                                            vstrProductName = ShortOrFullItemName(drrowsProductosL(intmaxrecord)("ItmDsSH"), drrowsProductosL(intmaxrecord)("ItmDs"))
                                        End If

                                        ' A DBNull item code gives an empty string from ToString,
                                        ' so it falls through to "0".
                                        If Not String.IsNullOrEmpty(drrowsProductosL(intmaxrecord)("ItmCd").ToString) = True Then

                                            vstrProductID = drrowsProductosL(intmaxrecord)("ItmCd").ToString.Trim

                                        Else
                                            vstrProductID = "0"
                                        End If

                                        ''  Esta condicione es para desplegar el nombre de la fun o text (texbox)por backcolor'
                                        ''  de la funcion meumk gris'

                                        If intproductcounterlastgt <= vintTotalProductButtonList Then

                                            ' Only slots up to vintTotalProductButtonList are
                                            ' filled. With 30 slots and 35 matches, buttons 1 to
                                            ' 30 show products and the last five rows are only
                                            ' counted.
                                            vstrProductButtonName = "btnPrd" & PADL(intproductcounterlastgt.ToString.Trim, "0", 2)

                                            ' The trimmed name is passed in both the first and
                                            ' third text positions, with the item code between
                                            ' them.
                                            Try

                                                '    Se define vstrProductButtonName para asignarle color y Nombre del productos en '
                                                '    el bucle o iteración correspondiente '
                                                objclsCtrls.fnDisplayControlsInfoRecursive( _
                                                Me, _
                                                vstrProductButtonName, _
                                                vstrProductName.Trim, _
                                                vstrProductID, _
                                                vstrProductName.Trim, _
                                                ctrlToolTipPrd, _
                                                vNewMenuOptionsButtonBackColor, _
                                                vNewMenuOptionsButtonForeColor _
                                                )

                                            Catch ex As Exception


                                            End Try

                                        End If

                                        ' The counter rises for every match, including those past
                                        ' the last slot, because btnMoreProd is decided from it.
                                        intproductcounterlastgt = intproductcounterlastgt + 1

                                        ' One match in the cached table is enough to skip the ODBC
                                        ' fallback.
                                        vblnDataReadered = True

                                    End If
                                Next

                            Catch ePState As Exception

                                ' A failure part way through the rows leaves the buttons already
                                ' filled in place. If a match came before the error, the fallback
                                ' is also skipped.
                                MsgBox("Error #795218, " & Err.Description & ". Please contact your system manager. " & vintoptRowId)

                            End Try

                        End If

                    Catch ePState As Exception

                        ' Reached when building the filter or calling Select fails;
                        ' vblnDataReadered is still False at that point, so the ODBC fallback
                        ' below runs.
                        MsgBox("Error #795318, " & Err.Description & ". Please contact your system manager. " & vintoptRowId)

                    End Try

                    ''  Se ejectua esta parte del código solo si no hay un datareader
                    If Not vblnDataReadered Then

                        ' Reached when the cached table gave no matching row or failed. The stored
                        ' procedure with the Cpny suffix takes an extra company parameter.
                        If pTypeMultiCpny = 1 Then
                            vstrsqlqry = "{call spGetSQLdtRtlitm75101Mnusrc4Cpny(?,?,?,?,?)}"
                        Else
                            vstrsqlqry = "{call spGetSQLdtRtlitm75101Mnusrc4(?,?,?,?)}"
                        End If

                        ' The command uses the shared sqlConncnConEvviTix, which is opened and
                        ' closed within this call.
                        odbcComando = New OdbcCommand(vstrsqlqry, sqlConncnConEvviTix)
                        odbcComando.CommandType = CommandType.StoredProcedure

                        Try
                            ' ODBC {call} markers bind by position, so the adds must stay in the
                            ' order grp, KeyOpt, sze, Rtp and then CpnyID. Unlike the OLE DB text
                            ' query, sze is always sent, even when empty, and Rtp carries the
                            ' interface value.
                            odbcComando.Parameters.Add("@grp", OdbcType.NVarChar, 60).Value = dlbMenuGroup.Trim
                            odbcComando.Parameters.Add("@KeyOpt", OdbcType.NVarChar, 60).Value = dlvGroupOptions.Trim
                            odbcComando.Parameters.Add("@sze", OdbcType.NVarChar, 20).Value = dlvGroupSizeCategory.Trim
                            odbcComando.Parameters.Add("@Rtp", OdbcType.Int).Value = m_gvintPOSOnlineInterfaceInUse
                            If pTypeMultiCpny = 1 Then
                                odbcComando.Parameters.Add("@CpnyID", OdbcType.Int).Value = pCpnyID
                            End If

                        Catch ePState As Exception

                            MsgBox("Error #3937290 " & Err.Description & ". Please contact your system manager." & vintoptRowId)

                        End Try


                        ''  Se catua esta condione porque desde el main Windows tambien se cargan los datos de cada 
                        ''  tab y es mejor hacerlo desde el datatble que esta cargando memory y no lo hace directamente
                        ''  del access.
                        Try

                            ' OdbcConnection.Open throws if the connection is already open. The
                            ' Catch then closes it and shows message 3937291.
                            sqlConncnConEvviTix.Open()
                            odbccommndReadr = odbcComando.ExecuteReader
                            vintoptRowId = 4

                            ' An empty result skips the loop; all buttons keep the empty text from
                            ' the first pass.
                            If odbccommndReadr.HasRows Then
                                vintoptRowId = 9

                                While odbccommndReadr.Read()

                                    ' The stored procedure's rows get the same KeyOpt check as the
                                    ' cached rows, so rows for another option are dropped here.
                                    If Not String.IsNullOrEmpty(odbccommndReadr.Item("KeyOpt").ToString) = True And _
                                    odbccommndReadr.Item("KeyOpt").ToString.Trim.ToUpper = dlvGroupOptions.Trim.ToUpper Then

                                        vintRowIndex = vintRowIndex + 1
                                        vintoptRowId = 7

                                        If m_gvintPOSOnlineInterfaceInUse = 1 Then

                                            If (Not String.IsNullOrEmpty(odbccommndReadr.Item("ItmDs").ToString) = True And odbccommndReadr.Item("ItmDs").ToString.Trim <> "") Then

                                                vstrProductName = Strings.Left(odbccommndReadr.Item("ItmDs").ToString.Trim, 40)
                                            ElseIf Not String.IsNullOrEmpty(odbccommndReadr.Item("ItmDsSH").ToString) = True Then

                                                vstrProductName = Strings.Left(odbccommndReadr.Item("ItmDsSH").ToString.Trim, 40)
                                            Else
                                                vstrProductName = ""
                                            End If

                                        ElseIf m_gvintPOSOnlineInterfaceInUse = 2 Then

                                            If (Not String.IsNullOrEmpty(odbccommndReadr.Item("ItmDscht").ToString) = True And odbccommndReadr.Item("ItmDscht").ToString.Trim <> "") Then

                                                vstrProductName = Strings.Left(odbccommndReadr.Item("ItmDscht").ToString.Trim, 40)
                                            ElseIf Not String.IsNullOrEmpty(odbccommndReadr.Item("ItmDsSH").ToString) = True Then

                                                vstrProductName = Strings.Left(odbccommndReadr.Item("ItmDsSH").ToString.Trim, 40)
                                            ElseIf Not String.IsNullOrEmpty(odbccommndReadr.Item("ItmDs").ToString) = True Then

                                                vstrProductName = Strings.Left(odbccommndReadr.Item("ItmDs").ToString.Trim, 40)
                                            Else
                                                vstrProductName = ""
                                            End If
                                        Else
                                            ' Same name rules as the cached branch: interface 1
                                            ' uses ItmDs then ItmDsSH, interface 2 uses ItmDscht,
                                            ' ItmDsSH, ItmDs, and any other value goes through
                                            ' ShortOrFullItemName.
                                            vstrProductName = ShortOrFullItemName(odbccommndReadr.Item("ItmDsSH"), odbccommndReadr.Item("ItmDs"))
                                        End If

                                        If Not String.IsNullOrEmpty(odbccommndReadr.Item("ItmCd").ToString) = True Then

                                            vstrProductID = odbccommndReadr.Item("ItmCd").ToString.Trim

                                        Else
                                            vstrProductID = "0"
                                        End If

                                        ''  Esta condicione es para desplegar el nombre de la fun o text (texbox)por backcolor'
                                        ''  de la funcion meumk gris'

                                        If intproductcounterlastgt <= vintTotalProductButtonList Then

                                            ' The counter is still 1 on entry here, because this
                                            ' fallback runs only when the cached table produced no
                                            ' match.
                                            vstrProductButtonName = "btnPrd" & PADL(intproductcounterlastgt.ToString.Trim, "0", 2)

                                            Try

                                                '    Se define vstrProductButtonName para asignarle color y Nombre del productos en '
                                                '    el bucle o iteración correspondiente '
                                                objclsCtrls.fnDisplayControlsInfoRecursive( _
                                                Me, _
                                                vstrProductButtonName, _
                                                vstrProductName.Trim, _
                                                vstrProductID, _
                                                vstrProductName.Trim, _
                                                ctrlToolTipPrd, _
                                                vNewMenuOptionsButtonBackColor, _
                                                vNewMenuOptionsButtonForeColor _
                                                )

                                            Catch ex As Exception


                                            End Try

                                        End If

                                        intproductcounterlastgt = intproductcounterlastgt + 1

                                    End If

                                End While

                            End If

                            ' The connection is closed on the normal path; the Catch closes it on
                            ' failure, so it is not left open after this call.
                            sqlConncnConEvviTix.Close()
                        Catch ePState As Exception

                            sqlConncnConEvviTix.Close()
                            ' The message includes vintoptRowId, which is 4 if the error came
                            ' right after ExecuteReader and 7 or 9 if it came inside the row loop.
                            MsgBox("Error #3937291 " & Err.Description & ". Please contact your system manager." & vintoptRowId)

                        End Try

                    End If
                    ''  FIN DE LA CONDICIONE POR WORKINGDATEBASE '

                    vintoptRowId = 450

                Else

                    ' This query filters on group, option and size, and also applies the shincld
                    ' and company conditions of the cached filter.
                    vstrQuerySQLSharePoint = vstrQuerySqlInsert

                    ' The Try covers only the construction of the connection; Open is called later
                    ' inside its own Try.
                    Try
                        ' A new connection is built from gStrConnectionStringDB1 on every call and
                        ' assigned to the shared OledbConnEvviTix1.
                        OledbConnEvviTix1 = New OleDbConnection(gStrConnectionStringDB1)
                    Catch ePState As Exception

                        MsgBox("Error #3937292 " & Err.Description & ". Please contact your system manager." & vintoptRowId)

                    End Try

                    ' OLE DB ignores the parameter names and binds the values to the ? markers in
                    ' the order they are added below.
                    oledbComandoGroup = New OleDbCommand(vstrQuerySQLSharePoint, OledbConnEvviTix1)
                    oledbComandoGroup.CommandType = CommandType.Text
                    oledbComandoGroup.Parameters.Add("@grp", OleDbType.VarWChar, 60).Value = dlbMenuGroup.Trim
                    oledbComandoGroup.Parameters.Add("@KeyOpt", OleDbType.VarWChar, 60).Value = dlvGroupOptions.Trim
                    ' The sze value is added only when a size category is given, matching the
                    ' optional third marker in the query text.
                    If dlvGroupSizeCategory.Trim <> "" Then
                        oledbComandoGroup.Parameters.Add("@sze", OleDbType.VarWChar, 20).Value = dlvGroupSizeCategory.Trim
                    End If
                    If pTypeMultiCpny = 1 Then
                        oledbComandoGroup.Parameters.Add("@CpnyID", OleDbType.Integer).Value = pCpnyID
                    End If

                    Try

                        ' The connection is closed on the normal path and in the Catch, so each
                        ' call opens and closes its own connection.
                        OledbConnEvviTix1.Open()
                        oledbReaderGroup = oledbComandoGroup.ExecuteReader
                        vintoptRowId = 4

                        ' No rows means no button gets a product, and the counter stays at 1.
                        If oledbReaderGroup.HasRows Then
                            vintoptRowId = 9
                            While oledbReaderGroup.Read()

                                ' This applies the same KeyOpt check as the other branches, even
                                ' though the query already filters on KeyOpt.
                                If Not String.IsNullOrEmpty(oledbReaderGroup.Item("KeyOpt").ToString) = True And _
                                oledbReaderGroup.Item("KeyOpt").ToString.Trim.ToUpper = dlvGroupOptions.Trim.ToUpper Then

                                    vintRowIndex = vintRowIndex + 1
                                    vintoptRowId = 7

                                    If m_gvintPOSOnlineInterfaceInUse = 1 Then

                                        If (Not String.IsNullOrEmpty(oledbReaderGroup.Item("ItmDs").ToString) = True And oledbReaderGroup.Item("ItmDs").ToString.Trim <> "") Then

                                            vstrProductName = Strings.Left(oledbReaderGroup.Item("ItmDs").ToString.Trim, 40)
                                        ElseIf Not String.IsNullOrEmpty(oledbReaderGroup.Item("ItmDsSH").ToString) = True Then

                                            vstrProductName = Strings.Left(oledbReaderGroup.Item("ItmDsSH").ToString.Trim, 40)
                                        Else
                                            vstrProductName = ""
                                        End If
                                    ElseIf m_gvintPOSOnlineInterfaceInUse = 2 Then
                                        If (Not String.IsNullOrEmpty(oledbReaderGroup.Item("ItmDscht").ToString) = True And oledbReaderGroup.Item("ItmDscht").ToString.Trim <> "") Then

                                            vstrProductName = Strings.Left(oledbReaderGroup.Item("ItmDscht").ToString.Trim, 40)
                                        ElseIf Not String.IsNullOrEmpty(oledbReaderGroup.Item("ItmDsSH").ToString) = True Then

                                            vstrProductName = Strings.Left(oledbReaderGroup.Item("ItmDsSH").ToString.Trim, 40)
                                        ElseIf Not String.IsNullOrEmpty(oledbReaderGroup.Item("ItmDs").ToString) = True Then

                                            vstrProductName = Strings.Left(oledbReaderGroup.Item("ItmDs").ToString.Trim, 40)
                                        Else
                                            vstrProductName = ""
                                        End If
                                    Else
                                        ' The same interface-based name choice is used here as in
                                        ' the cached and ODBC branches, so the buttons look the
                                        ' same whichever data source is used.
                                        vstrProductName = ShortOrFullItemName(oledbReaderGroup.Item("ItmDsSH"), oledbReaderGroup.Item("ItmDs"))
                                    End If

                                    If Not String.IsNullOrEmpty(oledbReaderGroup.Item("ItmCd").ToString) = True Then

                                        vstrProductID = oledbReaderGroup.Item("ItmCd").ToString.Trim

                                    Else
                                        vstrProductID = "0"
                                    End If

                                    ''  Esta condicione es para desplegar el nombre de la fun o text (texbox)por backcolor'
                                    ''  de la funcion meumk gris'

                                    If intproductcounterlastgt <= vintTotalProductButtonList Then

                                        ' The slot index comes from the running counter, not from
                                        ' vintRowIndex, so skipped rows leave no gaps among the
                                        ' buttons.
                                        vstrProductButtonName = "btnPrd" & PADL(intproductcounterlastgt.ToString.Trim, "0", 2)

                                        Try

                                            '    Se define vstrProductButtonName para asignarle color y Nombre del productos en '
                                            '    el bucle o iteración correspondiente '
                                            objclsCtrls.fnDisplayControlsInfoRecursive( _
                                            Me, _
                                            vstrProductButtonName, _
                                            vstrProductName.Trim, _
                                            vstrProductID, _
                                            vstrProductName.Trim, _
                                            ctrlToolTipPrd, _
                                            vNewMenuOptionsButtonBackColor, _
                                            vNewMenuOptionsButtonForeColor _
                                            )

                                        Catch ex As Exception


                                        End Try

                                    End If

                                    ' Rows past the last slot still add to the count that decides
                                    ' btnMoreProd.
                                    intproductcounterlastgt = intproductcounterlastgt + 1

                                End If

                            End While
                        End If
                        ' The connection is closed before the reader on the normal path.
                        OledbConnEvviTix1.Close()
                        oledbReaderGroup.Close()

                    Catch ePState As Exception

                        OledbConnEvviTix1.Close()
                        ' Only the connection is closed here; the message carries vintoptRowId to
                        ' show how far reading got.
                        MsgBox("Error #3937293 " & Err.Description & ". Please contact your system manager." & vintoptRowId)

                    End Try

                End If

            Catch ePState As Exception

                ' This outer Catch handles any failure in either data branch that was not caught
                ' further in, and the method then still sets btnMoreProd from the counter.
                MsgBox("Error #3937294 " & Err.Description & ". Please contact your system manager." & vintoptRowId)

            End Try

            ' The counter starts at 1 and rises once per matching row, even past the last button,
            ' so it ends one above the match count. More than 30 matches enable the button; 30 or
            ' fewer disable it.
            If intproductcounterlastgt - 1 > 30 Then

                ' For example, 31 matches leave the counter at 32, and 32 - 1 = 31 is above 30.
                btnMoreProd.Enabled = True
            Else
                btnMoreProd.Enabled = False
            End If

            ''  Se llama esta rutina para limpiar y que los btnsPrd no queden con key o info diferente '''
            For vintRowIndex = 1 To vintTotalProductButtonList

                ' The names are built the same way as in the first pass, so the clearing routine
                ' addresses the same buttons.
                vstrProductButtonName = "btnPrd" & PADL(vintRowIndex.ToString.Trim, "0", 2)
                Try


                    ' Called for every slot after the products are placed, so it sees both filled
                    ' buttons and those left with empty text. Errors on one button are ignored so
                    ' the rest are still processed.
                    objclsCtrls.fnClearButtonsControlsEmptyInfoRecursive( _
                    Me, _
                    vstrProductButtonName _
                    )

                Catch ex As Exception


                End Try


            Next

        Catch ePState As Exception

            ' This last Catch covers failures in the first pass, the tool strip loop and the final
            ' clearing loop. The message shows the last stage marker that was reached.
            MsgBox("Error #3937297 " & Err.Description & ". Please contact your system manager." & vintoptRowId)

        End Try

    End Sub
#End Region

End Class
