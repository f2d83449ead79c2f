#Region " Imports "

Option Strict Off
Option Explicit On

Imports SPC2011.FanProperties
Imports SPC2011.Utils
Imports SPC2011.FormStack
Imports SPC2011.DatabaseFuncs
Imports SPC2011.GlobalVars

#End Region

''' <summary>
''' Fan details sheet: one fan of a fan-system measure with its motor, the existing fan
''' (BaselineFans) when IsExisting and the proposed fan (ProposedFans) otherwise. FanSystem6 opens
''' it for proposed fan #1 when the fan or the motor is replaced.
''' </summary>
Friend Class FanSystem2
    Inherits System.Windows.Forms.Form

#Region " Variables "

    Private iCurProjID As Short
    Private iCurSponID As Short
    Private iCurSiteID As Short
    Private iCurMeasureID As Short

    Private _MeasureInfo As FanSystemMeasure

    ''' <summary>
    ''' True for the existing fan, False for the proposed one.
    ''' </summary>
    Public IsExisting As Boolean
    ''' <summary>
    ''' The fan's number from 1, as the sheet shows it (fan #1 is slot 0 of the measure's arrays).
    ''' </summary>
    Public FanNum As Integer

    Public Sub DoFormDisplay(ByRef iProjID As Short, ByRef iSponID As Short, ByRef iSiteID As Short, ByRef iMeasID As Short)

        bModifiedInit = True

        iCurProjID = iProjID
        iCurSponID = iSponID
        iCurSiteID = iSiteID
        iCurMeasureID = iMeasID

        ' The existing fans come before sheet 6 and the proposed ones after it.
        Utils.SetFormHeader(Me, MeasureTypeIDToStr(MeasureType.TYPE_FAN_SYSTEM), IIf(IsExisting, "Sheet 2", "Sheet 7"))
        lblEquipDescp.Text = IIf(IsExisting, "Existing", "Proposed") & " Fan #" & CStr(FanNum)

        Me.SpcNavBar1.FinishEnabled = False

        FillCombo(cboFanType, "FanSystemFanTypes")
        FillCombo(cboControlType, "FanSystemControlTypes")
        FillCombo(cboDriveType, "FanSystemDriveTypes")

        LoadData()

        bModifiedInit = False

        Me.Visible = True

    End Sub

    Private Sub LoadData()
        Dim measInfo As New FanSystemMeasure
        measInfo.LoadFromDB(iCurMeasureID, WorkingDatabase)
        _MeasureInfo = measInfo
        ObjectToControls()
    End Sub

    Private Sub SaveData()
        ControlsToObject()
        _MeasureInfo.SaveToDB(iCurMeasureID, WorkingDatabase)
    End Sub

    Private Sub FanSystem2_Activated(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Activated
        Utils.PositionForm(Me, False)
        If _MeasureInfo Is Nothing Then LoadData()
    End Sub

    Private Sub FanSystem2_Deactivate(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Deactivate
        Utils.SavePosition(Me, False)
    End Sub

    Private Sub FanSystem2_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        Utils2.SetFormColors(Me)
        Utils.PositionForm(Me, False)
        FormStack.SetToolTips(Me)
    End Sub

    Protected Overrides Sub WndProc(ByRef m As System.Windows.Forms.Message)
        ' WM_SYSCOMMAND with SC_CLOSE: the close box asks first, as on the other sheets.
        If m.Msg = WM_SYSCOMMAND And m.WParam.ToInt32 = SC_CLOSE Then
            If Not Utils.HandleQueryUnload(Me) Then Exit Sub
        End If
        MyBase.WndProc(m)
    End Sub

#End Region

#Region " Private Code "

    ''' <summary>
    ''' The fan this sheet edits. A proposed fan that was never stored starts as a copy of the
    ''' existing one, and a missing existing fan as a new one.
    ''' </summary>
    Private Function CurrentFan() As FanProperties
        Dim iFan As Integer = FanNum - 1

        If IsExisting Then
            If _MeasureInfo.BaselineFans(iFan) Is Nothing Then _MeasureInfo.BaselineFans(iFan) = New FanProperties
            CurrentFan = _MeasureInfo.BaselineFans(iFan)
        Else
            If _MeasureInfo.ProposedFans(iFan) Is Nothing Then
                If _MeasureInfo.BaselineFans(iFan) Is Nothing Then
                    _MeasureInfo.ProposedFans(iFan) = New FanProperties
                Else
                    _MeasureInfo.ProposedFans(iFan) = CType(_MeasureInfo.BaselineFans(iFan).Clone, FanProperties)
                End If
            End If
            CurrentFan = _MeasureInfo.ProposedFans(iFan)
        End If
    End Function

    ''' <summary>
    ''' Fills cbo with the Name of each row of sTable in ID order and keeps the IDs, in the same
    ''' order, in its Tag, as VB6's ItemData held them.
    ''' </summary>
    Private Sub FillCombo(ByVal cbo As ComboBox, ByVal sTable As String)
        Dim rs As ADODB.Recordset
        Dim lstIDs As New Collections.Generic.List(Of Integer)

        cbo.Items.Clear()
        rs = WorkingDatabase.Execute("SELECT ID, Name FROM " & sTable & " ORDER BY ID")
        Do While Not rs.EOF
            cbo.Items.Add(SafeCStr(rs.Fields("Name")))
            lstIDs.Add(SafeCInt(rs.Fields("ID")))
            rs.MoveNext()
        Loop
        rs.Close()
        cbo.Tag = lstIDs
    End Sub

    ''' <summary>
    ''' Selects the item of ID iID; with no such item nothing is selected.
    ''' </summary>
    Private Sub SetComboID(ByVal cbo As ComboBox, ByVal iID As Integer)
        cbo.SelectedIndex = CType(cbo.Tag, Collections.Generic.List(Of Integer)).IndexOf(iID)
    End Sub

    ''' <summary>
    ''' The ID of the selected item, or 0 when none is selected.
    ''' </summary>
    Private Function GetComboID(ByVal cbo As ComboBox) As Integer
        If cbo.SelectedIndex < 0 Then
            GetComboID = 0
        Else
            GetComboID = CType(cbo.Tag, Collections.Generic.List(Of Integer))(cbo.SelectedIndex)
        End If
    End Function

    Private Sub ObjectToControls()
        Dim fan As FanProperties = CurrentFan()

        txtFlow.Text = Format(fan.Flow, "#,##0.##")
        txtTotalStaticPressure.Text = Format(fan.TotalStaticPressure, "#,##0.##")
        txtEfficiency.Text = Format(fan.Efficiency, "#,##0.##")
        txtFanSpeed.Text = Format(fan.FanSpeed, "#,##0.##")
        SetComboID(cboFanType, fan.FanType)
        SetComboID(cboControlType, fan.ControlType)
        SetComboID(cboDriveType, fan.DriveType)
        txtMotorSize.Text = Format(fan.DriveMotor.Size, "#,##0.##")
        txtMotorServiceFactor.Text = Format(fan.DriveMotor.ServiceFactor, "#,##0.##")
        txtMotorEfficiency.Text = Format(fan.DriveMotor.FullLoadEfficiency, "#,##0.##")
    End Sub

    Private Sub ControlsToObject()
        Dim fan As FanProperties = CurrentFan()

        fan.Flow = SafeCDbl(txtFlow.Text)
        fan.TotalStaticPressure = SafeCDbl(txtTotalStaticPressure.Text)
        fan.Efficiency = SafeCDbl(txtEfficiency.Text)
        fan.FanSpeed = SafeCDbl(txtFanSpeed.Text)
        fan.FanType = CType(GetComboID(cboFanType), FanTypes)
        fan.ControlType = CType(GetComboID(cboControlType), ControlTypes)
        fan.DriveType = CType(GetComboID(cboDriveType), DriveTypes)
        fan.DriveMotor.Size = SafeCDbl(txtMotorSize.Text)
        fan.DriveMotor.ServiceFactor = SafeCDbl(txtMotorServiceFactor.Text)
        fan.DriveMotor.FullLoadEfficiency = SafeCDbl(txtMotorEfficiency.Text)
    End Sub

    ''' <summary>
    ''' Every number must be above 0, since the calculation divides by them, the efficiencies below
    ''' 100 %, and each list must have a choice. The first fault is shown and its input focused.
    ''' </summary>
    Private Function CheckFatal() As Boolean
        Dim ctl As Control
        Dim sLabel As String
        Dim sMsg As String = ""

        For Each ctl In New Control() {txtFlow, txtTotalStaticPressure, txtEfficiency, txtFanSpeed, cboFanType, cboControlType, cboDriveType, txtMotorSize, txtMotorServiceFactor, txtMotorEfficiency}
            ' Each input's caption is the label named after it: txtFlow has lblFlow.
            sLabel = FindControl(Me, "lbl" & Mid(ctl.Name, 4)).Text
            If TypeOf ctl Is ComboBox Then
                If CType(ctl, ComboBox).SelectedIndex < 0 Then sMsg = sLabel & " must be chosen."
            ElseIf SafeCDbl(ctl.Text) <= 0 Then
                sMsg = sLabel & " must be greater than 0."
            ElseIf (ctl Is txtEfficiency Or ctl Is txtMotorEfficiency) And SafeCDbl(ctl.Text) >= 100 Then
                sMsg = sLabel & " must be below 100%."
            End If
            If sMsg <> "" Then
                MsgBox(sMsg, MsgBoxStyle.Critical, "CCT2011")
                ctl.Focus()
                CheckFatal = False
                Exit Function
            End If
        Next

        CheckFatal = True

    End Function

    Private Sub cmdHelp_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles SpcNavBar1.HelpClicked
        HandleHelpButton(Me, "")
    End Sub

    Private Sub cmdMainPage_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles SpcNavBar1.HomeClicked
        SaveData()
        SavePosition(Me, False)
        FormStack.GotoMainPage(Me)
    End Sub

    ''' <summary>
    ''' Saves to the working database, copies it into the final one and reloads, as sheet 6 does.
    ''' </summary>
    Private Sub cmdSave_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles SpcNavBar1.SaveClicked
        SaveData()
        DatabaseFuncs.CopyFromWorkingDB(Nothing)
        LoadData()
    End Sub

    Private Sub cmdCancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles SpcNavBar1.BackClicked
        SaveData()
        SavePosition(Me, False)
        FormStack.GotoPrevPage(Me)
    End Sub

    ''' <summary>
    ''' Saves the fan into the measure and shows the savings (sheet 9). _MeasureInfo is cleared so
    ''' that Activated reloads it when this sheet is shown again.
    ''' </summary>
    Private Sub cmdNextPage_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles SpcNavBar1.NextClicked
        If Not CheckFatal() Then Exit Sub

        SaveData()
        SavePosition(Me, False)

        FanSystem7.DefInstance.Show()
        PushForm(Me)
        Me.Visible = False
        _MeasureInfo = Nothing
        FanSystem7.DefInstance.DoFormDisplay(iCurProjID, iCurSponID, iCurSiteID, iCurMeasureID)
    End Sub

#End Region

End Class
