Imports SPC2011.RCDoorsMeasure

''' <summary>
''' The rapid-closing-door measure: its storage, its monthly figures, and its sheets RCDoors1 and
''' RCDoors4a from the start.
''' </summary>
Public Class RCDoorsTests

    Private Const MEAS_ID As Short = 5
    Private Const SITE_ID As Short = 1

    ''' <summary>
    ''' An 8 ft × 10 ft door of a freezer at -10 °F, 80 % RH, that opens to a dock at 90 °F, 50 %
    ''' RH, 20 times an hour for 16 hours a day, 6 days a week, each time for dOpenTime seconds.
    ''' </summary>
    Private Function FreezerDoor(ByVal dOpenTime As Double) As DoorDefinition
        Dim door As New DoorDefinition
        Dim i As Integer

        door.OpensToConditionedSpace = True
        door.Width = 8
        door.Height = 10
        door.GapArea = 0.1
        door.UFactor = 0.04
        door.InsideTemp = -10
        door.InsideRH = 80
        door.HeaterWatts = 400
        door.HeaterFraction = 0.5
        door.KWPerTon = 1.8
        door.Operation.HoursPerDay = 16
        door.Operation.DaysPerWeek = 6
        door.Operation.OpeningsPerHour = 20
        door.Operation.OpenTime = dOpenTime
        For i = 0 To 11
            door.Operation.OutsideTemp(i) = 90
            door.Operation.OutsideHumid(i) = 50
        Next
        Return door
    End Function

    Private Sub CopyDoor(ByVal src As DoorDefinition, ByVal dest As DoorDefinition)
        Dim i As Integer

        dest.OpensToConditionedSpace = src.OpensToConditionedSpace
        dest.Width = src.Width
        dest.Height = src.Height
        dest.GapArea = src.GapArea
        dest.UFactor = src.UFactor
        dest.OpenUFactor = src.OpenUFactor
        dest.InsideTemp = src.InsideTemp
        dest.InsideRH = src.InsideRH
        dest.HeaterWatts = src.HeaterWatts
        dest.HeaterFraction = src.HeaterFraction
        dest.KWPerTon = src.KWPerTon
        dest.Operation.HoursPerDay = src.Operation.HoursPerDay
        dest.Operation.DaysPerWeek = src.Operation.DaysPerWeek
        dest.Operation.OpeningsPerHour = src.Operation.OpeningsPerHour
        dest.Operation.OpenTime = src.Operation.OpenTime
        For i = 0 To 11
            dest.Operation.OutsideTemp(i) = src.Operation.OutsideTemp(i)
            dest.Operation.OutsideHumid(i) = src.Operation.OutsideHumid(i)
        Next
    End Sub

    ''' <summary>
    ''' A measure of one door type, the freezer door at 30 s replaced by a rapid door at 5 s, in
    ''' the working database with its site and Measure row.
    ''' </summary>
    Private Function StoreMeasure() As RapidCloseDoorMeasure
        Dim meas As New RapidCloseDoorMeasure

        ExecuteParams(WorkingDatabase, "INSERT INTO Site (ID, Name) VALUES (?, ?)", SITE_ID, "Cold Store")
        ExecuteParams(WorkingDatabase, "INSERT INTO Measure (ID, SiteID, Name, MeasureType) VALUES (?, ?, ?, ?)", MEAS_ID, SITE_ID, "Dock doors", 30)
        meas.Location = 3
        CopyDoor(FreezerDoor(30), meas.DoorTypes(0).ExistingDoor)
        CopyDoor(FreezerDoor(5), meas.DoorTypes(0).ProposedDoor)
        meas.DoorTypes(0).ProposedDoor.UFactor = 0.3
        meas.DoorTypes(0).ProposedDoor.GapArea = 0.4
        meas.SaveToDB(MEAS_ID, WorkingDatabase)
        Return meas
    End Function

    Private Function AnnualKWh(ByVal door As DoorDefinition) As Double
        Dim dSum As Double
        Dim i As Integer

        For i = 0 To 11
            dSum = dSum + door.UsageKWh(i)
        Next
        Return dSum
    End Function

    <Fact>
    Public Sub MeasureSavedThenLoadedIsTheSame()
        StartProgram()
        Dim meas As New RapidCloseDoorMeasure
        meas.Location = 4
        meas.NumDoorTypes = 2
        CopyDoor(FreezerDoor(30), meas.DoorTypes(0).ExistingDoor)
        CopyDoor(FreezerDoor(5), meas.DoorTypes(0).ProposedDoor)
        meas.DoorTypes(0).ProposedDoor.OpenUFactor = 0.2
        meas.DoorTypes(0).ProposedDoor.Operation.OutsideTemp(7) = 95
        CopyDoor(FreezerDoor(40), meas.DoorTypes(1).ExistingDoor)
        CopyDoor(FreezerDoor(8), meas.DoorTypes(1).ProposedDoor)
        meas.DoorTypes(1).ExistingDoor.OpensToConditionedSpace = False
        meas.DoorTypes(1).ProposedDoor.OpensToConditionedSpace = False
        meas.DoorTypes(1).ProposedDoor.InsideTemp = 35
        meas.SaveToDB(MEAS_ID, WorkingDatabase)

        Dim back As New RapidCloseDoorMeasure
        back.LoadFromDB(MEAS_ID, WorkingDatabase)

        Assert.Equal(4, back.Location)
        Assert.Equal(2, back.NumDoorTypes)
        For iDoor As Integer = 0 To 1
            Assert.Equal(meas.DoorTypes(iDoor).ExistingDoor.OpensToConditionedSpace, back.DoorTypes(iDoor).ExistingDoor.OpensToConditionedSpace)
            For i As Integer = 0 To 11
                Assert.Equal(meas.DoorTypes(iDoor).ExistingDoor.UsageKWh(i), back.DoorTypes(iDoor).ExistingDoor.UsageKWh(i))
                Assert.Equal(meas.DoorTypes(iDoor).ProposedDoor.UsageKWh(i), back.DoorTypes(iDoor).ProposedDoor.UsageKWh(i))
            Next
        Next
    End Sub

    <Fact>
    Public Sub DoorOpenLongerGainsMoreEveryMonth()
        Dim existing As DoorDefinition = FreezerDoor(30)
        Dim rapid As DoorDefinition = FreezerDoor(5)

        For i As Integer = 0 To 11
            Assert.True(existing.OpenDoorHeatGain(i) > rapid.OpenDoorHeatGain(i))
            Assert.True(existing.TonHours(i) > rapid.TonHours(i))
            Assert.True(existing.UsageKWh(i) > rapid.UsageKWh(i))
        Next
    End Sub

    ''' <summary>
    ''' Location 3 is Sacramento, in zone 2 (WeatherZone.ZoneID), whose monthly means are below.
    ''' </summary>
    <Fact>
    Public Sub DoorToOutsideTakesTheZoneWeather()
        Dim dTemps() As Double = {46.3, 51.2, 55.2, 59.4, 65.9, 71.4, 75.4, 74.8, 71.7, 64.4, 53.6, 46.2}
        Dim dRHs() As Double = {82, 76, 70, 62, 57, 53, 51, 52, 53, 59, 72, 81}
        StartProgram()
        Dim meas As New RapidCloseDoorMeasure
        meas.Location = 3
        CopyDoor(FreezerDoor(30), meas.DoorTypes(0).ExistingDoor)
        meas.DoorTypes(0).ExistingDoor.OpensToConditionedSpace = False
        meas.SaveToDB(MEAS_ID, WorkingDatabase)

        Dim back As New RapidCloseDoorMeasure
        back.LoadFromDB(MEAS_ID, WorkingDatabase)
        Dim twin As DoorDefinition = FreezerDoor(30)
        For i As Integer = 0 To 11
            twin.Operation.OutsideTemp(i) = dTemps(i)
            twin.Operation.OutsideHumid(i) = dRHs(i)
        Next

        For i As Integer = 0 To 11
            Assert.Equal(dTemps(i), back.OutsideTemp(i))
            Assert.Equal(dRHs(i), back.AverageHumid(i))
            Assert.Equal(twin.UsageKWh(i), back.DoorTypes(0).ExistingDoor.UsageKWh(i))
        Next
    End Sub

    ''' <summary>
    ''' Gosney and Olama's full equation for the freezer door, 795.6 A (hi - hr) ρr (1 - ρi/ρr)^0.5
    ''' (g H)^0.5 Fm, with hi = 38.28 and hr = -2.01 Btu/lb, ρi = 0.07152 and ρr = 0.08819 lb/ft³,
    ''' Fm = 0.9481, gives 1.6725E6 Btu/h; the sensible part, 24.67 of the 40.29 Btu/lb, is 0.612.
    ''' The load grows as H^1.5.
    ''' </summary>
    <Fact>
    Public Sub DoorwayLoadFollowsGosneyOlama()
        Dim door As DoorDefinition = FreezerDoor(30)
        Dim tall As DoorDefinition = FreezerDoor(30)
        tall.Height = 20

        Assert.Equal(0.612, door.SensibleHeatRatio(0), 3)
        Assert.InRange(door.InfiltrationLoad(0), 1672500 * 0.995, 1672500 * 1.005)
        Assert.Equal(2 ^ 1.5, tall.InfiltrationLoad(0) / door.InfiltrationLoad(0), 6)
    End Sub

    ''' <summary>
    ''' Df is 0.8 across more than 11 K (the freezer) and 1.1 across less (a 35 °F cooler that
    ''' opens to a 45 °F anteroom).
    ''' </summary>
    <Fact>
    Public Sub DoorwayFlowFactorDependsOnTheTemperatureDifference()
        Dim freezer As DoorDefinition = FreezerDoor(30)
        Dim cooler As DoorDefinition = FreezerDoor(30)
        cooler.InsideTemp = 35
        For i As Integer = 0 To 11
            cooler.Operation.OutsideTemp(i) = 45
        Next

        Assert.Equal(0.8, freezer.OpenTimeFactor2(0))
        Assert.Equal(1.1, cooler.OpenTimeFactor2(0))
        Assert.Equal(cooler.InfiltrationLoad(0) * (1 / 6) * 1.1 * cooler.Operation.OperatingHours(0), cooler.OpenDoorHeatGain(0), 6)
    End Sub

    ''' <summary>
    ''' 20 openings of 30 s keep the door open 1/6 of an hour; 200 would exceed the hour, so the
    ''' door stands open all the time and its gaps pass nothing while operating.
    ''' </summary>
    <Fact>
    Public Sub OpenTimeFactorIsTheOpenPartOfTheHourAtMostAll()
        Dim door As DoorDefinition = FreezerDoor(30)
        Dim busy As DoorDefinition = FreezerDoor(30)
        busy.Operation.OpeningsPerHour = 200

        Assert.Equal(1 / 6, door.OpenTimeFactor1(0), 12)
        Assert.Equal(1.0, busy.OpenTimeFactor1(0))
        Assert.Equal(0.0, busy.LossThruGaps(0, True))
        Assert.True(busy.LossThruGaps(0, False) > 0)
    End Sub

    ''' <summary>
    ''' A cooler at 35 °F beside a 30 °F space gains nothing through its door; only the heaters'
    ''' heat in the room is left for the refrigeration.
    ''' </summary>
    <Fact>
    Public Sub NoDoorLoadWhenTheFarSideIsNotWarmer()
        Dim door As DoorDefinition = FreezerDoor(30)
        door.InsideTemp = 35
        For i As Integer = 0 To 11
            door.Operation.OutsideTemp(i) = 30
        Next

        Assert.Equal(0.0, door.OpenDoorHeatGain(0))
        Assert.Equal(0.0, door.LossesDuringOpHours(0))
        Assert.Equal(0.0, door.LossesDuringNonOpHours(0))
        Assert.Equal(door.HeaterCoolingLoad(0, True) / 12000, door.TonHours(0), 9)
    End Sub

    ''' <summary>
    ''' 1 kW of heaters for January's 744 hours is 744 kWh, 2,538,632 Btu; a quarter of it reaches
    ''' the room.
    ''' </summary>
    <Fact>
    Public Sub HeatersRunAllMonthAndPartlyLoadTheRoom()
        Dim door As DoorDefinition = FreezerDoor(30)
        door.Width = 0
        door.Height = 0
        door.GapArea = 0
        door.HeaterWatts = 1000
        door.HeaterFraction = 0.25

        Assert.Equal(2538632.16, door.HeaterCoolingLoad(0, False), 2)
        Assert.Equal(2538632.16 / 4, door.HeaterCoolingLoad(0, True), 2)
        Assert.Equal(744 + 2538632.16 / 4 / 12000 * 1.8, door.UsageKWh(0), 6)
    End Sub

    <Fact>
    Public Sub RCDoors4aShowsBothDoorsMonthByMonth()
        StartProgram()
        Dim meas As RapidCloseDoorMeasure = StoreMeasure()

        RCDoors1.DefInstance.DoFormDisplay(0, 0, SITE_ID, MEAS_ID)
        Click(RCDoors1.DefInstance, "cmdNextPage_Click")
        Dim frm As RCDoors4a = RCDoors4a.DefInstance
        Dim tbl As System.Data.DataTable = frm.DataGrid1.DataSource

        Assert.False(RCDoors1.DefInstance.Visible)
        Assert.True(frm.Visible)
        Assert.Equal("Dock doors", frm.lblMeasureName.Text)
        Assert.Equal(24, tbl.Rows.Count)
        For i As Integer = 0 To 11
            Assert.Equal(meas.DoorTypes(0).ExistingDoor.OpenDoorHeatGain(i), tbl.Rows(i)("OPEN_HEAT_GAIN"))
            Assert.Equal(meas.DoorTypes(0).ExistingDoor.UsageKWh(i), tbl.Rows(i)("KWH"))
            Assert.Equal(meas.DoorTypes(0).ProposedDoor.TonHours(i), tbl.Rows(12 + i)("TON_HRS"))
            Assert.Equal(meas.DoorTypes(0).ProposedDoor.UsageKWh(i), tbl.Rows(12 + i)("KWH"))
            Assert.Equal(90.0, tbl.Rows(12 + i)("OUTSIDE_TEMP"))
        Next
        FormStack.GotoMainPage(frm)
    End Sub

    <Fact>
    Public Sub NextOnRCDoors4aReturnsToTheSavings()
        StartProgram()
        Dim meas As RapidCloseDoorMeasure = StoreMeasure()
        Dim dSaved As Double = AnnualKWh(meas.DoorTypes(0).ExistingDoor) - AnnualKWh(meas.DoorTypes(0).ProposedDoor)

        RCDoors1.DefInstance.DoFormDisplay(0, 0, SITE_ID, MEAS_ID)
        Click(RCDoors1.DefInstance, "cmdNextPage_Click")
        Dim frm As RCDoors4a = RCDoors4a.DefInstance
        Click(frm, "cmdNextPage_Click")

        Assert.True(frm.IsDisposed)
        Assert.True(RCDoors1.DefInstance.Visible)
        Assert.True(dSaved > 0)
        Assert.Equal(Format(dSaved, "#,##0"), RCDoors1.DefInstance.lblSavedKWh.Text)
        RCDoors1.DefInstance.Close()
    End Sub

    <Fact>
    Public Sub SaveCopiesTheMeasureIntoTheFinalDatabase()
        StartProgram()
        Dim meas As RapidCloseDoorMeasure = StoreMeasure()

        RCDoors1.DefInstance.DoFormDisplay(0, 0, SITE_ID, MEAS_ID)
        Click(RCDoors1.DefInstance, "cmdSave_Click")
        Dim saved As New RapidCloseDoorMeasure
        saved.LoadFromDB(MEAS_ID, FinalDatabase)

        Assert.Equal(2, LookupIntegerField("COUNT(*)", "RCDoorsDoorType", "ID=" & MEAS_ID, 0, FinalDatabase))
        Assert.Equal(AnnualKWh(meas.DoorTypes(0).ProposedDoor), AnnualKWh(saved.DoorTypes(0).ProposedDoor))
        Assert.Equal("Dock doors", LookupStringField("Name", "Measure", "ID=" & MEAS_ID, "", FinalDatabase))
        RCDoors1.DefInstance.Close()
    End Sub

End Class
