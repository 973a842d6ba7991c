''' <summary>
''' A window for one Modbus slave: the user enters an address, read and write register ranges, and
''' tables of inputs and outputs, which SlaveForms sets up, decodes and encodes. Connect only checks
''' the five fields and flips m_bConnected and the buttons. The public fields m_bConnected,
''' m_bOutput and m_sOutputData are the state the window shares with the poller. DataChange and the
''' two Log methods are how that outside code reaches the window. Load and FormClosed keep frmMain's
''' child count in step, and the Connect and Disconnect buttons are routed through frmMain's toolbar
''' handlers.
''' </summary>
Public Class frmModBusSlave

    ''' <summary>
    ''' "" until the slave is saved or loaded.
    ''' </summary>
    Public m_sFileName As String = ""
    ''' <summary>
    ''' Set to True only by Connect, after all five fields convert, and cleared only by Disconnect.
    ''' </summary>
    Public m_bConnected As Boolean
    ''' <summary>
    ''' Set when m_sOutputData holds outputs that the poller has not written yet.
    ''' </summary>
    Public m_bOutput As Boolean
    ''' <summary>
    ''' Hex text, two characters per byte and two bytes per write register, as built by
    ''' UpdateOutputs; it stays "" until the first UpdateOutputs.
    ''' </summary>
    Public m_sOutputData As String = ""
    ' The poller reads with function code 4 and writes with 16.
    Private m_iFuncCodeRead As Integer = 4
    Private m_iFuncCodeWrite As Integer = 16

    Public Sub New()
        InitializeComponent()
        ' The inputs table gets a read-only value column and the outputs table an editable one.
        ' FillTable adds rows of five values, so the columns must exist before a file is loaded.
        SlaveForms.SetupTable(dgvInputs, True)
        SlaveForms.SetupTable(dgvOutputs, False)
    End Sub

    Private Sub frmModBusSlave_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        LanguageSupport.GetNLSStrings(Me, Nothing)
        ' Each open slave window adds one here and takes it back in FormClosed. The main window
        ' rechecks its menus after every change.
        frmMain.m_ChildCount += 1
        frmMain.CheckMenuDependecies()
    End Sub

    Private Sub frmModBusSlave_FormClosed(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        frmMain.m_ChildCount -= 1
        frmMain.CheckMenuDependecies()
    End Sub

    Private Sub cmdConnect_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdConnect.Click
        ' Connect is not called directly; the click goes through the main window's Online handler,
        ' just as Disconnect goes through Offline.
        frmMain.OnlineToolStripButton_Click(sender, e)
    End Sub

    Private Sub cmdDisconnect_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDisconnect.Click
        frmMain.OfflineToolStripButton_Click(sender, e)
    End Sub

    ''' <summary>
    ''' Checks the five fields the way the poller converts them, then connects the slave.
    ''' </summary>
    Public Function Connect() As Boolean
        ' The fields are checked in this order. The first one that fails gets the focus and
        ' Connect returns, so m_bConnected stays False.
        For Each oField As TextBox In New TextBox() {txtSlaveAddr, txtReadRegisterStart, txtReadRegisterCount, txtWriteRegisterStart, txtWriteRegisterCount}
            ' iMax only feeds the message: 255 for the slave address and 65535 for the register
            ' fields.
            Dim iMax As Integer = IIf(oField Is txtSlaveAddr, Byte.MaxValue, UShort.MaxValue)
            Try
                ' The value is thrown away; the conversion runs only so it can throw. "300"
                ' overflows CByte and "abc" fails the cast, and both land in the Catch. "2.6"
                ' passes, because it rounds to 3.
                Dim iValue As Integer = If(oField Is txtSlaveAddr, CInt(CByte(oField.Text)), CInt(CUShort(oField.Text)))
            Catch ex As Exception
                MsgBox(LanguageSupport.GetNLSString("INVALIDNUMERICVALUE1") & " 0 " & LanguageSupport.GetNLSString("INVALIDNUMERICVALUE2") & " " & iMax & " " & LanguageSupport.GetNLSString("INVALIDNUMERICVALUE3"), MsgBoxStyle.Exclamation)
                oField.Focus()
                Return False
            End Try
        Next
        m_bConnected = True
        cmdConnect.Enabled = False
        cmdDisconnect.Enabled = True
        ' This runs only when there is at least one output row. Connecting with an empty output
        ' table leaves m_bOutput and m_sOutputData as they were.
        If SlaveForms.TableToList(dgvOutputs).Count > 0 Then UpdateOutputs()
        Return True
    End Function

    Public Sub Disconnect()
        m_bConnected = False
        cmdConnect.Enabled = True
        cmdDisconnect.Enabled = False
        txtState.Text = LanguageSupport.GetNLSString("NOTCONNECTED")
    End Sub

    ''' <summary>
    ''' Shows the inputs decoded from the data of the read registers.
    ''' </summary>
    Public Sub DataChange(ByVal sData As String)
        ' Each input row is decoded from sData at its own offset and bit, and the result is
        ' written into that row's value cell.
        SlaveForms.ShowInputs(dgvInputs, sData)
    End Sub

    ''' <summary>
    ''' Encodes every output into the data of the write registers for the poller's next pass.
    ''' </summary>
    Private Sub UpdateOutputs()
        ' Two bytes per register: a count of "3" gives 6 bytes, which is 12 hex characters, and
        ' OutputData cuts off anything past that. A count that is not a number gives 0 bytes, so
        ' the data is "".
        m_sOutputData = SlaveForms.OutputData(dgvOutputs, 2 * CLngDef(txtWriteRegisterCount.Text, 0))
        ' This is set even while disconnected. The flag marks new data for the poller's next
        ' write.
        m_bOutput = True
    End Sub

    Private Sub dgvOutputs_CellValueChanged(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles dgvOutputs.CellValueChanged
        ' Header changes arrive with RowIndex -1 and are skipped. Unlike the Profibus window,
        ' edits made while disconnected still re-encode m_sOutputData.
        If e.RowIndex >= 0 Then UpdateOutputs()
    End Sub

    ''' <summary>
    ''' Called on the poller's and on MBMaster's threads: the line is handed to the window's own
    ''' thread.
    ''' </summary>
    Public Sub LogOperationInput(ByVal sText As String, ByVal iCode As Integer)
        AddLogLine(rtbInputLog, sText, iCode)
    End Sub

    Public Sub LogOperationOutput(ByVal sText As String, ByVal iCode As Integer)
        AddLogLine(rtbOutputLog, sText, iCode)
    End Sub

    Private Sub AddLogLine(ByVal oLog As RichTextBox, ByVal sText As String, ByVal iCode As Integer)
        If IsHandleCreated And Not IsDisposed Then
            ' BeginInvoke queues the line and returns at once, so the calling thread never waits
            ' for the window. A line logged before the handle exists or after disposal is dropped.
            BeginInvoke(New Action(Of RichTextBox, String, Integer)(AddressOf WriteLogLine), oLog, sText, iCode)
        End If
    End Sub

    ''' <summary>
    ''' Code 2 is an error, 3 a request and 4 a response.
    ''' </summary>
    Private Sub WriteLogLine(ByVal oLog As RichTextBox, ByVal sText As String, ByVal iCode As Integer)
        ' The caret is moved to the end first, so the colour applies only to the text appended
        ' next.
        oLog.SelectionStart = oLog.TextLength
        Select Case iCode
            Case 2
                oLog.SelectionColor = Color.Red
            Case 3
                oLog.SelectionColor = Color.Blue
            Case 4
                oLog.SelectionColor = Color.DarkGreen
            Case Else
                oLog.SelectionColor = Color.Black
        End Select
        ' Each line starts with the time to the millisecond, e.g. "14:03:07.125 ".
        oLog.AppendText(Now.ToString("HH:mm:ss.fff ") & sText & vbLf)
    End Sub

    Public Function LoadXMLFile(ByVal sFileName As String) As Boolean
        Try
            ' Any failure, such as a missing file, bad XML or an unknown type name, returns False
            ' before the file name and title change. Fields already filled before the failure keep
            ' their new text.
            Dim oFile As MTMFile = SlaveForms.LoadSlaveFile(Of MTMFile)(sFileName)
            txtSlaveAddr.Text = oFile.m_iSlaveAdr.ToString
            txtReadRegisterStart.Text = oFile.m_iReadRegisterStart.ToString
            txtReadRegisterCount.Text = oFile.m_iReadRegisterCount.ToString
            txtWriteRegisterStart.Text = oFile.m_iWriteRegisterStart.ToString
            txtWriteRegisterCount.Text = oFile.m_iWriteRegisterCount.ToString
            ' A code of 0 in the file leaves the window's current code in place.
            If oFile.m_iFuncCodeRead <> 0 Then m_iFuncCodeRead = oFile.m_iFuncCodeRead
            If oFile.m_iFuncCodeWrite <> 0 Then m_iFuncCodeWrite = oFile.m_iFuncCodeWrite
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
        Dim oFile As New MTMFile
        ' Text that is not a number is saved as 0 rather than refused.
        oFile.m_iSlaveAdr = CLngDef(txtSlaveAddr.Text, 0)
        oFile.m_iFuncCodeRead = m_iFuncCodeRead
        oFile.m_iFuncCodeWrite = m_iFuncCodeWrite
        oFile.m_iReadRegisterStart = CLngDef(txtReadRegisterStart.Text, 0)
        oFile.m_iReadRegisterCount = CLngDef(txtReadRegisterCount.Text, 0)
        oFile.m_iWriteRegisterStart = CLngDef(txtWriteRegisterStart.Text, 0)
        oFile.m_iWriteRegisterCount = CLngDef(txtWriteRegisterCount.Text, 0)
        oFile.oInputs = SlaveForms.TableToList(dgvInputs)
        oFile.oOutputs = SlaveForms.TableToList(dgvOutputs)
        ' SaveSlaveFile has already shown the error, and the file name and title keep their old
        ' values.
        If Not SlaveForms.SaveSlaveFile(sFileName, oFile) Then Return False
        m_sFileName = sFileName
        Me.Text = sFileName
        Return True
    End Function

    Public Sub SaveXMLFile()
        ' The result is dropped, so a failure shows only through SaveSlaveFile's message. With
        ' m_sFileName still "", the writer cannot open the path, and that message appears.
        SaveAsXMLFile(m_sFileName)
    End Sub

End Class
