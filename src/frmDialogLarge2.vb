''' <summary>
''' Shows a modal dialog whose OK label acts as a button and closes the form with DialogResult.OK.
''' Callers fill the headline, name and info labels through the getters, then call CreateOKDialog.
''' Holding the left button anywhere on the form drags it: MouseDown stores the negated cursor
''' offset, and MouseMove adds that offset to the screen cursor position. The OK label's image is
''' taken from the normal, active or pressed template labels as the mouse leaves, enters, presses or
''' releases.
''' </summary>
Public Class frmDialogLarge2

    Private mousePnt As Drawing.Point
    Private mouseX As Integer
    Private mouseY As Integer

    Private buttonTextBrushColor As Integer

    Public Sub New()
        MyBase.New()

        buttonTextBrushColor = &HCB

        'Dieser Aufruf ist für den Windows-Formular-Designer erforderlich.
        InitializeComponent()

        AddHandler MyBase.MouseDown, AddressOf OnMouseDown2
    End Sub

    ''' <summary>
    ''' Named apart from Form.OnMouseDown(e), which lacks the sender an event handler takes.
    ''' Stores the form's corner relative to the cursor; OnMouseMove keeps that offset while dragging.
    ''' </summary>
    Private Sub OnMouseDown2(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        mousePnt = New Point(-e.X, -e.Y)
    End Sub


    '#### Key event #############################################################################

    Private Sub OnKeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyUp
        Select Case e.KeyCode
            Case Keys.Enter, Keys.Escape
                ' Enter and Escape both confirm. Nothing is passed because OKButtonClick ignores
                ' its arguments.
                OKButtonClick(Nothing, Nothing)
        End Select
    End Sub


    '#### Mouse event ###########################################################################

    Private Sub OnMouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles MyBase.MouseMove

        'Get current mouse pos
        mouseX = e.X
        mouseY = e.Y


        'Redraw
        Refresh()


        If e.Button = System.Windows.Forms.MouseButtons.Left Then
            'Move Form
            Dim pnt As Point
            pnt = MousePosition
            ' For example, pressing at (30,10) in the form stores (-30,-10). With the cursor at
            ' screen (530,410), the form moves to (500,400).
            pnt.Offset(mousePnt.X, mousePnt.Y)
            Location = pnt
        End If

    End Sub


    '#### Interface functions ###################################################################
    Public Sub CreateOKDialog()
        ' Blocks until the dialog closes, and the dialog result is not passed back to the caller.
        ShowDialog()
    End Sub

    ''' <summary>
    ''' The headline label.
    ''' </summary>
    Public Function GetHeadlineLabel() As Label
        Return lblHeadline
    End Function

    Public Function GetNameLabel() As Label
        Return lblName
    End Function

    Public Function GetInfoTextLabel() As Label
        Return lblInfoText
    End Function


    '#### Window event ##########################################################################

    Private Sub OnLoad(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The caption comes from the message table at load time, not from the designer.
        lblButton.Text = MessageText.GetMessage(MessageText.MessageCode.M_OK)

        Focus()
    End Sub

    Private Sub OKButtonClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblButton.Click
        AppHelpers.StartPlayback()

        DialogResult = DialogResult.OK
        Close()
    End Sub

    Private Sub OkBtnGrayOut(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblButton.MouseLeave
        lblButton.Image = lblButtonNormal.Image
    End Sub
    Private Sub OkBtnNormalMode(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblButton.MouseEnter, lblButton.MouseUp
        ' MouseUp also restores the active image, because the cursor is still over the label after
        ' a press.
        lblButton.Image = lblButtonActive.Image
    End Sub
    Private Sub OkBtnClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lblButton.MouseDown
        lblButton.Image = lblButtonPressed.Image
    End Sub
End Class
