''' <summary>
''' Colours a form for the current utility, taking every colour from a GlobalVars array indexed by
''' iDefaultUtility. SetFormColors paints the form itself and hands its controls to
''' SetControlColors. SetControlColors walks the control tree recursively and passes down whether it
''' is inside the header frame, so labels there take the header colour instead of the label colours.
''' </summary>
Public Module Utils2

    ''' <summary>
    ''' Colours the form for iDefaultUtility from GlobalVars' arrays: the form, its labels (result
    ''' labels, designed grey, take LabelResultBackColor), its header frame and its buttons.
    ''' </summary>
    Public Sub SetFormColors(ByVal frm As Form)
        frm.BackColor = FormBackColor(iDefaultUtility)
        SetControlColors(frm.Controls, False)
    End Sub

    Private Sub SetControlColors(ByVal ctls As Control.ControlCollection, ByVal bHeader As Boolean)
        For Each ctl As Control In ctls
            If ctl.Name = "fraHeader" Then
                ctl.BackColor = HeaderFooterBackColor(iDefaultUtility)
                SetControlColors(ctl.Controls, True)
            ElseIf TypeOf ctl Is Label Then
                If bHeader Then
                    ctl.BackColor = HeaderFooterBackColor(iDefaultUtility)
                ElseIf ctl.BackColor.ToArgb() = Color.FromArgb(224, 224, 224).ToArgb() Then
                    ctl.BackColor = LabelResultBackColor(iDefaultUtility)
                Else
                    ctl.BackColor = LabelBackColor(iDefaultUtility)
                    ctl.ForeColor = LabelForeColor(iDefaultUtility)
                End If
            ElseIf TypeOf ctl Is Button Then
                ctl.BackColor = ButtonBackColor(iDefaultUtility)
                CType(ctl, Button).FlatAppearance.MouseOverBackColor = ButtonHoverColor(iDefaultUtility)
            ElseIf TypeOf ctl Is Panel OrElse TypeOf ctl Is UserControl Then
                SetControlColors(ctl.Controls, bHeader)
            End If
        Next
    End Sub

End Module
