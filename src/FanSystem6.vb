' Drives one data-entry sheet for a fan system measure: whether the fan, the motor, a variable
' speed drive and a rubber chain drive are replaced, plus the drive's full-load efficiency and
' minimum operating speed. DoFormDisplay stores the record IDs, LoadData reads a FanSystemMeasure
' from the working database, and the FanSysMeasure setter pushes it into the controls;
' ControlsToObject and SaveData carry edits back. Next validates, rebuilds each proposed fan from
' its baseline according to the choices, saves, and opens either FanSystem2 or FanSystem7.
' _MeasureInfo is the shared state, and it is set to Nothing on leaving so that Activated reloads
' it on return.
#Region " Imports "

Option Strict Off
Option Explicit On

Imports SPC2011.FanProperties
Imports SPC2011.Utils
Imports SPC2011.FormStack
Imports SPC2011.Utils2
Imports SPC2011.DatabaseFuncs
Imports SPC2011.GlobalVars

#End Region

Friend Class FanSystem6
    Inherits System.Windows.Forms.Form

#Region " Variables "

    ''' <summary>
    ''' Holds the single shared form instance handed out by DefInstance.
    ''' </summary>
    Private Shared m_vb6FormDefInstance As FanSystem6
    ''' <summary>
    ''' True only while DefInstance is constructing a new form, so code elsewhere can tell that
    ''' construction is under way.
    ''' </summary>
    Private Shared m_InitializingDefInstance As Boolean

	''' <summary>
	''' Record IDs given to DoFormDisplay; they are used for every lookup, load and save, and are
	''' passed on to the next sheet.
	''' </summary>
	Private iCurProjID As Short
	Private iCurSponID As Short
	Private iCurSiteID As Short
	Private iCurMeasureID As Short

    ''' <summary>
    ''' The measure being edited. It is Nothing before the first load and after the form hands off
    ''' to another sheet.
    ''' </summary>
    Private _MeasureInfo As FanSystemMeasure
    Private fmtr As New FanSystemFormatter

    Private iInstType As InstallType
    Private curFanReplacement As FanReplacementTypes
    Private curDriveReplacement As DriveReplacementTypes

	''' <summary>
	''' Assigning this property fills every control from the measure. LoadData relies on that, so a
	''' new object must go through the property and not straight into the field.
	''' </summary>
	Private Property FanSysMeasure() As FanSystemMeasure
		Get
			Return _MeasureInfo
		End Get
		Set(ByVal Value As FanSystemMeasure)
            _MeasureInfo = Value
            curFanReplacement = _MeasureInfo.FanReplacementType(0)
            curDriveReplacement = _MeasureInfo.DriveReplacementType(0)
            If Not _MeasureInfo Is Nothing Then ObjectToControls()
		End Set
	End Property

    ''' <summary>
    ''' Creates the form lazily and creates it again if the previous instance was disposed, so
    ''' callers always get a usable form.
    ''' </summary>
    Public Shared Property DefInstance() As FanSystem6
        Get
            If m_vb6FormDefInstance Is Nothing OrElse m_vb6FormDefInstance.IsDisposed Then
                m_InitializingDefInstance = True
                m_vb6FormDefInstance = New FanSystem6()
                m_InitializingDefInstance = False
            End If
            Return m_vb6FormDefInstance
        End Get
        Set(ByVal value As FanSystem6)
            m_vb6FormDefInstance = value
        End Set
    End Property


    ''' <summary>
    ''' The parameters are ByRef but are only read and copied into the form's fields; the caller's
    ''' variables are not changed.
    ''' </summary>
    Public Sub DoFormDisplay(ByRef iProjID As Short, ByRef iSponID As Short, ByRef iSiteID As Short, ByRef iMeasID As Short)

        ' bModifiedInit stays True only while the labels and controls are filled, and is cleared
        ' once loading is done.
        bModifiedInit = True

        iCurProjID = iProjID
        iCurSponID = iSponID
        iCurSiteID = iSiteID
        iCurMeasureID = iMeasID

        iInstType = LookupMeasureInstallType(iCurMeasureID)
        Utils.SetFormHeader(Me, MeasureTypeIDToStr(MeasureType.TYPE_FAN_SYSTEM), "Sheet 6")


        lblSiteName.Text = LookupStringField("Name", "Site", "ID=" & iCurSiteID, "", Nothing)
        lblMeasureName.Text = LookupStringField("Name", "Measure", "ID=" & iCurMeasureID, "", Nothing)

        Me.SpcNavBar1.FinishEnabled = False

        LoadData()

        bModifiedInit = False

        Me.Visible = True

        'AutoEntry
        If iEntryMode = DataEntryMode.MODE_STEP Then
            ' In step-by-step entry mode the helper walks the visible inputs; a result of 1
            ' triggers the Finish handler.
            If InputBoxFuncs.ProcessStepByStep(Me) = 1 Then cmdOK_Click(Me.SpcNavBar1, New System.EventArgs())
        End If


    End Sub

    ''' <summary>
    ''' Builds a fresh measure from the working database and assigns it through FanSysMeasure, so
    ''' the controls always match what was just read.
    ''' </summary>
    Private Sub LoadData()
        Dim measInfo As New FanSystemMeasure
        measInfo.LoadFromDB(iCurMeasureID, WorkingDatabase)
        FanSysMeasure = measInfo
    End Sub

    ''' <summary>
    ''' Copies the controls into the object before writing, so whatever is on screen is what gets
    ''' stored. The Home, Back, Save and Next handlers all call it.
    ''' </summary>
    Private Sub SaveData()
        ControlsToObject()
        _MeasureInfo.SaveToDB(iCurMeasureID, WorkingDatabase)
    End Sub

    Private Sub FanSystem6_Activated(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Activated
        Utils.PositionForm(Me, False)
        ' Reloads when the form comes back after Next cleared _MeasureInfo, so returning from a
        ' later sheet shows the stored data.
        If _MeasureInfo Is Nothing Then LoadData()
    End Sub

    Private Sub FanSystem6_Deactivate(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Deactivate
        Utils.SavePosition(Me, False)
    End Sub

    Private Sub FanSystem6_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        Utils2.SetFormColors(Me)
        Utils.PositionForm(Me, False)
        FormStack.SetToolTips(Me)
    End Sub

    Protected Overrides Sub WndProc(ByRef m As System.Windows.Forms.Message)
        ' Catches a close request from the title bar or system menu. If HandleQueryUnload returns
        ' False, the message is dropped and the form stays open.
        If m.Msg = WM_SYSCOMMAND And m.WParam.ToInt32 = SC_CLOSE Then
            If Not Utils.HandleQueryUnload(Me) Then Exit Sub
        End If
        MyBase.WndProc(m)
    End Sub

#End Region

#Region " Private Code "


    ''' <summary>
    ''' Two check boxes per group map onto four enum values, and only entry 0 of each array is
    ''' written. Example: fan checked and motor unchecked gives FAN_ONLY; both unchecked gives
    ''' NO_CHANGE.
    ''' </summary>
    Private Sub ControlsToObject()

        If cbxFanReplacement.Checked And Not cbxMotorReplacement.Checked Then
            _MeasureInfo.FanReplacementType(0) = FanReplacementTypes.FAN_ONLY
        ElseIf Not cbxFanReplacement.Checked And cbxMotorReplacement.Checked Then
            _MeasureInfo.FanReplacementType(0) = FanReplacementTypes.MOTOR_ONLY
        ElseIf cbxFanReplacement.Checked And cbxMotorReplacement.Checked Then
            _MeasureInfo.FanReplacementType(0) = FanReplacementTypes.FAN_AND_MOTOR
        Else
            _MeasureInfo.FanReplacementType(0) = FanReplacementTypes.NO_CHANGE
        End If


        If cbxVFDReplacement.Checked And Not cbxRubberChainDriveReplacement.Checked Then
            _MeasureInfo.DriveReplacementType(0) = DriveReplacementTypes.VSD
        ElseIf Not cbxVFDReplacement.Checked And cbxRubberChainDriveReplacement.Checked Then
            _MeasureInfo.DriveReplacementType(0) = DriveReplacementTypes.RUBBER_CHAIN_DRIVE
        ElseIf cbxVFDReplacement.Checked And cbxRubberChainDriveReplacement.Checked Then
            _MeasureInfo.DriveReplacementType(0) = DriveReplacementTypes.VSD_AND_RUBBER_CHAIN_DRIVE
        Else
            _MeasureInfo.DriveReplacementType(0) = DriveReplacementTypes.NO_CHANGE
        End If

        ' Both boxes are read even when hidden. That matters because ObjectToControls blanks them
        ' when no variable speed drive is selected.
        _MeasureInfo.FullLoadEfficiency = Utils.SafeCDbl(txtFullLoadEfficiency.Text)
        _MeasureInfo.MinOperatingSpeed = Utils.SafeCDbl(txtMinOperatingSpeed.Text)

    End Sub

    ''' <summary>
    ''' The exact inverse of ControlsToObject. FAN_AND_MOTOR ticks both boxes, and
    ''' VSD_AND_RUBBER_CHAIN_DRIVE ticks both drive boxes, so a round trip keeps the same enum
    ''' values.
    ''' </summary>
    Private Sub ObjectToControls()

        cbxFanReplacement.Checked = (_MeasureInfo.FanReplacementType(0) = FanReplacementTypes.FAN_ONLY Or _
                                     _MeasureInfo.FanReplacementType(0) = FanReplacementTypes.FAN_AND_MOTOR)
        cbxMotorReplacement.Checked = (_MeasureInfo.FanReplacementType(0) = FanReplacementTypes.MOTOR_ONLY Or _
                                     _MeasureInfo.FanReplacementType(0) = FanReplacementTypes.FAN_AND_MOTOR)
        cbxVFDReplacement.Checked = (_MeasureInfo.DriveReplacementType(0) = DriveReplacementTypes.VSD Or _
                                     _MeasureInfo.DriveReplacementType(0) = DriveReplacementTypes.VSD_AND_RUBBER_CHAIN_DRIVE)
        cbxRubberChainDriveReplacement.Checked = (_MeasureInfo.DriveReplacementType(0) = DriveReplacementTypes.RUBBER_CHAIN_DRIVE Or _
                                     _MeasureInfo.DriveReplacementType(0) = DriveReplacementTypes.VSD_AND_RUBBER_CHAIN_DRIVE)

        ' The stored efficiency and speed are shown only when a variable speed drive is part of
        ' the choice; otherwise the boxes are emptied.
        If _MeasureInfo.DriveReplacementType(0) = DriveReplacementTypes.VSD Or _
        _MeasureInfo.DriveReplacementType(0) = DriveReplacementTypes.VSD_AND_RUBBER_CHAIN_DRIVE Then
            txtFullLoadEfficiency.Text = Format(_MeasureInfo.FullLoadEfficiency, "#,###.####")
            txtMinOperatingSpeed.Text = Format(_MeasureInfo.MinOperatingSpeed, "#,###.##")
        Else
            txtFullLoadEfficiency.Text = ""
            txtMinOperatingSpeed.Text = ""
        End If

        ' Reads the typical efficiency at full speed as a fraction, with 0 if no row is found.
        ' Example: 0.95 is shown as "95.0% (Typical)".
        Dim dPerc As Double = LookupFloatField("Efficiency", "FanSystemVSDEfficiency", "SpeedFraction=1", 0, Nothing)
        lblFullLoadEfficiency.Text = Format(dPerc, "0.0%") & " (Typical)"

    End Sub

    ''' <summary>
    ''' Hard limits that block Next. A box is checked only while it is visible, so hidden values are
    ''' never validated. The efficiency must lie strictly between 0 and 100, so 0 and 100 are both
    ''' rejected, and the speed must be above 0.
    ''' </summary>
    Private Function CheckFatal() As Boolean

        Dim sMsg As String

        If txtFullLoadEfficiency.Visible Then
            If 0 >= Utils.SafeCDbl(txtFullLoadEfficiency.Text) OrElse Utils.SafeCDbl(txtFullLoadEfficiency.Text) >= 100 Then
                sMsg = "Full Load Efficiency must be between 0% and 100%."
                MsgBox(sMsg, MsgBoxStyle.Critical, "CCT2011")
                txtFullLoadEfficiency.Focus()
                CheckFatal = False
                Exit Function
            End If
        End If

        If txtMinOperatingSpeed.Visible Then
            If Utils.SafeCDbl(txtMinOperatingSpeed.Text) <= 0 Then
                sMsg = "Minimum Operating Speed must be greater than 0%."
                MsgBox(sMsg, MsgBoxStyle.Critical, "CCT2011")
                txtMinOperatingSpeed.Focus()
                CheckFatal = False
                Exit Function
            End If
        End If

        CheckFatal = True

    End Function

    ''' <summary>
    ''' Soft checks that the user may override. The efficiency is entered as a percent and divided
    ''' by 100 before it is compared with the table fraction. Example: with a typical value of 0.95,
    ''' an entry of 95 matches and gives no warning, while 94 warns. The speed warns unless it is
    ''' exactly 50.
    ''' </summary>
    Private Function CheckFields() As Boolean

        Dim sNoWarn As String = Nothing
        Dim dResponse As MsgBoxResult

        If txtFullLoadEfficiency.Visible Then
            Dim dTypicalEff As Double = LookupFloatField("Efficiency", "FanSystemVSDEfficiency", "SpeedFraction=1", 0, Nothing)
            ' Each warning is added with a leading comma, and the warning text itself contains no
            ' commas, so the commas can later serve as separators.
            If Utils.SafeCDbl(txtFullLoadEfficiency.Text) / 100.0# <> (dTypicalEff) Then sNoWarn = sNoWarn & ",Full Load Efficiency; Does not match the suggested value"
        End If

        If txtMinOperatingSpeed.Visible Then
            If Utils.SafeCDbl(txtMinOperatingSpeed.Text) <> 50 Then sNoWarn = sNoWarn & ",Minimum Operating Speed; Does not match the suggested value"
        End If

        If sNoWarn <> "" Then
            Dim sMsg As String = "The following warning(s) were found:"
            Dim sMsg2 As String = vbCrLf
            sMsg2 = sMsg2 & "Would you like to continue anyway?"

            ' Drops the first comma, then turns each remaining comma into a new line and tab.
            ' Example: ",A,B" becomes a new line and tab, "A", a new line and tab, "B".
            sNoWarn = Mid(sNoWarn, 2)
            sNoWarn = vbCrLf & vbTab & Replace(sNoWarn, ",", vbCrLf & vbTab)

            dResponse = MsgBox(sMsg & sNoWarn & sMsg2, MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.Critical, "CCT2011")
            If dResponse = MsgBoxResult.No Then
                CheckFields = False
                Exit Function
            End If
        End If

        CheckFields = True

    End Function

    ''' <summary>
    ''' The VSD panel and its label follow the VFD check box. Hiding them also switches off the
    ''' visibility-based checks in CheckFatal and CheckFields.
    ''' </summary>
    Private Sub cbxVFDReplacement_CheckedChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cbxVFDReplacement.CheckedChanged
        Label12.Visible = cbxVFDReplacement.Checked
        pnlVSD.Visible = cbxVFDReplacement.Checked
    End Sub

    Private Sub cmdHelp_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles SpcNavBar1.HelpClicked
        HandleHelpButton(Me, "")
    End Sub

    ''' <summary>
    ''' Saves without validation before going home, so values that would fail CheckFatal can still
    ''' be stored.
    ''' </summary>
    Private Sub cmdMainPage_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles SpcNavBar1.HomeClicked
        SaveData()
        SavePosition(Me, False)
        FormStack.GotoMainPage(Me)
    End Sub
    ''' <summary>
    ''' After writing to the working database and copying it out, the form reloads so the controls
    ''' show the values as stored.
    ''' </summary>
    Private Sub cmdSave_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles SpcNavBar1.SaveClicked
        SaveData()
        DatabaseFuncs.CopyFromWorkingDB(Nothing)
        LoadData()
    End Sub

    ''' <summary>
    ''' Going back also saves without running the checks.
    ''' </summary>
    Private Sub cmdCancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles SpcNavBar1.BackClicked
        SaveData()
        SavePosition(Me, False)
        FormStack.GotoPrevPage(Me)
    End Sub

    Private Sub cmdNextPage_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles SpcNavBar1.NextClicked

        ' Holding Ctrl while pressing Next sets bAPITESTHACK, which later writes the calculation's
        ' debug messages to a file.
        If (Control.ModifierKeys And Keys.Control) <> Keys.Control Then bAPITESTHACK = False Else bAPITESTHACK = True

        'Check for fatal errors - return if any are found
        If Not CheckFatal() Then Exit Sub

        'Check other fields for error
        If Not CheckFields() Then Exit Sub

        Dim bNeedsDAF As Boolean
        Dim bNeedsBD As Boolean
        Dim bNeedsVFD As Boolean
        Dim iLoop As Integer
        Dim dFanRepl As FanReplacementTypes
        Dim dDriveMotor As DriveMotor

        ' Brings the on-screen choices into entry 0 before the loop. Fans after the first use
        ' whatever replacement types are already stored for them.
        ControlsToObject()

        For iLoop = 0 To _MeasureInfo.NumFans - 1
            bNeedsDAF = False
            bNeedsBD = False
            bNeedsVFD = False
            dFanRepl = _MeasureInfo.FanReplacementType(iLoop)

            ' Works out which parts of the proposed fan come from the baseline. No proposed fan,
            ' or NO_CHANGE, copies the whole baseline. MOTOR_ONLY takes the baseline fan but keeps
            ' the proposed drive motor. FAN_ONLY keeps the proposed fan but takes the baseline
            ' drive motor. FAN_AND_MOTOR leaves the proposed fan as it is.
            If _MeasureInfo.ProposedFans(iLoop) Is Nothing Then
                bNeedsBD = True
                bNeedsDAF = True
            ElseIf dFanRepl = FanReplacementTypes.NO_CHANGE Then
                bNeedsBD = True
                bNeedsDAF = True
            ElseIf dFanRepl = FanReplacementTypes.FAN_AND_MOTOR Then
                '' No Action
            ElseIf dFanRepl = FanReplacementTypes.FAN_ONLY Then
                bNeedsDAF = True
            ElseIf dFanRepl = FanReplacementTypes.MOTOR_ONLY Then
                bNeedsBD = True
            End If

            If bNeedsBD And bNeedsDAF Then
                ' Clones are used so the proposed fan never shares an object with the baseline fan
                ' and later edits cannot change the baseline.
                _MeasureInfo.ProposedFans(iLoop) = CType(_MeasureInfo.BaselineFans(iLoop).Clone, FanProperties)
            ElseIf bNeedsBD Then
                ' The proposed drive motor is cloned before the proposed fan is replaced;
                ' otherwise it would be lost when the baseline copy overwrites it.
                dDriveMotor = CType(_MeasureInfo.ProposedFans(iLoop).DriveMotor.Clone, DriveMotor)
                _MeasureInfo.ProposedFans(iLoop) = CType(_MeasureInfo.BaselineFans(iLoop).Clone, FanProperties)
                _MeasureInfo.ProposedFans(iLoop).DriveMotor = CType(dDriveMotor.Clone, DriveMotor)
            ElseIf bNeedsDAF Then
                _MeasureInfo.ProposedFans(iLoop).DriveMotor = CType(_MeasureInfo.BaselineFans(iLoop).DriveMotor.Clone, DriveMotor)
            End If

            ' bNeedsBD is reused here with a new meaning: from this point it means "use a rubber
            ' chain drive", not its meaning in the block above.
            If _MeasureInfo.DriveReplacementType(iLoop) = DriveReplacementTypes.NO_CHANGE Then
                bNeedsVFD = False
                bNeedsBD = False
            ElseIf _MeasureInfo.DriveReplacementType(iLoop) = DriveReplacementTypes.RUBBER_CHAIN_DRIVE Then
                bNeedsVFD = False
                bNeedsBD = True
            ElseIf _MeasureInfo.DriveReplacementType(iLoop) = DriveReplacementTypes.VSD Then
                bNeedsVFD = True
                bNeedsBD = False
            ElseIf _MeasureInfo.DriveReplacementType(iLoop) = DriveReplacementTypes.VSD_AND_RUBBER_CHAIN_DRIVE Then
                bNeedsVFD = True
                bNeedsBD = True
            End If

            ' A VSD choice sets the control type that matches the system type. If the VSD is
            ' removed, a leftover VSD control type goes back to the baseline's control type, and
            ' any other control type is left as it is.
            If bNeedsVFD Then
                If _MeasureInfo.FanSystemType = FanSystemMeasure.FanSystemTypes.AXIAL Then
                    _MeasureInfo.ProposedFans(iLoop).ControlType = ControlTypes.AXIAL_VARIABLE_SPEED_DRIVE
                Else
                    _MeasureInfo.ProposedFans(iLoop).ControlType = ControlTypes.CENTRIFUGAL_VARIABLE_SPEED_DRIVE
                End If
            ElseIf _MeasureInfo.ProposedFans(iLoop).ControlType = ControlTypes.AXIAL_VARIABLE_SPEED_DRIVE Or _
                                                            _MeasureInfo.ProposedFans(iLoop).ControlType = ControlTypes.CENTRIFUGAL_VARIABLE_SPEED_DRIVE Then
                _MeasureInfo.ProposedFans(iLoop).ControlType = _MeasureInfo.BaselineFans(iLoop).ControlType
            End If

            ' The rubber chain drive is handled the same way: it is set when chosen, and if it is
            ' no longer chosen it goes back to the baseline drive type.
            If bNeedsBD Then
                _MeasureInfo.ProposedFans(iLoop).DriveType = DriveTypes.RUBBER_CHAIN
            ElseIf _MeasureInfo.ProposedFans(iLoop).DriveType = DriveTypes.RUBBER_CHAIN Then
                _MeasureInfo.ProposedFans(iLoop).DriveType = _MeasureInfo.BaselineFans(iLoop).DriveType
            End If
        Next iLoop


        SaveData()
        SavePosition(Me, False)

        ' Only fan entry 0 decides the route. A fan or motor replacement opens FanSystem2 for the
        ' first fan as a new (not existing) fan; otherwise the results are calculated here.
        If _MeasureInfo.FanReplacementType(0) <> FanReplacementTypes.NO_CHANGE Then
            Dim fan2 As New FanSystem2
            fan2.IsExisting = False
            fan2.FanNum = 1
            PushForm(Me)
            Me.Visible = False
            ' Clearing the measure forces Activated to reload it from the database when the user
            ' returns to this form.
            _MeasureInfo = Nothing
            fan2.DoFormDisplay(iCurProjID, iCurSponID, iCurSiteID, iCurMeasureID)
        Else
            _MeasureInfo.CalculateResults()
            If bAPITESTHACK Then _MeasureInfo.SaveDebugMessages("FanSystemOutput.txt")

            ' The problems are checked in order: flow errors first, then the exhaust, goal-seek
            ' and VSD abort flags. The first one found is shown and the form stays put. A VSD
            ' abort with no messages falls through to the warnings branch.
            Dim sErrors As String = _MeasureInfo.IsValidFanOperatingFlow
            If sErrors <> "" Then
                Dim sMsg As String = "The following errors were encountered while calculating measure results:" & vbCrLf & vbCrLf
                sMsg = sMsg & sErrors & vbCrLf & vbCrLf
                sMsg = sMsg & "This indicates erroneous flow or BEP data or that the designated fan is inappropriate for this application."
                MsgBox(sMsg, MsgBoxStyle.Critical)
            ElseIf _MeasureInfo.ABORT_EXHAUST Then
                MsgBox("Estimated fan performance indicates that the fan design information is erroneous or that fan is not suited to this application.", MsgBoxStyle.Critical)
            ElseIf _MeasureInfo.ABORT_GOALSEEK Then
                MsgBox("The specified fan does not appear suited to this application - please modify the fan or system specifications.", MsgBoxStyle.Critical)
            ElseIf _MeasureInfo.ABORT_VSD AndAlso _MeasureInfo.ReportMessages <> "" Then
                MsgBox(_MeasureInfo.ReportMessages, MsgBoxStyle.Critical)
            Else

                If _MeasureInfo.ReportMessages <> "" Then
                    Dim sMsg As String = "The following warnings were encountered while calculating measure results:" & vbCrLf & vbCrLf
                    sMsg = sMsg & _MeasureInfo.ReportMessages & vbCrLf & vbCrLf
                    sMsg = sMsg & "Would you like to continue?"
                    ' Warnings let the user choose to stay on this form. Answering No exits before
                    ' any navigation, and the data has already been saved.
                    If MsgBox(sMsg, MsgBoxStyle.Exclamation + MsgBoxStyle.YesNo) = MsgBoxResult.No Then Exit Sub
                End If
                ' The next sheet is shown before this form is pushed and hidden, and is then
                ' filled with the same four IDs.
                FanSystem7.DefInstance.Show()
                PushForm(Me)
                Me.Visible = False
                _MeasureInfo = Nothing
                FanSystem7.DefInstance.DoFormDisplay(iCurProjID, iCurSponID, iCurSiteID, iCurMeasureID)
            End If

        End If
    End Sub

    Private Sub cmdOK_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles SpcNavBar1.FinishClicked
    End Sub

    Private Sub txtFullLoadEfficiency_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtFullLoadEfficiency.Leave
		' Reformats when the box loses focus, so "1234.567" becomes "1,234.57"; while typing, the
		' text stays as typed.
		If Trim(txtFullLoadEfficiency.Text) <> vbNullString Then txtFullLoadEfficiency.Text = Format(SafeCDbl(txtFullLoadEfficiency.Text), "#,##0.##")
	End Sub

    Private Sub txtMinOperatingSpeed_Leave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtMinOperatingSpeed.Leave
		' Works the same way as the efficiency box above; a blank or whitespace-only box is left
		' as it is and not formatted.
		If Trim(txtMinOperatingSpeed.Text) <> vbNullString Then txtMinOperatingSpeed.Text = Format(SafeCDbl(txtMinOperatingSpeed.Text), "#,##0.##")
	End Sub
#End Region

End Class
