''' <summary>
''' Picture dialog for a random, leader or tech event. The caller sets the event art as
''' BackgroundImage, fills the header, hover and message labels, and calls CreateOKDialog.
''' </summary>
Public Class frmRandomEventsDialog

    Private MousePos As Point

    ''' <summary>
    ''' Blocks until a button, Enter or Escape closes the form with OK.
    ''' </summary>
    Public Sub CreateOKDialog()
        Me.ShowDialog()
    End Sub

    ''' <summary>
    ''' The small close control in the corner; the callers hide it, leaving the OK button.
    ''' </summary>
    Public Function GetCloseButton() As Label
        Return lblClose
    End Function

    Public Function GetHeader() As Label
        Return lblHeader
    End Function

    Public Function GetHoverLabel() As Label
        Return lblHover
    End Function

    Public Function GetMessage() As Label
        Return lblMessage
    End Function

    Private Sub frmRandomEventsDialog_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        lblButton.Text = MessageText.GetMessage(MessageText.MessageCode.OK)
        Me.Left = My.Forms.frmGame.Left + 185
        Me.Top = My.Forms.frmGame.Top + 280
        Me.Focus()
    End Sub

    ''' <summary>
    ''' KeyPreview is on, so these keys arrive here whichever control has focus.
    ''' </summary>
    Private Sub frmRandomEventsDialog_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyUp
        Select Case e.KeyCode
            Case Keys.Enter, Keys.Escape
                lblButton_Click(Nothing, Nothing)
        End Select
    End Sub

    ''' <summary>
    ''' Stores the form's corner relative to the cursor; MouseMove keeps that offset while dragging.
    ''' </summary>
    Private Sub frmRandomEventsDialog_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseDown
        MousePos = New Point(-e.X, -e.Y)
    End Sub

    ''' <summary>
    ''' The form has no border, so dragging with the left button is how it is moved.
    ''' </summary>
    Private Sub frmRandomEventsDialog_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseMove
        If e.Button = Windows.Forms.MouseButtons.Left Then
            Dim myPos As Point = Control.MousePosition
            myPos.Offset(MousePos.X, MousePos.Y)
            Me.Location = myPos
        End If
    End Sub

    Private Sub lblButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblButton.Click, lblClose.Click
        AppHelpers.StartPlayback()
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

End Class
