Public Module InputBoxFuncs

    ''' <summary>
    ''' Step-by-step entry: asks for each visible, enabled input of the form in tab order, an
    ''' InputBox for a text box and Yes/No for a check box, and writes the answers into the controls.
    ''' Returns OK when all were answered, Cancel as soon as the user cancels (an empty answer counts
    ''' as cancel, as InputBox gives no other sign of it).
    ''' </summary>
    Public Function ProcessStepByStep(ByVal frm As Form) As MsgBoxResult
        Dim sAnswer As String
        Dim ctl As Control = frm.GetNextControl(frm, True)

        Do While ctl IsNot Nothing
            If ctl.Visible AndAlso ctl.Enabled Then
                If TypeOf ctl Is TextBox Then
                    sAnswer = InputBox(Mid(ctl.Name, 4), frm.Text, ctl.Text)
                    If sAnswer = "" Then Return MsgBoxResult.Cancel
                    ctl.Text = sAnswer
                ElseIf TypeOf ctl Is CheckBox Then
                    Select Case MsgBox(ctl.Text & "?", MsgBoxStyle.YesNoCancel + MsgBoxStyle.Question, frm.Text)
                        Case MsgBoxResult.Yes
                            CType(ctl, CheckBox).Checked = True
                        Case MsgBoxResult.No
                            CType(ctl, CheckBox).Checked = False
                        Case Else
                            Return MsgBoxResult.Cancel
                    End Select
                End If
            End If
            ctl = frm.GetNextControl(ctl, True)
        Loop
        Return MsgBoxResult.Ok
    End Function

End Module
