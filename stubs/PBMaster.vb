' Stand-in for the Profibus DP master drivers (a Siemens SimaticNet CP and a Softing card, used
' through their COM type libraries), which are not on this machine. Both masters share one plain
' simulation of a bus: slaves that are added echo the outputs written to them as their inputs
' while the master operates. The licence check always refuses, and a master that is not behind it
' does not initialise: Profibus online and the live list stop at the licence. Only a test's own
' call of StartBehindLicenceCheck puts a master behind it.

Namespace PTMINTERFACESLib

    Public Interface IPBMasterInterface
        Property SlaveWatchdog() As Integer
        Function Initialize(ByVal bstrPort As String) As Integer
        Function Deinitialize() As Integer
        Function SetFDLParameter(ByVal bstrParameter As String) As Integer
        Function GetFDLParameter() As String
        Function ModeOperate() As Integer
        Function ModeStop() As Integer
        Function IsOperating() As Integer
        Function GetErrorDescription(ByVal lErr As Integer) As String
        Function GetLiveList() As String
        Function GetVersion() As String
        Function LicSetLicenseString(ByVal bstrLicense As String) As Integer
        Function LicGetLicenseInfo() As String
        Function LicGetHWKey() As String
        Function GetSlaveIdent(ByVal lSlaveAdr As Integer) As String
        Function GetSlaveConfig(ByVal lSlaveAdr As Integer) As String
        Function AddSlave(ByVal lSlaveAdr As Integer, ByVal bstrParameter As String, ByVal bstrConfig As String, ByVal bstrUsrPrm As String) As Integer
        Function RemoveSlave(ByVal lSlaveAdr As Integer) As Integer
        Function WriteOutputs(ByVal lSlaveAdr As Integer, ByVal bstrData As String) As Integer
    End Interface

    Public Interface PBMasterInterface
        Inherits IPBMasterInterface
        Event DataChange(ByVal lSlaveAdr As Integer, ByVal bstrData As String)
        Event StateChange(ByVal lSlaveAdr As Integer, ByVal lState As Integer, ByVal bstrState As String)
    End Interface

    ''' <summary>
    ''' The simulated bus behind both master stand-ins.
    ''' </summary>
    Public Class SimulatedPBMaster
        Implements PBMasterInterface

        Public Const ERR_NOT_INITIALIZED As Integer = 1
        Public Const ERR_INVALID_ADDRESS As Integer = 2
        Public Const ERR_SLAVE_NOT_ADDED As Integer = 3
        Public Const ERR_NO_LICENCE As Integer = 4

        Private Class SimSlave
            Public Parameter As String
            Public Config As String
            Public Outputs As String = ""
        End Class

        Private m_bInitialized As Boolean
        Private m_bBehindLicenceCheck As Boolean
        Private m_bOperating As Boolean
        Private m_iWatchdog As Integer
        Private m_sFDLParameter As String = ""
        Private ReadOnly m_Slaves As New Dictionary(Of Integer, SimSlave)

        Public Event DataChange(ByVal lSlaveAdr As Integer, ByVal bstrData As String) Implements PBMasterInterface.DataChange
        Public Event StateChange(ByVal lSlaveAdr As Integer, ByVal lState As Integer, ByVal bstrState As String) Implements PBMasterInterface.StateChange

        Public Property SlaveWatchdog() As Integer Implements IPBMasterInterface.SlaveWatchdog
            Get
                Return m_iWatchdog
            End Get
            Set(ByVal value As Integer)
                m_iWatchdog = value
            End Set
        End Property

        ''' <summary>
        ''' For tests only, the program never calls it: lets this master initialise as if its
        ''' licence had been accepted.
        ''' </summary>
        Public Sub StartBehindLicenceCheck()
            m_bBehindLicenceCheck = True
        End Sub

        Public Function Initialize(ByVal bstrPort As String) As Integer Implements IPBMasterInterface.Initialize
            If Not m_bBehindLicenceCheck Then Return ERR_NO_LICENCE
            m_bInitialized = True
            Return 0
        End Function

        Public Function Deinitialize() As Integer Implements IPBMasterInterface.Deinitialize
            m_bOperating = False
            m_bInitialized = False
            m_Slaves.Clear()
            Return 0
        End Function

        Public Function SetFDLParameter(ByVal bstrParameter As String) As Integer Implements IPBMasterInterface.SetFDLParameter
            m_sFDLParameter = bstrParameter
            Return 0
        End Function

        Public Function GetFDLParameter() As String Implements IPBMasterInterface.GetFDLParameter
            Return m_sFDLParameter
        End Function

        Public Function ModeOperate() As Integer Implements IPBMasterInterface.ModeOperate
            If Not m_bInitialized Then Return ERR_NOT_INITIALIZED
            m_bOperating = True
            RaiseEvent StateChange(-1, 1, "OPERATE")
            For Each oEntry As KeyValuePair(Of Integer, SimSlave) In New Dictionary(Of Integer, SimSlave)(m_Slaves)
                If oEntry.Value.Outputs <> "" Then RaiseEvent DataChange(oEntry.Key, oEntry.Value.Outputs)
            Next
            Return 0
        End Function

        Public Function ModeStop() As Integer Implements IPBMasterInterface.ModeStop
            If Not m_bInitialized Then Return ERR_NOT_INITIALIZED
            m_bOperating = False
            RaiseEvent StateChange(-1, 0, "STOP")
            Return 0
        End Function

        Public Function IsOperating() As Integer Implements IPBMasterInterface.IsOperating
            Return If(m_bOperating, 1, 0)
        End Function

        Public Function GetErrorDescription(ByVal lErr As Integer) As String Implements IPBMasterInterface.GetErrorDescription
            Select Case lErr
                Case 0
                    Return "No error"
                Case ERR_NOT_INITIALIZED
                    Return "Master not initialized"
                Case ERR_INVALID_ADDRESS
                    Return "Slave address outside 0 to 125"
                Case ERR_SLAVE_NOT_ADDED
                    Return "Slave not added"
                Case ERR_NO_LICENCE
                    Return "No valid licence"
            End Select
            Return "Unknown error"
        End Function

        ''' <summary>
        ''' One status byte per address 0 to 126: 00 a slave, 02 the master ready, 03 the master
        ''' operating, FF no station.
        ''' </summary>
        Public Function GetLiveList() As String Implements IPBMasterInterface.GetLiveList
            Dim sList As New System.Text.StringBuilder
            Dim iMaster As Integer = 2
            Integer.TryParse(m_sFDLParameter.Split(";"c)(0), iMaster)
            For iAdr As Integer = 0 To 126
                If iAdr = iMaster Then
                    sList.Append(If(m_bOperating, "03", "02"))
                ElseIf m_Slaves.ContainsKey(iAdr) Then
                    sList.Append("00")
                Else
                    sList.Append("FF")
                End If
            Next
            Return sList.ToString
        End Function

        Public Function GetVersion() As String Implements IPBMasterInterface.GetVersion
            Return "1.0 (stand-in)"
        End Function

        Public Function LicSetLicenseString(ByVal bstrLicense As String) As Integer Implements IPBMasterInterface.LicSetLicenseString
            If String.IsNullOrEmpty(bstrLicense) Then Return &H80000001
            Return &H80000000
        End Function

        Public Function LicGetLicenseInfo() As String Implements IPBMasterInterface.LicGetLicenseInfo
            Return "stand-in master without a licence"
        End Function

        Public Function LicGetHWKey() As String Implements IPBMasterInterface.LicGetHWKey
            Return ""
        End Function

        ''' <summary>
        ''' The ident number travels in bytes 4 and 5 of the parameter data.
        ''' </summary>
        Public Function GetSlaveIdent(ByVal lSlaveAdr As Integer) As String Implements IPBMasterInterface.GetSlaveIdent
            If Not m_Slaves.ContainsKey(lSlaveAdr) OrElse m_Slaves(lSlaveAdr).Parameter.Length < 12 Then Return ""
            Return m_Slaves(lSlaveAdr).Parameter.Substring(8, 4)
        End Function

        Public Function GetSlaveConfig(ByVal lSlaveAdr As Integer) As String Implements IPBMasterInterface.GetSlaveConfig
            If Not m_Slaves.ContainsKey(lSlaveAdr) Then Return ""
            Return m_Slaves(lSlaveAdr).Config
        End Function

        Public Function AddSlave(ByVal lSlaveAdr As Integer, ByVal bstrParameter As String, ByVal bstrConfig As String, ByVal bstrUsrPrm As String) As Integer Implements IPBMasterInterface.AddSlave
            If Not m_bInitialized Then Return ERR_NOT_INITIALIZED
            If lSlaveAdr < 0 Or lSlaveAdr > 125 Then Return ERR_INVALID_ADDRESS
            m_Slaves(lSlaveAdr) = New SimSlave With {.Parameter = If(bstrParameter, ""), .Config = If(bstrConfig, "")}
            Return 0
        End Function

        Public Function RemoveSlave(ByVal lSlaveAdr As Integer) As Integer Implements IPBMasterInterface.RemoveSlave
            If Not m_bInitialized Then Return ERR_NOT_INITIALIZED
            If Not m_Slaves.Remove(lSlaveAdr) Then Return ERR_SLAVE_NOT_ADDED
            Return 0
        End Function

        Public Function WriteOutputs(ByVal lSlaveAdr As Integer, ByVal bstrData As String) As Integer Implements IPBMasterInterface.WriteOutputs
            If Not m_bInitialized Then Return ERR_NOT_INITIALIZED
            If Not m_Slaves.ContainsKey(lSlaveAdr) Then Return ERR_SLAVE_NOT_ADDED
            m_Slaves(lSlaveAdr).Outputs = bstrData
            If m_bOperating Then RaiseEvent DataChange(lSlaveAdr, bstrData)
            Return 0
        End Function
    End Class

End Namespace

Namespace SIMNETDPWRAPPERLib
    ''' <summary>
    ''' Stand-in for the SimaticNet CP master.
    ''' </summary>
    Public Class SimNetDPMaster
        Inherits PTMINTERFACESLib.SimulatedPBMaster
    End Class
End Namespace

Namespace SISDKWrapperLib
    ''' <summary>
    ''' Stand-in for the Softing card master.
    ''' </summary>
    Public Class SISDKMaster
        Inherits PTMINTERFACESLib.SimulatedPBMaster
    End Class
End Namespace
