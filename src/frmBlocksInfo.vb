' Draws two ten-column bar charts, a blue one and a yellow one, with a logo in the top-left
' corner. Each bar is a player's value scaled against that player's own maximum, and the player
' names sit under each chart. Me_Load fills five record sets once and fixes every layout number.
' frmBlocksInfo_Paint then reads those record sets and layout fields on each repaint, so data
' changes made after the screen opens only show in a new instance. Escape closes the screen, F2
' switches the display mode and snaps every open form to 1024 by 768, and the symbol and close
' labels close the screen.
Imports System.Drawing.Drawing2D

Public Class frmBlocksInfo

    ''' <summary>
    ''' KeyUp on the form itself: Escape closes only this screen, and F2 resizes and restacks every
    ''' open form; any other key is ignored.
    ''' </summary>
    Private Sub Me_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyUp
        Dim curForm As Form

        Select Case e.KeyCode
            Case Keys.Escape
                Me.Close()
            Case Keys.F2
                ' The choice between restoring the display mode and test mode rests on
                ' GameState.IsFullScreen alone; nothing here changes that value.
                If GameState.IsFullScreen Then
                    DisplaySettings.RestoreDisplayMode()
                Else
                    DisplaySettings.ApplyTestMode()
                End If
                ' This form is sized and centred first, and its new Location is then copied to
                ' every form in Application.OpenForms, this one included. As a result all open
                ' forms share one size and one top-left corner; for example, a 1280 by 1024
                ' working area gives (128, 128) for all of them.
                Me.Size = New Size(1024, 768)
                Me.CenterToScreen()
                For Each curForm In Application.OpenForms
                    curForm.Size = New Size(1024, 768)
                    curForm.Location = Me.Location
                Next
        End Select
    End Sub
#Region "Declarations"
    ''' <summary>
    ''' Set once in Me_Load. It stays Nothing when the file cannot be read, and the paint handler
    ''' then skips the logo instead of failing.
    ''' </summary>
    Private imgLogo As Image

    ''' <summary>
    ''' Five record sets filled once in Me_Load and read on every paint. tbInfo06 gives the blue
    ''' chart's per-player maxima and tbInfo08 its values; tbInfo05 and tbInfo07 do the same for the
    ''' yellow chart; tbInfo10 gives the ten names drawn under both charts.
    ''' </summary>
    Private tbInfo10 As RecordSet
    Private tbInfo08 As RecordSet
    Private tbInfo07 As RecordSet
    Private tbInfo06 As RecordSet
    Private tbInfo05 As RecordSet

    ''' <summary>
    ''' Start as whole-area gradients or plain fallbacks in Me_Load. The paint handler replaces each
    ''' of them with a new brush for every bar, so the load-time brushes are only used until the
    ''' first paint.
    ''' </summary>
    Private linGrad As Brush
    Private linCapitalistGrad As Brush
    Private blnOn As Boolean = False
    ''' <summary>
    ''' Set the first time the paint handler catches an exception and never reset, so this screen
    ''' shows at most one error box in its lifetime, however many later paints fail.
    ''' </summary>
    Private blnErrorShown As Boolean = False
    ''' <summary>
    ''' Left x edge of each of the ten bar columns, index 0 to 9, matching players 1 to 10. Value
    ''' labels and names are centred on the 55 px bar that starts at each of these edges.
    ''' </summary>
    Private intPlayer() As Integer
    ''' <summary>
    ''' Top y of the two chart titles: 120 for the blue chart and 450 for the yellow one.
    ''' </summary>
    Private sngHistogramY As Single
    Private sngMaxHistogramHeight As Single
    ''' <summary>
    ''' Baselines that bars grow upward from, set in Me_Load: 340 for the blue chart and 670 for the
    ''' yellow one. The axis line is drawn 10 px below each baseline and the names 20 px below it.
    ''' </summary>
    Private sngValueHistogramY As Single
    Private sngCapitalistHistogramY As Single

    Private fntTitle As New Font("ComicSansMS", 20, FontStyle.Regular, GraphicsUnit.Point)
    Private fntPlayer As New Font("Trebuchet MS", 8, FontStyle.Regular, GraphicsUnit.Point)

    ''' <summary>
    ''' Shared scratch and layout values. sngCapitalistY (200) is the full bar height for both
    ''' charts. sngBarHeight and sngMaxValue are overwritten for every bar during paint, and
    ''' intBarWidth is the 55 px column width.
    ''' </summary>
    Private intBarWidth As Integer
    Private sngBarHeight As Single
    Private sngMaxValue As Single
    Private sngCapitalistY As Single
#End Region

#Region "Methods"
    Private Sub Me_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The whole screen is repainted from scratch on each Paint. Double buffering with painting
        ' kept in WM_PAINT draws it off-screen first, so the repaint does not flicker.
        Me.SetStyle(ControlStyles.UserPaint, True)
        Me.SetStyle(ControlStyles.OptimizedDoubleBuffer, True)
        Me.SetStyle(ControlStyles.AllPaintingInWmPaint, True)
        AppHelpers.CopyFormSettings(Me)

        ' All five record sets are read here only, before any paint can run. The paint handler
        ' uses them without a Nothing check, so a missing record set makes the first read in paint
        ' throw and end up in its catch block.
        tbInfo10 = Database.FillProcedureDataSet("10", New String() {})
        tbInfo08 = Database.FillProcedureDataSet("8", New String() {})
        tbInfo07 = Database.FillProcedureDataSet("7", New String() {})
        tbInfo06 = Database.FillProcedureDataSet("6", New String() {})
        tbInfo05 = Database.FillProcedureDataSet("5", New String() {})

        Try
            ' The logo is read from the game's data folder. On failure a dialog is shown and
            ' loading carries on, with imgLogo left as Nothing.
            imgLogo = Image.FromFile(AppHelpers.CombinePaths(New String() {GameState.DataPath, "USTHEM.GIF"}))
        Catch ex As System.Exception
            AppHelpers.ShowSmallDialog(String.Empty, MessageText.GetMessage(MessageText.MessageCode.IMAGE_ERROR).Replace("[ClassName]", "USTHEM.GIF "), "UATHEM.GIF ", False, Nothing)
        End Try

        Try
            ' These gradients run from y 200 to 400. If a gradient cannot be built, a solid brush
            ' of the end colour is used instead.
            linGrad = New LinearGradientBrush(New Point(0, 200), New Point(0, 400), Color.FromArgb(215, 44, 0), Color.Blue)
        Catch ex As System.Exception
            linGrad = Brushes.Blue
        End Try

        Try
            linCapitalistGrad = New LinearGradientBrush(New Point(0, 200), New Point(0, 400), Color.FromArgb(215, 44, 0), Color.Yellow)
        Catch ex As System.Exception
            linCapitalistGrad = Brushes.Yellow
        End Try

        ' The fonts are assigned again here, so each instance draws with fonts created during its
        ' own load.
        fntTitle = New Font("ComicSansMS", 20, FontStyle.Regular, GraphicsUnit.Point)
        fntPlayer = New Font("Trebuchet MS", 8, FontStyle.Regular, GraphicsUnit.Point)

        ' Layout numbers that the paint handler depends on; every y it uses is derived from these
        ' four.
        sngCapitalistY = 200.0F
        ' Column edges are 90 px apart. With 55 px bars that leaves a 35 px gap, and the last bar
        ' ends at 885 + 55 = 940.
        intPlayer = (New Integer() {75, 165, 255, 345, 435, 525, 615, 705, 795, 885})
        intBarWidth = 55
        sngHistogramY = 120.0F
        sngMaxHistogramHeight = 450.0F
        ' The baselines are computed from the fields above: blue is 120 + 200 + 20 = 340, so its
        ' tallest bar tops out at 140; yellow is 450 + 200 + 20 = 670, so its tallest bar tops out
        ' at 470.
        sngValueHistogramY = sngHistogramY + sngCapitalistY + 20.0F
        sngCapitalistHistogramY = sngMaxHistogramHeight + sngCapitalistY + 20.0F
    End Sub
#End Region

#Region "Actions"
    ''' <summary>
    ''' Runs on a click on lblCapitalistSymbol and hands the click on to lblCapitalistSymbol_Click of
    ''' the blocs screen, the frmBlocksInfo default instance; the next handler is the mirror image for
    ''' lblCommunistSymbol. Both pass Nothing for sender and e, so the called handlers must not read
    ''' them. When this screen is that default instance (as the game screen opens it), the click is
    ''' already being handled here and is not handed on again, so the symbol plays its sound and
    ''' closes the screen.
    ''' </summary>
    Public Sub lblCapitalistSymbol_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblCapitalistSymbol.Click
        AppHelpers.StartPlayback()
        ' Reading My.Forms.frmBlocksInfo creates the default instance when none exists yet. From a
        ' separately created screen, this call can therefore build that instance just to run its
        ' handler.
        If My.Forms.frmBlocksInfo IsNot Me Then My.Forms.frmBlocksInfo.lblCapitalistSymbol_Click(Nothing, Nothing)
        Me.Close()
    End Sub
    Public Sub lblCommunistSymbol_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblCommunistSymbol.Click
        AppHelpers.StartPlayback()
        If My.Forms.frmBlocksInfo IsNot Me Then My.Forms.frmBlocksInfo.lblCommunistSymbol_Click(Nothing, Nothing)
        Me.Close()
    End Sub

    Private Sub lblClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblClose.Click
        AppHelpers.StartPlayback()
        ' Closes the frmBlocksInfo default instance as well as this screen.
        My.Forms.frmBlocksInfo.Close()
        Me.Close()
    End Sub

    ''' <summary>
    ''' Draws the logo first, then the blue chart and then the yellow chart. The blue chart shows
    ''' values from tbInfo08 scaled to maxima from tbInfo06. The yellow chart shows values from
    ''' tbInfo07 scaled to maxima from tbInfo05. Each chart ends with an axis line and the player
    ''' names from tbInfo10. Everything is redrawn on every paint, and the brushes are rebuilt for
    ''' each bar. The first exception stops all remaining drawing and shows a message box from
    ''' inside the paint handler, on the first failing paint only.
    ''' </summary>
    Private Sub frmBlocksInfo_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
        ' strText and sngX are reused for every label and name below. Each one is measured and
        ' positioned right before it is drawn.
        Dim strText As String = String.Empty
        Dim sngX As Single = 0.0F
        Try
            ' All drawing goes through the Graphics object of this paint event. Coordinates are
            ' fixed pixels from Me_Load and do not depend on the form's client size.
            With e.Graphics
                ' If the load in Me_Load failed, imgLogo is still Nothing and only the logo is
                ' left out.
                If imgLogo IsNot Nothing Then .DrawImage(imgLogo, New Rectangle(0, 0, imgLogo.Width, imgLogo.Height), 0, 0, imgLogo.Width, imgLogo.Height, GraphicsUnit.Pixel)

                ' The blue title is drawn at the first column's left edge, at y 120, above the
                ' tallest possible bar top of 140.
                .DrawString(MessageText.GetMessage(MessageText.MessageCode.FRM_BLOCKS_INFO_VALUES), fntTitle, Brushes.Blue, intPlayer(0), sngHistogramY)
                ' Each player's bar follows the same steps: read the maximum and the value, scale,
                ' clamp to 1..200, then draw the label, gradient fill and outline. Only the column
                ' index and the field names change.
                sngMaxValue = CSng(tbInfo06.GetValue("MAX_PLAYER01", 0, 0, 0.0))
                sngBarHeight = CSng(tbInfo08.GetValue("VAL_PLAYER01", 0, 0, 0.0))

                ' Scales the value so that the per-player maximum fills sngCapitalistY (200)
                ' pixels. For example, a value of 3,000 with a maximum of 12,000 gives 3000 * 200
                ' / 12000 = 50 px. Single division never throws. A zero maximum gives Infinity for
                ' a positive value, which the upper clamp turns into 200. A value of 0 over a
                ' maximum of 0 gives NaN, which the lower clamp treats as zero.
                sngBarHeight = sngBarHeight * sngCapitalistY / sngMaxValue

                ' Zero, negative and NaN results become a 1 px stub, so every player keeps a visible
                ' bar and a label just above the baseline.
                If Single.IsNaN(sngBarHeight) OrElse sngBarHeight < 1 Then
                    sngBarHeight = 1
                End If

                ' Values above the player's maximum are capped at full height. For example, 15,000
                ' over a maximum of 12,000 gives 250 px, which is drawn as 200.
                If sngBarHeight > sngCapitalistY Then
                    sngBarHeight = sngCapitalistY
                End If

                ' The label shows the raw value, not the clamped height. "n0" groups digits with
                ' no decimals in the current culture, so 3000.4 shows as "3,000 $" under en-US
                ' settings.
                strText = tbInfo08.GetValue("VAL_PLAYER01", 0, 0, 0.0).ToString("n0") & " $"

                sngX = .MeasureString(strText, fntPlayer).Width
                ' Centres the label on the bar. For example, a 75 px wide label over column 0
                ' gives 75 - (75 - 55) / 2 = 65, so it spans 65 to 140 around the bar's centre at
                ' 102.5; a label narrower than the bar moves right of the edge.
                sngX = intPlayer(0) - (sngX - intBarWidth) / 2
                ' The label sits 20 px above the bar top. For example, a 50 px bar has its top at
                ' 340 - 50 = 290, so its label is drawn at y 270.
                .DrawString(strText, fntPlayer, Brushes.White, sngX, sngValueHistogramY - sngBarHeight - 20.0F)
                ' The gradient is laid out from the baseline downward over one bar height. Because
                ' a LinearGradientBrush tiles by default, the bar above the baseline repeats that
                ' span. The 1 px minimum keeps the brush's two points apart, which the brush
                ' needs.
                linGrad = New LinearGradientBrush(New PointF(0.0F, sngValueHistogramY), New PointF(0.0F, sngValueHistogramY + sngBarHeight), Color.FromArgb(215, 44, 0), Color.Blue)
                ' The rectangle's top is the baseline minus the height and its bottom is the
                ' baseline, so all bars in a chart line up at the bottom. The outline is drawn
                ' over the fill in the chart colour.
                .FillRectangle(linGrad, intPlayer(0), sngValueHistogramY - sngBarHeight, intBarWidth, sngBarHeight)
                .DrawRectangle(Pens.Blue, intPlayer(0), sngValueHistogramY - sngBarHeight, intBarWidth, sngBarHeight)

                sngMaxValue = CSng(tbInfo06.GetValue("MAX_PLAYER02", 0, 0, 0.0))
                sngBarHeight = CSng(tbInfo08.GetValue("VAL_PLAYER02", 0, 0, 0.0))
                ' For player 2 only, the scaled result is made positive before clamping. A value
                ' of -3,000 over a maximum of 12,000 then gives a 50 px bar instead of the 1 px
                ' stub, and a negative Infinity turns into the 200 px cap.
                sngBarHeight = Math.Abs(sngBarHeight * sngCapitalistY / sngMaxValue)
                If Single.IsNaN(sngBarHeight) OrElse sngBarHeight < 1 Then
                    sngBarHeight = 1
                End If
                If sngBarHeight > sngCapitalistY Then
                    sngBarHeight = sngCapitalistY
                End If
                strText = tbInfo08.GetValue("VAL_PLAYER02", 0, 0, 0.0).ToString("n0") & " $"
                sngX = .MeasureString(strText, fntPlayer).Width
                sngX = intPlayer(1) - (sngX - intBarWidth) / 2
                .DrawString(strText, fntPlayer, Brushes.White, sngX, sngValueHistogramY - sngBarHeight - 20.0F)
                linGrad = New LinearGradientBrush(New PointF(0.0F, sngValueHistogramY), New PointF(0.0F, sngValueHistogramY + sngBarHeight), Color.FromArgb(215, 44, 0), Color.Blue)
                .FillRectangle(linGrad, intPlayer(1), sngValueHistogramY - sngBarHeight, intBarWidth, sngBarHeight)
                .DrawRectangle(Pens.Blue, intPlayer(1), sngValueHistogramY - sngBarHeight, intBarWidth, sngBarHeight)

                sngMaxValue = CSng(tbInfo06.GetValue("MAX_PLAYER03", 0, 0, 0.0))
                sngBarHeight = CSng(tbInfo08.GetValue("VAL_PLAYER03", 0, 0, 0.0))
                sngBarHeight = sngBarHeight * sngCapitalistY / sngMaxValue
                If Single.IsNaN(sngBarHeight) OrElse sngBarHeight < 1 Then
                    sngBarHeight = 1
                End If
                If sngBarHeight > sngCapitalistY Then
                    sngBarHeight = sngCapitalistY
                End If
                ' Players 3 to 10 use this custom pattern instead of "n0 $". The asterisks are not
                ' format characters in .NET, so they are printed as-is before the grouped number,
                ' with no dollar sign: for example, 3000 shows as "**3,000".
                strText = tbInfo08.GetValue("VAL_PLAYER03", 0, 0, 0.0).ToString("**#,##0")
                sngX = .MeasureString(strText, fntPlayer).Width
                sngX = intPlayer(2) - (sngX - intBarWidth) / 2
                .DrawString(strText, fntPlayer, Brushes.White, sngX, sngValueHistogramY - sngBarHeight - 20.0F)
                linGrad = New LinearGradientBrush(New PointF(0.0F, sngValueHistogramY), New PointF(0.0F, sngValueHistogramY + sngBarHeight), Color.FromArgb(215, 44, 0), Color.Blue)
                .FillRectangle(linGrad, intPlayer(2), sngValueHistogramY - sngBarHeight, intBarWidth, sngBarHeight)
                .DrawRectangle(Pens.Blue, intPlayer(2), sngValueHistogramY - sngBarHeight, intBarWidth, sngBarHeight)

                sngMaxValue = CSng(tbInfo06.GetValue("MAX_PLAYER04", 0, 0, 0.0))
                sngBarHeight = CSng(tbInfo08.GetValue("VAL_PLAYER04", 0, 0, 0.0))
                sngBarHeight = sngBarHeight * sngCapitalistY / sngMaxValue
                If Single.IsNaN(sngBarHeight) OrElse sngBarHeight < 1 Then
                    sngBarHeight = 1
                End If
                If sngBarHeight > sngCapitalistY Then
                    sngBarHeight = sngCapitalistY
                End If
                strText = tbInfo08.GetValue("VAL_PLAYER04", 0, 0, 0.0).ToString("**#,##0")
                sngX = .MeasureString(strText, fntPlayer).Width
                sngX = intPlayer(3) - (sngX - intBarWidth) / 2
                .DrawString(strText, fntPlayer, Brushes.White, sngX, sngValueHistogramY - sngBarHeight - 20.0F)
                linGrad = New LinearGradientBrush(New PointF(0.0F, sngValueHistogramY), New PointF(0.0F, sngValueHistogramY + sngBarHeight), Color.FromArgb(215, 44, 0), Color.Blue)
                .FillRectangle(linGrad, intPlayer(3), sngValueHistogramY - sngBarHeight, intBarWidth, sngBarHeight)
                .DrawRectangle(Pens.Blue, intPlayer(3), sngValueHistogramY - sngBarHeight, intBarWidth, sngBarHeight)

                sngMaxValue = CSng(tbInfo06.GetValue("MAX_PLAYER05", 0, 0, 0.0))
                sngBarHeight = CSng(tbInfo08.GetValue("VAL_PLAYER05", 0, 0, 0.0))
                sngBarHeight = sngBarHeight * sngCapitalistY / sngMaxValue
                If Single.IsNaN(sngBarHeight) OrElse sngBarHeight < 1 Then
                    sngBarHeight = 1
                End If
                If sngBarHeight > sngCapitalistY Then
                    sngBarHeight = sngCapitalistY
                End If
                strText = tbInfo08.GetValue("VAL_PLAYER05", 0, 0, 0.0).ToString("**#,##0")
                sngX = .MeasureString(strText, fntPlayer).Width
                sngX = intPlayer(4) - (sngX - intBarWidth) / 2
                .DrawString(strText, fntPlayer, Brushes.White, sngX, sngValueHistogramY - sngBarHeight - 20.0F)
                linGrad = New LinearGradientBrush(New PointF(0.0F, sngValueHistogramY), New PointF(0.0F, sngValueHistogramY + sngBarHeight), Color.FromArgb(215, 44, 0), Color.Blue)
                .FillRectangle(linGrad, intPlayer(4), sngValueHistogramY - sngBarHeight, intBarWidth, sngBarHeight)
                .DrawRectangle(Pens.Blue, intPlayer(4), sngValueHistogramY - sngBarHeight, intBarWidth, sngBarHeight)

                sngMaxValue = CSng(tbInfo06.GetValue("MAX_PLAYER06", 0, 0, 0.0))
                sngBarHeight = CSng(tbInfo08.GetValue("VAL_PLAYER06", 0, 0, 0.0))
                sngBarHeight = sngBarHeight * sngCapitalistY / sngMaxValue
                If Single.IsNaN(sngBarHeight) OrElse sngBarHeight < 1 Then
                    sngBarHeight = 1
                End If
                If sngBarHeight > sngCapitalistY Then
                    sngBarHeight = sngCapitalistY
                End If
                strText = tbInfo08.GetValue("VAL_PLAYER06", 0, 0, 0.0).ToString("**#,##0")
                sngX = .MeasureString(strText, fntPlayer).Width
                sngX = intPlayer(5) - (sngX - intBarWidth) / 2
                .DrawString(strText, fntPlayer, Brushes.White, sngX, sngValueHistogramY - sngBarHeight - 20.0F)
                linGrad = New LinearGradientBrush(New PointF(0.0F, sngValueHistogramY), New PointF(0.0F, sngValueHistogramY + sngBarHeight), Color.FromArgb(215, 44, 0), Color.Blue)
                .FillRectangle(linGrad, intPlayer(5), sngValueHistogramY - sngBarHeight, intBarWidth, sngBarHeight)
                .DrawRectangle(Pens.Blue, intPlayer(5), sngValueHistogramY - sngBarHeight, intBarWidth, sngBarHeight)

                sngMaxValue = CSng(tbInfo06.GetValue("MAX_PLAYER07", 0, 0, 0.0))
                sngBarHeight = CSng(tbInfo08.GetValue("VAL_PLAYER07", 0, 0, 0.0))
                sngBarHeight = sngBarHeight * sngCapitalistY / sngMaxValue
                If Single.IsNaN(sngBarHeight) OrElse sngBarHeight < 1 Then
                    sngBarHeight = 1
                End If
                If sngBarHeight > sngCapitalistY Then
                    sngBarHeight = sngCapitalistY
                End If
                strText = tbInfo08.GetValue("VAL_PLAYER07", 0, 0, 0.0).ToString("**#,##0")
                sngX = .MeasureString(strText, fntPlayer).Width
                sngX = intPlayer(6) - (sngX - intBarWidth) / 2
                .DrawString(strText, fntPlayer, Brushes.White, sngX, sngValueHistogramY - sngBarHeight - 20.0F)
                linGrad = New LinearGradientBrush(New PointF(0.0F, sngValueHistogramY), New PointF(0.0F, sngValueHistogramY + sngBarHeight), Color.FromArgb(215, 44, 0), Color.Blue)
                .FillRectangle(linGrad, intPlayer(6), sngValueHistogramY - sngBarHeight, intBarWidth, sngBarHeight)
                .DrawRectangle(Pens.Blue, intPlayer(6), sngValueHistogramY - sngBarHeight, intBarWidth, sngBarHeight)

                sngMaxValue = CSng(tbInfo06.GetValue("MAX_PLAYER08", 0, 0, 0.0))
                sngBarHeight = CSng(tbInfo08.GetValue("VAL_PLAYER08", 0, 0, 0.0))
                sngBarHeight = sngBarHeight * sngCapitalistY / sngMaxValue
                If Single.IsNaN(sngBarHeight) OrElse sngBarHeight < 1 Then
                    sngBarHeight = 1
                End If
                If sngBarHeight > sngCapitalistY Then
                    sngBarHeight = sngCapitalistY
                End If
                strText = tbInfo08.GetValue("VAL_PLAYER08", 0, 0, 0.0).ToString("**#,##0")
                sngX = .MeasureString(strText, fntPlayer).Width
                sngX = intPlayer(7) - (sngX - intBarWidth) / 2
                .DrawString(strText, fntPlayer, Brushes.White, sngX, sngValueHistogramY - sngBarHeight - 20.0F)
                linGrad = New LinearGradientBrush(New PointF(0.0F, sngValueHistogramY), New PointF(0.0F, sngValueHistogramY + sngBarHeight), Color.FromArgb(215, 44, 0), Color.Blue)
                .FillRectangle(linGrad, intPlayer(7), sngValueHistogramY - sngBarHeight, intBarWidth, sngBarHeight)
                .DrawRectangle(Pens.Blue, intPlayer(7), sngValueHistogramY - sngBarHeight, intBarWidth, sngBarHeight)

                sngMaxValue = CSng(tbInfo06.GetValue("MAX_PLAYER09", 0, 0, 0.0))
                sngBarHeight = CSng(tbInfo08.GetValue("VAL_PLAYER09", 0, 0, 0.0))
                sngBarHeight = sngBarHeight * sngCapitalistY / sngMaxValue
                If Single.IsNaN(sngBarHeight) OrElse sngBarHeight < 1 Then
                    sngBarHeight = 1
                End If
                If sngBarHeight > sngCapitalistY Then
                    sngBarHeight = sngCapitalistY
                End If
                strText = tbInfo08.GetValue("VAL_PLAYER09", 0, 0, 0.0).ToString("**#,##0")
                sngX = .MeasureString(strText, fntPlayer).Width
                sngX = intPlayer(8) - (sngX - intBarWidth) / 2
                .DrawString(strText, fntPlayer, Brushes.White, sngX, sngValueHistogramY - sngBarHeight - 20.0F)
                linGrad = New LinearGradientBrush(New PointF(0.0F, sngValueHistogramY), New PointF(0.0F, sngValueHistogramY + sngBarHeight), Color.FromArgb(215, 44, 0), Color.Blue)
                .FillRectangle(linGrad, intPlayer(8), sngValueHistogramY - sngBarHeight, intBarWidth, sngBarHeight)
                .DrawRectangle(Pens.Blue, intPlayer(8), sngValueHistogramY - sngBarHeight, intBarWidth, sngBarHeight)

                sngMaxValue = CSng(tbInfo06.GetValue("MAX_PLAYER10", 0, 0, 0.0))
                sngBarHeight = CSng(tbInfo08.GetValue("VAL_PLAYER10", 0, 0, 0.0))
                sngBarHeight = sngBarHeight * sngCapitalistY / sngMaxValue
                If Single.IsNaN(sngBarHeight) OrElse sngBarHeight < 1 Then
                    sngBarHeight = 1
                End If
                If sngBarHeight > sngCapitalistY Then
                    sngBarHeight = sngCapitalistY
                End If
                strText = tbInfo08.GetValue("VAL_PLAYER10", 0, 0, 0.0).ToString("**#,##0")
                sngX = .MeasureString(strText, fntPlayer).Width
                sngX = intPlayer(9) - (sngX - intBarWidth) / 2
                .DrawString(strText, fntPlayer, Brushes.White, sngX, sngValueHistogramY - sngBarHeight - 20.0F)
                linGrad = New LinearGradientBrush(New PointF(0.0F, sngValueHistogramY), New PointF(0.0F, sngValueHistogramY + sngBarHeight), Color.FromArgb(215, 44, 0), Color.Blue)
                .FillRectangle(linGrad, intPlayer(9), sngValueHistogramY - sngBarHeight, intBarWidth, sngBarHeight)
                .DrawRectangle(Pens.Blue, intPlayer(9), sngValueHistogramY - sngBarHeight, intBarWidth, sngBarHeight)

                ' The axis line runs from the first bar's left edge to the last bar's right edge
                ' (75 to 940), 10 px under the blue baseline, at y 350.
                .DrawLine(Pens.White, intPlayer(0), sngValueHistogramY + 10.0F, intPlayer(9) + intBarWidth, sngValueHistogramY + 10.0F)
                For intI As Integer = 0 To 9
                    ' Names are read by 1-based position (intI + 1), while columns are indexed
                    ' from 0. Each name is centred under its bar the same way as the value labels
                    ' and drawn at y 360.
                    strText = tbInfo10.GetInfo("PLAYER", intI + 1, 0, String.Empty)
                    sngX = .MeasureString(strText, fntPlayer).Width
                    sngX = intPlayer(intI) - (sngX - intBarWidth) / 2
                    .DrawString(strText, fntPlayer, Brushes.White, sngX, sngValueHistogramY + 20.0F)
                Next


                ' The yellow title reuses sngMaxHistogramHeight as its y, 450, which is 20 px
                ' above the tallest yellow bar top of 470.
                .DrawString(MessageText.GetMessage(MessageText.MessageCode.FRM_BLOCKS_INFO_CAPITALIST_VALUES), fntTitle, Brushes.Yellow, intPlayer(0), sngMaxHistogramHeight)
                sngMaxValue = CSng(tbInfo05.GetValue("MAX_PLAYER01", 0, 0, 0.0))
                sngBarHeight = CSng(tbInfo07.GetValue("VAL_PLAYER01", 0, 0, 0.0))

                ' Same scaling and clamps as the blue chart, but with maxima from tbInfo05 and
                ' values from tbInfo07. For example, 1,500 over 6,000 gives 1500 * 200 / 6000 = 50
                ' px.
                sngBarHeight = sngBarHeight * sngCapitalistY / sngMaxValue

                If Single.IsNaN(sngBarHeight) OrElse sngBarHeight < 1 Then
                    sngBarHeight = 1
                End If

                If sngBarHeight > sngCapitalistY Then
                    sngBarHeight = sngCapitalistY
                End If

                ' As in the blue chart, only the first two players' labels use "n0" with a
                ' trailing " $".
                strText = tbInfo07.GetValue("VAL_PLAYER01", 0, 0, 0.0).ToString("n0") & " $"
                sngX = .MeasureString(strText, fntPlayer).Width
                sngX = intPlayer(0) - (sngX - intBarWidth) / 2
                ' Yellow labels are also placed 20 px above the bar top. For example, a 50 px bar
                ' with its top at 670 - 50 = 620 has its label at y 600.
                .DrawString(strText, fntPlayer, Brushes.White, sngX, sngCapitalistHistogramY - sngBarHeight - 20.0F)
                ' Same downward-laid, tiled gradient as the blue bars, but ending in yellow and
                ' anchored to the yellow baseline at 670.
                linCapitalistGrad = New LinearGradientBrush(New PointF(0.0F, sngCapitalistHistogramY), New PointF(0.0F, sngCapitalistHistogramY + sngBarHeight), Color.FromArgb(215, 44, 0), Color.Yellow)
                .FillRectangle(linCapitalistGrad, intPlayer(0), sngCapitalistHistogramY - sngBarHeight, intBarWidth, sngBarHeight)
                .DrawRectangle(Pens.Yellow, intPlayer(0), sngCapitalistHistogramY - sngBarHeight, intBarWidth, sngBarHeight)

                sngMaxValue = CSng(tbInfo05.GetValue("MAX_PLAYER02", 0, 0, 0.0))
                sngBarHeight = CSng(tbInfo07.GetValue("VAL_PLAYER02", 0, 0, 0.0))
                ' As in the blue chart, only player 2's scaled result is made positive before the
                ' clamps.
                sngBarHeight = Math.Abs(sngBarHeight * sngCapitalistY / sngMaxValue)
                If Single.IsNaN(sngBarHeight) OrElse sngBarHeight < 1 Then
                    sngBarHeight = 1
                End If
                If sngBarHeight > sngCapitalistY Then
                    sngBarHeight = sngCapitalistY
                End If
                strText = tbInfo07.GetValue("VAL_PLAYER02", 0, 0, 0.0).ToString("n0") & " $"
                sngX = .MeasureString(strText, fntPlayer).Width
                sngX = intPlayer(1) - (sngX - intBarWidth) / 2
                .DrawString(strText, fntPlayer, Brushes.White, sngX, sngCapitalistHistogramY - sngBarHeight - 20.0F)
                linCapitalistGrad = New LinearGradientBrush(New PointF(0.0F, sngCapitalistHistogramY), New PointF(0.0F, sngCapitalistHistogramY + sngBarHeight), Color.FromArgb(215, 44, 0), Color.Yellow)
                .FillRectangle(linCapitalistGrad, intPlayer(1), sngCapitalistHistogramY - sngBarHeight, intBarWidth, sngBarHeight)
                .DrawRectangle(Pens.Yellow, intPlayer(1), sngCapitalistHistogramY - sngBarHeight, intBarWidth, sngBarHeight)

                sngMaxValue = CSng(tbInfo05.GetValue("MAX_PLAYER03", 0, 0, 0.0))
                sngBarHeight = CSng(tbInfo07.GetValue("VAL_PLAYER03", 0, 0, 0.0))
                sngBarHeight = sngBarHeight * sngCapitalistY / sngMaxValue
                If Single.IsNaN(sngBarHeight) OrElse sngBarHeight < 1 Then
                    sngBarHeight = 1
                End If
                If sngBarHeight > sngCapitalistY Then
                    sngBarHeight = sngCapitalistY
                End If
                ' Players 3 to 10 of the yellow chart use the same asterisk-prefixed pattern
                ' without a dollar sign.
                strText = tbInfo07.GetValue("VAL_PLAYER03", 0, 0, 0.0).ToString("**#,##0")
                sngX = .MeasureString(strText, fntPlayer).Width
                sngX = intPlayer(2) - (sngX - intBarWidth) / 2
                .DrawString(strText, fntPlayer, Brushes.White, sngX, sngCapitalistHistogramY - sngBarHeight - 20.0F)
                linCapitalistGrad = New LinearGradientBrush(New PointF(0.0F, sngCapitalistHistogramY), New PointF(0.0F, sngCapitalistHistogramY + sngBarHeight), Color.FromArgb(215, 44, 0), Color.Yellow)
                .FillRectangle(linCapitalistGrad, intPlayer(2), sngCapitalistHistogramY - sngBarHeight, intBarWidth, sngBarHeight)
                .DrawRectangle(Pens.Yellow, intPlayer(2), sngCapitalistHistogramY - sngBarHeight, intBarWidth, sngBarHeight)

                sngMaxValue = CSng(tbInfo05.GetValue("MAX_PLAYER04", 0, 0, 0.0))
                sngBarHeight = CSng(tbInfo07.GetValue("VAL_PLAYER04", 0, 0, 0.0))
                sngBarHeight = sngBarHeight * sngCapitalistY / sngMaxValue
                If Single.IsNaN(sngBarHeight) OrElse sngBarHeight < 1 Then
                    sngBarHeight = 1
                End If
                If sngBarHeight > sngCapitalistY Then
                    sngBarHeight = sngCapitalistY
                End If
                strText = tbInfo07.GetValue("VAL_PLAYER04", 0, 0, 0.0).ToString("**#,##0")
                sngX = .MeasureString(strText, fntPlayer).Width
                sngX = intPlayer(3) - (sngX - intBarWidth) / 2
                .DrawString(strText, fntPlayer, Brushes.White, sngX, sngCapitalistHistogramY - sngBarHeight - 20.0F)
                linCapitalistGrad = New LinearGradientBrush(New PointF(0.0F, sngCapitalistHistogramY), New PointF(0.0F, sngCapitalistHistogramY + sngBarHeight), Color.FromArgb(215, 44, 0), Color.Yellow)
                .FillRectangle(linCapitalistGrad, intPlayer(3), sngCapitalistHistogramY - sngBarHeight, intBarWidth, sngBarHeight)
                .DrawRectangle(Pens.Yellow, intPlayer(3), sngCapitalistHistogramY - sngBarHeight, intBarWidth, sngBarHeight)

                sngMaxValue = CSng(tbInfo05.GetValue("MAX_PLAYER05", 0, 0, 0.0))
                sngBarHeight = CSng(tbInfo07.GetValue("VAL_PLAYER05", 0, 0, 0.0))
                sngBarHeight = sngBarHeight * sngCapitalistY / sngMaxValue
                If Single.IsNaN(sngBarHeight) OrElse sngBarHeight < 1 Then
                    sngBarHeight = 1
                End If
                If sngBarHeight > sngCapitalistY Then
                    sngBarHeight = sngCapitalistY
                End If
                strText = tbInfo07.GetValue("VAL_PLAYER05", 0, 0, 0.0).ToString("**#,##0")
                sngX = .MeasureString(strText, fntPlayer).Width
                sngX = intPlayer(4) - (sngX - intBarWidth) / 2
                .DrawString(strText, fntPlayer, Brushes.White, sngX, sngCapitalistHistogramY - sngBarHeight - 20.0F)
                linCapitalistGrad = New LinearGradientBrush(New PointF(0.0F, sngCapitalistHistogramY), New PointF(0.0F, sngCapitalistHistogramY + sngBarHeight), Color.FromArgb(215, 44, 0), Color.Yellow)
                .FillRectangle(linCapitalistGrad, intPlayer(4), sngCapitalistHistogramY - sngBarHeight, intBarWidth, sngBarHeight)
                .DrawRectangle(Pens.Yellow, intPlayer(4), sngCapitalistHistogramY - sngBarHeight, intBarWidth, sngBarHeight)

                sngMaxValue = CSng(tbInfo05.GetValue("MAX_PLAYER06", 0, 0, 0.0))
                sngBarHeight = CSng(tbInfo07.GetValue("VAL_PLAYER06", 0, 0, 0.0))
                sngBarHeight = sngBarHeight * sngCapitalistY / sngMaxValue
                If Single.IsNaN(sngBarHeight) OrElse sngBarHeight < 1 Then
                    sngBarHeight = 1
                End If
                If sngBarHeight > sngCapitalistY Then
                    sngBarHeight = sngCapitalistY
                End If
                strText = tbInfo07.GetValue("VAL_PLAYER06", 0, 0, 0.0).ToString("**#,##0")
                sngX = .MeasureString(strText, fntPlayer).Width
                sngX = intPlayer(5) - (sngX - intBarWidth) / 2
                .DrawString(strText, fntPlayer, Brushes.White, sngX, sngCapitalistHistogramY - sngBarHeight - 20.0F)
                linCapitalistGrad = New LinearGradientBrush(New PointF(0.0F, sngCapitalistHistogramY), New PointF(0.0F, sngCapitalistHistogramY + sngBarHeight), Color.FromArgb(215, 44, 0), Color.Yellow)
                .FillRectangle(linCapitalistGrad, intPlayer(5), sngCapitalistHistogramY - sngBarHeight, intBarWidth, sngBarHeight)
                .DrawRectangle(Pens.Yellow, intPlayer(5), sngCapitalistHistogramY - sngBarHeight, intBarWidth, sngBarHeight)

                sngMaxValue = CSng(tbInfo05.GetValue("MAX_PLAYER07", 0, 0, 0.0))
                sngBarHeight = CSng(tbInfo07.GetValue("VAL_PLAYER07", 0, 0, 0.0))
                sngBarHeight = sngBarHeight * sngCapitalistY / sngMaxValue
                If Single.IsNaN(sngBarHeight) OrElse sngBarHeight < 1 Then
                    sngBarHeight = 1
                End If
                If sngBarHeight > sngCapitalistY Then
                    sngBarHeight = sngCapitalistY
                End If
                strText = tbInfo07.GetValue("VAL_PLAYER07", 0, 0, 0.0).ToString("**#,##0")
                sngX = .MeasureString(strText, fntPlayer).Width
                sngX = intPlayer(6) - (sngX - intBarWidth) / 2
                .DrawString(strText, fntPlayer, Brushes.White, sngX, sngCapitalistHistogramY - sngBarHeight - 20.0F)
                linCapitalistGrad = New LinearGradientBrush(New PointF(0.0F, sngCapitalistHistogramY), New PointF(0.0F, sngCapitalistHistogramY + sngBarHeight), Color.FromArgb(215, 44, 0), Color.Yellow)
                .FillRectangle(linCapitalistGrad, intPlayer(6), sngCapitalistHistogramY - sngBarHeight, intBarWidth, sngBarHeight)
                .DrawRectangle(Pens.Yellow, intPlayer(6), sngCapitalistHistogramY - sngBarHeight, intBarWidth, sngBarHeight)

                sngMaxValue = CSng(tbInfo05.GetValue("MAX_PLAYER08", 0, 0, 0.0))
                sngBarHeight = CSng(tbInfo07.GetValue("VAL_PLAYER08", 0, 0, 0.0))
                sngBarHeight = sngBarHeight * sngCapitalistY / sngMaxValue
                If Single.IsNaN(sngBarHeight) OrElse sngBarHeight < 1 Then
                    sngBarHeight = 1
                End If
                If sngBarHeight > sngCapitalistY Then
                    sngBarHeight = sngCapitalistY
                End If
                strText = tbInfo07.GetValue("VAL_PLAYER08", 0, 0, 0.0).ToString("**#,##0")
                sngX = .MeasureString(strText, fntPlayer).Width
                sngX = intPlayer(7) - (sngX - intBarWidth) / 2
                .DrawString(strText, fntPlayer, Brushes.White, sngX, sngCapitalistHistogramY - sngBarHeight - 20.0F)
                linCapitalistGrad = New LinearGradientBrush(New PointF(0.0F, sngCapitalistHistogramY), New PointF(0.0F, sngCapitalistHistogramY + sngBarHeight), Color.FromArgb(215, 44, 0), Color.Yellow)
                .FillRectangle(linCapitalistGrad, intPlayer(7), sngCapitalistHistogramY - sngBarHeight, intBarWidth, sngBarHeight)
                .DrawRectangle(Pens.Yellow, intPlayer(7), sngCapitalistHistogramY - sngBarHeight, intBarWidth, sngBarHeight)

                sngMaxValue = CSng(tbInfo05.GetValue("MAX_PLAYER09", 0, 0, 0.0))
                sngBarHeight = CSng(tbInfo07.GetValue("VAL_PLAYER09", 0, 0, 0.0))
                sngBarHeight = sngBarHeight * sngCapitalistY / sngMaxValue
                If Single.IsNaN(sngBarHeight) OrElse sngBarHeight < 1 Then
                    sngBarHeight = 1
                End If
                If sngBarHeight > sngCapitalistY Then
                    sngBarHeight = sngCapitalistY
                End If
                strText = tbInfo07.GetValue("VAL_PLAYER09", 0, 0, 0.0).ToString("**#,##0")
                sngX = .MeasureString(strText, fntPlayer).Width
                sngX = intPlayer(8) - (sngX - intBarWidth) / 2
                .DrawString(strText, fntPlayer, Brushes.White, sngX, sngCapitalistHistogramY - sngBarHeight - 20.0F)
                linCapitalistGrad = New LinearGradientBrush(New PointF(0.0F, sngCapitalistHistogramY), New PointF(0.0F, sngCapitalistHistogramY + sngBarHeight), Color.FromArgb(215, 44, 0), Color.Yellow)
                .FillRectangle(linCapitalistGrad, intPlayer(8), sngCapitalistHistogramY - sngBarHeight, intBarWidth, sngBarHeight)
                .DrawRectangle(Pens.Yellow, intPlayer(8), sngCapitalistHistogramY - sngBarHeight, intBarWidth, sngBarHeight)

                sngMaxValue = CSng(tbInfo05.GetValue("MAX_PLAYER10", 0, 0, 0.0))
                sngBarHeight = CSng(tbInfo07.GetValue("VAL_PLAYER10", 0, 0, 0.0))
                sngBarHeight = sngBarHeight * sngCapitalistY / sngMaxValue
                If Single.IsNaN(sngBarHeight) OrElse sngBarHeight < 1 Then
                    sngBarHeight = 1
                End If
                If sngBarHeight > sngCapitalistY Then
                    sngBarHeight = sngCapitalistY
                End If
                strText = tbInfo07.GetValue("VAL_PLAYER10", 0, 0, 0.0).ToString("**#,##0")
                sngX = .MeasureString(strText, fntPlayer).Width
                sngX = intPlayer(9) - (sngX - intBarWidth) / 2
                .DrawString(strText, fntPlayer, Brushes.White, sngX, sngCapitalistHistogramY - sngBarHeight - 20.0F)
                linCapitalistGrad = New LinearGradientBrush(New PointF(0.0F, sngCapitalistHistogramY), New PointF(0.0F, sngCapitalistHistogramY + sngBarHeight), Color.FromArgb(215, 44, 0), Color.Yellow)
                .FillRectangle(linCapitalistGrad, intPlayer(9), sngCapitalistHistogramY - sngBarHeight, intBarWidth, sngBarHeight)
                .DrawRectangle(Pens.Yellow, intPlayer(9), sngCapitalistHistogramY - sngBarHeight, intBarWidth, sngBarHeight)

                ' The yellow axis is drawn at 670 + 10 = 680 and spans the same 75 to 940 range as
                ' the blue axis.
                .DrawLine(Pens.White, intPlayer(0), sngCapitalistHistogramY + 10.0F, intPlayer(9) + intBarWidth, sngCapitalistHistogramY + 10.0F)
                For intI As Integer = 0 To 9
                    ' The same ten names from tbInfo10 are drawn again under the yellow chart at
                    ' 670 + 20 = 690, inside the 768 px form height that F2 sets.
                    strText = tbInfo10.GetInfo("PLAYER", intI + 1, 0, String.Empty)
                    sngX = .MeasureString(strText, fntPlayer).Width
                    sngX = intPlayer(intI) - (sngX - intBarWidth) / 2
                    .DrawString(strText, fntPlayer, Brushes.White, sngX, sngCapitalistHistogramY + 20.0F)
                Next
            End With
        Catch ex As System.Exception
            ' Drawing stops at the first failure, so bars and names after the failing step are not
            ' drawn on this paint. The box comes once: closing it repaints the form.
            If Not blnErrorShown Then blnErrorShown = True : MsgBox(ex.Message, MsgBoxStyle.OkOnly, Nothing)
        End Try

    End Sub

    Private Sub lblClick(ByVal sender As System.Object, ByVal e As System.EventArgs) _
    Handles lbl1.Click, lbl10.Click, lbl2.Click, lbl3.Click, _
    lbl4.Click, lbl5.Click, lbl6.Click, lbl7.Click, lbl8.Click, lbl9.Click

    End Sub

    Private Sub SetLanguage(ByVal e As String)

    End Sub
#End Region
End Class
