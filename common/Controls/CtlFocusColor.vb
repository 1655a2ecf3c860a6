''' <summary>
''' The focus colour of the Ctl_* input controls, one piece for all of them (they derive from
''' different Windows Forms and InputMan classes): while a control has the focus its background is
''' CtlDef.focusBackColor (BackColor reads what is shown: Mono paints with it), and a colour that
''' code sets meanwhile is kept and comes back when the focus leaves. A control holds one of these
''' in a field and calls it from its BackColor setter (Keep), OnEnter (Enter) and OnLeave
''' (Restore); an editor that turns read-only calls Restore too.
''' </summary>
Friend Structure CtlFocusColor

    ''' <summary>The colour that was set (shown again by Restore)</summary>
    Private m_backColor As Color
    ''' <summary>True while the control shows the focus colour</summary>
    Private m_colored As Boolean

    ''' <summary>
    ''' A BackColor set while focus-coloured is kept for Restore (True); False: the caller gives it
    ''' to its base at once.
    ''' </summary>
    Public Function Keep(ByVal PI_Color As Color) As Boolean
        If m_colored Then m_backColor = PI_Color
        Return m_colored
    End Function

    ''' <summary>
    ''' Starts the focus colour (once): keeps PI_Shown, the colour that the base shows, and returns
    ''' True; the caller then gives its base CtlDef.focusBackColor. An editor calls this only when
    ''' it is not read-only.
    ''' </summary>
    Public Function Enter(ByVal PI_Shown As Color) As Boolean
        If m_colored Then Return False
        m_backColor = PI_Shown
        m_colored = True
        Return True
    End Function

    ''' <summary>
    ''' Shows the set colour again (when focus-coloured): given through the control's own BackColor
    ''' once m_colored is False, so that it passes straight to the base.
    ''' </summary>
    Public Sub Restore(ByVal PI_Ctl As Control)
        If Not m_colored Then Exit Sub
        m_colored = False
        PI_Ctl.BackColor = m_backColor
    End Sub

End Structure
