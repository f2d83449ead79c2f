''' <summary>
''' The fan-system measure: its storage, its calculation and its sheets 6, FanSystem2 (the fan
''' details) and 9 (FanSystem7), driven as a person would through their handlers.
''' </summary>
Public Class FanSystemTests

    Private Const MEASURE_ID As Short = 1

    ''' <summary>
    ''' A backward-inclined fan of 10,000 cfm at 4 in. w.g., 75 % and 1,200 rpm on a 10 hp motor,
    ''' with outlet dampers, in a system designed for that point in Oakland (70 °F inlet air); two
    ''' on-peak modes of 9,000 cfm for 3,000 h and 6,000 cfm for 2,000 h.
    ''' </summary>
    Private Function MakeMeasure() As FanSystemMeasure
        Dim m As New FanSystemMeasure
        m.Name = "Supply fan"
        m.LocationCity = 1
        m.InletAirTemp = 70
        m.DesignMaxFlow = 10000
        m.TotalStaticPressure = 4
        With m.BaselineFans(0)
            .Flow = 10000 : .TotalStaticPressure = 4 : .Efficiency = 75 : .FanSpeed = 1200
            .FanType = FanProperties.FanTypes.CENTRIFUGAL_BACKWARD_INCLINED
            .ControlType = FanProperties.ControlTypes.CENTRIFUGAL_OUTLET_DAMPERS
            .DriveMotor.Size = 10 : .DriveMotor.ServiceFactor = 1.15 : .DriveMotor.FullLoadEfficiency = 91.7
        End With
        m.NumOperatingModes = 2
        SetMode(m.OperatingModes(0), "Day", 9000, 3000)
        SetMode(m.OperatingModes(1), "Night", 6000, 2000)
        Return m
    End Function

    Private Sub SetMode(ByVal om As OperatingMode, ByVal sDescription As String, ByVal dData As Double, ByVal dHours As Double)
        om.Description = sDescription
        om.AvgOperatingData = dData
        om.HoursPerYear = dHours
        om.IsOnPeak = True
    End Sub

    ''' <summary>
    ''' The proposal sheet 6 makes when only a VFD is ticked: the existing fan with variable speed
    ''' control, at the typical drive efficiency and minimum speed.
    ''' </summary>
    Private Sub ProposeVSD(ByVal m As FanSystemMeasure)
        m.DriveReplacementType(0) = FanProperties.DriveReplacementTypes.VSD
        m.ProposedFans(0) = CType(m.BaselineFans(0).Clone, FanProperties)
        m.ProposedFans(0).ControlType = FanProperties.ControlTypes.CENTRIFUGAL_VARIABLE_SPEED_DRIVE
        m.FullLoadEfficiency = 97
        m.MinOperatingSpeed = 50
    End Sub

    ''' <summary>
    ''' Project 1 (with payback at $0.15/kWh), its sponsor, site and fan-system measure (ID 1,
    ''' cost $3,000) and m, in working2011.mdb.
    ''' </summary>
    Private Sub StoreMeasure(ByVal m As FanSystemMeasure)
        ExecuteParams(WorkingDatabase, "INSERT INTO Project (ID, SponsorID, Name, IncludePaybackCalc, ElectricRate) VALUES (1, 1, 'Plant', 1, 0.15)")
        ExecuteParams(WorkingDatabase, "INSERT INTO Sponsor (ID, ProjectID, Name) VALUES (1, 1, 'Utility')")
        ExecuteParams(WorkingDatabase, "INSERT INTO Site (ID, ProjectID, Name) VALUES (1, 1, 'Main site')")
        ExecuteParams(WorkingDatabase, "INSERT INTO Measure (ID, SiteID, Name, MeasureType, Cost) VALUES (?, 1, 'Supply fan VFD', 53, 3000)", MEASURE_ID)
        m.SaveToDB(MEASURE_ID, WorkingDatabase)
    End Sub

    ''' <summary>
    ''' The sheets' two modes near the design flow, so that sheet 6 raises no warning: the dampers
    ''' stay above 90 % of the fan's flow and the motor stays loaded above half.
    ''' </summary>
    Private Function StoreSheetMeasure() As FanSystemMeasure
        Dim m As FanSystemMeasure = MakeMeasure()
        m.OperatingModes(0).AvgOperatingData = 9500
        m.OperatingModes(1).AvgOperatingData = 9200
        StoreMeasure(m)
        Return m
    End Function

    ''' <summary>
    ''' Closes each sheet still open, with the pages pushed behind it.
    ''' </summary>
    Private Sub CloseSheets(ByVal ParamArray frms() As Form)
        For Each frm As Form In frms
            If frm IsNot Nothing AndAlso Not frm.IsDisposed Then FormStack.GotoMainPage(frm)
        Next
    End Sub

    Private Function LoadStored() As FanSystemMeasure
        LoadStored = New FanSystemMeasure
        LoadStored.LoadFromDB(MEASURE_ID, WorkingDatabase)
    End Function

    Private Function Describe(ByVal m As FanSystemMeasure) As String
        Dim s As String = Join(New Object() {m.Name, m.FanSystemType, m.NumFans, m.LocationCity, m.AmbientAirTemp, m.InletAirTemp, m.Exhaust, m.DesignMaxFlow, m.TotalStaticPressure, m.HourInputType, m.DataType, m.FullLoadEfficiency, m.MinOperatingSpeed, m.FanReplacementType(0), m.DriveReplacementType(0), m.ReportMessages, m.NumOperatingModes}, "|")
        Dim i As Integer, j As Integer
        For i = 0 To 11
            s &= "|" & m.OperatingDaysPerMonth(i)
        Next
        For Each fan As FanProperties In New FanProperties() {m.BaselineFans(0), m.BaselineFans(1), m.ProposedFans(0), m.ProposedFans(1)}
            If fan Is Nothing Then
                s &= "|none"
            Else
                s &= "|" & Join(New Object() {fan.Flow, fan.TotalStaticPressure, fan.Efficiency, fan.FanSpeed, fan.FanType, fan.ControlType, fan.DriveType, fan.DriveMotor.Size, fan.DriveMotor.ServiceFactor, fan.DriveMotor.FullLoadEfficiency}, ",")
            End If
        Next
        For i = 0 To m.NumOperatingModes - 1
            With m.OperatingModes(i)
                s &= "|" & Join(New Object() {.Description, .AvgOperatingData, .EstOperatingData, .IsOnPeak, .HoursPerYear}, ",")
                For j = 0 To 11
                    s &= "," & .Profile(j)
                Next
            End With
        Next
        Return s
    End Function

    <Fact>
    Public Sub SaveThenLoadGivesTheSameMeasure()
        StartProgram()
        Dim m As FanSystemMeasure = MakeMeasure()
        Dim i As Integer
        m.FanSystemType = FanSystemMeasure.FanSystemTypes.AXIAL
        m.NumFans = 2
        m.AmbientAirTemp = True
        m.Exhaust = True
        m.HourInputType = FanSystemMeasure.HourInputTypes.DAILY
        m.DataType = FanSystemMeasure.DataTypes.POWER
        m.FullLoadEfficiency = 96.5
        m.MinOperatingSpeed = 40
        m.FanReplacementType(0) = FanProperties.FanReplacementTypes.FAN_AND_MOTOR
        m.DriveReplacementType(0) = FanProperties.DriveReplacementTypes.VSD_AND_RUBBER_CHAIN_DRIVE
        m.ReportMessages = "Checked"
        m.BaselineFans(1) = New FanProperties
        m.BaselineFans(1).Flow = 4000
        m.BaselineFans(1).DriveType = FanProperties.DriveTypes.DIRECT_DRIVE
        m.ProposedFans(0) = CType(m.BaselineFans(0).Clone, FanProperties)
        m.ProposedFans(0).FanType = FanProperties.FanTypes.AXIAL_VANEAXIAL
        m.ProposedFans(0).DriveMotor.Size = 7.5
        m.OperatingModes(1).EstOperatingData = 5800
        m.OperatingModes(1).IsOnPeak = False
        For i = 0 To 11
            m.OperatingDaysPerMonth(i) = 20 + i
            m.OperatingModes(0).Profile(i) = 8 + i / 2
        Next

        m.SaveToDB(5, WorkingDatabase)
        Dim back As New FanSystemMeasure
        back.LoadFromDB(5, WorkingDatabase)

        Assert.Equal(Describe(m), Describe(back))
    End Sub

    <Fact>
    Public Sub FlowDataDampersAgainstVSDSaveInProportionToHours()
        StartProgram()
        Dim m As FanSystemMeasure = MakeMeasure()
        ProposeVSD(m)

        Dim r As CalcResults.CALC_RESULTS2 = m.CalculateResults()

        Assert.True(r.BaselineKW > r.ProposedKW AndAlso r.ProposedKW > 0, r.BaselineKW & " > " & r.ProposedKW)
        Assert.Equal(5000.0, r.BaselineHourMod)
        Assert.Equal(5000.0, r.ProposedHourMod)
        ' Both modes are on peak, so kW is the hour-weighted mean: kWh over the hours.
        Assert.InRange(r.BaselineKWH / 5000 - r.BaselineKW, -0.06, 0.06)
        Assert.Equal(r.BaselineKWH - r.ProposedKWH, r.SavedKWH)

        m.OperatingModes(0).HoursPerYear *= 2
        m.OperatingModes(1).HoursPerYear *= 2
        Dim r2 As CalcResults.CALC_RESULTS2 = m.CalculateResults()
        Assert.InRange(r2.SavedKWH - 2 * r.SavedKWH, -2, 2)
        Assert.Equal(r.SavedKW, r2.SavedKW)
    End Sub

    <Fact>
    Public Sub PowerDataEstimatesTheFlowBeforeTheVSD()
        StartProgram()
        Dim dFlow() As Double = {9000, 6000}
        Dim dKW(1) As Double
        Dim i As Integer
        ' The power that the damper-controlled fan draws at each flow, from FLOW data of one mode.
        For i = 0 To 1
            Dim f As FanSystemMeasure = MakeMeasure()
            ProposeVSD(f)
            f.NumOperatingModes = 1
            f.OperatingModes(0).AvgOperatingData = dFlow(i)
            f.OperatingModes(0).HoursPerYear = 3000
            dKW(i) = f.CalculateResults().BaselineKWH / 3000
        Next
        Dim m As FanSystemMeasure = MakeMeasure()
        ProposeVSD(m)
        m.DataType = FanSystemMeasure.DataTypes.POWER
        m.OperatingModes(0).AvgOperatingData = dKW(0)
        m.OperatingModes(1).AvgOperatingData = dKW(1)

        Dim r As CalcResults.CALC_RESULTS2 = m.CalculateResults()

        ' The measured kW is the baseline, and the flows estimated from it are those that draw it
        ' (within 1 %: the estimate takes the motor at full-load efficiency).
        Assert.Equal(Math.Round((dKW(0) * 3000 + dKW(1) * 2000) / 5000, 1), r.BaselineKW)
        Assert.InRange(m.OperatingModes(0).EstOperatingData, 8910, 9090)
        Assert.InRange(m.OperatingModes(1).EstOperatingData, 5940, 6060)
        ' The VSD then runs at the estimated flows, as with FLOW data of those flows.
        Dim d As FanSystemMeasure = MakeMeasure()
        ProposeVSD(d)
        d.OperatingModes(0).AvgOperatingData = m.OperatingModes(0).EstOperatingData
        d.OperatingModes(1).AvgOperatingData = m.OperatingModes(1).EstOperatingData
        Assert.Equal(d.CalculateResults().ProposedKWH, r.ProposedKWH)
        Assert.True(r.ProposedKW < r.BaselineKW)
    End Sub

    ''' <summary>
    ''' Faults of FanSystemMeasure with POWER data: the flow was estimated on the new fan's curve,
    ''' the measured kW was taken for a flow by the outlet dampers and the on/off hours, and the
    ''' inlet-vane factor scaled the measured kW.
    ''' </summary>
    <Fact>
    Public Sub PowerDataFixedSpeedFansRunAtTheEstimatedFlow()
        StartProgram()
        Dim m As FanSystemMeasure = MakeMeasure()
        m.NumOperatingModes = 1
        SetMode(m.OperatingModes(0), "Day", 9000, 3000)
        m.FanReplacementType(0) = FanProperties.FanReplacementTypes.FAN_ONLY
        m.ProposedFans(0) = CType(m.BaselineFans(0).Clone, FanProperties)
        m.ProposedFans(0).Efficiency = 82
        Dim rFlow As CalcResults.CALC_RESULTS2 = m.CalculateResults()
        Dim dKW As Double = rFlow.BaselineKWH / 3000
        m.DataType = FanSystemMeasure.DataTypes.POWER
        m.OperatingModes(0).AvgOperatingData = dKW

        Dim r As CalcResults.CALC_RESULTS2 = m.CalculateResults()

        ' The existing fan's flow that draws the measured kW, and the new fan on dampers at it.
        Assert.Equal(Math.Round(dKW, 1), r.BaselineKW)
        Assert.InRange(m.OperatingModes(0).EstOperatingData, 8910, 9090)
        Assert.InRange(r.ProposedKW / rFlow.ProposedKW, 0.98, 1.02)

        m.BaselineFans(0).ControlType = FanProperties.ControlTypes.CENTRIFUGAL_INLET_VANES
        m.ProposedFans(0).ControlType = FanProperties.ControlTypes.CENTRIFUGAL_ON_OFF
        r = m.CalculateResults()
        Assert.Equal(Math.Round(dKW, 1), r.BaselineKW)
        ' The on/off fan gives 10,000 cfm, for the estimated flow's share of the hours.
        Assert.InRange(r.ProposedHourMod, Math.Round(3000 * m.OperatingModes(0).EstOperatingData / 10000) - 1, Math.Round(3000 * m.OperatingModes(0).EstOperatingData / 10000) + 1)
    End Sub

    <Fact>
    Public Sub OnOffFanRunsAtTheSystemFlowForPartOfTheHours()
        StartProgram()
        Dim m As FanSystemMeasure = MakeMeasure()
        m.BaselineFans(0).ControlType = FanProperties.ControlTypes.CENTRIFUGAL_ON_OFF
        m.NumOperatingModes = 1
        SetMode(m.OperatingModes(0), "Day", 6000, 4000)
        ProposeVSD(m)

        Dim r As CalcResults.CALC_RESULTS2 = m.CalculateResults()

        ' The fan meets the system curve at its design point, 10,000 cfm, so 6,000 cfm on average
        ' takes 6000 / 10000 of the 4,000 h.
        Assert.Equal(2400.0, r.BaselineHourMod)
        Assert.Equal(4000.0, r.ProposedHourMod)
        Assert.InRange(r.BaselineKWH / 2400 - r.BaselineKW, -0.06, 0.06)
    End Sub

    <Fact>
    Public Sub InletVanesScaleTheFullFlowPower()
        StartProgram()
        Dim dKWH(1) As Double
        Dim i As Integer
        For i = 0 To 1
            Dim m As FanSystemMeasure = MakeMeasure()
            m.BaselineFans(0).ControlType = FanProperties.ControlTypes.CENTRIFUGAL_INLET_VANES
            m.NumOperatingModes = 1
            SetMode(m.OperatingModes(0), "Day", IIf(i = 0, 10000, 5000), 4000)
            ProposeVSD(m)
            dKWH(i) = m.CalculateResults().BaselineKWH
        Next

        ' The fan runs at its full-flow point, scaled by the inlet-vane part-load curve at
        ' 5000 / 10000 of the design flow: 0.44377 against 1.00474 at full flow.
        Assert.InRange(dKWH(1) / dKWH(0), 0.4407, 0.4427)
    End Sub

    <Fact>
    Public Sub FlowAboveTheDesignFlowIsReportedByMode()
        StartProgram()
        Dim m As FanSystemMeasure = MakeMeasure()
        ProposeVSD(m)
        m.OperatingModes(1).Description = "Boost"
        m.OperatingModes(1).AvgOperatingData = 11000

        Dim sErrors As String = m.IsValidFanOperatingFlow()

        Assert.Equal("Boost - Fan flow exceeds system maximum." & vbNewLine, sErrors)
        Assert.True(m.ABORT_FAN_OP_FLOW)
    End Sub

    <Fact>
    Public Sub BEPEfficiencyComesFromTheSpecificSpeedTable()
        StartProgram()
        Dim m As FanSystemMeasure = MakeMeasure()
        Dim fan As FanProperties = m.BaselineFans(0)

        ' 1200 × 10000^0.5 / 4^0.75 = 42,426: a backward-inclined fan near its usual specific speed.
        Assert.InRange(m.GetFanEfficiencyBEP(fan), 78, 81)
        ExecuteParams(WorkingDatabase, "UPDATE FanSystemSpecificSpeedCoefficients SET C0 = 70, C1 = 0.0001, C2 = 0 WHERE FanTypeID = 2")
        Assert.Equal(70 + 0.0001 * 1200 * 100 / 4 ^ 0.75, m.GetFanEfficiencyBEP(fan), 6)
        fan.FanSpeed = 10
        Assert.Equal(0.0, m.GetFanEfficiencyBEP(fan))
    End Sub

    ''' <summary>
    ''' A fault the goal seek had: NaN from a fan type without curve coefficients (all zero) threw
    ''' from Math.Sign, and a power above what the fan can draw gave a flow beyond its free
    ''' delivery, where the cubics mean nothing. A fault of GetKW_VSD: it went on with no flow.
    ''' </summary>
    <Fact>
    Public Sub GoalSeekFindsNoFlowTheFanCannotGive()
        StartProgram()
        Dim gs As New GoalSeek
        Dim dAirfoil() As Double = {0, 1.1475, 0.4383, -0.4272, -0.1586, 0.2889, 0.4252, 1.2828, -0.9969, 0}

        gs.SetEstFanFlowConstants(New Double(9) {}, 4, 10000, 0.8, 50000)
        Assert.Equal("NO ROOT", gs.funGoalSeek(0, 0, 0, False, 10000, 0.000001, False)(0))

        ' The airfoil fan draws at most about 1.04 times its BEP power (non-overloading).
        gs.SetEstFanFlowConstants(dAirfoil, 4, 10000, 0.8, 1.2 * 10000 * 4 / 0.8)
        Assert.NotEqual("OK", gs.funGoalSeek(0, 0, 0, False, 10000, 0.000001, False)(0))
        gs.SetEstFanFlowConstants(dAirfoil, 4, 10000, 0.8, 0.9 * 10000 * 4 / 0.8)
        Assert.InRange(CDbl(gs.funGoalSeek(0, 0, 0, False, 10000, 0.000001, False)(2)), 3000, 9000)

        ' An exhaust system designed for 2.5 times the fan's flow, where the fan has no pressure
        ' left: the VSD finds no flow, and the measure stops with the goal seek's message.
        Dim m As FanSystemMeasure = MakeMeasure()
        ProposeVSD(m)
        m.Exhaust = True
        m.DesignMaxFlow = 25000
        Assert.Equal(0.0, m.CalculateResults().ProposedKWH)
        Assert.True(m.ABORT_GOALSEEK)
    End Sub

    ''' <summary>
    ''' A fault of FanSystemMeasure.GetProposed: a VFD with a rubber chain drive went the fixed-speed
    ''' way, where a variable-speed fan has no flow, and gave 0 kW.
    ''' </summary>
    <Fact>
    Public Sub VSDWithRubberChainDriveIsAVSD()
        StartProgram()
        Dim m As FanSystemMeasure = MakeMeasure()
        ProposeVSD(m)
        Dim dVSD As Double = m.CalculateResults().ProposedKWH
        m.DriveReplacementType(0) = FanProperties.DriveReplacementTypes.VSD_AND_RUBBER_CHAIN_DRIVE
        m.ProposedFans(0).DriveType = FanProperties.DriveTypes.RUBBER_CHAIN

        Dim dBoth As Double = m.CalculateResults().ProposedKWH

        ' 0.98 for the chain against about 0.946 for a 10 hp V-belt.
        Assert.InRange(dBoth / dVSD, 0.96, 0.97)
    End Sub

    <Fact>
    Public Sub Sheet6WithVFDShowsSavingsOnSheet9()
        StartProgram()
        ' The program's start opens a project of its own year.
        iProjectYear = c_SPC_YEAR
        StoreSheetMeasure()
        Dim frm As FanSystem6 = FanSystem6.DefInstance
        Dim res As FanSystem7 = Nothing
        Try
            frm.DoFormDisplay(1, 1, 1, MEASURE_ID)
            frm.cbxVFDReplacement.Checked = True
            ' Typed a key at a time, a decimal point stays in the box.
            For Each c As Char In "96.5"
                frm.txtFullLoadEfficiency.Text &= c
            Next
            Assert.Equal("96.5", frm.txtFullLoadEfficiency.Text)
            frm.txtFullLoadEfficiency.Text = "97"
            frm.txtMinOperatingSpeed.Text = "50"
            Assert.Equal("97.0% (Typical)", frm.lblFullLoadEfficiency.Text)

            Click(frm, "cmdNextPage_Click")

            res = FanSystem7.DefInstance
            Dim r As CalcResults.CALC_RESULTS2 = LoadStored().CalculateResults()
            Assert.True(res.Visible AndAlso Not frm.Visible)
            Assert.True(r.SavedKWH > 0)
            Assert.Equal(Format(r.BaselineKW, "0.0"), res.lblBaseKW.Text)
            Assert.Equal(Format(r.ProposedKW, "0.0"), res.lblPropKW.Text)
            Assert.Equal(Format(r.SavedKW, "0.0"), res.lblSaveKW.Text)
            Assert.Equal(Format(r.BaselineKWH, "#,##0"), res.lblBaseKWh.Text)
            Assert.Equal(Format(r.ProposedKWH, "#,##0"), res.lblPropKWh.Text)
            Assert.Equal(Format(r.SavedKWH, "#,##0"), res.lblSaveKWh.Text)
            Assert.Equal("5,000", res.lblHours.Text)
            Assert.Equal(Format(0.08 * r.SavedKWH, "$#,##0.00"), res.lblIncentive.Text)
            Assert.Contains("$0.08", res.lblIncentiveDesc.Text)
            Assert.Equal(FanProperties.ControlTypes.CENTRIFUGAL_VARIABLE_SPEED_DRIVE, LoadStored().ProposedFans(0).ControlType)
            ' The payback: the cost less the incentive over the yearly savings at $0.15/kWh.
            Assert.True(res.lblPaybackCalc.Visible)
            Assert.Equal(Format((3000 - 0.08 * r.SavedKWH) / (0.15 * r.SavedKWH), "0.0 years"), res.lblPaybackCalc.Text)
        Finally
            GlobalVars.iProjectYear = 0
            CloseSheets(res, frm)
        End Try
    End Sub

    <Fact>
    Public Sub Sheet6WithFanTickedOpensProposedFan1()
        StartProgram()
        StoreSheetMeasure()
        Dim frm As FanSystem6 = FanSystem6.DefInstance
        Dim fan2 As FanSystem2 = Nothing
        Try
            frm.DoFormDisplay(1, 1, 1, MEASURE_ID)
            frm.cbxFanReplacement.Checked = True

            Click(frm, "cmdNextPage_Click")

            For Each f As Form In Application.OpenForms
                If TypeOf f Is FanSystem2 Then fan2 = CType(f, FanSystem2)
            Next
            Assert.NotNull(fan2)
            Assert.True(fan2.Visible AndAlso Not frm.Visible)
            Assert.False(fan2.IsExisting)
            Assert.Equal(1, fan2.FanNum)
            Assert.Equal("Proposed Fan #1", fan2.lblEquipDescp.Text)
            Assert.Equal("Sheet 7", fan2.lblSheetID.Text)
            ' The proposed fan starts as a copy of the existing one.
            Assert.Equal("10,000", fan2.txtFlow.Text)
            Assert.Equal("Centrifugal - Backward Inclined", fan2.cboFanType.Text)
            Assert.Equal("Centrifugal - Outlet Dampers", fan2.cboControlType.Text)
            Assert.Equal("91.7", fan2.txtMotorEfficiency.Text)
        Finally
            CloseSheets(fan2, frm)
        End Try
    End Sub

    <Fact>
    Public Sub FanDetailsNextSavesTheFanAndShowsSavings()
        StartProgram()
        Dim m As FanSystemMeasure = MakeMeasure()
        m.FanReplacementType(0) = FanProperties.FanReplacementTypes.FAN_ONLY
        m.ProposedFans(0) = CType(m.BaselineFans(0).Clone, FanProperties)
        StoreMeasure(m)
        Dim fan2 As New FanSystem2
        Dim res As FanSystem7 = Nothing
        Try
            fan2.IsExisting = False
            fan2.FanNum = 1
            fan2.DoFormDisplay(1, 1, 1, MEASURE_ID)
            fan2.txtEfficiency.Text = "82"
            fan2.cboFanType.SelectedIndex = 0

            Click(fan2, "cmdNextPage_Click")

            Dim fan As FanProperties = LoadStored().ProposedFans(0)
            Assert.Equal(82.0, fan.Efficiency)
            Assert.Equal(FanProperties.FanTypes.CENTRIFUGAL_AIRFOIL, fan.FanType)
            Assert.Equal(75.0, LoadStored().BaselineFans(0).Efficiency)
            res = FanSystem7.DefInstance
            Assert.True(res.Visible AndAlso Not fan2.Visible)
            Assert.Equal(Format(LoadStored().CalculateResults().SavedKWH, "#,##0"), res.lblSaveKWh.Text)
        Finally
            CloseSheets(res, fan2)
        End Try
    End Sub

    <Fact>
    Public Sub FinishOnSheet9EndsTheMeasure()
        StartProgram()
        Dim m As FanSystemMeasure = MakeMeasure()
        ProposeVSD(m)
        StoreMeasure(m)
        Dim res As FanSystem7 = FanSystem7.DefInstance

        res.DoFormDisplay(1, 1, 1, MEASURE_ID)
        Click(res, "cmdOK_Click")

        Assert.Equal(1, LookupIntegerField("Complete", "Measure", "ID=" & MEASURE_ID, 0, WorkingDatabase))
        Assert.True(LookupFloatField("SavedKWh", "Measure", "ID=" & MEASURE_ID, 0, WorkingDatabase) > 0)
        Assert.True(res.IsDisposed)
    End Sub

    <Fact>
    Public Sub SaveOnSheet6PutsTheMeasureIntoTheFinalDatabase()
        StartProgram()
        StoreSheetMeasure()
        Dim frm As FanSystem6 = FanSystem6.DefInstance
        Try
            frm.DoFormDisplay(1, 1, 1, MEASURE_ID)
            frm.cbxVFDReplacement.Checked = True
            frm.txtFullLoadEfficiency.Text = "97"
            frm.txtMinOperatingSpeed.Text = "50"

            Click(frm, "cmdSave_Click")

            Dim back As New FanSystemMeasure
            back.LoadFromDB(MEASURE_ID, FinalDatabase)
            Assert.Equal(Describe(LoadStored()), Describe(back))
            Assert.Equal(FanProperties.DriveReplacementTypes.VSD, back.DriveReplacementType(0))
            Assert.Equal(97.0, back.FullLoadEfficiency)
            Assert.Equal("Supply fan VFD", LookupStringField("Name", "Measure", "ID=" & MEASURE_ID, "", FinalDatabase))
        Finally
            CloseSheets(frm)
        End Try
    End Sub

End Class
