Imports ADODB

Module DatabaseFuncs

    ''' <summary>
    ''' The tables of the project being edited that the sheets' Save copies, each keyed by ID.
    ''' </summary>
    Private ReadOnly PROJECT_TABLES() As String = {"Project", "Sponsor", "Site", "Measure", _
        "FanSystemMeasure", "FanSystemProperties", "FanSystemOperatingMode", _
        "RCDoorsMeasure", "RCDoorsDoorType", "DripIrrigationMeasure", "DripIrrigationDetail"}

    ''' <summary>
    ''' sField of the first row of sTable matching sWhere, from Conn or, when Conn is Nothing, from
    ''' WorkingDatabase. vDefault when no row matches or the value is NULL. sField may be an
    ''' expression such as AVG(AverageRH) and sTable a join list.
    ''' </summary>
    Private Function LookupField(ByVal sField As String, ByVal sTable As String, ByVal sWhere As String, ByVal vDefault As Object, ByVal Conn As Connection) As Object
        Dim rs As Recordset

        If Conn Is Nothing Then Conn = WorkingDatabase
        rs = Conn.Execute("SELECT " & sField & " FROM " & sTable & " WHERE " & sWhere)
        LookupField = vDefault
        If Not rs.EOF Then
            If Not IsDBNull(rs.Fields(0).Value) Then LookupField = rs.Fields(0).Value
        End If
        rs.Close()
    End Function

    Public Function LookupStringField(ByVal sField As String, ByVal sTable As String, ByVal sWhere As String, ByVal vDefault As Object, ByVal Conn As Connection) As String
        LookupStringField = CStr(LookupField(sField, sTable, sWhere, vDefault, Conn))
    End Function

    Public Function LookupFloatField(ByVal sField As String, ByVal sTable As String, ByVal sWhere As String, ByVal vDefault As Object, ByVal Conn As Connection) As Double
        LookupFloatField = SafeCDbl(LookupField(sField, sTable, sWhere, vDefault, Conn))
    End Function

    Public Function LookupIntegerField(ByVal sField As String, ByVal sTable As String, ByVal sWhere As String, ByVal vDefault As Object, ByVal Conn As Connection) As Integer
        LookupIntegerField = SafeCInt(LookupField(sField, sTable, sWhere, vDefault, Conn))
    End Function

    ''' <summary>
    ''' Runs sSQL on Conn (WorkingDatabase when Nothing) with vValues in place of its ? marks, in
    ''' order.
    ''' </summary>
    Public Function ExecuteParams(ByVal Conn As Connection, ByVal sSQL As String, ByVal ParamArray vValues() As Object) As Recordset
        Dim cmd As New Command

        If Conn Is Nothing Then Conn = WorkingDatabase
        cmd.ActiveConnection = Conn
        cmd.CommandText = sSQL
        For Each vValue As Object In vValues
            cmd.Parameters.Append(cmd.CreateParameter("", DataTypeEnum.adVarWChar, ParameterDirectionEnum.adParamInput, 255, vValue))
        Next
        ExecuteParams = cmd.Execute()
    End Function

    ''' <summary>
    ''' Writes sValue into sField of the rows of sTable matching sWhere.
    ''' </summary>
    Public Sub SetStringField(ByVal sField As String, ByVal sTable As String, ByVal sWhere As String, ByVal sValue As String, ByVal Conn As Connection)
        ExecuteParams(Conn, "UPDATE " & sTable & " SET " & sField & " = ? WHERE " & sWhere, sValue)
    End Sub

    ''' <summary>
    ''' Creates the Energy Savings Calculator project in FinalDatabase: its project, sponsor, site
    ''' and measure, with the CALC_* IDs.
    ''' </summary>
    Public Sub CreateESCProject()
        ExecuteParams(FinalDatabase, "INSERT INTO Project (ID, SponsorID, Name) VALUES (?, ?, ?)", CALC_PROJECT_ID, CALC_SPONSOR_ID, CALC_PROJECT_NAME)
        ExecuteParams(FinalDatabase, "INSERT INTO Sponsor (ID, ProjectID, Name) VALUES (?, ?, ?)", CALC_SPONSOR_ID, CALC_PROJECT_ID, CALC_PROJECT_NAME)
        ExecuteParams(FinalDatabase, "INSERT INTO Site (ID, ProjectID, Name) VALUES (?, ?, ?)", CALC_SITE_ID, CALC_PROJECT_ID, CALC_PROJECT_NAME)
        ExecuteParams(FinalDatabase, "INSERT INTO Measure (ID, SiteID, Name, CalcMethod) VALUES (?, ?, ?, ?)", CALC_MEASURE_ID, CALC_SITE_ID, CALC_PROJECT_NAME, CALC_METHOD_ID)
    End Sub

    ''' <summary>
    ''' The sheets' Save: copies the project being edited from WorkingDatabase into Conn, or into
    ''' FinalDatabase when Conn is Nothing, replacing the rows with the same IDs there.
    ''' </summary>
    Public Sub CopyFromWorkingDB(ByRef Conn As Connection)
        Dim DestConn As Connection = IIf(Conn Is Nothing, FinalDatabase, Conn)
        Dim rs As Recordset

        For Each sTable As String In PROJECT_TABLES
            rs = WorkingDatabase.Execute("SELECT DISTINCT ID FROM " & sTable)
            Do While Not rs.EOF
                Import.ImpCopyTable(sTable, rs.Fields("ID").Value, WorkingDatabase, DestConn, 0, False, "", "ID", False)
                rs.MoveNext()
            Loop
            rs.Close()
        Next
    End Sub

    ''' <summary>
    ''' The peak-demand period of a climate zone, such as "6/1 10/1 12:00 18:00": its first token
    ''' plus "/2011" reads as the start date (see FanSystemMeasure.getStartDate).
    ''' </summary>
    Public Function GetDemandHours(ByVal iZone As Integer) As String
        GetDemandHours = LookupStringField("DemandHours", "DemandPeriods", "ZoneID=" & CStr(iZone), "", Nothing)
    End Function

    ''' <summary>
    ''' The weather zone of a WeatherZone row, numbered from 0; DemandPeriods numbers the same
    ''' zones from 1, so callers add 1.
    ''' </summary>
    Public Function LookupWeatherIDZone(ByVal iCity As Integer) As Integer
        LookupWeatherIDZone = LookupIntegerField("ZoneID", "WeatherZone", "ID=" & CStr(iCity), 0, Nothing)
    End Function

    ''' <summary>
    ''' The Name of row iID of sTable.
    ''' </summary>
    Public Function Id2Name(ByVal iID As Integer, ByVal sTable As String) As String
        Id2Name = LookupStringField("Name", sTable, "ID=" & CStr(iID), "", Nothing)
    End Function

    Public Function LookupMeasureInstallType(ByVal iMeasID As Short) As InstallType
        LookupMeasureInstallType = CType(LookupIntegerField("InstallType", "Measure", "ID=" & CStr(iMeasID), 0, Nothing), InstallType)
    End Function

    Public Function getMeasureCost(ByVal iMeasID As Short) As Double
        getMeasureCost = LookupFloatField("Cost", "Measure", "ID=" & CStr(iMeasID), 0, Nothing)
    End Function

    ''' <summary>
    ''' The measure type's name, from MeasureTypes.
    ''' </summary>
    Public Function MeasureTypeIDToStr(ByVal iType As Integer) As String
        MeasureTypeIDToStr = LookupStringField("Name", "MeasureTypes", "ID=" & CStr(iType), "", Nothing)
    End Function

    ''' <summary>
    ''' The measure type's number of sheets for the measured-savings method, or for the other
    ''' methods.
    ''' </summary>
    Public Function SheetsPerMeasure(ByVal iType As Integer, ByVal iMethod As CalcMethod) As Short
        If iMethod = CalcMethod.METHOD_MEASURED_SAVINGS Then
            SheetsPerMeasure = LookupIntegerField("MeasuredSheets", "MeasureTypes", "ID=" & CStr(iType), 0, Nothing)
        Else
            SheetsPerMeasure = LookupIntegerField("CalcSheets", "MeasureTypes", "ID=" & CStr(iType), 0, Nothing)
        End If
    End Function

End Module
