''' <summary>
''' Shows a modal dialog over frmMain to collect a name, serial and key. OK stores them, trimmed, as
''' an XML string in sLicenseXML.
''' </summary>
Public Class frmLicense

    Public Function EnterLicense() As Boolean
        ShowDialog(frmMain)
        ' Closing the window without either button leaves bOK unchanged, which is False on first
        ' use.
        Return (bOK)
    End Function

    Private bOK As Boolean
    Private Sub OK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK.Click
        sLicenseXML = "<license>" _
        & "<name>" & Trim(txtName.Text) & "</name>" _
        & "<serial>" & Trim(txtSerial.Text) & "</serial>" _
        & "<key>" & Trim(txtLicense.Text) & "</key>" _
        & "</license>"
        bOK = True
        Me.Close()
    End Sub

    Private Sub Cancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel.Click
        bOK = False
        Me.Close()
    End Sub

    Private Sub LicenseForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        LanguageSupport.GetNLSStrings(Me)
    End Sub
End Class
