Imports ADODB

''' <summary>
''' One operating mode of a fan system: the measured flow in cfm (FLOW data) or kW (POWER data),
''' whether it falls on peak, and its hours, as hours a year or, for DAILY input, hours a day in
''' each month. Stored in FanSystemOperatingMode, one row per measure ID and mode number.
''' </summary>
<Serializable()> Public Class OperatingMode
    Public Description As String = ""
    Public AvgOperatingData As Double
    ''' <summary>
    ''' The flow that the calculation estimates from POWER data.
    ''' </summary>
    Public EstOperatingData As Double
    Public IsOnPeak As Boolean
    Public HoursPerYear As Double
    Private _Profile(11) As Double

    Public Property Profile(ByVal iMonth As Integer) As Double
        Get
            Return _Profile(iMonth)
        End Get
        Set(ByVal value As Double)
            _Profile(iMonth) = value
        End Set
    End Property

    Public Sub LoadFromDB(ByVal iID As Integer, ByVal iMode As Integer, ByRef Conn As Connection)
        Dim rs As Recordset
        Dim x As Integer

        rs = Conn.Execute("SELECT * FROM FanSystemOperatingMode WHERE ID=" & CStr(iID) & " AND ModeNum=" & CStr(iMode))
        If Not rs.EOF Then
            Description = SafeCStr(rs.Fields("Description"))
            AvgOperatingData = SafeCDbl(rs.Fields("AvgOperatingData"))
            EstOperatingData = SafeCDbl(rs.Fields("EstOperatingData"))
            IsOnPeak = SafeCInt(rs.Fields("IsOnPeak")) <> 0
            HoursPerYear = SafeCDbl(rs.Fields("HoursPerYear"))
            For x = 0 To 11
                _Profile(x) = SafeCDbl(rs.Fields("Profile_" & x))
            Next
        End If
        rs.Close()
    End Sub

    Public Sub SaveToDB(ByVal iID As Integer, ByVal iMode As Integer, ByRef Conn As Connection)
        Dim rs As New Recordset
        Dim x As Integer

        rs.Open("SELECT * FROM FanSystemOperatingMode WHERE ID=" & CStr(iID) & " AND ModeNum=" & CStr(iMode), Conn, CursorTypeEnum.adOpenDynamic, LockTypeEnum.adLockOptimistic)
        If rs.EOF Then
            rs.AddNew()
            rs.Fields("ID").Value = iID
            rs.Fields("ModeNum").Value = iMode
        End If
        rs.Fields("Description").Value = Description
        rs.Fields("AvgOperatingData").Value = AvgOperatingData
        rs.Fields("EstOperatingData").Value = EstOperatingData
        rs.Fields("IsOnPeak").Value = IIf(IsOnPeak, 1, 0)
        rs.Fields("HoursPerYear").Value = HoursPerYear
        For x = 0 To 11
            rs.Fields("Profile_" & x).Value = _Profile(x)
        Next
        rs.Update()
        rs.Close()
    End Sub
End Class
