' Helpers for choosing and configuring a serial port. GetSerialFriendlyNames pairs each port name
' the system reports with the display name of a matching Plug and Play device. EnumFromString
' turns a parity word into the Parity enum, and SerialPortWrapper builds a SerialPort from those
' settings.
Imports System.IO.Ports
Imports System.Management

Module SerialPortHelper
    ''' <summary>
    ''' Die installierten seriellen Ports mit FriendlyName ausgeben.
    ''' </summary>
    ''' <returns>Enthält die gefunden Zuordnungen als Schlüssel-Wert Paar. Key=COM1 Value=Intel(R) ...</returns>
    ''' <remarks></remarks>
    Public Function GetSerialFriendlyNames() As Dictionary(Of String, String)
        Dim SerialFriendlyNames As New Dictionary(Of String, String)

        'Auflistung aller ComPorts
        Dim PortNames As String() = IO.Ports.SerialPort.GetPortNames

        Dim deviceList As Management.ManagementObjectSearcher = New Management.ManagementObjectSearcher("Select * from Win32_PnPEntity Where ClassGuid='{4D36E978-E325-11CE-BFC1-08002BE10318}'")

        Dim devices As ManagementObjectCollection = deviceList.Get

        Dim device As Management.ManagementObject
        Dim friendlyName As String

        For Each device In devices
            friendlyName = device.Item("Name")
            For Each s As String In PortNames
                ' A device is matched when its name ends with the port in parentheses, for example
                ' "(COM3)"; Add throws if two devices match the same port.
                If friendlyName.EndsWith(String.Format("({0})", s)) Then
                    SerialFriendlyNames.Add(s, friendlyName)
                End If
            Next
        Next

        GetSerialFriendlyNames = SerialFriendlyNames

    End Function

    Public Function EnumFromString(ByVal sParity As String) As IO.Ports.Parity

        ' Compared in upper case, so "odd" and "Odd" both match; any other text, including "Mark"
        ' or "Space", gives Even.
        If sParity.ToUpper = "NONE" Then
            EnumFromString = IO.Ports.Parity.None
        ElseIf sParity.ToUpper = "ODD" Then
            EnumFromString = IO.Ports.Parity.Odd
        Else
            EnumFromString = IO.Ports.Parity.Even
        End If

    End Function

End Module

Public Class SerialPortWrapper
    Inherits IO.Ports.SerialPort

    Public Sub New(ByVal valComPort As String, ByVal valBaudRate As Integer, ByVal valParity As IO.Ports.Parity, ByVal valStopBits As IO.Ports.StopBits)

        Me.PortName = valComPort                ' Beispiel: valComPort = "COM3"
        Me.BaudRate = valBaudRate
        Me.Parity = valParity
        ' Data bits are fixed at 8; the port is only configured here, not opened.
        Me.DataBits = 8
        Me.StopBits = valStopBits

    End Sub

End Class
