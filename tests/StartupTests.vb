Imports System.IO

''' <summary>
''' Start-up, settings and the shared functions that the sheets rest on.
''' </summary>
Public Class StartupTests

    ''' <summary>
    ''' Builds a path inside the DB folder beside the program, the same folder that ResetDatabases
    ''' empties and refills from DBClean before each test.
    ''' </summary>
    Private Function DBFile(ByVal sName As String) As String
        Return Path.Combine(ProgramDir, "DB", sName)
    End Function

    ''' <summary>
    ''' On a fresh start, spc2011.mdb is created from nothing and gets a parseable GUID as its
    ''' InstanceId and the calculator project and measure rows, while the working database gets no
    ''' calculator project row.
    ''' </summary>
    <Fact>
    Public Sub FirstStartCreatesSpc2011WithInstanceIdAndCalculatorProject()
        StartProgram()

        Assert.True(File.Exists(DBFile("spc2011.mdb")))
        Dim sInstance As String = LookupStringField("Message", "Messages", "Code='InstanceId'", "", FinalDatabase)
        Assert.True(Guid.TryParse(sInstance, Nothing))
        Assert.Equal(CALC_PROJECT_NAME, LookupStringField("Name", "Project", "ID=" & CALC_PROJECT_ID, "", FinalDatabase))
        Assert.Equal(CALC_PROJECT_NAME, LookupStringField("Name", "Measure", "ID=" & CALC_MEASURE_ID, "", FinalDatabase))
        ' The lookup default is an empty string, so getting "" back means the working database has
        ' no calculator project row.
        Assert.Equal("", LookupStringField("Name", "Project", "ID=" & CALC_PROJECT_ID, "", WorkingDatabase))
        ' After a first start the saved main placement has showCmd -1; a placement that was saved
        ' is checked in the settings test further down.
        Assert.Equal(-1, iMainPlacement.showCmd)
    End Sub

    ''' <summary>
    ''' Runs the real entry point with a sheet name and checks that exactly that sheet was shown and
    ''' that no form is left open afterwards.
    ''' </summary>
    <Fact>
    Public Sub StartOpensTheNamedSheetAndEndsWithItsLastSheet()
        ResetDatabases()
        Dim sShown As String = ""
        Dim CloseSheets As EventHandler = Sub(sender, e)
                                              ' The open forms are copied into a list first
                                              ' because GotoMainPage closes forms, and changing
                                              ' Application.OpenForms while looping over it would
                                              ' throw.
                                              For Each frm As Form In New Collections.Generic.List(Of Form)(Application.OpenForms.Cast(Of Form)())
                                                  ' Only visible forms add their names, so with one
                                                  ' sheet shown the string is exactly "FanSystem6".
                                                  If frm.Visible Then sShown &= frm.Name
                                                  FormStack.GotoMainPage(frm)
                                              Next
                                          End Sub

        ' The Idle handler is attached before Main so that once the sheet is shown it gets closed
        ' and Main can return; Finally detaches it so later tests that pump messages are not
        ' affected.
        AddHandler Application.Idle, CloseSheets
        Try
            Startup.Main(New String() {"FanSystem6", "0", "0", "0", "0"})
        Finally
            RemoveHandler Application.Idle, CloseSheets
        End Try

        Assert.Equal("FanSystem6", sShown)
        Assert.Equal(0, Application.OpenForms.Count)
        Assert.Equal(CInt(c_SPC_YEAR), CInt(iProjectYear))

        ' Without a sheet name the start prints its usage and opens nothing.
        Startup.Main(New String() {})
        Assert.Equal(0, Application.OpenForms.Count)
    End Sub

    ''' <summary>
    ''' Builds an older spc2011.mdb by hand and lets start-up upgrade it, checking that stored
    ''' settings and data rows survive while missing schema parts are put back.
    ''' </summary>
    <Fact>
    Public Sub StartUpgradesAnOlderSpc2011AndKeepsItsRows()
        ResetDatabases()
        File.Copy(DBFile("blank2011.mdb"), DBFile("spc2011.mdb"))
        Dim cnOld As New ADODB.Connection
        ' The file is opened straight through the Jet provider, outside the program's own
        ' connections, and it is closed before InitGlobalVars so start-up can open it.
        cnOld.Open("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & DBFile("spc2011.mdb"))
        ' Setting the version to 0.9.0, below the 1.0.0 checked later, is what makes start-up take
        ' the upgrade path.
        cnOld.Execute("UPDATE Messages SET Message='0.9.0' WHERE Code='DatabaseVersion'")
        cnOld.Execute("UPDATE Messages SET Message='old-instance' WHERE Code='InstanceId'")
        cnOld.Execute("UPDATE Messages SET Message='3' WHERE Code='DefaultUtility'")
        cnOld.Execute("UPDATE Messages SET Message='True' WHERE Code='DoNotAskStartupQuestions'")
        cnOld.Execute("INSERT INTO Messages VALUES (0, 'OldDefault', 'x')")
        cnOld.Execute("DROP TABLE MissingData")
        cnOld.Execute("ALTER TABLE Project DROP COLUMN ElectricRate")
        cnOld.Execute("INSERT INTO Site (ID, Name) VALUES (5, 'Old site')")
        cnOld.Close()

        InitGlobalVars()

        Assert.Equal("1.0.0", LookupStringField("Message", "Messages", "Code='DatabaseVersion'", "", FinalDatabase))
        Assert.Equal("old-instance", LookupStringField("Message", "Messages", "Code='InstanceId'", "", FinalDatabase))
        Assert.Equal(3, CInt(iDefaultUtility))
        Assert.True(bDoNotAskStartupQuestions)
        ' Jet's "DELETE * FROM" removed the old default messages (ID 4 and below).
        Assert.Equal("", LookupStringField("Message", "Messages", "Code='OldDefault'", "", FinalDatabase))
        ' A count of 0 shows that the dropped MissingData table exists again and is empty.
        Assert.Equal(0, LookupIntegerField("COUNT(*)", "MissingData", "1=1", -1, FinalDatabase))
        ' This query throws if the ElectricRate column has not been added back, so running it
        ' without error is the check.
        FinalDatabase.Execute("SELECT ElectricRate FROM Project").Close()
        Assert.Equal("Old site", LookupStringField("Name", "Site", "ID=5", "", FinalDatabase))
    End Sub

    <Fact>
    Public Sub SavedSettingsAndPlacementComeBackAtTheNextStart()
        ' Saves the settings and a window placement, clears the globals in memory, closes both
        ' connections and starts again, so every value checked has to come back from the database.
        StartProgram()
        iDefaultUtility = Utility.BELRAVEL
        iDefaultProgramType = ProgramType.BELRAVEL_COMMUNITY
        iDefaultIncentiveProgram = IncentiveProgram.BELRAVEL_COMMUNITY_REDLANDS
        bDoNotAskStartupQuestions = True
        ' StartPosition is Manual so that the bounds set here are the ones SavePosition stores.
        Dim frm As New Form With {.StartPosition = FormStartPosition.Manual, .Bounds = New Rectangle(40, 50, 500, 400)}
        SavePosition(frm)
        SaveGlobalVars()

        iDefaultUtility = Utility.UNKNOWN
        iMainPlacement = Nothing
        bDoNotAskStartupQuestions = False
        ' Both connections are closed before InitGlobalVars opens them again, the same way
        ' ResetDatabases closes them.
        Working2011.Close()
        Final2011.Close()
        InitGlobalVars()

        Assert.Equal(Utility.BELRAVEL, iDefaultUtility)
        Assert.Equal(ProgramType.BELRAVEL_COMMUNITY, iDefaultProgramType)
        Assert.Equal(IncentiveProgram.BELRAVEL_COMMUNITY_REDLANDS, iDefaultIncentiveProgram)
        Assert.True(bDoNotAskStartupQuestions)
        Dim frm2 As New Form
        PositionForm(frm2)
        Assert.Equal(New Rectangle(40, 50, 500, 400), frm2.Bounds)
        frm.Dispose()
        frm2.Dispose()
    End Sub

    ''' <summary>
    ''' Baseline 5000 minus proposed 3000 gives SavedKWH 2000. The Measure row holds 2000 plus 400
    ''' early-retirement kWh, which is 2400, and incentive 100 plus bonus 25, which is 125.
    ''' </summary>
    <Fact>
    Public Sub MeasureResultsKeepEarlyRetirementAndZeroTheSuperUsersIncentive()
        StartProgram()
        ' SaveMeasureResults writes to an existing Measure row, so row 3 is inserted first.
        ExecuteParams(WorkingDatabase, "INSERT INTO Measure (ID, Name) VALUES (?, ?)", 3, "Chiller")
        Dim res As New CalcResults.CALC_RESULTS2
        res.BaseResults = New CalcResults.CALC_RESULTS With {.dBaselineKWH = 5000, .dProposedKWH = 3000}
        res.HasEarlyRetirement = True
        res.HasUpstream = True
        res.EarlyRetirementKWH = 400
        res.EarlyRetirementBonus = 25
        res.Incentive = 100
        res.SaveMeasureResults(3, WorkingDatabase)

        Dim back As New CalcResults.CALC_RESULTS2
        back.LoadMeasureResults(3, WorkingDatabase)
        Assert.True(back.HasEarlyRetirement)
        Assert.True(back.HasUpstream)
        Assert.Equal(2000.0, back.SavedKWH)
        Assert.Equal(400.0, back.EarlyRetirementKWH)
        Assert.Equal(100.0, back.Incentive)
        ' Passing Nothing as the database reads the same row that the save wrote through
        ' WorkingDatabase.
        Assert.Equal(2400.0, LookupFloatField("SavedKWh", "Measure", "ID=3", 0, Nothing))
        Assert.Equal(125.0, LookupFloatField("Incentive", "Measure", "ID=3", 0, Nothing))

        bBELRAVELSuper = True
        iDefaultUtility = Utility.BELRAVEL
        ' The super-user flag and the utility are shared globals, so Finally resets them even when
        ' an assertion fails.
        Try
            back.SaveMeasureResults(3, WorkingDatabase)
            Assert.Equal(0.0, back.Incentive)
        Finally
            bBELRAVELSuper = False
            iDefaultUtility = Utility.UNKNOWN
        End Try
        ' The default is -1 here so that a missing value cannot pass as 0.
        Assert.Equal(0.0, LookupFloatField("Incentive", "Measure", "ID=3", -1, Nothing))
    End Sub

    ''' <summary>
    ''' Measure 9 exists in both databases. After the copy, spc2011 has exactly one such row,
    ''' holding the working values, so the copy replaces the row instead of adding a second one. The
    ''' calculator project is kept.
    ''' </summary>
    <Fact>
    Public Sub SaveCopiesTheWorkingProjectIntoSpc2011ReplacingItsRows()
        StartProgram()
        ExecuteParams(WorkingDatabase, "INSERT INTO Project (ID, Name) VALUES (?, ?)", 4, "Plant")
        ExecuteParams(WorkingDatabase, "INSERT INTO Measure (ID, SiteID, Name, SavedKWh) VALUES (?, ?, ?, ?)", 9, 2, "Fans", 1234.5)
        ExecuteParams(FinalDatabase, "INSERT INTO Measure (ID, Name) VALUES (?, ?)", 9, "Old")

        CopyFromWorkingDB(Nothing)

        Assert.Equal("Plant", LookupStringField("Name", "Project", "ID=4", "", FinalDatabase))
        Assert.Equal(1, LookupIntegerField("COUNT(*)", "Measure", "ID=9", 0, FinalDatabase))
        Assert.Equal("Fans", LookupStringField("Name", "Measure", "ID=9", "", FinalDatabase))
        Assert.Equal(1234.5, LookupFloatField("SavedKWh", "Measure", "ID=9", 0, FinalDatabase))
        Assert.Equal(CALC_PROJECT_NAME, LookupStringField("Name", "Project", "ID=" & CALC_PROJECT_ID, "", FinalDatabase))
    End Sub

    <Fact>
    Public Sub SafeConversionsReadWhatTheSheetsWrite()
        StartProgram()
        ' Text with a thousands separator parses to its number, text that is not a number gives 0,
        ' and DBNull or Nothing give 0 or "".
        Assert.Equal(1234.57, SafeCDbl("1,234.57"))
        Assert.Equal(0.0, SafeCDbl("abc"))
        Assert.Equal(0, SafeCInt(DBNull.Value))
        Assert.Equal("", SafeCStr(Nothing))
        ' NULL AS Empty gives a field whose value is DBNull, so this checks that SafeCStr reads an
        ' ADODB field and not only plain values.
        Dim rs As ADODB.Recordset = WorkingDatabase.Execute("SELECT Message, NULL AS Empty FROM Messages WHERE Code='DatabaseVersion'")
        Assert.Equal("1.0.0", SafeCStr(rs.Fields("Message")))
        Assert.Equal("", SafeCStr(rs.Fields("Empty")))
        rs.Close()
    End Sub

    ''' <summary>
    ''' Each RequiredFields row holds a sheet name, a control name and a label. GetMissingFields
    ''' returns the label of each empty control, with a line break before each one.
    ''' </summary>
    <Fact>
    Public Sub RequiredFieldsListTheEmptyInputsAndMarkMissingData()
        StartProgram()
        ExecuteParams(WorkingDatabase, "INSERT INTO RequiredFields VALUES (?, ?, ?)", "TestSheet", "txtA", "Input A")
        ExecuteParams(WorkingDatabase, "INSERT INTO RequiredFields VALUES (?, ?, ?)", "TestSheet", "txtB", "Input B")
        Dim frm As New Form With {.Name = "TestSheet"}
        frm.Controls.Add(New TextBox With {.Name = "txtA", .Text = "12"})
        frm.Controls.Add(New TextBox With {.Name = "txtB"})

        Assert.Equal(vbCrLf & "Input B", GetMissingFields(frm))
        frm.Controls("txtB").Text = "3"
        Assert.True(CheckRequired(frm))

        ' Passing True adds one MissingData row for sheet ID 9, and passing False removes it
        ' again.
        SetMissingData("TestSheet", 9, FormType.FORM_MEASURE, True)
        Assert.Equal(1, LookupIntegerField("COUNT(*)", "MissingData", "ID=9", 0, Nothing))
        SetMissingData("TestSheet", 9, FormType.FORM_MEASURE, False)
        Assert.Equal(0, LookupIntegerField("COUNT(*)", "MissingData", "ID=9", 0, Nothing))
        frm.Dispose()
    End Sub

End Class
