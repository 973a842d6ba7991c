''' <summary>
''' The Modbus slave window and Modbus online through the device stand-in.
''' </summary>
Public Class ModbusTests
    Implements IDisposable

    ''' <summary>
    ''' Each test starts its own main window with Modbus on, ProfiBus off and the port /dev/ttyUSB9,
    ''' and closes it in Dispose.
    ''' </summary>
    Private ReadOnly m_oMain As frmMain

    Public Sub New()
        MyRegistry.RegWriteValue("ModBusActive", "True")
        MyRegistry.RegWriteValue("ProfiBusActive", "False")
        MyRegistry.RegWriteValue("ModbusSerialPort", "/dev/ttyUSB9")
        m_oMain = StartMain()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        CloseMain(m_oMain)
    End Sub

    Private Function NewSlave(ByVal sAddress As String) As frmModBusSlave
        m_oMain.NewModbusToolStripMenuItem.PerformClick()
        ' The test takes the last MDI child as the window just created.
        Dim oSlave As frmModBusSlave = m_oMain.MdiChildren.OfType(Of frmModBusSlave).Last
        oSlave.txtSlaveAddr.Text = sAddress
        Return oSlave
    End Function

    <Fact>
    Public Sub SlaveFile_KeepsEveryFieldAndRow()
        Dim oSlave As frmModBusSlave = NewSlave("17")
        oSlave.txtReadRegisterStart.Text = "3"
        oSlave.txtReadRegisterCount.Text = "4"
        oSlave.txtWriteRegisterStart.Text = "5"
        oSlave.txtWriteRegisterCount.Text = "6"
        ' The grid columns are tag name, type name, offset, bit and value.
        oSlave.dgvInputs.Rows.Add("Temperature", "dtReal", 2, 0, "")
        oSlave.dgvOutputs.Rows.Add("Valve", "dtBit", 1, 7, "1")
        Dim sFile As String = Path.Combine(TempFolder, "slave.PSY")
        Assert.True(oSlave.SaveAsXMLFile(sFile))

        Dim oLoaded As New frmModBusSlave
        Assert.True(oLoaded.LoadXMLFile(sFile))
        Assert.Equal({"17", "3", "4", "5", "6"}, {oLoaded.txtSlaveAddr.Text, oLoaded.txtReadRegisterStart.Text, oLoaded.txtReadRegisterCount.Text, oLoaded.txtWriteRegisterStart.Text, oLoaded.txtWriteRegisterCount.Text})
        Dim oOutput As CInOutput = SlaveForms.TableToList(oLoaded.dgvOutputs)(0)
        Assert.Equal({"Valve", "dtBit", "1", "7", "1"}, {oOutput.TagName, oOutput.Typ.ToString, oOutput.Offset.ToString, oOutput.Bit.ToString, oOutput.Wert})
        Assert.Equal("dtReal", SlaveForms.TableToList(oLoaded.dgvInputs)(0).Typ.ToString)
        Assert.Equal(sFile, oLoaded.m_sFileName)
        ' A Modbus slave file stores read function code 4.
        Assert.Contains("<m_iFuncCodeRead>4</m_iFuncCodeRead>", File.ReadAllText(sFile))
        oLoaded.Dispose()
        ' A missing file gives False.
        Assert.False(New frmModBusSlave().LoadXMLFile(Path.Combine(TempFolder, "missing.PSY")))
    End Sub

    <Fact>
    Public Sub DataChange_DecodesEveryDataType()
        Dim oSlave As frmModBusSlave = NewSlave("1")
        oSlave.dgvInputs.Rows.Add("bit", "dtBit", 0, 1, "")
        oSlave.dgvInputs.Rows.Add("byte", "dtByte", 1, 0, "")
        oSlave.dgvInputs.Rows.Add("word", "dtWord", 2, 0, "")
        oSlave.dgvInputs.Rows.Add("integer", "dtInteger", 4, 0, "")
        oSlave.dgvInputs.Rows.Add("real", "dtReal", 6, 0, "")
        oSlave.dgvInputs.Rows.Add("hex1", "dtHex1Byte", 1, 0, "")
        oSlave.dgvInputs.Rows.Add("hex2", "dtHex2Byte", 2, 0, "")
        oSlave.dgvInputs.Rows.Add("hex4", "dtHex4Byte", 4, 0, "")
        ' The bytes are 02 FF 12 34 FF FE 3F C0 00 00. Bit 1 of byte 0 is set, and byte 1 is 255.
        ' Bytes 2-3 are 1234 hex, or 4660, and bytes 4-5 are FFFE, or -2 as a 16-bit integer.
        ' Bytes 6-9 are the big-endian single 1.5.
        oSlave.DataChange("02FF1234FFFE3FC00000")
        Dim aValues = SlaveForms.TableToList(oSlave.dgvInputs).Cast(Of CInOutput).Select(Function(o) o.Wert)
        ' The hex types show the same bytes undecoded, as two, four or eight digits from their
        ' offset.
        Assert.Equal({"1", "255", "4660", "-2", (1.5!).ToString, "FF", "1234", "FFFE3FC0"}, aValues)
    End Sub

    <Fact>
    Public Sub OutputChange_GivesTheDataOfTheWriteRegisters()
        Dim oSlave As frmModBusSlave = NewSlave("1")
        ' Four write registers give eight data bytes.
        oSlave.txtWriteRegisterCount.Text = "4"
        oSlave.dgvOutputs.Rows.Add("bit", "dtBit", 0, 3, "1")
        oSlave.dgvOutputs.Rows.Add("integer", "dtInteger", 2, 0, "-2")
        oSlave.dgvOutputs.Rows.Add("real", "dtReal", 4, 0, "")
        ' The flag is cleared by hand so that the cell edit below has to set it again.
        oSlave.m_bOutput = False
        oSlave.dgvOutputs.Rows(2).Cells(4).Value = (1.0!).ToString
        Assert.True(oSlave.m_bOutput)
        ' Bit 3 at offset 0 gives 08, offset 1 stays 00, -2 gives FFFE and 1.0 gives 3F800000.
        Assert.Equal("0800FFFE3F800000", oSlave.m_sOutputData)
    End Sub

    <Fact>
    Public Sub Online_PollsTheSlavesUntilOffline()
        Dim oFirst As frmModBusSlave = NewSlave("1")
        oFirst.dgvOutputs.Rows.Add("setpoint", "dtWord", 0, 0, "4660")
        oFirst.dgvInputs.Rows.Add("actual", "dtWord", 0, 0, "")
        Dim oSecond As frmModBusSlave = NewSlave("7")
        m_oMain.OnlineToolStripButton_Click(Nothing, EventArgs.Empty)
        Assert.True(m_oMain.m_bConnected)
        ' Slave 1 writes 4660 to register 0 and reads it back, while slave 7 gives timeouts; And
        ' makes the pump wait for all three conditions.
        Assert.True(Pump(Function() oFirst.txtState.Text = "CONNECTED" And CStr(oFirst.dgvInputs.Rows(0).Cells(4).Value) = "4660" And oSecond.rtbInputLog.Text.Contains("Timeout!")))
        ' The request is function 10 hex, start 0000, one register, two bytes and the value 1234
        ' hex.
        Assert.Contains("REQ: 01 10 00 00 00 01 02 12 34", oFirst.rtbOutputLog.Text)
        Assert.Contains("RES: 01 04 02 12 34", oFirst.rtbInputLog.Text)
        Assert.Equal("NOT CONNECTED", oSecond.txtState.Text)
        ' An empty address must end with an error in slave 1's log and that slave going NOT
        ' CONNECTED.
        oFirst.txtSlaveAddr.Text = ""
        Assert.True(Pump(Function() oFirst.txtState.Text = "NOT CONNECTED" And oFirst.rtbInputLog.Text.Contains("ERR: ")))
        ' The log is cleared so that a new timeout proves slave 7 is still polled.
        oSecond.rtbInputLog.Clear()
        Assert.True(Pump(Function() oSecond.rtbInputLog.Text.Contains("Timeout!")))
        m_oMain.OfflineToolStripButton_Click(Nothing, EventArgs.Empty)
        ' Going offline drops the master and enables the slave's Connect button again.
        Assert.Null(m_oMain.ModBusMaster)
        Assert.Equal("NOT CONNECTED", oFirst.txtState.Text)
        Assert.True(oFirst.cmdConnect.Enabled)
    End Sub

    <Fact>
    Public Sub Online_WithASlaveThatNeverAnswers_KeepsTheProgramUsable()
        ' The program runs in a domain of its own, with a display connection of its own, so that
        ' a hang fails this test instead of stopping the test run.
        Dim oDomain As AppDomain = AppDomain.CreateDomain("Program", Nothing, AppDomain.CurrentDomain.SetupInformation)
        ' The callback runs inside the other domain on a background thread, so a hang cannot keep
        ' the process alive after the Join times out.
        Dim oProgram As New Threading.Thread(Sub() oDomain.DoCallBack(AddressOf GoOnlineWithASilentSlave))
        oProgram.IsBackground = True
        oProgram.Start()
        Assert.True(oProgram.Join(60000), "The program froze while online.")
        ' The expected values are one About dialog while online, slave 1 still read, the silent
        ' slave's log grown, and Disconnect leaving it NOT CONNECTED with no master.
        Assert.Equal({"1", "4660", "True", "NOT CONNECTED", "True"}, oDomain.GetData("Seen"))
        AppDomain.Unload(oDomain)
    End Sub

    ''' <summary>
    ''' Slave 17 never answers, slave 1 does. Records the About dialogs opened while online, the
    ''' value read from slave 1, whether the log of slave 17 grew past 40 lines with its timeouts,
    ''' and the state and the master after Disconnect.
    ''' </summary>
    Private Shared Sub GoOnlineWithASilentSlave()
        ' Module state is per domain, so StartMain prepares the application object of this domain.
        Dim oMain As frmMain = StartMain()
        oMain.NewModbusToolStripMenuItem.PerformClick()
        Dim oAnswering As frmModBusSlave = oMain.MdiChildren.OfType(Of frmModBusSlave).Last
        oAnswering.txtSlaveAddr.Text = "1"
        oAnswering.dgvOutputs.Rows.Add("setpoint", "dtWord", 0, 0, "4660")
        oAnswering.dgvInputs.Rows.Add("actual", "dtWord", 0, 0, "")
        oMain.NewModbusToolStripMenuItem.PerformClick()
        Dim oSilent As frmModBusSlave = oMain.MdiChildren.OfType(Of frmModBusSlave).Last
        oSilent.txtSlaveAddr.Text = "17"
        ' Only the silent slave's Connect is clicked, yet the test still expects slave 1 to be
        ' read.
        oSilent.cmdConnect.PerformClick()
        ' Pump keeps the window's messages flowing for up to 30 s while slave 17 times out again
        ' and again.
        Dim bLogGrew As Boolean = Pump(Function() oSilent.rtbInputLog.Lines.Length > 40 And oSilent.rtbInputLog.Text.Contains("Timeout!"), 30000)
        Dim iAbout As Integer
        ' The About box opens modally inside PerformClick, and the handler closes it from a later
        ' message, so PerformClick returns with one dialog counted.
        Using oDialogs As New DialogWatcher(Sub(oForm) oForm.Close())
            oMain.AboutToolStripMenuItem.PerformClick()
            iAbout = oDialogs.Dialogs.Count
        End Using
        oSilent.cmdDisconnect.PerformClick()
        ' The results are plain strings so that they can be read from the test's domain.
        AppDomain.CurrentDomain.SetData("Seen", {iAbout.ToString, CStr(oAnswering.dgvInputs.Rows(0).Cells(4).Value), bLogGrew.ToString, oSilent.txtState.Text, (oMain.ModBusMaster Is Nothing).ToString})
        CloseMain(oMain)
    End Sub

    <Fact>
    Public Sub PollerAbort_AfterItsWorkEnded_LeavesTheThreadAlone()
        Dim oWorker As New AbortableBackgroundWorker
        Dim oWorkEnded As New Threading.ManualResetEvent(False)
        Dim bLaterWorkDone As Boolean
        Dim oThread As New Threading.Thread(Sub()
                                                ' OnDoWork runs on a thread of the test's own, and
                                                ' that thread must outlive the work.
                                                CallPrivate(oWorker, "OnDoWork", New ComponentModel.DoWorkEventArgs(Nothing))
                                                oWorkEnded.Set()
                                                Threading.Thread.Sleep(500)
                                                bLaterWorkDone = True
                                            End Sub)
        oThread.Start()
        oWorkEnded.WaitOne()
        ' Abort comes after the work has ended, so the thread must go on and set the flag.
        oWorker.Abort()
        oThread.Join()
        Assert.True(bLaterWorkDone)
    End Sub

    <Fact>
    Public Sub Online_WithAPortThatCannotOpen_SaysInvalidComPort()
        ' The port is read again when going online, so this path is used even though the window
        ' started with /dev/ttyUSB9.
        MyRegistry.RegWriteValue("ModbusSerialPort", "/dev/ttyUSB99")
        NewSlave("1")
        Using oDialogs As New DialogWatcher
            m_oMain.OnlineToolStripButton_Click(Nothing, EventArgs.Empty)
            Assert.StartsWith("The serial port could not be opened.", oDialogs.Messages.Single)
        End Using
        Assert.False(m_oMain.m_bConnected)
    End Sub

    <Fact>
    Public Sub Connect_RefusesAnAddressThePollerCannotConvert()
        ' 300 lies outside 0 to 255, so Connect refuses it with a message and stays disconnected.
        Dim oSlave As frmModBusSlave = NewSlave("300")
        Using oDialogs As New DialogWatcher
            Assert.False(oSlave.Connect())
            Assert.Equal("Please enter a number from 0 to 255 .", oDialogs.Messages.Single)
        End Using
        Assert.False(oSlave.m_bConnected)
    End Sub

End Class
