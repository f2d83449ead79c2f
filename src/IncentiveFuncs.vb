Public Module IncentiveFuncs

    ''' <summary>
    ''' The $/kWh incentive rate of the measure's type, from IncentiveRates; 0 when the type has none.
    ''' </summary>
    Public Function getMeasureIncentiveRate(ByVal iMeasID As Short) As Double
        getMeasureIncentiveRate = LookupFloatField("r.Rate", "IncentiveRates r, Measure m", "r.MeasureType=m.MeasureType AND m.ID=" & CStr(iMeasID), 0, Nothing)
    End Function

    ''' <summary>
    ''' The project's electric rate in $/kWh.
    ''' </summary>
    Public Function getElectricRate(ByVal iProjID As Short) As Double
        getElectricRate = LookupFloatField("ElectricRate", "Project", "ID=" & CStr(iProjID), 0, Nothing)
    End Function

End Module
