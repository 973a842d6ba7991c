''' <summary>
''' A window for one Profibus slave: an address, the parameter, config and user parameter strings,
''' and tables of inputs and outputs handled by SlaveForms. Unlike the Modbus window, it works
''' directly on frmMain.oProfiBusMaster. Connect registers the slave and pushes the outputs, and
''' edits are written to the master at once while connected. m_iSlaveAdr follows the address text
''' and is the key for AddSlave, RemoveSlave and WriteOutputs. Inputs come back through DataChange.
''' </summary>
Public Class frmProfiBusSlave

    ''' <summary>
    ''' "" until the slave is saved or loaded.
    ''' </summary>
    Public m_sFileName As String = ""
    Public m_bConnected As Boolean
    ''' <summary>
    ''' Always the address in txtSlaveAddr, -1 while that is not a number. frmMain matches the
    ''' master's callbacks by it.
    ''' </summary>
    Public m_iSlaveAdr As Integer = -1

    Public Sub New()
        InitializeComponent()
        SlaveForms.SetupTable(dgvInputs, True)
        SlaveForms.SetupTable(dgvOutputs, False)
    End Sub

    Private Sub frmProfiBusSlave_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        LanguageSupport.GetNLSStrings(Me, Nothing)
        frmMain.m_ChildCount += 1
        frmMain.CheckMenuDependecies()
    End Sub

    Private Sub frmProfiBusSlave_FormClosed(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        frmMain.m_ChildCount -= 1
        frmMain.CheckMenuDependecies()
    End Sub

    Private Sub txtSlaveAddr_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtSlaveAddr.TextChanged
        ' This runs on every keystroke, so "12a" gives -1. The window never checks the range
        ' itself and passes the value on as it is.
        m_iSlaveAdr = CLngDef(txtSlaveAddr.Text, -1)
    End Sub

    Private Sub cmdConnect_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdConnect.Click
        frmMain.OnlineToolStripButton_Click(sender, e)
    End Sub

    Private Sub cmdDisconnect_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDisconnect.Click
        frmMain.OfflineToolStripButton_Click(sender, e)
    End Sub

    ''' <summary>
    ''' Adds the slave to the master and writes its outputs once.
    ''' </summary>
    Public Function Connect() As Boolean
        ' Any non-zero code stops Connect. The code is shown as eight hex digits, e.g. 4 as
        ' 00000004, followed by the master's text for it.
        Dim lErr As Integer = frmMain.oProfiBusMaster.AddSlave(m_iSlaveAdr, txtParameter.Text, txtConfig.Text, txtUsrPrm.Text)
        If lErr <> 0 Then
            MsgBox(LanguageSupport.GetNLSString("ERRORCODE") & lErr.ToString("X8") & vbCrLf & frmMain.oProfiBusMaster.GetErrorDescription(lErr), MsgBoxStyle.Critical)
            Return False
        End If
        m_bConnected = True
        cmdConnect.Enabled = False
        cmdDisconnect.Enabled = True
        txtState.Text = LanguageSupport.GetNLSString("CONNECTED")
        ' Outputs are written even when the output table is empty; OutputLength is then 0 and the
        ' data is "".
        WriteOutputs()
        Return True
    End Function

    Public Sub Disconnect()
        ' RemoveSlave's result is ignored, so the window always returns to the disconnected state.
        If frmMain.oProfiBusMaster IsNot Nothing Then frmMain.oProfiBusMaster.RemoveSlave(m_iSlaveAdr)
        m_bConnected = False
        cmdConnect.Enabled = True
        cmdDisconnect.Enabled = False
        txtState.Text = LanguageSupport.GetNLSString("NOTCONNECTED")
    End Sub

    ''' <summary>
    ''' Shows the inputs decoded from the slave's input data.
    ''' </summary>
    Public Sub DataChange(ByVal bstrData As String)
        SlaveForms.ShowInputs(dgvInputs, bstrData)
    End Sub

    Private Sub WriteOutputs()
        ' The length runs to the end of the furthest output. An output at offset 3 whose type
        ' takes 2 bytes gives 5 bytes, which is 10 hex characters.
        frmMain.oProfiBusMaster.WriteOutputs(m_iSlaveAdr, SlaveForms.OutputData(dgvOutputs, SlaveForms.OutputLength(dgvOutputs)))
    End Sub

    Private Sub dgvOutputs_CellValueChanged(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgvOutputs.CellValueChanged
        ' While disconnected, edits stay only in the table and reach the master through
        ' WriteOutputs at the next Connect.
        If m_bConnected And e.RowIndex >= 0 Then WriteOutputs()
    End Sub

    Public Function LoadXMLFile(ByVal sFileName As String) As Boolean
        Try
            Dim oFile As PTMFile = SlaveForms.LoadSlaveFile(Of PTMFile)(sFileName)
            ' Setting this text fires TextChanged, which updates m_iSlaveAdr.
            txtSlaveAddr.Text = oFile.m_iSlaveAdr.ToString
            txtParameter.Text = oFile.m_sParameter
            txtConfig.Text = oFile.m_sConfig
            txtUsrPrm.Text = oFile.m_sUsrPrm
            SlaveForms.FillTable(dgvInputs, oFile.oInputs)
            SlaveForms.FillTable(dgvOutputs, oFile.oOutputs)
        Catch ex As Exception
            Return False
        End Try
        m_sFileName = sFileName
        Me.Text = sFileName
        Return True
    End Function

    Public Function SaveAsXMLFile(ByVal sFileName As String) As Boolean
        Dim oFile As New PTMFile
        ' This is saved from m_iSlaveAdr, so an address that is not a number is stored as -1.
        oFile.m_iSlaveAdr = m_iSlaveAdr
        oFile.m_sParameter = txtParameter.Text
        oFile.m_sConfig = txtConfig.Text
        oFile.m_sUsrPrm = txtUsrPrm.Text
        oFile.oInputs = SlaveForms.TableToList(dgvInputs)
        oFile.oOutputs = SlaveForms.TableToList(dgvOutputs)
        If Not SlaveForms.SaveSlaveFile(sFileName, oFile) Then Return False
        m_sFileName = sFileName
        Me.Text = sFileName
        Return True
    End Function

    Public Sub SaveXMLFile()
        ' The result is dropped, so a failure shows only through SaveSlaveFile's message.
        SaveAsXMLFile(m_sFileName)
    End Sub

End Class
