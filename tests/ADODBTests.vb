''' <summary>
''' The ADODB stand-in's rules as the program's own code uses them.
''' </summary>
Public Class ADODBTests

    <Fact>
    Public Sub MeasureResultsRoundTripThroughRecordsetEdit()
        StartProgram()
        ExecuteParams(WorkingDatabase, "INSERT INTO Measure (ID, Name) VALUES (?, ?)", 7, "Fans")
        Dim res As New CalcResults.CALC_RESULTS2
        res.BaselineKW = 12.5
        res.BaselineKWH = 50000
        res.SaveMeasureResults(7, WorkingDatabase)

        Dim back As New CalcResults.CALC_RESULTS2
        back.LoadMeasureResults(7, WorkingDatabase)
        Assert.Equal(12.5, back.BaselineKW)
        Assert.Equal(50000.0, back.BaselineKWH)
        Assert.Equal("Fans", back.ProjectName)
    End Sub

End Class
