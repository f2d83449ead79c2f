''' <summary>
''' Holds one measure's energy results and moves them between memory and one row of the Measure
''' table through ADODB. The results are baseline and proposed kW, kWh, therms and hours, plus the
''' savings, incentive, early-retirement and standard figures, equipment years and life.
''' LoadMeasureResults fills the private fields from the row matching an ID, and SaveMeasureResults
''' writes them back to that same row, which must already exist. While early retirement is flagged,
''' the in-memory kWh, therm and incentive totals are kept net of their early-retirement parts:
''' loading subtracts them and saving adds them back, so a load followed by a save returns the same
''' kWh and therm totals when those are not negative. Savings are derived from baseline minus
''' proposed only when the whole BaseResults structure is assigned.
''' </summary>
Public Module CalcResults

    ''' <summary>
    ''' Value type, so assigning it, including through the BaseResults property, copies all ten
    ''' fields. The Mod and FL hour pairs are stored and persisted but not used in any computation
    ''' here.
    ''' </summary>
    Public Structure CALC_RESULTS
        Dim dBaselineKW As Double
        Dim dBaselineKWH As Double
        Dim dBaselineTherms As Double
        Dim dBaselineHourMod As Double
        Dim dBaselineHourFL As Double

        Dim dProposedKW As Double
        Dim dProposedKWH As Double
        Dim dProposedTherms As Double
        Dim dProposedHourMod As Double
        Dim dProposedHourFL As Double

    End Structure

    Public Class CALC_RESULTS2
        ''' <summary>
        ''' Backing store for all ten Baseline* and Proposed* properties; their individual setters
        ''' write straight into it without recomputing the savings fields below.
        ''' </summary>
        Private m_BaseResults As CALC_RESULTS

        ''' <summary>
        ''' When HasEarlyRetirement is set, m_SavedKWH, m_SavedTherms and m_Incentive hold totals
        ''' minus the early-retirement kWh, therms and bonus; m_SavedKW is never netted.
        ''' </summary>
        Private m_SavedKW As Double
        Private m_SavedKWH As Double
        Private m_SavedTherms As Double
        Private m_Incentive As Double
        ''' <summary>
        ''' Years, lives and the two flags are not reset by ClearResults nor copied by CopyResults,
        ''' so they keep whatever the object last loaded or was given.
        ''' </summary>
        Private m_YearBuilt As Integer
        Private m_YearRebuilt As Integer
        Private m_UsefulLife As Integer
        Private m_RemainingLife As Integer
        Private m_HasEarlyRetirement As Boolean
        Private m_HasUpstream As Boolean

        ''' <summary>
        ''' Filled from the row only when the early-retirement bit is set; otherwise
        ''' LoadMeasureResults zeroes them, as it does the three standard values below.
        ''' </summary>
        Private m_EarlyRetirementKWH As Double
        Private m_EarlyRetirementTherms As Double
        Private m_EarlyRetirementBonus As Double

        Private m_StandardKW As Double
        Private m_StandardKWH As Double
        Private m_StandardTherms As Double
        Private m_ProjectName As String

        ''' <summary>
        ''' Zeroes every energy, savings and incentive field and empties the name, leaving
        ''' YearBuilt, YearRebuilt, UsefulLife, RemainingLife and both flags as they were.
        ''' </summary>
        Public Sub ClearResults()
            m_BaseResults.dBaselineKW = 0.0#
            m_BaseResults.dBaselineKWH = 0.0#
            m_BaseResults.dBaselineTherms = 0.0#
            m_BaseResults.dBaselineHourFL = 0.0#
            m_BaseResults.dBaselineHourMod = 0.0#

            m_BaseResults.dProposedKW = 0.0#
            m_BaseResults.dProposedKWH = 0.0#
            m_BaseResults.dProposedTherms = 0.0#
            m_BaseResults.dProposedHourMod = 0.0#
            m_BaseResults.dProposedHourFL = 0.0#

            m_SavedKW = 0.0#
            m_SavedKWH = 0.0#
            m_SavedTherms = 0.0#
            m_Incentive = 0.0#

            m_EarlyRetirementKWH = 0.0#
            m_EarlyRetirementTherms = 0.0#
            m_EarlyRetirementBonus = 0.0#

            m_StandardKW = 0.0#
            m_StandardKWH = 0.0#
            m_StandardTherms = 0.0#

            m_ProjectName = ""
        End Sub

        ''' <summary>
        ''' Copies the same set of fields ClearResults resets, reading src's private fields
        ''' directly. Savings and incentive are copied as stored rather than derived again, so
        ''' netted early-retirement values stay netted while the target keeps its own flags. A
        ''' Nothing src raises NullReferenceException.
        ''' </summary>
        Public Sub CopyResults(ByVal src As CALC_RESULTS2)
            m_BaseResults.dBaselineKW = src.m_BaseResults.dBaselineKW
            m_BaseResults.dBaselineKWH = src.m_BaseResults.dBaselineKWH
            m_BaseResults.dBaselineTherms = src.m_BaseResults.dBaselineTherms
            m_BaseResults.dBaselineHourFL = src.m_BaseResults.dBaselineHourFL
            m_BaseResults.dBaselineHourMod = src.m_BaseResults.dBaselineHourMod

            m_BaseResults.dProposedKW = src.m_BaseResults.dProposedKW
            m_BaseResults.dProposedKWH = src.m_BaseResults.dProposedKWH
            m_BaseResults.dProposedTherms = src.m_BaseResults.dProposedTherms
            m_BaseResults.dProposedHourFL = src.m_BaseResults.dProposedHourFL
            m_BaseResults.dProposedHourMod = src.m_BaseResults.dProposedHourMod

            m_SavedKW = src.m_SavedKW
            m_SavedKWH = src.m_SavedKWH
            m_SavedTherms = src.m_SavedTherms
            m_Incentive = src.m_Incentive

            m_EarlyRetirementKWH = src.m_EarlyRetirementKWH
            m_EarlyRetirementTherms = src.m_EarlyRetirementTherms
            m_EarlyRetirementBonus = src.m_EarlyRetirementBonus

            m_StandardKW = src.m_StandardKW
            m_StandardKWH = src.m_StandardKWH
            m_StandardTherms = src.m_StandardTherms

            m_ProjectName = src.m_ProjectName
        End Sub

        ''' <summary>
        ''' Loaded from the Name column, but SaveMeasureResults does not write it back, so changing
        ''' it affects only the in-memory object.
        ''' </summary>
        Public Property ProjectName() As String
            Get
                ProjectName = m_ProjectName
            End Get
            Set(ByVal Value As String)
                m_ProjectName = Value
            End Set
        End Property

        ''' <summary>
        ''' Get returns a copy of the structure, so editing the returned value changes nothing here;
        ''' assign a whole structure through Set to have the savings recomputed.
        ''' </summary>
        Public Property BaseResults() As CALC_RESULTS
            Get
                BaseResults = m_BaseResults
            End Get
            Set(ByVal Value As CALC_RESULTS)
                ' Each saving is baseline minus proposed, floored at zero: baseline 5000 kWh and
                ' proposed 3200 gives 1800, while baseline 10 kW and proposed 12 gives 0 rather
                ' than -2. These overwrite any earlier saved values, including ones netted for
                ' early retirement.
                m_BaseResults = Value
                'Called to derive secondary parameters

                'Initialize values that are "derived"
                m_SavedKW = Math.Max(0, m_BaseResults.dBaselineKW - m_BaseResults.dProposedKW)
                m_SavedKWH = Math.Max(0, m_BaseResults.dBaselineKWH - m_BaseResults.dProposedKWH)
                m_SavedTherms = Math.Max(0, m_BaseResults.dBaselineTherms - m_BaseResults.dProposedTherms)
            End Set
        End Property

        ''' <summary>
        ''' Writes only the baseline value; SavedKW is not updated, so set BaseResults or SavedKW as
        ''' well when the savings must follow.
        ''' </summary>
        Public Property BaselineKW() As Double
            Get
                BaselineKW = m_BaseResults.dBaselineKW
            End Get
            Set(ByVal Value As Double)
                m_BaseResults.dBaselineKW = Value
            End Set
        End Property

        Public Property BaselineKWH() As Double
            Get
                BaselineKWH = m_BaseResults.dBaselineKWH
            End Get
            Set(ByVal Value As Double)
                m_BaseResults.dBaselineKWH = Value
            End Set
        End Property

        Public Property BaselineTherms() As Double
            Get
                BaselineTherms = m_BaseResults.dBaselineTherms
            End Get
            Set(ByVal Value As Double)
                m_BaseResults.dBaselineTherms = Value
            End Set
        End Property

        Public Property BaselineHourMod() As Double
            Get
                BaselineHourMod = m_BaseResults.dBaselineHourMod
            End Get
            Set(ByVal Value As Double)
                m_BaseResults.dBaselineHourMod = Value
            End Set
        End Property

        Public Property BaselineHourFL() As Double
            Get
                BaselineHourFL = m_BaseResults.dBaselineHourFL
            End Get
            Set(ByVal value As Double)
                m_BaseResults.dBaselineHourFL = value
            End Set
        End Property

        Public Property ProposedKW() As Double
            Get
                ProposedKW = m_BaseResults.dProposedKW
            End Get
            Set(ByVal Value As Double)
                m_BaseResults.dProposedKW = Value
            End Set
        End Property

        Public Property ProposedKWH() As Double
            Get
                ProposedKWH = m_BaseResults.dProposedKWH
            End Get
            Set(ByVal Value As Double)
                m_BaseResults.dProposedKWH = Value
            End Set
        End Property

        Public Property ProposedTherms() As Double
            Get
                ProposedTherms = m_BaseResults.dProposedTherms
            End Get
            Set(ByVal Value As Double)
                m_BaseResults.dProposedTherms = Value
            End Set
        End Property

        Public Property ProposedHourMod() As Double
            Get
                ProposedHourMod = m_BaseResults.dProposedHourMod
            End Get
            Set(ByVal Value As Double)
                m_BaseResults.dProposedHourMod = Value
            End Set
        End Property

        Public Property ProposedHourFL() As Double
            Get
                ProposedHourFL = m_BaseResults.dProposedHourFL
            End Get
            Set(ByVal value As Double)
                m_BaseResults.dProposedHourFL = value
            End Set
        End Property

        ''' <summary>
        ''' Unlike kWh and therms, kW savings are never netted against early retirement, so the
        ''' floor here only guards negative input.
        ''' </summary>
        Public Property SavedKW() As Double
            Get
                SavedKW = Math.Max(0, m_SavedKW)
            End Get
            Set(ByVal Value As Double)
                m_SavedKW = Math.Max(0, Value)
            End Set
        End Property

        ''' <summary>
        ''' Reads and writes both floor at zero, so a field left negative by the early-retirement
        ''' subtraction in LoadMeasureResults reads as 0: stored 300 kWh with 500 early-retirement
        ''' kWh nets to -200 and this returns 0.
        ''' </summary>
        Public Property SavedKWH() As Double
            Get
                SavedKWH = Math.Max(0, m_SavedKWH)
            End Get
            Set(ByVal Value As Double)
                m_SavedKWH = Math.Max(0, Value)
            End Set
        End Property

        Public Property SavedTherms() As Double
            Get
                SavedTherms = Math.Max(0, m_SavedTherms)
            End Get
            Set(ByVal Value As Double)
                m_SavedTherms = Math.Max(0, Value)
            End Set
        End Property

        ''' <summary>
        ''' The stored value is kept, but reads return 0 while bBELRAVELSuper is set and iDefaultUtility
        ''' is Utility.BELRAVEL. SaveMeasureResults applies the same test, so 0 is also what gets
        ''' written.
        ''' </summary>
        Public Property Incentive() As Double
            Get
                'Referencing global variables summer 2014!

                If bBELRAVELSuper And iDefaultUtility = Utility.BELRAVEL Then
                    Incentive = 0
                Else
                    ' Returns the field as held, without a floor, so after LoadMeasureResults
                    ' subtracts a bonus larger than the stored incentive this can be negative:
                    ' incentive 100 with bonus 150 reads as -50.
                    Incentive = m_Incentive
                End If
            End Get
            Set(ByVal Value As Double)
                ' Negative input is stored as 0, so setting -50 leaves 0.
                m_Incentive = Math.Max(0, Value)
            End Set
        End Property

        Public Property YearBuilt() As Integer
            Get
                YearBuilt = m_YearBuilt
            End Get
            Set(ByVal Value As Integer)
                m_YearBuilt = Value
            End Set
        End Property

        Public Property YearRebuilt() As Integer
            Get
                YearRebuilt = m_YearRebuilt
            End Get
            Set(ByVal Value As Integer)
                m_YearRebuilt = Value
            End Set
        End Property
        Public Property UsefulLife() As Integer
            Get
                UsefulLife = m_UsefulLife
            End Get
            Set(ByVal Value As Integer)
                m_UsefulLife = Value
            End Set
        End Property
        Public Property RemainingLife() As Integer
            Get
                RemainingLife = m_RemainingLife
            End Get
            Set(ByVal Value As Integer)
                m_RemainingLife = Value
            End Set
        End Property

        Public Property HasEarlyRetirement() As Boolean
            Get
                HasEarlyRetirement = m_HasEarlyRetirement
            End Get
            Set(ByVal Value As Boolean)
                ' Changing this after a load switches the branch SaveMeasureResults takes. When
                ' cleared, the netted kWh, therms and incentive are written without the
                ' early-retirement amounts added back and those columns are zeroed, so 1000 net
                ' plus 500 early-retirement kWh is saved as 1000.
                m_HasEarlyRetirement = Value
            End Set
        End Property

        ''' <summary>
        ''' Stored in bit 2 of the EarlyRetirement column alongside the early-retirement bit;
        ''' nothing here reads it beyond loading and saving.
        ''' </summary>
        Public Property HasUpstream() As Boolean
            Get
                HasUpstream = m_HasUpstream
            End Get
            Set(ByVal Value As Boolean)
                m_HasUpstream = Value
            End Set
        End Property

        Public Property EarlyRetirementKWH() As Double
            Get
                EarlyRetirementKWH = m_EarlyRetirementKWH
            End Get
            Set(ByVal Value As Double)
                ' Setting this does not touch m_SavedKWH, yet saving adds it back to that net
                ' value, so raising it from 500 to 600 with 1000 net savings writes SavedKWh 1600.
                m_EarlyRetirementKWH = Value
            End Set
        End Property

        Public Property EarlyRetirementTherms() As Double
            Get
                EarlyRetirementTherms = m_EarlyRetirementTherms
            End Get
            Set(ByVal Value As Double)
                m_EarlyRetirementTherms = Value
            End Set
        End Property

        Public Property EarlyRetirementBonus() As Double
            Get
                EarlyRetirementBonus = m_EarlyRetirementBonus
            End Get

            Set(ByVal Value As Double)
                m_EarlyRetirementBonus = Value
            End Set
        End Property

        ''' <summary>
        ''' Standard values are persisted only while HasEarlyRetirement is set; otherwise saving
        ''' writes 0 to their columns whatever is held here.
        ''' </summary>
        Public Property StandardKW() As Double
            Get
                StandardKW = m_StandardKW
            End Get

            Set(ByVal Value As Double)
                m_StandardKW = Value
            End Set
        End Property

        Public Property StandardKWH() As Double
            Get
                StandardKWH = m_StandardKWH
            End Get

            Set(ByVal Value As Double)
                m_StandardKWH = Value
            End Set
        End Property

        Public Property StandardTherms() As Double
            Get
                StandardTherms = m_StandardTherms
            End Get

            Set(ByVal Value As Double)
                m_StandardTherms = Value
            End Set
        End Property


        ''' <summary>
        ''' Reads the Measure row whose ID matches iID into the fields; if no row matches, every
        ''' field keeps its prior value. Each numeric column read must hold a non-Null value, since
        ''' CDbl and CInt of a database Null raise an exception.
        ''' </summary>
        Public Sub LoadMeasureResults(ByRef iID As Short, ByVal CurDB As ADODB.Connection)
            Dim objRS As ADODB.Recordset
            Dim iEarlyRetirement As Integer
            objRS = New ADODB.Recordset

            'Load from measure table
            objRS.Open("SELECT * FROM Measure WHERE ID=" & CStr(iID), CurDB, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)
            If Not objRS.EOF Then
                m_ProjectName = CStr(objRS.Fields("Name").Value)
                m_BaseResults.dBaselineKW = CDbl(objRS.Fields("BaselineKW").Value)
                m_BaseResults.dBaselineKWH = CDbl(objRS.Fields("BaselineKWh").Value)
                m_BaseResults.dBaselineTherms = CDbl(objRS.Fields("BaselineTherm").Value)
                m_BaseResults.dBaselineHourMod = CDbl(objRS.Fields("BaselineHours").Value)
                m_BaseResults.dBaselineHourFL = CDbl(objRS.Fields("BaselineHoursFL").Value)
                m_BaseResults.dProposedKW = CDbl(objRS.Fields("ProposedKW").Value)
                m_BaseResults.dProposedKWH = CDbl(objRS.Fields("ProposedKWh").Value)
                m_BaseResults.dProposedTherms = CDbl(objRS.Fields("ProposedTherm").Value)
                m_BaseResults.dProposedHourMod = CDbl(objRS.Fields("ProposedHours").Value)
                m_BaseResults.dProposedHourFL = CDbl(objRS.Fields("ProposedHoursFL").Value)
                m_SavedKW = CDbl(objRS.Fields("SavedKW").Value)
                m_SavedKWH = CDbl(objRS.Fields("SavedKWh").Value)
                m_SavedTherms = CDbl(objRS.Fields("SavedTherm").Value)
                m_Incentive = CDbl(objRS.Fields("Incentive").Value)

                m_YearBuilt = CInt(objRS.Fields("YearBuilt").Value)
                m_YearRebuilt = CInt(objRS.Fields("YearRebuilt").Value)
                m_UsefulLife = CInt(objRS.Fields("Life").Value)
                m_RemainingLife = CInt(objRS.Fields("RemainingLife").Value)

                iEarlyRetirement = CInt(objRS.Fields("EarlyRetirement").Value)
                ' EarlyRetirement is a bit set: 1 marks early retirement and 2 marks upstream, so
                ' 3 sets both flags and 2 sets only HasUpstream.
                m_HasEarlyRetirement = CBool(IIf((iEarlyRetirement And 1) <> 0, True, False))
                m_HasUpstream = CBool(IIf((iEarlyRetirement And 2) <> 0, True, False))

                ' Early-retirement and standard columns are read only under this flag, so their
                ' contents in rows without it are ignored.
                If m_HasEarlyRetirement Then
                    m_EarlyRetirementKWH = CDbl(objRS.Fields("EarlyRetirementKWh").Value)
                    m_EarlyRetirementTherms = CDbl(objRS.Fields("EarlyRetirementTherm").Value)
                    m_EarlyRetirementBonus = CDbl(objRS.Fields("EarlyRetirementBonus").Value)

                    ' Nets the totals: SavedKWh 1500 with EarlyRetirementKWh 500 leaves 1000 here,
                    ' and SaveMeasureResults adds the 500 back; kW savings are left whole.
                    m_SavedKWH = m_SavedKWH - m_EarlyRetirementKWH
                    m_SavedTherms = m_SavedTherms - m_EarlyRetirementTherms
                    m_Incentive = m_Incentive - m_EarlyRetirementBonus

                    m_StandardKW = CDbl(objRS.Fields("StandardKW").Value)
                    m_StandardKWH = CDbl(objRS.Fields("StandardKWh").Value)
                    m_StandardTherms = CDbl(objRS.Fields("StandardTherm").Value)
                Else
                    m_EarlyRetirementKWH = 0.0#
                    m_EarlyRetirementTherms = 0.0#
                    m_EarlyRetirementBonus = 0.0#

                    m_StandardKW = 0.0#
                    m_StandardKWH = 0.0#
                    m_StandardTherms = 0.0#

                End If


            End If

            objRS.Close()

        End Sub


        ''' <summary>
        ''' Updates the existing Measure row for iID from the fields; no row is inserted when none
        ''' matches, and Name is not written.
        ''' </summary>
        Public Sub SaveMeasureResults(ByRef iID As Short, ByVal CurDB As ADODB.Connection)
            Dim objRS As New ADODB.Recordset

            'Save to measure table
            objRS.Open("SELECT * FROM Measure WHERE ID=" & CStr(iID), CurDB, ADODB.CursorTypeEnum.adOpenDynamic, ADODB.LockTypeEnum.adLockOptimistic)

            If Not objRS.EOF Then
                'Save to database
                objRS.Fields("BaselineKW").Value = m_BaseResults.dBaselineKW
                objRS.Fields("BaselineKWh").Value = m_BaseResults.dBaselineKWH
                objRS.Fields("BaselineTherm").Value = m_BaseResults.dBaselineTherms
                objRS.Fields("BaselineHours").Value = m_BaseResults.dBaselineHourMod
                objRS.Fields("BaselineHoursFL").Value = m_BaseResults.dBaselineHourFL

                objRS.Fields("ProposedKW").Value = m_BaseResults.dProposedKW
                objRS.Fields("ProposedKWh").Value = m_BaseResults.dProposedKWH
                objRS.Fields("ProposedTherm").Value = m_BaseResults.dProposedTherms
                objRS.Fields("ProposedHours").Value = m_BaseResults.dProposedHourMod
                objRS.Fields("ProposedHoursFL").Value = m_BaseResults.dProposedHourFL

                ' Uses the floored SavedKW property; kW has no early-retirement part to add back.
                objRS.Fields("SavedKW").Value = Math.Max(0, SavedKW)
                If m_HasEarlyRetirement Then
                    ' Uses the raw netted fields rather than the floored properties, so a negative
                    ' net is restored first: net -200 plus 500 writes 300, where the property
                    ' would give 0 + 500 = 500. The incentive below adds the bonus back the same
                    ' way.
                    objRS.Fields("SavedKWh").Value = Math.Max(0, m_SavedKWH + m_EarlyRetirementKWH)
                    objRS.Fields("SavedTherm").Value = Math.Max(0, m_SavedTherms + m_EarlyRetirementTherms)

                    'Referencing global variables summer 2014!
                    objRS.Fields("Incentive").Value = IIf(bBELRAVELSuper And iDefaultUtility = Utility.BELRAVEL, 0, Math.Max(0, m_Incentive + m_EarlyRetirementBonus))
                    objRS.Fields("EarlyRetirementKWh").Value = m_EarlyRetirementKWH
                    objRS.Fields("EarlyRetirementTherm").Value = m_EarlyRetirementTherms
                    objRS.Fields("EarlyRetirementBonus").Value = m_EarlyRetirementBonus

                    objRS.Fields("StandardKW").Value = m_StandardKW
                    objRS.Fields("StandardKWh").Value = m_StandardKWH
                    objRS.Fields("StandardTherm").Value = m_StandardTherms
                Else
                    ' Without early retirement the fields are not netted, so the floored
                    ' properties are written as they stand and the early-retirement and standard
                    ' columns are cleared to 0.
                    objRS.Fields("SavedKWh").Value = Math.Max(0, SavedKWH)
                    objRS.Fields("SavedTherm").Value = Math.Max(0, SavedTherms)
                    'Referencing global vairables summer 2014!
                    objRS.Fields("Incentive").Value = IIf(bBELRAVELSuper And iDefaultUtility = Utility.BELRAVEL, 0, Math.Max(0, m_Incentive))
                    objRS.Fields("EarlyRetirementKWh").Value = 0
                    objRS.Fields("EarlyRetirementTherm").Value = 0
                    objRS.Fields("EarlyRetirementBonus").Value = 0

                    objRS.Fields("StandardKW").Value = 0
                    objRS.Fields("StandardKWh").Value = 0
                    objRS.Fields("StandardTherm").Value = 0
                End If

                ' Packs the flags into bits: early retirement alone writes 1, upstream alone 2 and
                ' both 3, matching the decoding in LoadMeasureResults.
                objRS.Fields("EarlyRetirement").Value = IIf(m_HasEarlyRetirement, 1, 0) + IIf(m_HasUpstream, 2, 0)
                objRS.Fields("YearBuilt").Value = m_YearBuilt
                objRS.Fields("YearRebuilt").Value = m_YearRebuilt
                ' A UsefulLife of 0 leaves the Life column's current value in place instead of
                ' writing 0.
                If m_UsefulLife <> 0 Then objRS.Fields("Life").Value = m_UsefulLife
                objRS.Fields("RemainingLife").Value = m_RemainingLife

                ' Commits the changed fields to the row through the optimistic lock taken when the
                ' recordset was opened.
                objRS.Update()
            End If

            objRS.Close()

        End Sub

    End Class

End Module
