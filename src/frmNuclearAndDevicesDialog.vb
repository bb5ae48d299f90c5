''' <summary>
''' Large announcement of a nuclear or device event: a picture, a headline, the message and a
''' line of extra information. The caller fills the controls and sets BackgroundImage, then calls
''' CreateOKDialog.
''' </summary>
Public Class frmNuclearAndDevicesDialog

    Private MousePos As Point

    ''' <summary>
    ''' Blocks until the button, Enter or Escape closes the form with OK.
    ''' </summary>
    Public Sub CreateOKDialog()
        Me.ShowDialog()
    End Sub

    Private Sub frmNuclearAndDevicesDialog_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        lblButton.Text = MessageText.GetMessage(MessageText.MessageCode.OK)
        Me.Left = My.Forms.frmGame.Left + 185
        Me.Top = My.Forms.frmGame.Top + 280
        Me.Focus()
    End Sub

    ''' <summary>
    ''' KeyPreview is on, so these keys arrive here even while the message box has focus.
    ''' </summary>
    Private Sub frmNuclearAndDevicesDialog_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyUp
        Select Case e.KeyCode
            Case Keys.Enter, Keys.Escape
                lblButton_Click(Nothing, Nothing)
        End Select
    End Sub

    ''' <summary>
    ''' Stores the form's corner relative to the cursor; MouseMove keeps that offset while dragging.
    ''' </summary>
    Private Sub frmNuclearAndDevicesDialog_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseDown
        MousePos = New Point(-e.X, -e.Y)
    End Sub

    ''' <summary>
    ''' The form has no border, so dragging with the left button is how it is moved.
    ''' </summary>
    Private Sub frmNuclearAndDevicesDialog_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseMove
        If e.Button = Windows.Forms.MouseButtons.Left Then
            Dim myPos As Point = Control.MousePosition
            myPos.Offset(MousePos.X, MousePos.Y)
            Me.Location = myPos
        End If
    End Sub

    Private Sub lblButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblButton.Click
        AppHelpers.StartPlayback()
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

End Class
