''' <summary>
''' A modal OK dialog: CreateOKDialog shows it, and dragging anywhere on its surface moves it. Its
''' image label acts as the button. The Return and Escape keys go through the same click handler,
''' which calls AppHelpers.StartPlayback, returns OK and closes the form. Hovering over the label
''' and pressing it swap in the images of other labels on the form.
''' </summary>
Public Class frmDialogLarge

    Private MousePos As Point
    Private WindowX As Integer
    Private WindowY As Integer
    Private open As Integer = 203

    Public Sub New()

        InitializeComponent()
        ' Wired here rather than with Handles, so every left-button MouseMove uses the offset from
        ' the latest press.
        AddHandler Me.MouseDown, AddressOf frmDialogLarge_MouseDown

    End Sub

#Region "Form Controls"

    Private Sub frmDialogLarge_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyUp

        Select Case e.KeyCode

            Case Windows.Forms.Keys.Return, Windows.Forms.Keys.Escape

                ' Both arguments are Nothing, which the click handler never reads.
                lblButton_Click(Nothing, Nothing)

        End Select

    End Sub

    ''' <summary>
    ''' Stores the form's corner relative to the cursor; MouseMove keeps that offset while dragging.
    ''' </summary>
    Private Sub frmDialogLarge_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)

        ' Negated so that Offset subtracts the click point: a click at (30,10) with the cursor at
        ' screen (500,300) keeps the form at (470,290).
        MousePos = New Point(-e.X, -e.Y)

    End Sub

    Private Sub frmDialogLarge_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseMove

        WindowX = e.X
        WindowY = e.Y

        ' Repaints on every mouse move, whether or not a button is held.
        Me.Refresh()

        If e.Button = Windows.Forms.MouseButtons.Left Then
            Dim myPos As Point = System.Windows.Forms.Control.MousePosition
            myPos.Offset(MousePos.X, MousePos.Y)
            Me.Location = myPos
        End If

    End Sub

    Public Sub CreateOKDialog()

        Me.ShowDialog()

    End Sub


    Private Sub frmDialogLarge_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        lblButton.Text = MessageText.GetMessage(MessageText.MessageCode.Button_OK)
        Me.Focus()

    End Sub

    Private Sub lblButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblButton.Click

        AppHelpers.StartPlayback()
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()

    End Sub

    ''' <summary>
    ''' MouseUp is included so that releasing a press over the label restores the hover image.
    ''' </summary>
    Private Sub lblButton_MouseEnter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblButton.MouseEnter, lblButton.MouseUp

        lblButton.Image = lblButtonActive.Image

    End Sub

    Private Sub lblButton_MouseLeave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblButton.MouseLeave

        lblButton.Image = lblButtonNormal.Image

    End Sub

    Private Sub lblButton_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lblButton.MouseDown

        lblButton.Image = lblButtonPressed.Image

    End Sub

#End Region

End Class
