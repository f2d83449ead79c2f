''' <summary>
''' The pump site of a drip-irrigation measure: depths, lift and distance in feet, flow in gpm, pipe
''' diameter in inches, pressure in psi and the overall pump efficiency in percent.
''' </summary>
<Serializable()> _
Public Class DripIrrigationData
    Public Manufacturer As String = ""
    Public Model As String = ""
    Public DripTapeName As String = ""
    Public ETZone As Short
    Public WellDepth As Double
    Public PumpLift As Double
    Public DistanceWellPump As Double
    Public Flow As Double
    Public PipeDiameter As Double
    Public PressureHead As Double
    Public OverallPumpEff As Double
End Class
