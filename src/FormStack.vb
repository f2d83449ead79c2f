Public Module FormStack

    ''' <summary>
    ''' The pages to return to, the last pushed at the end.
    ''' </summary>
    Private m_Pages As New Collections.Generic.List(Of Form)

    ''' <summary>
    ''' Tool tips of the form's controls from the ToolTips table (FormName, ControlName, ToolTip).
    ''' </summary>
    Public Sub SetToolTips(ByVal frm As Form)
        Dim rs As ADODB.Recordset = ExecuteParams(Nothing, "SELECT ControlName, ToolTip FROM ToolTips WHERE FormName = ?", frm.Name)
        Dim tt As New ToolTip
        Dim ctl As Control

        Do While Not rs.EOF
            ctl = FindControl(frm, rs.Fields("ControlName").Value)
            If ctl IsNot Nothing Then tt.SetToolTip(ctl, rs.Fields("ToolTip").Value)
            rs.MoveNext()
        Loop
        rs.Close()
    End Sub

    ''' <summary>
    ''' Keeps frm as the page to return to.
    ''' </summary>
    Public Sub PushForm(ByVal frm As Form)
        m_Pages.Add(frm)
    End Sub

    ''' <summary>
    ''' Closes frm and shows the last pushed page; with none, as GotoMainPage.
    ''' </summary>
    Public Sub GotoPrevPage(ByVal frm As Form)
        If m_Pages.Count = 0 Then
            GotoMainPage(frm)
            Exit Sub
        End If
        Dim prev As Form = m_Pages(m_Pages.Count - 1)
        m_Pages.RemoveAt(m_Pages.Count - 1)
        frm.Close()
        prev.Visible = True
        prev.Activate()
    End Sub

    ''' <summary>
    ''' Closes frm and every pushed page. This program has no main page, so it ends with its last
    ''' sheet.
    ''' </summary>
    Public Sub GotoMainPage(ByVal frm As Form)
        frm.Close()
        ClosePushedPages()
    End Sub

    Friend Sub ClosePushedPages()
        Do While m_Pages.Count > 0
            Dim frm As Form = m_Pages(m_Pages.Count - 1)
            m_Pages.RemoveAt(m_Pages.Count - 1)
            frm.Close()
        Loop
    End Sub

    ''' <summary>
    ''' The measure's last sheet is done: marks the Measure row complete, then as GotoMainPage.
    ''' </summary>
    Public Sub EndMeasure(ByVal frm As Form, ByVal iMeasID As Short)
        ExecuteParams(Nothing, "UPDATE Measure SET Complete = 1 WHERE ID = ?", iMeasID)
        GotoMainPage(frm)
    End Sub

End Module
