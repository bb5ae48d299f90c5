' SoundPlayer picks a playback engine by the file-name suffix and routes the file to one of them:
' winmm PlaySound, a lazily created Ogg manager, a shared MP3 player, raw MCI commands, or the
' shared Windows Media Player in GameState. GameState supplies the data folder, the on/off flags
' for music and effects, and the current and previous play mode. DataSetValues reads single
' DataSet cells and falls back to a caller's default for empty cells. LabelItem holds the text,
' font, brush and position of one label, and draws either its text or its source file's date, with
' an optional black offset copy underneath.
Imports System.IO
Imports System.Drawing.Imaging
Imports System.Security.Cryptography

Public NotInheritable Class SoundPlayer
    Inherits System.Object
    ''' <summary>
    ''' Shared by all callers and created on the first Ogg request. If the constructor throws, the
    ''' field stays Nothing, so later Ogg calls throw and are caught and reported instead of
    ''' playing.
    ''' </summary>
    Public Shared WithEvents OggManager As TG.Sound.OggPlayManager
    ''' <summary>
    ''' Callers pass integer literals that combine PlayFlags members: 1 is SND_ASYNC, 9 adds
    ''' SND_LOOP, 17 adds SND_NOSTOP, and 25 sets all three.
    ''' </summary>
    Public Declare Function PlaySound Lib "winmm.dll" (ByVal pszSound As String, ByVal hMod As IntPtr, ByVal sf As PlayFlags) As Integer
    ''' <summary>
    ''' Callers pass an empty return string with length 0, so any reply text from MCI is not read.
    ''' </summary>
    <System.Runtime.InteropServices.DllImport("winmm.dll", EntryPoint:="mciSendStringA")> _
    Public Shared Function mciSendStringA(ByVal lpstrCommand As String, _
  ByVal lpstrReturnString As String, _
  ByVal uReturnLength As Integer, _
  ByVal hwndCallback As IntPtr) As Integer
    End Function
    ''' <summary>
    ''' One shared instance is reused for every track. PlayMedia closes it before each Open.
    ''' </summary>
    Public Shared BackgroundMusic As New Media.MP3Player
    ''' <summary>
    ''' PlayMedia passes this id to StopOggFile before passing it to PlayOggFile, so the stop
    ''' targets the id that the previous PlayMedia call played under.
    ''' </summary>
    Public Shared _currentPlayId As Integer = -1
    ''' <summary>
    ''' The suffix checks run from top to bottom and the first match wins. Only the first branch
    ''' returns a value, PlaySound's result. Every other path ends without Return and so yields the
    ''' Integer default 0.
    ''' </summary>
    Public Shared Function PlayMedia(ByVal fileName As String, ByVal mode As PlayMode) As Integer
        ' The current mode is copied into GameState.PreviousPlayMode before it is overwritten. Swapping these
        ' two lines would lose the previous value.
        GameState.PreviousPlayMode = GameState.CurrentPlayMode
        GameState.CurrentPlayMode = mode
        ' EndsWith with one string argument is case-sensitive, so a file whose suffix differs only
        ' in case matches no branch and plays nothing.
        If fileName.EndsWith(StringTable.GetString(-820907441)) Then
            ' Flag 1 is SND_ASYNC, so the call returns at once while the sound plays.
            Return PlaySound(fileName, IntPtr.Zero, 1)
        End If
        If fileName.EndsWith(StringTable.GetString(-820955711)) Then
            If OggManager Is Nothing Then
                Try
                    ' The manager is bound to frmGame. A failure here is only shown in a message
                    ' box and does not end the method.
                    OggManager = New TG.Sound.OggPlayManager(My.Forms.frmGame, True, CType(1, TG.Sound.OggPlayManager.SampleSize))
                Catch ex As Exception
                    MsgBox(ex.Message)
                End Try
            End If
            Try
                ' Errors are swallowed here, for example when nothing plays under the id or the
                ' manager could not be created.
                OggManager.StopOggFile(_currentPlayId)
            Catch

            End Try
            Try
                OggManager.PlayOggFile(fileName, _currentPlayId)
            Catch ex As Exception
                MsgBox(ex.Message)
            End Try
        ElseIf fileName.EndsWith(StringTable.GetString(-820955660)) Then
            With BackgroundMusic
                ' Closing first releases the previous file before the new one is opened.
                .Close()
                ' Only this branch joins fileName onto GameState.DataPath. The other branches use
                ' fileName exactly as given.
                .Open(AppHelpers.CombinePaths(New String() {GameState.DataPath, fileName}))
                .Looping = True
                .Play()
            End With
        ElseIf fileName.EndsWith(StringTable.GetString(-820955665)) Or fileName.EndsWith(StringTable.GetString(-820955678)) Or fileName.EndsWith(StringTable.GetString(-820955626)) Then
            ' The three MCI commands must be sent in this order. Only the last one passes a window
            ' handle, My.Forms.frmGame.Handle, as the callback window.
            mciSendStringA(StringTable.GetString(-820955639), String.Empty, 0, IntPtr.Zero)
            ' The file name is placed between two fixed command fragments, so a name containing
            ' spaces or quotes reaches MCI exactly as given.
            mciSendStringA(StringTable.GetString(-820955591) & fileName & StringTable.GetString(-820955603), String.Empty, 0, IntPtr.Zero)
            mciSendStringA(StringTable.GetString(-820955569), String.Empty, 0, My.Forms.frmGame.Handle)
        ElseIf fileName.EndsWith(StringTable.GetString(-820955529)) Then
            ' This reuses the shared player, so it replaces whatever GameState.MediaPlayer was
            ' playing.
            GameState.MediaPlayer.URL = fileName
            GameState.MediaPlayer.controls.play()
        End If
    End Function
    Public Shared Sub PlayUrl(ByVal url As String)
        ' Each call creates a new Windows Media Player object, separate from
        ' GameState.MediaPlayer, so StopWmp and StopAllOggTracks do not stop what it plays.
        Dim player As New WMPLib.WindowsMediaPlayerClass
        With player
            .URL = url
            .controls.play()
        End With
    End Sub

    ''' <summary>
    ''' The mode value is passed to PlayOggFile as the play id. StopAllOggTracks stops ids 0
    ''' through 11.
    ''' </summary>
    Public Shared Function PlayOggTrack(ByVal fileName As String, ByVal mode As PlayMode) As Integer
        ' This is the same lazy creation as in PlayMedia. Whichever method runs first creates the
        ' shared manager.
        If OggManager Is Nothing Then
            Try
                OggManager = New TG.Sound.OggPlayManager(My.Forms.frmGame, True, CType(1, TG.Sound.OggPlayManager.SampleSize))
            Catch ex As Exception
                MsgBox(ex.Message)
            End Try
        End If
        Try
            ' StopAllOggTracks also stops GameState.MediaPlayer, so starting an Ogg track silences
            ' that stream too.
            StopAllOggTracks()
        Catch

        End Try
        Try
            ' The enum converts to its number, so PlayMode.bgHome plays under id 1 and a later
            ' StopAllOggTracks can stop it by that id.
            OggManager.PlayOggFile(fileName, mode)
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Function

    ''' <summary>
    ''' When a finish reports success, the same file restarts under the same play id, so a track
    ''' handled here repeats until it is stopped.
    ''' </summary>
    Public Shared Sub OnOggPlayFinished(ByVal sender As Object, ByVal e As TG.Sound.OggPlayEventArgs)
        If e.Success Then
            Try
                OggManager.PlayOggFile(e.FileName, e.PlayId)
            Catch ex As Exception
                MsgBox(ex.Message)
            End Try
        End If
    End Sub
    Public Shared Sub PlayWmpIfEnabled(ByVal url As String)
        ' Plays only when GameState.MusicOn is set. StopWmp has no such check.
        If GameState.MusicOn Then
            GameState.MediaPlayer.URL = url
            GameState.MediaPlayer.controls.play()
        End If
    End Sub
    Public Shared Sub StopWmp()
        ' This runs whether or not GameState.MusicOn is set.
        GameState.MediaPlayer.controls.stop()
    End Sub
    Public Shared Sub PlaySoundEffect(ByVal fileName As String, ByVal looping As Boolean)
        ' Effects are silent unless GameState.SoundEffectsOn is set. PlaySoundLoop does not check this flag.
        If GameState.SoundEffectsOn Then
            If looping Then
                ' Flag 9 is SND_ASYNC plus SND_LOOP, so the sound repeats until another PlaySound
                ' call replaces it.
                PlaySound(fileName, IntPtr.Zero, 9)
            Else
                ' Flag 1 plays the sound once, asynchronously.
                PlaySound(fileName, IntPtr.Zero, 1)
            End If
        End If
    End Sub
    ''' <summary>
    ''' Each category maps to one file under GameState.DataPath. A value outside these cases plays
    ''' nothing.
    ''' </summary>
    Public Shared Sub PlayCategoryEffect(ByVal category As SoundCategory, ByVal looping As Boolean)
        ' Each path joins GameState.DataPath with a fixed file name from StringTable. Categories
        ' are matched by name, so their numeric order in the enum does not matter here.
        Select Case category
            Case SoundCategory.Walk
                PlaySoundEffect(AppHelpers.CombinePaths(New String() {GameState.DataPath, StringTable.GetString(-820955542)}), looping)
            Case SoundCategory.BaseAttack
                PlaySoundEffect(AppHelpers.CombinePaths(New String() {GameState.DataPath, StringTable.GetString(-820955493)}), looping)
            Case SoundCategory.Attacker
                PlaySoundEffect(AppHelpers.CombinePaths(New String() {GameState.DataPath, StringTable.GetString(-820955517)}), looping)
            Case SoundCategory.AttackerDie
                PlaySoundEffect(AppHelpers.CombinePaths(New String() {GameState.DataPath, StringTable.GetString(-820955469)}), looping)
            Case SoundCategory.BaseDie
                PlaySoundEffect(AppHelpers.CombinePaths(New String() {GameState.DataPath, StringTable.GetString(-820955485)}), looping)
            Case SoundCategory.SoldierDie
                PlaySoundEffect(AppHelpers.CombinePaths(New String() {GameState.DataPath, StringTable.GetString(-820955442)}), looping)
            Case SoundCategory.SoldierDieUp
                PlaySoundEffect(AppHelpers.CombinePaths(New String() {GameState.DataPath, StringTable.GetString(-820955397)}), looping)
            Case SoundCategory.Hero
                PlaySoundEffect(AppHelpers.CombinePaths(New String() {GameState.DataPath, StringTable.GetString(-820955361)}), looping)
            Case SoundCategory.HeroDie
                PlaySoundEffect(AppHelpers.CombinePaths(New String() {GameState.DataPath, StringTable.GetString(-820955389)}), looping)
            Case SoundCategory.PanelButton
                PlaySoundEffect(AppHelpers.CombinePaths(New String() {GameState.DataPath, StringTable.GetString(-820955354)}), looping)
            Case SoundCategory.ClickCommand
                PlaySoundEffect(AppHelpers.CombinePaths(New String() {GameState.DataPath, StringTable.GetString(-820955314)}), looping)
            Case SoundCategory.DefendTower
                PlaySoundEffect(AppHelpers.CombinePaths(New String() {GameState.DataPath, StringTable.GetString(-820955282)}), looping)
        End Select
    End Sub
    ''' <summary>
    ''' Both flag values include SND_NOSTOP (16): 25 is async, looping and no-stop, and 17 is async
    ''' and no-stop. With that flag, the call does not interrupt a sound that is already playing.
    ''' </summary>
    Public Shared Sub PlaySoundLoop(ByVal fileName As String, ByVal looping As Boolean)
        If looping Then
            PlaySound(fileName, IntPtr.Zero, 25)
        Else
            PlaySound(fileName, IntPtr.Zero, 17)
        End If
    End Sub
    ''' <summary>
    ''' The file mapping is the same as in PlayCategoryEffect, but the call goes through
    ''' PlaySoundLoop, so it ignores GameState.SoundEffectsOn and will not interrupt a playing
    ''' sound.
    ''' </summary>
    Public Shared Sub PlayCategoryLoop(ByVal category As SoundCategory, ByVal looping As Boolean)
        Select Case category
            Case SoundCategory.Walk
                PlaySoundLoop(AppHelpers.CombinePaths(New String() {GameState.DataPath, StringTable.GetString(-820955542)}), looping)
            Case SoundCategory.BaseAttack
                PlaySoundLoop(AppHelpers.CombinePaths(New String() {GameState.DataPath, StringTable.GetString(-820955493)}), looping)
            Case SoundCategory.Attacker
                PlaySoundLoop(AppHelpers.CombinePaths(New String() {GameState.DataPath, StringTable.GetString(-820955517)}), looping)
            Case SoundCategory.AttackerDie
                PlaySoundLoop(AppHelpers.CombinePaths(New String() {GameState.DataPath, StringTable.GetString(-820955469)}), looping)
            Case SoundCategory.BaseDie
                PlaySoundLoop(AppHelpers.CombinePaths(New String() {GameState.DataPath, StringTable.GetString(-820955485)}), looping)
            Case SoundCategory.SoldierDie
                PlaySoundLoop(AppHelpers.CombinePaths(New String() {GameState.DataPath, StringTable.GetString(-820955442)}), looping)
            Case SoundCategory.SoldierDieUp
                PlaySoundLoop(AppHelpers.CombinePaths(New String() {GameState.DataPath, StringTable.GetString(-820955397)}), looping)
            Case SoundCategory.Hero
                PlaySoundLoop(AppHelpers.CombinePaths(New String() {GameState.DataPath, StringTable.GetString(-820955361)}), looping)
            Case SoundCategory.HeroDie
                PlaySoundLoop(AppHelpers.CombinePaths(New String() {GameState.DataPath, StringTable.GetString(-820955389)}), looping)
            Case SoundCategory.PanelButton
                PlaySoundLoop(AppHelpers.CombinePaths(New String() {GameState.DataPath, StringTable.GetString(-820955354)}), looping)
            Case SoundCategory.ClickCommand
                PlaySoundLoop(AppHelpers.CombinePaths(New String() {GameState.DataPath, StringTable.GetString(-820955314)}), looping)
            Case SoundCategory.DefendTower
                PlaySoundLoop(AppHelpers.CombinePaths(New String() {GameState.DataPath, StringTable.GetString(-820955282)}), looping)
        End Select
    End Sub
    Public Shared Sub PlayStartupSound()
        ' The file is resolved under GameState.DataPath and played once, asynchronously, with no
        ' check of the sound flags.
        PlaySound(AppHelpers.CombinePaths(New String() {GameState.DataPath, StringTable.GetString(-820955247)}), IntPtr.Zero, 1)
    End Sub
    ''' <summary>
    ''' Stops the Windows Media Player stream first, then tries Ogg ids 0 through 11 inclusive. Each
    ''' failure is swallowed so that one bad id does not stop the loop early.
    ''' </summary>
    Public Shared Sub StopAllOggTracks()
        ' GameState.MediaPlayer must exist here, because this call sits outside any Try.
        GameState.MediaPlayer.controls.stop()
        Dim playId As Integer = 0
        Do
            Try
                ' If OggManager is Nothing, each call throws and the exception is swallowed, so
                ' the loop still runs all twelve ids.
                OggManager.StopOggFile(playId)
            Catch

            End Try
            playId += 1
        Loop While playId <= 11
    End Sub
    Public Shared Function PlayIntroSound() As Integer
        ' Unlike PlayStartupSound, this path is used as given and is not joined with
        ' GameState.DataPath.
        Return PlaySound(StringTable.GetString(-820955261), IntPtr.Zero, 1)
    End Function
    Public Shared Sub ResetSound(ByVal soundName As String)
    End Sub
    ''' <summary>
    ''' The values match the winmm SND_ constants. Callers add them together as bit flags.
    ''' </summary>
    Enum PlayFlags
        SND_SYNC = 0
        SND_ASYNC = 1
        SND_NODEFAULT = 2
        SND_MEMORY = 4
        SND_LOOP = 8
        SND_NOSTOP = 16
        SND_PURGE = 64
        SND_APPLICATION = 128
        SND_NOWAIT = 8192
        SND_ALIAS = 65536
        SND_ALIAS_ID = 1114112
        SND_FILENAME = 131072
        SND_SYSTEM = 2097152
    End Enum
    ''' <summary>
    ''' Values 0 through 11 double as Ogg play ids in PlayOggTrack. PlayMedia also stores the mode
    ''' in GameState.CurrentPlayMode.
    ''' </summary>
    Public Enum PlayMode
        config = 0
        bgHome = 1
        bgBattlePvp = 2
        bgChooseHero = 3
        bgBattleTrain = 4
        bgBattleQuest = 5
        bgSelectSoldier = 6
        bgBattleTankDoan = 7
        bgBattleFreeToAll = 8
        bgBattleTKDB = 9
        bgWelcome = 10
        bgOutBattle = 11
        Normal = 12
    End Enum
    Public Enum SoundCategory
        Walk = 0
        BaseAttack = 1
        Attacker = 2
        AttackerDie = 3
        Hero = 4
        BaseDie = 5
        DefendTower = 6
        SoldierDieUp = 7
        HeroDie = 8
        SoldierDie = 9
        PanelButton = 10
        ClickCommand = 11
    End Enum

End Class


#Region "dataset"
Public Module DataSetValues
    ''' <summary>
    ''' This reads ds.Tables(tableIndex).Rows(rowIndex) and the named column. A bad table or row
    ''' index throws IndexOutOfRangeException, and an unknown column throws ArgumentException; only
    ''' a DBNull cell yields defaultValue.
    ''' </summary>
    Public Function GetObjectOrDefault(ByVal ds As DataSet, ByVal columnName As String, ByVal rowIndex As Integer, ByVal tableIndex As Integer, ByVal defaultValue As Object) As Object
        If Not DBNull.Value.Equals(ds.Tables(tableIndex).Rows(rowIndex).Item(columnName)) Then
            Return ds.Tables(tableIndex).Rows(rowIndex).Item(columnName)

        End If
        Return defaultValue
    End Function
    Public Function GetStringOrDefault(ByVal ds As DataSet, ByVal columnName As String, ByVal rowIndex As Integer, ByVal tableIndex As Integer, ByVal defaultValue As String) As String
        If Not DBNull.Value.Equals(ds.Tables(tableIndex).Rows(rowIndex).Item(columnName)) Then
            ' A non-null cell is turned into text by ToString, so a number comes back in its
            ' string form.
            Return ds.Tables(tableIndex).Rows(rowIndex).Item(columnName).ToString
        End If
        Return defaultValue
    End Function
    Public Function GetIntOrDefault(ByVal ds As DataSet, ByVal columnName As String, ByVal rowIndex As Integer, ByVal tableIndex As Integer, ByVal defaultValue As Integer) As Integer
        If Not DBNull.Value.Equals(ds.Tables(tableIndex).Rows(rowIndex).Item(columnName)) Then
            ' CInt rounds a fractional value to the nearest even integer, so 2.5 gives 2 and 3.5
            ' gives 4. Text that is not numeric throws InvalidCastException.
            Return CInt(ds.Tables(tableIndex).Rows(rowIndex).Item(columnName))
        End If
        Return defaultValue
    End Function
    ''' <summary>
    ''' The default arrives as Single and is converted with CDec only when the cell is DBNull.
    ''' </summary>
    Public Function GetDecimalOrDefault(ByVal ds As DataSet, ByVal columnName As String, ByVal rowIndex As Integer, ByVal tableIndex As Integer, ByVal defaultValue As Single) As Decimal
        If Not DBNull.Value.Equals(ds.Tables(tableIndex).Rows(rowIndex).Item(columnName)) Then
            Return CDec(ds.Tables(tableIndex).Rows(rowIndex).Item(columnName))
        End If
        Return CDec(defaultValue)
    End Function
    ''' <summary>
    ''' Nothing for DateTime equals DateTime.MinValue, so passing MinValue explicitly is also
    ''' replaced by the picker minimum.
    ''' </summary>
    Public Function GetDateOrDefault(ByVal ds As DataSet, ByVal columnName As String, ByVal rowIndex As Integer, ByVal tableIndex As Integer, Optional ByVal defaultValue As DateTime = Nothing) As DateTime
        ' When no default is passed, it is replaced here, so an empty cell, or any conversion
        ' error caught below, yields DateTimePicker.MinimumDateTime.
        If defaultValue = Nothing Then defaultValue = DateTimePicker.MinimumDateTime
        Try
            ' DBNull.ToString returns an empty string, so both null cells and empty text give the
            ' default. Text that CDate cannot parse throws, and the Catch below turns that into
            ' the default as well.
            If Not ds.Tables(tableIndex).Rows(rowIndex).Item(columnName).ToString = String.Empty Then
                Return CDate(ds.Tables(tableIndex).Rows(rowIndex).Item(columnName))
            End If
            Return defaultValue
        Catch ex As Exception : End Try
        Return defaultValue
    End Function
    Public Function GetBoolOrDefault(ByVal ds As DataSet, ByVal columnName As String, ByVal rowIndex As Integer, ByVal tableIndex As Integer, ByVal defaultValue As Boolean) As Boolean
        If Not DBNull.Value.Equals(ds.Tables(tableIndex).Rows(rowIndex).Item(columnName)) Then
            ' CBool turns any nonzero number into True and parses "True" or "False" text. Any
            ' other text throws.
            Return CBool(ds.Tables(tableIndex).Rows(rowIndex).Item(columnName))
        End If
        Return defaultValue
    End Function
End Module
#End Region

#Region "QLTD"
''' <summary>
''' The Changed event is raised only when a caller invokes RaiseChanged. None of the setters raise
''' it.
''' </summary>
Public NotInheritable Class LabelItem
    Private _text As String
    Private _location As Point
    Private _font As Font
    ''' <summary>
    ''' Only SetFontSize updates this field. SetFont and SetFontDetails replace _font without
    ''' touching it, so GetFontSize can disagree with the current font.
    ''' </summary>
    Private _fontSize As Integer
    Private _brush As Brush
    ''' <summary>
    ''' DrawDate reads LastWriteTime from this file, so it must be set before DrawDate runs.
    ''' </summary>
    Private _sourceFile As FileInfo
    Private _itemInfo As RecordSet
    Private _selectedIndex As Integer
    Public Event Changed As ChangedHandler
    Public Sub Refresh()

    End Sub
    ''' <summary>
    ''' This font is sized in points, the default unit of Font. SetFontSize instead builds a font
    ''' sized in pixels.
    ''' </summary>
    Public Sub SetFontDetails(ByVal text As String, ByVal fontName As String, ByVal size As Single, ByVal style As FontStyle)
        Me._text = text
        Me._font = New Font(fontName, size, style)
    End Sub
    Public Function GetText() As String
        Return Me._text
    End Function
    Public Sub SetText(ByVal text As String)
        Me._text = text
    End Sub
    Public Function GetLocation() As Point
        Return Me._location
    End Function
    Public Sub SetLocation(ByVal location As Point)
        Me._location = location
    End Sub
    Public Function GetFont() As Font
        Return Me._font
    End Function
    Public Sub SetFont(ByVal font As Font)
        Me._font = font
    End Sub
    Public Function GetFontSize() As Integer
        Return Me._fontSize
    End Function
    Public Sub SetFontSize(ByVal size As Integer)
        Me._fontSize = size
        ' This replaces any font set earlier with Times New Roman bold in pixel units and
        ' character set 0.
        Me._font = New Font("Times New Roman", size, FontStyle.Bold, GraphicsUnit.Pixel, CType(0, Byte))
    End Sub
    Public Function GetBrush() As Brush
        Return Me._brush
    End Function
    Public Sub SetBrush(ByVal brush As Brush)
        Me._brush = brush
    End Sub
    Public Function GetSourceFile() As FileInfo
        Return Me._sourceFile
    End Function
    Public Sub SetSourceFile(ByVal sourceFile As FileInfo)
        Me._sourceFile = sourceFile
    End Sub
    Public Function GetItemInfo() As RecordSet
        Return Me._itemInfo
    End Function
    Public Sub SetItemInfo(ByVal itemInfo As RecordSet)
        Me._itemInfo = itemInfo
    End Sub
    <System.Diagnostics.DebuggerStepThrough()> _
    Public Sub DrawText(ByVal e As System.Windows.Forms.PaintEventArgs, ByVal isSelected As Boolean, ByVal offSetX As Integer, ByVal offSetY As Integer)
        If isSelected Then
            e.Graphics.DrawString(Me._text, Me._font, Brushes.Black, Me._location.X + offSetX, Me._location.Y + offSetY)
        End If
        e.Graphics.DrawString(Me._text, Me._font, Me._brush, Me._location.X, Me._location.Y)
    End Sub
    <System.Diagnostics.DebuggerStepThrough()> _
    Public Sub DrawDate(ByVal e As System.Windows.Forms.PaintEventArgs, ByVal isSelected As Boolean, ByVal offSetX As Integer, ByVal offSetY As Integer)
        If isSelected Then
            e.Graphics.DrawString(Me._sourceFile.LastWriteTime.ToString("dd/MM/yyyy"), Me._font, Brushes.Black, 630 + offSetX, Me._location.Y + offSetY)
        End If
        e.Graphics.DrawString(Me._sourceFile.LastWriteTime.ToString("dd/MM/yyyy"), Me._font, Me._brush, 630, Me._location.Y)
    End Sub
    Public Sub RaiseChanged()
        ' Any handlers run synchronously on the caller's thread. With no subscribers, nothing
        ' happens.
        RaiseEvent Changed()
    End Sub
    Public Delegate Sub ChangedHandler()
End Class
#End Region
