' A modal message dialog with a headline, a body, an optional icon and one button label.
' CreateDialog fills these in and then blocks in ShowDialog; Load adds the OK caption only when no
' caption was supplied. Clicking the label, or releasing Escape or Enter, plays a sound through
' AppHelpers.StartPlayback and closes the form with DialogResult.OK. The form can be dragged by
' its background because MouseDown and MouseMove share the drag offset. The label's image swaps
' among those of lblButtonNormal, lblButtonActive and lblButtonPressed as the pointer moves over
' and presses it.
Partial Public Class frmDialogLarge3

    Dim drag As Point
    Dim x, y As Integer
    Dim font_length As Integer = &HCB
    Dim custom_button_caption As Boolean = False

    Public Sub New()
        InitializeComponent()
        AddHandler MyBase.MouseDown, AddressOf frmDialog_MouseDown
    End Sub

    Private Sub frmDialog_KeyUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyUp
        Select Case e.KeyCode
            Case Keys.Escape, Keys.Enter
                ' Nothing is passed because lblButton_Click ignores its arguments, so Escape and
                ' Enter both confirm the dialog the same way a click does.
                lblButton_Click(Nothing, Nothing)
        End Select
    End Sub


    ''' <summary>
    ''' Stores the form's corner relative to the cursor; MouseMove keeps that offset while dragging.
    ''' </summary>
    Private Sub frmDialog_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        drag = New Point(-e.X, -e.Y)
    End Sub

    Private Sub frmDialog_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles MyBase.MouseMove
        x = e.X
        y = e.Y
        ' Repaints on every mouse move, whether or not a drag is in progress.
        Me.Refresh()

        If e.Button = Windows.Forms.MouseButtons.Left Then
            Dim p As Point = Control.MousePosition
            ' MousePosition is in screen coordinates. For example, a press at client point (10,20)
            ' stores (-10,-20), so a cursor at (500,300) places the form at (490,280) and keeps
            ' the grab point under the cursor.
            p.Offset(drag.X, drag.Y)
            Me.Location = p
        End If
    End Sub

    Public Sub CreateOKDialog()
        ' Sets no text, so custom_button_caption stays False and Load supplies the OK caption.
        Me.ShowDialog()
    End Sub
    Public Sub CreateDialog(ByVal caption As String, ByVal message As String, Optional ByVal button_caption As String = "", Optional ByVal big_fonts As Boolean = False, Optional ByVal icon As Image = Nothing)

        lblHeadline.Text = caption
        lblBody.Text = message
        lblButton.Text = button_caption
        ' An empty caption counts as not custom. The flag must be set before ShowDialog because
        ' Load reads it.
        custom_button_caption = button_caption <> String.Empty
        ' Reuses the headline's font rather than building a new one.
        If big_fonts Then lblBody.Font = lblHeadline.Font
        If Not icon Is Nothing Then picEvent.Image = icon

        Me.ShowDialog()
    End Sub

    ''' <summary>
    ''' Load runs inside ShowDialog, after CreateDialog has set the caption, so the OK message is used
    ''' only when no button_caption was passed in.
    ''' </summary>
    Private Sub frmDialog_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        If Not custom_button_caption Then lblButton.Text = MessageText.GetMessage(MessageText.MessageCode.OK)
        Me.Focus()
    End Sub

    Private Sub lblButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblButton.Click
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
