''' <summary>
''' A dialog that only translates its own controls when it loads.
''' </summary>
Public Class frmWait

    Private Sub frmWait_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        LanguageSupport.GetNLSStrings(Me, Nothing)
    End Sub

End Class
