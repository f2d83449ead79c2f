Module Startup

    ''' <summary>
    ''' Starts the program on one sheet: the first argument names it (FanSystem6, FanSystem7,
    ''' RCDoors4a or RCDoors1) and the project, sponsor, site and measure IDs follow. The program
    ''' ends when its last sheet is closed.
    ''' </summary>
    Public Sub Main(ByVal sArgs() As String)
        Dim iIDs(3) As Short
        Dim i As Integer

        InitGlobalVars()
        ' The project opened here is one of this program's year (InitGlobalVars leaves it 0).
        iProjectYear = c_SPC_YEAR

        For i = 0 To 3
            If sArgs.Length > i + 1 Then iIDs(i) = CShort(sArgs(i + 1))
        Next
        Select Case If(sArgs.Length > 0, sArgs(0), "")
            Case "FanSystem6"
                FanSystem6.DefInstance.DoFormDisplay(iIDs(0), iIDs(1), iIDs(2), iIDs(3))
            Case "FanSystem7"
                FanSystem7.DefInstance.DoFormDisplay(iIDs(0), iIDs(1), iIDs(2), iIDs(3))
            Case "RCDoors4a"
                RCDoors4a.DefInstance.DoFormDisplay(iIDs(0), iIDs(1), iIDs(2), iIDs(3))
            Case "RCDoors1"
                RCDoors1.DefInstance.DoFormDisplay(iIDs(0), iIDs(1), iIDs(2), iIDs(3))
            Case Else
                Console.Error.WriteLine("Usage: SPC2011.exe FanSystem6|FanSystem7|RCDoors4a|RCDoors1 ProjectID SponsorID SiteID MeasureID")
                Exit Sub
        End Select

        AddHandler Application.Idle, AddressOf Application_Idle
        Application.Run()
        RemoveHandler Application.Idle, AddressOf Application_Idle

        SaveGlobalVars()
    End Sub

    Private Sub Application_Idle(ByVal sender As Object, ByVal e As EventArgs)
        If Application.OpenForms.Count = 0 Then Application.ExitThread()
    End Sub

End Module
