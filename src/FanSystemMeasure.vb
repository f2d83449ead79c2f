' Models one fan-system retrofit measure. It holds site inputs, the baseline and proposed fans and
' up to nine operating modes, saves them to and loads them from ADODB tables, and computes
' baseline and proposed kW, kWh and hours. CalculateResults first resets state through
' InitializeMeasure. It then runs GetKWBaseline and GetProposed, which loop over every fan and
' mode and call per-mode routines that combine fan-curve coefficients, inlet air density, motor,
' drive and VSD efficiencies. With power data, flow is first back-solved from kW by a goal seek
' and written into the mode's EstOperatingData, which later steps read. Warnings collect in
' ReportMessages, a trace in DebugMessages, and problems raise the ABORT_ flags.
Imports ADODB
Imports System.Text.RegularExpressions
Imports System.IO

<Serializable()> Public Class FanSystemMeasure
    ''' <summary>
    ''' Used only in GetAirDensityCity, as the divisor with the Rankine temperature, to turn
    ''' pressure in psi into a density.
    ''' </summary>
    Private Const GAS_CONSTANT As Double = 0.37027
    ''' <summary>
    ''' Starting pressure in GetAirDensityCity, from which the elevation term is subtracted.
    ''' </summary>
    Private Const STANDARD_PRESSURE As Double = 14.696
    ''' <summary>
    ''' Divides every horsepower and kW formula, so the power scales by rho / AIR_DENSITY_STD; an
    ''' inlet density equal to this constant gives a factor of exactly 1.
    ''' </summary>
    Private Const AIR_DENSITY_STD As Double = 0.075


    Private _Name As String
    Private _FanSystemType As FanSystemTypes
    Private _NumFans As Integer
    ''' <summary>
    ''' Starts at -1. It is used as the WeatherZone ID in the density lookups and as the input to
    ''' LookupWeatherIDZone.
    ''' </summary>
    Private _LocationCity As Integer
    Private _AmbientAirTemp As Boolean
    Private _InletAirTemp As Double
    Private _Exhaust As Boolean
    Private _DesignMaxFlow As Double
    Private _TotalStaticPressure As Double
    ''' <summary>
    ''' Declared with upper bound 1, so two slots, 0 and 1. The constructor fills only baseline slot
    ''' 0, and proposed slots stay Nothing until LoadFromDB or a caller assigns them. LoadFromDB
    ''' re-dimensions both arrays to _NumFans + 1 slots.
    ''' </summary>
    Private _BaselineFans(1) As FanProperties
    Private _ProposedFans(1) As FanProperties
    ''' <summary>
    ''' Only index 0 of the replacement-type arrays is saved and loaded, in the FanReplacementType1
    ''' and DriveReplacementType1 columns. GetProposed reads DriveReplacementType(i) for each fan i.
    ''' </summary>
    Private _FanReplacementType(1) As FanProperties.FanReplacementTypes
    Private _DriveReplacementType(1) As FanProperties.DriveReplacementTypes
    Private _NumOperatingModes As Integer
    ''' <summary>
    ''' Nine mode slots, 0 to 8, all created in the constructor. _NumOperatingModes says how many of
    ''' them are in use, and LoadFromDB fills the existing objects rather than creating new ones.
    ''' </summary>
    Private _OperatingModes(8) As OperatingMode
    Private _HourInputType As HourInputTypes
    Private _DataType As DataTypes
    ''' <summary>
    ''' Has 13 slots. Saving and loading use indexes 0 to 11, one per OperDays_ column.
    ''' </summary>
    Private _OperatingDaysPerMonth(12) As Integer
    Private _FullLoadEfficiency As Double
    Private _MinOperatingSpeed As Double
    Public CurrentScreen As Integer

    Private _ReportMessages As String
    ''' <summary>
    ''' Most code writes through the DebugMessages property, which starts a new line. Some
    ''' coefficient logging appends straight to this field so the values stay on the current line.
    ''' </summary>
    Private _DebugMessages As String

    ''' <summary>
    ''' In this class the calculation only sets these flags to True, and only InitializeMeasure
    ''' clears them.
    ''' </summary>
    Public ABORT_GOALSEEK As Boolean = False
    Public ABORT_VSD As Boolean = False
    Public ABORT_EXHAUST As Boolean = False
    Public ABORT_FAN_OP_FLOW As Boolean = False

    ''' <summary>
    ''' This field is not serialized, so a deserialized measure has no results object until
    ''' InitializeMeasure runs.
    ''' </summary>
    <NonSerialized()> Public _results As CalcResults.CALC_RESULTS

    Enum FanSystemTypes As Integer
        CENTRIFUGAL = 1
        AXIAL = 2
    End Enum

    Enum ReplacementTypes As Integer
        NO_CHANGE = 1
        FAN_ONLY = 2
        FAN_AND_MOTOR_ONLY = 3
        MOTOR_ONLY = 4
    End Enum

    Enum HourInputTypes As Integer
        YEARLY = 1
        DAILY = 2
    End Enum

    Enum DataTypes As Integer
        FLOW = 1
        POWER = 2
    End Enum

    ''' <summary>
    ''' Sets the defaults of a new, empty measure: one centrifugal fan, yearly hours, flow data and
    ''' no operating modes in use.
    ''' </summary>
    Sub New()
        _Name = ""
        _FanSystemType = FanSystemTypes.CENTRIFUGAL
        _NumFans = 1
        _LocationCity = -1
        _AmbientAirTemp = False
        _InletAirTemp = 0
        _Exhaust = False
        _DesignMaxFlow = 0
        _TotalStaticPressure = 0
        ' Runs once, because _NumFans was just set to 1, so only baseline slot 0 gets a fan
        ' object.
        For i = 0 To _NumFans - 1
            _BaselineFans(i) = New FanProperties
            _FanReplacementType(i) = FanProperties.FanReplacementTypes.NO_CHANGE
            _DriveReplacementType(i) = FanProperties.DriveReplacementTypes.NO_CHANGE
        Next
        _NumOperatingModes = 0
        _HourInputType = HourInputTypes.YEARLY
        _DataType = DataTypes.FLOW
        ' Fills all nine mode slots, so LoadFromDB and the property getters never meet a Nothing
        ' mode.
        For i = 0 To 8
            _OperatingModes(i) = New OperatingMode
        Next
        _FullLoadEfficiency = 0
        _MinOperatingSpeed = 0
    End Sub

    ''' <summary>
    ''' The scalar property setters from here on each raise their Changed event after storing the
    ''' value, even when the value is unchanged. The indexed properties raise no event.
    ''' </summary>
    Public Event NameChanged As EventHandler
    Public Property Name() As String
        Get
            Return _Name
        End Get
        Set(ByVal value As String)
            _Name = value
            RaiseEvent NameChanged(Me, New EventArgs())
        End Set
    End Property

    Public Event FanSystemTypeChanged As EventHandler
    Public Property FanSystemType() As FanSystemTypes
        Get
            Return _FanSystemType
        End Get
        Set(ByVal value As FanSystemTypes)
            _FanSystemType = value
            RaiseEvent FanSystemTypeChanged(Me, New EventArgs())
        End Set
    End Property

    Public Event NumFansChanged As EventHandler
    Public Property NumFans() As Integer
        Get
            Return _NumFans
        End Get
        Set(ByVal value As Integer)
            _NumFans = value
            RaiseEvent NumFansChanged(Me, New EventArgs())
        End Set
    End Property

    Public Event LocationCityChanged As EventHandler
    Public Property LocationCity() As Integer
        Get
            Return _LocationCity
        End Get
        Set(ByVal value As Integer)
            _LocationCity = value
            RaiseEvent LocationCityChanged(Me, New EventArgs())
        End Set
    End Property

    Public Event AmbientAirTempChanged As EventHandler
    Public Property AmbientAirTemp() As Boolean
        Get
            Return _AmbientAirTemp
        End Get
        Set(ByVal value As Boolean)
            _AmbientAirTemp = value
            RaiseEvent AmbientAirTempChanged(Me, New EventArgs())
        End Set
    End Property

    Public Event InletAirTempChanged As EventHandler
    Public Property InletAirTemp() As Double
        Get
            Return _InletAirTemp
        End Get
        Set(ByVal value As Double)
            _InletAirTemp = value
            RaiseEvent InletAirTempChanged(Me, New EventArgs())
        End Set
    End Property

    Public Event ExhaustChanged As EventHandler
    Public Property Exhaust() As Boolean
        Get
            Return _Exhaust
        End Get
        Set(ByVal value As Boolean)
            _Exhaust = value
            RaiseEvent ExhaustChanged(Me, New EventArgs())
        End Set
    End Property

    Public Event DesignMaxFlowChanged As EventHandler
    Public Property DesignMaxFlow() As Double
        Get
            Return _DesignMaxFlow
        End Get
        Set(ByVal value As Double)
            _DesignMaxFlow = value
            RaiseEvent DesignMaxFlowChanged(Me, New EventArgs())
        End Set
    End Property

    Public Event TotalStaticPressureChanged As EventHandler
    Public Property TotalStaticPressure() As Double
        Get
            Return _TotalStaticPressure
        End Get
        Set(ByVal value As Double)
            _TotalStaticPressure = value
            RaiseEvent TotalStaticPressureChanged(Me, New EventArgs())
        End Set
    End Property

    ''' <summary>
    ''' Being the Default property, measure(i) returns baseline fan i. No bounds check is made, so
    ''' an index past the array throws IndexOutOfRangeException.
    ''' </summary>
    Default Public Property BaselineFans(ByVal Idx As Integer) As FanProperties
        Get
            Return _BaselineFans(Idx)
        End Get
        Set(ByVal value As FanProperties)
            _BaselineFans(Idx) = value
        End Set
    End Property

    ''' <summary>
    ''' Can return Nothing for a slot that LoadFromDB did not fill, because proposed fans are only
    ''' stored when their own load succeeds.
    ''' </summary>
    Public Property ProposedFans(ByVal Idx As Integer) As FanProperties
        Get
            Return _ProposedFans(Idx)
        End Get
        Set(ByVal value As FanProperties)
            _ProposedFans(Idx) = value
        End Set
    End Property

    Public Property FanReplacementType(ByVal Idx As Integer) As FanProperties.FanReplacementTypes
        Get
            Return _FanReplacementType(Idx)
        End Get
        Set(ByVal value As FanProperties.FanReplacementTypes)
            _FanReplacementType(Idx) = value
        End Set
    End Property

    Public Property DriveReplacementType(ByVal Idx As Integer) As FanProperties.DriveReplacementTypes
        Get
            Return _DriveReplacementType(Idx)
        End Get
        Set(ByVal value As FanProperties.DriveReplacementTypes)
            _DriveReplacementType(Idx) = value
        End Set
    End Property

    Public Event NumOperatingModesChanged As EventHandler
    Public Property NumOperatingModes() As Integer
        Get
            Return _NumOperatingModes
        End Get
        Set(ByVal value As Integer)
            _NumOperatingModes = value
            RaiseEvent NumOperatingModesChanged(Me, New EventArgs())
        End Set
    End Property

    Public Property OperatingModes(ByVal Idx As Integer) As OperatingMode
        Get
            Return _OperatingModes(Idx)
        End Get
        Set(ByVal value As OperatingMode)
            _OperatingModes(Idx) = value
        End Set
    End Property

    Public Event HourInputTypeChanged As EventHandler
    Public Property HourInputType() As HourInputTypes
        Get
            Return _HourInputType
        End Get
        Set(ByVal value As HourInputTypes)
            _HourInputType = value
            RaiseEvent HourInputTypeChanged(Me, New EventArgs())
        End Set
    End Property

    Public Event DataTypeChanged As EventHandler
    Public Property DataType() As DataTypes
        Get
            Return _DataType
        End Get
        Set(ByVal value As DataTypes)
            _DataType = value
            RaiseEvent DataTypeChanged(Me, New EventArgs())
        End Set
    End Property

    ''' <summary>
    ''' Valid indexes run from 0 to 12, but only 0 to 11 are saved and loaded.
    ''' </summary>
    Public Property OperatingDaysPerMonth(ByVal Idx As Integer) As Integer
        Get
            Return _OperatingDaysPerMonth(Idx)
        End Get
        Set(ByVal value As Integer)
            _OperatingDaysPerMonth(Idx) = value
        End Set
    End Property

    Public Event FullLoadEfficiencyChanged As EventHandler
    Public Property FullLoadEfficiency() As Double
        Get
            Return _FullLoadEfficiency
        End Get
        Set(ByVal value As Double)
            _FullLoadEfficiency = value
            RaiseEvent FullLoadEfficiencyChanged(Me, New EventArgs())
        End Set
    End Property

    Public Event MinOperatingSpeedChanged As EventHandler
    Public Property MinOperatingSpeed() As Double
        Get
            Return _MinOperatingSpeed
        End Get
        Set(ByVal value As Double)
            _MinOperatingSpeed = value
            RaiseEvent MinOperatingSpeedChanged(Me, New EventArgs())
        End Set
    End Property


    Public Event ReportMessagesChanged As EventHandler
    ''' <summary>
    ''' Assigning appends rather than replaces. The first message gets a "- " prefix and later ones
    ''' get a CRLF plus "- ". Clearing must go through the field, as InitializeMeasure does. A
    ''' Nothing field compares equal to "" in Visual Basic, so the first message after construction
    ''' gets no leading line break.
    ''' </summary>
    Public Property ReportMessages() As String
        Get
            Return _ReportMessages
        End Get
        Set(ByVal value As String)
            If _ReportMessages = "" Then
                _ReportMessages = "- " & value
            Else
                _ReportMessages &= vbCrLf & "- " & value
            End If
            RaiseEvent ReportMessagesChanged(Me, New EventArgs())
        End Set
    End Property

    Public Event DebugMessagesChanged As EventHandler
    ''' <summary>
    ''' Joins messages with vbNewLine and no prefix. Assigning "" to a non-empty log adds an empty
    ''' line, which the calculation uses as a separator. Assigning "" to an empty log leaves it
    ''' empty.
    ''' </summary>
    Public Property DebugMessages() As String
        Get
            Return _DebugMessages
        End Get
        Set(ByVal value As String)
            If _DebugMessages = "" Then
                _DebugMessages = value
            Else
                _DebugMessages &= vbNewLine & value
            End If
            RaiseEvent DebugMessagesChanged(Me, New EventArgs())
        End Set
    End Property

    ''' <summary>
    ''' A step lookup: it takes the row with the largest SpeedFraction not above the argument, with
    ''' no interpolation. For rows at 0.5 and 0.6, an input of 0.55 returns the 0.5 row's value. An
    ''' input below every row returns 0.
    ''' </summary>
    Public ReadOnly Property VSDNormalizedEfficiency(ByVal speedFraction As Double) As Double
        Get
            Dim sSQL As String
            Dim rs As Recordset
            Dim result As Double

            result = 0
            sSQL = "SELECT * FROM FanSystemVSDEfficiency WHERE "
            sSQL &= "SpeedFraction <= " & CStr(speedFraction) & " Order by SpeedFraction DESC"
            ' Runs on the shared WorkingDatabase connection, not on the connection passed to
            ' LoadFromDB or SaveToDB.
            rs = WorkingDatabase.Execute(sSQL)
            If Not rs.EOF Then
                result = SafeCDbl(rs.Fields("NormalizedEfficiency"))
            End If
            rs.Close()

            Return result
        End Get
    End Property

    ''' <summary>
    ''' Loads the measure row, then its baseline fans, proposed fans and operating modes, all keyed
    ''' by the same ID. If no measure row exists it returns at once and the object keeps its current
    ''' state.
    ''' </summary>
    Sub LoadFromDB(ByVal ID As Integer, ByRef Conn As ADODB.Connection)
        Dim rs As Recordset
        Dim sSQL As String
        Dim x As Integer


        'Load Fan System
        sSQL = "SELECT * FROM FanSystemMeasure WHERE ID=" & CStr(ID)
        rs = Conn.Execute(sSQL)
        If rs.EOF Then
            rs.Close()
            Exit Sub
        End If
        _Name = SafeCStr(rs.Fields("Name"))
        _FanSystemType = CType(SafeCInt(rs.Fields("FanSystemType")), FanSystemTypes)
        _NumFans = SafeCInt(rs.Fields("NumFans"))
        ' A stored fan count of 0 becomes 1, so the fan loops below and in the calculation run at
        ' least once.
        _NumFans = CInt(IIf(_NumFans = 0, 1, _NumFans))
        _LocationCity = SafeCInt(rs.Fields("LocationCity"))
        ' Any nonzero stored integer reads as True. SaveToDB writes 1 or 0, to match.
        _AmbientAirTemp = CBool(IIf(SafeCInt(rs.Fields("AmbientAirTemp")) = 0, False, True))
        _InletAirTemp = SafeCDbl(rs.Fields("InletAirTemp"))
        _Exhaust = CBool(IIf(SafeCInt(rs.Fields("Exhaust")) = 0, False, True))
        _DesignMaxFlow = SafeCDbl(rs.Fields("DesignFlow"))
        _TotalStaticPressure = SafeCDbl(rs.Fields("TotalStaticPressure"))
        _NumOperatingModes = SafeCInt(rs.Fields("NumOperatingModes"))
        _HourInputType = CType(SafeCInt(rs.Fields("HourInputType")), HourInputTypes)

        _DataType = CType(SafeCInt(rs.Fields("DataType")), DataTypes)

        ' Goes through the indexed property to fill months 0 to 11 from the columns OperDays_0 to
        ' OperDays_11.
        For x = 0 To 11
            OperatingDaysPerMonth(x) = SafeCInt(rs.Fields("OperDays_" & x))
        Next
        _FullLoadEfficiency = SafeCDbl(rs.Fields("VSDFullLoadEfficiency"))
        _MinOperatingSpeed = SafeCDbl(rs.Fields("VSDMinOperatingSpeed"))
        _FanReplacementType(0) = CType(SafeCInt(rs.Fields("FanReplacementType1")), FanProperties.FanReplacementTypes)
        _DriveReplacementType(0) = CType(SafeCInt(rs.Fields("DriveReplacementType1")), FanProperties.DriveReplacementTypes)
        ' Loaded straight into the field: the ReportMessages setter would add a "- " prefix and
        ' append to the existing text.
        _ReportMessages = SafeCStr(rs.Fields("ReportMessages"))
        rs.Close()

        x = 0
        ' ReDim without Preserve throws away the constructor's fan, and every baseline slot from 0
        ' to _NumFans - 1 gets a new FanProperties loaded with the baseline flag True.
        ReDim _BaselineFans(_NumFans)
        For x = 0 To _NumFans - 1
            _BaselineFans(x) = New FanProperties
            _BaselineFans(x).LoadFromDB(ID, x, True, Conn)
        Next

        'Load proposed fan data
        x = 0
        ReDim _ProposedFans(_NumFans)
        For x = 0 To _NumFans - 1
            ' A new object is made on every pass. It is kept only when its LoadFromDB returns
            ' True, so a proposed fan with no stored row leaves its slot Nothing.
            Dim tempFanProp As New FanProperties
            If tempFanProp.LoadFromDB(ID, x, False, Conn) Then
                _ProposedFans(x) = tempFanProp
            End If
        Next

        ' Loads into the preallocated mode objects. This requires _NumOperatingModes to be no more
        ' than 9, the number of slots.
        For x = 0 To _NumOperatingModes - 1
            _OperatingModes(x).LoadFromDB(ID, x, Conn)
        Next
    End Sub

    ''' <summary>
    ''' Writes the measure row as an update or an insert through an optimistic, dynamic recordset.
    ''' The child rows are then replaced by deleting all rows for this ID and inserting the current
    ''' ones.
    ''' </summary>
    Sub SaveToDB(ByVal ID As Integer, ByRef Conn As ADODB.Connection)
        Dim rs As New Recordset
        Dim x As Integer

        rs.Open("SELECT * FROM FanSystemMeasure WHERE ID=" & CStr(ID), Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        ' No row exists for this ID, so a new one is added and given the key before the fields are
        ' set.
        If rs.EOF Then
            rs.AddNew()
            rs.Fields("ID").Value = ID
        End If
        rs.Fields("Name").Value = _Name
        rs.Fields("FanSystemType").Value = _FanSystemType
        rs.Fields("NumFans").Value = _NumFans
        rs.Fields("LocationCity").Value = _LocationCity
        ' Booleans are stored as 1 and 0, which LoadFromDB reads back as nonzero meaning True.
        rs.Fields("AmbientAirTemp").Value = IIf(_AmbientAirTemp, 1, 0)
        rs.Fields("InletAirTemp").Value = _InletAirTemp
        rs.Fields("Exhaust").Value = IIf(_Exhaust, 1, 0)
        rs.Fields("DesignFlow").Value = _DesignMaxFlow
        rs.Fields("TotalStaticPressure").Value = _TotalStaticPressure
        rs.Fields("NumOperatingModes").Value = _NumOperatingModes
        rs.Fields("HourInputType").Value = _HourInputType
        rs.Fields("DataType").Value = _DataType
        For x = 0 To 11
            rs.Fields("OperDays_" & x).Value = OperatingDaysPerMonth(x)
        Next
        rs.Fields("VSDFullLoadEfficiency").Value = _FullLoadEfficiency
        rs.Fields("VSDMinOperatingSpeed").Value = _MinOperatingSpeed
        rs.Fields("FanReplacementType1").Value = _FanReplacementType(0)
        rs.Fields("DriveReplacementType1").Value = _DriveReplacementType(0)
        rs.Fields("ReportMessages").Value = _ReportMessages
        rs.Update()
        rs.Close()
        rs = Nothing

        'Delete all fan properties for this specific proposed fan system
        Conn.Execute("DELETE FROM FanSystemProperties WHERE ID=" & CStr(ID))
        'Save all fan properties for this specific proposed fan system
        x = 0
        ' Slots that are Nothing are skipped. The delete just above has already removed the old
        ' rows, so a missing fan ends up with no stored row at all.
        For x = 0 To _NumFans - 1
            If _BaselineFans(x) IsNot Nothing Then
                _BaselineFans(x).SaveToDB(ID, x, True, Conn)
            End If
        Next
        For x = 0 To _NumFans - 1
            If _ProposedFans(x) IsNot Nothing Then
                _ProposedFans(x).SaveToDB(ID, x, False, Conn)
            End If
        Next
        ' The same delete-then-insert pattern for modes. Only the first _NumOperatingModes modes
        ' are written, so modes past that count are dropped from storage.
        Conn.Execute("DELETE FROM FanSystemOperatingMode WHERE ID=" & CStr(ID))
        For x = 0 To _NumOperatingModes - 1
            _OperatingModes(x).SaveToDB(ID, x, Conn)
        Next
    End Sub

    ''' <summary>
    ''' Writes the message fields directly, because the property setters would append instead of
    ''' clear. This is the only place in the class that clears the ABORT_ flags.
    ''' </summary>
    Public Sub InitializeMeasure()
        _results = New CalcResults.CALC_RESULTS()
        _ReportMessages = ""
        _DebugMessages = ""

        ABORT_GOALSEEK = False
        ABORT_VSD = False
        ABORT_EXHAUST = False
        ABORT_FAN_OP_FLOW = False
    End Sub

    ''' <summary>
    ''' Returns the baseline and proposed kW, kWh and hours, wrapped in a CALC_RESULTS2.
    ''' </summary>
    Public Function CalculateResults() As CalcResults.CALC_RESULTS2

        '*****************************************************************************
        Dim results As CalcResults.CALC_RESULTS2

        ' Must come first: it creates the _results object the steps below write into, and it
        ' clears messages and flags from any earlier run.
        InitializeMeasure()
        DebugMessages = ""
        DebugMessages = "*****************************************************************"
        ' These header lines are more than decoration. GetCurveCoefficients searches DebugMessages
        ' for "Baseline Fan" and "Proposed Fan" to decide whether to log the coefficients, once
        ' per section.
        DebugMessages = "* Baseline Fan"
        DebugMessages = "*****************************************************************"
        Dim dBaseline() As Double = GetKWBaseline()
        ' Index 0 holds kW, 1 kWh and 2 hours. kW is rounded to one decimal and the others to
        ' whole numbers, using Math.Round's default round-half-to-even.
        _results.dBaselineKW = Math.Round(dBaseline(0), 1)
        _results.dBaselineKWH = Math.Round(dBaseline(1))
        _results.dBaselineHourMod = Math.Round(dBaseline(2))

        DebugMessages = ""
        DebugMessages = "*****************************************************************"
        DebugMessages = "* Proposed Fan"
        DebugMessages = "*****************************************************************"
        Dim dProposed() As Double = GetProposed()
        _results.dProposedKW = Math.Round(dProposed(0), 1)
        _results.dProposedKWH = Math.Round(dProposed(1))
        _results.dProposedHourMod = Math.Round(dProposed(2))

        ' Only BaseResults is filled on the returned wrapper.
        results = New CalcResults.CALC_RESULTS2

        results.BaseResults = _results
        Return results
    End Function

    ''' <summary>
    ''' Takes the first space-separated token of the zone's demand-hours text, appends a fixed year
    ''' and parses it with CDate under the current culture. The callers use only the month. If the
    ''' token were "7/1", the result would fall in July and give month index 6.
    ''' </summary>
    Function getStartDate(ByRef iZone As Integer) As Date
        Dim x As Date
        Dim fields() As String

        Dim obj = DatabaseFuncs.GetDemandHours(iZone)
        fields = obj.Split(" "c)


        x = CDate(fields(0) & "/2011")

        Return x
    End Function

    ''' <summary>
    ''' Returns one line per mode whose flow exceeds DesignMaxFlow, and sets ABORT_FAN_OP_FLOW for
    ''' each such mode. Separately, it adds a report warning whenever a damper-controlled fan would
    ''' run below 90% of its rated flow. It reads ProposedFans(0), so a proposed fan must be loaded.
    ''' </summary>
    Function IsValidFanOperatingFlow() As String
        Dim iFanOpFlow As Integer, i As Integer
        ' The 90% thresholds are converted to Integer, so they are rounded: a rated flow of 10000
        ' gives 9000.
        Dim iMinFanFlowBaseline As Integer = Me.BaselineFans(0).Flow * 0.9
        Dim iMinFanFlowProposed As Integer = Me.ProposedFans(0).Flow * 0.9

        Dim rValue = ""
        Dim OM As OperatingMode

        For i = 0 To Me.NumOperatingModes - 1
            OM = Me.OperatingModes(i)
            ' IIf evaluates both operands and returns an Object, which is converted to Integer
            ' here. This makes the comparisons below whole-number comparisons.
            iFanOpFlow = IIf(Me.DataType = DataTypes.FLOW, OM.AvgOperatingData, OM.EstOperatingData)
            If iFanOpFlow > Me.DesignMaxFlow Then
                rValue &= OM.Description & " - Fan flow exceeds system maximum." & vbNewLine
                ABORT_FAN_OP_FLOW = True
            End If
            ' b1 and b2 are True when the baseline fan or the proposed fan uses outlet dampers of
            ' either the centrifugal or the axial kind.
            Dim b1 = Me.BaselineFans(0).ControlType = FanProperties.ControlTypes.CENTRIFUGAL_OUTLET_DAMPERS Or _
                    Me.BaselineFans(0).ControlType = FanProperties.ControlTypes.AXIAL_OUTLET_DAMPERS
            Dim b2 = Me.ProposedFans(0).ControlType = FanProperties.ControlTypes.CENTRIFUGAL_OUTLET_DAMPERS Or _
                    Me.ProposedFans(0).ControlType = FanProperties.ControlTypes.AXIAL_OUTLET_DAMPERS
            ' Can fire for several modes, and each time it appends the same text to ReportMessages
            ' again.
            If (b1 And iFanOpFlow < iMinFanFlowBaseline) Or ((b2 And iFanOpFlow < iMinFanFlowProposed)) Then
                Me.ReportMessages = "One or more operating flows may be too low for stable fan operation" & vbCrLf & _
                    "– please confirm using fan curve data prior to proceeding."
            End If

        Next
        Return rValue
    End Function

    ''' <summary>
    ''' For every baseline fan and mode, it gets the per-mode {kW, kWh, hours}. It sums kWh and
    ''' hours over all modes, but computes kW as an hours-weighted average over on-peak modes only.
    ''' </summary>
    Function GetKWBaseline() As Double()
        Dim KWBaselineOffPeak As Double, KWBaselineOnPeak As Double
        Dim KWHBaselineOffPeak As Double, KWHBaselineOnPeak As Double
        Dim HOURSOffPeak As Double, HOURSOnPeak As Double
        Dim KWOffPeakFan As Double, KWOnPeakFan As Double, i As Integer
        Dim KWBaseline(2) As Double
        Dim KWBaselineHighest(2) As Double
        Dim startHour As Double, endHour As Double
        Dim startDemandHours As Integer, endDemandHours As Integer
        Dim startDate As Date, zoneID As String


        zoneID = "PrimDates" & CStr(GlobalVars.iProjectYear)
        ' The weather zone found for the city, plus one, picks the demand-hours row that
        ' getStartDate reads.
        Dim iZone As Int16 = DatabaseFuncs.LookupWeatherIDZone(Me.LocationCity) + 1
        startDate = getStartDate(iZone)

        ' Both values are zero-based month indexes into each mode's Profile. The end month is the
        ' month two days after the start. It is the same as the start month unless the start falls
        ' on one of the month's last two days: a start on January 30 gives indexes 0 and 1.
        startDemandHours = startDate.Month - 1
        endDemandHours = DatePart("M", DateAdd(DateInterval.Day, 2, startDate)) - 1

        'Initialize values
        HOURSOffPeak = 0
        KWBaselineOffPeak = 0
        For i = 0 To _NumFans - 1
            For j = 0 To NumOperatingModes - 1
                DebugMessages = "Operating Mode: " & OperatingModes(j).Description

                KWBaseline = GetKWBaseline(BaselineFans(i), OperatingModes(j))

                ' This running maximum is replaced by the hours-weighted average once the loops
                ' finish. Off-peak modes add only to the kWh and hours totals.
                If OperatingModes(j).IsOnPeak = True Then       'Baseline power represented in Fan Interface screen
                    KWBaselineHighest(0) = Math.Max(KWBaselineHighest(0), KWBaseline(0))

                    ' For daily input, the weight is the average of the profile values at the two
                    ' month indexes, and a mode counts only if its start-month value is at least
                    ' 1. Profile values 8 and 10 at 5 kW add 9 hours and 45 kWh.
                    If HourInputType = HourInputTypes.DAILY Then
                        If OperatingModes(j).Profile(startDemandHours) >= 1 Then
                            startHour = OperatingModes(j).Profile(startDemandHours)
                            endHour = OperatingModes(j).Profile(endDemandHours)
                            KWOffPeakFan = KWBaseline(0) * OperatingModes(j).Profile(startDemandHours)
                            KWOnPeakFan = KWBaseline(0) * OperatingModes(j).Profile(endDemandHours)
                            HOURSOnPeak += (startHour + endHour) / 2
                            KWHBaselineOnPeak += (KWOffPeakFan + KWOnPeakFan) / 2
                        End If
                    Else
                        ' For yearly input, each on-peak mode is weighted by its HoursPerYear.
                        HOURSOnPeak += OperatingModes(j).HoursPerYear
                        KWHBaselineOnPeak += KWBaseline(0) * OperatingModes(j).HoursPerYear
                    End If
                End If

                KWBaselineHighest(1) += KWBaseline(1)
                KWBaselineHighest(2) += KWBaseline(2)
                DebugMessages = "Baseline Fan kW [" & CStr(i) & "," & CStr(j) & "]: " & CStr(KWBaseline(0))
                DebugMessages = "Baseline Fan kWh[" & CStr(i) & "," & CStr(j) & "]: " & CStr(KWBaseline(1))
                DebugMessages = "Baseline Fan Hrs[" & CStr(i) & "," & CStr(j) & "]: " & CStr(KWBaseline(2))
                DebugMessages = "*****************************************************************"
            Next
        Next

        ' With 10 kW for 1000 h and 20 kW for 3000 h on peak, the result is (10000 + 60000) / 4000
        ' = 17.5 kW. It is zero when no on-peak hours were counted.
        KWBaselineHighest(0) = IIf(HOURSOnPeak > 0, KWHBaselineOnPeak / HOURSOnPeak, 0)
        DebugMessages = "Total Baseline kW =" & CStr(KWBaselineHighest(0))
        DebugMessages = "Total Baseline kWh=" & CStr(KWBaselineHighest(1))
        DebugMessages = "Total Baseline hrs=" & CStr(KWBaselineHighest(2))

        Return KWBaselineHighest


    End Function

    ''' <summary>
    ''' Same aggregation as GetKWBaseline, for the proposed fans. A fan whose drive replacement
    ''' includes a VSD goes through GetKW_VSD, and any other goes through GetKWProposed.
    ''' </summary>
    Private Function GetProposed() As Double()
        Dim KW As Double()
        Dim KWbaseline As Double()
        Dim KWBaselineOffPeak As Double, KWBaselineOnPeak As Double
        Dim KWHBaselineOffPeak As Double, KWHBaselineOnPeak As Double
        Dim HOURSOffPeak As Double, HOURSOnPeak As Double
        Dim KWOffPeakFan As Double, KWOnPeakFan As Double, i As Integer
        Dim KWProposed(2) As Double
        Dim startHour As Double, endHour As Double
        Dim startDemandHours As Integer, endDemandHours As Integer
        Dim startDate As Date, zoneID As String


        zoneID = "PrimDates" & CStr(GlobalVars.iProjectYear)
        Dim iZone As Int16 = DatabaseFuncs.LookupWeatherIDZone(Me.LocationCity) + 1
        startDate = getStartDate(iZone)

        startDemandHours = startDate.Month - 1
        endDemandHours = DatePart("M", DateAdd(DateInterval.Day, 2, startDate)) - 1

        'Initialize values
        HOURSOffPeak = 0
        KWBaselineOffPeak = 0
        For i = 0 To _NumFans - 1
            For j = 0 To NumOperatingModes - 1
                DebugMessages = "Operating Mode: " & OperatingModes(j).Description

                ' Fan i's own drive replacement type decides the routine. Both VSD variants take
                ' the variable-speed path.
                If DriveReplacementType(i) = FanProperties.DriveReplacementTypes.VSD Or DriveReplacementType(i) = FanProperties.DriveReplacementTypes.VSD_AND_RUBBER_CHAIN_DRIVE Then
                    KW = GetKW_VSD(ProposedFans(i), OperatingModes(j))

                Else

                    KW = GetKWProposed(ProposedFans(i), OperatingModes(j))
                End If

                If OperatingModes(j).IsOnPeak = True Then
                    ' As in the baseline, this running maximum is overwritten by the
                    ' hours-weighted average after the loops.
                    KWProposed(0) = Math.Max(KWProposed(0), KW(0))

                    If HourInputType = HourInputTypes.DAILY Then
                        If OperatingModes(j).Profile(startDemandHours) >= 1 Then
                            startHour = OperatingModes(j).Profile(startDemandHours)
                            endHour = OperatingModes(j).Profile(endDemandHours)
                            KWOffPeakFan = KW(0) * OperatingModes(j).Profile(startDemandHours)
                            KWOnPeakFan = KW(0) * OperatingModes(j).Profile(endDemandHours)
                            HOURSOnPeak += (startHour + endHour) / 2
                            KWHBaselineOnPeak += (KWOffPeakFan + KWOnPeakFan) / 2
                        End If
                    Else
                        HOURSOnPeak += OperatingModes(j).HoursPerYear
                        KWHBaselineOnPeak += KW(0) * OperatingModes(j).HoursPerYear
                    End If
                End If

                KWProposed(1) += KW(1)
                KWProposed(2) += KW(2)
                DebugMessages = "Proposed Fan kW [" & CStr(i) & "," & CStr(j) & "]: " & CStr(KW(0))
                DebugMessages = "Proposed Fan kWh[" & CStr(i) & "," & CStr(j) & "]: " & CStr(KW(1))
                DebugMessages = "Proposed Fan Hrs[" & CStr(i) & "," & CStr(j) & "]: " & CStr(KW(2))
                DebugMessages = "*****************************************************************"
            Next
        Next

        ' The same on-peak weighted average as the baseline, so the two kW figures are directly
        ' comparable.
        KWProposed(0) = IIf(HOURSOnPeak > 0, KWHBaselineOnPeak / HOURSOnPeak, 0)
        DebugMessages = "Total Proposed kW =" & CStr(KWProposed(0))
        DebugMessages = "Total Proposed kWh=" & CStr(KWProposed(1))
        DebugMessages = "Total Proposed hrs=" & CStr(KWProposed(2))

        Return KWProposed
    End Function

    ''' <summary>
    ''' Computes kW, kWh and hours for one variable-speed proposed fan in one mode, returned as {kW,
    ''' kWh, hours}. Returns all zeros early when power data could not be turned into a flow, or
    ''' when the goal seek finds no full-speed flow for the VSD.
    ''' </summary>
    Private Function GetKW_VSD(ByRef fan As FanProperties, ByRef operatingMode As OperatingMode) As Double()
        '**********************************************************************
        Dim Qop As Double, Pop As Double, Effop As Double, PLmotor As Double, EFFdrive As Double
        Dim KW As Double, KWH As Double, SF As Double, PES As Double, Pmax As Double, SL As Double
        Dim results() As Double = {0.0, 0.0, 0.0}
        Dim rho As Double
        Dim n As Double
        Dim n_VFD As Double
        Dim n_Motor As Double
        Dim Kp As Double
        Dim PhpAtFan As Double

        DebugMessages = "Calculating kW for VFD"

        ' Power data is first turned into a flow on the existing fan's curve, where the kW was
        ' measured, and written back to the mode's EstOperatingData, which the Qop line and
        ' SolveForVSD then read. ABORT_GOALSEEK is never reset here, so after one failed solve
        ' every later call returns zeros until InitializeMeasure runs.
        If Me.DataType = DataTypes.POWER Then
            operatingMode.EstOperatingData = GetFlowFromKW(_BaselineFans(Array.IndexOf(_ProposedFans, fan)), operatingMode)
            DebugMessages = "Estimated Flow= " & CStr(operatingMode.EstOperatingData)
            If ABORT_GOALSEEK Then
                Return results
            End If

        End If

        'Determine rho from Tin, Elevation, and RH
        rho = GetAirDensityFanInlet()
        DebugMessages = "Air Density= " & CStr(rho)

        ' The mode's required flow: measured flow for FLOW data, or the estimate just written for
        ' POWER data.
        Qop = IIf(DataType = DataTypes.FLOW, operatingMode.AvgOperatingData, operatingMode.EstOperatingData)
        Dim Qbep As Double = fan.Flow
        DebugMessages = "Qop=  " & Qop
        DebugMessages = "Qbep= " & Qbep

        'Solving for Total Pressure at Qop
        '*******************************************************************
        'After solving for new VFD Speed, SL
        Dim Q1 As Double = SolveForVSD(fan, operatingMode)
        ' Q1 is the flow the goal seek solves for this fan against the system curve. A failed
        ' solve returns zeros.
        If ABORT_GOALSEEK Then Return results

        ' n is Q1 as a fraction of the fan's rated flow. For example, 8000 over 10000 gives 0.8.
        n = Q1 / Qbep
        DebugMessages = "Q1=   " & Q1
        DebugMessages = "Qn=   " & n

        'Determining system curve constants (only if a VSD is being used)

        Dim Psmax As Double
        Psmax = Me.TotalStaticPressure
        ' For exhaust systems, the system curve ends at the pressure the fan curve gives at design
        ' flow, not at the entered static pressure.
        If Exhaust Then
            Psmax = ExhaustPressureSystemMax(fan, operatingMode)
        End If
        ' A square-law system curve through the origin and (DesignMaxFlow, Psmax). With Psmax = 4
        ' and Qop at half the design flow, Pop = 4 × 0.25 = 1.
        Pop = (Psmax / (Me.DesignMaxFlow ^ 2)) * (Qop ^ 2)
        DebugMessages = "Pop = " & Pop
        DebugMessages = "Pbep= " & Psmax

        Kp = 1
        Dim FanCoefficients() As Double = GetCurveCoefficients(fan.FanType)

        ' Coefficients 5 to 8 form a cubic in n that scales the fan's rated efficiency. The result
        ' stays a percentage, which is why it is divided by 100 below.
        Effop = (FanCoefficients(8) * n ^ 3 + FanCoefficients(7) * n ^ 2 + FanCoefficients(6) * n + FanCoefficients(5)) * fan.Efficiency
        DebugMessages = "Fan Efficiency= " & Effop

        ' n_VFD is the speed fraction. Without exhaust it is the required flow over the full-speed
        ' flow Q1: 6000 over 8000 gives 0.75. With exhaust it is the required flow over the design
        ' flow.
        If Not Exhaust Then
            n_VFD = Qop / Q1                                            'Baseline N (n) calculation
        Else
            n_VFD = Qop / DesignMaxFlow
        End If
        DebugMessages = "nvsd/nmotor =" & n_VFD

        ' MinOperatingSpeed is a percentage. Falling below it sets ABORT_VSD and adds a report
        ' line, but the kW calculation still goes on.
        If n_VFD < (MinOperatingSpeed / 100) Then
            ABORT_VSD = True
            ReportMessages = "Operating Mode '" & operatingMode.Description & "' requires VFD operation below its minimum allowable range."
        End If

        ' The VSD efficiency is the entered full-load percentage times the stepped normalized
        ' efficiency at this speed fraction.
        PES = (FullLoadEfficiency / 100) * VSDNormalizedEfficiency(n_VFD)
        DebugMessages = "VFD Efficiency= " & PES

        PhpAtFan = Kp * (Qop * Pop * rho / (6349.6 * (Effop / 100) * AIR_DENSITY_STD))
        DebugMessages = "Estimated Motor HP= " & PhpAtFan

        ' This is the load fraction of the motor. Above the service factor it is reported as
        ' undersized, and below 0.5 as oversized. Both are warnings only.
        PLmotor = PhpAtFan / fan.DriveMotor.Size

        If PLmotor > fan.DriveMotor.ServiceFactor Then
            DebugMessages = "*** " & operatingMode.Description & " - PROPOSED MOTOR APPEARS UNDERSIZED FOR LOAD. ESTIMATED MOTOR HP IS " & Format(PhpAtFan, "#,##0.#") & " ***"
            ReportMessages = operatingMode.Description & " - Proposed motor appears undersized for load. Estimated motor HP is " & Format(PhpAtFan, "#,##0.#")
        ElseIf PLmotor < 0.5 Then
            DebugMessages = "*** " & operatingMode.Description & " - PROPOSED MOTOR APPEARS OVERSIZED FOR LOAD. ESTIMATED MOTOR HP IS " & Format(PhpAtFan, "#,##0.#") & " ***"
            ReportMessages = operatingMode.Description & " - Proposed motor appears oversized for load. Estimated motor HP is " & Format(PhpAtFan, "#,##0.#")
        End If

        ' PLmotor now holds the motor efficiency at that load fraction, not the load fraction
        ' itself.
        PLmotor = fan.DriveMotor.Efficiency(PLmotor)
        DebugMessages = "Motor Part. Load= " & PLmotor

        EFFdrive = GetDriveEfficiency(fan)

        'Solving for kW at Qop
        KW = 0.7457 * Kp * (Qop * Pop * rho / (6349.6 * (Effop / 100) * EFFdrive * PLmotor * PES * AIR_DENSITY_STD))

        ' On/off control scales the mode's hours by Q1 over AvgOperatingData: 8000 × 4000 h /
        ' 10000 gives 3200 h.
        If fan.ControlType = FanProperties.ControlTypes.CENTRIFUGAL_ON_OFF Or fan.ControlType = FanProperties.ControlTypes.AXIAL_ON_OFF Then
            ' Add hours corresponding to output from this fan at *or higher than* required flowrate (Q1)
            Dim HO As Double
            HO = (Q1 * operatingMode.HoursPerYear) / operatingMode.AvgOperatingData
            KWH = KW * HO
            results(2) = HO
        Else
            KWH = KW * operatingMode.HoursPerYear
            results(2) = operatingMode.HoursPerYear
        End If
        results(0) = KW
        results(1) = KWH
        Return results

    End Function

    ''' <summary>
    ''' Inverts the kW formula. It evaluates the motor and drive efficiencies at the fan's curve
    ''' operating point, then turns the measured kW into the value the goal seek must match, and
    ''' returns the flow the seek finds.
    ''' </summary>
    Private Function GetFlowFromKW(ByRef fan As FanProperties, ByRef operatingMode As OperatingMode) As Double
        Dim KWHbaselineAtFan As Double, Qop As Double, Pop As Double, Effop As Double, PLmotor As Double, EFFdrive As Double
        Dim KW As Double, KWH As Double, Intermediate As Double, Qest As Double, Kp As Double, PhpAtFan As Double
        Dim rho As Double


        DebugMessages = "*****************************************************************"
        DebugMessages = "* Estimate Flow from KW"
        DebugMessages = "*****************************************************************"

        ' With POWER data, AvgOperatingData holds the measured kW, not a flow.
        Dim KWBaseline = operatingMode.AvgOperatingData
        DebugMessages = "Operating Point kW= " & KWBaseline

        Kp = 1
        DebugMessages = "Kp (Compr. Factor)= " & Kp

        'Determine rho from Tin, Elevation, and RH
        rho = GetAirDensityFanInlet()
        DebugMessages = "Air Density= " & CStr(rho)

        'Determining fan curve constants from fan type
        Qop = GetFanFlow(fan, operatingMode)
        Pop = GetPressure_op(fan, operatingMode)                       'Solving for Total Compression
        Effop = GetEfficiency_op(fan, operatingMode)

        PhpAtFan = Kp * (Qop * Pop * rho / (6349.6 * (Effop / 100) * AIR_DENSITY_STD))
        PLmotor = fan.DriveMotor.Efficiency(PhpAtFan / fan.DriveMotor.Size)
        DebugMessages = "Elec. Motor Efficiency= " & PLmotor

        'Solving for Static Efficiency Drive(EFFdrive)
        EFFdrive = GetDriveEfficiency(fan)
        DebugMessages = "Drive Efficiency= " & EFFdrive
        ' Rearranging the kW formula: this equals Q × P / (Eff / 100), the value the fan curve
        ' must produce at the solved flow for the measured kW to hold.
        Intermediate = (KWBaseline * 6349.6 * EFFdrive * PLmotor * AIR_DENSITY_STD) / (0.7457 * Kp * rho)
        DebugMessages = "Intermediate Value= " & Intermediate

        Qest = SolveForEstFlow(fan, operatingMode, Intermediate)
        DebugMessages = "Estimated Flow= " & CStr(Qest)

        ' A flow above the design flow is only reported. The estimate is still returned and used.
        If Qest > DesignMaxFlow Then
            DebugMessages = "*** ESTIMATED FAN FLOW EXCEEDS FAN DESIGN FLOW ***"
            ReportMessages = "Estimated Fan Flow Exceeds Fan Design Flow"
        End If

        DebugMessages = "*****************************************************************"

        Return Qest

    End Function

    ''' <summary>
    ''' Computes {kW, kWh, hours} for one proposed fan without a VSD in one mode, from fan-curve
    ''' pressure and efficiency at the operating flow, adjusted for inlet vanes and on/off hours.
    ''' </summary>
    Private Function GetKWProposed(ByRef fan As FanProperties, ByRef operatingMode As OperatingMode) As Double()
        Dim Qop As Double, Pop As Double, Effop As Double, PLmotor As Double, EFFdrive As Double
        Dim KW As Double, KWH As Double, SF As Double, PES As Double, Pmax As Double, SL As Double
        Dim WBHP As Double, Kp As Double, PhpAtFan As Double
        Dim rho As Double

        If Me.DataType = DataTypes.POWER Then
            ' The measured kW belongs to the existing equipment, so the flow is estimated on the
            ' baseline fan found at the same index as this proposed fan in _ProposedFans.
            operatingMode.EstOperatingData = GetFlowFromKW(_BaselineFans(Array.IndexOf(_ProposedFans, fan)), operatingMode)
            DebugMessages = "Estimated Flow= " & CStr(operatingMode.EstOperatingData)
        End If

        'Determining fan curve constants from fan type
        Qop = GetFanFlow(fan, operatingMode)
        Pop = GetPressure_op(fan, operatingMode)                       'Solving for Total Compression

        Kp = 1

        'Determine rho from Tin, Elevation, and RH
        rho = GetAirDensityFanInlet()

        DebugMessages = "Air Density= " & CStr(rho)
        Effop = GetEfficiency_op(fan, operatingMode)
        PhpAtFan = Kp * (Qop * Pop * rho / (6349.6 * (Effop / 100) * AIR_DENSITY_STD))
        DebugMessages = "Estimated Motor HP= " & PhpAtFan
        PLmotor = PhpAtFan / fan.DriveMotor.Size

        If PLmotor > fan.DriveMotor.ServiceFactor Then
            DebugMessages = "*** " & operatingMode.Description & " - PROPOSED MOTOR APPEARS UNDERSIZED FOR LOAD. ESTIMATED MOTOR HP IS " & Format(PhpAtFan, "#,##0.#") & " ***"
            ReportMessages = operatingMode.Description & " - Proposed motor appears undersized for load. Estimated motor HP is " & Format(PhpAtFan, "#,##0.#")
        ElseIf PLmotor < 0.5 Then
            DebugMessages = "*** " & operatingMode.Description & " - PROPOSED MOTOR APPEARS OVERSIZED FOR LOAD. ESTIMATED MOTOR HP IS " & Format(PhpAtFan, "#,##0.#") & " ***"
            ReportMessages = operatingMode.Description & " - Proposed motor appears oversized for load. Estimated motor HP is " & Format(PhpAtFan, "#,##0.#")
        End If

        ' Works the motor efficiency out from the unrounded load fraction, not from the PLmotor
        ' value tested above.
        PLmotor = fan.DriveMotor.Efficiency(PhpAtFan / fan.DriveMotor.Size)
        DebugMessages = "Motor Part. Load= " & PLmotor

        'Solving for Static Efficiency Drive(EFFdrive)
        EFFdrive = GetDriveEfficiency(fan)
        Dim results(2) As Double
        'Solving for kW at Qop
        results(0) = 0.7457 * Kp * (Qop * Pop * rho / (6349.6 * (Effop / 100) * EFFdrive * PLmotor * AIR_DENSITY_STD))

        '211005 correction for improved estimating for inlet vanes
        If fan.ControlType = FanProperties.ControlTypes.CENTRIFUGAL_INLET_VANES Then
            ' Inlet-vane factor: a cubic in the mode's flow over DesignMaxFlow, multiplied onto the
            ' computed kW. A ratio of 1 gives about 1.005, and 0.5 gives about 0.444.
            Dim qn As Double = IIf(DataType = DataTypes.FLOW, operatingMode.AvgOperatingData, operatingMode.EstOperatingData) / DesignMaxFlow
            DebugMessages = "Qop/Qmax= " & qn
            Dim kWF As Double = 0.3648 * (qn ^ 3) + 0.2946 * (qn ^ 2) + 0.041643 * qn + 0.3037
            DebugMessages = "%FLkW= " & kWF
            results(0) *= kWF
        End If

        ' On/off control scales hours by the required flow over the flow this fan delivers: 4000 h
        ' × 6000 / 8000 gives 3000 h.
        If fan.ControlType = FanProperties.ControlTypes.CENTRIFUGAL_ON_OFF Or fan.ControlType = FanProperties.ControlTypes.AXIAL_ON_OFF Then
            ' Add hours corresponding to output from *every* replacement fan at rated flowrate (Qop)
            Dim HO As Double
            HO = (operatingMode.HoursPerYear * IIf(DataType = DataTypes.FLOW, operatingMode.AvgOperatingData, operatingMode.EstOperatingData)) / GetFanFlow(fan, operatingMode)
            results(2) = HO
        Else
            results(2) = operatingMode.HoursPerYear
        End If
        ' kWh is always kW times the hours chosen above, so on/off hours reduce energy but not kW.
        results(1) = results(0) * results(2)

        Return results

    End Function

    ''' <summary>
    ''' With FLOW data it computes kW from the fan curve, air density and the motor and drive
    ''' efficiencies. With POWER data it takes the measured kW from AvgOperatingData as is.
    ''' </summary>
    Private Function GetKWBaseline(ByRef fan As FanProperties, ByRef operatingMode As OperatingMode) As Double()
        Dim BaselineKW(2) As Double, Qop As Double, Pop As Double, Effop As Double, PLmotor As Double, EFFdrive As Double
        Dim KW As Double, KWH As Double, SF As Double, PES As Double, Pmax As Double, SL As Double
        Dim PhpAtFan As Double, Kp As Double, rho As Double

        If Me.DataType = DataTypes.FLOW Then
            'Determining fan curve constants from fan type
            Qop = GetFanFlow(fan, operatingMode)                         'Solving for fan flow
            Kp = 1
            'Determine rho from Tin, Elevation, and RH
            rho = GetAirDensityFanInlet()
            DebugMessages = "Air Density= " & CStr(rho)
            Effop = GetEfficiency_op(fan, operatingMode)
            Pop = GetPressure_op(fan, operatingMode)                       'Solving for Total Compression
            PhpAtFan = Kp * (Qop * Pop * rho / (6349.6 * (Effop / 100) * AIR_DENSITY_STD))
            DebugMessages = "Estimated Motor HP= " & PhpAtFan
            PLmotor = PhpAtFan / fan.DriveMotor.Size
            If PLmotor > fan.DriveMotor.ServiceFactor Then
                DebugMessages = "*** " & operatingMode.Description & " - BASELINE MOTOR APPEARS UNDERSIZED FOR LOAD. ESTIMATED MOTOR HP IS " & Format(PhpAtFan, "#,##0.#") & " ***"
                ReportMessages = operatingMode.Description & " - Baseline motor appears undersized for load. Estimated motor HP is " & Format(PhpAtFan, "#,##0.#")
            ElseIf PLmotor < 0.5 Then
                DebugMessages = "*** " & operatingMode.Description & " - BASELINE MOTOR APPEARS OVERSIZED FOR LOAD. ESTIMATED MOTOR HP IS " & Format(PhpAtFan, "#,##0.#") & " ***"
                ReportMessages = operatingMode.Description & " - Baseline motor appears oversized for load. Estimated motor HP is " & Format(PhpAtFan, "#,##0.#")
            End If

            ' The warning used the load fraction. This line turns the same ratio into the motor's
            ' efficiency at that load.
            PLmotor = fan.DriveMotor.Efficiency(PhpAtFan / fan.DriveMotor.Size)
            DebugMessages = "Motor Part. Load= " & PLmotor

            'Solving for Static Efficiency Drive(EFFdrive)
            EFFdrive = GetDriveEfficiency(fan)

            'Solving for kW at Qop
            BaselineKW(0) = 0.7457 * Kp * (Qop * Pop * rho / (6349.6 * (Effop / 100) * EFFdrive * PLmotor * AIR_DENSITY_STD))
        Else
            'baseline kW is in operatingMode.Operating Data
            BaselineKW(0) = operatingMode.AvgOperatingData
        End If

        '211005 correction for improved estimating for inlet vanes
        If fan.ControlType = FanProperties.ControlTypes.CENTRIFUGAL_INLET_VANES And Me.DataType = DataTypes.FLOW Then
            ' Same inlet-vane factor as in GetKWProposed; measured kW (POWER data) already holds
            ' it.
            Dim qn As Double = operatingMode.AvgOperatingData / DesignMaxFlow
            DebugMessages = "Qop/Qmax= " & qn
            Dim kWF As Double = 0.3648 * (qn ^ 3) + 0.2946 * (qn ^ 2) + 0.041643 * qn + 0.3037
            DebugMessages = "%FLkW= " & kWF
            BaselineKW(0) *= kWF
        End If

        If fan.ControlType = FanProperties.ControlTypes.CENTRIFUGAL_ON_OFF Or fan.ControlType = FanProperties.ControlTypes.AXIAL_ON_OFF Then
            ' Add hours corresponding to output from *every* replacement fan at rated flowrate (Qop)
            Dim HO As Double
            ' The on/off hours use AvgOperatingData for both data types, divided by the flow
            ' GetFanFlow solves for this fan.
            HO = (operatingMode.HoursPerYear * operatingMode.AvgOperatingData) / GetFanFlow(fan, operatingMode)
            BaselineKW(2) = HO
        Else
            BaselineKW(2) = operatingMode.HoursPerYear
        End If
        ' Energy for the mode is the kW above times the hours just chosen.
        BaselineKW(1) = BaselineKW(0) * BaselineKW(2)

        Return BaselineKW

    End Function

    ''' <summary>
    ''' Returns a fraction. A standard V-belt drive below size 100 uses 0.9329 × size^0.00619, so
    ''' size 10 gives about 0.946; larger drives get 0.96. Rubber chain gives 0.98, and any other
    ''' drive type gives 1.
    ''' </summary>
    Private Function GetDriveEfficiency(ByRef Fan As FanProperties) As Double
        Dim DriveEfficiency As Double
        If Fan.DriveType = FanProperties.DriveTypes.STD_V_BELT_DRIVE Then
            If Fan.DriveMotor.Size < 100 Then
                DriveEfficiency = 0.9329 * (Fan.DriveMotor.Size ^ 0.00619)
            Else
                DriveEfficiency = 0.96
            End If
        ElseIf Fan.DriveType = FanProperties.DriveTypes.RUBBER_CHAIN Then
            DriveEfficiency = 0.98
        Else
            DriveEfficiency = 1
        End If
        DebugMessages = "Drive Efficiency= " & CStr(DriveEfficiency)
        Return DriveEfficiency
    End Function

    ''' <summary>
    ''' Inlet density is the city's dry-air density times a humidity blend, then scaled from the
    ''' ambient temperature to InletAirTemp.
    ''' </summary>
    Private Function GetAirDensityFanInlet() As Double
        ' *************************************************************************
        Dim inEAmb As Double, inZElev As Double, inRHAmb As Double
        Dim rhoCity As Double, RHCorrFactor As Double, rho As Double

        'Get ambient temp( Tamb)
        inEAmb = LookupFloatField("AmbientTemp", "WeatherZone", "ID=" & CStr(LocationCity), 0, Nothing)
        inZElev = LookupFloatField("Elevation", "WeatherZone", "ID=" & CStr(LocationCity), 0, Nothing)
        inRHAmb = LookupFloatField("AVG(AverageRH)", "WeatherZone wz, RCDWeather rcdw", "wz.ZoneID=rcdw.ZoneID AND wz.ID=" & CStr(LocationCity), 0, Nothing)

        'Get density at city inlet
        rhoCity = GetAirDensityCity(inEAmb, inZElev)

        'Get density correction factor
        RHCorrFactor = GetRHCorrFactor(inEAmb)

        'Determine rho from Tin, Elevation, and RH
        rho = rhoCity * (RHCorrFactor + (1 - (inRHAmb / 100)) * (1 - RHCorrFactor)) * (460 + inEAmb) / (460 + InletAirTemp)
        Return rho

    End Function

    ''' <summary>
    ''' Solves for the fan's full-speed flow on the system curve. It returns 0 and sets
    ''' ABORT_GOALSEEK when the goal seek does not report "OK".
    ''' </summary>
    Private Function SolveForVSD(ByRef Fan As FanProperties, ByRef operatingMode As OperatingMode) As Double
        Dim Coef() As Double
        Dim Ns As Double
        Dim x(9) As Double
        Dim ax As Object
        Dim GS As New GoalSeek
        Dim Qout As Double
        Dim myX As Double
        Dim nsb As Double
        Dim total_press As Double
        Dim Qop As Object

        ReDim Coef(9)

        Ns = GetFanSpecificSpeed(Fan)

        ' GetCurveCoefficients leaves slot 0 unset, so it is reused here for the system-curve
        ' constant K = Psmax / DesignMaxFlow².
        Coef = GetCurveCoefficients(Fan.FanType)
        If Exhaust Then
            Coef(0) = ExhaustPressureSystemMax(Fan, operatingMode) / (DesignMaxFlow ^ 2)
        Else
            Coef(0) = TotalStaticPressure / (DesignMaxFlow ^ 2)
        End If

        Qop = IIf(Me.DataType = DataTypes.FLOW, operatingMode.AvgOperatingData, operatingMode.EstOperatingData)
        ' ax is the system pressure at the required flow, K × Qop². Qop and ax are Objects because
        ' IIf returns Object.
        ax = Coef(0) * (Qop ^ 2)
        GS.SetFanVSDConstants(Coef, Qop, Fan.Flow, ax, Fan.TotalStaticPressure)
        ' results(0) holds the status, and results(2) holds the solved value as text, converted to
        ' Double on return.
        Dim results() As String = GS.funGoalSeek(0, 0, 0, False, Me.DesignMaxFlow, 0.000001, False)
        If results(0) <> "OK" Then
            ABORT_GOALSEEK = True
            ReportMessages = "Estimating Flow - Fan specifications are incompatible with system requirements."
            SolveForVSD = 0.0
        Else
            SolveForVSD = results(2)
        End If

    End Function

    ''' <summary>
    ''' Same setup as SolveForVSD, but the goal seek is given the rated efficiency as a fraction and
    ''' the target xValue from GetFlowFromKW, and it returns the matching flow.
    ''' </summary>
    Private Function SolveForEstFlow(ByRef Fan As FanProperties, ByRef operatingMode As OperatingMode, ByVal xValue As Double) As Double
        Dim Coef() As Double
        Dim Ns As Double
        Dim x(9) As Double
        Dim ax As Double
        Dim GS As New GoalSeek
        Dim Qout As Double
        Dim myX As Double

        ReDim Coef(9)

        'determine Ns from drive speed, Qbep, and TSPbep
        'The use of zFanQMin in the form of x(2)*(1.1+myX*0.4/4) came from an article discussing
        'what is a good range of Q/Qbep that represents the efficiency drop range
        Ns = GetFanSpecificSpeed(Fan)
        'From Ns, determine the Psc and Effsc at: 1.1Qbep,1.4Qbep,1.7Qbep,2Qbep
        'Get Coefficients of curve from database of Ns values for this fan type
        Coef = GetCurveCoefficients(Fan.FanType)       '1=Psc 2=Esc 1.1 - 2, 3=Esc .9 - 1.1
        If Exhaust Then
            Coef(0) = ExhaustPressureSystemMax(Fan, operatingMode) / (DesignMaxFlow ^ 2)
        Else
            Coef(0) = TotalStaticPressure / (DesignMaxFlow ^ 2)
        End If
        GS.SetEstFanFlowConstants(Coef, Fan.TotalStaticPressure, Fan.Flow, Fan.Efficiency / 100, xValue)
        Dim results() As String = GS.funGoalSeek(0, 0, 0, False, Me.DesignMaxFlow, 0.000001, False)

        If results(0) <> "OK" Then
            ABORT_GOALSEEK = True
            ReportMessages = "Estimating Flow - Fan specifications are incompatible with system requirements."
            SolveForEstFlow = 0.0
        Else
            SolveForEstFlow = results(2)
        End If


    End Function

    ''' <summary>
    ''' Used for on/off and inlet-vane control. The goal seek is passed the mode's AvgOperatingData
    ''' instead of DesignMaxFlow, and a failure is reported under the "OnOffFlow" prefix, so the
    ''' report shows which solve failed.
    ''' </summary>
    Private Function SolveForFlow(ByRef Fan As FanProperties, ByRef operatingMode As OperatingMode) As Double
        Dim Coef() As Double
        Dim Ns As Double
        Dim x(9) As Double
        Dim ax As Double
        Dim GS As New GoalSeek
        Dim Qout As Double
        Dim myX As Double

        ReDim Coef(9)

        'determine Ns from drive speed, Qbep, and TSPbep
        'The use of zFanQMin in the form of x(2)*(1.1+myX*0.4/4) came from an article discussing
        'what is a good range of Q/Qbep that represents the efficiency drop range
        Ns = GetFanSpecificSpeed(Fan)
        'From Ns, determine the Psc and Effsc at: 1.1Qbep,1.4Qbep,1.7Qbep,2Qbep
        'Get Coefficients of curve from database of Ns values for this fan type
        Coef = GetCurveCoefficients(Fan.FanType)       '1=Psc 2=Esc 1.1 - 2, 3=Esc .9 - 1.1
        If Exhaust Then
            Coef(0) = ExhaustPressureSystemMax(Fan, operatingMode) / (DesignMaxFlow ^ 2)
        Else
            Coef(0) = TotalStaticPressure / (DesignMaxFlow ^ 2)
        End If
        GS.SetFanFlowOnOffConstants(Coef, Fan.TotalStaticPressure, Fan.Flow)
        Dim results() As String = GS.funGoalSeek(0, 0, 0, False, operatingMode.AvgOperatingData, 0.000001, False)
        If results(0) <> "OK" Then
            ABORT_GOALSEEK = True
            ReportMessages = "OnOffFlow - Fan specifications are incompatible with system requirements."
            SolveForFlow = 0.0
        Else
            SolveForFlow = results(2)
        End If

    End Function


    ''' <summary>
    ''' Outlet dampers take the mode's flow (with POWER data, its estimate). On/off and inlet vanes
    ''' solve for it with a goal seek, which reruns on every call, since GetPressure_op and
    ''' GetEfficiency_op each call this again. Any other control type returns 0.
    ''' </summary>
    Private Function GetFanFlow(ByRef Fan As FanProperties, ByRef operatingMode As OperatingMode) As Double
        'Gets the volumetric flowrate (m3/min) of a fan at its operating conditions (ACFM).

        If Fan.ControlType = FanProperties.ControlTypes.AXIAL_OUTLET_DAMPERS Or Fan.ControlType = FanProperties.ControlTypes.CENTRIFUGAL_OUTLET_DAMPERS Then
            '****************************************************************************************
            'Baseline is outlet damper control or Proposed is outlet damper control or upgrade
            GetFanFlow = IIf(DataType = DataTypes.FLOW, operatingMode.AvgOperatingData, operatingMode.EstOperatingData)
        ElseIf Fan.ControlType = FanProperties.ControlTypes.AXIAL_ON_OFF Or Fan.ControlType = FanProperties.ControlTypes.CENTRIFUGAL_ON_OFF Or _
            Fan.ControlType = FanProperties.ControlTypes.CENTRIFUGAL_INLET_VANES Then
            '****************************************************************************************
            'Baseline is ON/OFF controls
            'Set Qout = Population of Qx...Qn - solve by packing array with 10 random values, then compare to equation being solved for
            '(see 'Funtion GoalSeek' for equation details)
            'First set Qout to (minimum) fan flow from system rated flow - solve for Population
            GetFanFlow = SolveForFlow(Fan, operatingMode)
        End If

    End Function

    ''' <summary>
    ''' Operating flow as a fraction of rated flow: 6000 over 8000 gives 0.75. Each call runs
    ''' GetFanFlow again, including its goal seek for on/off and inlet-vane control.
    ''' </summary>
    Private Function GetFlow_n(ByRef fan As FanProperties, ByRef operatingMode As OperatingMode) As Double
        Dim Qop As Double, Qbep As Double, Q As Double

        'Returns the ratio of fan flowrate (Qop) to fan rated flowrate (Qbep)
        Qop = GetFanFlow(fan, operatingMode) 'Solving for fan flow
        Qbep = fan.Flow
        Q = Qop / Qbep

        DebugMessages = ""
        DebugMessages = "Qop =" & CStr(Qop)
        DebugMessages = "Qbep=" & CStr(Qbep)
        DebugMessages = "Qn  =" & CStr(Q)

        Return Q

    End Function

    ''' <summary>
    ''' A quartic in specific speed, with coefficients from the table row whose speed range covers
    ''' Ns. It returns 0 when no row matches, because the coefficients then stay 0.
    ''' </summary>
    Public Function GetFanEfficiencyBEP(ByRef Fan As FanProperties) As Double
        Dim myCoef(9) As Double, Ns As Double, myBEP As Double

        'determine Ns from drive speed, Qbep, and TSPbep
        Ns = GetFanSpecificSpeed(Fan)
        DebugMessages = "Ns: " & CStr(Ns)

        'Determine BEP fan efficency
        myCoef = GetSpecificSpeedCoefficients((Fan.FanType), Ns)

        myBEP = (myCoef(4) * (Ns ^ 4)) + (myCoef(3) * (Ns ^ 3)) + _
            (myCoef(2) * (Ns ^ 2)) + (myCoef(1) * Ns) + myCoef(0)

        DebugMessages = "Effbep: " & CStr(myBEP)
        Return myBEP

    End Function

    Private Function GetFanSpecificSpeed(ByRef Fan As FanProperties) As Double
        'Returns the fan specific speed, Ns
        '***************************************************
        Return (Fan.FanSpeed * (Fan.Flow ^ 0.5)) / ((Fan.TotalStaticPressure ^ 0.75) * (1 ^ 0.25))
        '***************************************************
    End Function

    Private Function GetSpecificSpeedCoefficients(ByVal FanType As Double, ByVal SpecificSpeed As Double) As Double()
        Dim SQLstr As String, myRS As Recordset, myCoef(9) As Double, i As Integer

        ' Picks the row for this fan type whose MinSpeed to MaxSpeed range, inclusive, contains
        ' the given specific speed. Only columns C0 to C4 are read.
        SQLstr = "SELECT * FROM FanSystemSpecificSpeedCoefficients WHERE FanTypeID=" & FanType & " AND MinSpeed <= " & SpecificSpeed & " AND " & SpecificSpeed & " <= MaxSpeed"
        myRS = WorkingDatabase.Execute(SQLstr)
        If Not myRS.EOF Then
            For i = 0 To 4
                myCoef(i) = SafeCDbl(myRS.Fields("C" & i).Value)
            Next i
        End If
        myRS.Close()
        ' The header goes on a new line, the coefficients are appended to that same line through
        ' the field, and the final "" starts a fresh line.
        DebugMessages = "Specific Speed Coefficients for '" & SpecificSpeed & "': " & vbTab
        For i = 0 To 4
            _DebugMessages &= "C" & i & "=" & myCoef(i) & vbTab
        Next i
        DebugMessages = ""
        GetSpecificSpeedCoefficients = myCoef

    End Function

    ''' <summary>
    ''' Coefficients 1 to 4 form a cubic in normalized flow that gives the ratio to rated static
    ''' pressure. A ratio of 0.9 with a rated 4 gives 3.6.
    ''' </summary>
    Private Function GetPressure_op(ByRef Fan As FanProperties, ByRef operatingMode As OperatingMode) As Double
        Dim Coef() As Double, Q As Double, Pressure As Double
        Coef = GetCurveCoefficients(Fan.FanType)
        Q = GetFlow_n(Fan, operatingMode)
        Pressure = (Coef(4) * (Q ^ 3)) + (Coef(3) * (Q ^ 2)) + (Coef(2) * (Q)) + Coef(1)
        DebugMessages = "Psop/Psbep=" & CStr(Pressure)
        ' A ratio below 0.2 sets ABORT_EXHAUST, but the scaled pressure is still returned.
        If Pressure < 0.2 Then ABORT_EXHAUST = True
        Pressure *= Fan.TotalStaticPressure
        DebugMessages = "Psop=" & CStr(Pressure)
        Return Pressure

    End Function

    Private Function GetEfficiency_op(ByRef Fan As FanProperties, ByRef operatingMode As OperatingMode) As Double
        Dim Coef() As Double, Q As Double, Efficiency As Double
        Coef = GetCurveCoefficients(Fan.FanType)
        Q = GetFlow_n(Fan, operatingMode)
        ' Coefficients 5 to 8 give the efficiency as a ratio to the rated efficiency. A ratio
        ' below 0.2 sets ABORT_EXHAUST, and the result is scaled to the fan's rated percentage.
        Efficiency = (Coef(8) * (Q ^ 3)) + (Coef(7) * (Q ^ 2)) + (Coef(6) * (Q)) + Coef(5)
        DebugMessages = "Effop/Effbep=" & CStr(Efficiency)
        If Efficiency < 0.2 Then ABORT_EXHAUST = True
        Efficiency *= Fan.Efficiency
        DebugMessages = "Effop=" & CStr(Efficiency)
        Return Efficiency

    End Function

    ''' <summary>
    ''' The same pressure cubic as GetPressure_op, taken at design flow over rated flow. A design
    ''' flow of 12000 and a rated flow of 10000 evaluate it at 1.2.
    ''' </summary>
    Private Function ExhaustPressureSystemMax(ByRef Fan As FanProperties, ByRef operatingMode As OperatingMode) As Double
        Dim Coef() As Double, Q As Double, Pressure As Double
        Coef = GetCurveCoefficients(Fan.FanType)
        Q = DesignMaxFlow / Fan.Flow
        Pressure = (Coef(4) * (Q ^ 3)) + (Coef(3) * (Q ^ 2)) + (Coef(2) * Q) + Coef(1)
        Pressure *= Fan.TotalStaticPressure
        DebugMessages = "Psmax=" & CStr(Pressure)
        Return Pressure

    End Function

    ''' <summary>
    ''' Reads fields by position, so field i + 1 goes into slot i for slots 1 to 8. The table's
    ''' column order must therefore match. Slots 0 and 9 stay 0, and every slot stays 0 when no row
    ''' matches.
    ''' </summary>
    Private Function GetCurveCoefficients(ByVal FanType As FanProperties.FanTypes) As Double()
        Dim SQLstr As String, myRS As Recordset, myCoef(9) As Double, i As Integer

        SQLstr = "SELECT * FROM FanSystemCurveCoefficients WHERE FanTypeID=" & CStr(FanType)
        myRS = WorkingDatabase.Execute(SQLstr)
        If Not myRS.EOF Then
            For i = 1 To 8
                myCoef(i) = SafeCDbl(myRS.Fields(i + 1).Value)
            Next i
        End If
        myRS.Close()

        'Curve coefficients
        If ((DebugMessages.Contains("Baseline Fan") And Regex.Match(DebugMessages, "Baseline Fan.*System Curve Coefficients", RegexOptions.Singleline).Success = False)) Then
            DebugMessages = "Fan System Curve Coefficients for '" & DatabaseFuncs.Id2Name(FanType, "FanSystemFanTypes") & "': "
            ' The empty assignment starts a new line, and the coefficients are then appended
            ' straight onto it.
            DebugMessages = ""
            For i = 1 To 8
                _DebugMessages &= "C" & i & "=" & myCoef(i) & vbTab
            Next i
        End If
        If ((DebugMessages.Contains("Proposed Fan") And Regex.Match(DebugMessages, "Proposed Fan.*System Curve Coefficients", RegexOptions.Singleline).Success = False)) Then
            DebugMessages = "Fan System Curve Coefficients for '" & DatabaseFuncs.Id2Name(FanType, "FanSystemFanTypes") & "': "
            DebugMessages = ""
            For i = 1 To 8
                _DebugMessages &= "C" & i & "=" & myCoef(i) & vbTab
            Next i
        End If
        Return myCoef

    End Function

    Private Function GetAirDensityCity(ByVal CityTemp As Double, ByVal CityElevation As Double) As Double
        ' *************************************************************************
        'Get density rhoCity, at the city
        ' *************************************************************************

        Dim CityTempAbsolute As Double, CityPressure As Double, CityDensity As Double

        'convert fan temperature to Rankine
        CityTempAbsolute = CityTemp + 460
        'Get fan pressure in psi
        CityPressure = STANDARD_PRESSURE - 0.271875 * CityElevation / CityTempAbsolute
        ' At sea level and 60°F: 14.696 / (0.37027 × 520), about 0.0763.
        CityDensity = CityPressure / (GAS_CONSTANT * CityTempAbsolute)

        Return CityDensity
    End Function

    ''' <summary>
    ''' A cubic in the city temperature. At 70°F it gives about 0.9914.
    ''' </summary>
    Private Function GetRHCorrFactor(ByVal CityTemp As Double) As Double
        Dim RHcorrFactor As Double

        'interpolate the relative humidity correction factor
        RHcorrFactor = ((1.464 * 10 ^ -9) * CityTemp ^ 3) - (4.836 * 10 ^ -6 * CityTemp ^ 2) + ((3.4115 * 10 ^ -4) * CityTemp ^ 1) + 0.99073
        'Return the relative humidity correction factor to the calling program
        Return RHcorrFactor

    End Function

    ''' <summary>
    ''' File.CreateText overwrites any existing file and writes UTF-8. The whole log is written with
    ''' one WriteLine.
    ''' </summary>
    Public Sub SaveDebugMessages(ByVal sFile As String)
        Dim objwriter As IO.StreamWriter
        objwriter = File.CreateText(sFile)

        objwriter.WriteLine(DebugMessages)
        objwriter.Flush()
        objwriter.Close()
    End Sub

    'End of Calculate Results
End Class
