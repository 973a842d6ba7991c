' Stand-in for Windows' device query (WMI through System.Management), which Mono does not
' implement. For the serial-port device class it answers one object for each serial device node
' in /dev, named "Serial port (<node>)", the way GetSerialFriendlyNames pairs it with
' SerialPort.GetPortNames.

Namespace System.Management

    Public Class ManagementObjectSearcher
        Private Const PortsClassGuid As String = "{4D36E978-E325-11CE-BFC1-08002BE10318}"
        Private ReadOnly m_sQuery As String

        Public Sub New(ByVal queryString As String)
            m_sQuery = queryString
        End Sub

        Public Function [Get]() As ManagementObjectCollection
            Dim oList As New ManagementObjectCollection
            If m_sQuery.ToUpperInvariant.Contains(PortsClassGuid) AndAlso IO.Directory.Exists("/dev") Then
                For Each sPattern As String In New String() {"ttyS*", "ttyUSB*", "ttyACM*"}
                    For Each sNode As String In IO.Directory.GetFiles("/dev", sPattern)
                        oList.Add(New ManagementObject("Serial port (" & sNode & ")"))
                    Next
                Next
            End If
            Return oList
        End Function
    End Class

    Public Class ManagementObjectCollection
        Inherits Collections.ObjectModel.Collection(Of ManagementObject)
    End Class

    Public Class ManagementObject
        Private ReadOnly m_sName As String

        Friend Sub New(ByVal sName As String)
            m_sName = sName
        End Sub

        Default Public ReadOnly Property Item(ByVal propertyName As String) As Object
            Get
                If propertyName = "Name" Then Return m_sName
                Return Nothing
            End Get
        End Property
    End Class

End Namespace
