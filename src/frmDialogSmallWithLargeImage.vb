''' <summary>
''' A modal dialog with a title, a body text, a picture and a label that serves as its only button.
''' CreateDialog fills these in and then shows the form. The user can drag the form by pressing and
''' moving the mouse over it. Clicking the label, or pressing Enter or Escape, starts playback, sets
''' DialogResult to OK and closes the form. The label's picture is swapped for the images of three
''' other labels to show its normal, hover and pressed states.
''' </summary>
Public Class frmDialogSmallWithLargeImage

    Private MoveOffset As Point

    Dim mouseOffsetX As Integer
    Dim mouseOffsetY As Integer
    Private BottomMargin As Integer = 203

    Public Sub New()

        ' Этот вызов является обязательным для конструктора форм Windows.
        InitializeComponent()

        ' Добавьте все инициализирующие действия после вызова InitializeComponent().
        AddHandler Me.MouseDown, AddressOf formDialogOK_MouseDown
    End Sub

    Private Sub formDialogOK_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyUp
        Select Case e.KeyCode
            ' Enter and Escape both run the click handler, so either key closes the dialog with
            ' OK. Nothing is passed because the handler never reads its arguments.
            Case Keys.Enter : btnOK_Click(Nothing, Nothing)
            Case Keys.Escape : btnOK_Click(Nothing, Nothing)
        End Select
    End Sub

    Private Sub formDialogOK_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' CreateDialog sets the caption before ShowDialog raises Load, so the localized OK text is
        ' used only when the caller passed an empty caption.
        If lblButton.Text = String.Empty Then lblButton.Text = MessageText.GetMessage(MessageText.MessageCode.OK)
        Me.Focus()
    End Sub

    ''' <summary>
    ''' Stores the form's corner relative to the cursor; MouseMove keeps that offset while dragging.
    ''' </summary>
    Private Sub formDialogOK_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        MoveOffset = New Point(-e.X, -e.Y)
    End Sub

    Private Sub formDialogOK_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseMove
        mouseOffsetX = e.X
        mouseOffsetY = e.Y
        Me.Refresh()
        ' Example: a press at (30,10) inside the form stores (-30,-10). With the cursor at screen
        ' (500,300), the form moves to (470,290), which keeps the grabbed point under the cursor.
        If e.Button = Windows.Forms.MouseButtons.Left Then
            Dim position As Point = Control.MousePosition
            position.Offset(Me.MoveOffset.X, Me.MoveOffset.Y)
            Me.Location = position
        End If
    End Sub

    ''' <summary>
    ''' The message argument is not read, so the labels keep whatever text they already hold.
    ''' </summary>
    Public Sub CreateOKDialog(ByVal message As String)
        ShowDialog()
    End Sub

    Public Sub CreateDialog(ByVal caption As String, _
                            ByVal message As String, _
                            ByVal button_caption As String, _
                            Optional ByVal big_fonts As Boolean = False, _
                            Optional ByVal icon As Image = Nothing)
        lblTitle.Text = caption
        lblBody.Text = message
        lblButton.Text = button_caption
        If big_fonts = True Then
            lblBody.Font = lblTitle.Font
        End If
        ' When no icon is passed, the picture box keeps its current image.
        If Not icon Is Nothing Then
            picAgent.Image = icon
        End If
        ' This call blocks until btnOK_Click closes the form.
        Me.ShowDialog()
    End Sub

    Private Sub formDialogOK_MouseMove1(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        mouseOffsetX = e.X
        mouseOffsetY = e.Y
        lblButton.Refresh()
    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblButton.Click
        AppHelpers.StartPlayback()
        Me.DialogResult = DialogResult.OK
        Me.Close()
    End Sub

    ''' <summary>
    ''' Because this also handles MouseUp, releasing the button replaces the pressed image with the
    ''' hover image.
    ''' </summary>
    Private Sub lblButton_MouseEnter(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblButton.MouseUp, lblButton.MouseEnter
        lblButton.Image = lblButtonActive.Image
    End Sub

    Private Sub lblButton_MouseLeave(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblButton.MouseLeave
        lblButton.Image = lblButtonNormal.Image
    End Sub

    Private Sub lblButton_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lblButton.MouseDown
        lblButton.Image = lblButtonPressed.Image
    End Sub
End Class
