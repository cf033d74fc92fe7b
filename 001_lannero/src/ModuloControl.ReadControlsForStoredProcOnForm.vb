' Searches a form's control tree for the first input-style control for which
' SetDataControlsSPCtrlDetails returns a value, passing it the table, field and stored-procedure
' names unchanged. The walk is written out by hand to a fixed depth. At each level the upper-cased
' short runtime type name picks the branch: nine leaf type names go to the helper, and only the
' container names and nesting paths spelled out in each Select Case are entered. Controls are
' visited depth-first in collection index order, and the first non-Nothing result ends the whole
' search. Any exception is shown in a message box, and the function then returns Nothing.
Partial Module ModuloControl
    ''' <summary>
    ''' With no As clause the return type is Object. The result is the first non-Nothing value
    ''' returned by SetDataControlsSPCtrlDetails. It is Nothing when no visited control yields a
    ''' value, when the form has no controls, or when an exception is caught. The three string
    ''' arguments go untouched to every helper call; apart from that, only the field name is read
    ''' again, for the error message.
    ''' </summary>
    Function AssignControlDataStoreProc(ByVal lcwFormulario As Form, ByVal bcStrNombreTabla As String, ByVal bcStrNombreCampo As String, ByVal bcStrStoreProc As String)
        ' Stays Nothing until a helper call returns something. Every non-Nothing assignment is
        ' followed at once by a Return, so lvRet is still Nothing whenever the loops finish or the
        ' Catch block runs. The final Return therefore yields Nothing on both of those paths.
        Dim lvRet = Nothing
        Try
            ' The top-level count is read once before any loop runs. If the form reference is
            ' Nothing, this access throws inside the Try, the Catch reports it, and the function
            ' returns Nothing.
            Dim leIndice As Integer = lcwFormulario.Controls.Count
            ' There is one index per nesting depth. liIndice3 and liIndice4 are each reused by
            ' several branches that never run inside one another, so reuse cannot clash.
            ' liIndice10 serves only the GroupBox-on-a-TabPage branch.
            Dim liIndice As Integer
            Dim liIndice2 As Integer
            Dim liIndice3 As Integer
            Dim liIndice4 As Integer
            Dim liIndice5 As Integer
            Dim liIndice6 As Integer
            Dim liIndice10 As Integer
            ' With zero top-level controls no loop runs and control falls straight through to the
            ' final Return with lvRet still Nothing.
            If leIndice > 0 Then
                ' In Visual Basic the To bound of a For loop is evaluated once, when that loop
                ' starts; the same holds for every nested loop below. If a helper call removed
                ' controls during the walk, a later Item index could fall out of range. The
                ' resulting exception would land in the Catch and end the search with Nothing.
                For liIndice = 0 To leIndice - 1
                    ' Matching uses GetType.Name, the short runtime type name without its
                    ' namespace, upper-cased with the invariant culture. A class derived from
                    ' TextBox under a name of its own matches no Case and is skipped. Any type
                    ' named Panel, in whatever namespace, is treated as a panel. Unlisted types, a
                    ' Label for example, are ignored with no descent into their children.
                    Select Case lcwFormulario.Controls.Item(liIndice).GetType.Name.ToUpperInvariant
                        ' These nine names form the leaf set tested at every level of the walk.
                        ' Leaves are handed to the helper and never descended into, so a control
                        ' placed inside, say, a Button or a DataGrid is not visited.
                        Case "TEXTBOX", "MASKEDTEXTBOX", "COMBOBOX", "AXMASKEDBOX", "DATAGRID", "DATETIMEPICKER", "CHECKBOX", "RADIOBUTTON", "BUTTON"
                            ' The helper gets the control and the three strings exactly as given.
                            ' Its return value alone decides whether the search stops here or
                            ' moves on to the next control.
                            lvRet = SetDataControlsSPCtrlDetails(lcwFormulario.Controls.Item(liIndice), bcStrNombreTabla, bcStrNombreCampo, bcStrStoreProc)
                            ' The first matching leaf, in visiting order, whose helper call
                            ' returns a non-Nothing value wins. Later controls are never offered
                            ' to the helper, so when several controls could answer, the index
                            ' order of the Controls collections decides which one does.
                            If Not (lvRet Is Nothing) Then
                                Return lvRet
                            Else
                                ' Continue For applies to the innermost enclosing For, here the
                                ' top-level loop, so the walk moves on to the form's next control.
                                ' The same holds at every nested level: it advances to the next
                                ' sibling within the current container.
                                Continue For
                            End If
                        ' For an XPANDER, direct children are tested as leaves, and the walk goes
                        ' further only through XPANDER and XPANDERLIST children, as listed below.
                        ' A PANEL, GROUPBOX or TABCONTROL inside an XPANDER is not entered.
                        Case "XPANDER"
                            ' The child bound is read from the container when this loop starts. An
                            ' empty container gives 0 To -1, which runs no iterations, so control
                            ' returns to the next top-level control.
                            For liIndice2 = 0 To lcwFormulario.Controls.Item(liIndice).Controls.Count - 1
                                Select Case lcwFormulario.Controls.Item(liIndice).Controls.Item(liIndice2).GetType.Name.ToUpperInvariant
                                    Case "TEXTBOX", "MASKEDTEXTBOX", "COMBOBOX", "AXMASKEDBOX", "DATAGRID", "DATETIMEPICKER", "CHECKBOX", "RADIOBUTTON", "BUTTON"
                                        lvRet = SetDataControlsSPCtrlDetails(lcwFormulario.Controls.Item(liIndice).Controls.Item(liIndice2), bcStrNombreTabla, bcStrNombreCampo, bcStrStoreProc)
                                        If Not (lvRet Is Nothing) Then
                                            Return lvRet
                                        Else
                                            Continue For
                                        End If
                                    ' An XPANDER nested directly in an XPANDER is searched for
                                    ' leaves only. A third XPANDER level, or any other container
                                    ' inside it, is not reached.
                                    Case "XPANDER"
                                        For liIndice3 = 0 To lcwFormulario.Controls.Item(liIndice).Controls.Item(liIndice2).Controls.Count - 1
                                            Select Case lcwFormulario.Controls.Item(liIndice).Controls.Item(liIndice2).Controls.Item(liIndice3).GetType.Name.ToUpperInvariant
                                                Case "TEXTBOX", "MASKEDTEXTBOX", "COMBOBOX", "AXMASKEDBOX", "DATAGRID", "DATETIMEPICKER", "CHECKBOX", "RADIOBUTTON", "BUTTON"
                                                    lvRet = SetDataControlsSPCtrlDetails(lcwFormulario.Controls.Item(liIndice).Controls.Item(liIndice2).Controls.Item(liIndice3), bcStrNombreTabla, bcStrNombreCampo, bcStrStoreProc)
                                                    If Not (lvRet Is Nothing) Then
                                                        Return lvRet
                                                    Else
                                                        Continue For
                                                    End If
                                            End Select
                                        Next
                                    ' Inside an XPANDERLIST, leaves are tested and an XPANDER
                                    ' child is searched one level further. This gives the path
                                    ' form → XPANDER → XPANDERLIST → XPANDER → leaf, four levels
                                    ' below the form.
                                    Case "XPANDERLIST"
                                        For liIndice3 = 0 To lcwFormulario.Controls.Item(liIndice).Controls.Item(liIndice2).Controls.Count - 1
                                            Select Case lcwFormulario.Controls.Item(liIndice).Controls.Item(liIndice2).Controls.Item(liIndice3).GetType.Name.ToUpperInvariant
                                                Case "TEXTBOX", "MASKEDTEXTBOX", "COMBOBOX", "AXMASKEDBOX", "DATAGRID", "DATETIMEPICKER", "CHECKBOX", "RADIOBUTTON", "BUTTON"
                                                    lvRet = SetDataControlsSPCtrlDetails(lcwFormulario.Controls.Item(liIndice).Controls.Item(liIndice2).Controls.Item(liIndice3), bcStrNombreTabla, bcStrNombreCampo, bcStrStoreProc)
                                                    If Not (lvRet Is Nothing) Then
                                                        Return lvRet
                                                    Else
                                                        Continue For
                                                    End If
                                                Case "XPANDER"
                                                    ' This is the innermost level of the XPANDER branch.
                                                    ' Only leaves are tested, and no container found
                                                    ' here is followed.
                                                    For liIndice4 = 0 To lcwFormulario.Controls.Item(liIndice).Controls.Item(liIndice2).Controls.Item(liIndice3).Controls.Count - 1
                                                        Select Case lcwFormulario.Controls.Item(liIndice).Controls.Item(liIndice2).Controls.Item(liIndice3).Controls.Item(liIndice4).GetType.Name.ToUpperInvariant
                                                            Case "TEXTBOX", "MASKEDTEXTBOX", "COMBOBOX", "AXMASKEDBOX", "DATAGRID", "DATETIMEPICKER", "CHECKBOX", "RADIOBUTTON", "BUTTON"
                                                                lvRet = SetDataControlsSPCtrlDetails(lcwFormulario.Controls.Item(liIndice).Controls.Item(liIndice2).Controls.Item(liIndice3).Controls.Item(liIndice4), bcStrNombreTabla, bcStrNombreCampo, bcStrStoreProc)
                                                                If Not (lvRet Is Nothing) Then
                                                                    Return lvRet
                                                                Else
                                                                    Continue For
                                                                End If
                                                        End Select
                                                    Next
                                            End Select
                                        Next
                                End Select
                            Next
                        ' For a TABCONTROL, only TABPAGE children are examined. On each page,
                        ' leaves, GROUPBOX and XPANDER are handled. A PANEL on a tab page is not
                        ' entered in this branch, unlike pages reached through a top-level
                        ' GROUPBOX or PANEL, where only leaves are read anyway.
                        Case "TABCONTROL"
                            For liIndice2 = 0 To lcwFormulario.Controls.Item(liIndice).Controls.Count - 1
                                Select Case lcwFormulario.Controls.Item(liIndice).Controls.Item(liIndice2).GetType.Name.ToUpperInvariant
                                    ' Children of a tab control whose type name is not TabPage
                                    ' match no Case and are skipped without descent.
                                    Case "TABPAGE"
                                        ' Example: a form holds Label1 at index 0 and TabControl1
                                        ' at index 1. TabControl1's TabPage1 holds GroupBox1,
                                        ' which holds TextBox1 and ComboBox1. Label1 matches
                                        ' nothing and is skipped. TabControl1 leads to TabPage1,
                                        ' then GroupBox1, then TextBox1, which goes to the helper.
                                        ' If that returns Nothing, ComboBox1 is tried. If
                                        ' ComboBox1's call returns a value, that value is returned
                                        ' immediately and no further pages or controls are
                                        ' visited.
                                        For liIndice3 = 0 To lcwFormulario.Controls.Item(liIndice).Controls.Item(liIndice2).Controls.Count - 1
                                            Select Case lcwFormulario.Controls.Item(liIndice).Controls.Item(liIndice2).Controls.Item(liIndice3).GetType.Name.ToUpperInvariant
                                                Case "TEXTBOX", "MASKEDTEXTBOX", "COMBOBOX", "AXMASKEDBOX", "DATAGRID", "DATETIMEPICKER", "CHECKBOX", "RADIOBUTTON", "BUTTON"
                                                    lvRet = SetDataControlsSPCtrlDetails(lcwFormulario.Controls.Item(liIndice).Controls.Item(liIndice2).Controls.Item(liIndice3), bcStrNombreTabla, bcStrNombreCampo, bcStrStoreProc)
                                                    If Not (lvRet Is Nothing) Then
                                                        Return lvRet
                                                    Else
                                                        Continue For
                                                    End If
                                                ' A GROUPBOX on a tab page is searched for leaves
                                                ' only. It uses its own counter, liIndice10, and
                                                ' containers inside it are not followed.
                                                Case "GROUPBOX"
                                                    For liIndice10 = 0 To lcwFormulario.Controls.Item(liIndice).Controls.Item(liIndice2).Controls.Item(liIndice3).Controls.Count - 1
                                                        Select Case lcwFormulario.Controls.Item(liIndice).Controls.Item(liIndice2).Controls.Item(liIndice3).Controls.Item(liIndice10).GetType.Name.ToUpperInvariant
                                                            Case "TEXTBOX", "MASKEDTEXTBOX", "COMBOBOX", "AXMASKEDBOX", "DATAGRID", "DATETIMEPICKER", "CHECKBOX", "RADIOBUTTON", "BUTTON"
                                                                lvRet = SetDataControlsSPCtrlDetails(lcwFormulario.Controls.Item(liIndice).Controls.Item(liIndice2).Controls.Item(liIndice3).Controls.Item(liIndice10), bcStrNombreTabla, bcStrNombreCampo, bcStrStoreProc)
                                                                If Not (lvRet Is Nothing) Then
                                                                    Return lvRet
                                                                Else
                                                                    Continue For
                                                                End If
                                                        End Select
                                                    Next
                                                ' For an XPANDER on a tab page, leaves are tested,
                                                ' and an XPANDERLIST child is searched for leaves
                                                ' and XPANDER children. This yields the deepest path
                                                ' in the function: form → TABCONTROL → TABPAGE →
                                                ' XPANDER → XPANDERLIST → XPANDER → leaf, six levels
                                                ' below the form.
                                                Case "XPANDER"
                                                    For liIndice4 = 0 To lcwFormulario.Controls.Item(liIndice).Controls.Item(liIndice2).Controls.Item(liIndice3).Controls.Count - 1
                                                        Select Case lcwFormulario.Controls.Item(liIndice).Controls.Item(liIndice2).Controls.Item(liIndice3).Controls.Item(liIndice4).GetType.Name.ToUpperInvariant
                                                            Case "TEXTBOX", "MASKEDTEXTBOX", "COMBOBOX", "AXMASKEDBOX", "DATAGRID", "DATETIMEPICKER", "CHECKBOX", "RADIOBUTTON", "BUTTON"
                                                                lvRet = SetDataControlsSPCtrlDetails(lcwFormulario.Controls.Item(liIndice).Controls.Item(liIndice2).Controls.Item(liIndice3).Controls.Item(liIndice4), bcStrNombreTabla, bcStrNombreCampo, bcStrStoreProc)
                                                                If Not (lvRet Is Nothing) Then
                                                                    Return lvRet
                                                                Else
                                                                    Continue For
                                                                End If
                                                            ' This XPANDERLIST sits inside the tab-page XPANDER.
                                                            ' Its leaves are tested first, in index order, and
                                                            ' an XPANDER child leads to one more level.
                                                            Case "XPANDERLIST"
                                                                For liIndice5 = 0 To lcwFormulario.Controls.Item(liIndice).Controls.Item(liIndice2).Controls.Item(liIndice3).Controls.Item(liIndice4).Controls.Count - 1
                                                                    Select Case lcwFormulario.Controls.Item(liIndice).Controls.Item(liIndice2).Controls.Item(liIndice3).Controls.Item(liIndice4).Controls.Item(liIndice5).GetType.Name.ToUpperInvariant
                                                                        Case "TEXTBOX", "MASKEDTEXTBOX", "COMBOBOX", "AXMASKEDBOX", "DATAGRID", "DATETIMEPICKER", "CHECKBOX", "RADIOBUTTON", "BUTTON"
                                                                            lvRet = SetDataControlsSPCtrlDetails(lcwFormulario.Controls.Item(liIndice).Controls.Item(liIndice2).Controls.Item(liIndice3).Controls.Item(liIndice4).Controls.Item(liIndice5), bcStrNombreTabla, bcStrNombreCampo, bcStrStoreProc)
                                                                            If Not (lvRet Is Nothing) Then
                                                                                Return lvRet
                                                                            Else
                                                                                Continue For
                                                                            End If
                                                                        ' This is the innermost branch of the function. Only
                                                                        ' leaves are tested here, so anything nested deeper
                                                                        ' is never offered to the helper.
                                                                        Case "XPANDER"
                                                                            For liIndice6 = 0 To lcwFormulario.Controls.Item(liIndice).Controls.Item(liIndice2).Controls.Item(liIndice3).Controls.Item(liIndice4).Controls.Item(liIndice5).Controls.Count - 1
                                                                                Select Case lcwFormulario.Controls.Item(liIndice).Controls.Item(liIndice2).Controls.Item(liIndice3).Controls.Item(liIndice4).Controls.Item(liIndice5).Controls.Item(liIndice6).GetType.Name.ToUpperInvariant
                                                                                    Case "TEXTBOX", "MASKEDTEXTBOX", "COMBOBOX", "AXMASKEDBOX", "DATAGRID", "DATETIMEPICKER", "CHECKBOX", "RADIOBUTTON", "BUTTON"
                                                                                        lvRet = SetDataControlsSPCtrlDetails(lcwFormulario.Controls.Item(liIndice).Controls.Item(liIndice2).Controls.Item(liIndice3).Controls.Item(liIndice4).Controls.Item(liIndice5).Controls.Item(liIndice6), bcStrNombreTabla, bcStrNombreCampo, bcStrStoreProc)
                                                                                        If Not (lvRet Is Nothing) Then
                                                                                            Return lvRet
                                                                                        Else
                                                                                            Continue For
                                                                                        End If
                                                                                End Select
                                                                            Next
                                                                    End Select
                                                                Next
                                                        End Select
                                                    Next
                                            End Select
                                        Next
                                End Select
                            Next
                        ' For a top-level GROUPBOX, leaves are tested directly. A TABCONTROL child
                        ' is searched through its TabPage leaves. PANEL and GROUPBOX children are
                        ' each searched one level down, for leaves only.
                        Case "GROUPBOX"
                            For liIndice2 = 0 To lcwFormulario.Controls.Item(liIndice).Controls.Count - 1
                                Select Case lcwFormulario.Controls.Item(liIndice).Controls.Item(liIndice2).GetType.Name.ToUpperInvariant
                                    Case "TEXTBOX", "MASKEDTEXTBOX", "COMBOBOX", "AXMASKEDBOX", "DATAGRID", "DATETIMEPICKER", "CHECKBOX", "RADIOBUTTON", "BUTTON"
                                        lvRet = SetDataControlsSPCtrlDetails(lcwFormulario.Controls.Item(liIndice).Controls.Item(liIndice2), bcStrNombreTabla, bcStrNombreCampo, bcStrStoreProc)
                                        If Not (lvRet Is Nothing) Then
                                            Return lvRet
                                        Else
                                            Continue For
                                        End If
                                    ' For a tab control inside a group box, only leaves placed
                                    ' directly on its TabPages are reached. Unlike the top-level
                                    ' TABCONTROL branch, containers on those pages are not
                                    ' entered.
                                    Case "TABCONTROL"
                                        For liIndice3 = 0 To lcwFormulario.Controls.Item(liIndice).Controls.Item(liIndice2).Controls.Count - 1
                                            Select Case lcwFormulario.Controls.Item(liIndice).Controls.Item(liIndice2).Controls.Item(liIndice3).GetType.Name.ToUpperInvariant
                                                Case "TABPAGE"
                                                    For liIndice4 = 0 To lcwFormulario.Controls.Item(liIndice).Controls.Item(liIndice2).Controls.Item(liIndice3).Controls.Count - 1
                                                        Select Case lcwFormulario.Controls.Item(liIndice).Controls.Item(liIndice2).Controls.Item(liIndice3).Controls.Item(liIndice4).GetType.Name.ToUpperInvariant
                                                            Case "TEXTBOX", "MASKEDTEXTBOX", "COMBOBOX", "AXMASKEDBOX", "DATAGRID", "DATETIMEPICKER", "CHECKBOX", "RADIOBUTTON", "BUTTON"
                                                                lvRet = SetDataControlsSPCtrlDetails(lcwFormulario.Controls.Item(liIndice).Controls.Item(liIndice2).Controls.Item(liIndice3).Controls.Item(liIndice4), bcStrNombreTabla, bcStrNombreCampo, bcStrStoreProc)
                                                                If Not (lvRet Is Nothing) Then
                                                                    Return lvRet
                                                                Else
                                                                    Continue For
                                                                End If
                                                        End Select
                                                    Next
                                            End Select
                                        Next
                                    ' A panel inside a group box is searched for leaves only, and
                                    ' containers inside it are skipped.
                                    Case "PANEL"
                                        For liIndice3 = 0 To lcwFormulario.Controls.Item(liIndice).Controls.Item(liIndice2).Controls.Count - 1
                                            Select Case lcwFormulario.Controls.Item(liIndice).Controls.Item(liIndice2).Controls.Item(liIndice3).GetType.Name.ToUpperInvariant
                                                Case "TEXTBOX", "MASKEDTEXTBOX", "COMBOBOX", "AXMASKEDBOX", "DATAGRID", "DATETIMEPICKER", "CHECKBOX", "RADIOBUTTON", "BUTTON"
                                                    lvRet = SetDataControlsSPCtrlDetails(lcwFormulario.Controls.Item(liIndice).Controls.Item(liIndice2).Controls.Item(liIndice3), bcStrNombreTabla, bcStrNombreCampo, bcStrStoreProc)
                                                    If Not (lvRet Is Nothing) Then
                                                        Return lvRet
                                                    Else
                                                        Continue For
                                                    End If
                                            End Select
                                        Next
                                    ' A group box inside a group box is searched for leaves only,
                                    ' so a third nested container is not followed.
                                    Case "GROUPBOX"
                                        For liIndice3 = 0 To lcwFormulario.Controls.Item(liIndice).Controls.Item(liIndice2).Controls.Count - 1
                                            Select Case lcwFormulario.Controls.Item(liIndice).Controls.Item(liIndice2).Controls.Item(liIndice3).GetType.Name.ToUpperInvariant
                                                Case "TEXTBOX", "MASKEDTEXTBOX", "COMBOBOX", "AXMASKEDBOX", "DATAGRID", "DATETIMEPICKER", "CHECKBOX", "RADIOBUTTON", "BUTTON"
                                                    lvRet = SetDataControlsSPCtrlDetails(lcwFormulario.Controls.Item(liIndice).Controls.Item(liIndice2).Controls.Item(liIndice3), bcStrNombreTabla, bcStrNombreCampo, bcStrStoreProc)
                                                    If Not (lvRet Is Nothing) Then
                                                        Return lvRet
                                                    Else
                                                        Continue For
                                                    End If
                                            End Select
                                        Next
                                End Select
                            Next
                        ' The PANEL branch mirrors the top-level GROUPBOX branch case for case:
                        ' leaves, TABCONTROL via TabPage leaves, and nested PANEL and GROUPBOX
                        ' searched for leaves only. Each branch is written out separately, so a
                        ' change in one does not reach the other; keep both in step when the
                        ' searched layout changes.
                        Case "PANEL"
                            For liIndice2 = 0 To lcwFormulario.Controls.Item(liIndice).Controls.Count - 1
                                Select Case lcwFormulario.Controls.Item(liIndice).Controls.Item(liIndice2).GetType.Name.ToUpperInvariant
                                    Case "TEXTBOX", "MASKEDTEXTBOX", "COMBOBOX", "AXMASKEDBOX", "DATAGRID", "DATETIMEPICKER", "CHECKBOX", "RADIOBUTTON", "BUTTON"
                                        lvRet = SetDataControlsSPCtrlDetails(lcwFormulario.Controls.Item(liIndice).Controls.Item(liIndice2), bcStrNombreTabla, bcStrNombreCampo, bcStrStoreProc)
                                        If Not (lvRet Is Nothing) Then
                                            Return lvRet
                                        Else
                                            Continue For
                                        End If
                                    ' A tab control inside a panel is handled as one inside a
                                    ' group box: only leaves sitting directly on its TabPages are
                                    ' tested.
                                    Case "TABCONTROL"
                                        For liIndice3 = 0 To lcwFormulario.Controls.Item(liIndice).Controls.Item(liIndice2).Controls.Count - 1
                                            Select Case lcwFormulario.Controls.Item(liIndice).Controls.Item(liIndice2).Controls.Item(liIndice3).GetType.Name.ToUpperInvariant
                                                Case "TABPAGE"
                                                    For liIndice4 = 0 To lcwFormulario.Controls.Item(liIndice).Controls.Item(liIndice2).Controls.Item(liIndice3).Controls.Count - 1
                                                        Select Case lcwFormulario.Controls.Item(liIndice).Controls.Item(liIndice2).Controls.Item(liIndice3).Controls.Item(liIndice4).GetType.Name.ToUpperInvariant
                                                            Case "TEXTBOX", "MASKEDTEXTBOX", "COMBOBOX", "AXMASKEDBOX", "DATAGRID", "DATETIMEPICKER", "CHECKBOX", "RADIOBUTTON", "BUTTON"
                                                                lvRet = SetDataControlsSPCtrlDetails(lcwFormulario.Controls.Item(liIndice).Controls.Item(liIndice2).Controls.Item(liIndice3).Controls.Item(liIndice4), bcStrNombreTabla, bcStrNombreCampo, bcStrStoreProc)
                                                                If Not (lvRet Is Nothing) Then
                                                                    Return lvRet
                                                                Else
                                                                    Continue For
                                                                End If
                                                        End Select
                                                    Next
                                            End Select
                                        Next
                                    ' A panel inside a panel is searched for leaves only.
                                    Case "PANEL"
                                        For liIndice3 = 0 To lcwFormulario.Controls.Item(liIndice).Controls.Item(liIndice2).Controls.Count - 1
                                            Select Case lcwFormulario.Controls.Item(liIndice).Controls.Item(liIndice2).Controls.Item(liIndice3).GetType.Name.ToUpperInvariant
                                                Case "TEXTBOX", "MASKEDTEXTBOX", "COMBOBOX", "AXMASKEDBOX", "DATAGRID", "DATETIMEPICKER", "CHECKBOX", "RADIOBUTTON", "BUTTON"
                                                    lvRet = SetDataControlsSPCtrlDetails(lcwFormulario.Controls.Item(liIndice).Controls.Item(liIndice2).Controls.Item(liIndice3), bcStrNombreTabla, bcStrNombreCampo, bcStrStoreProc)
                                                    If Not (lvRet Is Nothing) Then
                                                        Return lvRet
                                                    Else
                                                        Continue For
                                                    End If
                                            End Select
                                        Next
                                    ' A group box inside a panel is searched for leaves only.
                                    ' Nothing nested in it is followed, and this is the last case
                                    ' of the top-level walk.
                                    Case "GROUPBOX"
                                        For liIndice3 = 0 To lcwFormulario.Controls.Item(liIndice).Controls.Item(liIndice2).Controls.Count - 1
                                            Select Case lcwFormulario.Controls.Item(liIndice).Controls.Item(liIndice2).Controls.Item(liIndice3).GetType.Name.ToUpperInvariant
                                                Case "TEXTBOX", "MASKEDTEXTBOX", "COMBOBOX", "AXMASKEDBOX", "DATAGRID", "DATETIMEPICKER", "CHECKBOX", "RADIOBUTTON", "BUTTON"
                                                    lvRet = SetDataControlsSPCtrlDetails(lcwFormulario.Controls.Item(liIndice).Controls.Item(liIndice2).Controls.Item(liIndice3), bcStrNombreTabla, bcStrNombreCampo, bcStrStoreProc)
                                                    If Not (lvRet Is Nothing) Then
                                                        Return lvRet
                                                    Else
                                                        Continue For
                                                    End If
                                            End Select
                                        Next
                                End Select
                            Next
                    End Select
                Next
            End If
        Catch lError As Exception
            ' The message joins the literal text, the upper-cased field name and the exception
            ' text. No rethrow follows, so the caller only sees Nothing returned. Execution
            ' continues to the final Return.
            MessageBox.Show("Error buscando el campo " & bcStrNombreCampo.ToUpper & lError.Message)
        End Try
        ' This is reached either after every loop finished without a non-Nothing helper result or
        ' after an error was reported. lvRet is Nothing on both paths, so callers cannot tell "not
        ' found" from "failed" by the return value.
        Return lvRet
    End Function
End Module
