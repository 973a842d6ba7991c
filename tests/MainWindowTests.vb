''' <summary>
''' Jobs of the main window: start, files, workspaces, recent lists, bus switches, views.
''' </summary>
Public Class MainWindowTests
    Implements IDisposable

    ''' <summary>
    ''' Each test that starts the window sets this, so Dispose can close it; tests that never start
    ''' it leave it Nothing.
    ''' </summary>
    Private m_oMain As frmMain

    Public Sub Dispose() Implements IDisposable.Dispose
        If m_oMain IsNot Nothing Then CloseMain(m_oMain)
    End Sub

    <Fact>
    Public Sub Start_ResetsAnUnknownLanguageAndTranslatesEveryText()
        ' 4711 is no known language id, so startup must warn once, write back 1033 and show
        ' English texts.
        MyRegistry.RegWriteValue("Language", "4711")
        MyRegistry.RegWriteValue("ProfiBusActive", "True")
        MyRegistry.RegWriteValue("ModBusActive", "False")
        ' These values are read at startup: the ProfiBus button is checked from them, and the
        ' workspace path becomes the first recent workspace.
        MyRegistry.RegWriteValue("MRUWorkspaceList1", "/tmp/plant.PWX")
        ' The watcher must be running before StartMain, because the warning box opens while the
        ' window loads and would otherwise block Show.
        Using oDialogs As New DialogWatcher
            m_oMain = StartMain()
            Assert.Equal({"Illegal language id. Resetting to default!"}, oDialogs.Messages)
        End Using
        Assert.Equal("1033", RegistryValue("Language"))
        Assert.Equal("&File", m_oMain.FileMenu.Text)
        Assert.Equal("Fieldbus Test Master", m_oMain.Text)
        ' Item 1 of the status strip carries the Modbus state.
        Assert.Equal("Modbus:NOT CONNECTED", m_oMain.StatusStrip.Items(1).Text)
        Assert.True(m_oMain.ProfiBusToolStripButton.Checked)
        Assert.Equal("/tmp/plant.PWX", m_oMain.MRUWorkspaceList.MruListArray(0))
    End Sub

    <Fact>
    Public Sub NewSlaveWindows_AreCountedAndEnableSaving()
        m_oMain = StartMain()
        Assert.False(m_oMain.SaveToolStripButton.Enabled)
        m_oMain.NewModbusToolStripMenuItem.PerformClick()
        m_oMain.NewPBToolStripButton.PerformClick()
        ' Pump lets the new child windows finish loading before the count is read.
        Pump()
        Assert.Equal(2, m_oMain.m_ChildCount)
        Assert.True(m_oMain.SaveToolStripButton.Enabled)
        Assert.Equal(1, m_oMain.MdiChildren.OfType(Of frmModBusSlave).Count)
        ' An unsaved ProfiBus slave window is titled with just an asterisk.
        Assert.Equal("*", m_oMain.MdiChildren.OfType(Of frmProfiBusSlave).Single.Text)
        m_oMain.CloseAllToolStripMenuItem.PerformClick()
        Pump()
        Assert.Equal(0, m_oMain.m_ChildCount)
        Assert.False(m_oMain.SaveToolStripButton.Enabled)
    End Sub

    ''' <summary>
    ''' Writes a Modbus slave file through a window that is never shown, then disposes the window;
    ''' the path is returned so that calls can be nested.
    ''' </summary>
    Private Function SavedModbusSlave(ByVal sFile As String, ByVal sAddress As String) As String
        Dim oSlave As New frmModBusSlave
        oSlave.txtSlaveAddr.Text = sAddress
        Assert.True(oSlave.SaveAsXMLFile(sFile))
        oSlave.Dispose()
        Return sFile
    End Function

    <Fact>
    Public Sub CommandLine_OpensSlaveFilesAndWorkspaces()
        Dim sDir As String = TempFolder()
        SavedModbusSlave(Path.Combine(sDir, "plant_Slave00.PSY"), "9")
        Dim oWorkspace As New WorkspaceCollection
        ' The entry names its slave file without a folder, yet opening the workspace from the
        ' command line must still find slave 9 in the workspace's folder.
        oWorkspace.Add(New WorkspaceEntry With {.m_Filename = "plant_Slave00.PSY", .m_Width = 500, .m_Height = 400})
        WorkspaceCollection.SerializeObject(Path.Combine(sDir, "plant.PWX"), oWorkspace)
        Assert.Equal("plant_Slave00.PSY", WorkspaceCollection.DeserializeObject(Path.Combine(sDir, "plant.PWX"))(0).m_Filename)
        ' An empty list of extra types must serialize and read back the same entries.
        WorkspaceCollection.SerializeObject(Path.Combine(sDir, "extra.PWX"), oWorkspace, New Type() {})
        Assert.Equal("plant_Slave00.PSY", WorkspaceCollection.DeserializeObject(Path.Combine(sDir, "extra.PWX"), New Type() {})(0).m_Filename)
        Dim sBroken As String = Path.Combine(sDir, "broken.PSX")
        ' The root element is never closed, so loading this file fails.
        File.WriteAllText(sBroken, "<PTMFile>")
        Dim sSingle As String = SavedModbusSlave(Path.Combine(sDir, "single.PSY"), "4")
        Using oDialogs As New DialogWatcher
            ' The arguments open in order: the single file, then the workspace's slave, then the
            ' broken file, which gives a message and no window.
            m_oMain = StartMain(sSingle, Path.Combine(sDir, "plant.PWX"), sBroken)
            Assert.Equal({"The file could not be loaded:" & vbCrLf & sBroken}, oDialogs.Messages)
        End Using
        Dim aAddresses = m_oMain.MdiChildren.OfType(Of frmModBusSlave).Select(Function(o) o.txtSlaveAddr.Text)
        Assert.Equal({"4", "9"}, aAddresses)
        Assert.Equal(2, m_oMain.MdiChildren.Length)
        Assert.Equal(sSingle, m_oMain.MRUFilesList.MruListArray(0))
    End Sub

    <Fact>
    Public Sub Open_ShowsTheDialogAndRecentFilesReopenOrDropSlaves()
        m_oMain = StartMain()
        Using oDialogs As New DialogWatcher
            ' With no handler, the watcher cancels the open dialog, so one dialog is counted and
            ' nothing loads.
            m_oMain.OpenToolStripButton.PerformClick()
            Assert.Single(oDialogs.Dialogs)
        End Using
        Dim sDir As String = TempFolder()
        Dim sGood As String = SavedModbusSlave(Path.Combine(sDir, "good.PSY"), "12")
        Dim sBroken As String = Path.Combine(sDir, "broken.PSX")
        File.WriteAllText(sBroken, "<PTMFile>")
        m_oMain.MRUFilesList.AddNewFile(sGood)
        ' The file added last becomes entry 0, so the first click tries the broken file.
        m_oMain.MRUFilesList.AddNewFile(sBroken)
        Using oDialogs As New DialogWatcher
            m_oMain.MRUFileToolStripMenuItem.DropDownItems(0).PerformClick()
            Assert.Equal({"The file could not be loaded:" & vbCrLf & sBroken}, oDialogs.Messages)
        End Using
        ' A file that fails to load is dropped from the list, which moves the good file up to
        ' entry 0.
        Assert.DoesNotContain(sBroken, m_oMain.MRUFilesList.MruListArray.Cast(Of String))
        Assert.Empty(m_oMain.MdiChildren)
        m_oMain.MRUFileToolStripMenuItem.DropDownItems(0).PerformClick()
        Assert.Equal("12", m_oMain.MdiChildren.OfType(Of frmModBusSlave).Single.txtSlaveAddr.Text)
    End Sub

    <Fact>
    Public Sub Save_WritesTheActiveSlaveOrAsksForAName()
        m_oMain = StartMain()
        Dim sFile As String = SavedModbusSlave(Path.Combine(TempFolder, "slave.PSY"), "1")
        m_oMain.MRUFilesList.AddNewFile(sFile)
        m_oMain.MRUFileToolStripMenuItem.DropDownItems(0).PerformClick()
        Dim oSlave As frmModBusSlave = m_oMain.MdiChildren.OfType(Of frmModBusSlave).Single
        ' Save works on the active child, so the reopened slave is activated before it is edited.
        oSlave.Activate()
        oSlave.txtSlaveAddr.Text = "33"
        m_oMain.SaveToolStripButton.PerformClick()
        Assert.Contains("<m_iSlaveAdr>33</m_iSlaveAdr>", File.ReadAllText(sFile))
        ' Once the loaded slave is closed, Save on a new untitled slave has no file to write and
        ' shows one dialog for a name.
        oSlave.Close()
        m_oMain.NewModbusToolStripMenuItem.PerformClick()
        Using oDialogs As New DialogWatcher
            m_oMain.SaveToolStripMenuItem.PerformClick()
            Assert.Single(oDialogs.Dialogs)
        End Using
    End Sub

    <Fact>
    Public Sub Workspace_SavesSlavesBesideItAndReopensThem()
        m_oMain = StartMain()
        Using oDialogs As New DialogWatcher
            ' With no child windows, both commands still show their file dialog, and the watcher
            ' cancels both.
            m_oMain.WorkspaceSaveAsToolStripMenuItem.PerformClick()
            m_oMain.OpenWorkspaceToolStripMenuItem.PerformClick()
            Assert.Equal(2, oDialogs.Dialogs.Count)
        End Using
        m_oMain.NewProfibusToolStripMenuItem.PerformClick()
        m_oMain.NewModbusToolStripMenuItem.PerformClick()
        Dim oModbus As frmModBusSlave = m_oMain.MdiChildren.OfType(Of frmModBusSlave).Single
        oModbus.txtSlaveAddr.Text = "21"
        oModbus.SetBounds(30, 40, 520, 410)
        Dim sDir As String = TempFolder()
        Dim sWorkspace As String = Path.Combine(sDir, "plant.PWX")
        ' The current directory is moved elsewhere, so the slave files must land beside the
        ' workspace and not in the current directory.
        Environment.CurrentDirectory = TempFolder()
        Assert.True(CallPrivate(m_oMain, "WorkspaceSave", sWorkspace))
        ' Slave files are named after the workspace and numbered in window order, with ProfiBus
        ' saved as PSX and Modbus as PSY.
        Assert.True(File.Exists(Path.Combine(sDir, "plant_Slave00.PSX")))
        Assert.True(File.Exists(Path.Combine(sDir, "plant_Slave01.PSY")))
        m_oMain.CloseAllToolStripMenuItem.PerformClick()
        m_oMain.MRUWorkspaceList.AddNewFile(sWorkspace)
        m_oMain.MRUWorkspaceToolStripMenuItem.DropDownItems(0).PerformClick()
        Dim oReopened As frmModBusSlave = m_oMain.MdiChildren.OfType(Of frmModBusSlave).Single
        Assert.Equal("21", oReopened.txtSlaveAddr.Text)
        ' The workspace restores each window's bounds as well as its content.
        Assert.Equal(New Rectangle(30, 40, 520, 410), oReopened.Bounds)
        Assert.Single(m_oMain.MdiChildren.OfType(Of frmProfiBusSlave))
    End Sub

    <Fact>
    Public Sub RecentListsAndBusSwitches_AreKeptAcrossRuns()
        MyRegistry.RegWriteValue("ModBusActive", "False")
        MyRegistry.RegWriteValue("ModbusSerialPort", "/dev/ttyUSB9")
        m_oMain = StartMain()
        ' Clicking the Modbus button connects through the port read from the registry.
        m_oMain.ModBusToolStripbutton.PerformClick()
        Assert.Equal("Modbus: connected via /dev/ttyUSB9", m_oMain.StatusStrip.Items(1).Text)
        m_oMain.MRUFilesList.AddNewFile("/tmp/first.PSY")
        m_oMain.MRUWorkspaceList.AddNewFile("/tmp/plant.PWX")
        ' Closing the window stores the bus switches and both recent lists for the next start.
        CloseMain(m_oMain)
        Assert.Equal("True", RegistryValue("ModBusActive"))
        m_oMain = StartMain()
        Assert.True(m_oMain.ModBusToolStripbutton.Checked)
        Assert.Equal({"/tmp/first.PSY"}, m_oMain.MRUFilesList.MruListArray.Cast(Of String))
        Assert.Equal({"/tmp/plant.PWX"}, m_oMain.MRUWorkspaceList.MruListArray.Cast(Of String))
        m_oMain.ModBusToolStripbutton.PerformClick()
        Assert.Equal("Modbus:NOT CONNECTED", m_oMain.StatusStrip.Items(1).Text)
        m_oMain.MRUFilesList.AddNewFile("/tmp/plant/line-01/slave.PSY")
        ' Menu entries get an access key and their number in front of the full path.
        Assert.Equal("&1. /tmp/plant/line-01/slave.PSY", m_oMain.MRUFileToolStripMenuItem.DropDownItems(0).Text)
    End Sub

    <Fact>
    Public Sub ViewAndWindowMenus_ShowHideAndArrange()
        m_oMain = StartMain()
        m_oMain.ToolBarToolStripMenuItem.PerformClick()
        m_oMain.StatusBarToolStripMenuItem.PerformClick()
        Assert.False(m_oMain.ToolStrip.Visible)
        Assert.False(m_oMain.StatusStrip.Visible)
        m_oMain.NewModbusToolStripMenuItem.PerformClick()
        m_oMain.NewModbusToolStripMenuItem.PerformClick()
        m_oMain.TileVerticalToolStripMenuItem.PerformClick()
        Dim aChildren As Form() = m_oMain.MdiChildren
        ' Tiling vertically puts the windows side by side, with the same top and a different left.
        Assert.Equal(aChildren(0).Top, aChildren(1).Top)
        Assert.NotEqual(aChildren(0).Left, aChildren(1).Left)
        m_oMain.CascadeToolStripMenuItem.PerformClick()
        ' These arrangements are only run; the test checks none of their positions.
        m_oMain.TileHorizontalToolStripMenuItem.PerformClick()
        m_oMain.ArrangeIconsToolStripMenuItem.PerformClick()
        m_oMain.CloseAllToolStripMenuItem.PerformClick()
        Assert.Empty(m_oMain.MdiChildren)
    End Sub

    <Fact>
    Public Sub Exit_ClosesTheProgramAndStoresTheBusSwitches()
        ' ProfiBus starts off, so the click turns it on and Exit must store True; the last line
        ' writes False back so that True does not stay in the registry.
        MyRegistry.RegWriteValue("ProfiBusActive", "False")
        m_oMain = StartMain()
        m_oMain.ProfiBusToolStripButton.PerformClick()
        m_oMain.ExitToolStripMenuItem.PerformClick()
        Pump()
        Assert.False(m_oMain.Visible)
        Assert.Equal("True", RegistryValue("ProfiBusActive"))
        MyRegistry.RegWriteValue("ProfiBusActive", "False")
    End Sub

    <Fact>
    Public Sub RegistryKey_IsCreatedOnTheFirstWrite()
        ' False suppresses the error when the key is already missing.
        Microsoft.Win32.Registry.CurrentUser.DeleteSubKeyTree(RegPath, False)
        Assert.True(MyRegistry.RegWriteValue("Language", "1033"))
        Assert.Equal("1033", RegistryValue("Language"))
    End Sub

    <Fact>
    Public Sub SplitPath_SplitsWindowsAndMonoPaths()
        Dim sDir As String = "", sFile As String = "", sExt As String = ""
        ' The extension is split at the last dot, and both slash and backslash end the folder,
        ' which keeps no trailing separator.
        Files.SplitPath("/home/user/plant.b.PWX", "", sDir, "", sFile, sExt)
        Assert.Equal({"/home/user", "plant.b", "PWX"}, {sDir, sFile, sExt})
        Files.SplitPath("C:\dir\a.PSX", "", sDir, "", sFile, sExt)
        Assert.Equal({"C:\dir", "a", "PSX"}, {sDir, sFile, sExt})
    End Sub

    <Fact>
    Public Sub InOutputCollection_SerializesAndDeserializes()
        Dim oList As New InOutputCollection
        oList.Add(New CInOutput With {.TagName = "flow", .Typ = CInOutput.DataType.dtHex2Byte, .Offset = 6, .Bit = 0, .Wert = "BEEF"})
        Dim sFile As String = Path.Combine(TempFolder, "io.xml")
        InOutputCollection.SerializeObject(sFile, oList)
        Dim oItem As CInOutput = InOutputCollection.DeserializeObject(sFile)(0)
        ' The type round-trips by its enum name, and the offset as a number.
        Assert.Equal({"flow", "dtHex2Byte", "6", "BEEF"}, {oItem.TagName, oItem.Typ.ToString, oItem.Offset.ToString, oItem.Wert})
    End Sub

End Class
