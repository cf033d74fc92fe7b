' Fills the input controls of a Windows Forms form by walking its control tree to a fixed set of
' depths. Each recognised input control is handed to FillControlsCtrlDetails together with one
' table name, field name and value. Controls are classified by the upper-cased short name of their
' runtime type. Containers named XPANDER, XPANDERLIST, TABCONTROL, TABPAGE, GROUPBOX and PANEL are
' entered only along the nesting patterns spelled out case by case, and anything outside those
' patterns is passed over without error. The walk runs depth-first in each Controls collection's
' index order and keeps no state between calls.
Imports System
Imports FishCowData
Imports System.XML
Imports MySql.Data.MySqlClient
Imports CenterSIP
Imports NAudio
Imports NAudio.Wave
Imports Microsoft.DirectX.AudioVideoPlayback


Partial Module ModuloControl

    ''' <summary>
    ''' Every matching control receives the same three arguments, bcStrNombreTabla, bcStrNombreCampo
    ''' and bcStrValorCampo. This routine never inspects them; it only chooses which controls
    ''' FillControlsCtrlDetails is called for. A form with no controls leaves the sub without any
    ''' call. Matching uses GetType.Name, which is the class's own name, so a control of a derived
    ''' class named differently from TextBox, ComboBox and the rest does not match and is skipped.
    ''' </summary>
    Public Sub LLenarControles(ByVal lcwFormulario As Form, bcStrNombreTabla As String, bcStrNombreCampo As String, ByVal bcStrValorCampo As Object)
        ' Each pair below holds a child count minus one and the loop index for one nesting level.
        ' Several pairs serve more than one branch, such as iCuentaControlesGroup_dhu and
        ' iUltimoTabcontrol_gfg. That works only because those branches are never active at the
        ' same moment, so a new branch nested inside one of them needs its own pair.
        Dim liCuentaControles As Integer
        Dim i As Integer
        Dim iUltimo As Integer
        Dim iCuentaControlesPanel As Integer
        Dim iUltimoPanel As Integer
        Dim iCuentaControlesGroup As Integer
        Dim iUltimoGroup As Integer
        Dim iCuentaControlesGridxpander_2 As Integer
        Dim iUltimoGridxpander_2 As Integer
        Dim iCuentaControlesGridxpander_1 As Integer
        Dim iUltimoGridxpander_1 As Integer
        Dim iCuentaControlesGridxpander_3 As Integer
        Dim iUltimoGridxpander_3 As Integer
        Dim iCuentaControlesTabpage As Integer
        Dim iUltimoTabpage As Integer
        Dim iCuentaControlesTabcontrol As Integer
        Dim iUltimoTabcontrol As Integer
        Dim iCuentaControlesTabpage_hjk As Integer
        Dim iUltimoTabpage_hjk As Integer
        Dim iCuentaControlesTabcontrol_gfg As Integer
        Dim iUltimoTabcontrol_gfg As Integer
        Dim iCuentaControlesGroup_dhu As Integer
        Dim iUltimoGroup_dhu As Integer
        Dim iCuentaControlesPanel_ldf As Integer
        Dim iUltimoPanel_ldf As Integer
        Dim iCuentaControlesGropuControl As Integer
        Dim iUltimoGropuControl As Integer
        iUltimoGridxpander_1 = 0
        Dim misdatos As New ClassDataControles
        ' Any exception from a fill or a lookup ends the whole walk and is passed on to the caller.
        ' Controls after the failing one keep whatever they held before.
        Try

            ' The count is read once before the loop, and so is every inner bound. Every loop
            ' indexes by position against that bound, so the child collections are expected to
            ' keep their size while FillControlsCtrlDetails runs.
            liCuentaControles = lcwFormulario.Controls.Count
            If liCuentaControles > 0 Then
                For iUltimo = 0 To liCuentaControles - 1
                    ' ToUpperInvariant makes the comparison with the upper-case literals
                    ' independent of case and culture. Select Case compares strings exactly by
                    ' default, so the type name "TextBox" matches "TEXTBOX" only after this call.
                    Select Case lcwFormulario.Controls(iUltimo).GetType.Name.ToUpperInvariant
                        ' The same nine leaf type names are repeated at every level of the walk. A
                        ' control type added here must also be added to every other copy of the
                        ' list. Otherwise it is filled only when it sits directly on the form.
                        Case "TEXTBOX", "MASKEDTEXTBOX", "COMBOBOX", "DATETIMEPICKER", "DATAGRID", "CHECKBOX", "RADIOBUTTON", "BUTTON", "AXMASKEDBOX"
                            FillControlsCtrlDetails(lcwFormulario.Controls(iUltimo), bcStrNombreTabla, bcStrNombreCampo, bcStrValorCampo)
                        ' An XPANDER on the form is searched up to three levels below it: its own
                        ' leaves, the leaves of a nested XPANDER, and, through an XPANDERLIST,
                        ' that list's leaves plus the leaves of one more XPANDER. A GROUPBOX,
                        ' PANEL or TABCONTROL inside an XPANDER is not entered.
                        Case "XPANDER"
                            ' Subtracting one turns the count into the last valid index. An empty
                            ' container gives -1, and For 0 To -1 runs zero times, so inner levels
                            ' need no separate empty check, unlike the top level.
                            iCuentaControlesGridxpander_2 = lcwFormulario.Controls(iUltimo).Controls.Count - 1
                            For iUltimoGridxpander_2 = 0 To iCuentaControlesGridxpander_2
                                Select Case lcwFormulario.Controls(iUltimo).Controls(iUltimoGridxpander_2).GetType.Name.ToUpperInvariant
                                    Case "TEXTBOX", "MASKEDTEXTBOX", "COMBOBOX", "DATETIMEPICKER", "DATAGRID", "CHECKBOX", "RADIOBUTTON", "BUTTON", "AXMASKEDBOX"
                                        FillControlsCtrlDetails(lcwFormulario.Controls(iUltimo).Controls(iUltimoGridxpander_2), bcStrNombreTabla, bcStrNombreCampo, bcStrValorCampo)
                                    Case "XPANDER"
                                        ' A nested XPANDER is the end of this path; only its
                                        ' direct leaf controls are filled, and any container
                                        ' inside it is ignored.
                                        iCuentaControlesGridxpander_1 = lcwFormulario.Controls(iUltimo).Controls(iUltimoGridxpander_2).Controls.Count - 1
                                        iUltimoGridxpander_1 = 0
                                        For iUltimoGridxpander_1 = 0 To iCuentaControlesGridxpander_1
                                            Select Case lcwFormulario.Controls(iUltimo).Controls(iUltimoGridxpander_2).Controls(iUltimoGridxpander_1).GetType.Name.ToUpperInvariant
                                                Case "TEXTBOX", "MASKEDTEXTBOX", "COMBOBOX", "DATETIMEPICKER", "DATAGRID", "CHECKBOX", "RADIOBUTTON", "BUTTON", "AXMASKEDBOX"
                                                    FillControlsCtrlDetails(lcwFormulario.Controls(iUltimo).Controls(iUltimoGridxpander_2).Controls(iUltimoGridxpander_1), bcStrNombreTabla, bcStrNombreCampo, bcStrValorCampo)
                                            End Select
                                        Next
                                    ' An XPANDERLIST is entered only as a child of a top-level
                                    ' XPANDER. One placed directly on the form matches no case of
                                    ' the outer Select Case, and none of its controls are filled.
                                    Case "XPANDERLIST"
                                        iCuentaControlesGropuControl = lcwFormulario.Controls(iUltimo).Controls(iUltimoGridxpander_2).Controls.Count - 1
                                        For iUltimoGropuControl = 0 To iCuentaControlesGropuControl
                                            Select Case lcwFormulario.Controls(iUltimo).Controls(iUltimoGridxpander_2).Controls(iUltimoGropuControl).GetType.Name.ToUpperInvariant
                                                Case "TEXTBOX", "MASKEDTEXTBOX", "COMBOBOX", "DATETIMEPICKER", "DATAGRID", "CHECKBOX", "RADIOBUTTON", "BUTTON", "AXMASKEDBOX"
                                                    FillControlsCtrlDetails(lcwFormulario.Controls(iUltimo).Controls(iUltimoGridxpander_2).Controls(iUltimoGropuControl), bcStrNombreTabla, bcStrNombreCampo, bcStrValorCampo)
                                                ' Worked example: a TextBox inside XPANDER, then
                                                ' XPANDERLIST, then XPANDER on the form is reached
                                                ' here at the fourth level and filled. The same
                                                ' TextBox placed one container deeper would be
                                                ' skipped.
                                                Case "XPANDER"
                                                    iCuentaControlesGridxpander_3 = lcwFormulario.Controls(iUltimo).Controls(iUltimoGridxpander_2).Controls(iUltimoGropuControl).Controls.Count - 1
                                                    For iUltimoGridxpander_3 = 0 To iCuentaControlesGridxpander_3
                                                        Select Case lcwFormulario.Controls(iUltimo).Controls(iUltimoGridxpander_2).Controls(iUltimoGropuControl).Controls(iUltimoGridxpander_3).GetType.Name.ToUpperInvariant
                                                            Case "TEXTBOX", "MASKEDTEXTBOX", "COMBOBOX", "DATETIMEPICKER", "DATAGRID", "CHECKBOX", "RADIOBUTTON", "BUTTON", "AXMASKEDBOX"
                                                                FillControlsCtrlDetails(lcwFormulario.Controls(iUltimo).Controls(iUltimoGridxpander_2).Controls(iUltimoGropuControl).Controls(iUltimoGridxpander_3), bcStrNombreTabla, bcStrNombreCampo, bcStrValorCampo)
                                                        End Select
                                                    Next
                                            End Select
                                        Next
                                End Select
                            Next
                        ' A TABCONTROL on the form is entered only through its TABPAGE children.
                        ' On each page, leaf controls are filled directly and a GROUPBOX adds one
                        ' more level. A PANEL or nested TABCONTROL on a page is not entered.
                        Case "TABCONTROL"
                            iCuentaControlesTabcontrol = lcwFormulario.Controls(iUltimo).Controls.Count - 1
                            For iUltimoTabcontrol = 0 To iCuentaControlesTabcontrol
                                Select Case lcwFormulario.Controls(iUltimo).Controls(iUltimoTabcontrol).GetType.Name.ToUpperInvariant
                                    ' Children of the tab control whose type name is not TABPAGE
                                    ' are ignored.
                                    Case "TABPAGE"
                                        iCuentaControlesTabpage = lcwFormulario.Controls(iUltimo).Controls(iUltimoTabcontrol).Controls.Count - 1
                                        For iUltimoTabpage = 0 To iCuentaControlesTabpage
                                            Select Case lcwFormulario.Controls(iUltimo).Controls(iUltimoTabcontrol).Controls(iUltimoTabpage).GetType.Name.ToUpperInvariant
                                                Case "TEXTBOX", "MASKEDTEXTBOX", "COMBOBOX", "DATETIMEPICKER", "DATAGRID", "CHECKBOX", "RADIOBUTTON", "BUTTON", "AXMASKEDBOX"
                                                    FillControlsCtrlDetails(lcwFormulario.Controls(iUltimo).Controls(iUltimoTabcontrol).Controls(iUltimoTabpage), bcStrNombreTabla, bcStrNombreCampo, bcStrValorCampo)
                                                ' Leaves of a group box on a tab page are the
                                                ' deepest controls filled under a top-level
                                                ' TABCONTROL. Containers inside that group box are
                                                ' not entered.
                                                Case "GROUPBOX"
                                                    iCuentaControlesGroup_dhu = lcwFormulario.Controls(iUltimo).Controls(iUltimoTabcontrol).Controls(iUltimoTabpage).Controls.Count - 1
                                                    For iUltimoGroup_dhu = 0 To iCuentaControlesGroup_dhu
                                                        Select Case lcwFormulario.Controls(iUltimo).Controls(iUltimoTabcontrol).Controls(iUltimoTabpage).Controls(iUltimoGroup_dhu).GetType.Name.ToUpperInvariant
                                                            Case "TEXTBOX", "MASKEDTEXTBOX", "COMBOBOX", "DATETIMEPICKER", "DATAGRID", "CHECKBOX", "RADIOBUTTON", "BUTTON", "AXMASKEDBOX"
                                                                FillControlsCtrlDetails(lcwFormulario.Controls(iUltimo).Controls(iUltimoTabcontrol).Controls(iUltimoTabpage).Controls(iUltimoGroup_dhu), bcStrNombreTabla, bcStrNombreCampo, bcStrValorCampo)
                                                        End Select
                                                    Next
                                            End Select
                                        Next
                                End Select
                            Next
                        ' A top-level GROUPBOX allows one more container level: a TABCONTROL whose
                        ' tab pages hold leaves, a PANEL, or another GROUPBOX. Each of these
                        ' contributes only its direct leaf controls.
                        Case "GROUPBOX"
                            iCuentaControlesGroup = lcwFormulario.Controls(iUltimo).Controls.Count - 1
                            For iUltimoGroup = 0 To iCuentaControlesGroup
                                Select Case lcwFormulario.Controls(iUltimo).Controls(iUltimoGroup).GetType.Name.ToUpperInvariant
                                    Case "TEXTBOX", "MASKEDTEXTBOX", "COMBOBOX", "DATETIMEPICKER", "DATAGRID", "CHECKBOX", "RADIOBUTTON", "BUTTON", "AXMASKEDBOX"
                                        FillControlsCtrlDetails(lcwFormulario.Controls(iUltimo).Controls(iUltimoGroup), bcStrNombreTabla, bcStrNombreCampo, bcStrValorCampo)
                                    ' Here a tab page's own group boxes are not entered, unlike
                                    ' under a TABCONTROL placed on the form. So a TextBox in
                                    ' GROUPBOX, TABCONTROL, TABPAGE, GROUPBOX is not filled, while
                                    ' the same TextBox in TABCONTROL, TABPAGE, GROUPBOX on the
                                    ' form is.
                                    Case "TABCONTROL"
                                        iCuentaControlesTabcontrol_gfg = lcwFormulario.Controls(iUltimo).Controls(iUltimoGroup).Controls.Count - 1
                                        For iUltimoTabcontrol_gfg = 0 To iCuentaControlesTabcontrol_gfg
                                            Select Case lcwFormulario.Controls(iUltimo).Controls(iUltimoGroup).Controls(iUltimoTabcontrol_gfg).GetType.Name.ToUpperInvariant
                                                Case "TABPAGE"
                                                    iCuentaControlesTabpage_hjk = lcwFormulario.Controls(iUltimo).Controls(iUltimoGroup).Controls(iUltimoTabcontrol_gfg).Controls.Count - 1
                                                    For iUltimoTabpage_hjk = 0 To iCuentaControlesTabpage_hjk
                                                        Select Case lcwFormulario.Controls(iUltimo).Controls(iUltimoGroup).Controls(iUltimoTabcontrol_gfg).Controls(iUltimoTabpage_hjk).GetType.Name.ToUpperInvariant
                                                            Case "TEXTBOX", "MASKEDTEXTBOX", "COMBOBOX", "DATETIMEPICKER", "DATAGRID", "CHECKBOX", "RADIOBUTTON", "BUTTON", "AXMASKEDBOX"
                                                                FillControlsCtrlDetails(lcwFormulario.Controls(iUltimo).Controls(iUltimoGroup).Controls(iUltimoTabcontrol_gfg).Controls(iUltimoTabpage_hjk), bcStrNombreTabla, bcStrNombreCampo, bcStrValorCampo)
                                                        End Select
                                                    Next
                                            End Select
                                        Next
                                    ' A PANEL inside a group box is handled exactly like a
                                    ' GROUPBOX inside it: only its direct leaves are filled, and
                                    ' any container within it is skipped.
                                    Case "PANEL"
                                        iCuentaControlesPanel_ldf = lcwFormulario.Controls(iUltimo).Controls(iUltimoGroup).Controls.Count - 1
                                        For iUltimoPanel_ldf = 0 To iCuentaControlesPanel_ldf
                                            Select Case lcwFormulario.Controls(iUltimo).Controls(iUltimoGroup).Controls(iUltimoPanel_ldf).GetType.Name.ToUpperInvariant
                                                Case "TEXTBOX", "MASKEDTEXTBOX", "COMBOBOX", "DATETIMEPICKER", "DATAGRID", "CHECKBOX", "RADIOBUTTON", "BUTTON", "AXMASKEDBOX"
                                                    FillControlsCtrlDetails(lcwFormulario.Controls(iUltimo).Controls(iUltimoGroup).Controls(iUltimoPanel_ldf), bcStrNombreTabla, bcStrNombreCampo, bcStrValorCampo)
                                            End Select
                                        Next
                                    Case "GROUPBOX"
                                        iCuentaControlesGroup_dhu = lcwFormulario.Controls(iUltimo).Controls(iUltimoGroup).Controls.Count - 1
                                        For iUltimoGroup_dhu = 0 To iCuentaControlesGroup_dhu
                                            Select Case lcwFormulario.Controls(iUltimo).Controls(iUltimoGroup).Controls(iUltimoGroup_dhu).GetType.Name.ToUpperInvariant
                                                Case "TEXTBOX", "MASKEDTEXTBOX", "COMBOBOX", "DATETIMEPICKER", "DATAGRID", "CHECKBOX", "RADIOBUTTON", "BUTTON", "AXMASKEDBOX"
                                                    FillControlsCtrlDetails(lcwFormulario.Controls(iUltimo).Controls(iUltimoGroup).Controls(iUltimoGroup_dhu), bcStrNombreTabla, bcStrNombreCampo, bcStrValorCampo)
                                            End Select
                                        Next
                                End Select
                            Next
                        ' A PANEL on the form follows the same nesting rules as a top-level
                        ' GROUPBOX and reuses its counter pairs. A change to one of these two
                        ' branches needs the same change in the other to keep panels and group
                        ' boxes filled alike.
                        Case "PANEL"
                            iCuentaControlesGroup = lcwFormulario.Controls(iUltimo).Controls.Count - 1
                            For iUltimoGroup = 0 To iCuentaControlesGroup
                                Select Case lcwFormulario.Controls(iUltimo).Controls(iUltimoGroup).GetType.Name.ToUpperInvariant
                                    Case "TEXTBOX", "MASKEDTEXTBOX", "COMBOBOX", "DATETIMEPICKER", "DATAGRID", "CHECKBOX", "RADIOBUTTON", "BUTTON", "AXMASKEDBOX"
                                        FillControlsCtrlDetails(lcwFormulario.Controls(iUltimo).Controls(iUltimoGroup), bcStrNombreTabla, bcStrNombreCampo, bcStrValorCampo)
                                    ' As in the group box branch, only TABPAGE children are
                                    ' visited, and only the leaves placed directly on each page
                                    ' are filled.
                                    Case "TABCONTROL"
                                        iCuentaControlesTabcontrol_gfg = lcwFormulario.Controls(iUltimo).Controls(iUltimoGroup).Controls.Count - 1
                                        For iUltimoTabcontrol_gfg = 0 To iCuentaControlesTabcontrol_gfg
                                            Select Case lcwFormulario.Controls(iUltimo).Controls(iUltimoGroup).Controls(iUltimoTabcontrol_gfg).GetType.Name.ToUpperInvariant
                                                Case "TABPAGE"
                                                    iCuentaControlesTabpage_hjk = lcwFormulario.Controls(iUltimo).Controls(iUltimoGroup).Controls(iUltimoTabcontrol_gfg).Controls.Count - 1
                                                    For iUltimoTabpage_hjk = 0 To iCuentaControlesTabpage_hjk
                                                        Select Case lcwFormulario.Controls(iUltimo).Controls(iUltimoGroup).Controls(iUltimoTabcontrol_gfg).Controls(iUltimoTabpage_hjk).GetType.Name.ToUpperInvariant
                                                            Case "TEXTBOX", "MASKEDTEXTBOX", "COMBOBOX", "DATETIMEPICKER", "DATAGRID", "CHECKBOX", "RADIOBUTTON", "BUTTON", "AXMASKEDBOX"
                                                                FillControlsCtrlDetails(lcwFormulario.Controls(iUltimo).Controls(iUltimoGroup).Controls(iUltimoTabcontrol_gfg).Controls(iUltimoTabpage_hjk), bcStrNombreTabla, bcStrNombreCampo, bcStrValorCampo)
                                                        End Select
                                                    Next
                                            End Select
                                        Next
                                    Case "PANEL"
                                        iCuentaControlesPanel_ldf = lcwFormulario.Controls(iUltimo).Controls(iUltimoGroup).Controls.Count - 1
                                        For iUltimoPanel_ldf = 0 To iCuentaControlesPanel_ldf
                                            Select Case lcwFormulario.Controls(iUltimo).Controls(iUltimoGroup).Controls(iUltimoPanel_ldf).GetType.Name.ToUpperInvariant
                                                Case "TEXTBOX", "MASKEDTEXTBOX", "COMBOBOX", "DATETIMEPICKER", "DATAGRID", "CHECKBOX", "RADIOBUTTON", "BUTTON", "AXMASKEDBOX"
                                                    FillControlsCtrlDetails(lcwFormulario.Controls(iUltimo).Controls(iUltimoGroup).Controls(iUltimoPanel_ldf), bcStrNombreTabla, bcStrNombreCampo, bcStrValorCampo)
                                            End Select
                                        Next
                                    Case "GROUPBOX"
                                        iCuentaControlesGroup_dhu = lcwFormulario.Controls(iUltimo).Controls(iUltimoGroup).Controls.Count - 1
                                        For iUltimoGroup_dhu = 0 To iCuentaControlesGroup_dhu
                                            Select Case lcwFormulario.Controls(iUltimo).Controls(iUltimoGroup).Controls(iUltimoGroup_dhu).GetType.Name.ToUpperInvariant
                                                Case "TEXTBOX", "MASKEDTEXTBOX", "COMBOBOX", "DATETIMEPICKER", "DATAGRID", "CHECKBOX", "RADIOBUTTON", "BUTTON", "AXMASKEDBOX"
                                                    FillControlsCtrlDetails(lcwFormulario.Controls(iUltimo).Controls(iUltimoGroup).Controls(iUltimoGroup_dhu), bcStrNombreTabla, bcStrNombreCampo, bcStrValorCampo)
                                            End Select
                                        Next
                                End Select
                            Next
                    End Select
                Next
            End If
        Catch ex As Exception
            ' A bare Throw rethrows the caught exception with its original stack trace, whereas
            ' Throw ex would restart the trace at this line.
            Throw

        End Try
    End Sub

End Module
