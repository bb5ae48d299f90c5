Imports Microsoft.VisualBasic.ApplicationServices

Namespace My

    ''' <summary>
    ''' The start: the splash shows while the application starts, the language selection copies the
    ''' bundled database and connects, and then the main menu opens as the main form.
    ''' </summary>
    Partial Friend Class MyApplication

        Public Sub New()
            MyBase.New(AuthenticationMode.Windows)
            Me.IsSingleInstance = False
            Me.EnableVisualStyles = True
            Me.ShutdownStyle = ShutdownMode.AfterMainFormCloses
        End Sub

        Protected Overrides Sub OnCreateMainForm()
            Me.MainForm = My.Forms.frmMenu
        End Sub

        Private Sub MyApplication_Startup(ByVal sender As Object, ByVal e As StartupEventArgs) Handles Me.Startup
            ' The menu's field initialisers and Load read the database, so the language must be
            ' chosen before the main form is created; the splash stays behind the language choice.
            My.Forms.frmSplash.Show()
            My.Forms.frmSplash.Refresh()
            My.Forms.frmSelectLanguage.ShowDialog()
            My.Forms.frmSplash.Close()
        End Sub

        ''' <summary>
        ''' Windows shows an exception from an event handler and goes on; under Mono it would end
        ''' the program, so the message is shown here and the program keeps running.
        ''' </summary>
        Private Sub MyApplication_UnhandledException(ByVal sender As Object, ByVal e As UnhandledExceptionEventArgs) Handles Me.UnhandledException
            MsgBox(e.Exception.Message)
            e.ExitApplication = False
        End Sub

    End Class

End Namespace
