''' <summary>
''' Options, the control-panel buttons, About, the manual, the dictionary, a second start and the
''' unhandled-error dialog.
''' </summary>
Public Class DialogTests
    Implements IDisposable

    ''' <summary>
    ''' Only tests that open the main window set this, and Dispose closes it.
    ''' </summary>
    Private m_oMain As frmMain

    Public Sub New()
        ' xUnit creates a new instance for every test, so both bus switches are reset before each
        ' one.
        MyRegistry.RegWriteValue("ProfiBusActive", "False")
        MyRegistry.RegWriteValue("ModBusActive", "False")
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        If m_oMain IsNot Nothing Then CloseMain(m_oMain)
        ' The Options test switches to German (1031), which would change the texts other tests
        ' compare, so English is restored here.
        MyRegistry.RegWriteValue("Language", "1033")
    End Sub

    <Fact>
    Public Sub Options_RefusesAValueOutOfRangeAndSavesToTheRegistry()
        ' COM1 is not one of the /dev names in the port list.
        MyRegistry.RegWriteValue("ModbusSerialPort", "COM1")
        m_oMain = StartMain()
        Dim bStayedOpen As Boolean
        Dim aPorts As String() = Nothing
        ' The callback gets the opened Options form and presses OK twice. The first press, with a
        ' watchdog of 50, is refused; the second follows the fixes.
        Using oDialogs As New DialogWatcher(Sub(oForm)
                                                Dim oOptions As frmOptions = oForm
                                                aPorts = oOptions.cboModBusSerialPort.Items.Cast(Of String).ToArray
                                                oOptions.cboModBusSerialPort.Text = "Serial port (/dev/ttyUSB9)"
                                                oOptions.optPBHWSofting.Checked = True
                                                oOptions.txtSlaveWatchdog.Text = "50"
                                                oOptions.OK_Button.PerformClick()
                                                ' This is read right after the refused OK, while the
                                                ' dialog must still be open.
                                                bStayedOpen = oOptions.Visible
                                                oOptions.txtSlaveWatchdog.Text = "2000"
                                                ' The later check that FDLSlotTime is 100 depends on
                                                ' this button.
                                                oOptions.cmdStandard.PerformClick()
                                                oOptions.cboLanguage.SelectedItem = "Deutsch"
                                                oOptions.OK_Button.PerformClick()
                                            End Sub)
            m_oMain.OptionsToolStripButton.PerformClick()
            ' Two messages in order: the range refusal for 50, then the language notice, already
            ' in German.
            Assert.Equal({"Please enter a number from 100 to 625000 .", "Die Sprache wurde geändert. Offene Fenster behalten ihre Texte, bis sie neu geöffnet werden."}, oDialogs.Messages)
        End Using
        ' The port list is read before the name is typed, so this holds only where a /dev/ttyUSB9
        ' node exists.
        Assert.Contains("Serial port (/dev/ttyUSB9)", aPorts)
        Assert.True(bStayedOpen)
        ' The typed friendly name is stored as the bare device path, and Deutsch is stored as
        ' 1031.
        Assert.Equal({"/dev/ttyUSB9", "2000", "1031", "100"}, {RegistryValue("ModbusSerialPort"), RegistryValue("SlaveWatchdog"), RegistryValue("Language"), RegistryValue("FDLSlotTime")})
        ' The main window's menus are translated at once, without reopening.
        Assert.Equal("&Datei", m_oMain.FileMenu.Text)
    End Sub

    <Fact>
    Public Sub Options_KeepTheStoredIfakChoiceAndDeviceNumber()
        MyRegistry.RegWriteValue("SimNetPBHW", "0")
        MyRegistry.RegWriteValue("SoftingPBHW", "0")
        ' Ifak hardware with device 5 is selected; pressing OK without changes must store the same
        ' values.
        MyRegistry.RegWriteValue("IfakPBHW", "1")
        MyRegistry.RegWriteValue("IfakPBDevicNumber", "5")
        m_oMain = StartMain()
        Using oDialogs As New DialogWatcher(Sub(oForm) CType(oForm, frmOptions).OK_Button.PerformClick())
            m_oMain.OptionsToolStripButton.PerformClick()
            Assert.Empty(oDialogs.Messages)
        End Using
        Assert.Equal({"0", "0", "1", "5"}, {RegistryValue("SimNetPBHW"), RegistryValue("SoftingPBHW"), RegistryValue("IfakPBHW"), RegistryValue("IfakPBDevicNumber")})
        ' This line is reached only if the asserts above pass.
        MyRegistry.RegWriteValue("SoftingPBHW", "1")
    End Sub

    <Fact>
    Public Sub ControlPanelButtons_StartTheApplets()
        m_oMain = StartMain()
        Using oDialogs As New DialogWatcher(Sub(oForm)
                                                Dim oOptions As frmOptions = oForm
                                                oOptions.cmdPBCtrlPanelApp.PerformClick()
                                                oOptions.cmdSetPGPCInterface.PerformClick()
                                                oOptions.Cancel_Button.PerformClick()
                                            End Sub)
            m_oMain.OptionsToolStripMenuItem.PerformClick()
            ' The two buttons start external programs, so only the Options dialog and no message
            ' may appear.
            Assert.Single(oDialogs.Dialogs)
            Assert.Empty(oDialogs.Messages)
        End Using
    End Sub

    <Fact>
    Public Sub About_ShowsProductVersionCompanyAndBothMasterLibraries()
        m_oMain = StartMain()
        Dim aTexts As String() = Nothing
        Using oDialogs As New DialogWatcher(Sub(oForm)
                                                Dim oAbout As frmAbout = oForm
                                                aTexts = {oAbout.LabelProductName.Text, oAbout.LabelVersion.Text, oAbout.LabelCompanyName.Text, oAbout.TextBoxDescription.Text}
                                                oAbout.OKButton.PerformClick()
                                            End Sub)
            m_oMain.AboutToolStripButton.PerformClick()
        End Using
        ' Only the first three labels are compared exactly; the description is checked piece by
        ' piece below.
        Assert.Equal({"Fieldbus Test Master (PBTestMaster)", "Version 1.00.0000", "Pridatra GmbH"}, aTexts.Take(3))
        Assert.Contains("Simatic Net Wrapper Library 1.0 (stand-in)", aTexts(3))
        Assert.Contains("Softing SDK Wrapper Library 1.0 (stand-in)", aTexts(3))
        Assert.Contains("AppPath Prog: " & My.Application.Info.DirectoryPath, aTexts(3))
    End Sub

    <Fact>
    Public Sub Manual_WithoutAPdfSaysItIsNotFound()
        m_oMain = StartMain()
        Using oDialogs As New DialogWatcher
            m_oMain.tsbManual.PerformClick()
            Assert.Equal({"The manual was not found."}, oDialogs.Messages)
        End Using
    End Sub

    <Fact>
    Public Sub Dictionary_HoldsEveryKeyInBothLanguages()
        ' The src folder is four levels up from the test output. The regex collects keys written
        ' as Tag = "KEY" and GetNLSString("KEY").
        Dim sSource As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "..", "..", "..", "..", "src")
        Dim sDictionary As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "FeldbusTestMasterDictionary.xml")
        Dim aKeys As New HashSet(Of String)
        For Each sFile As String In Directory.GetFiles(sSource, "*.vb")
            For Each oMatch As Match In Regex.Matches(File.ReadAllText(sFile), "(?:Tag = |GetNLSString\()""(\w+)""")
                aKeys.Add(oMatch.Groups(1).Value)
            Next
        Next
        Assert.True(LanguageSupport.InitLanguageSupport(sDictionary))
        Assert.Equal({"English", "Deutsch"}, LanguageSupport.Languages.Select(Function(o) o.text))
        Assert.Equal({-1, -1}, LanguageSupport.Languages.Select(Function(o) o.dimid))
        For Each sLanguage As String In {"1031", "1033"}
            Assert.True(LanguageSupport.SetLanguageFromFile(sDictionary, sLanguage))
            ' A translation starting with "#" counts as missing.
            Assert.Empty(aKeys.Where(Function(k) LanguageSupport.GetNLSString(k).StartsWith("#")))
        Next
        ' This keeps the test from passing on an empty scan, e.g. when the source path is wrong.
        Assert.True(aKeys.Count > 90)
    End Sub

    <Fact>
    Public Sub SecondStart_LeavesTheRunningWindow()
        Dim sProgram As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "PTMApp.exe")
        ' The first copy runs as a real process under mono and gets five seconds to start.
        Dim oFirst As Process = Process.Start("mono", """" & sProgram & """")
        Try
            Threading.Thread.Sleep(5000)
            Dim oSecond As Process = Process.Start("mono", """" & sProgram & """")
            ' The second copy must exit on its own within 20 seconds while the first keeps
            ' running.
            Assert.True(oSecond.WaitForExit(20000))
            Assert.False(oFirst.HasExited)
        Finally
            ' The kill sits in Finally so a failed assert does not leave the first copy running.
            oFirst.Kill()
        End Try
    End Sub

    <Fact>
    Public Sub UnhandledError_OnlyIgnoreKeepsTheProgram()
        Dim oApplication As Object = PTMApp.My.MyProject.Application
        ' Ignore must keep the program running and Abort must end it.
        For Each eAnswer As DialogResult In {DialogResult.Ignore, DialogResult.Abort}
            Dim e As New ApplicationServices.UnhandledExceptionEventArgs(True, New InvalidOperationException("broken"))
            Using oDialogs As New DialogWatcher With {.MessageAnswer = eAnswer}
                ' The handler is private, so it is reached through CallPrivate.
                CallPrivate(oApplication, "MyApplication_UnhandledException", oApplication, e)
                Assert.StartsWith("System.InvalidOperationException: broken", oDialogs.Messages.Single)
            End Using
            ' ExitApplication is True only for the Abort answer.
            Assert.Equal(eAnswer = DialogResult.Abort, e.ExitApplication)
        Next
    End Sub

End Class
