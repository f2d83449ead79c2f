Imports System.Globalization

Module Utils

    ''' <summary>
    ''' 0 for Nothing, DBNull, empty or non-numeric text. Numbers read as the sheets format them, so
    ''' "1,234.57" gives 1234.57. A Field converts like its Value.
    ''' </summary>
    Public Function SafeCDbl(ByVal vValue As Object) As Double
        Dim dValue As Double

        SafeCDbl = 0
        If vValue Is Nothing OrElse Convert.IsDBNull(vValue) Then Exit Function
        If Double.TryParse(CStr(vValue), NumberStyles.Any, CultureInfo.CurrentCulture, dValue) Then SafeCDbl = dValue
    End Function

    ''' <summary>
    ''' SafeCDbl rounded to a whole number.
    ''' </summary>
    Public Function SafeCInt(ByVal vValue As Object) As Integer
        SafeCInt = CInt(SafeCDbl(vValue))
    End Function

    ''' <summary>
    ''' "" for Nothing or DBNull.
    ''' </summary>
    Public Function SafeCStr(ByVal vValue As Object) As String
        SafeCStr = ""
        If vValue Is Nothing OrElse Convert.IsDBNull(vValue) Then Exit Function
        SafeCStr = CStr(vValue)
    End Function

    ''' <summary>
    ''' Finds a control of the form by name at any depth, or Nothing.
    ''' </summary>
    Public Function FindControl(ByVal frm As Form, ByVal sName As String) As Control
        Dim ctls() As Control = frm.Controls.Find(sName, True)
        If ctls.Length > 0 Then FindControl = ctls(0) Else FindControl = Nothing
    End Function

    ''' <summary>
    ''' Sets the caption and the header labels: title, sheet, the project and sponsor of the working
    ''' database and the submittal level.
    ''' </summary>
    Public Sub SetFormHeader(ByVal frm As Form, ByVal sTitle As String, ByVal sSheet As String)
        Dim sLevels() As String = {"", "Preliminary", "Application", "Installation", "1 Year"}
        Dim sTexts()() As String = { _
            New String() {"lblFormTitle", sTitle}, _
            New String() {"lblSheetID", sSheet}, _
            New String() {"lblProjName", LookupStringField("Name", "Project", "1=1 ORDER BY ID", "", Nothing)}, _
            New String() {"lblProjSponsor", LookupStringField("Name", "Sponsor", "1=1 ORDER BY ID", "", Nothing)}, _
            New String() {"lblSubmitLevel", sLevels(iSubmitLevel)}}

        frm.Text = DEFAULT_FORM_CAPTION & " - " & sTitle
        For Each sText() As String In sTexts
            Dim ctl As Control = FindControl(frm, sText(0))
            If ctl IsNot Nothing Then
                Dim iRight As Integer = ctl.Right
                ctl.Text = sText(1)
                ' A right-aligned header label grows to the left, keeping its right edge.
                If CType(ctl, Label).TextAlign = ContentAlignment.TopRight Then ctl.Left = iRight - ctl.Width
            End If
        Next
    End Sub

    ''' <summary>
    ''' Places the form where the last sheet stood (iMainPlacement), with its size too when
    ''' bResize. While showCmd is -1 nothing was stored and the form stays as designed.
    ''' </summary>
    Public Sub PositionForm(ByVal frm As Form, Optional ByVal bResize As Boolean = True)
        If iMainPlacement.showCmd = -1 Then Exit Sub
        With iMainPlacement.rcNormalPosition
            frm.StartPosition = FormStartPosition.Manual
            frm.Location = New Point(.left, .top)
            If bResize Then frm.Size = New Size(.right - .left, .bottom - .top)
        End With
        ' 3 is the Win32 show command for a maximized window.
        frm.WindowState = IIf(iMainPlacement.showCmd = 3, FormWindowState.Maximized, FormWindowState.Normal)
    End Sub

    ''' <summary>
    ''' Keeps the form's bounds and window state in iMainPlacement, which SaveGlobalVars stores. The
    ''' stored size is kept when not bResize.
    ''' </summary>
    Public Sub SavePosition(ByVal frm As Form, Optional ByVal bResize As Boolean = True)
        Dim rc As Rectangle = IIf(frm.WindowState = FormWindowState.Normal, frm.Bounds, frm.RestoreBounds)
        Dim iWidth As Integer = iMainPlacement.rcNormalPosition.right - iMainPlacement.rcNormalPosition.left
        Dim iHeight As Integer = iMainPlacement.rcNormalPosition.bottom - iMainPlacement.rcNormalPosition.top

        If frm.WindowState = FormWindowState.Minimized Then Exit Sub
        If bResize OrElse iMainPlacement.showCmd = -1 Then
            iWidth = rc.Width
            iHeight = rc.Height
        End If
        iMainPlacement.showCmd = IIf(frm.WindowState = FormWindowState.Maximized, 3, 1)
        iMainPlacement.rcNormalPosition.left = rc.Left
        iMainPlacement.rcNormalPosition.top = rc.Top
        iMainPlacement.rcNormalPosition.right = rc.Left + iWidth
        iMainPlacement.rcNormalPosition.bottom = rc.Top + iHeight
    End Sub

    ''' <summary>
    ''' The close box: asks to confirm leaving the program. Yes stores the settings, closes the
    ''' pages behind the form and returns True; No returns False.
    ''' </summary>
    Public Function HandleQueryUnload(ByVal frm As Form) As Boolean
        If MsgBox("Are you sure you want to exit " & DEFAULT_FORM_CAPTION & "?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, DEFAULT_FORM_CAPTION) = MsgBoxResult.No Then
            HandleQueryUnload = False
            Exit Function
        End If
        SaveGlobalVars()
        FormStack.ClosePushedPages()
        HandleQueryUnload = True
    End Function

    ''' <summary>
    ''' Shows the sheet's page of the manual: sManualDir holds a plain-text file per sheet, named
    ''' after the form or sTopic.
    ''' </summary>
    Public Sub HandleHelpButton(ByVal frm As Form, Optional ByVal sTopic As String = "")
        Dim sFile As String = sManualDir & IIf(sTopic = "", frm.Name, sTopic) & ".txt"

        If IO.File.Exists(sFile) Then
            MsgBox(IO.File.ReadAllText(sFile), MsgBoxStyle.Information, DEFAULT_FORM_CAPTION & " Help")
        Else
            MsgBox("There is no help page for this sheet.", MsgBoxStyle.Exclamation, DEFAULT_FORM_CAPTION & " Help")
        End If
    End Sub

    ''' <summary>
    ''' The labels, one a line, of the form's required inputs (RequiredFields) that are empty.
    ''' </summary>
    Public Function GetMissingFields(ByVal frm As Form) As String
        Dim rs As ADODB.Recordset = ExecuteParams(Nothing, "SELECT ControlName, Label FROM RequiredFields WHERE FormName = ?", frm.Name)
        Dim ctl As Control

        GetMissingFields = ""
        Do While Not rs.EOF
            ctl = FindControl(frm, rs.Fields("ControlName").Value)
            If ctl IsNot Nothing AndAlso Trim(ctl.Text) = "" Then GetMissingFields &= vbCrLf & rs.Fields("Label").Value
            rs.MoveNext()
        Loop
        rs.Close()
    End Function

    ''' <summary>
    ''' False, after showing what is missing, when a required input of the form is empty.
    ''' </summary>
    Public Function CheckRequired(ByVal frm As Form) As Boolean
        Dim sMissing As String = GetMissingFields(frm)

        CheckRequired = (sMissing = "")
        If Not CheckRequired Then MsgBox("The following required fields are missing:" & vbCrLf & sMissing, MsgBoxStyle.Exclamation, DEFAULT_FORM_CAPTION)
    End Function

    ''' <summary>
    ''' Records (bMissing) or clears the missing-data mark of the measure's form.
    ''' </summary>
    Public Sub SetMissingData(ByVal sFormName As String, ByVal iID As Integer, ByVal iFormType As FormType, ByVal bMissing As Boolean)
        ExecuteParams(Nothing, "DELETE FROM MissingData WHERE FormName = ? AND ID = ? AND FormType = ?", sFormName, iID, CInt(iFormType))
        If bMissing Then ExecuteParams(Nothing, "INSERT INTO MissingData (FormName, ID, FormType) VALUES (?, ?, ?)", sFormName, iID, CInt(iFormType))
    End Sub

    ''' <summary>
    ''' Years for the annual savings ($) to repay the cost less the incentive; 0 without savings.
    ''' Example: $10,000 cost, $2,000 incentive and $4,000 a year give 2 years.
    ''' </summary>
    Public Function CalculateSimplePayback(ByVal dCost As Double, ByVal dIncentive As Double, ByVal dAnnualSavings As Double, ByVal iMeasType As MeasureType, ByVal iMethod As CalcMethod) As Double
        If dAnnualSavings <= 0 Then
            CalculateSimplePayback = 0
        Else
            CalculateSimplePayback = Math.Max(0, dCost - dIncentive) / dAnnualSavings
        End If
    End Function

End Module
