''' <summary>
''' The drip-irrigation measure as a sheet would call it: the site and crops saved to the working
''' database as measure 1, then CalcSavings.
''' </summary>
Public Class DripIrrigationTests

    ''' <summary>
    ''' A 200 ft well in ETo zone 12 pumping 500 gpm through 1000 ft of 6 in pipe (19.2 ft friction)
    ''' at 12 psi and 65 percent overall efficiency.
    ''' </summary>
    Private Function NewSite() As DripIrrigationData
        Dim site As New DripIrrigationData

        With site
            .Manufacturer = "Acme"
            .Model = "T-100"
            .DripTapeName = "Tape 8 mil"
            .ETZone = 12
            .WellDepth = 200
            .PumpLift = 20
            .DistanceWellPump = 1000
            .Flow = 500
            .PipeDiameter = 6
            .PressureHead = 12
            .OverallPumpEff = 65
        End With
        NewSite = site
    End Function

    ''' <summary>
    ''' A crop of soil type 2 with one existing and one proposed method for all its phases.
    ''' </summary>
    Private Function NewCrop(ByVal iType As Short, ByVal iCrop As Short, ByVal dblArea As Double, ByVal dPlant As Date, ByVal dHarvest As Date, ByVal iExMethod As Short, ByVal iPrMethod As Short) As DripIrrigationMeasure.CropInfo
        Dim crop As DripIrrigationMeasure.CropInfo

        With crop
            .CropType = iType
            .CropName = iCrop
            .CropArea = dblArea
            .PlantingDate = dPlant
            .HarvestDate = dHarvest
            .SoilType = 2
            .ExABMethod = iExMethod
            .ExBCMethod = iExMethod
            .ExCDMethod = iExMethod
            .ExDEMethod = iExMethod
            .PrABMethod = iPrMethod
            .PrBCMethod = iPrMethod
            .PrCDMethod = iPrMethod
            .PrDEMethod = iPrMethod
        End With
        NewCrop = crop
    End Function

    ''' <summary>
    ''' 40 acres of tomatoes (row crop 1) over their 155-day season, furrow (3) to drip (2).
    ''' </summary>
    Private Function Tomatoes() As DripIrrigationMeasure.CropInfo
        Tomatoes = NewCrop(DripIrrigationMeasure.CropTypes.FIELD_ROW, 1, 40, #4/1/2011#, #9/3/2011#, 3, 2)
    End Function

    ''' <summary>
    ''' 60 acres of almonds (tree crop 4) over their 270-day season, sprinkler (1) to drip (2).
    ''' </summary>
    Private Function Almonds() As DripIrrigationMeasure.CropInfo
        Almonds = NewCrop(DripIrrigationMeasure.CropTypes.TREE_VINE, 4, 60, #3/1/2011#, #11/26/2011#, 1, 2)
    End Function

    ''' <summary>
    ''' Saves the site and the crops, as items 1 on, as measure 1 and returns its results.
    ''' </summary>
    Private Function CalcMeasure(ByVal site As DripIrrigationData, ByVal ParamArray crops() As DripIrrigationMeasure.CropInfo) As CALC_RESULTS
        Dim meas As New DripIrrigationMeasure
        Dim cropData As New DripIrrigationMeasure.CropMeasure
        Dim i As Short

        meas.Site = site
        meas.SaveDripMeasureInfo(1, WorkingDatabase)
        cropData.Initialize()
        For i = 1 To crops.Length
            cropData.LineItems(i) = crops(i - 1)
        Next
        meas.SaveCropDetailInfo(1, cropData)
        meas.CalcSavings(1)
        CalcMeasure = meas.Results
    End Function

    <Fact>
    Public Sub SiteRoundTripsAndZeroEfficiencyReadsAs72()
        StartProgram()
        Dim site As DripIrrigationData = NewSite()
        Dim meas As New DripIrrigationMeasure
        Dim back As New DripIrrigationMeasure

        meas.Site = site
        meas.SaveDripMeasureInfo(1, WorkingDatabase)
        back.LoadDripMeasureInfo(1, WorkingDatabase)
        With back.Site
            Assert.Equal("Acme", .Manufacturer)
            Assert.Equal("T-100", .Model)
            Assert.Equal("Tape 8 mil", .DripTapeName)
            Assert.Equal(12S, .ETZone)
            Assert.Equal(200.0, .WellDepth)
            Assert.Equal(20.0, .PumpLift)
            Assert.Equal(1000.0, .DistanceWellPump)
            Assert.Equal(500.0, .Flow)
            Assert.Equal(6.0, .PipeDiameter)
            Assert.Equal(12.0, .PressureHead)
            Assert.Equal(65.0, .OverallPumpEff)
        End With

        ' Saved again over the same row.
        site.OverallPumpEff = 0
        meas.SaveDripMeasureInfo(1, WorkingDatabase)
        back.LoadDripMeasureInfo(1, WorkingDatabase)
        Assert.Equal(72.0, back.Site.OverallPumpEff)
        Assert.Equal(1, LookupIntegerField("COUNT(*)", "DripIrrigationMeasure", "ID=1", 0, Nothing))
    End Sub

    <Fact>
    Public Sub CropsRoundTripAndSavingAgainReplacesThem()
        StartProgram()
        Dim meas As New DripIrrigationMeasure
        Dim cropData As New DripIrrigationMeasure.CropMeasure
        Dim back As New DripIrrigationMeasure.CropMeasure

        cropData.Initialize()
        cropData.LineItems(1) = Tomatoes()
        cropData.LineItems(2) = Almonds()
        cropData.LineItems(2).SoilType = 4
        cropData.LineItems(2).PrDEMethod = 3
        meas.SaveCropDetailInfo(1, cropData)
        meas.LoadCropDetailInfo(1, back)
        Assert.Equal(cropData.LineItems(1), back.LineItems(1))
        Assert.Equal(cropData.LineItems(2), back.LineItems(2))
        Assert.Equal(0S, back.LineItems(3).CropType)

        cropData.LineItems(1).CropArea = 12.5
        meas.SaveCropDetailInfo(1, cropData)
        meas.LoadCropDetailInfo(1, back)
        Assert.Equal(12.5, back.LineItems(1).CropArea)
        Assert.Equal(20, LookupIntegerField("COUNT(*)", "DripIrrigationDetail", "ID=1", 0, Nothing))
    End Sub

    <Fact>
    Public Sub LessEfficientExistingMethodsUseMoreKWhThanDrip()
        StartProgram()
        Dim res As CALC_RESULTS = CalcMeasure(NewSite(), Tomatoes(), Almonds())

        Assert.True(res.dProposedKWH > 0)
        Assert.True(res.dBaselineKWH > res.dProposedKWH)
        Assert.Equal(0.0, res.dBaselineKW)
        Assert.Equal(0.0, res.dProposedKW)
    End Sub

    <Fact>
    Public Sub KWhFollowWellDepthFlowAreaAndZone()
        StartProgram()
        Dim site As DripIrrigationData = NewSite()
        Dim crop As DripIrrigationMeasure.CropInfo = Tomatoes()
        Dim resBase As CALC_RESULTS = CalcMeasure(site, crop)
        Dim res As CALC_RESULTS

        site.WellDepth = 300
        res = CalcMeasure(site, crop)
        Assert.True(res.dBaselineKWH > resBase.dBaselineKWH AndAlso res.dProposedKWH > resBase.dProposedKWH)

        site = NewSite()
        site.Flow = 800
        res = CalcMeasure(site, crop)
        Assert.True(res.dBaselineKWH > resBase.dBaselineKWH AndAlso res.dProposedKWH > resBase.dProposedKWH)

        ' Twice the area pumps twice the water; each result is rounded to whole kWh.
        crop.CropArea = 80
        res = CalcMeasure(NewSite(), crop)
        Assert.Equal(2 * resBase.dBaselineKWH, res.dBaselineKWH, 1.0)
        Assert.Equal(2 * resBase.dProposedKWH, res.dProposedKWH, 1.0)

        ' Zone 18, the Imperial Valley, has more ETo and less rain than zone 12.
        site = NewSite()
        site.ETZone = 18
        res = CalcMeasure(site, Tomatoes())
        Assert.True(res.dBaselineKWH > resBase.dBaselineKWH AndAlso res.dProposedKWH > resBase.dProposedKWH)
    End Sub

    <Fact>
    Public Sub FirstItemWithoutCropTypeOrNameEndsTheList()
        StartProgram()
        Dim resAlone As CALC_RESULTS = CalcMeasure(NewSite(), Tomatoes())
        Dim crop As DripIrrigationMeasure.CropInfo = Almonds()
        Dim res As CALC_RESULTS

        crop.CropType = 0
        res = CalcMeasure(NewSite(), Tomatoes(), crop, Almonds())
        Assert.Equal(resAlone.dBaselineKWH, res.dBaselineKWH)
        Assert.Equal(resAlone.dProposedKWH, res.dProposedKWH)

        crop = Almonds()
        crop.CropName = 0
        res = CalcMeasure(NewSite(), Tomatoes(), crop, Almonds())
        Assert.Equal(resAlone.dBaselineKWH, res.dBaselineKWH)
        Assert.Equal(resAlone.dProposedKWH, res.dProposedKWH)
    End Sub

    <Fact>
    Public Sub HeavierSoilRunsOffMoreRainAndNeedsMoreWater()
        StartProgram()
        Dim crop As DripIrrigationMeasure.CropInfo = Tomatoes()
        Dim dblLast As Double = 0
        Dim res As CALC_RESULTS
        Dim iSoil As Short

        For iSoil = 1 To 4
            crop.SoilType = iSoil
            res = CalcMeasure(NewSite(), crop)
            Assert.True(res.dBaselineKWH > dblLast, "soil type " & iSoil)
            dblLast = res.dBaselineKWH
        Next
    End Sub

    ''' <summary>
    ''' A fault of Month2Days: February had 30 days, so its 28 days took in 28/30 of an inch more
    ''' of rain, where March takes in all of it.
    ''' </summary>
    <Fact>
    Public Sub AMonthsRainCountsWholeInFebruaryAsInMarch()
        StartProgram()
        Dim crop As DripIrrigationMeasure.CropInfo = NewCrop(DripIrrigationMeasure.CropTypes.FIELD_ROW, 1, 40, #1/1/2011#, #11/26/2011#, 3, 2)
        Dim dblBase As Double = CalcMeasure(NewSite(), crop).dBaselineKWH
        Dim dblFeb As Double
        Dim dblMar As Double

        ExecuteParams(WorkingDatabase, "UPDATE DripEToReferenceRainfallDef SET February = February + 1 WHERE EToID = 4 AND ZoneID = 12")
        dblFeb = CalcMeasure(NewSite(), crop).dBaselineKWH
        ExecuteParams(WorkingDatabase, "UPDATE DripEToReferenceRainfallDef SET February = February - 1, March = March + 1 WHERE EToID = 4 AND ZoneID = 12")
        dblMar = CalcMeasure(NewSite(), crop).dBaselineKWH

        Assert.True(dblBase - dblMar > 100)
        Assert.Equal(dblBase - dblMar, dblBase - dblFeb, 2.0)
    End Sub

    ''' <summary>
    ''' Sprinkler (1) adds 42.7 ft whatever the site's pressure, drip (2) the site's pressure and
    ''' furrow (3) nothing; with equal heads the kWh differ only by the methods' efficiencies.
    ''' </summary>
    <Fact>
    Public Sub OnlySprinklerAndDripAddPressureHead()
        StartProgram()
        Dim site As DripIrrigationData = NewSite()
        Dim crop As DripIrrigationMeasure.CropInfo = NewCrop(DripIrrigationMeasure.CropTypes.FIELD_ROW, 1, 40, #4/1/2011#, #9/3/2011#, 1, 2)
        Dim resEqual As CALC_RESULTS
        Dim res As CALC_RESULTS

        site.PressureHead = 42.7 * 0.4335
        resEqual = CalcMeasure(site, crop)
        Assert.Equal(0.9 / 0.75, resEqual.dBaselineKWH / resEqual.dProposedKWH, 3)

        site.PressureHead = 30
        res = CalcMeasure(site, crop)
        Assert.Equal(resEqual.dBaselineKWH, res.dBaselineKWH)
        Assert.True(res.dProposedKWH > resEqual.dProposedKWH)

        site.PressureHead = 0
        res = CalcMeasure(site, Tomatoes())
        Assert.Equal(0.9 / 0.65, res.dBaselineKWH / res.dProposedKWH, 3)
    End Sub

End Class
