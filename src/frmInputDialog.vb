''' <summary>
''' Asks the player for a line of text (such as a network name). CreateDialog fills the labels
''' and the text box and blocks; afterwards the caller reads the text box.
''' </summary>
Public Class frmInputDialog

    Private MousePos As Point

    ''' <summary>
    ''' The text box holding the player's input.
    ''' </summary>
    Public Function GetInputTextBox() As TextBox
        Return txtInput
    End Function

    ''' <summary>
    ''' default_text is offered in the text box; big_fonts gives the message the title's font.
    ''' </summary>
    Public Sub CreateDialog(ByVal caption As String, ByVal message As String, ByVal default_text As String, ByVal button_caption As String, Optional ByVal big_fonts As Boolean = False)
        lblTitle.Text = caption
        lblMessage.Text = message
        txtInput.Text = default_text
        lblProceed.Text = button_caption
        If big_fonts Then lblMessage.Font = lblTitle.Font
        Me.ShowDialog()
    End Sub

    Private Sub frmInputDialog_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        If lblProceed.Text = String.Empty Then lblProceed.Text = MessageText.GetMessage(MessageText.MessageCode.OK)
        Me.Left = My.Forms.frmGame.Left + 185
        Me.Top = My.Forms.frmGame.Top + 280
        Me.Focus()
    End Sub

    ''' <summary>
    ''' KeyPreview is on, so these keys arrive here while the text box has focus.
    ''' </summary>
    Private Sub frmInputDialog_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyUp
        Select Case e.KeyCode
            Case Keys.Enter, Keys.Escape
                lblProceed_Click(Nothing, Nothing)
        End Select
    End Sub

    ''' <summary>
    ''' Stores the form's corner relative to the cursor; MouseMove keeps that offset while dragging.
    ''' </summary>
    Private Sub frmInputDialog_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseDown
        MousePos = New Point(-e.X, -e.Y)
    End Sub

    ''' <summary>
    ''' The form has no border, so dragging with the left button is how it is moved.
    ''' </summary>
    Private Sub frmInputDialog_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseMove
        If e.Button = Windows.Forms.MouseButtons.Left Then
            Dim myPos As Point = Control.MousePosition
            myPos.Offset(MousePos.X, MousePos.Y)
            Me.Location = myPos
        End If
    End Sub

    Private Sub lblProceed_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblProceed.Click
        AppHelpers.StartPlayback()
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

End Class
