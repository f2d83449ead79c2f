' Shows a fan system measure's baseline, proposed and saved kW and kWh, its incentive and, when
' enabled, a simple payback estimate, and writes these results back to the working database.
' DoFormDisplay sets up the incentive and payback labels and then calls RecalcSavings.
' RecalcSavings records the current IDs, loads the measure through LoadData, computes and displays
' results in CalcSavings, and saves them through SaveData. The payback flag and electric rate are
' set only in DoFormDisplay, so a RecalcSavings call on its own uses whatever values they last
' held. Every navigation button except Help saves before leaving the form.
Option Strict Off
Option Explicit On

Imports VB = Microsoft.VisualBasic

Friend Class FanSystem7
    Inherits System.Windows.Forms.Form
	
	'--------------------------------------------------------------------------------
	'  File name:        FanSystem7.frm
	'
	'  Description:      Measure information form
	'
	'--------------------------------------------------------------------------------

#Region "Upgrade Support "
	Private Shared m_vb6FormDefInstance As FanSystem7
	Private Shared m_InitializingDefInstance As Boolean
	''' <summary>
	''' Creates the shared instance on first use, and creates a new one whenever the stored instance
	''' has been disposed. The flag is True only while the constructor runs.
	''' </summary>
	Public Shared Property DefInstance() As FanSystem7
		Get
			If m_vb6FormDefInstance Is Nothing OrElse m_vb6FormDefInstance.IsDisposed Then
				m_InitializingDefInstance = True
				m_vb6FormDefInstance = New FanSystem7()
				m_InitializingDefInstance = False
			End If
			DefInstance = m_vb6FormDefInstance
		End Get
		Set(ByVal Value As FanSystem7)
			m_vb6FormDefInstance = Value
		End Set
	End Property
#End Region

	''' <summary>
	''' These are set by each RecalcSavings call; LoadData, SaveData, CalcSavings and cmdOK_Click
	''' all use iCurMeasureID.
	''' </summary>
	Private iCurProjID As Short
	Private iCurSponID As Short
	Private iCurSiteID As Short
	Private iCurMeasureID As Short
	
''' <summary>
''' fIncentRate is dollars per saved kWh per year and is refreshed in both DoFormDisplay and
''' RecalcSavings; fElectricRate and bSimplePayback change only in DoFormDisplay.
''' </summary>
Private fIncentRate As Double
Private fElectricRate As Double
Private bSimplePayback As Boolean
	
'Backing variable for property MeasureInfo
	Private _MeasureInfo As FanSystemMeasure
'UPGRADE_NOTE: MeasureInfo was upgraded to FanSysMeasure.
	Private Property FanSysMeasure() As FanSystemMeasure
		Get
			FanSysMeasure = _MeasureInfo
		End Get
		Set(ByVal Value As FanSystemMeasure)
			_MeasureInfo = Value
		End Set
	End Property
	
	''' <summary>
	''' Holds the results from the last CalcSavings run; SaveData writes whatever is stored here.
	''' </summary>
	Private SavingsRes As CalcResults.CALC_RESULTS2
	
	Private iInstType As GlobalVars.InstallType
	
	Private Sub FanSystem7_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Activated
		Call PositionForm(Me, False)
	End Sub
	
	Private Sub FanSystem7_Deactivate(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Deactivate
        SavePosition(Me, False)
	End Sub
	
	
	Private Sub FanSystem7_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
		Call SetFormColors(Me)
		
		Call PositionForm(Me, False)
		Call SetToolTips(Me)
		
	End Sub
	
	Protected Overrides Sub WndProc(ByRef m As System.Windows.Forms.Message)
		' A close from the title bar or system menu goes through HandleQueryUnload first. If it
		' returns False, the message is dropped and the form stays open.
		If m.Msg = WM_SYSCOMMAND And m.WParam.ToInt32 = SC_CLOSE Then
			If HandleQueryUnload(Me) = False Then Exit Sub
		End If
		
		MyBase.WndProc(m)
	End Sub
	
	Public Sub DoFormDisplay(ByRef iProjID As Short, ByRef iSponID As Short, ByRef iSiteID As Short, ByRef iMeasID As Short)
		
		SpcNavBar1.NextEnabled = False
		
		fIncentRate = IncentiveFuncs.getMeasureIncentiveRate(iMeasID)
		lblIncentiveDesc.Text = "Incentive  (@ $" & Format(fIncentRate, "0.00") & " kWh/yr)"
		
		' NOTE: Only show payback calcs if flag set
bSimplePayback = LookupIntegerField("IncludePaybackCalc", "Project", "ID=" & CStr(iProjID), 0, Nothing) > 0
            If (GlobalVars.iProjectYear >= 2005) And (bSimplePayback = True) Then
                lblPaybackCalcDesc.Visible = True
                lblPaybackCalc.Visible = True
                fElectricRate = IncentiveFuncs.getElectricRate(iProjID)
                lblPaybackCalcDesc.Text = "Simple Payback, estimated (@ $" & Format(fElectricRate, "0.00") & " kWh/yr)"
            Else
                lblPaybackCalcDesc.Visible = False
                lblPaybackCalc.Visible = False
            End If
		
		' Passing False keeps the form open after the recalculation.
		Call RecalcSavings(iProjID, iSponID, iSiteID, iMeasID, False)
		
		Me.Visible = True
		Me.Refresh()
		
		' In step mode the form shows a summary and then acts as if Finish was pressed; if
		' CheckRequired fails there, the form stays open.
		If iEntryMode = DataEntryMode.MODE_STEP Then
			Dim sMsg As String = "Your total estimated savings and incentive are:"
            sMsg = sMsg & vbCrLf & vbTab & lblSaveKW.Text & " kW"
            sMsg = sMsg & vbCrLf & vbTab & lblSaveKWh.Text & " kWh/year"
            sMsg = sMsg & vbCrLf & vbTab & lblIncentive.Text
			sMsg = sMsg & vbCrLf & vbCrLf & "Press OK to continue."
            MsgBox(sMsg, MsgBoxStyle.OkOnly + MsgBoxStyle.Information, "CCT2011")
			Call cmdOK_Click(SpcNavBar1, New System.EventArgs())
		End If
	End Sub
	
	Public Sub RecalcSavings(ByRef iProjID As Short, ByRef iSponID As Short, ByRef iSiteID As Short, ByRef iMeasID As Short, ByRef bUnload As Boolean)
		iCurProjID = iProjID
		iCurSponID = iSponID
		iCurSiteID = iSiteID
		iCurMeasureID = iMeasID
		iInstType = LookupMeasureInstallType(iCurMeasureID)
		
		fIncentRate = IncentiveFuncs.getMeasureIncentiveRate(iMeasID)
		
		Call LoadData()
		
		Call SetFormHeader(Me, "Fan System", "Sheet 9")
		
		' CalcSavings returns True on every path, so results are always saved here.
		If CalcSavings = True Then
			Call SaveData()
		End If
		
		If bUnload = True Then
			Me.Close()
		End If
	End Sub
	
	Private Sub LoadData()
		Dim m As FanSystemMeasure
        m = New FanSystemMeasure
        ' A new object is loaded on each call, replacing the previous measure object.
        m.LoadFromDB(iCurMeasureID, WorkingDatabase)
		FanSysMeasure = m
	End Sub
	
	Private Sub SaveData()
		SavingsRes.SaveMeasureResults(iCurMeasureID, WorkingDatabase)
		FanSysMeasure.SaveToDB(iCurMeasureID, WorkingDatabase)
	End Sub
	
	Private Function CalcSavings() As Boolean
		
		SavingsRes = New CalcResults.CALC_RESULTS2
		
		' With no measure loaded, the labels show the freshly created, uncalculated result object.
		If Not (_MeasureInfo Is Nothing) Then
			SavingsRes = _MeasureInfo.CalculateResults
		End If
		
		lblBaseKW.Text = Format(SavingsRes.BaselineKW, "0.0")
		lblBaseKWh.Text = Format(SavingsRes.BaselineKWH, "#,##0")
		lblPropKW.Text = Format(SavingsRes.ProposedKW, "0.0")
		lblPropKWh.Text = Format(SavingsRes.ProposedKWH, "#,##0")
		lblSaveKW.Text = Format(SavingsRes.SavedKW, "0.0")
		lblSaveKWh.Text = Format(SavingsRes.SavedKWH, "#,##0")
		
		lblHours.Text = Format(SavingsRes.ProposedHourMod, "#,##0")
		
		' This overwrites any incentive set by CalculateResults. For example, a rate of 0.10 and
		' 12,000 saved kWh give 1,200, shown as $1,200.00.
		SavingsRes.Incentive = fIncentRate * SavingsRes.SavedKWH
		lblIncentive.Text = Format(SavingsRes.Incentive, "$#,##0.00")
        If (GlobalVars.iProjectYear >= 2005) And (bSimplePayback = True) Then
            Dim PaybackResults As Double
            ' The inputs are the measure cost, the incentive and the annual dollar savings; for
            ' example, 12,000 kWh at a rate of 0.08 gives 960.
            PaybackResults = Utils.CalculateSimplePayback(getMeasureCost(iCurMeasureID), SavingsRes.Incentive, SavingsRes.SavedKWH * fElectricRate, MeasureType.TYPE_FAN_SYSTEM, CalcMethod.METHOD_MEASURED_SAVINGS)
            lblPaybackCalc.Text = Format(PaybackResults, "0.0 years")
        End If

		CalcSavings = True
	End Function
	
	Private Sub cmdHelp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SpcNavBar1.HelpClicked
		Call HandleHelpButton(Me, "")
	End Sub
	
	Private Sub cmdMainPage_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SpcNavBar1.HomeClicked
		Call SaveData()
		Call SavePosition(Me, False)
		Call FormStack.GotoMainPage(Me)
	End Sub
	
	''' <summary>
	''' Saves to the working database, copies it out, then reloads so that FanSysMeasure matches the
	''' stored record.
	''' </summary>
	Private Sub cmdSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SpcNavBar1.SaveClicked
        Call SaveData()
		Call CopyFromWorkingDB(Nothing)
		Call LoadData()
	End Sub
	
	Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SpcNavBar1.BackClicked
        ' Back also saves before it returns to the previous page.
        Call SaveData()
		Call SavePosition(Me, False)
		Call GotoPrevPage(Me)
	End Sub
	
	Private Sub cmdNextPage_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SpcNavBar1.NextClicked
	End Sub
	
	''' <summary>
	''' Finish does nothing if required fields are missing; otherwise it saves and closes the
	''' measure through FormStack.
	''' </summary>
	Private Sub cmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SpcNavBar1.FinishClicked
		If CheckRequired(Me) = False Then Exit Sub
        Call SaveData()
		Call SavePosition(Me, False)
		Call FormStack.EndMeasure(Me, iCurMeasureID)
	End Sub
End Class
