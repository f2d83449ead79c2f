' Shows one rapid-closing-door measure's site and measure names and its annual kWh totals, read
' into a RapidCloseDoorMeasure kept in MeasInfo. DoFormDisplay must run first: it records the
' project, sponsor, site and measure IDs that LoadData, SaveData and the next sheet use. Back,
' Home and Next write MeasInfo back to the working database before leaving. Save also runs
' CopyFromWorkingDB and then reloads. Callers reach one shared instance through DefInstance.
Option Strict Off
Option Explicit On

''' <summary>
''' The rapid-closing-door measure's main sheet: its site and name and the annual kWh of the
''' existing and proposed doors of all door types, and their difference. Next shows the monthly
''' figures of the first door type (RCDoors4a), which returns here.
''' </summary>
Friend Class RCDoors1
    Inherits System.Windows.Forms.Form

#Region "Upgrade Support "
    Private Shared m_vb6FormDefInstance As RCDoors1
    Private Shared m_InitializingDefInstance As Boolean
    Public Shared Property DefInstance() As RCDoors1
        Get
            ' A new form is built when none exists or the last one was disposed, so a closed sheet
            ' comes back as a fresh instance. m_InitializingDefInstance is True only while the
            ' constructor runs.
            If m_vb6FormDefInstance Is Nothing OrElse m_vb6FormDefInstance.IsDisposed Then
                m_InitializingDefInstance = True
                m_vb6FormDefInstance = New RCDoors1
                m_InitializingDefInstance = False
            End If
            DefInstance = m_vb6FormDefInstance
        End Get
        Set(ByVal Value As RCDoors1)
            m_vb6FormDefInstance = Value
        End Set
    End Property
#End Region

    Private iCurProjID As Short
    Private iCurSponID As Short
    Private iCurSiteID As Short
    Private iCurMeasureID As Short

    Private MeasInfo As RCDoorsMeasure.RapidCloseDoorMeasure

    Public Sub DoFormDisplay(ByRef iProjID As Short, ByRef iSponID As Short, ByRef iSiteID As Short, ByRef iMeasID As Short)
        ' bModifiedInit stays True through the whole load and is cleared before the form is made
        ' visible.
        bModifiedInit = True

        iCurProjID = iProjID
        iCurSponID = iSponID
        iCurSiteID = iSiteID
        iCurMeasureID = iMeasID

        ' The header reads "Sheet 1 of N", with N taken from SheetsPerMeasure for the
        ' measured-savings method.
        Call SetFormHeader(Me, MeasureTypeIDToStr(MeasureType.TYPE_RAPID_CLOSE_DOORS), "Sheet 1 of " & SheetsPerMeasure(MeasureType.TYPE_RAPID_CLOSE_DOORS, CalcMethod.METHOD_MEASURED_SAVINGS))
        Call LoadData()

        bModifiedInit = False
        Me.Visible = True
    End Sub

    ''' <summary>
    ''' Reloads the measure from the working database and shows it again.
    ''' </summary>
    Public Sub UpdateFormDisplay()
        Call LoadData()
    End Sub

    ''' <summary>
    ''' The annual kWh are the sums of the months' UsageKWh over every door type.
    ''' </summary>
    Private Sub LoadData()
        ' These totals are locals, so they start at 0 on every call and repeated reloads do not
        ' pile up. For example, two door types that each use 1,000 existing kWh every month give
        ' 24,000, shown as "24,000".
        Dim dExistingKWh As Double
        Dim dProposedKWh As Double
        Dim iDoor As Integer
        Dim i As Integer

        lblSiteName.Text = LookupStringField("Name", "Site", "ID=" & iCurSiteID, "", Nothing)
        lblMeasureName.Text = LookupStringField("Name", "Measure", "ID=" & iCurMeasureID, "", Nothing)

        ' A new object is created on every load, so values from the previous load never carry
        ' over. When the measure has no row, LoadFromDB leaves the constructor's single empty door
        ' type, and every total shows 0.
        MeasInfo = New RCDoorsMeasure.RapidCloseDoorMeasure
        Call MeasInfo.LoadFromDB(iCurMeasureID, WorkingDatabase)

        For iDoor = 0 To MeasInfo.NumDoorTypes - 1
            For i = 0 To 11
                dExistingKWh = dExistingKWh + MeasInfo.DoorTypes(iDoor).ExistingDoor.UsageKWh(i)
                dProposedKWh = dProposedKWh + MeasInfo.DoorTypes(iDoor).ProposedDoor.UsageKWh(i)
            Next
        Next
        lblExistingKWh.Text = Format(dExistingKWh, "#,##0")
        lblProposedKWh.Text = Format(dProposedKWh, "#,##0")
        lblSavedKWh.Text = Format(dExistingKWh - dProposedKWh, "#,##0")
    End Sub

    Private Sub SaveData()
        ' MeasInfo is Nothing until LoadData has run, so this needs DoFormDisplay to have run
        ' first. SaveToDB rewrites every door row of the measure.
        Call MeasInfo.SaveToDB(iCurMeasureID, WorkingDatabase)
    End Sub

#Region "Event Handlers"
    Private Sub cmdCancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles SpcNavBar1.BackClicked
        Call SaveData()
        Call SavePosition(Me)
        FormStack.GotoPrevPage(Me)
    End Sub

    Private Sub cmdHelp_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles SpcNavBar1.HelpClicked
        Call HandleHelpButton(Me)
    End Sub

    Private Sub cmdMainPage_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles SpcNavBar1.HomeClicked
        Call SaveData()
        Call SavePosition(Me)
        Call FormStack.GotoMainPage(Me)
    End Sub

    ''' <summary>
    ''' This sheet stays pushed, hidden, while RCDoors4a shows; RCDoors4a's Back and Next come back
    ''' to it through GotoPrevPage.
    ''' </summary>
    Private Sub cmdNextPage_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles SpcNavBar1.NextClicked
        ' Saving first puts this sheet's measure in the working database before the next sheet is
        ' opened with the same four IDs.
        Call SaveData()
        Call SavePosition(Me)
        PushForm(Me)
        Me.Visible = False
        RCDoors4a.DefInstance.DoFormDisplay(iCurProjID, iCurSponID, iCurSiteID, iCurMeasureID)
    End Sub

    Private Sub cmdSave_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles SpcNavBar1.SaveClicked
        Call SaveData()
        ' LoadData runs after the copy, so the labels show the data exactly as it was stored.
        Call CopyFromWorkingDB(Nothing)
        Call LoadData()
    End Sub

    Private Sub Form_Activated(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Activated
        PositionForm(Me)
    End Sub

    Private Sub Form_Deactivate(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Deactivate
        SavePosition(Me)
    End Sub

    Private Sub Form_Load(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        Call Utils2.SetFormColors(Me)
        Call SavePosition(Me)
        Call PositionForm(Me)
        Call FormStack.SetToolTips(Me)
    End Sub

    Protected Overrides Sub WndProc(ByRef m As System.Windows.Forms.Message)
        ' Clicking the close box sends the SC_CLOSE system command. When HandleQueryUnload returns
        ' False, the message never reaches the base class, so the form stays open.
        If (m.Msg = WM_SYSCOMMAND) And (m.WParam.ToInt32() = SC_CLOSE) Then
            If HandleQueryUnload(Me) = False Then
                Exit Sub
            End If
        End If
        MyBase.WndProc(m)
    End Sub
#End Region

End Class
