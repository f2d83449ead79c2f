' Holds the program-wide state that forms share: mode flags, parallel colour and logo tables,
' directory paths, and ADODB connections to the working and final Jet databases. InitGlobalVars
' must run before anything reads this state. It resets the mode flags, reads config switches,
' builds paths from the executable folder and a configurable document folder, opens
' working2011.mdb and spc2011.mdb, and upgrades an existing spc2011.mdb whose stored version
' differs from blank2011.mdb. It then loads defaults and the saved window placement from the
' Messages table, which SaveGlobalVars writes back under the same codes. The placement is stored
' as base64 of a binary-serialized structure, and reading it back accepts only the three placement
' structures.
Option Strict Off
Option Explicit On

Imports System.Data.OleDb
Imports VB = Microsoft.VisualBasic
Imports Microsoft.VisualBasic.Compatibility
Imports System.IO
Imports System.Runtime.InteropServices
Imports System.Text
Imports System.Runtime.Serialization.Formatters.Binary

''' <summary>
''' Being a Module, every member here is shared across the whole program and reachable without
''' qualification, so any form can change these values at any time.
''' </summary>
Module GlobalVars
#Region "Declarations"
    Public Splash As SplashScreen
    Public bIsClosed As Boolean

    ''' <summary>
    ''' Current application mode values, reset by InitGlobalVars to APP_NEW, PROJECT_NONE,
    ''' SUBMIT_NONE and MODE_PAGE at startup.
    ''' </summary>
    Public iAppState As ApplicationState
    Public iProjType As ProjectType
    Public iSubmitLevel As SubmittalLevel
    Public iEntryMode As DataEntryMode
    Public bExpressEntry As Boolean

    Public iCurCalcMeasure As Short
    Public bCreateCalcMeasure As Boolean

    'API calls to window placement APIs
    Public Declare Function GetWindowPlacement Lib "user32.dll" (ByVal hWnd As IntPtr, ByRef lpwndpl As APIWINDOWPLACEMENT) As Boolean

    ''' <summary>
    ''' The structure passed here must have its length field set to the structure's marshalled size;
    ''' InitGlobalVars sets iMainPlacement.length to Marshal.SizeOf of it for that reason.
    ''' </summary>
    Public Declare Function SetWindowPlacement Lib "user32.dll" (ByVal hWnd As IntPtr, ByRef lpwndpl As APIWINDOWPLACEMENT) As Boolean

    Public Declare Function RegisterDLLServer Lib "UpdateUtil.dll" Alias "_RegisterDLLServer@4" (ByVal lpDllName As String) As Integer
    Public Declare Function UnRegisterDLLServer Lib "UpdateUtil.dll" Alias "_UnregisterDLLServer@4" (ByVal lpDllName As String) As Integer

    ' Launching a File
    Declare Function ShellExecute Lib "shell32.dll" Alias "ShellExecuteA" (ByVal hwnd As Integer, ByVal lpOperation As String, ByVal lpFile As String, ByVal lpParameters As String, ByVal lpDirectory As String, ByVal nShowCmd As Integer) As Integer

    ' Set default form back color
    Public FormBackColor() As System.Drawing.Color = {Color.FromArgb(255, 192, 255, 255), _
                                                       Color.FromArgb(255, 7, 121, 141), _
                                                       Color.FromArgb(255, 192, 255, 255), _
                                                       Color.FromArgb(255, 238, 225, 193)}
    ''' <summary>
    ''' Each colour table has four entries and is indexed in parallel with the others, so one index
    ''' picks a whole colour scheme; any index used must be 0 to 3, and a new scheme needs an entry
    ''' added to every table.
    ''' </summary>
    Public LabelBackColor() As System.Drawing.Color = {Color.FromArgb(255, 192, 255, 255), _
                                                       Color.FromArgb(255, 7, 121, 141), _
                                                       Color.FromArgb(255, 192, 255, 255), _
                                                       Color.FromArgb(255, 238, 225, 193)}
    Public LabelForeColor() As System.Drawing.Color = {Color.FromArgb(255, 0, 0, 0), _
                                                       Color.FromArgb(255, 255, 255, 255), _
                                                       Color.FromArgb(255, 0, 0, 0), _
                                                       Color.FromArgb(255, 0, 0, 0)}
    Public LabelResultBackColor() As System.Drawing.Color = {Color.FromArgb(255, 224, 224, 224), _
                                                             Color.FromArgb(255, 224, 224, 224), _
                                                             Color.FromArgb(255, 224, 224, 224), _
                                                             Color.FromArgb(255, 189, 187, 133)}
    Public HeaderFooterBackColor() As System.Drawing.Color = {Color.FromArgb(225, 0, 192, 192), _
                                                              Color.FromArgb(255, 255, 182, 25), _
                                                              Color.FromArgb(255, 0, 192, 192), _
                                                              Color.FromArgb(255, 173, 149, 0)}

    ''' <summary>
    ''' Manifest resource names, each made of the assembly's root namespace followed by the embedded
    ''' file name; a renamed or moved image file no longer matches its entry. This table has six
    ''' entries and the last two are identical, so it accepts indexes 0 to 5.
    ''' </summary>
    Public LogoResourceName() As String = {"SPC2011.CCTLogo DEFAULT.png", _
                                           "SPC2011.CCTLogo JALNORIA.png", _
                                           "SPC2011.CCTLogo ALMELOR.png", _
                                           "SPC2011.CCTLogo BELRAVEL.png", _
                                           "SPC2011.BELRAVELLogo EEP.png", _
                                           "SPC2011.BELRAVELLogo EEP.png"}
    ''' <summary>
    ''' Four entries, the first two identical, so indexes 0 to 3 are valid here even though
    ''' LogoResourceName accepts up to 5.
    ''' </summary>
    Public UtilityLogoResourceName() As String = {"SPC2011.JALNORIA Logo.gif", _
                                                  "SPC2011.JALNORIA Logo.gif", _
                                                  "SPC2011.ALMELOR Logo.gif", _
                                                  "SPC2011.BELRAVEL Logo.png"}
    ''' <summary>
    ''' Button colours follow the same four-entry index as the other colour tables; ButtonHoverColor
    ''' below gives the lighter shade shown while the pointer is over a button.
    ''' </summary>
    Public ButtonBackColor() As System.Drawing.Color = {Color.FromArgb(255, 192, 192, 192), _
                                                        Color.FromArgb(255, 255, 182, 25), _
                                                        Color.FromArgb(255, 192, 192, 192), _
                                                        Color.FromArgb(255, 173, 149, 0)}
    Public ButtonHoverColor() As System.Drawing.Color = {Color.FromArgb(255, 224, 224, 224), _
                                                             Color.FromArgb(255, 253, 207, 107), _
                                                             Color.FromArgb(255, 224, 224, 224), _
                                                             Color.FromArgb(255, 216, 188, 0)}

    Public bHelpViewerVisible As Boolean = False

    Public bDoNotAskStartupQuestions As Boolean = False
    Public bRestarting As Boolean = False

    Public bModifiedRatchet As Boolean = False
    ''' <summary>
    ''' While bModifiedInit is True the bModified setter ignores every assignment, so loading data
    ''' into forms does not mark the project as changed.
    ''' </summary>
    Public bModifiedInit As Boolean = False

    ' Flags for initialization states
    Private m_Modified As Boolean = False

    ''' <summary>
    ''' Tracks unsaved changes. The setter updates both the current flag and a ratchet that can only
    ''' be raised through this property: setting True then False leaves m_Modified False but
    ''' bModifiedRatchet True.
    ''' </summary>
    Public Property bModified() As Boolean
        Get
            bModified = m_Modified
        End Get
        Set(ByVal Value As Boolean)
            If Not bModifiedInit Then
                m_Modified = Value
                ' Or keeps bModifiedRatchet True once any assignment was True; only a direct write
                ' to the public field lowers it again.
                bModifiedRatchet = bModifiedRatchet Or Value
            End If
        End Set
    End Property

    ''' <summary>
    ''' Loaded in InitGlobalVars from the DefaultUtility, DefaultProgramType and
    ''' DefaultIncentiveProgram messages and saved back by SaveGlobalVars as numeric strings, so
    ''' each stored value depends on the enum member's number, not its name.
    ''' </summary>
    Public iDefaultUtility As Utility
    Public iDefaultProgramType As ProgramType
    Public iDefaultIncentiveProgram As IncentiveProgram

    ' Application Type
    Public iApplicationType As ApplicationType

    ' Allow Engage Usage
    Public bAllowEngage As Boolean

    ' Saved main screen placement
    Public iMainPlacement As APIWINDOWPLACEMENT
    Public iPromptCenterX As Short
    ''' <summary>
    ''' Set at startup to half the primary screen's width and height, the centre point for prompts.
    ''' </summary>
    Public iPromptCenterY As Short

    'SPC Directories
    Public sDBDir As String
    ''' <summary>
    ''' Template, manual and report folders sit under the executable folder with the year appended,
    ''' such as Template2011\; DB, Updates and EngageProc sit under sDocDir. All but sEngageDir end
    ''' in a backslash, so file names are appended directly.
    ''' </summary>
    Public sTemplateDir As String
    Public sManualDir As String
    Public sEngageDir As String
    Public sEngageProcDir As String
    Public sDocDir As String
    Public sUpdateDir As String
    Public sBaseDir As String
    Public sReportDir As String

    'Open Databases
    Public WorkingDatabase As ADODB.Connection
    ''' <summary>
    ''' After InitGlobalVars these two point to Working2011 and Final2011, so code using them reads
    ''' the same open connections as the year-specific variables.
    ''' </summary>
    Public FinalDatabase As ADODB.Connection
    Public sCurrentDatabaseFile As String

    ''' <summary>
    ''' One working and one final connection slot per year; InitGlobalVars opens only the 2011 pair.
    ''' </summary>
    Public Working2001 As ADODB.Connection
    Public Final2001 As ADODB.Connection
    Public Working2002 As ADODB.Connection
    Public Final2002 As ADODB.Connection
    Public Working2003 As ADODB.Connection
    Public Final2003 As ADODB.Connection
    Public Working2004 As ADODB.Connection
    Public Final2004 As ADODB.Connection
    Public Working2005 As ADODB.Connection
    Public Final2005 As ADODB.Connection
    Public Working2006 As ADODB.Connection
    Public Final2006 As ADODB.Connection
    Public Working2007 As ADODB.Connection
    Public Final2007 As ADODB.Connection
    Public Working2008 As ADODB.Connection
    Public Final2008 As ADODB.Connection
    Public Working2009 As ADODB.Connection
    Public Final2009 As ADODB.Connection
    Public Working2010 As ADODB.Connection
    Public Final2010 As ADODB.Connection
    Public Working2011 As ADODB.Connection
    Public Final2011 As ADODB.Connection

    ''' <summary>
    ''' Set to 0 at startup; the year of the current project is assigned elsewhere.
    ''' </summary>
    Public iProjectYear As Short

    ''' <summary>
    ''' A variable despite its constant-style name; InitGlobalVars sets it to "Blank" &amp; 2011
    ''' &amp; ".MDB", giving Blank2011.MDB.
    ''' </summary>
    Public DEFAULT_SUBMITTAL_FILE As String
    Public uExDir As String

    Public bBELRAVELSuper As Boolean
    Public bShowAllResults As Boolean

    ' Set by FanSystem6's Next while Ctrl is held: the calculation's debug log is then written out.
    Public bAPITESTHACK As Boolean
#End Region
#Region "Constants"
    Public Const IS_BETA = False

    ' SPC Application Constants
    Public Const c_SPC_YEAR As Short = 2011
    ' Default form caption
    Public Const DEFAULT_FORM_CAPTION As String = "CCT2011"
    Public Const DEFAULT_INCENTIVE As Double = 0

    'Determines which logo we use for the main screen.
    Public Const DEFAULT_IMG_LOGO_FILE As String = "CCTLogo.gif"

    Public Const MAX_CUST As Short = 50
    Public Const MAX_SITE As Short = 50
    Public Const MAX_MEAS As Short = 50

    Public Const CALC_METHOD_ID As Short = 0
    Public Const CALC_SPONSOR_ID As Short = 0
    Public Const CALC_PROJECT_ID As Short = 0
    Public Const CALC_SITE_ID As Short = 0
    Public Const CALC_MEASURE_ID As Short = 0
    Public Const CALC_PROJECT_NAME As String = "Energy Savings Calculator"

    ''' <summary>
    ''' Standard Win32 codes in decimal: WM_CLOSE is 0x0010, WM_SYSCOMMAND is 0x0112 and SC_CLOSE is
    ''' 0xF020.
    ''' </summary>
    Public Const WM_CLOSE As Int32 = 16
    Public Const WM_SYSCOMMAND As Int32 = 274
    Public Const SC_CLOSE As Int32 = 61536
#End Region
#Region "Public Structures"
    ''' <summary>
    ''' The VBFixedArray(2) attributes describe arrays with upper bound 2, three slots each, but the
    ''' arrays start as Nothing in a new value; call Initialize before indexing them.
    ''' </summary>
    Public Structure LightingInfo
        Dim MeasureType_Renamed As Short
        Dim ControlType As Short
        Dim AreaDesc As String
        Dim UsageGroup As String
        <VBFixedArray(2)> Dim NumFixtures() As Short
        <VBFixedArray(2)> Dim LampType() As Short
        <VBFixedArray(2)> Dim LampLength() As Short
        <VBFixedArray(2)> Dim BallastType() As Short
        <VBFixedArray(2)> Dim LampsPerFix() As Short
        <VBFixedArray(2)> Dim WattsPerLamp() As Short
        <VBFixedArray(2)> Dim WattsPerFix() As Double
        <VBFixedArray(2)> Dim OpHours() As Double

        Dim NewOpHours As Double

        Dim SpaceType As Short
        Dim MaybeItemized As Boolean

        ''' <summary>
        ''' ReDim allocates three zeroed elements, indexes 0 to 2, for every array and clears
        ''' MaybeItemized; calling it again discards any values already stored.
        ''' </summary>
        Sub Initialize()
            ReDim NumFixtures(2)
            ReDim LampType(2)
            ReDim LampLength(2)
            ReDim BallastType(2)
            ReDim LampsPerFix(2)
            ReDim WattsPerLamp(2)
            ReDim WattsPerFix(2)
            ReDim OpHours(2)
            MaybeItemized = False
        End Sub
    End Structure

    Public Structure CustomFixture
        Dim LampType As String
        Dim TubeLength As String
        Dim BallastType As String
        Dim LampsPerFix As Short
        Dim WattsPerLamp As Double
    End Structure

    ''' <summary>
    ''' Serializable so the placement can be binary-serialized to base64 for the Messages table; the
    ''' formatter stores field names, so renaming a field stops earlier saved placements from being
    ''' read back.
    ''' </summary>
    <Serializable()> _
    Public Structure APIPOINT
        Dim x As Integer
        Dim y As Integer

        ''' <summary>
        ''' Produces text such as "10|20" for x = 10 and y = 20.
        ''' </summary>
        Public Overrides Function ToString() As String
            Return x & "|" & y
        End Function
    End Structure
    <Serializable()> _
    Public Structure APIRECT
        Dim left As Integer
        Dim top As Integer
        Dim right As Integer
        Dim bottom As Integer

        Public Overrides Function ToString() As String
            Return left & "|" & top & "|" & right & "|" & bottom
        End Function
    End Structure

    ''' <summary>
    ''' Fields mirror the Win32 WINDOWPLACEMENT layout in order: three 4-byte integers, two 8-byte
    ''' points and a 16-byte rectangle, so Marshal.SizeOf gives 12 + 8 + 8 + 16 = 44 bytes;
    ''' reordering or retyping fields breaks the API calls above.
    ''' </summary>
    <Serializable()> _
    Public Structure APIWINDOWPLACEMENT
        Dim length As Integer
        Dim flags As Integer
        Dim showCmd As Integer
        Dim ptMinPosition As APIPOINT
        Dim ptMaxPosition As APIPOINT
        Dim rcNormalPosition As APIRECT

        Public Overrides Function ToString() As String
            ' Leaves out length; flags 0, showCmd 1, both points at (-1, -1) and rectangle (10,
            ' 20, 810, 620) give "0|1|-1|-1|-1|-1|10|20|810|620".
            Return flags & "|" & showCmd & "|" & ptMinPosition.ToString & "|" & ptMaxPosition.ToString & "|" & rcNormalPosition.ToString
        End Function
    End Structure
#End Region
#Region "Public Enumerations"
    ''' <summary>
    ''' Numbered from 1, so 0 is not a valid method.
    ''' </summary>
    Public Enum CalcMethod
        METHOD_CALC_SAVINGS = 1
        METHOD_MEASURED_SAVINGS = 2
        METHOD_GENERAL = 3
        METHOD_PRESCRIBED = 4
    End Enum

    ''' <summary>
    ''' Members without a value follow the previous one. UNKNOWN to BELRAVEL_INSTITUTIONAL_UC_CSU
    ''' run 0 to 10. PRIVATECOLLEGES is pinned to 115, and BEAUMONT restarts at 11. Inserting a
    ''' member shifts every following implicit value up to the next pinned one.
    ''' </summary>
    Public Enum IncentiveProgram
        ''' <summary>
        ''' Saved defaults hold the number, so renumbering changes what stored values mean. Gaps
        ''' left by the pinned values: 12, 14, 16, 33, 41, 49, 84, 101 and 114 belong to no member.
        ''' </summary>
        UNKNOWN
        JALNORIA_SPC
        ALMELOR_SPC
        BELRAVEL_SPC
        BELRAVEL_INSTITUTIONAL_CCC
        BELRAVEL_INSTITUTIONAL_CDCR
        BELRAVEL_INSTITUTIONAL_LOSANGELESCOUNTY_BELRAVEL_RENVEVIA
        BELRAVEL_INSTITUTIONAL_RIVERSIDECOUNTY_BELRAVEL_RENVEVIA
        BELRAVEL_INSTITUTIONAL_SANBERNARDINO_BELRAVEL_RENVEVIA
        BELRAVEL_INSTITUTIONAL_STATEOFCALIFORNIA
        BELRAVEL_INSTITUTIONAL_UC_CSU
        BELRAVEL_INSTITUTIONAL_PRIVATECOLLEGES = 115
        ''' <summary>
        ''' From here the implicit run continues from 17: MORENOVALLEY is 18 and INDIANWELLS ends at
        ''' 32 before MAMMOTHLAKES is pinned at 34.
        ''' </summary>
        BELRAVEL_COMMUNITY_BEAUMONT = 11
        BELRAVEL_COMMUNITY_BREA = 13
        BELRAVEL_COMMUNITY_CORONA = 15
        BELRAVEL_COMMUNITY_IRVINE = 17
        BELRAVEL_COMMUNITY_MORENOVALLEY
        BELRAVEL_COMMUNITY_SANBERNARDINO
        BELRAVEL_COMMUNITY_SANTACLARITA
        BELRAVEL_COMMUNITY_SANTAMONICA
        BELRAVEL_COMMUNITY_PALMSPRINGS
        BELRAVEL_COMMUNITY_CATHEDRALCITY
        BELRAVEL_COMMUNITY_RANCHOMIRAGE
        BELRAVEL_COMMUNITY_BLYTHE
        BELRAVEL_COMMUNITY_PALMDESERT
        BELRAVEL_COMMUNITY_DESERTHOTSPRINGS
        BELRAVEL_COMMUNITY_LAQUINTA
        BELRAVEL_COMMUNITY_BERMUDADUNES
        BELRAVEL_COMMUNITY_WHITEWATER
        BELRAVEL_COMMUNITY_THOUSANDPALMS
        BELRAVEL_COMMUNITY_INDIANWELLS
        BELRAVEL_COMMUNITY_MAMMOTHLAKES = 34
        BELRAVEL_COMMUNITY_CITYOFBISHOP
        BELRAVEL_COMMUNITY_INYOCOUNTY
        BELRAVEL_COMMUNITY_COUNTYOFKERN
        BELRAVEL_COMMUNITY_CALIFORNIACITY 'Kern
        BELRAVEL_COMMUNITY_DELANO
        BELRAVEL_COMMUNITY_MCFARLAND
        ''' <summary>
        ''' After MAMMOTHLAKES at 34 the implicit members run 35 to 40, ending with MCFARLAND;
        ''' LONGBEACH to RIDGECREST then run 43 to 48.
        ''' </summary>
        BELRAVEL_COMMUNITY_TEHACHAPI = 42
        BELRAVEL_COMMUNITY_LONGBEACH
        BELRAVEL_COMMUNITY_HUNTINGTONBEACH
        BELRAVEL_COMMUNITY_COSTAMESA
        BELRAVEL_COMMUNITY_FOUNTAINVALLEY
        BELRAVEL_COMMUNITY_WESTMINSTER
        BELRAVEL_COMMUNITY_RIDGECREST
        ''' <summary>
        ''' ALHAMBRA to WALNUT run 50 to 77 without a gap, so the pinned SANTAANA at 78 follows on
        ''' directly.
        ''' </summary>
        BELRAVEL_COMMUNITY_ALHAMBRA = 50
        BELRAVEL_COMMUNITY_ARCADIA
        BELRAVEL_COMMUNITY_BALDWINPARK
        BELRAVEL_COMMUNITY_BRADBURY
        BELRAVEL_COMMUNITY_CLAREMONT
        BELRAVEL_COMMUNITY_COVINA
        BELRAVEL_COMMUNITY_DIAMONDBAR
        BELRAVEL_COMMUNITY_DUARTE
        BELRAVEL_COMMUNITY_ELMONTE
        BELRAVEL_COMMUNITY_GLENDORA
        BELRAVEL_COMMUNITY_CITYOFINDUSTRY 'Industry
        BELRAVEL_COMMUNITY_IRWINDALE
        BELRAVEL_COMMUNITY_LACANADA_FLINTRIDGE
        BELRAVEL_COMMUNITY_LAPUENTE
        BELRAVEL_COMMUNITY_LAVERNE
        BELRAVEL_COMMUNITY_MONROVIA
        BELRAVEL_COMMUNITY_MONTEBELLO
        BELRAVEL_COMMUNITY_MONTEREYPARK
        BELRAVEL_COMMUNITY_POMONA
        BELRAVEL_COMMUNITY_ROSEMEAD
        BELRAVEL_COMMUNITY_SANDIMAS
        BELRAVEL_COMMUNITY_SANGABRIEL
        BELRAVEL_COMMUNITY_SANMARINO
        BELRAVEL_COMMUNITY_SIERRAMADRE
        BELRAVEL_COMMUNITY_SOUTHELMONTE
        BELRAVEL_COMMUNITY_SOUTHPASADENA
        BELRAVEL_COMMUNITY_TEMPLECITY
        BELRAVEL_COMMUNITY_WALNUT
        BELRAVEL_COMMUNITY_SANTAANA = 78
        BELRAVEL_COMMUNITY_SANTABARBARACOUNTY = 79
        BELRAVEL_COMMUNITY_CARPINTERIA = 80
        BELRAVEL_COMMUNITY_GOLETA = 81
        BELRAVEL_COMMUNITY_SANTABARBARA = 82
        BELRAVEL_COMMUNITY_SIMIVALLEY = 83
        ''' <summary>
        ''' CARSON to SOUTHGATE run 85 to 100; CAMARILLO to VISALIA then run 102 to 113, below the
        ''' 115 pinned for PRIVATECOLLEGES.
        ''' </summary>
        BELRAVEL_COMMUNITY_CARSON = 85
        BELRAVEL_COMMUNITY_ELSEGUNDO
        BELRAVEL_COMMUNITY_GARDENA 'South Bay
        BELRAVEL_COMMUNITY_HAWTHORNE
        BELRAVEL_COMMUNITY_HERMOSABEACH
        BELRAVEL_COMMUNITY_INGLEWOOD
        BELRAVEL_COMMUNITY_LAWNDALE
        BELRAVEL_COMMUNITY_LOMITA
        BELRAVEL_COMMUNITY_MANHATTANBEACH
        BELRAVEL_COMMUNITY_PALOSVERDESESTATES
        BELRAVEL_COMMUNITY_RANCHOPALOSVERDES
        BELRAVEL_COMMUNITY_REDONDOBEACH
        BELRAVEL_COMMUNITY_ROLLINGHILLS
        BELRAVEL_COMMUNITY_ROLLINGHILLSESTATES
        BELRAVEL_COMMUNITY_TORRANCE
        BELRAVEL_COMMUNITY_SOUTHGATE
        BELRAVEL_COMMUNITY_CAMARILLO = 102
        BELRAVEL_COMMUNITY_FILLMORE
        BELRAVEL_COMMUNITY_MOORPARK
        BELRAVEL_COMMUNITY_OJAI
        BELRAVEL_COMMUNITY_OXNARD
        BELRAVEL_COMMUNITY_PORTHUENEME
        BELRAVEL_COMMUNITY_SANTAPAULA
        BELRAVEL_COMMUNITY_THOUSANDOAKS
        BELRAVEL_COMMUNITY_VENTURA
        BELRAVEL_COMMUNITY_VENTURACOUNTY 'Ventura County
        BELRAVEL_COMMUNITY_TULARECOUNTY
        BELRAVEL_COMMUNITY_VISALIA
        ''' <summary>
        ''' MONOCOUNTY at 116 steps past PRIVATECOLLEGES; AZUSA to WOODLAKE run 117 to 125, so the
        ''' pinned REDLANDS at 126 follows on directly.
        ''' </summary>
        BELRAVEL_COMMUNITY_MONOCOUNTY = 116
        BELRAVEL_COMMUNITY_AZUSA
        BELRAVEL_COMMUNITY_WESTCOVINA
        BELRAVEL_COMMUNITY_EXETER
        BELRAVEL_COMMUNITY_FARMERSVILLE
        BELRAVEL_COMMUNITY_HANFORD
        BELRAVEL_COMMUNITY_LINDSAY
        BELRAVEL_COMMUNITY_PORTERVILLE
        BELRAVEL_COMMUNITY_TULARE
        BELRAVEL_COMMUNITY_WOODLAKE
        BELRAVEL_COMMUNITY_REDLANDS = 126
    End Enum

    ''' <summary>
    ''' Numbered from 1; InitGlobalVars selects MODE_PAGE as the starting mode.
    ''' </summary>
    Public Enum DataEntryMode
        MODE_STEP = 1
        MODE_PAGE = 2
        MODE_BELRAVEL_HYBRID = 3
    End Enum

    Public Enum EndUseType
        UNKNOWN
        LIGHTING
        HVAC_I
        GAS
        OTHER
        PEAK_LIGHTING
        HVAC_II
        MARKET_TRANSFORMATION_ELECTRIC
        MARKET_TRANSFORMATION_GAS
    End Enum

    Public Enum FormType
        FORM_PROJECT = 1
        FORM_SPONSOR
        FORM_CUSTOMER
        FORM_SITE
        FORM_MEASURE
        FORM_PAYEE
    End Enum

    Public Enum FormFieldType
        FIELD_COMBO = 1
        FIELD_OPTION
        FIELD_TEXT
        FIELD_CHECK
        FIELD_MULTI_TEXT
        FIELD_MASK
    End Enum

    Public Enum ApplicationState
        APP_NEW = 1
        APP_EDIT
        APP_CALC
    End Enum

    ''' <summary>
    ''' InitGlobalVars sets NORMAL_SPC at startup.
    ''' </summary>
    Public Enum ApplicationType
        NORMAL_SPC = 0
        ENERGY_CALCULATOR
        BELRAVEL_PEAK_LIGHTING
        JALNORIA_DR
    End Enum

    Public Enum SubmittalLevel
        SUBMIT_NONE = 0
        SUBMIT_PRELIM
        SUBMIT_APP
        SUBMIT_INSTALL
        SUBMIT_1YEAR
    End Enum

    Public Enum ProjectType
        PROJECT_NONE = 0
        PROJECT_SMALL
        PROJECT_LARGE
    End Enum

    Public Enum Approach
        APPROACH_UNKNOWN = 0
        APPROACH_CALCULATED
        APPROACH_MEASURED
    End Enum

    Public Enum CustomerType
        UNKNOWN = 0
        COMMERCIAL
        INDUSTRIAL
    End Enum

    ''' <summary>
    ''' UNKNOWN, 0, is the fallback InitGlobalVars uses when no DefaultUtility message is stored;
    ''' ProgramType below uses the same convention.
    ''' </summary>
    Public Enum Utility
        UNKNOWN = 0
        JALNORIA
        ALMELOR
        BELRAVEL
    End Enum

    Public Enum EfficiencyUnits
        NONE
        COP
        EER
        SEER
        KW_PER_TON
        IPLV
        HSPF
        AFUE
    End Enum

    Public Enum InstallType
        RETROFIT
        RETROFIT_INCREASED_LOAD
        NEW_INSTALL
    End Enum

    Public Enum EconomizerType
        NONE
        INTEGRATED
        NONINTEGRATED
    End Enum

    Public Enum ProgramType
        UNKNOWN = 0
        JALNORIA_SPC
        ALMELOR_SPC
        BELRAVEL_SPC
        BELRAVEL_INSTITUTIONAL
        BELRAVEL_COMMUNITY
    End Enum

    ''' <summary>
    ''' The implicit members run 0 to 42 without a gap, ending at TYPE_COMMERCIAL_LAUNDRY, so the
    ''' explicit 43 carries on directly; inserting an implicit member above it would give two
    ''' members the value 43.
    ''' </summary>
    Public Enum MeasureType
        TYPE_GENERAL
        TYPE_LIGHTING
        TYPE_HVAC
        TYPE_VSD
        TYPE_BOILER
        TYPE_PVSD
        TYPE_INJ_MOLD
        TYPE_MOTOR
        TYPE_AIR_COMP
        TYPE_ECONO_CYCLE
        TYPE_DAIRY_PUMP
        TYPE_LIGHTING_CONTROL
        TYPE_COOLROOF
        TYPE_FOOD_SVC
        TYPE_REFRIGERATION
        TYPE_AGRICULTURE
        TYPE_CHILLER_VSD
        TYPE_DEMAND_CONTROL_VENT
        TYPE_GARAGE_CO_SENSOR
        TYPE_WET_CLEANING
        TYPE_PULSE_COOLING
        TYPE_DRIP_IRRIGATION
        TYPE_PUMP_OFF_CONTROL
        TYPE_WASTEWATER_RETRO
        TYPE_THERMAL_OXIDIZER
        TYPE_OTHER_HVAC
        TYPE_PLUG_LOAD_SENSOR
        TYPE_PROCESS_CHILLER
        TYPE_REFRIGERATED_TANK
        TYPE_COOLING_TOWER_VSD
        TYPE_RAPID_CLOSE_DOORS
        TYPE_BELRAVEL_PEAK_LIGHTING
        TYPE_JALNORIA_DEMAND_RESPONSE

        TYPE_OTHER_NATURAL_GAS
        TYPE_OTHER_OTHER
        TYPE_STEAM_TRAP
        TYPE_LOW_SHGC_WINDOWS
        TYPE_PUMPING_SYSTEM
        TYPE_INT_BALLAST_CMH_LAMP
        TYPE_RETRO_T5_LIGHTING
        TYPE_ECM_CONDENSOR_FAN
        TYPE_HIGH_EFF_POOL_HEATER
        TYPE_COMMERCIAL_LAUNDRY

        ' Added for ENGAGE SPC
        TYPE_COOLROOF_ENGAGE = 43
        TYPE_HVAC_ENGAGE = 44
        TYPE_HVAC_SPLIT_WSHP_ENGAGE = 45
        TYPE_ECONO_CYCLE_ENGAGE = 46
        TYPE_LOW_SHGC_WINDOWS_ENGAGE = 47
        TYPE_COOLING_TOWER_VSD_ENGAGE = 48
        TYPE_HVAC_VSD_ENGAGE = 49
        TYPE_VAV_RETROFIT_ENGAGE = 50
        TYPE_HVAC_SPLIT_AC_ENGAGE = 51
        TYPE_HVAC_SPLIT_HP_ENGAGE = 52
        TYPE_FAN_SYSTEM = 53
    End Enum

    Public Enum BoilerApplication
        UNKNOWN
        REPLACE_PROCESS_BOILER
        ADD_PROCESS_ECONOMIZER
        REPLACE_SPACE_HEAT_BOILER
    End Enum

    Public Enum AirCompType
        ''' <summary>
        ''' Numbered from 1, so 0 is not a compressor type.
        ''' </summary>
        ACT_SS_LUBE = 1
        ACT_TS_LUBE
        ACT_TS_NOLUBE
        ACT_SS_REC
        ACT_TS_REC
    End Enum

    Public Enum CoolingTowerFanType
        NONE
        AXIAL
        PROPELLER
        CENTRIFUGAL
        SQUIRREL_CAGE
    End Enum

    Public Enum MeasureDRType
        NONE
        JALNORIA_DR
    End Enum

    Public Enum CoolSystemERCategory
        CAT_UNKNOWN
        CAT_SMALL_PACKAGED
        CAT_MEDIUM_PACKAGED
        CAT_LARGE_PACKAGED
        CAT_RECIPROCATING_CHILLER
        CAT_CENTRIFUGAL_CHILLER
        CAT_ABSORPTION_CHILLER
        CAT_FRICTIONLESS_CHILLER
    End Enum
#End Region

    ''' <summary>
    ''' Startup routine that must run once before any other use of this module. Under On Error
    ''' Resume Next each failing statement is skipped and the routine continues, so an earlier
    ''' failure shows up only as a closed connection, which the check at the end turns into a
    ''' message and program exit.
    ''' </summary>
    Public Sub InitGlobalVars()

        On Error Resume Next

        Dim Config As New AppConfig

        ' Get the current application state
        iAppState = ApplicationState.APP_NEW

        ' Initialize the project type variable
        iProjType = ProjectType.PROJECT_NONE

        ' Initialize the submittal level variable
        iSubmitLevel = SubmittalLevel.SUBMIT_NONE

        ' Set initial DataEntryMode
        iEntryMode = DataEntryMode.MODE_PAGE

        ' Set initial Application Type with the ability to store ENERGY_CALCULATOR only work environments
        iApplicationType = ApplicationType.NORMAL_SPC

        ' Get the Engage allow flag
        bAllowEngage = CBool(Config.GetValue("AllowEngageMeasures", GetType(Boolean), True))

        ' Config switches read through AppConfig; when a key is absent the third argument supplies
        ' the default, True for Engage and False for these two.
        bBELRAVELSuper = CBool(Config.GetValue("BELRAVELSuperUser", GetType(Boolean), False))

        bShowAllResults = CBool(Config.GetValue("ShowAllResults", GetType(Boolean), False))

        ' Goes through the property setter, so it has no effect if bModifiedInit is already True,
        ' and it never lowers bModifiedRatchet.
        bModified = False

        'set default dialog boxes to center of screen
        iPromptCenterX = CShort(System.Windows.Forms.Screen.PrimaryScreen.Bounds.Width / 2)
        ' The division gives a Double and CShort rounds half to even: a width of 1365 gives 682.5,
        ' stored as 682.
        iPromptCenterY = CShort(System.Windows.Forms.Screen.PrimaryScreen.Bounds.Height / 2)

        ' Set current project year to 0 for call to CheckYearForms with Form = Nothing
        iProjectYear = 0

        ' Set default submittal file
        DEFAULT_SUBMITTAL_FILE = "Blank" & c_SPC_YEAR & ".MDB"

        'initialize directory strings
        ChDrive(VB6.GetPath)
        ' Making the executable folder the current directory lets CurDir return it here and
        ' resolve the ".\" document path below.
        ChDir(VB6.GetPath)
        sBaseDir = CurDir()
        ' Ensures the trailing backslash so folder names can be appended: "C:\App" becomes
        ' "C:\App\".
        If VB.Right(sBaseDir, 1) <> "\" Then sBaseDir = sBaseDir & "\"
        sTemplateDir = sBaseDir & "Template" & c_SPC_YEAR & "\"
        sManualDir = sBaseDir & "Manual" & c_SPC_YEAR & "\"
        sEngageDir = sBaseDir & "Engage_SPC"
        sReportDir = sBaseDir & "Reports" & c_SPC_YEAR & "\"
        ' An absent key yields "default"; Trim removes stray spaces before the checks below.
        sDocDir = Trim(Config.GetValue("DocumentDirectory", GetType(String), "default"))
        ' An empty value or any casing of "default" falls back to the common documents folder plus
        ' SPC\SPC2011\, for example "D:\Shared" becomes "D:\Shared\SPC\SPC2011\".
        If sDocDir = "" OrElse sDocDir.ToLower = "default" Then
            ' Default directory is under the common documents folder

            ' base local app data dir off of path specified by windows api
            sDocDir = SpecialFolders.GetFolderPath(SpecialFolders.SpecialFolderEx.CommonDocuments)

            ' if path does not have trailing slash, append slash
            If VB.Right(sDocDir, 1) <> "\" Then
                ' append subfolder to path
                sDocDir = sDocDir & "\SPC\SPC" & c_SPC_YEAR & "\"
            Else
                ' append subfolder to path
                sDocDir = sDocDir & "SPC\SPC" & c_SPC_YEAR & "\"
            End If
        End If
        If VB.Left(sDocDir, 2) = ".\" Then
            ' Replaces only the first dot, with the executable folder: ".\Data" with CurDir
            ' "C:\App" becomes "C:\App\Data".
            sDocDir = Replace(sDocDir, ".", CurDir, 1, 1)
        End If
        If VB.Right(sDocDir, 1) <> "\" Then
            ' Guarantees a trailing backslash whatever form the configured path took, so the
            ' subfolder names below can be appended directly.
            sDocDir = sDocDir & "\"
        End If
        sDBDir = sDocDir & "DB\"
        sEngageProcDir = sDocDir & "EngageProc\"
        sUpdateDir = sDocDir & "Updates\"
        uExDir = sDocDir

        'intialize database strings
        Err.Clear()

        ' Err was just cleared, so Err.Number here reflects only the Jet 4.0 open; on failure the
        ' same connection object retries with the Jet 3.51 provider.
        Working2011 = New ADODB.Connection
        Working2011.Open("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & sDBDir & "working2011.mdb;Persist Security Info=False")
        If Err.Number <> 0 Then
            Working2011.Open("Provider=Microsoft.Jet.OLEDB.3.51;Data Source=" & sDBDir & "working2011.mdb;Persist Security Info=False")
        End If

        Dim bSpc2011Created = False
        ' The blank template is copied only when spc2011.mdb is missing, and overwrite is False,
        ' so an existing final database is never replaced; bSpc2011Created records the new file
        ' for the first-run setup below.
        If Not System.IO.File.Exists(sDBDir & "spc2011.mdb") Then
            System.IO.File.Copy(sDBDir & "blank2011.mdb", sDBDir & "spc2011.mdb", False)
            bSpc2011Created = True
        End If

        Err.Clear()

        Final2011 = New ADODB.Connection
        ' The Share Deny Read and Share Deny Write mode asks for exclusive access, so a second
        ' copy of the program fails to open the file and reaches the database error at the end.
        Final2011.Open("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & sDBDir & "spc2011.mdb;Mode=Share Deny Read|Share Deny Write;Persist Security Info=False")
        If Err.Number <> 0 Then
            Final2011.Open("Provider=Microsoft.Jet.OLEDB.3.51;Data Source=" & sDBDir & "spc2011.mdb;Mode=Share Deny Read|Share Deny Write;Persist Security Info=False")
        End If

        Err.Clear()
        ' Set the Current Database File
        sCurrentDatabaseFile = "Default"
        ' Set the Current Database File and the Default Project File
        WorkingDatabase = Working2011
        ' From here on the lookups go through FinalDatabase, which is the same connection as
        ' Final2011.
        FinalDatabase = Final2011

        ' initialize system cookies
        If bSpc2011Created = True Then
            ' A freshly copied database receives a new GUID under the InstanceId message, giving
            ' each created file its own id, and then the calculator project is created in it.
            DatabaseFuncs.SetStringField("Message", "Messages", "Code='InstanceId'", Guid.NewGuid.ToString, Final2011)

            DatabaseFuncs.CreateESCProject()

        Else
            ' An existing database is compared with the blank template, opened in the same
            ' exclusive mode with the same provider fallback, and upgraded when their stored
            ' versions differ; the template connection is closed afterwards.
            Dim cnBlank As New ADODB.Connection
            cnBlank.Open("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & sDBDir & "Blank2011.mdb;Mode=Share Deny Read|Share Deny Write;Persist Security Info=False")
            If Err.Number <> 0 Then
                cnBlank.Open("Provider=Microsoft.Jet.OLEDB.3.51;Data Source=" & sDBDir & "Blank2011.mdb;Mode=Share Deny Read|Share Deny Write;Persist Security Info=False")
            End If

            If IsDBDiff(Final2011, cnBlank) Then
                UpdateDB(cnBlank)
            End If

            cnBlank.Close()
            cnBlank = Nothing
        End If

        ' Get the default utility
        iDefaultUtility = CType(DatabaseFuncs.LookupStringField("Message", "Messages", "Code='DefaultUtility'", CStr(Utility.UNKNOWN), FinalDatabase), Utility)
        iDefaultProgramType = CType(DatabaseFuncs.LookupStringField("Message", "Messages", "Code='DefaultProgramType'", CStr(ProgramType.UNKNOWN), FinalDatabase), ProgramType)
        iDefaultIncentiveProgram = CType(DatabaseFuncs.LookupStringField("Message", "Messages", "Code='DefaultIncentiveProgram'", CStr(IncentiveProgram.UNKNOWN), FinalDatabase), IncentiveProgram)

        ' Get the main screen placement
        Dim vMainPlacement As Object = Base64ToObject(CStr(DatabaseFuncs.LookupStringField("Message", "Messages", "Code='ScreenPlacement'", "", FinalDatabase)))
        If vMainPlacement IsNot Nothing Then
            iMainPlacement = CType(vMainPlacement, APIWINDOWPLACEMENT)
        Else
            ' Win32 show commands are all non-negative, so -1 marks that no saved placement was
            ' read.
            iMainPlacement.showCmd = -1
        End If
        ' Set after loading as well, because the stored data is not trusted to carry the right
        ' size; for this structure the value is 44.
        iMainPlacement.length = Marshal.SizeOf(iMainPlacement)

        ' SaveGlobalVars stores these as "True" or "False", which CBool reads back; the default
        ' CStr(False) gives False when the message is missing.
        bDoNotAskStartupQuestions = CBool(DatabaseFuncs.LookupStringField("Message", "Messages", "Code='DoNotAskStartupQuestions'", CStr(False), FinalDatabase))
        bRestarting = CBool(DatabaseFuncs.LookupStringField("Message", "Messages", "Code='Restarting'", CStr(False), FinalDatabase))

        ' State 1 is ADO's open state, so this fires if either 2011 connection failed to open
        ' despite the provider fallback; End stops the program at once without running any further
        ' code.
        If Final2011.State <> 1 Or Working2011.State <> 1 Then
            Dim sMsg As String
            sMsg = "There was a problem accessing the database.  Please try again."
            sMsg = sMsg & vbCrLf & "If problems persist, contact Pat Sample at Example Support."
            sMsg = sMsg & vbCrLf & "(555) 010-0100 Ext 100" & vbCrLf & "pat.sample@support.example"
            sMsg = sMsg & vbCrLf & vbCrLf & Err.Description
            MsgBox(sMsg, MsgBoxStyle.Critical)
            End
        End If
    End Sub

    ''' <summary>
    ''' Returns True when any of the major, minor or build parts differ, so a template older than
    ''' the final database also triggers an upgrade: "3.1.7" against "3.2.0" is a difference, while
    ''' two databases without a version both read as 0.0.0 and match.
    ''' </summary>
    Private Function IsDBDiff(ByRef DbConnWorking As ADODB.Connection, ByVal dbConnBlank As ADODB.Connection) As Boolean
        Dim bResult As Boolean = False

        On Error Resume Next

        Dim iWorkingMajor As Short = 0
        Dim iWorkingMinor As Short = 0
        Dim iWorkingBuild As Short = 0
        GetDBVersion(DbConnWorking, iWorkingMajor, iWorkingMinor, iWorkingBuild)

        Dim iBlankMajor As Short = 0
        Dim iBlankMinor As Short = 0
        Dim iBlankBuild As Short = 0
        GetDBVersion(dbConnBlank, iBlankMajor, iBlankMinor, iBlankBuild)

        If (iWorkingMajor <> iBlankMajor) Or (iWorkingMinor <> iBlankMinor) Or (iWorkingBuild <> iBlankBuild) Then
            bResult = True
        End If

        Return bResult

    End Function

    Private Sub GetDBVersion(ByRef DbConn As ADODB.Connection, ByRef iMajor As Short, ByRef iMinor As Short, ByRef iBuild As Short)

        On Error Resume Next

        iMajor = 0
        iMinor = 0
        iBuild = 0

        Dim sVersion As String = DatabaseFuncs.LookupStringField("Message", "Messages", "Code='DatabaseVersion'", "", DbConn)
        Dim sVerParts() As String = Split(sVersion, ".")

        If UBound(sVerParts) >= 0 Then
            iMajor = Utils.SafeCInt(sVerParts(0))
            If UBound(sVerParts) >= 1 Then
                iMinor = Utils.SafeCInt(sVerParts(1))
                If UBound(sVerParts) >= 2 Then
                    iBuild = Utils.SafeCInt(sVerParts(2))
                End If
            End If
        End If

    End Sub

    ''' <summary>
    ''' Runs only when IsDBDiff found a version difference. If either connection is closed it shows
    ''' an error but, unlike InitGlobalVars, lets startup continue; otherwise it updates the tables
    ''' of Final2011 against the template and then copies the template's messages.
    ''' </summary>
    Private Sub UpdateDB(ByVal a_BlankDB As ADODB.Connection)
        Dim iBuild, iMajor, iMinor As Short
        If Final2011.State <> 1 Or a_BlankDB.State <> 1 Then
            Dim sMsg As String
            sMsg = "There was a problem updating the database version.  Please try again."
            sMsg = sMsg & vbCrLf & "If problems persist, contact Pat Sample at Example Support."
            sMsg = sMsg & vbCrLf & "(555) 010-0100 Ext 100" & vbCrLf & "pat.sample@support.example"
            sMsg = sMsg & vbCrLf & vbCrLf & Err.Description
            MsgBox(sMsg, MsgBoxStyle.Critical)
        Else
            GetDBVersion(Final2011, iMajor, iMinor, iBuild)

            ADOXWrapper.UpdateTables(Final2011, a_BlankDB)
            UpdateMessages(a_BlankDB, Final2011)
        End If

    End Sub

    ''' <summary>
    ''' Refreshes Messages in the destination from the source: rows with ID up to 4 are removed
    ''' first, then every source row with a positive ID is copied across one at a time in ascending
    ''' ID order. Destination rows with higher IDs are not deleted here.
    ''' </summary>
    Sub UpdateMessages(ByRef SrcConn As ADODB.Connection, ByRef DestConn As ADODB.Connection)

        Dim sSql As String
        Dim rsSrc As ADODB.Recordset
        Dim iID As Integer

        On Error Resume Next

        ' Delete the default messages in the destination connection
        sSql = "DELETE * FROM Messages WHERE ID <= 4"
        DestConn.Execute(sSql)

        ' Lets the user interface process pending events between the delete and the long copy
        ' loop.
        System.Windows.Forms.Application.DoEvents()

        sSql = "SELECT ID FROM Messages WHERE ID > 0 ORDER BY ID"
        rsSrc = SrcConn.Execute(sSql)

        Do While Not rsSrc.EOF()

            iID = rsSrc.Fields("ID").Value
            ' Copies the single Messages row with this ID from the source to the destination
            ' connection.
            Import.ImpCopyTable("Messages", iID, SrcConn, DestConn, 0, False, "", "ID", False)

            rsSrc.Fields("ID").Value = iID

            rsSrc.MoveNext()

        Loop

        rsSrc.Close()

    End Sub

    ''' <summary>
    ''' Writes the same six Messages codes that InitGlobalVars reads, so key names must stay
    ''' identical in both places. Enums are stored as numbers, booleans as "True" or "False", and
    ''' the placement as base64; there is no error handler, so a failure in SetStringField reaches
    ''' the caller.
    ''' </summary>
    Sub SaveGlobalVars()

        DatabaseFuncs.SetStringField("Message", "Messages", "Code='DefaultUtility'", CStr(iDefaultUtility), Final2011)
        DatabaseFuncs.SetStringField("Message", "Messages", "Code='DefaultProgramType'", CStr(iDefaultProgramType), Final2011)
        DatabaseFuncs.SetStringField("Message", "Messages", "Code='DefaultIncentiveProgram'", CStr(iDefaultIncentiveProgram), Final2011)
        DatabaseFuncs.SetStringField("Message", "Messages", "Code='ScreenPlacement'", ObjectToBase64(iMainPlacement), Final2011)
        DatabaseFuncs.SetStringField("Message", "Messages", "Code='DoNotAskStartupQuestions'", CStr(bDoNotAskStartupQuestions), Final2011)
        DatabaseFuncs.SetStringField("Message", "Messages", "Code='Restarting'", CStr(bRestarting), Final2011)

    End Sub

    ''' <summary>
    ''' Binary-serializes the object and returns it as base64; any serialization failure is
    ''' swallowed and an empty result is returned instead.
    ''' </summary>
    Private Function ObjectToBase64(ByVal o As Object) As String
        Dim ret As String = ""
        Dim ms As New System.IO.MemoryStream()
        Dim formatter As New System.Runtime.Serialization.Formatters.Binary.BinaryFormatter()
        Try
            formatter.Serialize(ms, o)
            ret = System.Convert.ToBase64String(ms.ToArray())
        Catch ex As Exception
        End Try
        Return ret
    End Function

    ''' <summary>
    ''' SOAP-serializes the object and decodes the bytes as ASCII, so any byte above 127 comes back
    ''' as a question mark; it returns an empty result on failure and pairs with XMLToObject.
    ''' </summary>
    Private Function ObjectToXML(ByVal o As Object) As String
        Dim ret As String = ""
        Dim ms As New System.IO.MemoryStream()
        Dim formatter As New System.Runtime.Serialization.Formatters.Soap.SoapFormatter()
        Dim ecnd As New System.Text.ASCIIEncoding()
        Try
            formatter.Serialize(ms, o)
            ret = ecnd.GetString(ms.ToArray())
        Catch ex As Exception
        End Try
        Return ret
    End Function

    ''' <summary>
    ''' Decodes base64 into a memory stream, rewinds it and deserializes through PlacementBinder;
    ''' invalid base64, truncated data or a rejected type all end in the catch and return Nothing.
    ''' </summary>
    Private Function Base64ToObject(ByVal x As String) As Object
        Dim ms As New System.IO.MemoryStream()
        Dim formatter As New System.Runtime.Serialization.Formatters.Binary.BinaryFormatter()
        ' Without this binder the formatter would create any type named in the stored data; with
        ' it only the placement structures can be produced.
        formatter.Binder = New PlacementBinder()
        Dim ecnd As New System.Text.ASCIIEncoding()
        Dim tw As New System.IO.BinaryWriter(ms)
        Dim ret As Object = Nothing
        Try
            ms.SetLength(0)
            tw.Write(System.Convert.FromBase64String(x))
            tw.Flush()
            ms.Seek(0, System.IO.SeekOrigin.Begin)
            ret = formatter.Deserialize(ms)
        Catch ex As Exception
        End Try
        Return ret
    End Function

    ' Only the window placement types may be read back from stored data
    Private NotInheritable Class PlacementBinder
        Inherits System.Runtime.Serialization.SerializationBinder

        ''' <summary>
        ''' Looks the name up only in the assembly that declares APIWINDOWPLACEMENT, ignoring the
        ''' stored assembly name. Any other type throws, which aborts Deserialize; renaming or
        ''' moving these structures also makes earlier saved placements fail to bind.
        ''' </summary>
        Public Overrides Function BindToType(ByVal assemblyName As String, ByVal typeName As String) As Type
            Dim t As Type = GetType(APIWINDOWPLACEMENT).Assembly.GetType(typeName, False)
            If t Is GetType(APIWINDOWPLACEMENT) OrElse t Is GetType(APIPOINT) OrElse t Is GetType(APIRECT) Then
                Return t
            End If
            Throw New System.Runtime.Serialization.SerializationException("Unexpected type: " & typeName)
        End Function
    End Class

    ''' <summary>
    ''' Writes the text through a StreamWriter, whose default encoding is UTF-8, rewinds and
    ''' SOAP-deserializes it, returning Nothing on failure; for plain ASCII text the bytes equal
    ''' those ObjectToXML decoded.
    ''' </summary>
    Private Function XMLToObject(ByVal x As String) As Object
        Dim ms As New System.IO.MemoryStream()
        Dim formatter As New System.Runtime.Serialization.Formatters.Soap.SoapFormatter()
        Dim ecnd As New System.Text.ASCIIEncoding()
        Dim tw As System.IO.TextWriter
        tw = New System.IO.StreamWriter(ms)
        Dim ret As Object = Nothing
        Try
            ms.SetLength(0)
            tw.Write(x)
            tw.Flush()
            ms.Seek(0, System.IO.SeekOrigin.Begin)
            ret = formatter.Deserialize(ms)
        Catch ex As Exception
        End Try
        Return ret
    End Function
End Module
