' Shows a read-only monthly grid of calculated values for the first door type of a rapid-close
' door measure: twelve rows for the existing door, then twelve for the proposed door.
' DoFormDisplay stores the incoming IDs and calls LoadData, which reads the site and measure
' names, loads the measure object, refills the DataTable and binds it to the grid. The GridColumns
' enum defines both the DataTable schema built in the constructor and the column styles built in
' SetTableStyle, so the two line up by position. Every navigation handler except Help calls
' SaveData before leaving, and Save also copies from the working database and reloads.
Imports VB = Microsoft.VisualBasic
Partial Friend Class RCDoors4a
	Inherits System.Windows.Forms.Form
    ''' <summary>
    ''' Copied from DoFormDisplay's arguments; the site and measure IDs are the keys that LoadData
    ''' and SaveData query and save by.
    ''' </summary>
    Private iCurProjID As Short
    Private iCurSponID As Short
    Private iCurSiteID As Short
    Private iCurMeasureID As Short

    ''' <summary>
    ''' Created on the first LoadData and reused on later loads, so a reload refills the same object
    ''' through LoadFromDB.
    ''' </summary>
    Private WithEvents MeasInfo As RCDoorsMeasure.RapidCloseDoorMeasure

    ''' <summary>
    ''' The position of each member is its column index in both TempDS and the grid, and END_ENUM
    ''' only marks the count. With MONTH at 0 and KWH at 20, END_ENUM is 21, so the loops from 0 to
    ''' END_ENUM - 1 build 21 columns. A new column must go before END_ENUM and also be filled in
    ''' PopulateDataTable.
    ''' </summary>
    Public Enum GridColumns
        MONTH
        OUTSIDE_TEMP
        OUTSIDE_RH
        U_FACTOR
        U_FACTOR2
        SHR
        SHG
        OPEN_TIME_FACTOR1
        OPEN_TIME_FACTOR2
        INFILTRATION
        GAP_LOSS_NONOP
        GAP_LOSS_OP
        CONDUCTION_LOSS_NON
        LOSS_DURING_NON
        OPEN_HEAT_GAIN
        CONDUCTION_LOSS_OP
        LOSS_DURING_OP
        INSIDE_HEATER_LOAD
        OUTSIDE_HEATER_LOAD
        TON_HRS
        KWH
        END_ENUM
    End Enum
    ''' <summary>
    ''' Its table name "RCDoor" must match the MappingName set in SetTableStyle, or the grid ignores
    ''' the custom column styles.
    ''' </summary>
    Private TempDS As DataTable
    Public Sub New()
        MyBase.New()
        ' The first instance becomes the shared default instance in two cases: when DefInstance is
        ' creating it, or when this form type declares the program's entry point. Any exception
        ' from the reflection lookup is swallowed, which leaves no default instance set.
        If m_vb6FormDefInstance Is Nothing Then
            If m_InitializingDefInstance Then
                m_vb6FormDefInstance = Me
            Else
                Try
                    'For the start-up form, the first instance created is the default instance.
                    If System.Reflection.Assembly.GetExecutingAssembly.EntryPoint.DeclaringType Is Me.GetType Then
                        m_vb6FormDefInstance = Me
                    End If
                Catch
                End Try
            End If
        End If
        'This call is required by the Windows Form Designer.
        InitializeComponent()
        ' The schema is built once, before any data load. Each column is named by its enum member,
        ' with MONTH typed String and every other column typed Double.
        TempDS = New DataTable("RCDoor")
        For i As Integer = 0 To GridColumns.END_ENUM - 1
            TempDS.Columns.Add(ColNames(CType(i, GridColumns)), ColTypes(CType(i, GridColumns)))
        Next
    End Sub

#Region "Upgrade Support "
	Private Shared m_vb6FormDefInstance As RCDoors4a
	Private Shared m_InitializingDefInstance As Boolean
	''' <summary>
	''' Creates a new form when none exists or the old one has been disposed. The flag is raised
	''' only around that construction so the constructor registers the new form as the default.
	''' </summary>
	Public Shared Property DefInstance() As RCDoors4a
		Get
			If m_vb6FormDefInstance Is Nothing OrElse m_vb6FormDefInstance.IsDisposed Then
				m_InitializingDefInstance = True
				m_vb6FormDefInstance = New RCDoors4a
				m_InitializingDefInstance = False
			End If
			DefInstance = m_vb6FormDefInstance
		End Get
		Set(ByVal Value As RCDoors4a)
			m_vb6FormDefInstance = Value
		End Set
	End Property
#End Region

    Private Function ColNames(ByVal col As GridColumns) As String
        ColNames = col.ToString()
    End Function

    Private Function ColLabels(ByVal col As GridColumns) As String
        ' Each underscore becomes a line break in the header, so OUTSIDE_TEMP shows as OUTSIDE
        ' over TEMP.
        ColLabels = CType(col, GridColumns).ToString().Replace("_", vbCrLf)
    End Function

    Private Function ColFormats(ByVal col As GridColumns) As String
        If col = GridColumns.MONTH Then
            ColFormats = ""
        Else
            ' Every numeric column uses this pattern, so 1234.5 displays as 1,234.50 and 0
            ' displays as 0.00.
            ColFormats = "###,##0.00"
        End If
    End Function

    Private Function ColTypes(ByVal col As GridColumns) As System.Type
        If col = GridColumns.MONTH Then
            ColTypes = GetType(String)
        Else
            ColTypes = GetType(Double)
        End If
    End Function

    Private Function ColWidths(ByVal col As GridColumns) As Integer
        ColWidths = 70
    End Function

    ''' <summary>
    ''' Order matters here: IDs are stored before LoadData reads them, and bModifiedInit stays True
    ''' for the whole load and is cleared only before the form is shown. In step-by-step entry mode,
    ''' an Ok from ProcessStepByStep advances exactly as if Next had been clicked.
    ''' </summary>
    Public Sub DoFormDisplay(ByRef iProjID As Short, ByRef iSponID As Short, ByRef iSiteID As Short, ByRef iMeasID As Short)
        Dim Stype As String
        Dim numSheets As Short

        SpcNavBar1.NextEnabled = False 'Disable Next button
        bModifiedInit = True

        iCurProjID = iProjID
        iCurSponID = iSponID
        iCurSiteID = iSiteID
        iCurMeasureID = iMeasID

        Call LoadData()

        ' The header reports this form as sheet 5 of the sheet count for the measured-savings
        ' method.
        numSheets = SheetsPerMeasure(MeasureType.TYPE_RAPID_CLOSE_DOORS, CalcMethod.METHOD_MEASURED_SAVINGS)
        Stype = MeasureTypeIDToStr(MeasureType.TYPE_RAPID_CLOSE_DOORS)

        Call SetTableStyle(DataGrid1, False)
        Call SetFormHeader(Me, Stype, "Sheet 5 of " & numSheets)

        bModifiedInit = False
        Me.Visible = True

        If iEntryMode = DataEntryMode.MODE_STEP Then
            If ProcessStepByStep(Me) = MsgBoxResult.Ok Then
                Call cmdNextPage_Click(Me, New System.EventArgs())
            End If
        End If
    End Sub

    Private Sub LoadData()
        Dim rst As ADODB.Recordset

        ' If no row matches, the label keeps whatever text it had before.
        rst = WorkingDatabase.Execute("SELECT Name FROM Site WHERE ID=" & iCurSiteID)
        If Not rst.EOF Then lblSiteName.Text = rst.Fields("Name").Value
        rst.Close()

        rst = WorkingDatabase.Execute("SELECT Name FROM Measure WHERE ID=" & iCurMeasureID)
        If Not rst.EOF Then lblMeasureName.Text = rst.Fields("Name").Value
        rst.Close()

        If MeasInfo Is Nothing Then
            MeasInfo = New RCDoorsMeasure.RapidCloseDoorMeasure
        End If

        ' Bindings on the form's top-level controls are cleared before the measure is reloaded and
        ' the table refilled. Afterwards the grid is pointed back at TempDS.
        UnbindControls()
        Call MeasInfo.LoadFromDB(iCurMeasureID, WorkingDatabase)
        PopulateDataTable()
        RebindControls()
    End Sub

    Private Sub SaveData()
        If Not MeasInfo Is Nothing Then
            UnbindControls()
            Call MeasInfo.SaveToDB(iCurMeasureID, WorkingDatabase)
            RebindControls()
        End If

        ' The missing-data flag for this measure is set True whenever GetMissingFields returns any
        ' text, and False only when it returns an empty string.
        If GetMissingFields(Me) <> "" Then
            Call SetMissingData(Me.Name, iCurMeasureID, FormType.FORM_MEASURE, True)
        Else
            Call SetMissingData(Me.Name, iCurMeasureID, FormType.FORM_MEASURE, False)
        End If
    End Sub


#Region "Event Handlers"
    ''' <summary>
    ''' The Back button saves the data and the form position before returning to the previous page.
    ''' </summary>
    Private Sub cmdCancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles SpcNavBar1.BackClicked
        Call SaveData()
        Call SavePosition(Me)
        FormStack.GotoPrevPage(Me) 'go to prev screen
    End Sub
    Private Sub cmdHelp_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles SpcNavBar1.HelpClicked
        Call HandleHelpButton(Me)
    End Sub

    ''' <summary>
    ''' The Home button saves the same way, then returns to the main page.
    ''' </summary>
    Private Sub cmdMainPage_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles SpcNavBar1.HomeClicked
        Call SaveData()
        Call SavePosition(Me) 'save form position for later
        Call FormStack.GotoMainPage(Me) 'go back to menu
    End Sub

    Private Sub cmdNextPage_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles SpcNavBar1.NextClicked
        ' Nothing is saved unless CheckRequired passes. RCDoors1's default instance is refreshed
        ' before this page closes, and Next returns to the previous page rather than moving
        ' forward.
        If Not CheckRequired(Me) Then Exit Sub

        Call SaveData()
        Call SavePosition(Me) 'save form position for later
        RCDoors1.DefInstance.UpdateFormDisplay() 'call main form to update first...
        FormStack.GotoPrevPage(Me)
    End Sub
    Private Sub cmdSave_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles SpcNavBar1.SaveClicked
        Call SaveData()
        ' Reloading after the copy makes the grid show the data as it stands after saving.
        Call CopyFromWorkingDB(Nothing)
        Call LoadData()
    End Sub

    ''' <summary>
    ''' The stored position is reapplied each time the form is activated, and saved again whenever
    ''' it loses activation.
    ''' </summary>
    Private Sub Form_Activated(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Activated
        PositionForm(Me)
    End Sub

    Private Sub Form_Deactivate(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Deactivate
        SavePosition(Me)
    End Sub

    Private Sub Form_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        Call Utils2.SetFormColors(Me)
        Call SavePosition(Me) 'rem original form position for later
        Call PositionForm(Me) 	   'position control on form
        Call FormStack.SetToolTips(Me) 	   'set up tooltips for all form objects
    End Sub

    Protected Overrides Sub WndProc(ByRef m As System.Windows.Forms.Message)
        Const WM_SYSCOMMAND As Integer = &H112
        Const SC_CLOSE As Integer = &HF060

        ' Only a close request from the system menu or the title bar is intercepted. When
        ' HandleQueryUnload returns False the message is dropped, so the form stays open.
        If (m.Msg = WM_SYSCOMMAND) And (m.WParam.ToInt32() = SC_CLOSE) Then
            If HandleQueryUnload(Me) = False Then
                Exit Sub
            End If
        End If
        MyBase.WndProc(m)
    End Sub
#End Region

    Private Sub RebindControls()
        If TempDS Is Nothing Then Exit Sub
        DataGrid1.DataSource = TempDS
        ' The currency manager's list for a DataTable source is a DataView. Turning off AllowNew
        ' and AllowDelete keeps the grid at exactly the 24 rows PopulateDataTable builds.
        Dim cm As CurrencyManager = CType(BindingContext(DataGrid1.DataSource, DataGrid1.DataMember), CurrencyManager)
        Dim view As DataView = cm.List
        view.AllowNew = False
        view.AllowDelete = False
    End Sub
    Private Sub UnbindControls()
        Dim ctrl As Control
        For Each ctrl In Me.Controls
            ctrl.DataBindings.Clear()
        Next
    End Sub
    ''' <summary>
    ''' A public entry point that lets other forms make this one reload its data from the database.
    ''' </summary>
    Public Sub UpdateFormDisplay()
        LoadData()
    End Sub

    Private Sub txtNumTypes_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs)
        bModified = True
    End Sub

    Private Sub SetTableStyle(ByVal dg As DataGrid, ByVal bReadOnly As Boolean, Optional ByVal Highlights As Collections.Specialized.BitVector32 = Nothing)
        Dim ts As System.Windows.Forms.DataGridTableStyle = New DataGridTableStyle
        Dim cs As DataGridTextBoxColumn
        Dim col As GridColumns
        'First set the Column Headers
        DataGridHeader1.Cells(0).Text = ""
        DataGridHeader1.Cells(0).ColSpan = 2
        DataGridHeader1.Cells(1).Text = "Existing"
        DataGridHeader1.Cells(1).ColSpan = 2
        DataGridHeader1.Cells(2).Text = "Proposed"
        DataGridHeader1.Cells(2).ColSpan = 2
        DataGridHeader1.Cells(3).Text = "Savings"
        DataGridHeader1.Cells(3).ColSpan = 2
        'next set the columns
        ts.MappingName = "RCDoor"
        ts.HeaderBackColor = dg.HeaderBackColor
        ts.HeaderFont = New Font("Arial", 8, FontStyle.Bold)
        ts.HeaderForeColor = dg.HeaderForeColor
        ' This loop mirrors the constructor's loop, giving every data column a read-only white
        ' column, 70 pixels wide, with the format from ColFormats.
        For col = 0 To GridColumns.END_ENUM - 1 ' take last one off because its hidden
            cs = New SPCControls.ReadonlyColumn
            cs.MappingName = ColNames(col)
            cs.HeaderText = ColLabels(col)
            cs.Width = ColWidths(col)
            CType(cs, SPCControls.ReadonlyColumn).BackColor = Color.White
            cs.Format = ColFormats(col)
            ts.GridColumnStyles.Add(cs)
        Next
        'finally set the grid table style
        dg.TableStyles.Clear()
        dg.TableStyles.Add(ts)
    End Sub

    Private Sub PopulateDataTable()
        Dim MeasBase As RCDoorsMeasure.DoorDefinition
        Dim Door As RCDoorsMeasure.DoorType
        Dim CompRow As DataRow
        Dim i As Integer

        ' DoEvents processes pending messages so the wait cursor actually appears before the long
        ' calculation starts.
        Me.Cursor = Cursors.WaitCursor
        Application.DoEvents() 'its important we allow the cursor to really change
        ' Only the first door type is shown, so the measure must hold at least one door type for
        ' indexing to succeed.
        Door = MeasInfo.DoorTypes(0)

        ' Rows are cleared first so a reload replaces the data instead of appending to it. Rows 0
        ' to 11 always come from the existing door and rows 12 to 23 from the proposed door.
        TempDS.Rows.Clear()
        MeasBase = Door.ExistingDoor
        For i = 0 To 11 'For each month...

            CompRow = TempDS.NewRow()
            CompRow(GridColumns.MONTH) = RCDoorsMeasure.DoorOperation.Month(i)
            'If we have one that closes to conditioned space of the old door - 
            If Not Door.ExistingDoor.OpensToConditionedSpace Then
            'Then Operation has no outside conditions and we have the variables
                    CompRow(GridColumns.OUTSIDE_TEMP) = MeasInfo.OutsideTemp(i)
                    CompRow(GridColumns.OUTSIDE_RH) = MeasInfo.AverageHumid(i)
            Else
                ' When the existing door opens to conditioned space, the outside temperature and
                ' humidity come from the door's own Operation instead of the measure-wide monthly
                ' values.
                CompRow(GridColumns.OUTSIDE_TEMP) = MeasBase.Operation.OutsideTemp(i)
                CompRow(GridColumns.OUTSIDE_RH) = MeasBase.Operation.OutsideHumid(i)
            End If
            CompRow(GridColumns.U_FACTOR) = MeasBase.UFactor
            CompRow(GridColumns.U_FACTOR2) = MeasBase.OpenUFactor
            CompRow(GridColumns.SHR) = MeasBase.SensibleHeatRatio(i)
            CompRow(GridColumns.SHG) = MeasBase.SensibleHeatGain(i)
            CompRow(GridColumns.OPEN_TIME_FACTOR1) = MeasBase.OpenTimeFactor1(i)
            CompRow(GridColumns.OPEN_TIME_FACTOR2) = MeasBase.OpenTimeFactor2(i)
            CompRow(GridColumns.INFILTRATION) = MeasBase.InfiltrationLoad(i)
            ' The Boolean argument chooses which column a value feeds: False goes to the
            ' non-operating column and True to the operating one. ConductionLosses follows the
            ' same pairing, while HeaterCoolingLoad sends True to the inside column and False to
            ' the outside one.
            CompRow(GridColumns.GAP_LOSS_NONOP) = MeasBase.LossThruGaps(i, False)
            CompRow(GridColumns.GAP_LOSS_OP) = MeasBase.LossThruGaps(i, True)
            CompRow(GridColumns.CONDUCTION_LOSS_NON) = MeasBase.ConductionLosses(i, False)
            CompRow(GridColumns.LOSS_DURING_NON) = MeasBase.LossesDuringNonOpHours(i)
            CompRow(GridColumns.OPEN_HEAT_GAIN) = MeasBase.OpenDoorHeatGain(i)
            CompRow(GridColumns.CONDUCTION_LOSS_OP) = MeasBase.ConductionLosses(i, True)
            CompRow(GridColumns.LOSS_DURING_OP) = MeasBase.LossesDuringOpHours(i)
            CompRow(GridColumns.INSIDE_HEATER_LOAD) = MeasBase.HeaterCoolingLoad(i, True)
            CompRow(GridColumns.OUTSIDE_HEATER_LOAD) = MeasBase.HeaterCoolingLoad(i, False)
            CompRow(GridColumns.TON_HRS) = MeasBase.TonHours(i)
            CompRow(GridColumns.KWH) = MeasBase.UsageKWh(i)
            TempDS.Rows.Add(CompRow)
        Next

        ' The proposed block fills the same columns in the same order, but takes its values from
        ' ProposedDoor.
        MeasBase = Door.ProposedDoor
        For i = 0 To 11 'For each month...

            CompRow = TempDS.NewRow()
            CompRow(GridColumns.MONTH) = RCDoorsMeasure.DoorOperation.Month(i)

            'If we have one that closes to conditioned space of the old door - 
            If Not Door.ExistingDoor.OpensToConditionedSpace Then
            'Then Operation has no outside conditions and we have the variables
                    CompRow(GridColumns.OUTSIDE_TEMP) = MeasInfo.OutsideTemp(i)
                    CompRow(GridColumns.OUTSIDE_RH) = MeasInfo.AverageHumid(i)
            Else
                ' The proposed rows also choose their outside-condition source by the existing
                ' door's setting, so both blocks always switch together.
                CompRow(GridColumns.OUTSIDE_TEMP) = MeasBase.Operation.OutsideTemp(i)
                CompRow(GridColumns.OUTSIDE_RH) = MeasBase.Operation.OutsideHumid(i)
            End If
            CompRow(GridColumns.U_FACTOR) = MeasBase.UFactor
            CompRow(GridColumns.U_FACTOR2) = MeasBase.OpenUFactor
            CompRow(GridColumns.SHR) = MeasBase.SensibleHeatRatio(i)
            CompRow(GridColumns.SHG) = MeasBase.SensibleHeatGain(i)
            CompRow(GridColumns.OPEN_TIME_FACTOR1) = MeasBase.OpenTimeFactor1(i)
            CompRow(GridColumns.OPEN_TIME_FACTOR2) = MeasBase.OpenTimeFactor2(i)
            CompRow(GridColumns.INFILTRATION) = MeasBase.InfiltrationLoad(i)
            CompRow(GridColumns.GAP_LOSS_NONOP) = MeasBase.LossThruGaps(i, False)
            CompRow(GridColumns.GAP_LOSS_OP) = MeasBase.LossThruGaps(i, True)
            CompRow(GridColumns.CONDUCTION_LOSS_NON) = MeasBase.ConductionLosses(i, False)
            CompRow(GridColumns.LOSS_DURING_NON) = MeasBase.LossesDuringNonOpHours(i)
            CompRow(GridColumns.OPEN_HEAT_GAIN) = MeasBase.OpenDoorHeatGain(i)
            CompRow(GridColumns.CONDUCTION_LOSS_OP) = MeasBase.ConductionLosses(i, True)
            CompRow(GridColumns.LOSS_DURING_OP) = MeasBase.LossesDuringOpHours(i)
            CompRow(GridColumns.INSIDE_HEATER_LOAD) = MeasBase.HeaterCoolingLoad(i, True)
            CompRow(GridColumns.OUTSIDE_HEATER_LOAD) = MeasBase.HeaterCoolingLoad(i, False)
            CompRow(GridColumns.TON_HRS) = MeasBase.TonHours(i)
            CompRow(GridColumns.KWH) = MeasBase.UsageKWh(i)
            TempDS.Rows.Add(CompRow)
        Next
        Me.Cursor = Cursors.Default
    End Sub
End Class
