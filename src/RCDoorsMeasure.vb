Imports ADODB

Public Module RCDoorsMeasure
    Public Class RapidCloseDoorMeasure
        Public Sub LoadFromDB(ByVal iID As Integer, ByRef Conn As Connection)
            Throw New NotImplementedException()
        End Sub
        Public Sub SaveToDB(ByVal iID As Integer, ByRef Conn As Connection)
            Throw New NotImplementedException()
        End Sub
        Public ReadOnly Property DoorTypes(ByVal i As Integer) As DoorType
            Get
                Throw New NotImplementedException()
            End Get
        End Property
        Public ReadOnly Property OutsideTemp(ByVal iMonth As Integer) As Double
            Get
                Throw New NotImplementedException()
            End Get
        End Property
        Public ReadOnly Property AverageHumid(ByVal iMonth As Integer) As Double
            Get
                Throw New NotImplementedException()
            End Get
        End Property
    End Class
    Public Class DoorType
        Public ExistingDoor As New DoorDefinition
        Public ProposedDoor As New DoorDefinition
    End Class
    Public Class DoorOperation
        Public Shared Function Month(ByVal i As Integer) As String
            Throw New NotImplementedException()
        End Function
        Public Function OutsideTemp(ByVal i As Integer) As Double
            Throw New NotImplementedException()
        End Function
        Public Function OutsideHumid(ByVal i As Integer) As Double
            Throw New NotImplementedException()
        End Function
    End Class
    Public Class DoorDefinition
        Public OpensToConditionedSpace As Boolean
        Public Operation As New DoorOperation
        Public UFactor As Double
        Public OpenUFactor As Double
        Public Function SensibleHeatRatio(ByVal i As Integer) As Double
            Throw New NotImplementedException()
        End Function
        Public Function SensibleHeatGain(ByVal i As Integer) As Double
            Throw New NotImplementedException()
        End Function
        Public Function OpenTimeFactor1(ByVal i As Integer) As Double
            Throw New NotImplementedException()
        End Function
        Public Function OpenTimeFactor2(ByVal i As Integer) As Double
            Throw New NotImplementedException()
        End Function
        Public Function InfiltrationLoad(ByVal i As Integer) As Double
            Throw New NotImplementedException()
        End Function
        Public Function LossThruGaps(ByVal i As Integer, ByVal bOperating As Boolean) As Double
            Throw New NotImplementedException()
        End Function
        Public Function ConductionLosses(ByVal i As Integer, ByVal bOperating As Boolean) As Double
            Throw New NotImplementedException()
        End Function
        Public Function LossesDuringNonOpHours(ByVal i As Integer) As Double
            Throw New NotImplementedException()
        End Function
        Public Function OpenDoorHeatGain(ByVal i As Integer) As Double
            Throw New NotImplementedException()
        End Function
        Public Function LossesDuringOpHours(ByVal i As Integer) As Double
            Throw New NotImplementedException()
        End Function
        Public Function HeaterCoolingLoad(ByVal i As Integer, ByVal bInside As Boolean) As Double
            Throw New NotImplementedException()
        End Function
        Public Function TonHours(ByVal i As Integer) As Double
            Throw New NotImplementedException()
        End Function
        Public Function UsageKWh(ByVal i As Integer) As Double
            Throw New NotImplementedException()
        End Function
    End Class
End Module
