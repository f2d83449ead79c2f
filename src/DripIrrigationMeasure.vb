' Computes seasonal pumping energy for drip-irrigated crops under an existing and a proposed
' irrigation method, and writes the baseline and proposed kWh into Results. CalcSavings loads the
' site's well and pipe data and up to 20 crop line items from the database. It then walks each
' crop's growth phases day by day. CalcAFofWaterPump turns crop water demand minus effective rain
' into acre-feet pumped, and CalcPumpKWHperAF turns total dynamic head into kWh per acre-foot. The
' helpers share state through private fields rather than parameters: iCurItem picks the crop,
' Phase2Method sets the phase's method codes, GetDaysPerPhase loads the crop's season fractions
' and coefficients, and dCurDate is a day cursor carried across phases, so these must be set
' before the code that reads them runs.
Option Explicit On

Imports ADODB

<Serializable()> _
Public Class DripIrrigationMeasure

    ''' <summary>
    ''' Read from each line item's CropType; CalcSavings skips items whose type is 0.
    ''' </summary>
    Enum CropTypes
        FIELD_ROW = 1
        TREE_VINE = 2
    End Enum

    ''' <summary>
    ''' Growth phases in season order; GetDaysPerPhase splits the planting-to-harvest span among
    ''' them and CalcEtoGrowthCoefPhase gives each its crop coefficient.
    ''' </summary>
    Enum GrowthPhases
        AB = 1
        BC = 2
        CD = 3
        DE = 4
    End Enum

    ''' <summary>
    ''' Each value is an EToID row of the DripEToReferenceRainfallDef table, whose columns are named
    ''' by month; the code reads the daily ETo row, the rainfall row and one of the four slope
    ''' runoff rows.
    ''' </summary>
    Enum RainfallReferenceTypes
        ETo_IN_PER_DAY = 1
        ETo_IN_PER_MONTH = 2
        ETo_DAYS_PER_MONTH = 3
        ETo_IN_RAINFALL = 4
        SLOPE_A_RUNOFF = 5
        SLOPE_B_RUNOFF = 6
        SLOPE_C_RUNOFF = 7
        SLOPE_D_RUNOFF = 8
    End Enum

    ''' <summary>
    ''' One crop line item. The Ex and Pr fields hold DripIrrigationMethod IDs for the existing and
    ''' proposed setups in each of the four phases, and SoilType (1 to 4) picks the runoff row in
    ''' CalcPPTeff.
    ''' </summary>
    Structure CropInfo
        Dim CropType As Short
        Dim CropName As Short
        Dim CropArea As Double
        Dim PlantingDate As Date
        Dim HarvestDate As Date
        Dim SoilType As Short
        Dim ExABMethod As Short
        Dim ExBCMethod As Short
        Dim ExCDMethod As Short
        Dim ExDEMethod As Short
        Dim PrABMethod As Short
        Dim PrBCMethod As Short
        Dim PrCDMethod As Short
        Dim PrDEMethod As Short
    End Structure

    Structure CropMeasure
        ''' <summary>
        ''' VBFixedArray(20) gives indices 0 to 20; the save and calculation loops use 1 to 20, so
        ''' slot 0 is not saved or counted.
        ''' </summary>
        <VBFixedArray(20)> Dim LineItems() As CropInfo

        ''' <summary>
        ''' A structure's array field starts as Nothing, so this must run before LineItems is
        ''' touched; calling it again discards every loaded item.
        ''' </summary>
        Sub Initialize()
            ReDim LineItems(20)
        End Sub
    End Structure

    ''' <summary>
    ''' Well, pump and pipe figures used by the head and friction formulas; filled by
    ''' LoadDripMeasureInfo.
    ''' </summary>
    Private m_Site As DripIrrigationData
    ''' <summary>
    ''' Crop line items of the measure being calculated; CalcSavings reloads it on each call.
    ''' </summary>
    Private m_CurInfo As CropMeasure

    Private Ref As RainfallReferenceTypes

    ' Process field
    Private iCurItem As Short
    ''' <summary>
    ''' Method codes of the current phase, written by Phase2Method and read by CalcPumpKWHperAF and
    ''' CalcAFofWaterPump.
    ''' </summary>
    Private iExMethod As Short
    Private iPrMethod As Short
    ''' <summary>
    ''' Day cursor: set to the planting date before each pass, advanced one day per iteration in
    ''' CalcAFofWaterPump and carried into the next phase, and read by CalcPPTeff for the month's
    ''' day count.
    ''' </summary>
    Private dCurDate As Date
    ''' <summary>
    ''' Cumulative season fractions and crop coefficients of the current crop, refreshed from
    ''' DripCropEfficiency on every GetDaysPerPhase call; CalcEtoGrowthCoefPhase reads whatever the
    ''' last call left.
    ''' </summary>
    Private dblABDur As Double
    Private dblCDDur As Double
    Private dblEDur As Double
    Private dblKcA_B As Double
    Private dblKcC_D As Double
    Private dblKcE As Double


    ' CONSTANTS
    Const THERMOLATORADJUSTMENT = 0.287 ' (I / 8.34) converts to lb and 8.34 converts to gallon
    Const PUMPADJUSTMENT = 0.6708 ' converts I to kWh ( (8.34 / 3960) / 746) / (12/2000)


    ''' <summary>
    ''' Filled by CalcSavings and excluded from serialization, so it is not stored with the measure.
    ''' </summary>
    <NonSerialized()> Public Results As CALC_RESULTS

    Public Sub New()
        m_Site = New DripIrrigationData
    End Sub

    Public Property Site() As DripIrrigationData
        Get
            Site = m_Site
        End Get
        Set(ByVal Value As DripIrrigationData)
            m_Site = Value
        End Set
    End Property

    ''' <summary>
    ''' Fills Site from the DripIrrigationMeasure row with this ID; with no row, Site keeps its
    ''' previous values. The query runs on WorkingDatabase, not on Conn. Text fields are trimmed,
    ''' removing the trailing space SaveDripMeasureInfo appends.
    ''' </summary>
    Public Sub LoadDripMeasureInfo(ByVal iID As Integer, ByVal Conn As Connection)
        Dim sql As String
        Dim rs As New Recordset

        sql = "SELECT * FROM DripIrrigationMeasure WHERE ID =" & iID
        rs.Open(sql, WorkingDatabase, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        If rs.EOF Then
            rs.Close()
            Exit Sub
        End If

        With m_Site
            .Manufacturer = Trim(rs.Fields("Manufacturer").Value)
            .Model = Trim(rs.Fields("Model").Value)
            .DripTapeName = Trim(rs.Fields("DripTapeName").Value)
            .ETZone = CShort(rs.Fields("ETZone").Value)
            .WellDepth = CDbl(rs.Fields("WellDepth").Value)
            .PumpLift = CDbl(rs.Fields("PumpingLift").Value)
            .DistanceWellPump = CDbl(rs.Fields("DistancetoSubMain").Value)
            .Flow = CDbl(rs.Fields("Flow").Value)
            .PipeDiameter = CDbl(rs.Fields("PipeDiameter").Value)
            .PressureHead = CDbl(rs.Fields("Pressure").Value)
        End With
        ' A stored efficiency of zero falls back to 72 percent, which keeps the division in
        ' CalcPumpKWHperAF off zero.
        If rs.Fields("OverallPumpEff").Value = 0 Then
            m_Site.OverallPumpEff = 72
        Else
            m_Site.OverallPumpEff = CDbl(rs.Fields("OverallPumpEff").Value)
        End If

        rs.Close()

    End Sub

    ''' <summary>
    ''' Updates the row with this ID from the current Site values, or adds one if none exists. Each
    ''' text field gets a trailing space appended, which LoadDripMeasureInfo trims off again.
    ''' </summary>
    Public Sub SaveDripMeasureInfo(ByVal iID As Integer, ByVal Conn As Connection)
        Dim sql As String
        Dim rs As New Recordset

        sql = "SELECT * FROM DripIrrigationMeasure WHERE ID =" & iID
        rs.Open(sql, WorkingDatabase, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        If rs.EOF Then
            rs.AddNew()
            rs.Fields("ID").Value = iID
        End If

        With m_Site
            rs.Fields("Manufacturer").Value = .Manufacturer & " "
            rs.Fields("Model").Value = .Model & " "
            rs.Fields("DripTapeName").Value = .DripTapeName & " "
            rs.Fields("ETZone").Value = .ETZone
            rs.Fields("WellDepth").Value = .WellDepth
            rs.Fields("PumpingLift").Value = .PumpLift
            rs.Fields("DistancetoSubMain").Value = .DistanceWellPump
            rs.Fields("Flow").Value = .Flow
            rs.Fields("PipeDiameter").Value = .PipeDiameter
            rs.Fields("Pressure").Value = .PressureHead
            rs.Fields("OverallPumpEff").Value = .OverallPumpEff
        End With
        rs.Update()
        rs.Close()

    End Sub

    ''' <summary>
    ''' Clears MeasureData and fills it from DripIrrigationDetail rows, using each row's LineItem
    ''' number directly as the array index, so LineItem values must lie in 0 to 20. Items without a
    ''' row keep default values, including CropType 0.
    ''' </summary>
    Public Sub LoadCropDetailInfo(ByVal iID As Short, ByRef MeasureData As CropMeasure)
        Dim sql As String
        Dim rs As Recordset
        Dim iItem As Short

        MeasureData.Initialize()

        sql = "SELECT * FROM DripIrrigationDetail WHERE ID=" & iID & " ORDER BY LineItem"
        rs = WorkingDatabase.Execute(sql)
        Do Until rs.EOF
            iItem = CShort(rs.Fields("LineItem").Value)
            With MeasureData.LineItems(iItem)

                .CropType = CShort(rs.Fields("CropType").Value)
                .CropName = CShort(rs.Fields("CropName").Value)
                .CropArea = CDbl(rs.Fields("CropArea").Value)
                ' Formatting to M/d/yy and parsing back drops any time of day; CDate expands the
                ' two-digit year again, so the result depends on the current culture's date
                ' settings.
                .PlantingDate = CDate(Format(CDate(rs.Fields("PlantingDate").Value), "M/d/yy"))
                .HarvestDate = CDate(Format(CDate(rs.Fields("HarvestDate").Value), "M/d/yy"))
                .SoilType = CShort(rs.Fields("SoilType").Value)
                .ExABMethod = CShort(rs.Fields("ExInitalAB").Value)
                .ExBCMethod = CShort(rs.Fields("ExRapidBC").Value)
                .ExCDMethod = CShort(rs.Fields("ExMidSeasonCD").Value)
                .ExDEMethod = CShort(rs.Fields("ExLateSeasonDE").Value)
                .PrABMethod = CShort(rs.Fields("PrInitalAB").Value)
                .PrBCMethod = CShort(rs.Fields("PrRapidBC").Value)
                .PrCDMethod = CShort(rs.Fields("PrMidSeasonCD").Value)
                .PrDEMethod = CShort(rs.Fields("PrLateSeasonDE").Value)
            End With
            rs.MoveNext()
        Loop
        rs.Close()

    End Sub

    ''' <summary>
    ''' Writes all 20 slots, empty ones included, one row per LineItem; each slot updates its
    ''' existing row or adds one with ID and LineItem set. The single Recordset is opened and closed
    ''' on every pass.
    ''' </summary>
    Public Sub SaveCropDetailInfo(ByVal iID As Short, ByVal MeasureData As CropMeasure)
        Dim iItem As Short
        Dim sql As String = ""
        Dim rs As New Recordset

        For iItem = 1 To 20


            sql = "SELECT * FROM DripIrrigationDetail WHERE ID=" & iID & " AND LineItem=" & iItem
            rs.Open(sql, WorkingDatabase, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
            If rs.EOF Then
                rs.AddNew()
                rs.Fields("ID").Value = iID
                rs.Fields("LineItem").Value = iItem
            End If

            With MeasureData.LineItems(iItem)
                rs.Fields("CropType").Value = .CropType
                rs.Fields("CropName").Value = .CropName
                rs.Fields("CropArea").Value = .CropArea
                rs.Fields("PlantingDate").Value = SafeCStr(.PlantingDate)
                rs.Fields("HarvestDate").Value = SafeCStr(.HarvestDate)
                rs.Fields("SoilType").Value = .SoilType
                rs.Fields("ExInitalAB").Value = .ExABMethod
                rs.Fields("ExRapidBC").Value = .ExBCMethod
                rs.Fields("ExMidSeasonCD").Value = .ExCDMethod
                rs.Fields("ExLateSeasonDE").Value = .ExDEMethod
                rs.Fields("PrInitalAB").Value = .PrABMethod
                rs.Fields("PrRapidBC").Value = .PrBCMethod
                rs.Fields("PrMidSeasonCD").Value = .PrCDMethod
                rs.Fields("PrLateSeasonDE").Value = .PrDEMethod
            End With
            rs.Update()
            rs.Close()
        Next

    End Sub

    ''' <summary>
    ''' Reloads the site and crop data for this measure, sums pumping kWh for every crop under its
    ''' existing and proposed methods, and stores both totals, rounded to whole kWh, in Results.
    ''' </summary>
    Public Sub CalcSavings(ByVal iMeasID As Short)

        Dim dblBaselineKW As Double
        Dim dblBaselineKWH As Double

        Dim dblProposedKW As Double
        Dim dblProposedKWH As Double

        Dim dblBaselinePumpEfficiency As Double
        Dim dblProposedPumpEfficiency As Double

        Dim dblBaselineTotalAF As Double
        Dim dblProposedTotalAF As Double

        Dim iPhase As Short
        Dim iItem As Short
        Dim i As Short
        Dim iMonthlyEto As Double

        ' Despite the names, these accumulate kWh (kWh per acre-foot times acre-feet), not
        ' acre-feet.
        Dim TotalExBL_AFinPhases As Double = 0
        Dim TotalPrBL_AFinPhases As Double = 0

        Dim iExCropType As Short
        Dim iPrCropType As Short
        Dim iDays As Short
        Dim dblPumpEff As Double

        ' LoadCropDetailInfo initializes again; LoadDripMeasureInfo refills m_Site so the pump
        ' data matches this measure.
        m_CurInfo.Initialize()
        LoadDripMeasureInfo(iMeasID, WorkingDatabase)
        LoadCropDetailInfo(iMeasID, m_CurInfo)

        '*** Do for 20 crops
        For iItem = 1 To 20

            ' Every helper reads the current crop through this field, so it must be set before any
            ' of them runs.
            iCurItem = iItem

            With m_CurInfo.LineItems(iCurItem)
                iExCropType = .CropType
                iPrCropType = iExCropType

                ' crop type
                If iExCropType > 0 And .CropName > 0 Then

                    ' Each CalcAFofWaterPump call advances dCurDate through its phase, so the next
                    ' phase starts where the last one ended.
                    dCurDate = .PlantingDate

                    ' Starting at the crop type value means type 1 covers phases 1 to 4 and type 2
                    ' covers phases 2 to 4.
                    For i = iExCropType To 4

                        ' kWh per acre-foot times acre-feet gives kWh.
                        ' Example: TDH 200 ft at 72% overall efficiency gives 1.0241 × 200 / 0.72
                        ' = 284.5 kWh per AF.
                        TotalExBL_AFinPhases += CalcPumpKWHperAF(i, True) * CalcAFofWaterPump(i, True)

                    Next

                    ' Rewinding to the planting date makes the proposed pass cover the same days
                    ' and months as the existing one.
                    dCurDate = m_CurInfo.LineItems(iCurItem).PlantingDate

                    For i = iExCropType To 4

                        TotalPrBL_AFinPhases += CalcPumpKWHperAF(i, False) * CalcAFofWaterPump(i, False)

                    Next

                Else
                    Exit For
                End If

            End With

        Next

        dblBaselineKW = 0
        ' A NaN total is reported as zero kWh rather than passed into Results.
        If Double.IsNaN(TotalExBL_AFinPhases) = True Then
            dblBaselineKWH = 0
        Else
            dblBaselineKWH = TotalExBL_AFinPhases
        End If

        dblProposedKW = 0
        If Double.IsNaN(TotalPrBL_AFinPhases) = True Then
            dblProposedKWH = 0
        Else
            dblProposedKWH = TotalPrBL_AFinPhases
        End If

        ' Only energy is computed here; therms, the hour modifier and both kW values are written
        ' as zero.
        Results.dBaselineTherms = 0
        Results.dProposedTherms = 0
        Results.dBaselineHourMod = 0

        Results.dBaselineKW = CDbl(System.Math.Round(dblBaselineKW, 1))
        ' Math.Round with no digits rounds halves to even, so 1234.5 becomes 1234.
        Results.dBaselineKWH = System.Math.Round(dblBaselineKWH)

        Results.dProposedKW = System.Math.Round(dblProposedKW, 1)
        Results.dProposedKWH = System.Math.Round(dblProposedKWH)

    End Sub

    ''' <summary>
    ''' Returns kWh per acre-foot. About 1.024 kWh lifts one acre-foot one
    ''' foot, and that is divided by the overall pump efficiency as a fraction.
    ''' </summary>
    Private Function CalcPumpKWHperAF(ByVal iPhase As Short, _
                                        ByVal bExisting As Boolean) As Double

        Dim dblKWHperAF As Double
        Dim dblTDHinFT As Double ' Ft
        Dim dblOverallPumpEfficiency As Double
        Dim dblPumpEffMult As Double


        ' Sets iExMethod and iPrMethod for this phase, which choose the pressure head formula in
        ' CalcTotalDynamicHead.
        Phase2Method(iPhase)

        If bExisting = True Then
            dblTDHinFT = CalcTotalDynamicHead(iExMethod)
        Else
            dblTDHinFT = CalcTotalDynamicHead(iPrMethod)
        End If

        dblOverallPumpEfficiency = (m_Site.OverallPumpEff / 100)
        dblPumpEffMult = 1.0241

        dblKWHperAF = (dblPumpEffMult * dblTDHinFT) / dblOverallPumpEfficiency

        CalcPumpKWHperAF = dblKWHperAF

    End Function

    ''' <summary>
    ''' Maps a GrowthPhases value to the current line item's existing and proposed method codes; any
    ''' other value sets both to 0, which gives no pressure head in CalcTotalDynamicHead.
    ''' </summary>
    Private Sub Phase2Method(ByVal iPhase As Short)

        Select Case iPhase
            Case GrowthPhases.AB
                iExMethod = m_CurInfo.LineItems(iCurItem).ExABMethod
                iPrMethod = m_CurInfo.LineItems(iCurItem).PrABMethod
            Case GrowthPhases.BC
                iExMethod = m_CurInfo.LineItems(iCurItem).ExBCMethod
                iPrMethod = m_CurInfo.LineItems(iCurItem).PrBCMethod
            Case GrowthPhases.CD
                iExMethod = m_CurInfo.LineItems(iCurItem).ExCDMethod
                iPrMethod = m_CurInfo.LineItems(iCurItem).PrCDMethod
            Case GrowthPhases.DE
                iExMethod = m_CurInfo.LineItems(iCurItem).ExDEMethod
                iPrMethod = m_CurInfo.LineItems(iCurItem).PrDEMethod
            Case Else
                iExMethod = 0
                iPrMethod = 0
        End Select

    End Sub

    ''' <summary>
    ''' Total dynamic head in feet: well depth plus pressure head plus pumping lift plus pipe
    ''' friction. Method codes other than 1 and 2 leave the pressure head at 0.
    ''' </summary>
    Private Function CalcTotalDynamicHead(ByVal iMethod As Short) As Double
        Dim PumpHeadinFT As Double
        Dim WellDepthinFt As Double
        Dim FrictionHeadinFt As Double
        Dim PumpLift As Double
        Dim OtherFriction As Double

        ' pressure head
        Select Case iMethod

            ' method 1: pressure head equals 42.7 ft
            Case 1
                PumpHeadinFT = 42.7

                ' method 2: pressure head equals (pressure / .4335) ft
            Case 2
                ' 0.4335 psi is the pressure of one foot of water, so a PressureHead of 20 gives
                ' 20 / 0.4335 = 46.1 ft.
                PumpHeadinFT = m_Site.PressureHead / 0.4335

        End Select

        WellDepthinFt = m_Site.WellDepth

        PumpLift = m_Site.PumpLift

        FrictionHeadinFt = CalcFrictionHead()

        OtherFriction = 0

        CalcTotalDynamicHead = WellDepthinFt + PumpHeadinFT + PumpLift + FrictionHeadinFt + OtherFriction

    End Function

    ''' <summary>
    ''' Hazen-Williams friction loss in its usual US-unit form, which takes flow in gallons per
    ''' minute and diameter in inches and gives feet per 100 ft of pipe, scaled by the
    ''' well-to-submain distance. Example: flow 500, diameter 6, distance 1000 gives 1045 ×
    ''' (500/135)^1.852 / 6^4.87 × 10 ≈ 19.2 ft.
    ''' </summary>
    Private Function CalcFrictionHead() As Double
        Dim A As Double
        Dim B As Short = 135 'Hazen-Williams friction Coeffecient
        Dim DistanceWellToSubMain As Double
        Dim FlowRate As Double
        Dim PipeDiameter As Double

        A = 1045
        DistanceWellToSubMain = m_Site.DistanceWellPump
        FlowRate = m_Site.Flow
        PipeDiameter = m_Site.PipeDiameter

        CalcFrictionHead = A * ((FlowRate / B) ^ 1.852) / (PipeDiameter ^ 4.87) * DistanceWellToSubMain / 100

    End Function

    ''' <summary>
    ''' Acre-feet pumped in one phase of the current crop. Each day adds (ETc − effective rain) /
    ''' 12, turning inches into feet; the sum times acres is the net volume, and dividing by (1 −
    ''' 0.125) × 0.95 × irrigation efficiency adds leaching and distribution uniformity losses.
    ''' Example: 0.625 ft net on 10 acres with efficiency 0.9 gives 6.25 / 0.748 ≈ 8.35 AF.
    ''' </summary>
    Private Function CalcAFofWaterPump(ByVal iPhase As Short, _
                                       ByVal isExisting As Boolean) As Double

        Dim LeachFrac As Double = 0.125

        Dim DUlevel As Double = 0.95

        Dim ETc As Double
        Dim PPTeff As Double
        Dim IrrigationEff As Double
        Dim DaysPerPhase As Double

        Dim m As Short
        Dim iMonth As Short


        Dim dblArea As Double
        Dim dblTotalAF As Double

        ' Calculate A.F. of water pumped in each phase
        Phase2Method(iPhase)

        dblArea = m_CurInfo.LineItems(iCurItem).CropArea
        dblTotalAF = 0

        ' The loop bound comes from GetDaysPerPhase, which also loads the crop coefficients
        ' CalcETc needs; a crop without a DripCropEfficiency row gives 0 days and adds nothing.
        For m = 1 To GetDaysPerPhase(iPhase)

            ' On the harvest date the month from the previous day is kept.
            If dCurDate <> m_CurInfo.LineItems(iCurItem).HarvestDate Then
                iMonth = CShort(Month(dCurDate))
            End If

            ETc = CalcETc(iPhase, iMonth, m)
            PPTeff = CalcPPTeff(iMonth)

            If isExisting Then
                ' The method code is fixed for the phase, so every day yields the same efficiency,
                ' and the last value is the one used in the division below.
                IrrigationEff = GetIrrigationEfficiency(iExMethod)
            Else
                IrrigationEff = GetIrrigationEfficiency(iPrMethod)
            End If

            ' Days where effective rain exceeds ETc reduce the total.
            dblTotalAF = dblTotalAF + (((ETc - PPTeff) / 12))

            ' The advanced cursor carries into the next phase's call.
            dCurDate = DateAdd(DateInterval.Day, 1, dCurDate)

        Next

        CalcAFofWaterPump = dblTotalAF * dblArea / ((1 - LeachFrac) * DUlevel * IrrigationEff)

    End Function

    ''' <summary>
    ''' Crop evapotranspiration for one day: the phase's crop coefficient on that day times the
    ''' zone's reference ETo, read from the EToID 1 row under the column named by the full month
    ''' name, such as "July" for 7.
    ''' </summary>
    Private Function CalcETc(ByVal iPhase As Short, _
                         ByVal iMonth As Short, _
                         ByVal iDay As Short) As Double

        Dim dblEtoGrowthCoefPhase As Double
        Dim dblETo As Double
        Dim ETc As Double
        Dim ZoneID As Short

        dblEtoGrowthCoefPhase = CalcEtoGrowthCoefPhase(iPhase, iDay)

        ZoneID = m_Site.ETZone

        dblETo = LookupFloatField(MonthName(iMonth, False), "DripEToReferenceRainfallDef", "EToID=" & CStr(RainfallReferenceTypes.ETo_IN_PER_DAY) & " AND ZoneID =" & ZoneID, 0, Nothing)

        ETc = dblEtoGrowthCoefPhase * dblETo


        CalcETc = ETc

    End Function

    ''' <summary>
    ''' Effective rain per day for the current crop: the zone's monthly rainfall spread over the
    ''' days of dCurDate's month, less the runoff fraction for the crop's soil type. Example: 2.8 in
    ''' in February is 0.1 in per day, and a runoff fraction of 0.25 leaves 0.075 in.
    ''' </summary>
    Private Function CalcPPTeff(ByVal iMonth As Short) As Double
        Dim PPT_perDay As Double
        Dim RunoffFraction As Double
        Dim PPTeff As Double
        Dim iOption As Short
        Dim dblMonthlyRainfall As Double
        Dim ZoneID As Short
        Dim DaysInMonth As Short


        ZoneID = m_Site.ETZone

        ' get rainfall
        dblMonthlyRainfall = LookupFloatField(MonthName(iMonth, False), "DripEToReferenceRainfallDef", "EToID=" & CStr(RainfallReferenceTypes.ETo_IN_RAINFALL) & " AND ZoneID=" & CStr(ZoneID), 0, Nothing)

        ' The day count comes from dCurDate while the rainfall month comes from iMonth; the two
        ' differ only on the harvest date, where iMonth keeps the prior day's month.
        DaysInMonth = Month2Days(CShort(Month(dCurDate)))

        PPT_perDay = dblMonthlyRainfall / DaysInMonth

        ' get pre-process rain id
        Select Case m_CurInfo.LineItems(iCurItem).SoilType
            Case 1
                iOption = RainfallReferenceTypes.SLOPE_A_RUNOFF
            Case 2
                iOption = RainfallReferenceTypes.SLOPE_B_RUNOFF
            Case 3
                iOption = RainfallReferenceTypes.SLOPE_C_RUNOFF
            Case 4
                iOption = RainfallReferenceTypes.SLOPE_D_RUNOFF
        End Select

        RunoffFraction = LookupFloatField(MonthName(iMonth, False), "DripEToReferenceRainfallDef", "EToID=" & CStr(iOption) & " AND ZoneID=" & CStr(ZoneID), 0, Nothing)

        ' PPTeff starts at 0 on each call, so this yields the single day's value.
        PPTeff = PPTeff + (PPT_perDay * (1 - RunoffFraction))

        CalcPPTeff = PPTeff

    End Function

#Region "Miscellaneous"

    ' calculate the crop coefficient for a given phase and day of phase (day is not day of year)
    Private Function CalcEtoGrowthCoefPhase(ByVal iPhase As Integer, ByVal iDay As Short) As Double
        Dim dblEtoGrowthCoef As Double

        ' BC ramps linearly from KcAB toward KcCD, and DE from KcCD toward KcE, across the phase's
        ' days, while AB and CD stay flat; any other phase yields 0. Example: KcAB 0.3, KcCD 1.0,
        ' a 36-day BC phase and day 18 give 0.3 + 0.7 / 36 × 18 = 0.65.
        Select Case iPhase
            Case GrowthPhases.AB
                dblEtoGrowthCoef = dblKcA_B
            Case GrowthPhases.BC
                ' GetDaysPerPhase queries the database again here on every day and reloads the Kc
                ' fields.
                dblEtoGrowthCoef = dblKcA_B + ((dblKcC_D - dblKcA_B) / GetDaysPerPhase(CShort(iPhase))) * iDay
            Case GrowthPhases.CD
                dblEtoGrowthCoef = dblKcC_D
            Case GrowthPhases.DE
                dblEtoGrowthCoef = dblKcC_D + ((dblKcE - dblKcC_D) / GetDaysPerPhase(CShort(iPhase))) * iDay
        End Select
        CalcEtoGrowthCoefPhase = dblEtoGrowthCoef

    End Function

    ''' <summary>
    ''' Reads the Ave column of the DripIrrigationMethod row with this method ID.
    ''' </summary>
    Private Function GetIrrigationEfficiency(ByVal iMethod As Short) As Double
        GetIrrigationEfficiency = LookupFloatField("Ave", "DripIrrigationMethod", "ID=" & iMethod, 0, Nothing)
    End Function

    ''' <summary>
    ''' Days from planting to harvest of the current crop, whatever phase is passed.
    ''' </summary>
    Private Function GetDaysofSeason(ByVal iPhase) As Short
        Dim i As Short

        i = iCurItem
        GetDaysofSeason = DateDiff(DateInterval.Day, m_CurInfo.LineItems(i).PlantingDate, m_CurInfo.LineItems(i).HarvestDate)

    End Function

    ''' <summary>
    ''' Reads the crop's cumulative season percentages and Kc values into shared fields, then
    ''' returns the phase's share of the season. Example: a 120-day season with 20, 50 and 80
    ''' percent gives AB 24, BC 36, CD 36 and DE 24 days. With no matching row it returns 0 and
    ''' leaves the fields unchanged.
    ''' </summary>
    Private Function GetDaysPerPhase(ByVal iPhase As Short) As Short
        Dim sql As String = "SELECT * FROM DripCropEfficiency " & "WHERE ID=" & CStr(m_CurInfo.LineItems(iCurItem).CropName)
        Dim rsEfficiency As Recordset
        Dim iTotalDays As Short

        rsEfficiency = WorkingDatabase.Execute(sql)

        If rsEfficiency.EOF = False Then
            With rsEfficiency
                dblABDur = CDbl(.Fields("PercSeasonB").Value / 100)
                dblCDDur = CDbl(.Fields("PercSeasonC").Value / 100)
                dblEDur = CDbl(.Fields("PercSeasonD").Value / 100)

                dblKcA_B = CDbl(.Fields("KcAB").Value)
                dblKcC_D = CDbl(.Fields("KcCD").Value)
                dblKcE = CDbl(.Fields("KcE").Value)
            End With
        Else
            rsEfficiency.Close()
            Exit Function   ' leave function
        End If
        rsEfficiency.Close()

        ' return days per phase
        Select Case iPhase
            Case GrowthPhases.AB
                ' CShort rounds to the nearest whole day, with halves going to even.
                iTotalDays = CShort(dblABDur * GetDaysofSeason(iPhase))
            Case GrowthPhases.BC
                iTotalDays = CShort((dblCDDur - dblABDur) * GetDaysofSeason(iPhase))
            Case GrowthPhases.CD
                iTotalDays = CShort((dblEDur - dblCDDur) * GetDaysofSeason(iPhase))
            Case GrowthPhases.DE
                iTotalDays = CShort((1 - dblEDur) * GetDaysofSeason(iPhase))
            Case Else
                iTotalDays = 0
        End Select
        GetDaysPerPhase = iTotalDays

    End Function

    ''' <summary>
    ''' Length of the month starting at dDate, counted to the same day of the next month; DateAdd
    ''' clamps to the month's end, so 31 January gives 28 or 29.
    ''' </summary>
    Private Function GetDaysofMonth(ByVal dDate As Date) As Short
        Dim dNextMonth As Date

        If IsDate(dDate) = True Then
            dNextMonth = DateAdd(DateInterval.Month, 1, dDate)
            GetDaysofMonth = DateDiff(DateInterval.Day, dDate, dNextMonth)
        End If

    End Function

    ''' <summary>
    ''' February is always 28 days, leap years included; values outside 1 to 12 give 0.
    ''' </summary>
    Private Function Month2Days(ByVal iMonth As Short) As Short

        Select Case iMonth
            Case 2
                Month2Days = 28
            Case 4, 6, 9, 11
                Month2Days = 30
            Case 1, 3, 5, 7, 8, 10, 12
                Month2Days = 31
            Case Else
                Month2Days = 0
        End Select

    End Function


#End Region

End Class
