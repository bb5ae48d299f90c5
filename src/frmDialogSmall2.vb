' Shows a small modal message box with a title, body text, an optional picture and a single button
' drawn as a label with swapped images. Callers either fill the labels through CreateDialog, or
' set them through the Get accessors and then call CreateOKDialog; both end in ShowDialog. Load
' then supplies a default button caption and places the form relative to frmGame. The button,
' Enter or Escape starts playback and closes the form with an OK result, and a left-button drag on
' the form moves it by the offset captured on MouseDown.
Partial Public Class frmDialogSmall2

    ''' <summary>
    ''' Holds the negated cursor position inside the form at MouseDown, so adding it to the screen
    ''' cursor position keeps the grabbed point under the cursor.
    ''' </summary>
    Private MoveOffset As Point
    Private MoveX, MoveY As Integer

#Region " Маленький двухкнопочный Диалог "

    Public Sub New()

        ' Этот вызов является обязательным для конструктора форм Windows.
        InitializeComponent()

        ' Note: добавьте любой код инициализации после вызова InitializeComponent().
        AddHandler Me.MouseDown, AddressOf DialogSmall2_MouseDown
    End Sub

    'Обработка нажатий клавиш
    Private Sub DialogSmall2_KeyUp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyUp
        ' Enter and Escape both take the same OK path, so this dialog has no cancel result.
        Select Case e.KeyCode
            Case Keys.Enter 'откликаться на Enter
                ButtonOK_Click(Nothing, Nothing)
            Case Keys.Escape 'откликаться на Escape
                ButtonOK_Click(Nothing, Nothing)
            Case Else
        End Select
    End Sub

    Private Sub DialogSmall2_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' Only an empty caption is replaced, so a caption set by CreateDialog before ShowDialog
        ' survives Load.
        If Me.lblButton.Text = String.Empty Then
            Me.lblButton.Text = MessageText.GetMessage(MessageText.MessageCode.IDS_OK)
        End If

        'Стартовое положение
        If frmGame.Visible Then
            ' When frmGame is hidden, the form keeps its designer start position.
            Me.Left = frmGame.Left + 185
            Me.Top = frmGame.Top + 280
        End If

        Focus()

    End Sub

    ''' <summary>
    ''' Stores the form's corner relative to the cursor; MouseMove keeps that offset while dragging.
    ''' </summary>
    Private Sub DialogSmall2_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        ' Example: a click at (10, 20) gives an offset of (-10, -20), so a cursor at screen (500,
        ' 300) later moves the form to (490, 280).
        MoveOffset = New Point(-e.X, -e.Y)
    End Sub

    'Обработка перемещения
    Private Sub DialogSmall2_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseMove
        MoveX = e.X
        MoveY = e.Y
        Me.Refresh()
        ' Only a held left button drags; plain hovering just refreshes.
        If e.Button = Windows.Forms.MouseButtons.Left Then
            Dim mp As Point = Control.MousePosition
            mp.Offset(MoveOffset.X, MoveOffset.Y)
            Me.Location = mp
        End If
    End Sub

    Private ActiveStep As Integer = 203

    '*****************************************************************************
    'Вывод на экран окна диалога-1
    Public Sub CreateOKDialog(ByVal message As String)
        Me.ShowDialog()
    End Sub

    '*****************************************************************************
    'Вывод на экран окна диалога-2
    'Параметры caption        - заголовок диалога
    '          message        - текст диалога
    '          button_caption - надпись на кнопке
    '          big_fonts      - большие ли шрифты
    '          icon           - иконка
    Public Sub CreateDialog(ByVal caption As String, ByVal message As String, ByVal button_caption As String, _
                            Optional ByVal big_fonts As Boolean = False, Optional ByVal icon As Image = Nothing)
        lblTitle.Text = caption
        lblBody.Text = message
        lblButton.Text = button_caption

        If big_fonts Then
            ' The body takes the title's larger font.
            lblBody.Font = lblTitle.Font
        End If

        ' A missing icon leaves the current picture untouched.
        If icon IsNot Nothing Then
            picAgent.Image = icon
        End If

        Me.ShowDialog()
    End Sub

    Public Function GetTitleLabel() As Label
        Return lblTitle
    End Function

    Public Function GetDescriptionLabel() As Label
        Return lblBody
    End Function

    Public Function GetButtonLabel() As Label
        Return lblButton
    End Function

    Public Function GetAgentPicture() As PictureBox
        Return picAgent
    End Function

    'Обработка перемещения в кнопке-1
    Private Sub lblButton_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        MoveX = e.X
        MoveY = e.Y
        lblButton.Refresh()
    End Sub

    Private Sub ButtonOK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblButton.Click
        AppHelpers.StartPlayback()

        ' OK is the only result this form sets, and closing returns control from ShowDialog.
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    ''' <summary>
    ''' MouseUp is included so that after a press the hover image comes back while the cursor is
    ''' still over the button.
    ''' </summary>
    Private Sub ButtonN_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblButton.MouseEnter, lblButton.MouseUp
        lblButton.Image = lblButtonActive.Image
    End Sub

    Private Sub ButtonN_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles lblButton.MouseLeave
        lblButton.Image = lblButtonNormal.Image
    End Sub

    Private Sub ButtonN_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lblButton.MouseDown
        lblButton.Image = lblButtonPressed.Image
    End Sub

#End Region

End Class
