' A small modal message dialog with one button label. On load it is made topmost and placed at a
' fixed offset from frmGame. CreateOKDialog uses a literal "OK" caption, while CreateDialog takes
' the caption and can switch the message to a 12-point bold font. Both block in ShowDialog until
' the label is clicked, which plays a sound through AppHelpers.StartPlayback and closes the form
' with DialogResult.OK. Dragging uses a negated offset that MouseDown stores and MouseMove
' applies.
Partial Public Class frmDialogSmall

    Dim origin As Point
    Dim x, y As Integer
    Dim font_length As Integer = &HCB

    Public Sub New()
        InitializeComponent()
        AddHandler MyBase.MouseDown, AddressOf frmDialog_MouseDown
    End Sub

    Private Sub frmDialog_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Call GameState.SetWindowPos(Me.Handle, GameState.HWND_TOPMOST, 185, 280, 0, 0, 3)
        ' Left and Top are set from frmGame's current position, so the dialog opens 185 pixels
        ' right of and 280 pixels below the game window's corner.
        Me.Left = My.Forms.frmGame.Left + 185
        Me.Top = My.Forms.frmGame.Top + 280
        Me.Focus()
    End Sub


    ''' <summary>
    ''' Stores the form's corner relative to the cursor; MouseMove keeps that offset while dragging.
    ''' </summary>
    Private Sub frmDialog_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        origin = New Point(-e.X, -e.Y)
    End Sub

    Private Sub frmDialog_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles MyBase.MouseMove
        x = e.X
        y = e.Y
        ' Repaints on every mouse move, whether or not a drag is in progress.
        Me.Refresh()

        If e.Button = Windows.Forms.MouseButtons.Left Then
            Dim p As Point = Control.MousePosition
            ' For example, a press at client point (10,20) stores (-10,-20), so a cursor at screen
            ' point (500,300) puts the form at (490,280).
            p.Offset(origin.X, origin.Y)
            Me.Location = p
        End If
    End Sub

    Public Sub CreateOKDialog(ByVal message As String)
        lblMessage.Text = message
        ' Fixed caption, unlike CreateDialog.
        lblButton.Text = "OK"
        Me.ShowDialog()
    End Sub
    Public Sub CreateDialog(ByVal message As String, ByVal button_caption As String, Optional ByVal big_fonts As Boolean = False)
        lblMessage.Text = message
        lblButton.Text = button_caption
        ' Builds a new 12-point bold font in the message's existing family.
        If big_fonts Then lblMessage.Font = New Font(lblMessage.Font.FontFamily, 12, FontStyle.Bold, GraphicsUnit.Point)

        Me.ShowDialog()
    End Sub

    Private Sub lblButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        AppHelpers.StartPlayback()
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub lblButton_MouseDownPosition(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        x = e.X
        y = e.Y
    End Sub
    ''' <summary>
    ''' Despite its name, this handler is wired to Click. It plays the sound, sets OK and closes the
    ''' dialog.
    ''' </summary>
    Private Sub lblButton_MouseUp(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblButton.Click
        AppHelpers.StartPlayback()

        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    ''' <summary>
    ''' MouseUp also shows the active image, because the pointer is still over the label after a
    ''' press.
    ''' </summary>
    Private Sub lblButton_MouseEnter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblButton.MouseEnter, lblButton.MouseUp
        lblButton.Image = Me.lblButtonActive.Image
    End Sub

    Private Sub lblButton_MouseLeave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblButton.MouseLeave
        lblButton.Image = Me.lblButtonNormal.Image
    End Sub

    Private Sub lblButton_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lblButton.MouseDown
        lblButton.Image = Me.lblButtonPressed.Image
    End Sub


End Class
