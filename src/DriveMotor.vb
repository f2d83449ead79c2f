''' <summary>
''' The electric motor that drives a fan: its rated size in hp, its service factor and its
''' full-load efficiency in percent.
''' </summary>
<Serializable()> Public Class DriveMotor
    Implements ICloneable

    ''' <summary>
    ''' Efficiency at a share of rated load relative to full-load efficiency, from the typical
    ''' part-load curve of the US DOE Motor Challenge fact sheet "Determining Electric Motor Load
    ''' and Efficiency" (motors of 10 hp and up): flat from 75 % to 100 % load, falling off below
    ''' 50 %. Loads outside the table take its end values, so a running motor never gets 0.
    ''' </summary>
    Private Shared ReadOnly LOAD_POINTS() As Double = {0.1, 0.25, 0.5, 0.75, 1.0, 1.25}
    Private Shared ReadOnly LOAD_FACTORS() As Double = {0.7, 0.92, 0.985, 1.0, 1.0, 0.99}

    ''' <summary>
    ''' Used when no full-load efficiency is entered: a typical standard-efficiency motor.
    ''' </summary>
    Private Const DEFAULT_FULL_LOAD_EFFICIENCY As Double = 90.0

    Public Size As Double
    Public ServiceFactor As Double = 1.15
    Public FullLoadEfficiency As Double

    Public Function Clone() As Object Implements ICloneable.Clone
        Return Me.MemberwiseClone()
    End Function

    ''' <summary>
    ''' The efficiency as a fraction at dLoadFraction of rated load. Example: 92 % at full load
    ''' gives 0.92 at a load of 0.8 and 0.92 × 0.92 = 0.846 at a load of 0.25. A load of 0 or
    ''' less is no load estimate at all, and gives the full-load efficiency: FanSystemMeasure's
    ''' flow estimate from measured power passes 0 for a variable-speed fan, whose flow it does not
    ''' know yet, while the motor draws that power under load.
    ''' </summary>
    Public ReadOnly Property Efficiency(ByVal dLoadFraction As Double) As Double
        Get
            Dim dFull As Double = IIf(FullLoadEfficiency > 0, FullLoadEfficiency, DEFAULT_FULL_LOAD_EFFICIENCY) / 100
            Dim i As Integer

            If dLoadFraction <= 0 Then Return dFull
            If Double.IsNaN(dLoadFraction) OrElse dLoadFraction <= LOAD_POINTS(0) Then Return dFull * LOAD_FACTORS(0)
            For i = 1 To LOAD_POINTS.Length - 1
                If dLoadFraction <= LOAD_POINTS(i) Then
                    Return dFull * (LOAD_FACTORS(i - 1) + (LOAD_FACTORS(i) - LOAD_FACTORS(i - 1)) * (dLoadFraction - LOAD_POINTS(i - 1)) / (LOAD_POINTS(i) - LOAD_POINTS(i - 1)))
                End If
            Next
            Return dFull * LOAD_FACTORS(LOAD_FACTORS.Length - 1)
        End Get
    End Property
End Class
