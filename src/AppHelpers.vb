''' <summary>
''' Small helpers the forms share: paths, random numbers, the standard dialogs, the click sound,
''' drawing and window settings.
''' </summary>
Public NotInheritable Class AppHelpers

    Private Shared ReadOnly _random As New Random()

    ''' <summary>
    ''' Joins folder and file names into one path.
    ''' </summary>
    Public Shared Function CombinePaths(ByVal ParamArray parts() As String) As String
        Return System.IO.Path.Combine(parts)
    End Function

    ''' <summary>
    ''' A random whole number from min to max, both included.
    ''' </summary>
    Public Shared Function RandomBetween(ByVal min As Integer, ByVal max As Integer) As Integer
        Return _random.Next(min, max + 1)
    End Function

    ''' <summary>
    ''' The one-button message dialog. A picture larger than the small dialog's 40x40 agent picture
    ''' goes into the dialog made for large pictures.
    ''' </summary>
    Public Shared Sub ShowSmallDialog(ByVal caption As String, ByVal message As String, ByVal buttonCaption As String, Optional ByVal bigFonts As Boolean = False, Optional ByVal image As Image = Nothing)
        If image IsNot Nothing AndAlso (image.Width > 40 OrElse image.Height > 40) Then
            Using dialog As New frmDialogSmallWithLargeImage()
                dialog.CreateDialog(caption, message, buttonCaption, bigFonts, image)
            End Using
        Else
            Using dialog As New frmDialogSmall2()
                dialog.CreateDialog(caption, message, buttonCaption, bigFonts, image)
            End Using
        End If
    End Sub

    ''' <summary>
    ''' The Yes/No dialog (the one the end of a turn asks with): Yes when the player confirms, No
    ''' otherwise. A picture replaces the dialog's symbol.
    ''' </summary>
    Public Shared Function ShowYesNoDialog(ByVal caption As String, ByVal message As String, ByVal image As Image) As DialogResult
        Using dialog As New frmEndTurnProceedDialog()
            If image IsNot Nothing Then dialog.GetSymbolPicture().Image = image
            dialog.CreateDialog(caption, message)
            If dialog.DialogResult = DialogResult.OK Then Return DialogResult.Yes
            Return DialogResult.No
        End Using
    End Function

    ''' <summary>
    ''' The click sound of buttons and menu choices.
    ''' </summary>
    Public Shared Sub StartPlayback()
        SoundPlayer.PlayCategoryEffect(SoundPlayer.SoundCategory.ClickCommand, False)
    End Sub

    ''' <summary>
    ''' Draws img at its own size with its top-left corner at (x, y), over shadow when one is
    ''' given. With no image there is nothing to draw.
    ''' </summary>
    Public Shared Sub DrawImageAt(ByVal g As Graphics, ByVal img As Image, ByVal x As Single, ByVal y As Single, ByVal shadow As Image)
        If shadow IsNot Nothing Then g.DrawImage(shadow, x, y, shadow.Width, shadow.Height)
        If img IsNot Nothing Then g.DrawImage(img, x, y, img.Width, img.Height)
    End Sub

    ''' <summary>
    ''' Gives form the game screen's window mode, size and position, so it lies over the screen.
    ''' </summary>
    Public Shared Sub CopyFormSettings(ByVal form As Form)
        Dim main As Form = My.Forms.frmGame
        form.FormBorderStyle = main.FormBorderStyle
        form.MinimizeBox = main.MinimizeBox
        form.MaximizeBox = main.MaximizeBox
        form.Size = New Size(main.Size.Width, main.Size.Height)
        form.Location = main.Location
    End Sub

    ''' <summary>
    ''' The player's side (1 democratic, 2 autocratic); the code's side-specific art and queries
    ''' follow it.
    ''' </summary>
    Public Shared Function GetEditionType() As GameState.PlayerSide
        Return GameState.Session.GetPlayerSide()
    End Function

    Public Shared Function GetEditionCode() As Integer
        Return CInt(GetEditionType())
    End Function

    Public Shared Sub ShowFormModal(ByVal form As Form)
        form.ShowDialog()
    End Sub

    ''' <summary>
    ''' Replaces the player's copy of the database with the bundled one, as frmSelectLanguage does.
    ''' </summary>
    Public Shared Sub ReplaceDatabaseFile()
        My.Computer.FileSystem.CopyFile(CombinePaths(GameState.cBaseDir, "usandthem.mdb"), CombinePaths(GameState.cConfigDir, "usandthem.mdb"), True)
    End Sub

End Class
