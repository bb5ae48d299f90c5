''' <summary>
''' Reads "command = value" lines from txtCommand when Enter is pressed, echoes each one into
''' txtOutput after a prompt, and applies it to the shared GameState and SoundPlayer settings. The
''' volume, music and sound commands each set a different setting, and the reply text is appended
''' directly after the echoed line.
''' </summary>
Public Class frmConsole

    Private Sub txtCommand_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtCommand.KeyDown
        Try
            Select Case e.KeyCode
                Case Keys.Enter
                    ' Both halves are trimmed, so "vol = low" gives the command "vol" and the
                    ' value "low", and any text after a second "=" is dropped. A line with no "="
                    ' puts index 1 out of range, which jumps to the Catch before the line is
                    ' echoed or cleared.
                    Dim command As String = txtCommand.Text.Split("="c)(0).Trim
                    Dim value As String = txtCommand.Text.Split("="c)(1).Trim

                    ' A new output line is started only when text is already there, so the first
                    ' echo has no leading blank line.
                    If Not txtOutput.Text = String.Empty Then txtOutput.AppendText(vbNewLine)
                    txtOutput.AppendText("Us&Them> " & txtCommand.Text)
                    txtCommand.Text = String.Empty

                    ' An unrecognised command, or an unrecognised music or sound value, is echoed
                    ' with no reply.
                    Select Case command
                        Case "volume", "vol"
                            Select Case value
                                Case "on", "true"
                                    GameState.Mode = GameState.ModeState.Normal
                                    txtOutput.AppendText("Changes have taken effect")
                                Case "low", "quiet"
                                    GameState.Mode = GameState.ModeState.Low
                                    txtOutput.AppendText("Changes have taken effect")
                                Case "lowest", "quietest"
                                    GameState.Mode = GameState.ModeState.Lowest
                                    txtOutput.AppendText("Changes have taken effect")
                                Case Else
                                    txtOutput.AppendText("Bad value syntax: " & value)
                            End Select
                        Case "music"
                            Select Case value
                                Case "on"
                                    ' MusicOn is the flag the menu and the game play their music by.
                                    GameState.MusicOn = True
                                    txtOutput.AppendText("Music on")
                                Case "off"
                                    GameState.MusicOn = False
                                    ' Besides clearing the flag, this stops the music that is
                                    ' playing now.
                                    SoundPlayer.StopWmp()
                                    txtOutput.AppendText("Music off")
                            End Select
                        Case "sound"
                            Select Case value
                                Case "on"
                                    SoundPlayer.BackgroundMusic.MuteAll = False
                                    txtOutput.AppendText("Sound restored")
                                Case "off"
                                    SoundPlayer.BackgroundMusic.MuteAll = True
                                    txtOutput.AppendText("Sound muted")
                            End Select
                    End Select
            End Select
        Catch ex As Exception
            ' Any failure, including a line with no "=", is shown in a message box, and the typed
            ' text stays in txtCommand.
            MsgBox(ex.Message)
        End Try
    End Sub

    Private Sub frmConsole_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
    End Sub
End Class
