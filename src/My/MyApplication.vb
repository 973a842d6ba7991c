' Handles two application events: starting a second instance brings the main form to the front,
' and an unhandled exception is shown with its full text.
Namespace My

    Partial Friend Class MyApplication

        Private Sub MyApplication_StartupNextInstance(ByVal sender As Object, ByVal e As Microsoft.VisualBasic.ApplicationServices.StartupNextInstanceEventArgs) Handles Me.StartupNextInstance
            My.Forms.frmMain.BringToFront()
        End Sub

        Private Sub MyApplication_UnhandledException(ByVal sender As Object, ByVal e As Microsoft.VisualBasic.ApplicationServices.UnhandledExceptionEventArgs) Handles Me.UnhandledException
            ' Only Ignore keeps the application running; Abort and Retry both let it exit.
            If MessageBox.Show(e.Exception.ToString(), "Error", MessageBoxButtons.AbortRetryIgnore, MessageBoxIcon.Hand) = DialogResult.Ignore Then
                e.ExitApplication = False
            End If
        End Sub

    End Class

End Namespace
