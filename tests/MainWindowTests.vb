''' <summary>
''' Jobs of the main window: start, files, workspaces, recent lists, bus switches, views.
''' </summary>
Public Class MainWindowTests
    Implements IDisposable

    Private m_oMain As frmMain

    Public Sub Dispose() Implements IDisposable.Dispose
        If m_oMain IsNot Nothing Then CloseMain(m_oMain)
    End Sub

    <Fact>
    Public Sub Start_ResetsAnUnknownLanguageAndTranslatesEveryText()
        MyRegistry.RegWriteValue("Language", "4711")
        MyRegistry.RegWriteValue("ProfiBusActive", "True")
        MyRegistry.RegWriteValue("ModBusActive", "False")
        MyRegistry.RegWriteValue("MRUWorkspaceList1", "/tmp/plant.PWX")
        Using oDialogs As New DialogWatcher
            m_oMain = StartMain()
            Assert.Equal({"Illegal language id. Resetting to default!"}, oDialogs.Messages)
        End Using
        Assert.Equal("1033", RegistryValue("Language"))
        Assert.Equal("&File", m_oMain.FileMenu.Text)
        Assert.Equal("Fieldbus Test Master", m_oMain.Text)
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
        Pump()
        Assert.Equal(2, m_oMain.m_ChildCount)
        Assert.True(m_oMain.SaveToolStripButton.Enabled)
        Assert.Equal(1, m_oMain.MdiChildren.OfType(Of frmModBusSlave).Count)
        Assert.Equal("*", m_oMain.MdiChildren.OfType(Of frmProfiBusSlave).Single.Text)
        m_oMain.CloseAllToolStripMenuItem.PerformClick()
        Pump()
        Assert.Equal(0, m_oMain.m_ChildCount)
        Assert.False(m_oMain.SaveToolStripButton.Enabled)
    End Sub

End Class
