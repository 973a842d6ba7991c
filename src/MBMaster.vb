' Implements a Modbus RTU master over a serial port. Each public request method builds a frame as
' hex text: address, function code and fields, followed by the CRC from CalcCRC16.
' SendAndRequestData writes the frame and collects reply bytes until a frame with a valid CRC
' arrives, retrying or throwing TimeoutException when no valid frame arrives in time. The shared
' flag m_bRequestPending decides who reads the port. While a request runs, the request loop reads
' the input; otherwise MBMaster_DataReceived collects unsolicited frames and raises events for
' them. Under Mono a polling timer started in Open stands in for the missing DataReceived event.
Imports System.Math
Imports System.String
Imports System.IO.Ports
Imports System.Threading
Imports System.Runtime.InteropServices
Imports System.Text

'*******************************************************************
'
' Purpose:      MBMaster - Class - Simple Class module provides
'                          Modbus master communication with a variety
'                          of Modbus slave devices.
'
'*******************************************************************


Public Class MBMaster
    Inherits SerialPortWrapper

    ''' <summary>
    ''' When True, SendAndRequestData appends timestamped request, response and timeout lines to a
    ''' log file, opening it on each call and closing it on each normal return or timeout.
    ''' </summary>
    Private m_bLogging As Boolean = False
    ''' <summary>
    ''' Reply deadline in milliseconds for a single attempt; the constructor overwrites this default
    ''' with its argument.
    ''' </summary>
    Private m_iTimeOut As Integer = 100
    ''' <summary>
    ''' Compared with an attempt counter that starts at 1, so 0 and 1 both give one attempt, and 3
    ''' gives three attempts in total.
    ''' </summary>
    Private m_iRetries As Integer = 0
    ''' <summary>
    ''' Read by the DataReceived handler, which runs on another thread; while True the handler
    ''' leaves the port's input to the request loop.
    ''' </summary>
    Private m_bRequestPending As Boolean = False
    ''' <summary>
    ''' One-shot timer that hands leftover unsolicited bytes to TimeoutCallback 250 ms after the
    ''' last arrival.
    ''' </summary>
    Private m_timTimeout As System.Threading.Timer
    ''' <summary>
    ''' Hex text of unsolicited bytes not yet matched to a complete frame; it is kept across
    ''' DataReceived calls.
    ''' </summary>
    Private m_sResPdu As String = ""
    Private ReadOnly m_oResLock As New Object

    ''' <summary>
    ''' Smallest frame in bytes: address, function code and two CRC bytes; in hex text this is 8
    ''' characters.
    ''' </summary>
    Private Const MBMINPDULEN As Byte = 4

    'CRC 16 lookup-Table (hi-Byte)
    Private CRCTable_High() As UInt16 = New UInt16() { _
        &H0, &HC1, &H81, &H40, &H1, &HC0, &H80, &H41, &H1, &HC0, &H80, &H41, &H0, &HC1, &H81, &H40, _
        &H1, &HC0, &H80, &H41, &H0, &HC1, &H81, &H40, &H0, &HC1, &H81, &H40, &H1, &HC0, &H80, &H41, _
        &H1, &HC0, &H80, &H41, &H0, &HC1, &H81, &H40, &H0, &HC1, &H81, &H40, &H1, &HC0, &H80, &H41, _
        &H0, &HC1, &H81, &H40, &H1, &HC0, &H80, &H41, &H1, &HC0, &H80, &H41, &H0, &HC1, &H81, &H40, _
        &H1, &HC0, &H80, &H41, &H0, &HC1, &H81, &H40, &H0, &HC1, &H81, &H40, &H1, &HC0, &H80, &H41, _
        &H0, &HC1, &H81, &H40, &H1, &HC0, &H80, &H41, &H1, &HC0, &H80, &H41, &H0, &HC1, &H81, &H40, _
        &H0, &HC1, &H81, &H40, &H1, &HC0, &H80, &H41, &H1, &HC0, &H80, &H41, &H0, &HC1, &H81, &H40, _
        &H1, &HC0, &H80, &H41, &H0, &HC1, &H81, &H40, &H0, &HC1, &H81, &H40, &H1, &HC0, &H80, &H41, _
        &H1, &HC0, &H80, &H41, &H0, &HC1, &H81, &H40, &H0, &HC1, &H81, &H40, &H1, &HC0, &H80, &H41, _
        &H0, &HC1, &H81, &H40, &H1, &HC0, &H80, &H41, &H1, &HC0, &H80, &H41, &H0, &HC1, &H81, &H40, _
        &H0, &HC1, &H81, &H40, &H1, &HC0, &H80, &H41, &H1, &HC0, &H80, &H41, &H0, &HC1, &H81, &H40, _
        &H1, &HC0, &H80, &H41, &H0, &HC1, &H81, &H40, &H0, &HC1, &H81, &H40, &H1, &HC0, &H80, &H41, _
        &H0, &HC1, &H81, &H40, &H1, &HC0, &H80, &H41, &H1, &HC0, &H80, &H41, &H0, &HC1, &H81, &H40, _
        &H1, &HC0, &H80, &H41, &H0, &HC1, &H81, &H40, &H0, &HC1, &H81, &H40, &H1, &HC0, &H80, &H41, _
        &H1, &HC0, &H80, &H41, &H0, &HC1, &H81, &H40, &H0, &HC1, &H81, &H40, &H1, &HC0, &H80, &H41, _
        &H0, &HC1, &H81, &H40, &H1, &HC0, &H80, &H41, &H1, &HC0, &H80, &H41, &H0, &HC1, &H81, &H40}

    'CRC 16 lookup-Table (low-Byte)
    Private CRCTable_Low() As UInt16 = New UInt16() { _
        &H0, &HC0, &HC1, &H1, &HC3, &H3, &H2, &HC2, &HC6, &H6, &H7, &HC7, &H5, &HC5, &HC4, &H4, _
        &HCC, &HC, &HD, &HCD, &HF, &HCF, &HCE, &HE, &HA, &HCA, &HCB, &HB, &HC9, &H9, &H8, &HC8, _
        &HD8, &H18, &H19, &HD9, &H1B, &HDB, &HDA, &H1A, &H1E, &HDE, &HDF, &H1F, &HDD, &H1D, &H1C, &HDC, _
        &H14, &HD4, &HD5, &H15, &HD7, &H17, &H16, &HD6, &HD2, &H12, &H13, &HD3, &H11, &HD1, &HD0, &H10, _
        &HF0, &H30, &H31, &HF1, &H33, &HF3, &HF2, &H32, &H36, &HF6, &HF7, &H37, &HF5, &H35, &H34, &HF4, _
        &H3C, &HFC, &HFD, &H3D, &HFF, &H3F, &H3E, &HFE, &HFA, &H3A, &H3B, &HFB, &H39, &HF9, &HF8, &H38, _
        &H28, &HE8, &HE9, &H29, &HEB, &H2B, &H2A, &HEA, &HEE, &H2E, &H2F, &HEF, &H2D, &HED, &HEC, &H2C, _
        &HE4, &H24, &H25, &HE5, &H27, &HE7, &HE6, &H26, &H22, &HE2, &HE3, &H23, &HE1, &H21, &H20, &HE0, _
        &HA0, &H60, &H61, &HA1, &H63, &HA3, &HA2, &H62, &H66, &HA6, &HA7, &H67, &HA5, &H65, &H64, &HA4, _
        &H6C, &HAC, &HAD, &H6D, &HAF, &H6F, &H6E, &HAE, &HAA, &H6A, &H6B, &HAB, &H69, &HA9, &HA8, &H68, _
        &H78, &HB8, &HB9, &H79, &HBB, &H7B, &H7A, &HBA, &HBE, &H7E, &H7F, &HBF, &H7D, &HBD, &HBC, &H7C, _
        &HB4, &H74, &H75, &HB5, &H77, &HB7, &HB6, &H76, &H72, &HB2, &HB3, &H73, &HB1, &H71, &H70, &HB0, _
        &H50, &H90, &H91, &H51, &H93, &H53, &H52, &H92, &H96, &H56, &H57, &H97, &H55, &H95, &H94, &H54, _
        &H9C, &H5C, &H5D, &H9D, &H5F, &H9F, &H9E, &H5E, &H5A, &H9A, &H9B, &H5B, &H99, &H59, &H58, &H98, _
        &H88, &H48, &H49, &H89, &H4B, &H8B, &H8A, &H4A, &H4E, &H8E, &H8F, &H4F, &H8D, &H4D, &H4C, &H8C, _
        &H44, &H84, &H85, &H45, &H87, &H47, &H46, &H86, &H82, &H42, &H43, &H83, &H41, &H81, &H80, &H40}

    Private Function CalcCRC16(ByVal sData As String) As UInt16
        Dim HighByte As UInt16
        Dim LowByte As UInt16
        Dim Index1 As Integer
        Dim i As Integer

        HighByte = &HFF
        LowByte = &HFF

        '---- Run for all bytes in the message
        For i = 0 To sData.Length - 1 Step 2
            '---- Calculate the message CRC16 value
            Index1 = LowByte Xor ByteFromArray(sData, i \ 2)
            LowByte = HighByte Xor CRCTable_High(Index1)
            HighByte = CRCTable_Low(Index1)
        Next i
        '---- Return the CRC16 (is hi and low byte switched)
        CalcCRC16 = (LowByte << 8) Or HighByte
    End Function


    ''' <summary>
    ''' The timeout is taken in milliseconds and applies to each attempt in SendAndRequestData.
    ''' </summary>
    Public Sub New(ByVal sComPort As String, ByVal i32BaudRate As Integer, ByVal eParity As Parity, ByVal eStopBits As StopBits, ByVal u16TimeOut As UShort)
        MyBase.New(sComPort, i32BaudRate, eParity, eStopBits)
        ' Modbus frames are binary and contain zero bytes, which must not be dropped. Mono never
        ' drops them and has no setter for this.
        Try
            Me.DiscardNull = False
        Catch ex As NotImplementedException
        End Try
        m_iTimeOut = u16TimeOut
    End Sub

    ''' <summary>
    ''' Mono's SerialPort never raises DataReceived: there this timer hands arriving bytes to its
    ''' handler while the port is open.
    ''' </summary>
    Private m_timPoll As System.Threading.Timer

    ''' <summary>
    ''' Shadows rather than overrides, so the Mono poll timer starts only when Open is called
    ''' through an MBMaster reference. The timer fires every 20 ms, first after 20 ms.
    ''' </summary>
    Public Shadows Sub Open()
        MyBase.Open()
        If Type.GetType("Mono.Runtime") IsNot Nothing Then
            m_timPoll = New System.Threading.Timer(AddressOf PollCallback, Nothing, 20, 20)
        End If
    End Sub

    ''' <summary>
    ''' The poll timer is disposed before the base port closes, so polling stops before the port
    ''' goes away.
    ''' </summary>
    Public Shadows Sub Close()
        If m_timPoll IsNot Nothing Then
            m_timPoll.Dispose()
            m_timPoll = Nothing
        End If
        MyBase.Close()
    End Sub

    ''' <summary>
    ''' Calls the DataReceived handler directly with no event arguments; the handler does not use
    ''' them. Exceptions are swallowed so the timer keeps firing.
    ''' </summary>
    Private Sub PollCallback(ByVal stateInfo As Object)
        Try
            If IsOpen AndAlso BytesToRead > 0 Then MBMaster_DataReceived(Me, Nothing)
        Catch ex As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Clamps the value to 0 through 10; for example, 15 becomes 10 and -2 becomes 0.
    ''' </summary>
    Public Sub SetRetries(ByVal iRetries As Integer)
        If iRetries < 0 Then iRetries = 0
        If iRetries > 10 Then iRetries = 10

        m_iRetries = iRetries
    End Sub


    ''' <summary>
    ''' Busy-waits up to iTimeout milliseconds and returns as soon as any byte is waiting in the
    ''' input buffer.
    ''' </summary>
    Public Function CheckBusForTraffic(ByVal iTimeout As Integer) As Boolean
        Dim dtTimeOut As Date

        dtTimeOut = Now.AddMilliseconds(iTimeout)

        ' Old bytes are cleared first, so only data that arrives within the window counts. The
        ' function returns True on the first byte seen. Meanwhile the DataReceived handler leaves
        ' incoming bytes alone.
        m_bRequestPending = True
        Try
            DiscardInBuffer()

            Do
                If BytesToRead > 0 Then Return True
                If Application.MessageLoop Then Application.DoEvents()
            Loop Until Now >= dtTimeOut
        Finally
            m_bRequestPending = False
        End Try

        Return False
    End Function

    ''' <summary>
    ''' Sends a complete frame, CRC included, and returns the whole reply as hex, address and CRC
    ''' included. It returns "" for async or broadcast requests and throws TimeoutException when all
    ''' attempts fail. Exception replies, whose function code has bit 7 set, are returned like
    ''' normal replies.
    ''' </summary>
    Private Function SendAndRequestData(ByVal sReqPdu As String, Optional ByVal bAsync As Boolean = False) As String
        Dim u8ReqData() As Byte
        Dim u8ResData() As Byte
        Dim i32Bytes As Integer
        Dim sResPdu As String = ""
        Dim iAttemps As Integer = 1
        Dim dtTimeout As Date
        Dim swModbus As IO.StreamWriter = Nothing
        Dim logBuf As String = ""

        If m_bLogging Then
            swModbus = New IO.StreamWriter("C:\MBMASTER.log", True, System.Text.Encoding.ASCII)
        End If

        ' However this ends, the DataReceived handler takes unsolicited bytes again.
        Try
L1:
            DiscardInBuffer()

            u8ReqData = HexStringToByteArray(sReqPdu)

            sResPdu = ""

            logBuf = ""


            RaiseEvent MBDataSend(sReqPdu)

            ' While this is True, the DataReceived handler leaves incoming bytes alone so this loop
            ' can read them. It is set before the request goes out, so that a quick reply stays
            ' here; a request that waits for no reply clears it again as it returns.
            m_bRequestPending = True

            '---- Send the request
            Write(u8ReqData, 0, u8ReqData.Length)

            If m_bLogging Then
                swModbus.WriteLine(System.Environment.TickCount.ToString("00000000") & " REQ: " & sReqPdu)
            End If

            '---- Report Slave ID to an actual not existing slave address will lead to a timeout, so we can't wait for a response in async mode
            If bAsync Or sReqPdu.Substring(0, 2) = "00" Then        'Broadcast will not create a response
                If m_bLogging Then
                    swModbus.Close()
                End If
                Return ""
            End If

            dtTimeout = Now.AddMilliseconds(m_iTimeOut)
            '---- wait for response
            Do
                i32Bytes = BytesToRead

                If i32Bytes > 0 Then
                    ' The array gets one spare element; only the first i32Bytes elements are read
                    ' and converted.
                    ReDim u8ResData(i32Bytes)
                    Read(u8ResData, 0, i32Bytes)

                    sResPdu = sResPdu & HexStringFromByteArray(u8ResData, i32Bytes)

                    ' Resynchronises on the reply start by dropping leading bytes until the
                    ' address and function code match the request. Function codes are compared
                    ' with bit 7 masked, so an exception reply 83 matches a request with 03.
                    ' Dropped bytes are collected in logBuf for the timeout log line.
                    While sResPdu.Length > 3
                        If (sResPdu.Substring(0, 2) <> sReqPdu.Substring(0, 2)) Or (ByteFromArray(sResPdu, 1) And 127) <> ByteFromArray(sReqPdu, 1) Then
                            logBuf = logBuf & sResPdu.Substring(0, 2)
                            sResPdu = sResPdu.Substring(2)
                        Else
                            Exit While
                        End If
                    End While

                    ' Once at least 4 bytes have gathered, the CRC over everything received
                    ' decides acceptance. A partial frame fails the check, so the loop keeps
                    ' reading and appending.
                    If sResPdu.Length >= 2 * MBMINPDULEN Then
                        If CalcCRC16(sResPdu) = 0 Then
                            If m_bLogging Then
                                swModbus.WriteLine(System.Environment.TickCount.ToString("00000000") & " RES: " & sResPdu)
                            End If

                            If m_bLogging Then
                                swModbus.Close()
                            End If

                            RaiseEvent MBDataReceived(sResPdu)
                            Return sResPdu
                        End If
                    End If

                End If

                ' The deadline is checked after every poll. For example, with a 100 ms timeout and
                ' m_iRetries = 3, the caller can wait about 300 ms before the exception.
                If Now > dtTimeout Then
                    If m_bLogging Then
                        swModbus.WriteLine(System.Environment.TickCount.ToString("00000000") & " TIMEOUT: " & logBuf & " " & sResPdu)
                    End If
                    'Timeout - Retry
                    If iAttemps < m_iRetries Then
                        iAttemps += 1
                        GoTo L1
                    Else
                        If m_bLogging Then
                            swModbus.Close()
                        End If
                        Throw New TimeoutException
                    End If
                End If

                ' On a thread that runs a message loop, its messages keep being processed during the
                ' busy wait, so event handlers can run before this call returns. Other threads, such
                ' as the poller's, pump nothing: under Mono that would take the UI thread's events.
                If Application.MessageLoop Then Application.DoEvents()
            Loop
        Finally
            m_bRequestPending = False
        End Try
    End Function


    Public Function ReadFifoQueue(ByVal u8SlaveAdr As Byte, ByVal u16FifoPtrAdr As Integer) As String
        Dim sData As String
        Dim sResponse As String

        sData = HexString(u8SlaveAdr, 2) & "18" & HexString(u16FifoPtrAdr, 4)
        Dim u16Crc16 As UInt16 = CalcCRC16(sData)
        sData = sData & HexString(u16Crc16, 4)
        Try
            sResponse = SendAndRequestData(sData)
            ReadFifoQueue = sResponse.Substring(2, sResponse.Length - 6)
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Function 10 (hex) writes registers from hex text sData that holds two bytes per register.
    ''' For 2 registers, sData "00010002" gives 4 bytes, so the byte-count field is 04.
    ''' </summary>
    Public Function WriteHoldingRegister(ByVal u8SlaveAdr As Byte, ByVal u16FirstRegister As Integer, ByVal u16CountRegister As Integer, ByVal sData As String) As String
        Dim u16Crc16 As UInt16
        Dim u8BytesCount As Integer
        Dim sResponse As String
        Dim sReqPdu As String

        u8BytesCount = sData.Length \ 2

        ' 246 bytes is 123 registers, which keeps the request within the frame size.
        If u8BytesCount > 246 Then Throw New Exception("Data length exceeded")

        ' The byte count must equal twice the register count, or an exception is thrown before
        ' anything is sent.
        If u8BytesCount <> u16CountRegister * 2 Then Throw New Exception("Count bytes not equal register count")


        sReqPdu = HexString(u8SlaveAdr, 2) & "10" & HexString(u16FirstRegister, 4) & HexString(u16CountRegister, 4) & HexString(u8BytesCount, 2) & sData
        u16Crc16 = CalcCRC16(sReqPdu)
        sReqPdu = sReqPdu & HexString(u16Crc16, 4)

        Try
            sResponse = SendAndRequestData(sReqPdu)
            WriteHoldingRegister = sResponse.Substring(2, sResponse.Length - 6)
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Function 04 with the first register and the register count, each as four hex digits.
    ''' </summary>
    Public Function ReadInputRegister(ByVal u8SlaveAdr As Byte, ByVal u16FirstRegister As Integer, ByVal u16CountRegister As Integer) As String
        Dim sData As String
        Dim sResponse As String

        sData = HexString(u8SlaveAdr, 2) & "04" & HexString(u16FirstRegister, 4) & HexString(u16CountRegister, 4)
        Dim u16Crc16 As UInt16 = CalcCRC16(sData)
        sData = sData & HexString(u16Crc16, 4)
        Try
            sResponse = SendAndRequestData(sData)
            ReadInputRegister = sResponse.Substring(2, sResponse.Length - 6)
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Function 08 with a four-digit sub-function, followed by the caller's data hex appended
    ''' unchanged.
    ''' </summary>
    Public Function ReadDiagnostics(ByVal u8SlaveAdr As Byte, ByVal u16SubFunction As Integer, ByVal sData As String) As String
        Dim sResponse As String

        sResponse = HexString(u8SlaveAdr, 2) & "08" & HexString(u16SubFunction, 4) & sData
        Dim u16Crc16 As UInt16 = CalcCRC16(sResponse)
        sResponse = sResponse & HexString(u16Crc16, 4)
        Try
            sResponse = SendAndRequestData(sResponse)
            ReadDiagnostics = sResponse.Substring(2, sResponse.Length - 6)
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Function 11 (hex) carries only the address and the function code.
    ''' </summary>
    Public Function ReportSlaveID(ByVal u8SlaveAdr As Byte) As String
        Dim sResponse As String

        sResponse = HexString(u8SlaveAdr, 2) & "11"
        Dim u16Crc16 As UInt16 = CalcCRC16(sResponse)
        sResponse = sResponse & HexString(u16Crc16, 4)
        Try
            sResponse = SendAndRequestData(sResponse)
            ReportSlaveID = sResponse.Substring(2, sResponse.Length - 6)
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' sRawData must already hold address, function code and data as hex; only the CRC is added.
    ''' The result is not trimmed, so address and CRC stay in it, and it is "" for async or address
    ''' 00.
    ''' </summary>
    Public Function SendRawData(ByVal sRawData As String, ByVal bAsync As Boolean) As String
        Dim sResponse As String

        sResponse = sRawData
        Dim u16Crc16 As UInt16 = CalcCRC16(sResponse)
        sResponse = sResponse & HexString(u16Crc16, 4)
        Try
            sResponse = SendAndRequestData(sResponse, bAsync)
            SendRawData = sResponse
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Runs on a thread other than the caller's (the port's event thread, or the poll timer under
    ''' Mono). It cancels any pending flush timer on every call. When a request is pending, nothing
    ''' is read and the leftover stays until the next unsolicited bytes arrive.
    ''' </summary>
    Private Sub MBMaster_DataReceived(ByVal sender As Object, ByVal e As SerialDataReceivedEventArgs) Handles MyBase.DataReceived
        Dim u8ResData() As Byte
        Dim i32Bytes As Integer
        Dim iOffset As Integer = 2 * MBMINPDULEN
        ' The leftover bytes and their timer are shared with TimeoutCallback.
        SyncLock m_oResLock
            If (Not m_timTimeout Is Nothing) Then
                m_timTimeout.Dispose()
                m_timTimeout = Nothing
            End If
            If Not m_bRequestPending Then
                i32Bytes = BytesToRead
                ReDim u8ResData(i32Bytes)

                Try
                    Read(u8ResData, 0, i32Bytes)

                    m_sResPdu = m_sResPdu & HexStringFromByteArray(u8ResData, i32Bytes)

                    ' Searches for the shortest prefix whose CRC is 0, starting at 8 characters
                    ' and growing one byte at a time. Each frame found is raised and cut off, and
                    ' the search restarts on the rest. An 8-byte frame is found after prefixes of
                    ' 8, 10, 12, 14 and 16 characters.
                    While iOffset <= m_sResPdu.Length
                        If CalcCRC16(m_sResPdu.Substring(0, iOffset)) = 0 Then
                            RaiseEvent MBDataReceived(m_sResPdu.Substring(0, iOffset))
                            m_sResPdu = m_sResPdu.Substring(iOffset)
                            iOffset = 2 * MBMINPDULEN
                        Else
                            iOffset += 2
                        End If
                    End While

                    If m_sResPdu.Length > 0 Then
                        m_timTimeout = New System.Threading.Timer(AddressOf TimeoutCallback, Nothing, 250, Timeout.Infinite)
                    End If
                Catch ex As Exception
                End Try
            End If
        End SyncLock
    End Sub

    ''' <summary>
    ''' Discards the unmatched leftover after reporting it through MBDataDisposed. Handlers run
    ''' while the lock is held, so DataReceived waits until they return.
    ''' </summary>
    Private Sub TimeoutCallback(ByVal stateInfo As Object)
        SyncLock m_oResLock
            ' New data may have cancelled the timer while this callback waited for the lock.
            If m_timTimeout Is Nothing Then Return
            m_timTimeout.Dispose()
            m_timTimeout = Nothing

            RaiseEvent MBDataDisposed(m_sResPdu)
            m_sResPdu = ""
        End SyncLock
    End Sub

    ''' <summary>
    ''' Raised before each write, including every retry, with the full request hex, CRC included.
    ''' </summary>
    Public Event MBDataSend(ByVal sMBPDU As String)
    ''' <summary>
    ''' Raised both for the reply a request returns and for each unsolicited frame, in both cases
    ''' with address and CRC.
    ''' </summary>
    Public Event MBDataReceived(ByVal sMBPDU As String)
    ''' <summary>
    ''' Carries unsolicited bytes that never formed a valid frame before they are dropped.
    ''' </summary>
    Public Event MBDataDisposed(ByVal sMBPDU As String)

End Class
