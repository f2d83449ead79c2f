Imports ADODB

''' <summary>
''' One fan of a fan-system measure at its best-efficiency point (BEP): flow in cfm, total static
''' pressure in in. w.g., efficiency in percent, speed in rpm, with its control, drive and motor.
''' Stored in FanSystemProperties, one row per measure ID, fan number and baseline or proposed.
''' </summary>
<Serializable()> Public Class FanProperties
    Implements ICloneable

    ''' <summary>
    ''' The IDs of FanSystemFanTypes, which also key the curve tables.
    ''' </summary>
    Enum FanTypes As Integer
        CENTRIFUGAL_AIRFOIL = 1
        CENTRIFUGAL_BACKWARD_INCLINED = 2
        CENTRIFUGAL_FORWARD_CURVED = 3
        CENTRIFUGAL_RADIAL = 4
        AXIAL_VANEAXIAL = 5
        AXIAL_TUBEAXIAL = 6
        AXIAL_PROPELLER = 7
    End Enum

    Enum ControlTypes As Integer
        CENTRIFUGAL_OUTLET_DAMPERS = 1
        CENTRIFUGAL_INLET_VANES = 2
        CENTRIFUGAL_ON_OFF = 3
        CENTRIFUGAL_VARIABLE_SPEED_DRIVE = 4
        AXIAL_OUTLET_DAMPERS = 5
        AXIAL_ON_OFF = 6
        AXIAL_VARIABLE_SPEED_DRIVE = 7
    End Enum

    ''' <summary>
    ''' GetDriveEfficiency counts every drive but the two belts as 1.
    ''' </summary>
    Enum DriveTypes As Integer
        STD_V_BELT_DRIVE = 1
        RUBBER_CHAIN = 2
        DIRECT_DRIVE = 3
    End Enum

    Enum FanReplacementTypes As Integer
        NO_CHANGE = 1
        FAN_ONLY = 2
        FAN_AND_MOTOR = 3
        MOTOR_ONLY = 4
    End Enum

    Enum DriveReplacementTypes As Integer
        NO_CHANGE = 1
        VSD = 2
        RUBBER_CHAIN_DRIVE = 3
        VSD_AND_RUBBER_CHAIN_DRIVE = 4
    End Enum

    Public Flow As Double
    Public TotalStaticPressure As Double
    Public Efficiency As Double
    Public FanSpeed As Double
    Public FanType As FanTypes = FanTypes.CENTRIFUGAL_AIRFOIL
    Public ControlType As ControlTypes = ControlTypes.CENTRIFUGAL_OUTLET_DAMPERS
    Public DriveType As DriveTypes = DriveTypes.STD_V_BELT_DRIVE
    Public DriveMotor As New DriveMotor

    ''' <summary>
    ''' A deep copy: the clone has its own DriveMotor.
    ''' </summary>
    Public Function Clone() As Object Implements ICloneable.Clone
        Dim f As FanProperties = CType(Me.MemberwiseClone(), FanProperties)
        f.DriveMotor = CType(DriveMotor.Clone(), DriveMotor)
        Return f
    End Function

    ''' <summary>
    ''' False, leaving every field as it was, when the measure has no such fan row.
    ''' </summary>
    Public Function LoadFromDB(ByVal iID As Integer, ByVal iFan As Integer, ByVal bBaseline As Boolean, ByRef Conn As Connection) As Boolean
        Dim rs As Recordset

        rs = Conn.Execute("SELECT * FROM FanSystemProperties WHERE ID=" & CStr(iID) & " AND FanNum=" & CStr(iFan) & " AND Baseline=" & IIf(bBaseline, 1, 0))
        If rs.EOF Then
            rs.Close()
            Return False
        End If
        Flow = SafeCDbl(rs.Fields("Flow"))
        TotalStaticPressure = SafeCDbl(rs.Fields("TotalStaticPressure"))
        Efficiency = SafeCDbl(rs.Fields("Efficiency"))
        FanSpeed = SafeCDbl(rs.Fields("FanSpeed"))
        FanType = CType(SafeCInt(rs.Fields("FanType")), FanTypes)
        ControlType = CType(SafeCInt(rs.Fields("ControlType")), ControlTypes)
        DriveType = CType(SafeCInt(rs.Fields("DriveType")), DriveTypes)
        DriveMotor.Size = SafeCDbl(rs.Fields("MotorSize"))
        DriveMotor.ServiceFactor = SafeCDbl(rs.Fields("MotorServiceFactor"))
        DriveMotor.FullLoadEfficiency = SafeCDbl(rs.Fields("MotorEfficiency"))
        rs.Close()
        Return True
    End Function

    ''' <summary>
    ''' Adds the row, or rewrites it when the fan is already stored.
    ''' </summary>
    Public Sub SaveToDB(ByVal iID As Integer, ByVal iFan As Integer, ByVal bBaseline As Boolean, ByRef Conn As Connection)
        Dim rs As New Recordset

        rs.Open("SELECT * FROM FanSystemProperties WHERE ID=" & CStr(iID) & " AND FanNum=" & CStr(iFan) & " AND Baseline=" & IIf(bBaseline, 1, 0), Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        If rs.EOF Then
            rs.AddNew()
            rs.Fields("ID").Value = iID
            rs.Fields("FanNum").Value = iFan
            rs.Fields("Baseline").Value = IIf(bBaseline, 1, 0)
        End If
        rs.Fields("Flow").Value = Flow
        rs.Fields("TotalStaticPressure").Value = TotalStaticPressure
        rs.Fields("Efficiency").Value = Efficiency
        rs.Fields("FanSpeed").Value = FanSpeed
        rs.Fields("FanType").Value = FanType
        rs.Fields("ControlType").Value = ControlType
        rs.Fields("DriveType").Value = DriveType
        rs.Fields("MotorSize").Value = DriveMotor.Size
        rs.Fields("MotorServiceFactor").Value = DriveMotor.ServiceFactor
        rs.Fields("MotorEfficiency").Value = DriveMotor.FullLoadEfficiency
        rs.Update()
        rs.Close()
    End Sub
End Class
