''' <summary>
''' Shows GameState.Screenshot as the credits screen's full background and fades the window in over
''' 1000 ms when it loads. The Escape key or any mouse click plays a 1000 ms closing animation with
''' a different flag value, then closes the form.
''' </summary>
Public Class frmCredits

    Private Sub frmCredits_KeyUp(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyUp

        Select Case e.KeyCode

            Case Windows.Forms.Keys.Escape

                GameState.AnimateWindow(Me.Handle.ToInt32, 1000, &H90000)
                ' Lets queued window messages run after the closing animation, before the form is
                ' closed.
                Application.DoEvents()
                Me.Close()

        End Select

    End Sub

    Private Sub frmCredits_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        GameState.AnimateWindow(Me.Handle.ToInt32, 1000, &H80000)

    End Sub

    Private Sub frmCredits_MouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseClick

        GameState.AnimateWindow(Me.Handle.ToInt32, 1000, &H90000)
        Application.DoEvents()
        Me.Close()

    End Sub

    Private Sub frmCredits_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint

        AppHelpers.DrawImageAt(e.Graphics, GameState.Screenshot, 0, 0, Nothing)

    End Sub

End Class
