' Holds the game form's state as instance fields with starting values, builds the form by calling
' InitializeComponent, and disposes the component container when the form is disposed. Because VB
' runs field initializers in declaration order before the constructor body, every value here,
' including the StringTable lookups and the fonts, is set before any designer code runs.
Partial Public Class frmGame
    Inherits System.Windows.Forms.Form

    'Required by the Windows Form Designer

#Region "Variables"

    Private _isBusy As Boolean = False
    Private _score As Integer = 0
    Private _cellSize As Integer = 40
    Private _boardWidth As Integer = 360
    Private _boardHeight As Integer = 668
    Private _boardBottom As Integer = 831
    Private _margin As Integer = 8
    Private _countryCount As Integer = -100
    Private _pieceY As Integer = -100
    Private _heroCount As Integer = 200
    Private _invalidateTop As Integer = 300
    Private _panelOffset As Integer = 250
    Private _countryLabels As New List(Of System.Windows.Forms.Label)

    Private _hasSelection As Boolean = False
    Private _baseX As Integer = 0
    Private _baseY As Integer = 0
    Private _canSelectAlly As Boolean = False
    Private _canSelectRival As Boolean = False
    Private _dataLoaded As Boolean = False
    Private _inputEntered As Boolean = False
    Private _assassinationMode As Boolean = False
    Private _inputText As String = String.Empty
    Private _actionText As String = String.Empty
    Public fShouldProcessMouseEnterInButtons As Boolean = True
    Private _currentPhase As GameState.GamePhase = GameState.GamePhase.None

    Private _animationStep As Integer = 0
    Private _animationLimit As Integer = 0

    ''' <summary>
    ''' Both fonts use the same family name; the field named _regularFont is built bold at 24
    ''' pixels, while _boldFont is regular at 12 pixels.
    ''' </summary>
    Private _regularFont As New Font(StringTable.GetString(-820905819), 24.0F, FontStyle.Bold, GraphicsUnit.Pixel, CByte(0))
    Private _boldFont As New Font(StringTable.GetString(-820905819), 12.0F, FontStyle.Regular, GraphicsUnit.Pixel, CByte(0))

    Private _fontHeight As Integer = 1
    Friend _isLoaded As Boolean = False
    Private _difficulty As GameState.Difficulty = GameState.Difficulty.Normal
    Private _gridLeft As Integer = 1
    ''' <summary>
    ''' These are written as differences; they evaluate to 165, 210, 16 and 55.
    ''' </summary>
    Private _gridTop As Integer = 385 - 220
    Private _centerX As Integer = 420 - 210
    Private _gridHeight As Integer = 390
    Private _cellWidth As Integer = 331 - 315
    Private _cellHeight As Integer = 370 - 315
    Private _columnCount As Integer = 15
    Private _minValue As Integer = 0
    Private _maxValue As Integer = 2
    Private _fillBrush As Brush = Brushes.White

    Private _buttonWidth As Integer = 34
    Private _baseOffset As Integer = 2
    ''' <summary>
    ''' Each offset builds on the one above it: 2 + 89 + 1 = 92, then 117, 142, 167 and 192. Order
    ''' matters, because a field referenced before its own initializer has run would still read 0.
    ''' </summary>
    Private _dropX As Integer = Me._baseOffset + 1 * 89 + 1
    Private _dropY As Integer = Me._dropX + 25
    Private _fourthOffset As Integer = Me._dropY + 25
    Private _fifthOffset As Integer = Me._fourthOffset + 25
    Private _rightMargin As Integer = Me._fifthOffset + 25
    Private _bottomMargin As Integer = 22

    Private _cachedTitle As String = StringTable.GetString(-820908041)
    ''' <summary>
    ''' The description and the status are fetched with the same key, so they start out equal.
    ''' </summary>
    Private _cachedDescription As String = StringTable.GetString(-820908054)
    Private _cachedStatus As String = StringTable.GetString(-820908054)

#End Region

    Public Sub New()
        InitializeComponent()
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' The component container is released only on explicit disposal, not from the finalizer
        ' path; the base class is called in both cases.
        If disposing AndAlso _components IsNot Nothing Then
            _components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

End Class
