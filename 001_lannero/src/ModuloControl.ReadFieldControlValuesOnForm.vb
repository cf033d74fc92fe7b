' Searches a Windows Forms form for the first control for which SetDataControlsCtrlDetails returns
' a non-Nothing result, given a table name and a field name. AsignarDatosControles walks the
' Controls collections by hand to a fixed depth. It recognises containers only by runtime class
' name: TabControl, TabPage, GroupBox, Panel, and classes named XPANDER and XPANDERLIST. Every
' data-entry or button control it reaches is passed to SetDataControlsCtrlDetails. A Nothing
' result means keep searching, and the first non-Nothing result ends the walk and is returned.
' After each call the module field m_lvStrNombreControlErrorCtrl is copied locally for the error
' dialogs, and any exception ends the search with two message boxes and a Nothing return.
Imports Microsoft.VisualBasic.FileIO.FileSystem
Imports System.Data.SqlClient
Imports System.Math
Imports MySql.Data.MySqlClient
Imports System.Web.Script.Serialization
Partial Module ModuloControl


    'FUncion que Recorre cada uno de los controles de un formulario
   
    'y le asigan los datos señalados en los atributos.
    Public Function AsignarDatosControles(ByVal lcwFormulario As Form, _
                                              ByVal bcStrNombreTabla As String, _
                                              ByVal bcStrNombreCampo As String)
        ' Holds the copy of m_lvStrNombreControlErrorCtrl taken after the latest handoff, and the
        ' Catch block shows it. If the exception comes before any handoff, it has never been
        ' assigned and is still Nothing.
        Dim lvStrNombreControlError As String
        ' Result of the latest SetDataControlsCtrlDetails call. The function has no As clause, so
        ' it returns Object, and a non-Nothing value held here goes back to the caller exactly as
        ' the call returned it.
        Dim lvControl As Object
        ' A single handler covers the whole walk, including every SetDataControlsCtrlDetails call.
        ' An exception at any depth therefore stops the entire search instead of skipping just the
        ' one control.
        Try

            ' Several index variables are shared between branches. Only one Case runs for each
            ' top-level control, so these reuses never overlap within a single pass.
            Dim tlnIndiceControlesFormulario As Integer
            ' Index into the form's own Controls collection. Every path below starts from
            ' lcwFormulario.Controls at this index.
            Dim tlnIndiceControlFormulario As Integer
            ' Used as the child index at the second level inside an XPANDER and inside an
            ' XPANDERLIST, and as the child index of a top-level PANEL.
            Dim tlnIndiceControlPanel As Integer
            Dim tlnIndiceGrid As Integer
            Dim tlnIndiceColumnas As Integer
            Dim tlnIndiceFila As Integer
            Dim tlnIndiceControlXpanderOut As Integer
            Dim tlnIndiceControlXpanderInn As Integer
            Dim tlnIndiceControlTabControl As Integer
            ' Holds the tab-page child index in the top-level TABCONTROL branch. Inside a GroupBox
            ' or Panel it instead indexes the controls on a page or the pages themselves.
            Dim tlnIndiceControlTabPage As Integer
            ' Holds the child index of an XPANDER on a tab page. It also indexes the children of
            ' containers nested in a top-level Panel.
            Dim tlnIndiceControlTabPageKind As Integer
            ' Index over the children of a top-level GroupBox, and over the children of a GroupBox
            ' that sits on a tab page.
            Dim tlnIndiceGroupBox As Integer
            ' Index over the children of a container nested inside a top-level GroupBox.
            Dim tlnIndiceControGroupBox As Integer
            ' Captured once as the limit of the loop below. A VB For evaluates its limit only on
            ' entry, so reusing this variable later in the TABCONTROL branch does not change how
            ' many top-level controls are visited.
            tlnIndiceControlesFormulario = lcwFormulario.Controls.Count

            ' With zero top-level controls nothing is visited, and the function falls through to
            ' Return Nothing.
            If tlnIndiceControlesFormulario > 0 Then 'SI HAY ALMENOS UN CONTROL EN EL FORMULARIO

                ' Top-level controls are visited in Controls collection order, and each
                ' container's whole subtree is searched before the next sibling. An earlier
                ' control therefore wins over any later one, even one nested deeper inside an
                ' earlier container.
                For tlnIndiceControlFormulario = 0 To tlnIndiceControlesFormulario - 1

                    'mualquier control que trae datos tiene estos Tipos.
                    '-TEXTBOX
                    '-COMBOBOX
                    '-AXMASKEDBOX
                    '-DATAGRIDVIEW
                    '-DATETIMEPICKER
                    '-CHECKBOX
                    '-RADIOBUTON

                    Select Case lcwFormulario.Controls(tlnIndiceControlFormulario).GetType().Name.ToUpperInvariant
                        ' Matching uses the exact runtime class name in upper case, without its
                        ' namespace. A control of a class derived from one of these under another
                        ' name reaches no Case and is skipped. DATAGRID matches only a class named
                        ' DataGrid, and DATAGRIDVIEW one named DataGridView. Buttons are handed over
                        ' like data-entry controls.
                        Case "TEXTBOX", "MASKEDTEXTBOX", "COMBOBOX", "AXMASKEDBOX", "DATAGRID", "DATAGRIDVIEW", "DATETIMEPICKER", "CHECKBOX", "RADIOBUTTON", "BUTTON"

                            ' The control object itself is passed along with the table and field
                            ' names. The result of this call alone decides whether the search
                            ' stops at this control.
                            lvControl = SetDataControlsCtrlDetails(lcwFormulario.Controls(tlnIndiceControlFormulario), _
                                                                    bcStrNombreTabla, _
                                                                    bcStrNombreCampo)

                            ' Copied after every call, whether it returned Nothing or not. The
                            ' Catch message then shows the value the module field held after the
                            ' most recent handoff.
                            lvStrNombreControlError = m_lvStrNombreControlErrorCtrl

                            ' A Nothing result means this control did not answer, and Continue For
                            ' moves on to the next top-level control.
                            If lvControl Is Nothing Then Continue For

                            ' The first non-Nothing result ends the whole search.
                            Return lvControl

                        ' A top-level XPANDER is searched through its direct children, the
                        ' children of a nested XPANDER, and the children of a nested XPANDERLIST.
                        ' An XPANDERLIST adds one more XPANDER level beneath it.
                        Case "XPANDER" '* En caso de que sea un XPANDER

                            ' Indexes the direct children of the top-level XPANDER.
                            Dim tlnIndiceControlLatExp As Integer
                            'Primer nivel

                            For tlnIndiceControlLatExp = 0 To lcwFormulario.Controls(tlnIndiceControlFormulario).Controls.Count - 1
                                ' Applies the same class-name test used at the top level to each
                                ' child of the XPANDER.
                                Select Case lcwFormulario.Controls(tlnIndiceControlFormulario).Controls(tlnIndiceControlLatExp).GetType().Name.ToUpperInvariant
                                    ' Unlike the top level, this list and every nested list omit
                                    ' DATAGRIDVIEW. A DataGridView placed inside any container is
                                    ' therefore never handed over.
                                    Case "TEXTBOX", "MASKEDTEXTBOX", "COMBOBOX", "AXMASKEDBOX", "DATAGRID", "DATETIMEPICKER", "CHECKBOX", "RADIOBUTTON", "BUTTON"

                                        ' The child control is passed directly; its parent XPANDER
                                        ' is not.
                                        lvControl = SetDataControlsCtrlDetails(lcwFormulario.Controls(tlnIndiceControlFormulario).Controls(tlnIndiceControlLatExp), _
                                                            bcStrNombreTabla, _
                                                            bcStrNombreCampo)

                                        lvStrNombreControlError = m_lvStrNombreControlErrorCtrl

                                        ' This Continue For resumes the innermost For, the loop
                                        ' over this XPANDER's children, not the top-level loop.
                                        If lvControl Is Nothing Then Continue For

                                        Return lvControl

                                    ' For a nested XPANDER, only its leaf children are checked,
                                    ' and any container found at this depth is not opened.
                                    Case "XPANDER"

                                        'Xpander Seguna Capa
                                        For tlnIndiceControlPanel = 0 To lcwFormulario.Controls(tlnIndiceControlFormulario).Controls(tlnIndiceControlLatExp).Controls.Count - 1

                                            ' Each child of the nested XPANDER is tested by class
                                            ' name. There is no Case Else, so any other class is
                                            ' passed over silently.
                                            Select Case lcwFormulario.Controls(tlnIndiceControlFormulario).Controls(tlnIndiceControlLatExp).Controls(tlnIndiceControlPanel).GetType().Name.ToUpperInvariant


                                                Case "TEXTBOX", "MASKEDTEXTBOX", "COMBOBOX", "AXMASKEDBOX", "DATAGRID", "DATETIMEPICKER", "CHECKBOX", "RADIOBUTTON", "BUTTON"
                                                    lvControl = SetDataControlsCtrlDetails(lcwFormulario.Controls(tlnIndiceControlFormulario).Controls(tlnIndiceControlLatExp).Controls(tlnIndiceControlPanel), _
                                                                        bcStrNombreTabla, _
                                                                        bcStrNombreCampo)
                                                    lvStrNombreControlError = m_lvStrNombreControlErrorCtrl
                                                    ' Moves to the next child of the inner XPANDER.
                                                    If lvControl Is Nothing Then Continue For
                                                    Return lvControl

                                            End Select
                                        Next

                                    ' An XPANDERLIST under an XPANDER may hold leaf controls or
                                    ' further XPANDER containers, and each of those is opened one
                                    ' level more.
                                    Case "XPANDERLIST"

                                        ' Indexes the children of an XPANDER inside this
                                        ' XPANDERLIST. This is the deepest level reached under a
                                        ' top-level XPANDER: form, XPANDER, XPANDERLIST, XPANDER,
                                        ' control.
                                        Dim tlnIndiceControlLatExpFil As Integer
                                        For tlnIndiceControlPanel = 0 To lcwFormulario.Controls(tlnIndiceControlFormulario).Controls(tlnIndiceControlLatExp).Controls.Count - 1
                                            ' Children of the XPANDERLIST are matched either as
                                            ' leaf controls or as XPANDER, and every other class
                                            ' is skipped.
                                            Select Case lcwFormulario.Controls(tlnIndiceControlFormulario).Controls(tlnIndiceControlLatExp).Controls(tlnIndiceControlPanel).GetType().Name.ToUpperInvariant
                                                Case "TEXTBOX", "MASKEDTEXTBOX", "COMBOBOX", "AXMASKEDBOX", "DATAGRID", "DATETIMEPICKER", "CHECKBOX", "RADIOBUTTON", "BUTTON"

                                                    lvControl = SetDataControlsCtrlDetails(lcwFormulario.Controls(tlnIndiceControlFormulario).Controls(tlnIndiceControlLatExp).Controls(tlnIndiceControlPanel), _
                                                                bcStrNombreTabla, _
                                                                bcStrNombreCampo)
                                                    lvStrNombreControlError = m_lvStrNombreControlErrorCtrl
                                                    If lvControl Is Nothing Then Continue For
                                                    Return lvControl


                                                ' At this fourth level only XPANDER is opened, and
                                                ' other container classes are ignored.
                                                Case "XPANDER"
                                                    '* en caso de que sea un XPANDER

                                                    For tlnIndiceControlLatExpFil = 0 To lcwFormulario.Controls(tlnIndiceControlFormulario).Controls(tlnIndiceControlLatExp).Controls(tlnIndiceControlPanel).Controls.Count - 1
                                                        ' Last class-name test on this path; nothing below
                                                        ' this level is examined.
                                                        Select Case lcwFormulario.Controls(tlnIndiceControlFormulario).Controls(tlnIndiceControlLatExp).Controls(tlnIndiceControlPanel).Controls(tlnIndiceControlLatExpFil).GetType().Name.ToUpperInvariant
                                                            Case "TEXTBOX", "MASKEDTEXTBOX", "COMBOBOX", "AXMASKEDBOX", "DATAGRID", "DATETIMEPICKER", "CHECKBOX", "RADIOBUTTON", "BUTTON"

                                                                lvControl = SetDataControlsCtrlDetails(lcwFormulario.Controls(tlnIndiceControlFormulario).Controls(tlnIndiceControlLatExp).Controls(tlnIndiceControlPanel).Controls(tlnIndiceControlLatExpFil), _
                                                                            bcStrNombreTabla, _
                                                                            bcStrNombreCampo)
                                                                lvStrNombreControlError = m_lvStrNombreControlErrorCtrl
                                                                ' Steps through the innermost XPANDER's children.
                                                                ' When they run out, control returns to the
                                                                ' XPANDERLIST loop.
                                                                If lvControl Is Nothing Then Continue For
                                                                Return lvControl
                                                        End Select
                                                    Next
                                            End Select
                                        Next

                                End Select

                            Next

                        ' A top-level TabControl has its TabPage children searched. On each page,
                        ' leaf controls are checked and GroupBox and XPANDER containers are
                        ' opened.
                        Case "TABCONTROL"


                            ' tlnIndiceControlesFormulario is reused here as the index over the
                            ' tab control's children. The outer loop is unaffected because its own
                            ' index is tlnIndiceControlFormulario and its limit was fixed on
                            ' entry.
                            For tlnIndiceControlesFormulario = 0 To lcwFormulario.Controls(tlnIndiceControlFormulario).Controls.Count - 1

                                '**********Primer nivel tab
                                Select Case lcwFormulario.Controls(tlnIndiceControlFormulario).Controls(tlnIndiceControlesFormulario).GetType().Name.ToUpperInvariant
                                    ' Only children named TABPAGE are opened. Pages are walked in
                                    ' Controls order, so a matching control on an earlier page
                                    ' wins even when another page is the one selected.
                                    Case "TABPAGE"

                                        For tlnIndiceControlTabPage = 0 To lcwFormulario.Controls(tlnIndiceControlFormulario).Controls(tlnIndiceControlesFormulario).Controls.Count - 1

                                            ' On a tab page, leaf controls are handed over and
                                            ' GroupBox and XPANDER are opened. Other containers,
                                            ' such as a Panel, are skipped.
                                            Select Case lcwFormulario.Controls(tlnIndiceControlFormulario).Controls(tlnIndiceControlesFormulario).Controls(tlnIndiceControlTabPage).GetType().Name.ToUpperInvariant
                                                Case "TEXTBOX", "MASKEDTEXTBOX", "COMBOBOX", "AXMASKEDBOX", "DATAGRID", "DATETIMEPICKER", "CHECKBOX", "RADIOBUTTON", "BUTTON"

                                                    lvControl = SetDataControlsCtrlDetails(lcwFormulario.Controls(tlnIndiceControlFormulario).Controls(tlnIndiceControlesFormulario).Controls(tlnIndiceControlTabPage), _
                                                            bcStrNombreTabla, _
                                                            bcStrNombreCampo)
                                                    lvStrNombreControlError = m_lvStrNombreControlErrorCtrl
                                                    If lvControl Is Nothing Then Continue For
                                                    Return lvControl

                                                ' For a GroupBox on a tab page, only its direct leaf
                                                ' children are checked, and a container inside it is
                                                ' not opened.
                                                Case "GROUPBOX"
                                                    'AQUI VIENE el GROUP BOX
                                                    For tlnIndiceGroupBox = 0 To lcwFormulario.Controls(tlnIndiceControlFormulario).Controls(tlnIndiceControlesFormulario).Controls(tlnIndiceControlTabPage).Controls.Count - 1

                                                        Select Case lcwFormulario.Controls(tlnIndiceControlFormulario).Controls(tlnIndiceControlesFormulario).Controls(tlnIndiceControlTabPage).Controls(tlnIndiceGroupBox).GetType().Name.ToUpperInvariant

                                                            Case "TEXTBOX", "MASKEDTEXTBOX", "COMBOBOX", "AXMASKEDBOX", "DATAGRID", "DATETIMEPICKER", "CHECKBOX", "RADIOBUTTON", "BUTTON"
                                                                lvControl = SetDataControlsCtrlDetails(lcwFormulario.Controls(tlnIndiceControlFormulario).Controls(tlnIndiceControlesFormulario).Controls(tlnIndiceControlTabPage).Controls(tlnIndiceGroupBox), _
                                                                    bcStrNombreTabla, _
                                                                    bcStrNombreCampo)
                                                                lvStrNombreControlError = m_lvStrNombreControlErrorCtrl
                                                                ' Continues with the next child of this GroupBox.
                                                                If lvControl Is Nothing Then Continue For
                                                                Return lvControl
                                                        End Select

                                                    Next

                                                ' An XPANDER on a tab page is opened, together with
                                                ' an XPANDERLIST inside it and an XPANDER inside
                                                ' that list. This gives the deepest path in the
                                                ' function: form, TabControl, TabPage, XPANDER,
                                                ' XPANDERLIST, XPANDER, control.
                                                Case "XPANDER"


                                                    'Quiere decir que vamos a buscar en los XPANDER
                                                    For tlnIndiceControlTabPageKind = 0 To lcwFormulario.Controls(tlnIndiceControlFormulario).Controls(tlnIndiceControlesFormulario).Controls(tlnIndiceControlTabPage).Controls.Count - 1
                                                        ' Each child of the XPANDER on the tab page is
                                                        ' either handed over or, if it is an XPANDERLIST,
                                                        ' opened.
                                                        Select Case lcwFormulario.Controls(tlnIndiceControlFormulario).Controls(tlnIndiceControlesFormulario).Controls(tlnIndiceControlTabPage).Controls(tlnIndiceControlTabPageKind).GetType().Name.ToUpperInvariant
                                                            Case "TEXTBOX", "MASKEDTEXTBOX", "COMBOBOX", "AXMASKEDBOX", "DATAGRID", "DATETIMEPICKER", "CHECKBOX", "RADIOBUTTON", "BUTTON"
                                                                lvControl = SetDataControlsCtrlDetails(lcwFormulario.Controls(tlnIndiceControlFormulario).Controls(tlnIndiceControlesFormulario).Controls(tlnIndiceControlTabPage).Controls(tlnIndiceControlTabPageKind), _
                                                                    bcStrNombreTabla, _
                                                                    bcStrNombreCampo)
                                                                lvStrNombreControlError = m_lvStrNombreControlErrorCtrl
                                                                ' Continues with the next child of the XPANDER on
                                                                ' the tab page.
                                                                If lvControl Is Nothing Then Continue For
                                                                Return lvControl

                                                            Case "XPANDERLIST"

                                                                ' tlnpanel and tlnpanel2 are used only in this
                                                                ' branch. They index the XPANDERLIST's children and
                                                                ' the children of an XPANDER within it.
                                                                Dim tlnpanel As Integer
                                                                For tlnpanel = 0 To lcwFormulario.Controls(tlnIndiceControlFormulario).Controls(tlnIndiceControlesFormulario).Controls(tlnIndiceControlTabPage).Controls(tlnIndiceControlTabPageKind).Controls.Count - 1

                                                                    ' A leaf child of the XPANDERLIST is handed over
                                                                    ' before any later XPANDER sibling is opened, which
                                                                    ' keeps the search in strict Controls order.
                                                                    Select Case lcwFormulario.Controls(tlnIndiceControlFormulario).Controls(tlnIndiceControlesFormulario).Controls(tlnIndiceControlTabPage).Controls(tlnIndiceControlTabPageKind).Controls(tlnpanel).GetType().Name.ToUpperInvariant
                                                                        Case "TEXTBOX", "MASKEDTEXTBOX", "COMBOBOX", "AXMASKEDBOX", "DATAGRID", "DATETIMEPICKER", "CHECKBOX", "RADIOBUTTON", "BUTTON"

                                                                            lvControl = SetDataControlsCtrlDetails(lcwFormulario.Controls(tlnIndiceControlFormulario).Controls(tlnIndiceControlesFormulario).Controls(tlnIndiceControlTabPage).Controls(tlnIndiceControlTabPageKind).Controls(tlnpanel), _
                                                                                bcStrNombreTabla, _
                                                                                bcStrNombreCampo)
                                                                            lvStrNombreControlError = m_lvStrNombreControlErrorCtrl
                                                                            ' Continues the loop over the XPANDERLIST's
                                                                            ' children.
                                                                            If lvControl Is Nothing Then Continue For
                                                                            Return lvControl

                                                                        Case "XPANDER"
                                                                            Dim tlnpanel2 As Integer
                                                                            For tlnpanel2 = 0 To lcwFormulario.Controls(tlnIndiceControlFormulario).Controls(tlnIndiceControlesFormulario).Controls(tlnIndiceControlTabPage).Controls(tlnIndiceControlTabPageKind).Controls(tlnpanel).Controls.Count - 1

                                                                                ' Innermost class-name test on the tab-page path;
                                                                                ' containers found here are not opened.
                                                                                Select Case lcwFormulario.Controls(tlnIndiceControlFormulario).Controls(tlnIndiceControlesFormulario).Controls(tlnIndiceControlTabPage).Controls(tlnIndiceControlTabPageKind).Controls(tlnpanel).Controls(tlnpanel2).GetType().Name.ToUpperInvariant
                                                                                    Case "TEXTBOX", "MASKEDTEXTBOX", "COMBOBOX", "AXMASKEDBOX", "DATAGRID", "DATETIMEPICKER", "CHECKBOX", "RADIOBUTTON", "BUTTON"
                                                                                        lvControl = SetDataControlsCtrlDetails(lcwFormulario.Controls(tlnIndiceControlFormulario).Controls(tlnIndiceControlesFormulario).Controls(tlnIndiceControlTabPage).Controls(tlnIndiceControlTabPageKind).Controls(tlnpanel).Controls(tlnpanel2), _
                                                                                                        bcStrNombreTabla, _
                                                                                                        bcStrNombreCampo)
                                                                                        lvStrNombreControlError = m_lvStrNombreControlErrorCtrl
                                                                                        ' Continues with the next child of the innermost
                                                                                        ' XPANDER.
                                                                                        If lvControl Is Nothing Then Continue For
                                                                                        Return lvControl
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

                        ' For a top-level GroupBox, leaf children are checked, and nested
                        ' TabControl, Panel and GroupBox children are opened one level further. An
                        ' XPANDER found here is not searched.
                        Case "GROUPBOX"

                            For tlnIndiceGroupBox = 0 To lcwFormulario.Controls(tlnIndiceControlFormulario).Controls.Count - 1

                                ' Each child of the top-level GroupBox is tested in Controls
                                ' order.
                                Select Case lcwFormulario.Controls(tlnIndiceControlFormulario).Controls(tlnIndiceGroupBox).GetType().Name.ToUpperInvariant
                                    Case "TEXTBOX", "MASKEDTEXTBOX", "COMBOBOX", "AXMASKEDBOX", "DATAGRID", "DATETIMEPICKER", "CHECKBOX", "RADIOBUTTON", "BUTTON"
                                        lvControl = SetDataControlsCtrlDetails(lcwFormulario.Controls(tlnIndiceControlFormulario).Controls(tlnIndiceGroupBox), _
                                                bcStrNombreTabla, _
                                                bcStrNombreCampo)
                                        lvStrNombreControlError = m_lvStrNombreControlErrorCtrl
                                        ' Continues with the next child of the top-level GroupBox.
                                        If lvControl Is Nothing Then Continue For
                                        Return lvControl


                                        'Aqui comienza la busqueda dentro de GroupBox
                                    Case "TABCONTROL"
                                        ' Walks the children of a TabControl inside the GroupBox,
                                        ' opening only TABPAGE entries. Only leaf controls on
                                        ' those pages are checked, so containers on such a page
                                        ' are never searched.
                                        For tlnIndiceControGroupBox = 0 To lcwFormulario.Controls(tlnIndiceControlFormulario).Controls(tlnIndiceGroupBox).Controls.Count - 1
                                            Select Case lcwFormulario.Controls(tlnIndiceControlFormulario).Controls(tlnIndiceGroupBox).Controls(tlnIndiceControGroupBox).GetType().Name.ToUpperInvariant
                                                Case "TABPAGE"
                                                    For tlnIndiceControlTabPage = 0 To lcwFormulario.Controls(tlnIndiceControlFormulario).Controls(tlnIndiceGroupBox).Controls(tlnIndiceControGroupBox).Controls.Count - 1
                                                        ' Each control on a tab page inside the GroupBox.
                                                        Select Case lcwFormulario.Controls(tlnIndiceControlFormulario).Controls(tlnIndiceGroupBox).Controls(tlnIndiceControGroupBox).Controls(tlnIndiceControlTabPage).GetType().Name.ToUpperInvariant
                                                            Case "TEXTBOX", "MASKEDTEXTBOX", "COMBOBOX", "AXMASKEDBOX", "DATAGRID", "DATETIMEPICKER", "CHECKBOX", "RADIOBUTTON", "BUTTON"
                                                                lvControl = SetDataControlsCtrlDetails(lcwFormulario.Controls(tlnIndiceControlFormulario).Controls(tlnIndiceGroupBox).Controls(tlnIndiceControGroupBox).Controls(tlnIndiceControlTabPage), _
                                                                            bcStrNombreTabla, _
                                                                            bcStrNombreCampo)
                                                                lvStrNombreControlError = m_lvStrNombreControlErrorCtrl
                                                                ' Continues with the next control on the same tab
                                                                ' page.
                                                                If lvControl Is Nothing Then Continue For
                                                                Return lvControl
                                                        End Select

                                                    Next

                                            End Select
                                        Next

                                    ' For a Panel inside the GroupBox, only its direct leaf
                                    ' children are checked.
                                    Case "PANEL"
                                        For tlnIndiceControGroupBox = 0 To lcwFormulario.Controls(tlnIndiceControlFormulario).Controls(tlnIndiceGroupBox).Controls.Count - 1
                                            Select Case lcwFormulario.Controls(tlnIndiceControlFormulario).Controls(tlnIndiceGroupBox).Controls(tlnIndiceControGroupBox).GetType().Name.ToUpperInvariant
                                                Case "TEXTBOX", "MASKEDTEXTBOX", "COMBOBOX", "AXMASKEDBOX", "DATAGRID", "DATETIMEPICKER", "CHECKBOX", "RADIOBUTTON", "BUTTON"
                                                    lvControl = SetDataControlsCtrlDetails(lcwFormulario.Controls(tlnIndiceControlFormulario).Controls(tlnIndiceGroupBox).Controls(tlnIndiceControGroupBox), _
                                                    bcStrNombreTabla, _
                                                    bcStrNombreCampo)
                                                    lvStrNombreControlError = m_lvStrNombreControlErrorCtrl
                                                    ' Continues with the next child of the nested Panel.
                                                    If lvControl Is Nothing Then Continue For
                                                    Return lvControl
                                            End Select
                                        Next

                                    ' For a GroupBox inside the GroupBox, only its direct leaf
                                    ' children are checked, and a third level of GroupBox is not
                                    ' opened.
                                    Case "GROUPBOX"
                                        For tlnIndiceControGroupBox = 0 To lcwFormulario.Controls(tlnIndiceControlFormulario).Controls(tlnIndiceGroupBox).Controls.Count - 1
                                            Select Case lcwFormulario.Controls(tlnIndiceControlFormulario).Controls(tlnIndiceGroupBox).Controls(tlnIndiceControGroupBox).GetType().Name.ToUpperInvariant
                                                Case "TEXTBOX", "MASKEDTEXTBOX", "COMBOBOX", "AXMASKEDBOX", "DATAGRID", "DATETIMEPICKER", "CHECKBOX", "RADIOBUTTON", "BUTTON"
                                                    lvControl = SetDataControlsCtrlDetails(lcwFormulario.Controls(tlnIndiceControlFormulario).Controls(tlnIndiceGroupBox).Controls(tlnIndiceControGroupBox), _
                                                    bcStrNombreTabla, _
                                                    bcStrNombreCampo)
                                                    lvStrNombreControlError = m_lvStrNombreControlErrorCtrl
                                                    ' Continues with the next child of the nested
                                                    ' GroupBox.
                                                    If lvControl Is Nothing Then Continue For
                                                    Return lvControl
                                            End Select
                                        Next
                                End Select
                            Next

                        ' A top-level Panel is handled like the top-level GroupBox: leaf children
                        ' first, then a TabControl, Panel or GroupBox one level deeper. XPANDER
                        ' children are not searched.
                        Case "PANEL"


                            For tlnIndiceControlPanel = 0 To lcwFormulario.Controls(tlnIndiceControlFormulario).Controls.Count - 1
                                ' Each child of the top-level Panel is tested in Controls order.
                                Select Case lcwFormulario.Controls(tlnIndiceControlFormulario).Controls(tlnIndiceControlPanel).GetType().Name.ToUpperInvariant
                                    Case "TEXTBOX", "MASKEDTEXTBOX", "COMBOBOX", "AXMASKEDBOX", "DATAGRID", "DATETIMEPICKER", "CHECKBOX", "RADIOBUTTON", "BUTTON"
                                        lvControl = SetDataControlsCtrlDetails(lcwFormulario.Controls(tlnIndiceControlFormulario).Controls(tlnIndiceControlPanel), _
                                                bcStrNombreTabla, _
                                                bcStrNombreCampo)
                                        lvStrNombreControlError = m_lvStrNombreControlErrorCtrl
                                        ' Continues with the next child of the top-level Panel.
                                        If lvControl Is Nothing Then Continue For
                                        Return lvControl

                                    ' In this branch tlnIndiceControlTabPage indexes the tab pages
                                    ' and tlnIndiceControlTabPageKind the controls on each page.
                                    ' These roles differ from the ones the two names have in the
                                    ' top-level TABCONTROL branch.
                                    Case "TABCONTROL"
                                        'Aqui Buscamos los Objetos que estan dentro de un tabControl Dentro de un panel

                                        For tlnIndiceControlTabPage = 0 To lcwFormulario.Controls(tlnIndiceControlFormulario).Controls(tlnIndiceControlPanel).Controls.Count - 1
                                            Select Case lcwFormulario.Controls(tlnIndiceControlFormulario).Controls(tlnIndiceControlPanel).Controls(tlnIndiceControlTabPage).GetType().Name.ToUpperInvariant
                                                ' Containers on these pages are not opened; only
                                                ' leaf controls are checked.
                                                Case "TABPAGE"
                                                    'AQUI sevienen los grupos
                                                    For tlnIndiceControlTabPageKind = 0 To lcwFormulario.Controls(tlnIndiceControlFormulario).Controls(tlnIndiceControlPanel).Controls(tlnIndiceControlTabPage).Controls.Count - 1
                                                        Select Case lcwFormulario.Controls(tlnIndiceControlFormulario).Controls(tlnIndiceControlPanel).Controls(tlnIndiceControlTabPage).Controls(tlnIndiceControlTabPageKind).GetType().Name.ToUpperInvariant
                                                            Case "TEXTBOX", "MASKEDTEXTBOX", "COMBOBOX", "AXMASKEDBOX", "DATAGRID", "DATETIMEPICKER", "CHECKBOX", "RADIOBUTTON", "BUTTON"
                                                                'AQUI LOS ELEMENTOS DEL GRUPO

                                                                lvControl = SetDataControlsCtrlDetails(lcwFormulario.Controls(tlnIndiceControlFormulario).Controls(tlnIndiceControlPanel).Controls(tlnIndiceControlTabPage).Controls(tlnIndiceControlTabPageKind), _
                                                                        bcStrNombreTabla, _
                                                                        bcStrNombreCampo)
                                                                lvStrNombreControlError = m_lvStrNombreControlErrorCtrl
                                                                ' Continues with the next control on the same page.
                                                                If lvControl Is Nothing Then Continue For
                                                                Return lvControl
                                                        End Select

                                                    Next

                                            End Select
                                        Next

                                    ' For a Panel nested in the Panel, only its direct leaf
                                    ' children are checked.
                                    Case "PANEL"
                                        For tlnIndiceControlTabPageKind = 0 To lcwFormulario.Controls(tlnIndiceControlFormulario).Controls(tlnIndiceControlPanel).Controls.Count - 1
                                            Select Case lcwFormulario.Controls(tlnIndiceControlFormulario).Controls(tlnIndiceControlPanel).Controls(tlnIndiceControlTabPageKind).GetType().Name.ToUpperInvariant
                                                Case "TEXTBOX", "MASKEDTEXTBOX", "COMBOBOX", "AXMASKEDBOX", "DATAGRID", "DATETIMEPICKER", "CHECKBOX", "RADIOBUTTON", "BUTTON"

                                                    lvControl = SetDataControlsCtrlDetails(lcwFormulario.Controls(tlnIndiceControlFormulario).Controls(tlnIndiceControlPanel).Controls(tlnIndiceControlTabPageKind), _
                                                            bcStrNombreTabla, _
                                                            bcStrNombreCampo)
                                                    lvStrNombreControlError = m_lvStrNombreControlErrorCtrl
                                                    ' Continues with the next child of the nested Panel.
                                                    If lvControl Is Nothing Then Continue For
                                                    Return lvControl
                                            End Select
                                        Next

                                    ' For a GroupBox nested in the Panel, only its direct leaf
                                    ' children are checked.
                                    Case "GROUPBOX"
                                        'Aqui inicia la busqueda en los grupos
                                        For tlnIndiceControlTabPageKind = 0 To lcwFormulario.Controls(tlnIndiceControlFormulario).Controls(tlnIndiceControlPanel).Controls.Count - 1
                                            Select Case lcwFormulario.Controls(tlnIndiceControlFormulario).Controls(tlnIndiceControlPanel).Controls(tlnIndiceControlTabPageKind).GetType().Name.ToUpperInvariant
                                                Case "TEXTBOX", "MASKEDTEXTBOX", "COMBOBOX", "AXMASKEDBOX", "DATAGRID", "DATETIMEPICKER", "CHECKBOX", "RADIOBUTTON", "BUTTON"
                                                    'AQUI LOS ELEMENTOS DEL GRUPO

                                                    lvControl = SetDataControlsCtrlDetails(lcwFormulario.Controls(tlnIndiceControlFormulario).Controls(tlnIndiceControlPanel).Controls(tlnIndiceControlTabPageKind), _
                                                            bcStrNombreTabla, _
                                                            bcStrNombreCampo)
                                                    lvStrNombreControlError = m_lvStrNombreControlErrorCtrl
                                                    ' Continues with the next child of this GroupBox.
                                                    If lvControl Is Nothing Then Continue For
                                                    Return lvControl
                                            End Select
                                        Next


                                End Select
                            Next

                    End Select

                Next
            End If

        Catch ex As Exception
            ' Two dialogs appear one after the other. Neither rethrows, so after both are closed
            ' execution continues to Return Nothing.
            MsgBox("es aqui 8 " & lvStrNombreControlError)
            ' The upper-cased field name and ex.Message are joined with no separator, so the
            ' exception text runs straight on from the field name.
            MessageBox.Show("Error buscando el campo " + bcStrNombreCampo.ToUpper + ex.Message)
        End Try
        ' Reached when no control at the searched levels answers, and also after an exception. A
        ' Nothing return alone cannot tell the caller which happened, and only the dialogs show
        ' that an error occurred.
        Return Nothing
    End Function


End Module
