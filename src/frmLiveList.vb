''' <summary>
''' Shows a modal list of the stations found on a PROFIBUS bus. ShowLiveList reads a status byte for
''' each address from 0 to 126 out of sAdr and adds one line for each known status. For slaves it
''' also asks the main form's master for their ident and config. It then closes the wait form and
''' shows itself.
''' </summary>
Public Class frmLiveList

  Private Sub cmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOK.Click
    Me.Close()
  End Sub

  Public Sub ShowLiveList(ByVal sAdr As String)
    lvwAdr.Items.Clear()
    Dim Status As Byte
    Dim adr As Integer = 0
    Dim t As String
    Dim sConfig As String
    Dim sIdent As String
    Do
      Status = ByteFromArray(sAdr, adr)
      Select Case Status
        Case 0
          sIdent = frmMain.oProfiBusMaster.GetSlaveIdent(adr)
          sConfig = frmMain.oProfiBusMaster.GetSlaveConfig(adr)
          ' The format pads the address to two digits, so address 5 gives "05: Slave".
          t = adr.ToString("00: ") + "Slave"
          If sIdent.Length > 0 Then
            t = t + "  Ident: " + sIdent
          End If
          If sConfig.Length > 0 Then
            t = t + "  DefaultConfig: " + sConfig
          End If
          lvwAdr.Items.Add(t)
        Case 1
          t = adr.ToString("00: ") + "Master not Ready"
          lvwAdr.Items.Add(t)
        Case 2
          t = adr.ToString("00: ") + "Master Ready"
          lvwAdr.Items.Add(t)
        Case 3
          t = adr.ToString("00: ") + "Master in Ring"
          lvwAdr.Items.Add(t)
        ' Any other status adds no line, and 255 adds one only at address 126, and only if the
        ' master reports an ident other than "0000" or empty.
        Case 255
          If adr = 126 Then
            sIdent = frmMain.oProfiBusMaster.GetSlaveIdent(adr)
            If Not sIdent Is Nothing AndAlso (sIdent <> "0000" And sIdent <> "") Then
              sConfig = frmMain.oProfiBusMaster.GetSlaveConfig(adr)
              t = adr.ToString("00: ") + "Slave"
              If sIdent.Length > 0 Then
                t = t + "  Ident: " + sIdent
              End If
              If sConfig.Length > 0 Then
                t = t + "  DefaultConfig: " + sConfig
              End If
              lvwAdr.Items.Add(t)
            End If
          End If
      End Select
      adr = adr + 1
    Loop While adr <= 126
    frmWait.Close()
    ' This call blocks until the OK button closes the form.
    Me.ShowDialog()
  End Sub

  Private Sub frmLiveList_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
    LanguageSupport.GetNLSStrings(Me, Nothing)
  End Sub
End Class
