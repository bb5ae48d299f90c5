' Declares the designer half of a Windows Forms research screen. The screen has three sections
' (devices, nuclear weapons, space race), each with its own panel, category label, money and
' technology value labels, a slider and a lock picture. The space race and nuclear sections each
' lay out six numbered item rows. The class also keeps the state that event code works with:
' selected item and category, hover labels, drag offset, page index and fixed row Y positions. The
' constructor builds everything through InitializeComponent, and Dispose releases the component
' container before handing off to the base form.
<Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Public Class frmResearch
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer
    Private _components As System.ComponentModel.IContainer

    ''' <summary>
    ''' The four lblR labels form one group of research headings, separate from the three section
    ''' labels declared further down.
    ''' </summary>
    Friend WithEvents lblRSurveillance As System.Windows.Forms.Label
    Friend WithEvents lblRWeapons As System.Windows.Forms.Label
    Friend WithEvents lblRAssassination As System.Windows.Forms.Label
    Friend WithEvents lblRInterrogation As System.Windows.Forms.Label
    ''' <summary>
    ''' pnlDevices, pnlSpaceRace and pnlNuclearWeapons each hold one research section; pnlPanels is
    ''' a separate container.
    ''' </summary>
    Friend WithEvents pnlDevices As System.Windows.Forms.Panel
    Friend WithEvents lblMonthsToDeliver As System.Windows.Forms.Label
    Friend WithEvents lblTechUnits As System.Windows.Forms.Label
    ''' <summary>
    ''' picItem and the labels around it form the detail area for whichever item _selectedItemKey
    ''' currently refers to.
    ''' </summary>
    Friend WithEvents picItem As System.Windows.Forms.PictureBox
    Friend WithEvents lblResearching As System.Windows.Forms.Label
    Friend WithEvents lblSelectedItemName As System.Windows.Forms.Label
    Friend WithEvents lblDescription As System.Windows.Forms.Label
    Friend WithEvents pnlPanels As System.Windows.Forms.Panel
    Friend WithEvents lblSpaceRace As System.Windows.Forms.Label
    Friend WithEvents lblNuclearWeapons As System.Windows.Forms.Label
    Friend WithEvents lblDevices As System.Windows.Forms.Label
    Friend WithEvents pnlSpaceRace As System.Windows.Forms.Panel
    Friend WithEvents lblClose As System.Windows.Forms.Label
    Friend WithEvents lblSpaceRaceMoneySlider As System.Windows.Forms.Label
    ''' <summary>
    ''' Each section's technology slider is declared as AllocationSlider, while its money slider is
    ''' a plain Label, so code that reads a slider value must use the technology control.
    ''' </summary>
    Friend WithEvents lblSpaceRaceTechnologySlider As AllocationSlider
    Friend WithEvents lblSpaceRaceMoneyValue As System.Windows.Forms.Label
    Friend WithEvents lblSpaceRaceTechnologyValue As System.Windows.Forms.Label
    Friend WithEvents lblMoneyAllocated As System.Windows.Forms.Label
    Friend WithEvents lblTechnologyAllocated As System.Windows.Forms.Label
    Friend WithEvents lblNuclearWeaponsTechnologyValue As System.Windows.Forms.Label
    Friend WithEvents lblNuclearWeaponsMoneyValue As System.Windows.Forms.Label
    Friend WithEvents lblDevicesTechnologyValue As System.Windows.Forms.Label
    Friend WithEvents lblDevicesMoneyValue As System.Windows.Forms.Label
    Friend WithEvents lblDevicesTechnologySlider As AllocationSlider
    Friend WithEvents lblDevicesMoneySlider As System.Windows.Forms.Label
    Friend WithEvents lblNuclearWeaponsTechnologySlider As AllocationSlider
    Friend WithEvents lblNuclearWeaponsMoneySlider As System.Windows.Forms.Label
    ''' <summary>
    ''' Space race rows use the suffixes 1 to 6, and each row has five labels: title, add, months,
    ''' tech units and one flag. Changing the row count means adding all five fields for that
    ''' suffix.
    ''' </summary>
    Friend WithEvents lblSpaceRaceTitle1 As System.Windows.Forms.Label
    Friend WithEvents lblSpaceRaceAdd1 As System.Windows.Forms.Label
    Friend WithEvents lblSpaceRaceMonths1 As System.Windows.Forms.Label
    Friend WithEvents lblSpaceRaceTechUnits1 As System.Windows.Forms.Label
    Friend WithEvents lblSpaceRaceFlag1 As System.Windows.Forms.Label
    Friend WithEvents lblSpaceRaceFlag3 As System.Windows.Forms.Label
    Friend WithEvents lblSpaceRaceAdd3 As System.Windows.Forms.Label
    Friend WithEvents lblSpaceRaceMonths3 As System.Windows.Forms.Label
    Friend WithEvents lblSpaceRaceTechUnits3 As System.Windows.Forms.Label
    Friend WithEvents lblSpaceRaceTitle3 As System.Windows.Forms.Label
    Friend WithEvents lblSpaceRaceFlag5 As System.Windows.Forms.Label
    Friend WithEvents lblSpaceRaceAdd5 As System.Windows.Forms.Label
    Friend WithEvents lblSpaceRaceMonths5 As System.Windows.Forms.Label
    Friend WithEvents lblSpaceRaceTechUnits5 As System.Windows.Forms.Label
    Friend WithEvents lblSpaceRaceTitle5 As System.Windows.Forms.Label
    Friend WithEvents lblSpaceRaceFlag4 As System.Windows.Forms.Label
    Friend WithEvents lblSpaceRaceAdd4 As System.Windows.Forms.Label
    Friend WithEvents lblSpaceRaceMonths4 As System.Windows.Forms.Label
    Friend WithEvents lblSpaceRaceTechUnits4 As System.Windows.Forms.Label
    Friend WithEvents lblSpaceRaceTitle4 As System.Windows.Forms.Label
    Friend WithEvents lblSpaceRaceFlag2 As System.Windows.Forms.Label
    Friend WithEvents lblSpaceRaceAdd2 As System.Windows.Forms.Label
    Friend WithEvents lblSpaceRaceMonths2 As System.Windows.Forms.Label
    Friend WithEvents lblSpaceRaceTechUnits2 As System.Windows.Forms.Label
    Friend WithEvents lblSpaceRaceTitle2 As System.Windows.Forms.Label
    Friend WithEvents lblSpaceRaceFlag6 As System.Windows.Forms.Label
    Friend WithEvents lblSpaceRaceAdd6 As System.Windows.Forms.Label
    Friend WithEvents lblSpaceRaceMonths6 As System.Windows.Forms.Label
    Friend WithEvents lblSpaceRaceTechUnits6 As System.Windows.Forms.Label
    Friend WithEvents lblSpaceRaceTitle6 As System.Windows.Forms.Label
    ''' <summary>
    ''' The large and small USA/CCCP flag labels stand apart from the numbered rows.
    ''' </summary>
    Friend WithEvents lblUSAFlag As System.Windows.Forms.Label
    Friend WithEvents lblCCCPFlag As System.Windows.Forms.Label
    ''' <summary>
    ''' Nuclear rows also run from 1 to 6, but each row has a separate USA flag and CCCP flag label
    ''' instead of the single flag used in space race rows.
    ''' </summary>
    Friend WithEvents lblNuclearTitle1 As System.Windows.Forms.Label
    Friend WithEvents lblNuclearTechUnits1 As System.Windows.Forms.Label
    Friend WithEvents lblNuclearMonths1 As System.Windows.Forms.Label
    Friend WithEvents lblNuclearTitle3 As System.Windows.Forms.Label
    Friend WithEvents lblNuclearTechUnits3 As System.Windows.Forms.Label
    Friend WithEvents lblNuclearMonths3 As System.Windows.Forms.Label
    Friend WithEvents lblNuclearFlagUSA3 As System.Windows.Forms.Label
    Friend WithEvents lblNuclearTitle2 As System.Windows.Forms.Label
    Friend WithEvents lblNuclearTechUnits2 As System.Windows.Forms.Label
    Friend WithEvents lblNuclearMonths2 As System.Windows.Forms.Label
    Friend WithEvents lblNuclearTitle4 As System.Windows.Forms.Label
    Friend WithEvents lblNuclearTechUnits4 As System.Windows.Forms.Label
    Friend WithEvents lblNuclearMonths4 As System.Windows.Forms.Label
    Friend WithEvents lblNuclearTitle5 As System.Windows.Forms.Label
    Friend WithEvents lblNuclearTechUnits5 As System.Windows.Forms.Label
    Friend WithEvents lblNuclearMonths5 As System.Windows.Forms.Label
    Friend WithEvents lblNuclearTitle6 As System.Windows.Forms.Label
    Friend WithEvents lblNuclearTechUnits6 As System.Windows.Forms.Label
    Friend WithEvents lblNuclearMonths6 As System.Windows.Forms.Label
    Friend WithEvents lblUSAFlagSmall As System.Windows.Forms.Label
    Friend WithEvents lblCCCPFlagSmall As System.Windows.Forms.Label
    Friend WithEvents pnlNuclearWeapons As System.Windows.Forms.Panel
    Friend WithEvents lblNuclearFlagCCCP5 As System.Windows.Forms.Label
    Friend WithEvents lblNuclearFlagUSA5 As System.Windows.Forms.Label
    Friend WithEvents lblNuclearFlagCCCP6 As System.Windows.Forms.Label
    Friend WithEvents lblNuclearFlagUSA6 As System.Windows.Forms.Label
    Friend WithEvents lblNuclearFlagCCCP4 As System.Windows.Forms.Label
    Friend WithEvents lblNuclearFlagUSA4 As System.Windows.Forms.Label
    Friend WithEvents lblNuclearFlagCCCP1 As System.Windows.Forms.Label
    Friend WithEvents lblNuclearFlagUSA1 As System.Windows.Forms.Label
    Friend WithEvents lblNuclearFlagCCCP2 As System.Windows.Forms.Label
    Friend WithEvents lblNuclearFlagUSA2 As System.Windows.Forms.Label
    Friend WithEvents lblNuclearFlagCCCP3 As System.Windows.Forms.Label
    ''' <summary>
    ''' picOpen and picLocked pair with _openImage and _lockedImage, and each section has its own
    ''' lock picture box.
    ''' </summary>
    Friend WithEvents picOpen As System.Windows.Forms.PictureBox
    Friend WithEvents picLocked As System.Windows.Forms.PictureBox
    Friend WithEvents picDevicesLock As System.Windows.Forms.PictureBox
    Friend WithEvents picNuclearLock As System.Windows.Forms.PictureBox
    Friend WithEvents picSpaceRaceLock As System.Windows.Forms.PictureBox

    Private _openImage As System.Drawing.Image
    Private _lockedImage As System.Drawing.Image
    Private _devicesLockImage As System.Drawing.Image
    Private _nuclearLockImage As System.Drawing.Image
    ''' <summary>
    ''' Stores the loaded research data as a RecordSet, so it can be queried again after load
    ''' without another fetch.
    ''' </summary>
    Private _dataTable As RecordSet
    ''' <summary>
    ''' The selected item key and the current category are strings, so matching them against data
    ''' depends on exact text, case included.
    ''' </summary>
    Private _selectedItemKey As String
    Private _currentCategory As String
    Private _categoryValue As String
    ''' <summary>
    ''' Stores the pointer position relative to the form at the start of a drag, so each later move
    ''' can place the form at pointer minus offset.
    ''' </summary>
    Private _dragOffset As System.Drawing.Point
    ''' <summary>
    ''' Points to the label currently under the pointer and the matching description label, so hover
    ''' styling can be undone when the pointer moves on.
    ''' </summary>
    Private _hoverLabel As System.Windows.Forms.Label
    Private _hoverDescriptionLabel As System.Windows.Forms.Label
    ''' <summary>
    ''' Grid position counters are used while placing item labels row by row.
    ''' </summary>
    Private _currentRow As Integer
    Private _columnCount As Integer

    ' Research Screen Layout Constants
    Private _topRowY As Integer = 80
    ''' <summary>
    ''' Row Y positions in form pixels. The gaps repeat a pattern: 80→300 and 362→582 and 640→860
    ''' are each 220, with short steps of 62 (300→362) and 58 (582→640) between blocks. Moving one
    ''' row without the others breaks this spacing.
    ''' </summary>
    Private _middleRowY As Integer = 300
    Private _lowerRowY As Integer = 362
    Private _nuclearRowY As Integer = 582
    Private _devicesRowY As Integer = 640
    Private _spaceRowY As Integer = 860
    Private _researchTitle As String
    Private _activeLabel As System.Windows.Forms.Label
    ''' <summary>
    ''' _selectedPage starts at 0 and moves by _pageStep (1), so paging forward from the start gives
    ''' 0, 1, 2.
    ''' </summary>
    Private _selectedPage As Integer = 0
    Private _pageStep As Integer = 1
    Private _escapeKeyCode As Integer = 29
    ''' <summary>
    ''' Initialized at declaration, so the list is empty rather than Nothing before
    ''' InitializeComponent runs in the constructor.
    ''' </summary>
    Friend WithEvents lblResearchItems As List(Of LabelItem) = New List(Of LabelItem)()

    ''' <summary>
    ''' The WithEvents control fields stay Nothing until InitializeComponent assigns them, so no
    ''' code may touch the controls before this call.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' Owned components are released only on an explicit Dispose (disposing = True). The
        ' Nothing check covers a form whose container was never created.
        If disposing AndAlso _components IsNot Nothing Then
            _components.Dispose()
        End If
        ' The base call always runs, even when _components is Nothing, so the form's own handle
        ' and child controls are still released.
        MyBase.Dispose(disposing)
    End Sub

End Class
