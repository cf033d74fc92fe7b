' Searches a Windows Forms form for the first input control that SetDataControlsKeyCtrlDetail
' accepts for a given table, field and pair of key-type strings, and returns what that call
' returns. AsignarDatosControlesKey walks the form's Controls collection depth first, in index
' order, and sorts each control by its upper-cased runtime type name. Nine input types are handed
' to SetDataControlsKeyCtrlDetail, while Xpander, TabControl, GroupBox and Panel containers are
' opened only to a fixed depth that differs per container. The first non-Nothing result ends the
' whole walk, and a Nothing result moves on to the next sibling. When nothing answers, the form
' has no controls, or an exception occurs, the function yields Nothing; in the error case it first
' shows a message box.
Imports MySql.Data.MySqlClient
Imports Microsoft.VisualBasic.FileIO.FileSystem
Partial Module ModuloControl

    ' ============================================================================================================================
    ' ' Carga la Información del Control - Key
    ' ============================================================================================================================
    Public Function AsignarDatosControlesKey(ByVal lcwFormulario As System.Windows.Forms.Form, ByVal bcStrNombreTabla As String, ByVal bcStrNombreCampo As String, ByVal bcStrTipoKeyTablas As String, ByVal bcStrTipoKeyCampos As String)

        ' Starts the result at Nothing, so an empty form or a walk with no match returns Nothing.
        ' Each non-Nothing result is returned at once, so the value can only be Nothing when
        ' control reaches the end or the Catch block.
        AsignarDatosControlesKey = Nothing

        ' A single Try wraps the whole walk, so an exception from any control or any
        ' SetDataControlsKeyCtrlDetail call abandons the remaining controls. The function then
        ' falls through to the Catch with the result still Nothing.
        Try

            ' Only the form's direct children are counted here; nested controls are reached
            ' through the per-container loops below, never by a general recursion.
            Dim bcIntFormularioCampos As Integer = lcwFormulario.Controls.Count
            ' A form with zero controls skips the walk entirely and returns the Nothing set above.
            If bcIntFormularioCampos > 0 Then

                ' These name holders and indexes are shared by all branches and reassigned before
                ' each use, so a value left over from an earlier sibling is never read.
                Dim lcStrCntNombre, lcStrCntNombreDato As String
                Dim bcIntFormularioCampo, bcIntFormularioSubCampo1, bcIntFormularioSubCampo2, bcIntFormularioSubCampo3, bcIntFormularioSubCampo4, bcIntFormularioSubCampo5, bcIntFormularioSubCampo6 As Integer

                ' Index order decides precedence: if Controls(0) is a Panel holding a matching
                ' TextBox and Controls(1) is a matching TextBox, the one inside the Panel wins
                ' because it is visited first.
                For bcIntFormularioCampo = 0 To bcIntFormularioCampos - 1

                    ' Matching uses only the short class name, upper-cased invariantly. Any class
                    ' literally named TextBox in any namespace matches, while a derived class with
                    ' another name, such as a subclass of TextBox, falls into no Case and is
                    ' silently ignored.
                    lcStrCntNombre = lcwFormulario.Controls(bcIntFormularioCampo).GetType().Name.ToUpperInvariant

                    Select Case lcStrCntNombre

                        ' These nine type names are the leaf set used at every level of the walk.
                        ' Leaves are never opened, so controls nested inside a DataGrid or
                        ' ComboBox are not examined.
                        Case "TEXTBOX", "MASKEDTEXTBOX", "COMBOBOX", "AXMASKEDBOX", "DATAGRID", "DATETIMEPICKER", "CHECKBOX", "RADIOBUTTON", "BUTTON"

                            ' The function's own name is the return variable, so each call
                            ' overwrites the running result. A Nothing here wipes nothing useful,
                            ' because any earlier non-Nothing value would already have been
                            ' returned.
                            AsignarDatosControlesKey = SetDataControlsKeyCtrlDetail(lcwFormulario.Controls(bcIntFormularioCampo), bcStrNombreTabla, bcStrNombreCampo, bcStrTipoKeyTablas, bcStrTipoKeyCampos)

                            ' A Nothing result means this control did not answer for the table,
                            ' field and key types, so the next top-level control is tried.
                            ' Continue For targets this outer loop because no inner loop encloses
                            ' the statement.
                            If AsignarDatosControlesKey Is Nothing Then Continue For
                            Return AsignarDatosControlesKey

                        ' A top-level Xpander is opened for its direct children. Among those
                        ' children, a nested Xpander or an XpanderList is opened one level
                        ' further. An XpanderList that is a direct child of the form is not in any
                        ' Case and is skipped.
                        Case "XPANDER"

                            ' This index is declared inside the Case, so it exists only for the
                            ' Xpander branch and is reused by each nested Xpander loop below.
                            Dim bcIntFormularioContenido1 As Integer

                            '------------------------------------------------------------------
                            ' Recorrido cntXpander - Campos
                            '------------------------------------------------------------------
                            For bcIntFormularioSubCampo1 = 0 To lcwFormulario.Controls(bcIntFormularioCampo).Controls.Count - 1

                                ' The child's type name is held in lcStrCntNombreDato, the same
                                ' variable the TabControl, GroupBox and Panel branches later
                                ' overwrite with their own children.
                                lcStrCntNombreDato = lcwFormulario.Controls(bcIntFormularioCampo).Controls(bcIntFormularioSubCampo1).GetType().Name.ToUpperInvariant

                                Select Case lcStrCntNombreDato

                                    ' Same leaf set as the top level, applied to direct children
                                    ' of the Xpander.
                                    Case "TEXTBOX", "MASKEDTEXTBOX", "COMBOBOX", "AXMASKEDBOX", "DATAGRID", "DATETIMEPICKER", "CHECKBOX", "RADIOBUTTON", "BUTTON"

                                        AsignarDatosControlesKey = SetDataControlsKeyCtrlDetail(lcwFormulario.Controls(bcIntFormularioCampo).Controls(bcIntFormularioSubCampo1), bcStrNombreTabla, bcStrNombreCampo, bcStrTipoKeyTablas, bcStrTipoKeyCampos)
                                        ' Continue For here advances the loop over the Xpander's
                                        ' children, not the form-level loop, so the remaining
                                        ' children are tried before moving to the next form
                                        ' control.
                                        If AsignarDatosControlesKey Is Nothing Then Continue For
                                        Return AsignarDatosControlesKey

                                    ' An Xpander inside an Xpander is opened only one level. Any
                                    ' container found inside it, including a further Xpander,
                                    ' matches no Case and is not searched.
                                    Case "XPANDER"

                                        '------------------------------------------------------------------
                                        ' Recorrido cntXpander - Contenido1
                                        '------------------------------------------------------------------

                                        For bcIntFormularioContenido1 = 0 To lcwFormulario.Controls(bcIntFormularioCampo).Controls(bcIntFormularioSubCampo1).Controls.Count - 1

                                            ' The name is declared inside the loop body, so it is
                                            ' fresh for each grandchild. The same name is declared
                                            ' again in the XpanderList branch without clashing,
                                            ' since each Case forms its own block.
                                            Dim lcStrCntNombreSubDato1 As String = lcwFormulario.Controls(bcIntFormularioCampo).Controls(bcIntFormularioSubCampo1).Controls(bcIntFormularioContenido1).GetType().Name.ToUpperInvariant

                                            Select Case lcStrCntNombreSubDato1

                                                ' Only leaf types are checked at this depth; nothing
                                                ' below a nested Xpander's children is visited.
                                                Case "TEXTBOX", "MASKEDTEXTBOX", "COMBOBOX", "AXMASKEDBOX", "DATAGRID", "DATETIMEPICKER", "CHECKBOX", "RADIOBUTTON", "BUTTON"

                                                    ' The control is reached by chaining Controls
                                                    ' indexes, form then Xpander then inner Xpander. The
                                                    ' chain is re-evaluated on every access, so adding
                                                    ' or removing controls from inside
                                                    ' SetDataControlsKeyCtrlDetail would shift which
                                                    ' control these indexes point at.
                                                    AsignarDatosControlesKey = SetDataControlsKeyCtrlDetail(lcwFormulario.Controls(bcIntFormularioCampo).Controls(bcIntFormularioSubCampo1).Controls(bcIntFormularioContenido1), bcStrNombreTabla, bcStrNombreCampo, bcStrTipoKeyTablas, bcStrTipoKeyCampos)
                                                    If AsignarDatosControlesKey Is Nothing Then Continue For
                                                    Return AsignarDatosControlesKey

                                            End Select
                                        Next

                                    ' An XpanderList inside an Xpander is the deepest path in this
                                    ' method. Its children may be leaves or an Xpander, whose own
                                    ' children are checked, giving four levels below the form.
                                    Case "XPANDERLIST"

                                        '------------------------------------------------------------------
                                        ' Recorrido cntXpander - Contenido1
                                        '------------------------------------------------------------------

                                        For bcStrForm_Campo3 = 0 To lcwFormulario.Controls(bcIntFormularioCampo).Controls(bcIntFormularioSubCampo1).Controls.Count - 1

                                            ' Runtime type name of a child of the XpanderList,
                                            ' used to choose between the leaf set and the Xpander
                                            ' case below.
                                            Dim lcStrCntNombreSubDato1 As String = lcwFormulario.Controls(bcIntFormularioCampo).Controls(bcIntFormularioSubCampo1).Controls(bcStrForm_Campo3).GetType().Name.ToUpperInvariant

                                            Select Case lcStrCntNombreSubDato1

                                                ' Leaf children of the XpanderList are checked with
                                                ' the same nine type names as every other level.
                                                Case "TEXTBOX", "MASKEDTEXTBOX", "COMBOBOX", "AXMASKEDBOX", "DATAGRID", "DATETIMEPICKER", "CHECKBOX", "RADIOBUTTON", "BUTTON"

                                                    ' Continue For on the next line advances the loop
                                                    ' over the XpanderList's children, so each child is
                                                    ' tried in index order until one returns a
                                                    ' non-Nothing result.
                                                    AsignarDatosControlesKey = SetDataControlsKeyCtrlDetail(lcwFormulario.Controls(bcIntFormularioCampo).Controls(bcIntFormularioSubCampo1).Controls(bcStrForm_Campo3), bcStrNombreTabla, bcStrNombreCampo, bcStrTipoKeyTablas, bcStrTipoKeyCampos)
                                                    If AsignarDatosControlesKey Is Nothing Then Continue For
                                                    Return AsignarDatosControlesKey

                                                ' An Xpander within the XpanderList is opened for
                                                ' its direct children only. For example, the path
                                                ' form.Controls(0).Controls(2).Controls(1).Controls(3)
                                                ' is reachable as Xpander, XpanderList, Xpander,
                                                ' TextBox.
                                                Case "XPANDER"

                                                    '------------------------------------------------------------------
                                                    ' Recorrido cntXpander - Contenido2
                                                    '------------------------------------------------------------------

                                                    For bcIntFormularioSubCampo6 = 0 To lcwFormulario.Controls(bcIntFormularioCampo).Controls(bcIntFormularioSubCampo1).Controls(bcStrForm_Campo3).Controls.Count - 1

                                                        ' Runtime type name of a child of the Xpander held
                                                        ' inside the XpanderList; at this depth only leaf
                                                        ' types are acted on.
                                                        Dim lcStrCntNombreSubDato2 As String = lcwFormulario.Controls(bcIntFormularioCampo).Controls(bcIntFormularioSubCampo1).Controls(bcStrForm_Campo3).Controls(bcIntFormularioSubCampo6).GetType().Name.ToUpperInvariant

                                                        Select Case lcStrCntNombreSubDato2

                                                            ' Any container found at this depth matches no Case
                                                            ' and is skipped without being searched.
                                                            Case "TEXTBOX", "MASKEDTEXTBOX", "COMBOBOX", "AXMASKEDBOX", "DATAGRID", "DATETIMEPICKER", "CHECKBOX", "RADIOBUTTON", "BUTTON"

                                                                ' A Nothing result advances this innermost loop;
                                                                ' once it finishes, the XpanderList loop continues
                                                                ' with its next child.
                                                                AsignarDatosControlesKey = SetDataControlsKeyCtrlDetail(lcwFormulario.Controls(bcIntFormularioCampo).Controls(bcIntFormularioSubCampo1).Controls(bcStrForm_Campo3).Controls(bcIntFormularioSubCampo6), bcStrNombreTabla, bcStrNombreCampo, bcStrTipoKeyTablas, bcStrTipoKeyCampos)
                                                                If AsignarDatosControlesKey Is Nothing Then Continue For
                                                                Return AsignarDatosControlesKey

                                                        End Select
                                                    Next

                                            End Select
                                        Next

                                End Select
                            Next

                        ' A TabControl is searched through its TabPage children only. Inside a
                        ' page, leaves are checked and a GroupBox is opened one level; a Panel,
                        ' TabControl or Xpander placed directly on a page is not searched.
                        Case "TABCONTROL"

                            ' This variable is declared separately in the TabControl, GroupBox and
                            ' Panel branches; each Case block scopes its own copy.
                            Dim lcStrCntNombreSubDato As String

                            '------------------------------------------------------------------
                            ' Recorrido cntTabs
                            '------------------------------------------------------------------
                            For bcIntFormularioSubCampo1 = 0 To lcwFormulario.Controls(bcIntFormularioCampo).Controls.Count - 1

                                ' Type name of a direct child of the TabControl, used only to
                                ' confirm the child is a TabPage.
                                lcStrCntNombreDato = lcwFormulario.Controls(bcIntFormularioCampo).Controls(bcIntFormularioSubCampo1).GetType().Name.ToUpperInvariant

                                ' Children that are not TabPages are skipped, which keeps the loop
                                ' to tab pages even if the collection holds other control types.
                                If lcStrCntNombreDato = "TABPAGE" Then

                                    '------------------------------------------------------------------
                                    ' Recorrido cntTabs - Campos
                                    '------------------------------------------------------------------
                                    For bcIntFormularioSubCampo2 = 0 To lcwFormulario.Controls(bcIntFormularioCampo).Controls(bcIntFormularioSubCampo1).Controls.Count - 1

                                        ' Type name of a control placed directly on the TabPage;
                                        ' it decides between the leaf set and the GroupBox case
                                        ' below.
                                        lcStrCntNombreSubDato = lcwFormulario.Controls(bcIntFormularioCampo).Controls(bcIntFormularioSubCampo1).Controls(bcIntFormularioSubCampo2).GetType().Name.ToUpperInvariant

                                        Select Case lcStrCntNombreSubDato

                                            ' Leaf controls placed directly on a tab page are
                                            ' checked before anything in a later page, because
                                            ' pages are walked in collection order.
                                            Case "TEXTBOX", "MASKEDTEXTBOX", "COMBOBOX", "AXMASKEDBOX", "DATAGRID", "DATETIMEPICKER", "CHECKBOX", "RADIOBUTTON", "BUTTON"

                                                AsignarDatosControlesKey = SetDataControlsKeyCtrlDetail(lcwFormulario.Controls(bcIntFormularioCampo).Controls(bcIntFormularioSubCampo1).Controls(bcIntFormularioSubCampo2), bcStrNombreTabla, bcStrNombreCampo, bcStrTipoKeyTablas, bcStrTipoKeyCampos)
                                                If AsignarDatosControlesKey Is Nothing Then Continue For
                                                Return AsignarDatosControlesKey

                                            ' A GroupBox on a tab page is opened for its direct
                                            ' children only. A Panel or another GroupBox inside it
                                            ' is not searched.
                                            Case "GROUPBOX"

                                                '------------------------------------------------------------------
                                                ' Recorrido cntTabs - GroupBox
                                                '------------------------------------------------------------------
                                                For bcIntFormularioSubCampo5 = 0 To lcwFormulario.Controls(bcIntFormularioCampo).Controls(bcIntFormularioSubCampo1).Controls(bcIntFormularioSubCampo2).Controls.Count - 1

                                                    ' Type name of a control inside the GroupBox on the
                                                    ' tab page; only the leaf set is acted on at this
                                                    ' depth.
                                                    Dim lcStrCntNombreSubDato1 As String = lcwFormulario.Controls(bcIntFormularioCampo).Controls(bcIntFormularioSubCampo1).Controls(bcIntFormularioSubCampo2).Controls(bcIntFormularioSubCampo5).GetType().Name.ToUpperInvariant

                                                    Select Case lcStrCntNombreSubDato1

                                                        ' Only the nine leaf types are checked here; any
                                                        ' container inside this GroupBox is passed over.
                                                        Case "TEXTBOX", "MASKEDTEXTBOX", "COMBOBOX", "AXMASKEDBOX", "DATAGRID", "DATETIMEPICKER", "CHECKBOX", "RADIOBUTTON", "BUTTON"

                                                            ' Path here is form, TabControl, TabPage, GroupBox,
                                                            ' control. For example,
                                                            ' Controls(0).Controls(1).Controls(2).Controls(0) is
                                                            ' the first control of the third item on the second
                                                            ' page.
                                                            AsignarDatosControlesKey = SetDataControlsKeyCtrlDetail(lcwFormulario.Controls(bcIntFormularioCampo).Controls(bcIntFormularioSubCampo1).Controls(bcIntFormularioSubCampo2).Controls(bcIntFormularioSubCampo5), bcStrNombreTabla, bcStrNombreCampo, bcStrTipoKeyTablas, bcStrTipoKeyCampos)
                                                            If AsignarDatosControlesKey Is Nothing Then Continue For
                                                            Return AsignarDatosControlesKey

                                                    End Select
                                                Next

                                        End Select
                                    Next

                                End If

                            Next

                        ' A top-level GroupBox is opened for its direct children. A TabControl
                        ' inside it is searched through its TabPages, and a Panel or GroupBox
                        ' inside it is opened one more level for leaves only.
                        Case "GROUPBOX"

                            ' Holds the type name of a grandchild, and of a TabPage's child in the
                            ' TabControl case.
                            Dim lcStrCntNombreSubDato As String

                            '------------------------------------------------------------------
                            ' Recorrido cntGroupBox
                            '------------------------------------------------------------------
                            For bcIntFormularioSubCampo2 = 0 To lcwFormulario.Controls(bcIntFormularioCampo).Controls.Count - 1

                                ' Type name of a direct child of the GroupBox; it selects among
                                ' the leaf set and the three container kinds below.
                                lcStrCntNombreDato = lcwFormulario.Controls(bcIntFormularioCampo).Controls(bcIntFormularioSubCampo2).GetType().Name.ToUpperInvariant

                                Select Case lcStrCntNombreDato

                                    ' Leaf controls placed directly in the GroupBox are checked
                                    ' with the same nine type names as every other level.
                                    Case "TEXTBOX", "MASKEDTEXTBOX", "COMBOBOX", "AXMASKEDBOX", "DATAGRID", "DATETIMEPICKER", "CHECKBOX", "RADIOBUTTON", "BUTTON"

                                        AsignarDatosControlesKey = SetDataControlsKeyCtrlDetail(lcwFormulario.Controls(bcIntFormularioCampo).Controls(bcIntFormularioSubCampo2), bcStrNombreTabla, bcStrNombreCampo, bcStrTipoKeyTablas, bcStrTipoKeyCampos)
                                        If AsignarDatosControlesKey Is Nothing Then Continue For
                                        Return AsignarDatosControlesKey

                                    ' A TabControl inside a GroupBox is searched through its
                                    ' TabPages, but only leaves on those pages are checked. Unlike
                                    ' a top-level TabControl, a GroupBox on such a page is not
                                    ' opened.
                                    Case "TABCONTROL"

                                        '------------------------------------------------------------------
                                        ' Recorrido cntGroupBox - Control
                                        '------------------------------------------------------------------
                                        For bcIntFormularioSubCampo3 = 0 To lcwFormulario.Controls(bcIntFormularioCampo).Controls(bcIntFormularioSubCampo2).Controls.Count - 1

                                            ' Reusing this variable for the TabPage's children
                                            ' below is harmless, because this line reassigns it
                                            ' before the TabPage test on each iteration.
                                            lcStrCntNombreSubDato = lcwFormulario.Controls(bcIntFormularioCampo).Controls(bcIntFormularioSubCampo2).Controls(bcIntFormularioSubCampo3).GetType().Name.ToUpperInvariant

                                            ' Only TabPage children of the TabControl are
                                            ' examined; any other child type is skipped.
                                            If lcStrCntNombreSubDato = "TABPAGE" Then

                                                '------------------------------------------------------------------
                                                ' Recorrido cntTabs - Campos
                                                '------------------------------------------------------------------
                                                For bcIntFormularioSubCampo4 = 0 To lcwFormulario.Controls(bcIntFormularioCampo).Controls(bcIntFormularioSubCampo2).Controls(bcIntFormularioSubCampo3).Controls.Count - 1

                                                    ' Overwrites the TabPage type name with the type of
                                                    ' a control on that page; the If above has already
                                                    ' been decided for this iteration.
                                                    lcStrCntNombreSubDato = lcwFormulario.Controls(bcIntFormularioCampo).Controls(bcIntFormularioSubCampo2).Controls(bcIntFormularioSubCampo3).Controls(bcIntFormularioSubCampo4).GetType().Name.ToUpperInvariant

                                                    Select Case lcStrCntNombreSubDato

                                                        ' Only leaf types on the page are checked;
                                                        ' containers placed on a page within a GroupBox are
                                                        ' not searched.
                                                        Case "TEXTBOX", "MASKEDTEXTBOX", "COMBOBOX", "AXMASKEDBOX", "DATAGRID", "DATETIMEPICKER", "CHECKBOX", "RADIOBUTTON", "BUTTON"

                                                            ' Path here is form, GroupBox, TabControl, TabPage,
                                                            ' control. Continue For on the next line moves to
                                                            ' the next control on the same page.
                                                            AsignarDatosControlesKey = SetDataControlsKeyCtrlDetail(lcwFormulario.Controls(bcIntFormularioCampo).Controls(bcIntFormularioSubCampo2).Controls(bcIntFormularioSubCampo3).Controls(bcIntFormularioSubCampo4), bcStrNombreTabla, bcStrNombreCampo, bcStrTipoKeyTablas, bcStrTipoKeyCampos)
                                                            If AsignarDatosControlesKey Is Nothing Then Continue For
                                                            Return AsignarDatosControlesKey

                                                    End Select
                                                Next

                                            End If

                                        Next

                                    ' A Panel inside a GroupBox is opened for leaves only;
                                    ' containers inside that Panel are skipped.
                                    Case "PANEL"

                                        '------------------------------------------------------------------
                                        ' Recorrido cntGroupBox - PANEL
                                        '------------------------------------------------------------------
                                        For bcIntFormularioSubCampo3 = 0 To lcwFormulario.Controls(bcIntFormularioCampo).Controls(bcIntFormularioSubCampo2).Controls.Count - 1

                                            ' Type name of a control inside the Panel that sits in
                                            ' the top-level GroupBox.
                                            lcStrCntNombreSubDato = lcwFormulario.Controls(bcIntFormularioCampo).Controls(bcIntFormularioSubCampo2).Controls(bcIntFormularioSubCampo3).GetType().Name.ToUpperInvariant

                                            Select Case lcStrCntNombreSubDato

                                                Case "TEXTBOX", "MASKEDTEXTBOX", "COMBOBOX", "AXMASKEDBOX", "DATAGRID", "DATETIMEPICKER", "CHECKBOX", "RADIOBUTTON", "BUTTON"

                                                    ' Path here is form, GroupBox, Panel, control; a
                                                    ' Nothing result moves on to the Panel's next child.
                                                    AsignarDatosControlesKey = SetDataControlsKeyCtrlDetail(lcwFormulario.Controls(bcIntFormularioCampo).Controls(bcIntFormularioSubCampo2).Controls(bcIntFormularioSubCampo3), bcStrNombreTabla, bcStrNombreCampo, bcStrTipoKeyTablas, bcStrTipoKeyCampos)
                                                    If AsignarDatosControlesKey Is Nothing Then Continue For
                                                    Return AsignarDatosControlesKey

                                            End Select
                                        Next

                                    ' A GroupBox nested in a GroupBox is opened one level for
                                    ' leaves only. Three nested GroupBoxes therefore hide their
                                    ' innermost controls from this search.
                                    Case "GROUPBOX"

                                        '------------------------------------------------------------------
                                        ' Recorrido cntGroupBox - GroupBox
                                        '------------------------------------------------------------------
                                        For bcIntFormularioSubCampo3 = 0 To lcwFormulario.Controls(bcIntFormularioCampo).Controls(bcIntFormularioSubCampo2).Controls.Count - 1

                                            ' Type name of a control inside the inner GroupBox;
                                            ' only the leaf set below is acted on.
                                            lcStrCntNombreSubDato = lcwFormulario.Controls(bcIntFormularioCampo).Controls(bcIntFormularioSubCampo2).Controls(bcIntFormularioSubCampo3).GetType().Name.ToUpperInvariant

                                            Select Case lcStrCntNombreSubDato

                                                Case "TEXTBOX", "MASKEDTEXTBOX", "COMBOBOX", "AXMASKEDBOX", "DATAGRID", "DATETIMEPICKER", "CHECKBOX", "RADIOBUTTON", "BUTTON"

                                                    ' Path here is form, GroupBox, GroupBox, control; a
                                                    ' Nothing result moves on to the inner GroupBox's
                                                    ' next child.
                                                    AsignarDatosControlesKey = SetDataControlsKeyCtrlDetail(lcwFormulario.Controls(bcIntFormularioCampo).Controls(bcIntFormularioSubCampo2).Controls(bcIntFormularioSubCampo3), bcStrNombreTabla, bcStrNombreCampo, bcStrTipoKeyTablas, bcStrTipoKeyCampos)
                                                    If AsignarDatosControlesKey Is Nothing Then Continue For
                                                    Return AsignarDatosControlesKey

                                            End Select
                                        Next

                                End Select
                            Next

                        ' A top-level Panel is handled exactly like a top-level GroupBox. Leaves
                        ' are checked, a TabControl is searched through its TabPages, and a nested
                        ' Panel or GroupBox is opened one level for leaves only.
                        Case "PANEL"

                            ' Holds the type name of a grandchild of the Panel, and of a TabPage's
                            ' child in the TabControl case below.
                            Dim lcStrCntNombreSubDato As String

                            '------------------------------------------------------------------
                            ' Recorrido cntPANEL
                            '------------------------------------------------------------------
                            For bcIntFormularioSubCampo2 = 0 To lcwFormulario.Controls(bcIntFormularioCampo).Controls.Count - 1

                                ' Type name of a direct child of the Panel; it selects among the
                                ' leaf set and the three container kinds below.
                                lcStrCntNombreDato = lcwFormulario.Controls(bcIntFormularioCampo).Controls(bcIntFormularioSubCampo2).GetType().Name.ToUpperInvariant

                                Select Case lcStrCntNombreDato

                                    ' Leaf controls placed directly in the Panel are checked with
                                    ' the same nine type names used everywhere else.
                                    Case "TEXTBOX", "MASKEDTEXTBOX", "COMBOBOX", "AXMASKEDBOX", "DATAGRID", "DATETIMEPICKER", "CHECKBOX", "RADIOBUTTON", "BUTTON"

                                        AsignarDatosControlesKey = SetDataControlsKeyCtrlDetail(lcwFormulario.Controls(bcIntFormularioCampo).Controls(bcIntFormularioSubCampo2), bcStrNombreTabla, bcStrNombreCampo, bcStrTipoKeyTablas, bcStrTipoKeyCampos)
                                        If AsignarDatosControlesKey Is Nothing Then Continue For
                                        Return AsignarDatosControlesKey

                                    ' A TabControl inside a Panel is searched through its
                                    ' TabPages, checking only leaf controls placed directly on
                                    ' each page.
                                    Case "TABCONTROL"

                                        '------------------------------------------------------------------
                                        ' Recorrido cntPANEL - Control
                                        '------------------------------------------------------------------
                                        For bcIntFormularioSubCampo3 = 0 To lcwFormulario.Controls(bcIntFormularioCampo).Controls(bcIntFormularioSubCampo2).Controls.Count - 1

                                            ' This variable is reassigned here before the TabPage
                                            ' test on every iteration, so reusing it for the
                                            ' page's children below does not disturb the test.
                                            lcStrCntNombreSubDato = lcwFormulario.Controls(bcIntFormularioCampo).Controls(bcIntFormularioSubCampo2).Controls(bcIntFormularioSubCampo3).GetType().Name.ToUpperInvariant

                                            ' Children of the TabControl that are not TabPages are
                                            ' skipped.
                                            If lcStrCntNombreSubDato = "TABPAGE" Then

                                                '------------------------------------------------------------------
                                                ' Recorrido cntTabs - Campos
                                                '------------------------------------------------------------------
                                                For bcIntFormularioSubCampo4 = 0 To lcwFormulario.Controls(bcIntFormularioCampo).Controls(bcIntFormularioSubCampo2).Controls(bcIntFormularioSubCampo3).Controls.Count - 1

                                                    ' Type name of a control on the TabPage; only the
                                                    ' leaf set is acted on at this depth.
                                                    lcStrCntNombreSubDato = lcwFormulario.Controls(bcIntFormularioCampo).Controls(bcIntFormularioSubCampo2).Controls(bcIntFormularioSubCampo3).Controls(bcIntFormularioSubCampo4).GetType().Name.ToUpperInvariant

                                                    Select Case lcStrCntNombreSubDato

                                                        ' Containers placed on a page within a Panel are not
                                                        ' searched; only these nine leaf types are checked.
                                                        Case "TEXTBOX", "MASKEDTEXTBOX", "COMBOBOX", "AXMASKEDBOX", "DATAGRID", "DATETIMEPICKER", "CHECKBOX", "RADIOBUTTON", "BUTTON"

                                                            ' Path here is form, Panel, TabControl, TabPage,
                                                            ' control. Continue For on the next line moves to
                                                            ' the next control on the same page.
                                                            AsignarDatosControlesKey = SetDataControlsKeyCtrlDetail(lcwFormulario.Controls(bcIntFormularioCampo).Controls(bcIntFormularioSubCampo2).Controls(bcIntFormularioSubCampo3).Controls(bcIntFormularioSubCampo4), bcStrNombreTabla, bcStrNombreCampo, bcStrTipoKeyTablas, bcStrTipoKeyCampos)
                                                            If AsignarDatosControlesKey Is Nothing Then Continue For
                                                            Return AsignarDatosControlesKey

                                                    End Select
                                                Next

                                            End If

                                        Next

                                    ' A Panel nested in a Panel is opened one level for leaves
                                    ' only; deeper nesting is not searched.
                                    Case "PANEL"

                                        '------------------------------------------------------------------
                                        ' Recorrido cntPANEL - PANEL
                                        '------------------------------------------------------------------
                                        For bcIntFormularioSubCampo3 = 0 To lcwFormulario.Controls(bcIntFormularioCampo).Controls(bcIntFormularioSubCampo2).Controls.Count - 1

                                            ' Type name of a control inside the inner Panel.
                                            lcStrCntNombreSubDato = lcwFormulario.Controls(bcIntFormularioCampo).Controls(bcIntFormularioSubCampo2).Controls(bcIntFormularioSubCampo3).GetType().Name.ToUpperInvariant

                                            Select Case lcStrCntNombreSubDato

                                                Case "TEXTBOX", "MASKEDTEXTBOX", "COMBOBOX", "AXMASKEDBOX", "DATAGRID", "DATETIMEPICKER", "CHECKBOX", "RADIOBUTTON", "BUTTON"

                                                    ' Path here is form, Panel, Panel, control; a
                                                    ' Nothing result moves on to the inner Panel's next
                                                    ' child.
                                                    AsignarDatosControlesKey = SetDataControlsKeyCtrlDetail(lcwFormulario.Controls(bcIntFormularioCampo).Controls(bcIntFormularioSubCampo2).Controls(bcIntFormularioSubCampo3), bcStrNombreTabla, bcStrNombreCampo, bcStrTipoKeyTablas, bcStrTipoKeyCampos)
                                                    If AsignarDatosControlesKey Is Nothing Then Continue For
                                                    Return AsignarDatosControlesKey

                                            End Select
                                        Next

                                    ' A GroupBox inside a Panel is opened one level for leaves
                                    ' only; containers inside it are skipped.
                                    Case "GROUPBOX"

                                        '------------------------------------------------------------------
                                        ' Recorrido cntPANEL - GroupBox
                                        '------------------------------------------------------------------
                                        For bcIntFormularioSubCampo3 = 0 To lcwFormulario.Controls(bcIntFormularioCampo).Controls(bcIntFormularioSubCampo2).Controls.Count - 1

                                            ' Type name of a control inside the GroupBox that sits
                                            ' in the top-level Panel.
                                            lcStrCntNombreSubDato = lcwFormulario.Controls(bcIntFormularioCampo).Controls(bcIntFormularioSubCampo2).Controls(bcIntFormularioSubCampo3).GetType().Name.ToUpperInvariant

                                            Select Case lcStrCntNombreSubDato

                                                Case "TEXTBOX", "MASKEDTEXTBOX", "COMBOBOX", "AXMASKEDBOX", "DATAGRID", "DATETIMEPICKER", "CHECKBOX", "RADIOBUTTON", "BUTTON"

                                                    ' Path here is form, Panel, GroupBox, control; a
                                                    ' Nothing result moves on to the GroupBox's next
                                                    ' child.
                                                    AsignarDatosControlesKey = SetDataControlsKeyCtrlDetail(lcwFormulario.Controls(bcIntFormularioCampo).Controls(bcIntFormularioSubCampo2).Controls(bcIntFormularioSubCampo3), bcStrNombreTabla, bcStrNombreCampo, bcStrTipoKeyTablas, bcStrTipoKeyCampos)
                                                    If AsignarDatosControlesKey Is Nothing Then Continue For
                                                    Return AsignarDatosControlesKey

                                            End Select
                                        Next

                                End Select
                            Next

                    End Select

                Next

            End If

        Catch ex As Exception
            ' The field name is upper-cased and joined to the exception text with no separator.
            ' For example, field "codigo" and message "Fallo" show "Error buscando el campo
            ' CODIGOFallo". The function then returns Nothing, since no non-Nothing value can be
            ' held when an exception is raised.
            MessageBox.Show("Error buscando el campo " + bcStrNombreCampo.ToUpper + ex.Message)
        End Try

    End Function

End Module
