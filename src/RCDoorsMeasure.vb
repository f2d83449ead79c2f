Imports ADODB

''' <summary>
''' The rapid-closing-door measure: door types of a refrigerated (or conditioned) room, each an
''' existing door and the proposed rapid-closing door, and the monthly refrigeration load and kWh
''' of each. IP units throughout: °F, ft, Btu, lb. Psychrometrics after the ASHRAE Handbook -
''' Fundamentals (2009), chapter 1, at standard sea-level pressure; the doorway air exchange after
''' the ASHRAE Handbook - Refrigeration, chapter "Refrigerated-Facility Loads" (infiltration air
''' load of Gosney and Olama, 1975).
''' </summary>
Public Module RCDoorsMeasure

    Private Const STANDARD_PRESSURE As Double = 14.696
    ''' <summary>
    ''' Standard gravity, ft/s².
    ''' </summary>
    Private Const GRAVITY As Double = 32.174
    Private Const FT_PER_M As Double = 3.28084
    ''' <summary>
    ''' The handbook's chart of qs/A is for a door 3 m high, which is why its simplified equation
    ''' carries 0.577 = 1/√3.
    ''' </summary>
    Private Const CHART_HEIGHT As Double = 3 * FT_PER_M
    Private Const BTU_PER_KWH As Double = 3412.14
    Private Const BTU_PER_TON_HOUR As Double = 12000

    ''' <summary>
    ''' Saturation pressure of water vapour, psia, over ice below 32 °F and over liquid water
    ''' above (Hyland and Wexler; ASHRAE Fundamentals 2009, ch. 1, eq. 5 and 6, T in °R).
    ''' </summary>
    Private Function SatPressure(ByVal dTemp As Double) As Double
        Dim T As Double = dTemp + 459.67

        If dTemp < 32 Then
            SatPressure = Math.Exp(-10214.165 / T - 4.8932428 - 0.0053765794 * T + 1.9202377E-07 * T ^ 2 _
                + 3.5575832E-10 * T ^ 3 - 9.0344688E-14 * T ^ 4 + 4.1635019 * Math.Log(T))
        Else
            SatPressure = Math.Exp(-10440.397 / T - 11.29465 - 0.027022355 * T + 0.00001289036 * T ^ 2 _
                - 2.4780681E-09 * T ^ 3 + 6.5459673 * Math.Log(T))
        End If
    End Function

    ''' <summary>
    ''' lb of water per lb of dry air at dTemp °F and dRH % (ASHRAE Fundamentals, ch. 1, eq. 20).
    ''' </summary>
    Private Function HumidityRatio(ByVal dTemp As Double, ByVal dRH As Double) As Double
        Dim dPw As Double = dRH / 100 * SatPressure(dTemp)
        HumidityRatio = 0.621945 * dPw / (STANDARD_PRESSURE - dPw)
    End Function

    ''' <summary>
    ''' Btu per lb of dry air (ASHRAE Fundamentals, ch. 1, eq. 32).
    ''' </summary>
    Private Function Enthalpy(ByVal dTemp As Double, ByVal dW As Double) As Double
        Enthalpy = 0.24 * dTemp + dW * (1061 + 0.444 * dTemp)
    End Function

    ''' <summary>
    ''' Moist air, lb/ft³: (1 + W) / v with v = 0.370486 (t + 459.67)(1 + 1.607858 W) / p
    ''' (ASHRAE Fundamentals, ch. 1, eq. 28).
    ''' </summary>
    Private Function Density(ByVal dTemp As Double, ByVal dW As Double) As Double
        Density = (1 + dW) * STANDARD_PRESSURE / (0.370486 * (dTemp + 459.67) * (1 + 1.607858 * dW))
    End Function

    ''' <summary>
    ''' The measure: its location (a WeatherZone ID, whose zone's monthly weather in RCDWeather is
    ''' the outside of the doors that do not open to conditioned space) and its door types. Stored
    ''' in RCDoorsMeasure and RCDoorsDoorType.
    ''' </summary>
    Public Class RapidCloseDoorMeasure
        Private _Location As Integer
        Private _DoorTypes() As DoorType
        Private _OutsideTemp(11) As Double
        Private _AverageHumid(11) As Double

        Public Sub New()
            NumDoorTypes = 1
        End Sub

        Public Property Location() As Integer
            Get
                Return _Location
            End Get
            Set(ByVal value As Integer)
                _Location = value
                LoadWeather(Nothing)
            End Set
        End Property

        ''' <summary>
        ''' Kept door types keep their inputs; added ones start empty.
        ''' </summary>
        Public Property NumDoorTypes() As Integer
            Get
                Return _DoorTypes.Length
            End Get
            Set(ByVal value As Integer)
                Dim x As Integer

                ReDim Preserve _DoorTypes(value - 1)
                For x = 0 To value - 1
                    If _DoorTypes(x) Is Nothing Then _DoorTypes(x) = New DoorType(Me)
                Next
            End Set
        End Property

        Public ReadOnly Property DoorTypes(ByVal i As Integer) As DoorType
            Get
                Return _DoorTypes(i)
            End Get
        End Property

        ''' <summary>
        ''' Mean dry-bulb temperature (°F) of month iMonth (0 = January) of the location's zone.
        ''' </summary>
        Public ReadOnly Property OutsideTemp(ByVal iMonth As Integer) As Double
            Get
                Return _OutsideTemp(iMonth)
            End Get
        End Property

        ''' <summary>
        ''' Mean relative humidity (%) of month iMonth (0 = January) of the location's zone.
        ''' </summary>
        Public ReadOnly Property AverageHumid(ByVal iMonth As Integer) As Double
            Get
                Return _AverageHumid(iMonth)
            End Get
        End Property

        ''' <summary>
        ''' The location's zone is WeatherZone.ZoneID; RCDWeather numbers its months 1 to 12. From
        ''' Conn, or WorkingDatabase when Nothing.
        ''' </summary>
        Private Sub LoadWeather(ByVal Conn As Connection)
            Dim sWhere As String
            Dim x As Integer

            For x = 0 To 11
                sWhere = "wz.ZoneID=w.ZoneID AND wz.ID=" & CStr(_Location) & " AND w.Month=" & CStr(x + 1)
                _OutsideTemp(x) = LookupFloatField("w.DryBulbTemp", "WeatherZone wz, RCDWeather w", sWhere, 0, Conn)
                _AverageHumid(x) = LookupFloatField("w.AverageRH", "WeatherZone wz, RCDWeather w", sWhere, 0, Conn)
            Next
        End Sub

        ''' <summary>
        ''' With no row for the ID this leaves every field as it was. A stored count of 0 is read
        ''' as 1 door type.
        ''' </summary>
        Public Sub LoadFromDB(ByVal iID As Integer, ByRef Conn As Connection)
            Dim rs As Recordset
            Dim x As Integer

            rs = Conn.Execute("SELECT * FROM RCDoorsMeasure WHERE ID=" & CStr(iID))
            If rs.EOF Then
                rs.Close()
                Exit Sub
            End If
            _Location = SafeCInt(rs.Fields("Location"))
            NumDoorTypes = IIf(SafeCInt(rs.Fields("NumDoorTypes")) = 0, 1, SafeCInt(rs.Fields("NumDoorTypes")))
            rs.Close()

            LoadWeather(Conn)
            For x = 0 To NumDoorTypes - 1
                _DoorTypes(x).ExistingDoor.LoadFromDB(iID, x, True, Conn)
                _DoorTypes(x).ProposedDoor.LoadFromDB(iID, x, False, Conn)
            Next
        End Sub

        ''' <summary>
        ''' Updates the measure row, or adds it, then replaces all door rows of the ID, so removed
        ''' door types leave no rows behind.
        ''' </summary>
        Public Sub SaveToDB(ByVal iID As Integer, ByRef Conn As Connection)
            Dim rs As New Recordset
            Dim x As Integer

            rs.Open("SELECT * FROM RCDoorsMeasure WHERE ID=" & CStr(iID), Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
            If rs.EOF Then
                rs.AddNew()
                rs.Fields("ID").Value = iID
            End If
            rs.Fields("Location").Value = _Location
            rs.Fields("NumDoorTypes").Value = NumDoorTypes
            rs.Update()
            rs.Close()

            ExecuteParams(Conn, "DELETE FROM RCDoorsDoorType WHERE ID = ?", iID)
            For x = 0 To NumDoorTypes - 1
                _DoorTypes(x).ExistingDoor.SaveToDB(iID, x, True, Conn)
                _DoorTypes(x).ProposedDoor.SaveToDB(iID, x, False, Conn)
            Next
        End Sub
    End Class

    ''' <summary>
    ''' One door type of the measure: the door there now and the rapid-closing door proposed.
    ''' </summary>
    Public Class DoorType
        Public ExistingDoor As New DoorDefinition
        Public ProposedDoor As New DoorDefinition

        Public Sub New(ByVal Measure As RapidCloseDoorMeasure)
            ExistingDoor.Measure = Measure
            ProposedDoor.Measure = Measure
        End Sub
    End Class

    ''' <summary>
    ''' How a door is used: HoursPerDay operating hours on DaysPerWeek days, OpeningsPerHour
    ''' openings an operating hour, each keeping the doorway open OpenTime seconds (opening,
    ''' standing open and closing). For a door that opens to another conditioned space, the monthly
    ''' temperature (°F) and relative humidity (%) on the far side, as entered.
    ''' </summary>
    Public Class DoorOperation
        Public HoursPerDay As Double
        Public DaysPerWeek As Double
        Public OpeningsPerHour As Double
        Public OpenTime As Double
        Private _OutsideTemp(11) As Double
        Private _OutsideHumid(11) As Double

        Public Shared Function Month(ByVal i As Integer) As String
            Month = MonthName(i + 1)
        End Function

        Public Property OutsideTemp(ByVal i As Integer) As Double
            Get
                Return _OutsideTemp(i)
            End Get
            Set(ByVal value As Double)
                _OutsideTemp(i) = value
            End Set
        End Property

        Public Property OutsideHumid(ByVal i As Integer) As Double
            Get
                Return _OutsideHumid(i)
            End Get
            Set(ByVal value As Double)
                _OutsideHumid(i) = value
            End Set
        End Property

        ''' <summary>
        ''' The month's operating hours: HoursPerDay × DaysPerWeek / 7 × the days of month i of 2011.
        ''' </summary>
        Public Function OperatingHours(ByVal i As Integer) As Double
            OperatingHours = HoursPerDay * DaysPerWeek / 7 * Date.DaysInMonth(c_SPC_YEAR, i + 1)
        End Function

        ''' <summary>
        ''' All hours of month i of 2011.
        ''' </summary>
        Public Shared Function MonthHours(ByVal i As Integer) As Double
            MonthHours = 24 * Date.DaysInMonth(c_SPC_YEAR, i + 1)
        End Function
    End Class

    ''' <summary>
    ''' One door of a door type, existing or proposed. Inputs: Width and Height (ft) of the doorway;
    ''' GapArea (ft²), the open area of the gaps around the closed door; UFactor of the closed door
    ''' and OpenUFactor of the doorway while open (Btu/h·ft²·°F; 0 when the open doorway has no
    ''' more than its air exchange); InsideTemp (°F) and InsideRH (%) of the refrigerated room;
    ''' HeaterWatts of the door's heaters, running all hours, and HeaterFraction, the part of their
    ''' heat that reaches the room; KWPerTon of the room's refrigeration. The far side is the
    ''' measure's zone weather, or the Operation's entered conditions when OpensToConditionedSpace.
    ''' Monthly figures take the month i, 0 = January; loads are in Btu a month unless said.
    ''' </summary>
    Public Class DoorDefinition
        Public Measure As RapidCloseDoorMeasure
        Public OpensToConditionedSpace As Boolean
        Public Operation As New DoorOperation
        Public UFactor As Double
        Public OpenUFactor As Double
        Public Width As Double
        Public Height As Double
        Public GapArea As Double
        Public InsideTemp As Double
        Public InsideRH As Double
        Public HeaterWatts As Double
        Public HeaterFraction As Double
        Public KWPerTon As Double

        Private Function OutsideTemp(ByVal i As Integer) As Double
            If OpensToConditionedSpace Then
                OutsideTemp = Operation.OutsideTemp(i)
            Else
                OutsideTemp = Measure.OutsideTemp(i)
            End If
        End Function

        Private Function OutsideHumid(ByVal i As Integer) As Double
            If OpensToConditionedSpace Then
                OutsideHumid = Operation.OutsideHumid(i)
            Else
                OutsideHumid = Measure.AverageHumid(i)
            End If
        End Function

        ''' <summary>
        ''' °F by which the far side is warmer than the room; 0 when it is not, as the door then
        ''' adds no load.
        ''' </summary>
        Private Function DeltaT(ByVal i As Integer) As Double
            DeltaT = Math.Max(0, OutsideTemp(i) - InsideTemp)
        End Function

        ''' <summary>
        ''' Rs, the sensible part of the enthalpy the infiltrating air gives up in cooling to the
        ''' room's state: cp (ti - tr) / (hi - hr), cp = 0.240 + 0.444 Wi Btu/lb·°F. 1 when the far
        ''' side is not warmer.
        ''' </summary>
        Public Function SensibleHeatRatio(ByVal i As Integer) As Double
            Dim dWi As Double, dWr As Double

            If DeltaT(i) = 0 Then Return 1
            dWi = HumidityRatio(OutsideTemp(i), OutsideHumid(i))
            dWr = HumidityRatio(InsideTemp, InsideRH)
            SensibleHeatRatio = (0.24 + 0.444 * dWi) * DeltaT(i) / (Enthalpy(OutsideTemp(i), dWi) - Enthalpy(InsideTemp, dWr))
        End Function

        ''' <summary>
        ''' qs/A, Btu/h per ft² of a fully open doorway with fully established flow, for the
        ''' handbook's 3 m door (Gosney and Olama, sensible part):
        ''' 795.6 ρr (1 - ρi/ρr)^0.5 (g H)^0.5 Fm cp (ti - tr), Fm = [2 / (1 + (ρr/ρi)^(1/3))]^1.5,
        ''' ρ in lb/ft³, g in ft/s², H in ft. 0 when the far side is not warmer.
        ''' </summary>
        Public Function SensibleHeatGain(ByVal i As Integer) As Double
            Dim dWi As Double, dRhoI As Double, dRhoR As Double, dFm As Double

            If DeltaT(i) = 0 Then Return 0
            dWi = HumidityRatio(OutsideTemp(i), OutsideHumid(i))
            dRhoI = Density(OutsideTemp(i), dWi)
            dRhoR = Density(InsideTemp, HumidityRatio(InsideTemp, InsideRH))
            dFm = (2 / (1 + (dRhoR / dRhoI) ^ (1 / 3))) ^ 1.5
            SensibleHeatGain = 795.6 * dRhoR * Math.Sqrt(1 - dRhoI / dRhoR) * Math.Sqrt(GRAVITY * CHART_HEIGHT) * dFm * (0.24 + 0.444 * dWi) * DeltaT(i)
        End Function

        ''' <summary>
        ''' Dt, the doorway open-time factor (P θp + 60 θo) / (3600 θd) over an operating hour:
        ''' OpeningsPerHour × OpenTime / 3600, at most 1 (the door always open).
        ''' </summary>
        Public Function OpenTimeFactor1(ByVal i As Integer) As Double
            OpenTimeFactor1 = Math.Min(1, Operation.OpeningsPerHour * Operation.OpenTime / 3600)
        End Function

        ''' <summary>
        ''' Df, the doorway flow factor, actual over fully established flow: 0.8 when the sides
        ''' differ by more than 11 K (19.8 °F), 1.1 otherwise (the handbook, after Hendrix et al.,
        ''' 1989).
        ''' </summary>
        Public Function OpenTimeFactor2(ByVal i As Integer) As Double
            If DeltaT(i) > 19.8 Then
                OpenTimeFactor2 = 0.8
            Else
                OpenTimeFactor2 = 1.1
            End If
        End Function

        ''' <summary>
        ''' Full-flow load per ft² of an opening as high as this door, Btu/h·ft²: the handbook's
        ''' 0.577 W H^1.5 (qs/A)(1/Rs) (W, H in m, qs/A per m²) over the area W H, which is
        ''' 0.577 H^0.5 (qs/A)(1/Rs) with H in m and qs/A per ft².
        ''' </summary>
        Private Function LoadPerArea(ByVal i As Integer) As Double
            LoadPerArea = 0.577 * Math.Sqrt(Height / FT_PER_M) * SensibleHeatGain(i) / SensibleHeatRatio(i)
        End Function

        ''' <summary>
        ''' qt, Btu/h, the sensible and latent load of the fully open doorway with fully established
        ''' flow: q = 0.577 W H^1.5 (qs/A)(1/Rs) (W, H in m, qs/A per m²).
        ''' </summary>
        Public Function InfiltrationLoad(ByVal i As Integer) As Double
            InfiltrationLoad = Width * Height * LoadPerArea(i)
        End Function

        ''' <summary>
        ''' Air through the gaps of the closed door, taken as an opening of GapArea as high as the
        ''' door, over the closed hours: the operating hours less the open time (bOperating) or the
        ''' other hours of the month.
        ''' </summary>
        Public Function LossThruGaps(ByVal i As Integer, ByVal bOperating As Boolean) As Double
            Dim dHours As Double

            If bOperating Then
                dHours = Operation.OperatingHours(i) * (1 - OpenTimeFactor1(i))
            Else
                dHours = DoorOperation.MonthHours(i) - Operation.OperatingHours(i)
            End If
            LossThruGaps = GapArea * LoadPerArea(i) * dHours
        End Function

        ''' <summary>
        ''' U × A × ΔT over the hours: the closed door's UFactor outside the operating hours; while
        ''' operating, UFactor for the closed time and OpenUFactor for the open time (Dt).
        ''' </summary>
        Public Function ConductionLosses(ByVal i As Integer, ByVal bOperating As Boolean) As Double
            Dim dUHours As Double

            If bOperating Then
                dUHours = (UFactor * (1 - OpenTimeFactor1(i)) + OpenUFactor * OpenTimeFactor1(i)) * Operation.OperatingHours(i)
            Else
                dUHours = UFactor * (DoorOperation.MonthHours(i) - Operation.OperatingHours(i))
            End If
            ConductionLosses = dUHours * Width * Height * DeltaT(i)
        End Function

        Public Function LossesDuringNonOpHours(ByVal i As Integer) As Double
            LossesDuringNonOpHours = LossThruGaps(i, False) + ConductionLosses(i, False)
        End Function

        ''' <summary>
        ''' The handbook's infiltration load q = qt Dt Df (no protective device) over the operating
        ''' hours.
        ''' </summary>
        Public Function OpenDoorHeatGain(ByVal i As Integer) As Double
            OpenDoorHeatGain = InfiltrationLoad(i) * OpenTimeFactor1(i) * OpenTimeFactor2(i) * Operation.OperatingHours(i)
        End Function

        Public Function LossesDuringOpHours(ByVal i As Integer) As Double
            LossesDuringOpHours = OpenDoorHeatGain(i) + ConductionLosses(i, True) + LossThruGaps(i, True)
        End Function

        ''' <summary>
        ''' The heaters' heat over all hours of the month: the part that reaches the room (bInside),
        ''' a load on the refrigeration, or the heater energy itself.
        ''' </summary>
        Public Function HeaterCoolingLoad(ByVal i As Integer, ByVal bInside As Boolean) As Double
            HeaterCoolingLoad = HeaterWatts / 1000 * BTU_PER_KWH * DoorOperation.MonthHours(i) * IIf(bInside, HeaterFraction, 1)
        End Function

        ''' <summary>
        ''' The refrigeration that removes the month's losses and the heaters' heat in the room,
        ''' ton-hours (12,000 Btu).
        ''' </summary>
        Public Function TonHours(ByVal i As Integer) As Double
            TonHours = (LossesDuringNonOpHours(i) + LossesDuringOpHours(i) + HeaterCoolingLoad(i, True)) / BTU_PER_TON_HOUR
        End Function

        ''' <summary>
        ''' kWh of the month: the refrigeration at KWPerTon plus the heaters.
        ''' </summary>
        Public Function UsageKWh(ByVal i As Integer) As Double
            UsageKWh = TonHours(i) * KWPerTon + HeaterCoolingLoad(i, False) / BTU_PER_KWH
        End Function

        ''' <summary>
        ''' Leaves every field as it was when the door has no row.
        ''' </summary>
        Public Sub LoadFromDB(ByVal iID As Integer, ByVal iDoor As Integer, ByVal bExisting As Boolean, ByRef Conn As Connection)
            Dim rs As Recordset
            Dim x As Integer

            rs = Conn.Execute("SELECT * FROM RCDoorsDoorType WHERE ID=" & CStr(iID) & " AND DoorNum=" & CStr(iDoor) & " AND Existing=" & IIf(bExisting, 1, 0))
            If Not rs.EOF Then
                OpensToConditionedSpace = SafeCInt(rs.Fields("OpensToConditionedSpace")) <> 0
                Width = SafeCDbl(rs.Fields("Width"))
                Height = SafeCDbl(rs.Fields("Height"))
                GapArea = SafeCDbl(rs.Fields("GapArea"))
                UFactor = SafeCDbl(rs.Fields("UFactor"))
                OpenUFactor = SafeCDbl(rs.Fields("OpenUFactor"))
                InsideTemp = SafeCDbl(rs.Fields("InsideTemp"))
                InsideRH = SafeCDbl(rs.Fields("InsideRH"))
                HeaterWatts = SafeCDbl(rs.Fields("HeaterWatts"))
                HeaterFraction = SafeCDbl(rs.Fields("HeaterFraction"))
                KWPerTon = SafeCDbl(rs.Fields("KWPerTon"))
                Operation.HoursPerDay = SafeCDbl(rs.Fields("HoursPerDay"))
                Operation.DaysPerWeek = SafeCDbl(rs.Fields("DaysPerWeek"))
                Operation.OpeningsPerHour = SafeCDbl(rs.Fields("OpeningsPerHour"))
                Operation.OpenTime = SafeCDbl(rs.Fields("OpenTime"))
                For x = 0 To 11
                    Operation.OutsideTemp(x) = SafeCDbl(rs.Fields("OutsideTemp_" & x))
                    Operation.OutsideHumid(x) = SafeCDbl(rs.Fields("OutsideRH_" & x))
                Next
            End If
            rs.Close()
        End Sub

        ''' <summary>
        ''' Adds the row, or rewrites it when the door is already stored.
        ''' </summary>
        Public Sub SaveToDB(ByVal iID As Integer, ByVal iDoor As Integer, ByVal bExisting As Boolean, ByRef Conn As Connection)
            Dim rs As New Recordset
            Dim x As Integer

            rs.Open("SELECT * FROM RCDoorsDoorType WHERE ID=" & CStr(iID) & " AND DoorNum=" & CStr(iDoor) & " AND Existing=" & IIf(bExisting, 1, 0), Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
            If rs.EOF Then
                rs.AddNew()
                rs.Fields("ID").Value = iID
                rs.Fields("DoorNum").Value = iDoor
                rs.Fields("Existing").Value = IIf(bExisting, 1, 0)
            End If
            rs.Fields("OpensToConditionedSpace").Value = IIf(OpensToConditionedSpace, 1, 0)
            rs.Fields("Width").Value = Width
            rs.Fields("Height").Value = Height
            rs.Fields("GapArea").Value = GapArea
            rs.Fields("UFactor").Value = UFactor
            rs.Fields("OpenUFactor").Value = OpenUFactor
            rs.Fields("InsideTemp").Value = InsideTemp
            rs.Fields("InsideRH").Value = InsideRH
            rs.Fields("HeaterWatts").Value = HeaterWatts
            rs.Fields("HeaterFraction").Value = HeaterFraction
            rs.Fields("KWPerTon").Value = KWPerTon
            rs.Fields("HoursPerDay").Value = Operation.HoursPerDay
            rs.Fields("DaysPerWeek").Value = Operation.DaysPerWeek
            rs.Fields("OpeningsPerHour").Value = Operation.OpeningsPerHour
            rs.Fields("OpenTime").Value = Operation.OpenTime
            For x = 0 To 11
                rs.Fields("OutsideTemp_" & x).Value = Operation.OutsideTemp(x)
                rs.Fields("OutsideRH_" & x).Value = Operation.OutsideHumid(x)
            Next
            rs.Update()
            rs.Close()
        End Sub
    End Class

End Module
