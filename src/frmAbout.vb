Imports System.Reflection
Imports Microsoft.Win32
Imports System.IO
Imports System.Management


Public NotInheritable Class frmAbout

#Region "Methoden"

    Private Sub frmAbout_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' Eigenschaften auf Seite "Anwendung" der Entwicklungsumgebung festlegen
        '  -> "Info"-Dialog zeigt nun die korrekten Werte an
        Dim sApp As String
        If My.Application.Info.Title <> "" Then
            sApp = My.Application.Info.Title
        Else
            sApp = System.IO.Path.GetFileNameWithoutExtension(My.Application.Info.AssemblyName)
        End If

        Me.Text = LanguageSupport.RemoveAmpersAnd(LanguageSupport.GetNLSString("MNUHELPABOUT"))
        Me.LabelProductName.Text = LanguageSupport.GetNLSString("APPNAME") + " (" + My.Application.Info.ProductName + ")"
        ' The version is built from three parts: Major, Minor padded to two digits, and
        ' MinorRevision (the low 16 bits of Revision) padded to four. For example, 2, 5 and 7 give
        ' "Version 2.05.0007".
        Me.LabelVersion.Text = System.String.Format("Version {0}", My.Application.Info.Version.Major)
        Me.LabelVersion.Text += "." & My.Application.Info.Version.Minor.ToString("00")
        Me.LabelVersion.Text += "." & My.Application.Info.Version.MinorRevision.ToString("0000")

        Me.LabelCopyright.Text = My.Application.Info.Copyright
        Me.LabelCompanyName.Text = My.Application.Info.CompanyName

        Me.TextBoxDescription.Text = My.Application.Info.Description & Environment.NewLine

        ' Any exception, such as a wrapper class that cannot be created, silently ends this block.
        ' Lines already appended stay, and the AppPath line is left out.
        Try
            Dim maDP As PTMINTERFACESLib.PBMasterInterface
            maDP = New SIMNETDPWRAPPERLib.SimNetDPMaster
            Me.TextBoxDescription.Text &= "Simatic Net Wrapper Library " & maDP.GetVersion() & Environment.NewLine
            maDP = Nothing

            ' The same variable can hold this instance because it is typed as PBMasterInterface,
            ' which both wrapper masters are assigned to.
            maDP = New SISDKWrapperLib.SISDKMaster()
            Me.TextBoxDescription.Text &= "Softing SDK Wrapper Library " & maDP.GetVersion() & Environment.NewLine

            maDP = Nothing
            Me.TextBoxDescription.Text &= Environment.NewLine & "AppPath Prog: " & My.Application.Info.DirectoryPath & Environment.NewLine

        Catch ex As Exception

        End Try

    End Sub

    Private Sub OKButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OKButton.Click
        Me.Close()
    End Sub

    Private Sub TableLayoutPanel_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles TableLayoutPanel.Paint

    End Sub

    Private Sub TextBoxDescription_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TextBoxDescription.TextChanged

    End Sub

#End Region


End Class
