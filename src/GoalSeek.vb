''' <summary>
''' Finds the flow Q (cfm) at which the equation chosen by the last Set call holds. The fan curves
''' are normalized against n = Q / Qbep: pressure dPbep × (C4 n³ + C3 n² + C2 n + C1) and
''' efficiency dEffbep × (C8 n³ + C7 n² + C6 n + C5), with C1 to C8 in Coef(1) to Coef(8).
''' </summary>
Public Class GoalSeek
    Private Enum SeekModes
        FAN_FLOW_ON_OFF = 1
        FAN_VSD = 2
        EST_FAN_FLOW = 3
    End Enum

    ''' <summary>
    ''' How many steps the search for a change of sign takes on each side of the start.
    ''' </summary>
    Private Const MAX_STEPS As Integer = 60
    Private Const MAX_ITERATIONS As Integer = 200

    Private m_Mode As SeekModes
    Private m_Coef() As Double
    Private m_dQbep As Double
    Private m_dPbep As Double
    Private m_dEffbep As Double
    Private m_dSystemK As Double
    Private m_dTarget As Double

    ''' <summary>
    ''' On/off: the fan curve at full speed meets the system curve Coef(0) × Q².
    ''' </summary>
    Public Sub SetFanFlowOnOffConstants(ByVal Coef() As Double, ByVal dPbep As Double, ByVal dQbep As Double)
        m_Mode = SeekModes.FAN_FLOW_ON_OFF
        m_Coef = Coef
        m_dPbep = dPbep
        m_dQbep = dQbep
        m_dSystemK = Coef(0)
    End Sub

    ''' <summary>
    ''' VSD: the fan curve at full speed meets the system curve through (dQop, dPop).
    ''' </summary>
    Public Sub SetFanVSDConstants(ByVal Coef() As Double, ByVal dQop As Double, ByVal dQbep As Double, ByVal dPop As Double, ByVal dPbep As Double)
        m_Mode = SeekModes.FAN_VSD
        m_Coef = Coef
        m_dPbep = dPbep
        m_dQbep = dQbep
        m_dSystemK = IIf(dQop > 0, dPop / (dQop ^ 2), Coef(0))
    End Sub

    ''' <summary>
    ''' Estimated flow: Q × P(Q) / (dEffbep × efficiency curve) equals dTarget, the value that
    ''' GetFlowFromKW derives from the measured kW.
    ''' </summary>
    Public Sub SetEstFanFlowConstants(ByVal Coef() As Double, ByVal dPbep As Double, ByVal dQbep As Double, ByVal dEffbep As Double, ByVal dTarget As Double)
        m_Mode = SeekModes.EST_FAN_FLOW
        m_Coef = Coef
        m_dPbep = dPbep
        m_dQbep = dQbep
        m_dEffbep = dEffbep
        m_dTarget = dTarget
    End Sub

    Private Function FanPressure(ByVal dQ As Double) As Double
        Dim n As Double = dQ / m_dQbep
        Return m_dPbep * (m_Coef(4) * n ^ 3 + m_Coef(3) * n ^ 2 + m_Coef(2) * n + m_Coef(1))
    End Function

    ''' <summary>
    ''' The efficiency curve, as a fraction of the BEP efficiency.
    ''' </summary>
    Private Function FanEfficiency(ByVal dQ As Double) As Double
        Dim n As Double = dQ / m_dQbep
        Return m_Coef(8) * n ^ 3 + m_Coef(7) * n ^ 2 + m_Coef(6) * n + m_Coef(5)
    End Function

    Private Function Equation(ByVal dQ As Double) As Double
        If m_Mode = SeekModes.EST_FAN_FLOW Then
            Return dQ * FanPressure(dQ) / (m_dEffbep * FanEfficiency(dQ)) - m_dTarget
        End If
        Return FanPressure(dQ) - m_dSystemK * dQ ^ 2
    End Function

    ''' <summary>
    ''' Looks for a change of sign of the equation nearest the start flow dGuess, halving below it
    ''' and doubling above it, and bisects each such interval to a relative tolerance dTolerance
    ''' until one holds a flow that the fan can deliver. Returns {"OK", iterations, Q} when it
    ''' converges; {"NO ROOT", ...} or {"NO CONVERGENCE", ...} otherwise. The other arguments are
    ''' not used.
    ''' </summary>
    Public Function funGoalSeek(ByVal iRow As Integer, ByVal iCol As Integer, ByVal iSheet As Integer, ByVal bDebug As Boolean, ByVal dGuess As Double, ByVal dTolerance As Double, ByVal bShowProgress As Boolean) As String()
        Dim results() As String = {"NO ROOT", "0", "0"}
        Dim i As Integer

        If m_Coef Is Nothing OrElse m_dQbep <= 0 OrElse dGuess <= 0 OrElse Double.IsNaN(dGuess) Then Return results

        ' Step outward from the start: [start/2^(i+1), start/2^i] below it, then
        ' [start×2^i, start×2^(i+1)] above it.
        For i = 0 To MAX_STEPS - 1
            If Bisect(dGuess / 2 ^ (i + 1), dGuess / 2 ^ i, dTolerance, results) Then Exit For
            If Bisect(dGuess * 2 ^ i, dGuess * 2 ^ (i + 1), dTolerance, results) Then Exit For
        Next
        Return results
    End Function

    ''' <summary>
    ''' Bisects [dLo, dHi] when the equation's ends differ in sign. True, with results filled, when
    ''' it converges on a flow where the fan curve gives a positive pressure (and, for the
    ''' estimated flow, a positive efficiency). False for a value that is not a number, for a
    ''' change of sign across a pole of the estimated-flow equation (where the efficiency curve
    ''' crosses zero the equation grows there instead of shrinking), and for a crossing beyond the
    ''' fan's free delivery, where the cubics no longer describe the fan.
    ''' </summary>
    Private Function Bisect(ByVal dLo As Double, ByVal dHi As Double, ByVal dTolerance As Double, ByRef results() As String) As Boolean
        Dim dFLo As Double = Equation(dLo)
        Dim dFHi As Double = Equation(dHi)
        Dim dBound As Double = Math.Abs(dFLo) + Math.Abs(dFHi)
        Dim dMid As Double, dFMid As Double
        Dim i As Integer

        ' Math.Sign refuses NaN, so that test comes first.
        If Double.IsNaN(dFLo) OrElse Double.IsNaN(dFHi) Then Return False
        If Math.Sign(dFLo) * Math.Sign(dFHi) > 0 Then Return False

        For i = 1 To MAX_ITERATIONS
            dMid = (dLo + dHi) / 2
            dFMid = Equation(dMid)
            If Double.IsNaN(dFMid) Then Return False
            If dFMid = 0 OrElse (dHi - dLo) / 2 <= dTolerance * Math.Max(1, Math.Abs(dMid)) Then
                If Math.Abs(dFMid) > dBound OrElse FanPressure(dMid) <= 0 Then Return False
                If m_Mode = SeekModes.EST_FAN_FLOW AndAlso FanEfficiency(dMid) <= 0 Then Return False
                results(0) = "OK"
                results(1) = CStr(i)
                results(2) = CStr(dMid)
                Return True
            End If
            If Math.Sign(dFMid) = Math.Sign(dFLo) Then
                dLo = dMid : dFLo = dFMid
            Else
                dHi = dMid
            End If
        Next
        results(0) = "NO CONVERGENCE"
        Return False
    End Function
End Class
