''' <summary>
''' A modal message dialog shows one body text and one button. CreateOKDialog or CreateDialog set
''' the label text and then block in ShowDialog until the dialog closes. On Load the form sets
''' frmGame.IsPastDueShown, fills in a default OK caption and places itself relative to frmGame;
''' FormClosing clears that flag again. Clicking the button, Enter and Escape all go through
''' lblButtonClick, which calls AppHelpers.StartPlayback and closes with OK. The form can be dragged
''' by the offset stored at MouseDown, and the button label swaps images on hover and press.
''' </summary>
Public Class frmPastDue

    Public Sub New()
        InitializeComponent()
        ' MouseDown is attached here rather than with Handles; it stores the grab offset that
        ' MouseMove needs for dragging.
        AddHandler Me.MouseDown, AddressOf frmMissionAccomplished_MouseDown
    End Sub

    Private Sub frmMissionAccomplished_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        frmGame.IsPastDueShown = False
    End Sub

    Private Sub frmMissionAccomplished_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyUp
        Select Case e.KeyCode
            Case Keys.Enter
                ' Both keys dismiss the dialog the same way as a click, and lblButtonClick ignores
                ' its arguments.
                lblButtonClick(Nothing, Nothing)
            Case Keys.Escape
                lblButtonClick(Nothing, Nothing)
        End Select
    End Sub

    Private Sub frmMissionAccomplished_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        frmGame.IsPastDueShown = True
        ' Load runs inside ShowDialog, so a caption already set by CreateDialog is kept and only
        ' an empty one gets the default.
        If lblButton.Text = String.Empty Then
            lblButton.Text = MessageText.GetMessage(MessageText.MessageCode.STR_OK)
        End If

        ' A game window at (100, 50) puts the dialog at (285, 330).
        Me.Left = frmGame.Left + 185
        Me.Top = frmGame.Top + 280
        Me.Focus()
    End Sub

    Private ptOffset As Point
    Private xOffset, yOffset As Integer
    Private initialValue As Integer = 203

    ''' <summary>
    ''' Stores the form's corner relative to the cursor; MouseMove keeps that offset while dragging.
    ''' </summary>
    Private Sub frmMissionAccomplished_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        ' A click at client point (30, 10) stores (-30, -10).
        ptOffset = New Point(-e.X, -e.Y)
    End Sub

    Private Sub frmMissionAccomplished_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseMove
        xOffset = e.X
        yOffset = e.Y
        Me.Refresh()
        If e.Button = Windows.Forms.MouseButtons.Left Then
            Dim tp As Point = MousePosition
            ' With the cursor at screen point (500, 400) and an offset of (-30, -10), the form
            ' moves to (470, 390).
            tp.Offset(ptOffset.X, ptOffset.Y)
            Me.Location = tp
        End If
    End Sub

    Public Sub CreateOKDialog(ByVal message As String)
        lblBody.Text = message
        Me.ShowDialog()
    End Sub

    Public Sub CreateDialog(ByVal message As String, ByVal button_caption As String)
        lblBody.Text = message
        lblButton.Text = button_caption
        Me.ShowDialog()
    End Sub

    Private Sub lblButton_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        xOffset = e.X
        yOffset = e.Y
        lblButton.Refresh()
    End Sub

    Private Sub lblButtonClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblButton.Click
        AppHelpers.StartPlayback()
        Me.DialogResult = DialogResult.OK
        Me.Close()
    End Sub

    Private Sub lblButtonLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblButton.MouseEnter, lblButton.MouseUp
        lblButton.Image = lblButtonActive.Image
    End Sub

    Private Sub lblButtonLeave2(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblButton.MouseLeave
        lblButton.Image = lblButtonNormal.Image
    End Sub

    Private Sub lblButtonUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lblButton.MouseDown
        lblButton.Image = lblButtonPressed.Image
    End Sub

End Class
