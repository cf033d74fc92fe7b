''' <summary>
''' Reaches a form's handlers the way its controls' events do, without showing the form (showing a
''' main form would run its Load, which stops at the licence checks).
''' </summary>
Public Module FormEvents

    ''' <summary>
    ''' Calls a member that the form keeps Private, as its own controls' events would.
    ''' </summary>
    Public Function CallPrivate(ByVal obj As Object, ByVal strName As String, ByVal ParamArray args() As Object) As Object
        Dim m = obj.GetType().GetMethod(strName, Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Public)
        Return m.Invoke(obj, args)
    End Function

    ''' <summary>
    ''' A click on a control or menu item of a form, through the handler its Click event is joined
    ''' to (the form is not shown, so PerformClick would not reach it), then the posted events.
    ''' </summary>
    Public Sub Click(ByVal frm As Form, ByVal strControl As String)
        Dim ctls() As Control = frm.Controls.Find(strControl, True)
        CallPrivate(frm, strControl & "_Click", If(ctls.Length > 0, ctls(0), CObj(frm)), EventArgs.Empty)
        Application.DoEvents()
    End Sub

    ''' <summary>A click on a control through its Click event, so that what the event is joined to runs.</summary>
    Public Sub RaiseClick(ByVal ctl As Control)
        GetType(Control).GetMethod("OnClick", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(ctl, {EventArgs.Empty})
        Application.DoEvents()
    End Sub

    ''' <summary>
    ''' Whether the control itself was made visible (the form is not shown, so Visible, which also
    ''' asks the form, is False for all of its controls).
    ''' </summary>
    Public Function VisibleSet(ByVal ctl As Control) As Boolean
        Return CBool(GetType(Control).GetField("is_visible", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).GetValue(ctl))
    End Function

    ''' <summary>One tick of a timer through its Tick event, so that what the event is joined to runs, then the posted events.</summary>
    Public Sub RaiseTick(ByVal tmr As Timer)
        GetType(Timer).GetMethod("OnTick", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(tmr, {EventArgs.Empty})
        Application.DoEvents()
    End Sub

    ''' <summary>
    ''' Shows a main form as the user sees it past its licence or activation check: its Load handlers
    ''' (the check among them) are taken off first, so the check is neither run nor passed.
    ''' </summary>
    Public Sub ShowPastLoad(ByVal frm As Form)
        Dim lstEvents = CType(GetType(ComponentModel.Component).GetProperty("Events", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).GetValue(frm), ComponentModel.EventHandlerList)
        Dim objLoad As Object = GetType(Form).GetField("LoadEvent", Reflection.BindingFlags.Static Or Reflection.BindingFlags.NonPublic).GetValue(Nothing)
        lstEvents.RemoveHandler(objLoad, lstEvents(objLoad))
        frm.Show()
        Application.DoEvents()
    End Sub

    ''' <summary>The first control under ctlParent, at any depth, whose Tag ends with strTagEnd (any case).</summary>
    Public Function TaggedControl(ByVal ctlParent As Control, ByVal strTagEnd As String) As Control
        For Each ctl As Control In ctlParent.Controls
            If ctl.Tag IsNot Nothing AndAlso ctl.Tag.ToString.EndsWith(strTagEnd, StringComparison.OrdinalIgnoreCase) Then Return ctl
            Dim ctlFound As Control = TaggedControl(ctl, strTagEnd)
            If ctlFound IsNot Nothing Then Return ctlFound
        Next
        Return Nothing
    End Function

End Module
