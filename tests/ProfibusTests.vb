''' <summary>
''' The Profibus slave window, Profibus online behind the licence check, the live list and the
''' licence dialog.
''' </summary>
Public Class ProfibusTests
    Implements IDisposable

    ''' <summary>
    ''' The main window every test drives; xUnit builds a new instance of this class for each test,
    ''' so each test opens its own window here and closes it in Dispose.
    ''' </summary>
    Private ReadOnly m_oMain As frmMain

    Public Sub New()
        ' These registry values are written before StartMain so they are already in place when the
        ' main window starts up with Profibus on and Modbus off.
        MyRegistry.RegWriteValue("ProfiBusActive", "True")
        MyRegistry.RegWriteValue("ModBusActive", "False")
        MyRegistry.RegWriteValue("SoftingPBHW", "1")
        m_oMain = StartMain()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        CloseMain(m_oMain)
    End Sub

    ''' <summary>
    ''' Opens a slave window through the same menu item a user clicks, then takes the last Profibus
    ''' slave child of the main window. It fills slave address 5 with one output row of value 4660
    ''' and one empty input row, which the tests below check against.
    ''' </summary>
    Private Function NewSlave() As frmProfiBusSlave
        m_oMain.NewProfibusToolStripMenuItem.PerformClick()
        Dim oSlave As frmProfiBusSlave = m_oMain.MdiChildren.OfType(Of frmProfiBusSlave).Last
        oSlave.txtSlaveAddr.Text = "5"
        oSlave.txtParameter.Text = "8801140BABCD"
        oSlave.txtConfig.Text = "1121"
        oSlave.txtUsrPrm.Text = "00"
        ' The row cells are tag name, data type, two zeros and the value, so the value sits in
        ' cell index 4, which the online test reads and writes.
        oSlave.dgvOutputs.Rows.Add("setpoint", "dtWord", 0, 0, "4660")
        oSlave.dgvInputs.Rows.Add("actual", "dtWord", 0, 0, "")
        Return oSlave
    End Function

    ''' <summary>
    ''' The master that InitializeProfiBusHW sets up once its licence is accepted, which the
    ''' stand-in never does: only this test's call puts it behind the licence check.
    ''' </summary>
    Private Sub HandMaster()
        ' The steps run in this order: start the master, hand it to the main window, set its FDL
        ' parameters, then initialise it, where 0 means success.
        Dim oMaster As New SISDKWrapperLib.SISDKMaster
        oMaster.StartBehindLicenceCheck()
        m_oMain.oProfiBusMaster = oMaster
        m_oMain.oProfiBusMaster.SetFDLParameter("2;3;100;11;60;0;1;50000;1;126;1;")
        Assert.Equal(0, m_oMain.oProfiBusMaster.Initialize("0"))
    End Sub

    <Fact>
    Public Sub SlaveFile_KeepsEveryFieldAndRow()
        Dim oSlave As frmProfiBusSlave = NewSlave()
        Dim sFile As String = Path.Combine(TempFolder, "slave.PSX")
        ' Saves the slave to a file and loads it into a second, separate slave window, so every
        ' checked value has to survive the file.
        Assert.True(oSlave.SaveAsXMLFile(sFile))
        Dim oLoaded As New frmProfiBusSlave
        Assert.True(oLoaded.LoadXMLFile(sFile))
        ' The address is checked through the m_iSlaveAdr field rather than the text box.
        Assert.Equal(5, oLoaded.m_iSlaveAdr)
        Assert.Equal({"8801140BABCD", "1121", "00"}, {oLoaded.txtParameter.Text, oLoaded.txtConfig.Text, oLoaded.txtUsrPrm.Text})
        Assert.Equal("4660", SlaveForms.TableToList(oLoaded.dgvOutputs)(0).Wert)
        Assert.Equal("actual", SlaveForms.TableToList(oLoaded.dgvInputs)(0).TagName)
        oLoaded.Dispose()
    End Sub

    <Fact>
    Public Sub Online_EchoesOutputsIntoInputsUntilOffline()
        Dim oSlave As frmProfiBusSlave = NewSlave()
        HandMaster()
        ' Connect only brings the slave to CONNECTED. ModeOperate is what moves it to OPERATE, and
        ' from then on the output value 4660 appears in the input cell.
        Assert.True(oSlave.Connect())
        Assert.Equal("CONNECTED", oSlave.txtState.Text)
        Assert.Equal(0, m_oMain.oProfiBusMaster.ModeOperate())
        Assert.Equal("OPERATE", oSlave.txtState.Text)
        Assert.Equal("4660", oSlave.dgvInputs.Rows(0).Cells(4).Value)
        ' Only the output cell is changed here, with no further call, yet the input cell must
        ' follow at once.
        oSlave.dgvOutputs.Rows(0).Cells(4).Value = "513"
        Assert.Equal("513", oSlave.dgvInputs.Rows(0).Cells(4).Value)
        ' HandMaster never sets m_bConnected, so it is set here first. The offline click must then
        ' drop the master and disconnect the slave.
        m_oMain.m_bConnected = True
        m_oMain.OfflineToolStripButton_Click(Nothing, EventArgs.Empty)
        Assert.Equal("NOT CONNECTED", oSlave.txtState.Text)
        Assert.Null(m_oMain.oProfiBusMaster)
        Assert.False(oSlave.m_bConnected)
    End Sub

    <Fact>
    Public Sub Connect_ShowsTheMastersErrorForABadAddress()
        Dim oSlave As frmProfiBusSlave = NewSlave()
        ' 126 lies outside the 0 to 125 range named in the master's message, so Connect returns
        ' False and exactly one message is shown.
        oSlave.txtSlaveAddr.Text = "126"
        HandMaster()
        Using oDialogs As New DialogWatcher
            Assert.False(oSlave.Connect())
            Assert.Equal("Error code: 0x00000002" & vbCrLf & "Slave address outside 0 to 125", oDialogs.Messages.Single)
        End Using
        Assert.False(oSlave.m_bConnected)
    End Sub

    <Fact>
    Public Sub LiveList_ListsTheSlaveAndTheMaster()
        Dim aItems As String() = Nothing
        Using oDialogs As New DialogWatcher(Sub(oForm)
                                                ' Reads the live list's items while the window is
                                                ' open, then closes it.
                                                aItems = CType(oForm, frmLiveList).lvwAdr.Items.Cast(Of String).ToArray
                                                oForm.Close()
                                            End Sub)
            HandMaster()
            NewSlave().Connect()
            m_oMain.oProfiBusMaster.ModeOperate()
            m_oMain.LiveListToolStripButton.PerformClick()
        End Using
        ' The master at address 2 is listed before the slave at address 5.
        Assert.Equal({"02: Master in Ring", "05: Slave  Ident: ABCD  DefaultConfig: 1121"}, aItems)
    End Sub

    <Fact>
    Public Sub RefusedLicence_AsksForLicenceDataUntilCancelled()
        Dim sLicenseFile As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "license.dat")
        ' Empties license.dat beside the test binaries so that the licence check refuses it.
        File.WriteAllText(sLicenseFile, "")
        Dim iShown As Integer = 0
        Using oDialogs As New DialogWatcher(Sub(oForm)
                                                Dim oLicense As frmLicense = oForm
                                                iShown += 1
                                                oLicense.txtName.Text = "Tester"
                                                oLicense.txtSerial.Text = "42"
                                                ' The first showing submits the name and serial with
                                                ' OK. The licence is still refused, so the dialog
                                                ' comes back and the second showing cancels, which
                                                ' gives two showings and two messages.
                                                If iShown = 1 Then oLicense.OK.PerformClick() Else oLicense.Cancel.PerformClick()
                                            End Sub)
            Assert.False(m_oMain.InitializeProfiBusHW())
            Assert.Equal({"Without valid licence data the Profibus master can't be used.", "The Profibus master could not be initialised." & vbCrLf & "Error code: 0x00000004" & vbCrLf & "No valid licence"}, oDialogs.Messages)
        End Using
        Assert.Equal(2, iShown)
        ' The submitted name and serial are written to the file with an empty key.
        Assert.Equal("<license><name>Tester</name><serial>42</serial><key></key></license>", File.ReadAllText(sLicenseFile))
        ' After the refusal the main window holds no master, ActPBMaster is 2, and the first item
        ' of the status strip reports Profibus as not connected.
        Assert.Equal(2, m_oMain.ActPBMaster)
        Assert.Null(m_oMain.oProfiBusMaster)
        Assert.Equal("Profibus:NOT CONNECTED", m_oMain.StatusStrip.Items(0).Text)
    End Sub

End Class
