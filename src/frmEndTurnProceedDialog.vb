''' <summary>
''' A modal Yes/No dialog that sits at a fixed spot over the game form, can be dragged by its body,
''' and closes with OK for Yes or Cancel for No. Callers set the body text through either Create
''' method, which then waits in ShowDialog until a Yes or No label click, or an Enter or Escape key
''' release, sets DialogResult and closes the form. Mouse-down stores the negated click offset, and
''' mouse-move applies that offset to the screen cursor position while the left button is held. The
''' Yes and No labels act as buttons by copying images from three template labels for the normal,
''' hover and pressed looks.
''' </summary>
Public Class frmEndTurnProceedDialog
    Private msg As Point
    Private x As Integer
    Private y As Integer
    Private i As Integer = 203

    Public Sub New()
        MyBase.New()
        Me.InitializeComponent()
        AddHandler Me.MouseDown, AddressOf FormMouseDown
    End Sub

    ''' <summary>
    ''' Enter and Escape call the click handlers with Nothing arguments, so the keyboard closes the
    ''' dialog exactly as a click would; this runs on key release, not key press.
    ''' </summary>
    Private Sub KeyBoardEvents(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyUp
        Select Case e.KeyCode
            Case Keys.Enter
                Me.lblYes_Click(Nothing, Nothing)
            Case Keys.Escape
                Me.lblNo_Click(Nothing, Nothing)
        End Select
    End Sub

    Private Sub frmDialog_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.lblYes.Text = MessageText.GetMessage(MessageCode.Yes)
        Me.lblNo.Text = MessageText.GetMessage(MessageCode.No)

        ' The fixed offsets are measured from the game form's top-left corner, so the dialog opens
        ' in the same place over that form wherever the form sits.
        Me.Left = My.Forms.frmGame.Left + 185
        Me.Top = My.Forms.frmGame.Top + 280
        Me.Focus()
    End Sub

    ''' <summary>
    ''' Stores the form's corner relative to the cursor; FormMouseMove keeps that offset while dragging.
    ''' </summary>
    Private Sub FormMouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        msg = New Point(-e.X, -e.Y)
    End Sub

    Private Sub FormMouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseMove
        x = e.X
        y = e.Y
        Me.Refresh()
        If e.Button = Windows.Forms.MouseButtons.Left Then
            ' For example, a click at (10,5) in the form stores (-10,-5); with the cursor at
            ' screen point (300,200) the form moves to (290,195), so the grabbed point stays under
            ' the cursor.
            Dim pos As Point = MousePosition
            pos.Offset(msg.X, msg.Y)
            Me.Location = pos
        End If
    End Sub

    ''' <summary>
    ''' ShowDialog blocks until Yes or No closes the form; callers then read DialogResult, which is
    ''' OK for Yes and Cancel for No.
    ''' </summary>
    Public Sub CreateOKDialog(ByVal message As String)
        Me.lblBody.Text = message
        Me.ShowDialog()
    End Sub

    Public Sub CreateDialog(ByVal caption As String, ByVal message As String)
        Me.lblBody.Text = message
        Me.ShowDialog()
    End Sub

    ''' <summary>
    ''' These getters hand out the form's own controls, so callers can change their images or text
    ''' before calling a Create method.
    ''' </summary>
    Public Function GetSymbolPicture() As PictureBox
        Return picSymbol
    End Function

    Public Function GetRedPicture() As PictureBox
        Return picRed
    End Function

    Public Function GetBluePicture() As PictureBox
        Return picBlue
    End Function

    Public Function GetBodyLabel() As Label
        Return lblBody
    End Function

    Public Function GetYesLabel() As Label
        Return lblYes
    End Function

    Public Function GetNoLabel() As Label
        Return lblNo
    End Function

    Private Sub lblTitle_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        x = e.X
        y = e.Y
        Me.lblYes.Refresh()
    End Sub

    Private Sub lblYes_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblYes.Click
        AppHelpers.StartPlayback()
        ' Setting DialogResult before Close is what makes ShowDialog return OK here and Cancel in
        ' the No handler.
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub lblNo_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblNo.Click
        AppHelpers.StartPlayback()
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    ''' <summary>
    ''' MouseUp also sets the hover image, because the cursor is still over the label when a press
    ''' ends.
    ''' </summary>
    Private Sub lblButton_MouseEnter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblNo.MouseEnter, lblYes.MouseEnter, lblNo.MouseUp, lblYes.MouseUp
        CType(sender, Label).Image = Me.lblButtonActive.Image
    End Sub

    Private Sub lblButton_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblNo.MouseLeave, lblYes.MouseLeave
        CType(sender, Label).Image = Me.lblButtonNormal.Image
    End Sub

    Private Sub lblButton_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lblNo.MouseDown, lblYes.MouseDown
        CType(sender, Label).Image = Me.lblButtonPressed.Image
    End Sub

End Class
