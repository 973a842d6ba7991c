''' <summary>
''' The Modbus master class against the device stand-in on /dev/ttyUSB9, and against a line of the
''' test's own for traffic that no request waits for.
''' </summary>
Public Class MBMasterTests
    Implements IDisposable

    ''' <summary>
    ''' Each test gets a new instance and so its own master on /dev/ttyUSB9, which Dispose closes
    ''' even when the test never opened it.
    ''' </summary>
    Private ReadOnly m_oMaster As New MBMaster("/dev/ttyUSB9", 19200, IO.Ports.Parity.None, IO.Ports.StopBits.Two, 100)
    ''' <summary>
    ''' These are concurrent queues because the master may raise its events on another thread while
    ''' the test reads them.
    ''' </summary>
    Private ReadOnly m_Received As New Collections.Concurrent.ConcurrentQueue(Of String)
    Private ReadOnly m_Disposed As New Collections.Concurrent.ConcurrentQueue(Of String)

    Public Sub New()
        Listen(m_oMaster)
    End Sub

    Private Sub Listen(ByVal oMaster As MBMaster)
        AddHandler oMaster.MBDataReceived, Sub(s) m_Received.Enqueue(s)
        AddHandler oMaster.MBDataDisposed, Sub(s) m_Disposed.Enqueue(s)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        m_oMaster.Close()
    End Sub

    <Fact>
    Public Sub WrittenHoldingRegisters_ComeBackAsInputRegisters()
        m_oMaster.Open()
        ' Slave 2, registers 10 and 11 are written with 0001 and ABCD. The answer is function 10
        ' hex, start 000A and count 0002. Read back as input registers, the answer is function 04,
        ' byte count 04 and then the data, with no address or check bytes.
        Assert.Equal("10000A0002", m_oMaster.WriteHoldingRegister(2, 10, 2, "0001ABCD"))
        Assert.Equal("04040001ABCD", m_oMaster.ReadInputRegister(2, 10, 2))
        ' Two registers need eight hex digits, so four digits must make the write throw.
        Assert.Throws(Of Exception)(Function() m_oMaster.WriteHoldingRegister(2, 10, 2, "0001"))
    End Sub

    <Fact>
    Public Sub OtherFunctions_AnswerOrTimeOut()
        m_oMaster.Open()
        Assert.Equal("080000ABCD", m_oMaster.ReadDiagnostics(1, 0, "ABCD"))
        Assert.StartsWith("11", m_oMaster.ReportSlaveID(1))
        Assert.StartsWith("18", m_oMaster.ReadFifoQueue(1, 0))
        ' Raw replies keep the address: slave 01, function 04, byte count 02 and the value 0000.
        Assert.Equal("0104020000", m_oMaster.SendRawData("010400640001", False).Substring(0, 10))
        Dim iReceived As Integer = m_Received.Count
        ' With True, the reply comes only through MBDataReceived, so the call itself returns
        ' empty.
        Assert.Equal("", m_oMaster.SendRawData("010400640001", True))
        Assert.True(Pump(Function() m_Received.Count > iReceived, 2000))
        Assert.StartsWith("01040200", m_Received.Last)
        ' Address 00 is a broadcast, which gets no reply.
        Assert.Equal("", m_oMaster.SendRawData("0006000A0001", False))
        m_oMaster.SetRetries(2)
        Dim iStart As Integer = Environment.TickCount
        ' Slave 9 never answers, and with two retries the failure must take between 200 and 1000
        ' ms.
        Assert.Throws(Of TimeoutException)(Function() m_oMaster.ReadInputRegister(9, 0, 1))
        Assert.InRange(Environment.TickCount - iStart, 200, 1000)
    End Sub

    <Fact>
    Public Sub TrafficWithoutRequest_GivesFramesAndDisposesLeftovers()
        Dim sDir As String = TempFolder()
        ' socat joins two pseudo-terminals, linked as master and line in the temp folder, so the
        ' test can write bytes the master never asked for.
        Dim oLine As Process = Process.Start("socat", String.Format("pty,raw,echo=0,link={0}/master pty,raw,echo=0,link={0}/line", sDir))
        Try
            Assert.True(Pump(Function() File.Exists(sDir & "/line") And File.Exists(sDir & "/master"), 5000))
            Dim oQuiet As New MBMaster(sDir & "/master", 19200, IO.Ports.Parity.None, IO.Ports.StopBits.Two, 100)
            Listen(oQuiet)
            oQuiet.Open()
            Using oOther As New FileStream(sDir & "/line", FileMode.Open, FileAccess.Write)
                Assert.False(oQuiet.CheckBusForTraffic(200))
                ' This is a full frame followed by the first two bytes of another frame that never
                ' completes.
                Dim aFrame As Byte() = HexStringToByteArray("0104021234B447" & "0104")
                oOther.Write(aFrame, 0, aFrame.Length)
                oOther.Flush()
                Assert.True(Pump(Function() m_Disposed.Count > 0, 3000))
            End Using
            oQuiet.Close()
            ' Only the complete frame is reported; the leftover bytes are passed to
            ' MBDataDisposed.
            Assert.Equal({"0104021234B447"}, m_Received)
            Assert.Equal({"0104"}, m_Disposed)
        Finally
            oLine.Kill()
        End Try
    End Sub

End Class
