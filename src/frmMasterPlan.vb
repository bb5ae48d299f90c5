''' <summary>
''' Modal dialog where the player sets funding for seven plan categories with sliders. Load reads
''' each slider's starting value from the Funding column of the MasterPlan table, fetches the
''' localized label texts and measures the title, and the Paint handler then draws those texts and
''' the edition's artwork. Proceed writes every slider back to its row and returns OK; Cancel
''' returns Cancel without touching the table. Enter and Escape take the same two routes, and each
''' mouse move forces a repaint.
''' </summary>
Public Class frmMasterPlan
    ''' <summary>
    ''' Negated client point of the last press on the form, so a press at (30, 12) stores (-30,
    ''' -12).
    ''' </summary>
    Private Pos As Drawing.Point
    ''' <summary>
    ''' Last cursor position over the form, refreshed on every mouse move.
    ''' </summary>
    Private MouseX As Integer, MouseY As Integer
    ''' <summary>
    ''' ft draws the title and is also the font Load measures it with, so changing it changes the
    ''' centering; fd draws the seven category labels.
    ''' </summary>
    Private ft As New Drawing.Font("Microsoft Sans Serif", 24, FontStyle.Bold, GraphicsUnit.Point)
    Private fd As New Drawing.Font("Microsoft Sans Serif", 12, FontStyle.Bold, GraphicsUnit.Point)
    Private sMPTitle As String
    Private sMPPolitical As String
    Private sMPResource As String
    Private sMPTechnology As String
    Private sMPFinancial As String
    Private sMPMilitary As String
    Private sMPAssassination As String
    Private sMPRevolution As String
    ''' <summary>
    ''' Set once in Load from the title's measured width and the form width, then read by every
    ''' Paint.
    ''' </summary>
    Private sng_TitleWidth As Single
    Private sng_TitleOffset_Start As Single
    Private sng_TitleOffset_Right As Single
    ''' <summary>
    ''' The screen's background picture, a file in the GameState.DataPath folder.
    ''' </summary>
    Private Const imgBKG_MasterPlan As String = "MasterPlan.png"

#Region "New"
    ''' <summary>
    ''' The form's MouseDown is wired here by AddHandler rather than by a Handles clause.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
        AddHandler MyBase.MouseDown, AddressOf frmMasterPlan_MouseDown
    End Sub
#End Region

    ''' <summary>
    ''' Calls the click handlers directly with Nothing arguments, which works because neither
    ''' handler reads them.
    ''' </summary>
    Private Sub frmMasterPlan_KeyUp(ByVal sender As Object, ByVal e As KeyEventArgs) Handles MyBase.KeyUp
        Select Case e.KeyCode
            Case Keys.Enter
                lblProceed_Click(Nothing, Nothing)
            Case Keys.Escape
                lblCancel_Click(Nothing, Nothing)
        End Select
    End Sub

    ''' <summary>
    ''' Stores the form's corner relative to the cursor, as the other dialogs do for dragging.
    ''' </summary>
    Private Sub frmMasterPlan_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        Pos = New Point(-e.X, -e.Y)
    End Sub

    ''' <summary>
    ''' Refresh repaints the whole form, running MP_Paint, on every mouse movement.
    ''' </summary>
    Private Sub frmMasterPlan_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles MyBase.MouseMove
        MouseX = e.X
        MouseY = e.Y
        Refresh()
        If e.Button = Windows.Forms.MouseButtons.Left Then
        End If
    End Sub
    ''' <summary>
    ''' Blocks until Proceed or Cancel sets DialogResult and closes the form; Load runs as part of
    ''' this call.
    ''' </summary>
    Public Sub CreateOKDialog()
        ShowDialog()
    End Sub

    Private Sub frmMasterPlan_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' get rid of that god damn flicker
        SetStyle(ControlStyles.UserPaint, True)
        SetStyle(ControlStyles.OptimizedDoubleBuffer, True)
        SetStyle(ControlStyles.AllPaintingInWmPaint, True)
        ' The background file name is joined to GameState.DataPath.
        BackgroundImage = Bitmap.FromFile(AppHelpers.CombinePaths(New String() {GameState.DataPath, imgBKG_MasterPlan}))
        lblProceed.Image = GameState.icon_OK
        lblCancel.Image = GameState.icon_OK

        ' Places the dialog 40 pixels right of and 150 pixels below the main game window's corner,
        ' in screen coordinates.
        Location = New Point(My.Forms.frmGame.Left + 40, My.Forms.frmGame.Top + 150)
        sMPTitle = MessageText.GetMessage(MessageText.MessageCode.MasterPlanTitle)
        sMPPolitical = MessageText.GetMessage(MessageText.MessageCode.tPolitical)
        sMPResource = MessageText.GetMessage(MessageText.MessageCode.tResource)
        sMPTechnology = MessageText.GetMessage(MessageText.MessageCode.tTechnology)
        sMPFinancial = MessageText.GetMessage(MessageText.MessageCode.tFinancial)
        sMPMilitary = MessageText.GetMessage(MessageText.MessageCode.tMilitary)
        sMPAssassination = MessageText.GetMessage(MessageText.MessageCode.tAssassination)
        sMPRevolution = MessageText.GetMessage(MessageText.MessageCode.tRevolution)
        lblProceed.Text = MessageText.GetMessage(MessageText.MessageCode.[CONTINUE])
        lblCancel.Text = MessageText.GetMessage(MessageText.MessageCode.Cancel)
        ' Each slider starts at the Funding value of the row whose Name matches its category;
        ' these names must stay identical to the ones the Proceed handler updates.
        sbMPAssassination.Value = Database.ExecuteInt("SELECT Funding FROM MasterPlan WHERE Name = 'MasterPlanAssassinationFunding'", Nothing)
        sbMPRevolution.Value = Database.ExecuteInt("SELECT Funding FROM MasterPlan WHERE Name = 'MasterPlanRevolutionFunding'", Nothing)
        sbMPPolitical.Value = Database.ExecuteInt("SELECT Funding FROM MasterPlan WHERE Name = 'MasterPlanPoliticalFunding'", Nothing)
        sbMPResource.Value = Database.ExecuteInt("SELECT Funding FROM MasterPlan WHERE Name = 'MasterPlanResourceFunding'", Nothing)
        sbMPFinancial.Value = Database.ExecuteInt("SELECT Funding FROM MasterPlan WHERE Name = 'MasterPlanFinanceFunding'", Nothing)
        sbMPMilitary.Value = Database.ExecuteInt("SELECT Funding FROM MasterPlan WHERE Name = 'MasterPlanMilitaryFunding'", Nothing)
        sbMPTechnology.Value = Database.ExecuteInt("SELECT Funding FROM MasterPlan WHERE Name = 'MasterPlanTechnologyFunding'", Nothing)
        'Measure Strings to get proper centering
        Using g As Drawing.Graphics = Drawing.Graphics.FromHwnd(Handle)
            ' The form width is passed as the layout limit, so the measured width is normally no
            ' wider than the form.
            sng_TitleWidth = g.MeasureString(sMPTitle, ft, Me.Width).Width
        End Using
        ' Centering example: a 600-pixel form and a 200-pixel title give a title offset of 200 and
        ' a separator offset of 160, 40 pixels further left.
        sng_TitleOffset_Start = ((Me.Width - sng_TitleWidth) / 2) - 40
        sng_TitleOffset_Right = (Me.Width - sng_TitleWidth) / 2
        ' Shows the form and pumps pending messages so it can paint, then makes the buttons and
        ' sliders visible in one suspended layout pass.
        Show()
        Application.DoEvents()
        SuspendLayout()
        lblProceed.Visible = True
        lblCancel.Visible = True
        sbMPAssassination.Visible = True
        sbMPRevolution.Visible = True
        sbMPPolitical.Visible = True
        sbMPResource.Visible = True
        sbMPFinancial.Visible = True
        sbMPMilitary.Visible = True
        sbMPTechnology.Visible = True
        ResumeLayout()

    End Sub

    ''' <summary>
    ''' Writes nothing, so any slider moves made in the dialog are discarded.
    ''' </summary>
    Private Sub lblCancel_Click(ByVal sender As Object, ByVal e As EventArgs) Handles lblCancel.Click

        AppHelpers.StartPlayback()

        DialogResult = Windows.Forms.DialogResult.Cancel
        Close()

    End Sub

    ''' <summary>
    ''' Saves the seven slider values through seven separate ExecuteInTransaction calls, each
    ''' matched by the same Name strings Load reads, before returning OK.
    ''' </summary>
    Private Sub lblProceed_Click(ByVal sender As Object, ByVal e As EventArgs) Handles lblProceed.Click

        AppHelpers.StartPlayback()

        ' The value is an Integer turned into text by CStr, so the statement holds only a number.
        Database.ExecuteInTransaction(String.Concat("UPDATE MasterPlan SET Funding = ", CStr(sbMPAssassination.Value), " WHERE Name = 'MasterPlanAssassinationFunding'"), Nothing)
        Database.ExecuteInTransaction(String.Concat("UPDATE MasterPlan SET Funding = ", CStr(sbMPRevolution.Value), " WHERE Name = 'MasterPlanRevolutionFunding'"), Nothing)
        Database.ExecuteInTransaction(String.Concat("UPDATE MasterPlan SET Funding = ", CStr(sbMPPolitical.Value), " WHERE Name = 'MasterPlanPoliticalFunding'"), Nothing)
        Database.ExecuteInTransaction(String.Concat("UPDATE MasterPlan SET Funding = ", CStr(sbMPResource.Value), " WHERE Name = 'MasterPlanResourceFunding'"), Nothing)
        Database.ExecuteInTransaction(String.Concat("UPDATE MasterPlan SET Funding = ", CStr(sbMPFinancial.Value), " WHERE Name = 'MasterPlanFinanceFunding'"), Nothing)
        Database.ExecuteInTransaction(String.Concat("UPDATE MasterPlan SET Funding = ", CStr(sbMPMilitary.Value), " WHERE Name = 'MasterPlanMilitaryFunding'"), Nothing)
        Database.ExecuteInTransaction(String.Concat("UPDATE MasterPlan SET Funding = ", CStr(sbMPTechnology.Value), " WHERE Name = 'MasterPlanTechnologyFunding'"), Nothing)
        DialogResult = Windows.Forms.DialogResult.OK
        Close()

    End Sub

    ''' <summary>
    ''' Hovering or releasing the mouse over either button shows icon_CANCEL; the cast assumes the
    ''' sender is one of the two labels.
    ''' </summary>
    Private Sub pbcancelok_MouseEnter(ByVal sender As Object, ByVal e As EventArgs) Handles lblCancel.MouseEnter, lblCancel.MouseUp, lblProceed.MouseEnter, lblProceed.MouseUp

        CType(sender, Label).Image = GameState.icon_CANCEL

    End Sub

    ''' <summary>
    ''' Leaving a button puts back the icon_OK image that Load gave both labels.
    ''' </summary>
    Private Sub pbcancelok_MouseLeave(ByVal sender As Object, ByVal e As EventArgs) Handles lblCancel.MouseLeave, lblProceed.MouseLeave

        CType(sender, Label).Image = GameState.icon_OK

    End Sub

    ''' <summary>
    ''' Pressing a button shows the clicked icon until MouseUp or MouseLeave replaces it.
    ''' </summary>
    Private Sub pbcancelok_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles lblProceed.MouseDown, lblCancel.MouseDown

        CType(sender, Label).Image = GameState.icon_OK_click

    End Sub

    ''' <summary>
    ''' An edition code of 1 selects the US striped panel and separator; any other code selects the
    ''' USSR ones.
    ''' </summary>
    Private Sub MP_Paint(ByVal sender As Object, ByVal e As PaintEventArgs) Handles MyBase.Paint

        With e
            If AppHelpers.GetEditionCode() = 1 Then
                AppHelpers.DrawImageAt(.Graphics, GameState.nat_Striped_US, 58, 72, GameState.shadow_default)
                AppHelpers.DrawImageAt(.Graphics, GameState.nat_Separator_US, sng_TitleOffset_Start, 20, Nothing)
            Else
                AppHelpers.DrawImageAt(.Graphics, GameState.nat_Striped_USSR, 58, 72, GameState.shadow_default)
                AppHelpers.DrawImageAt(.Graphics, GameState.nat_Separator_USSR, sng_TitleOffset_Start, 20, Nothing)
            End If
            With .Graphics
                ' Drawn at the centered offset computed in Load, 20 pixels from the top, 20.0!
                ' being a Single literal.
                .DrawString(sMPTitle, ft, Brushes.White, sng_TitleOffset_Right, 20.0!)
                ' Labels share x = 108 but not code order; from the top they are Assassination 80,
                ' Revolution 112, Political 133, Resource 167, Financial 209, Military 250 and
                ' Technology 295.
                .DrawString(sMPPolitical, fd, Brushes.White, 108, 133)
                .DrawString(sMPAssassination, fd, Brushes.White, 108, 80)
                .DrawString(sMPFinancial, fd, Brushes.White, 108, 209)
                .DrawString(sMPMilitary, fd, Brushes.White, 108, 250)
                .DrawString(sMPResource, fd, Brushes.White, 108, 167)
                .DrawString(sMPTechnology, fd, Brushes.White, 108, 295)
                .DrawString(sMPRevolution, fd, Brushes.White, 108, 112)
            End With
        End With

    End Sub

    ''' <summary>
    ''' Receives the Assassination slider's ValueChanged with the slider and two integers; its body
    ''' is empty, so slider moves reach the table only when Proceed runs.
    ''' </summary>
    Private Sub Trickster_ValueChanged(ByVal sender As PlanSlider, ByVal X As Integer, ByVal Y As Integer) Handles sbMPAssassination.ValueChanged

    End Sub

End Class
