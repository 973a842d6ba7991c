Imports System.Threading
Imports System.IO
Imports System.IO.Ports
Imports System.Xml.Serialization

Public Class frmMain

    ' Structure to hold the information for the ModbusSlaveHandler
    Public Structure ModbusSlaveHandle
        ''' <summary>
        ''' The form the result belongs to, its data string and whether the last read succeeded.
        ''' This record is passed from the worker to ProgressChanged.
        ''' </summary>
        Dim Slave As frmModBusSlave
        Dim Data As String
        Dim Connected As Boolean
    End Structure

    ' Declarations
    Private m_ApplicationName As String = "Feldbus Testmaster"
    ''' <summary>
    ''' Number of registry slots read for each MRU list.
    ''' </summary>
    Private m_NumMRUEntries As Integer = 5
    ''' <summary>
    ''' Only read in this class, where it drives which menu items and buttons are enabled.
    ''' </summary>
    Public m_ChildCount As Integer = 0
    Public WithEvents MRUFilesList As MruList
    Public WithEvents MRUWorkspaceList As MruList
    Public m_bModBusEnabled As Boolean
    Public m_bProfiBusEnabled As Boolean
    Public m_bConnected As Boolean
    Public WithEvents ModBusMaster As MBMaster
    Public WithEvents oProfiBusMaster As PTMINTERFACESLib.PBMasterInterface
    ''' <summary>
    ''' 0 means no Profibus master, 1 SimaticNet and 2 Softing. Set by InitializeProfiBusHW.
    ''' </summary>
    Public ActPBMaster As Integer
    ''' <summary>
    ''' Shared by the worker and the Modbus logging callbacks. Nothing means logging is off.
    ''' </summary>
    Private oActMBFrame As frmModBusSlave
    Private bOperationInput As Boolean

#Region " MenuEventHandlerds "

    ''' <summary>
    ''' Shows the form to edit a new modbus slave
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub ShowNewModBusForm(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NewModbusToolStripMenuItem.Click, NewMBToolstripButton.Click
        Dim NewMDIChild As New frmModBusSlave
        NewMDIChild.MdiParent = Me
        ' "*" marks a slave that has no file yet.
        NewMDIChild.Text = "*"
        NewMDIChild.Show()
    End Sub

    ''' <summary>
    ''' Shows the form to edit a new profibus slave
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub ShowNewProfiBusForm(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NewProfibusToolStripMenuItem.Click, NewPBToolStripButton.Click
        Dim NewMDIChild As New frmProfiBusSlave
        NewMDIChild.MdiParent = Me
        NewMDIChild.Text = "*"
        NewMDIChild.Show()
    End Sub

    ''' <summary>
    ''' Opens a file from the menu strip or the toolstrip and loads the form.
    ''' </summary>
    ''' <param name="sender">System.Object, not used</param>
    ''' <param name="e">System.EventArgs, not used</param>
    ''' <remarks></remarks>
    Private Sub OpenFile(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OpenToolStripMenuItem.Click, OpenToolStripButton.Click
TryAgain:
        Dim OFD As New OpenFileDialog()
        Dim sDir As String = My.Computer.FileSystem.SpecialDirectories.AllUsersApplicationData
        ' Drops the last path segment, so a path ending in \A\B\C becomes …\A\B (/A/B/C becomes
        ' …/A/B under Mono). The Slaves folder is looked for beside it.
        sDir = Path.GetDirectoryName(sDir)
        OFD.InitialDirectory = sDir + "\Slaves"
        OFD.Filter = "Slavedefinition (*.PSX/*.PSY)|*.PSX;*.PSY"
        If OFD.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
            ' The dialog reopens until a file loads or the user cancels.
            If Not LoadSlaveFromFile(OFD.FileName) Then GoTo TryAgain
        End If
    End Sub

    ''' <summary>
    ''' Memory function for loading a slave with the given filename
    ''' </summary>
    ''' <param name="valFileName">String, filenname for load</param>
    ''' <returns>Boolean, true if successful</returns>
    ''' <remarks></remarks>
    Private Function LoadSlaveFromFile(ByVal valFileName As String) As Boolean
        Dim bSuc As Boolean = False
        ' The type is chosen only by the last character of the name, and only in upper case. X
        ' opens a Profibus form and Y a Modbus form. Any other name, such as a lower-case
        ' .psx, returns False without a message.
        If valFileName(valFileName.Length - 1) = "X" Then ' ProfiBusForm
            Dim NewMDIChild As New frmProfiBusSlave
            NewMDIChild.MdiParent = Me
            If NewMDIChild.LoadXMLFile(valFileName) Then
                Try
                    NewMDIChild.Show()
                    ' Blocks the UI thread for 250 ms and then pumps pending messages, so the
                    ' new child has drawn before the MRU list changes.
                    Thread.Sleep(250)
                    Application.DoEvents()
                    MRUFilesList.AddNewFile(valFileName)
                    bSuc = True
                Catch
                End Try
            Else
                ' A file that fails to load is dropped from the MRU list so it is not offered
                ' again.
                MRUFilesList.RemoveFile(valFileName)
                MsgBox(LanguageSupport.GetNLSString("FILELOADERROR") & vbCrLf & valFileName, MsgBoxStyle.Critical)
                NewMDIChild.Dispose()
                NewMDIChild = Nothing
            End If
        End If
        If valFileName(valFileName.Length - 1) = "Y" Then ' ModBusForm
            Dim NewMDIChild As New frmModBusSlave
            NewMDIChild.MdiParent = Me
            If NewMDIChild.LoadXMLFile(valFileName) Then
                Try
                    NewMDIChild.Show()
                    Thread.Sleep(250)
                    Application.DoEvents()
                    MRUFilesList.AddNewFile(valFileName)
                    bSuc = True
                Catch
                End Try
            Else
                Try
                    MRUFilesList.RemoveFile(valFileName)
                Catch ex As Exception
                End Try
                MsgBox(LanguageSupport.GetNLSString("FILELOADERROR") & vbCrLf & valFileName, MsgBoxStyle.Critical)
                NewMDIChild.Dispose()
                NewMDIChild = Nothing
            End If
        End If
        Return bSuc
    End Function

    ''' <summary>
    ''' Saves the current MDIChild with the selected filename (SaveAs).
    ''' </summary>
    ''' <param name="sender">System.Object, not used</param>
    ''' <param name="e">System.EventArgs, not used</param>
    ''' <remarks></remarks>
    Private Sub SaveAsToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SaveAsToolStripMenuItem.Click, SaveAsToolStripButton.Click
        Dim SFD As New SaveFileDialog
        Dim sDir As String = My.Computer.FileSystem.SpecialDirectories.AllUsersApplicationData
        sDir = Path.GetDirectoryName(sDir)
        SFD.InitialDirectory = sDir + "\Slaves"
        ' Nothing when no child is open, and then neither type test matches.
        Dim ActMDIChild As Form = Me.ActiveMdiChild
        If TypeOf ActMDIChild Is frmProfiBusSlave Then
            Dim oSlave As frmProfiBusSlave = ActMDIChild
            SFD.Filter = "Slavedefinition (*.PSX)|*.PSX"
            If SFD.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
                If oSlave.SaveAsXMLFile(SFD.FileName) Then
                    MRUFilesList.AddNewFile(SFD.FileName)
                End If
            End If
        End If
        If TypeOf ActMDIChild Is frmModBusSlave Then
            Dim oSlave As frmModBusSlave = ActMDIChild
            SFD.Filter = "Slavedefinition (*.PSY)|*.PSY"
            If SFD.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
                If oSlave.SaveAsXMLFile(SFD.FileName) Then
                    MRUFilesList.AddNewFile(SFD.FileName)
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Saves the active MDI child to the existing filename. If there is no filename the SaveAs Dialog is 
    ''' displayed.
    ''' </summary>
    ''' <param name="sender">System.Object, not used</param>
    ''' <param name="e">System.EventArgs, not used</param>
    ''' <remarks></remarks>
    Private Sub SaveToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SaveToolStripMenuItem.Click, SaveToolStripButton.Click
        Dim ActMDIChild As Form = Me.ActiveMdiChild
        If TypeOf ActMDIChild Is frmProfiBusSlave Then
            Dim oSlave As frmProfiBusSlave = ActMDIChild
            ' An empty file name means the slave was never saved, so Save As is shown instead.
            If oSlave.m_sFileName = "" Then
                SaveAsToolStripMenuItem_Click(sender, e)
            Else
                oSlave.SaveXMLFile()
            End If
        End If
        If TypeOf ActMDIChild Is frmModBusSlave Then
            Dim oSlave As frmModBusSlave = ActMDIChild
            If oSlave.m_sFileName = "" Then
                SaveAsToolStripMenuItem_Click(sender, e)
            Else
                oSlave.SaveXMLFile()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Save the workspace with the selected filename.
    ''' </summary>
    ''' <param name="sender">System.Object, not used</param>
    ''' <param name="e">System.EventArgs, not used</param>
    ''' <remarks></remarks>
    Private Sub WorkspaceSaveAsToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles WorkspaceSaveAsToolStripMenuItem.Click
        Dim SFD As New SaveFileDialog
        Dim sDir As String = My.Computer.FileSystem.SpecialDirectories.AllUsersApplicationData
        sDir = Path.GetDirectoryName(sDir)
        SFD.InitialDirectory = sDir + "\Slaves"
        SFD.Filter = "PTM Arbeitsplatzdatei (*.PWX)|*.PWX"
        If SFD.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
            Dim sFileName As String = SFD.FileName
            If Not WorkspaceSave(sFileName) Then
                MsgBox(LanguageSupport.GetNLSString("FILESAVEERROR"), MsgBoxStyle.Critical)
            Else
                MRUWorkspaceList.AddNewFile(sFileName)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Open a workspace with the selected filename. The selected filename is added to the top of the MRU List
    ''' and the registry will be updated.
    ''' </summary>
    ''' <param name="sender">System.Object, not used</param>
    ''' <param name="e">System.EventArgs, not used</param>
    ''' <remarks></remarks>
    Private Sub OpenWorkspaceToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OpenWorkspaceToolStripMenuItem.Click
        Dim OFD As New OpenFileDialog()
        Dim sDir As String = My.Computer.FileSystem.SpecialDirectories.AllUsersApplicationData
        sDir = Path.GetDirectoryName(sDir)
        OFD.InitialDirectory = sDir + "\Slaves"
        OFD.Filter = "PTM Arbeitsplatzdatei (*.PWX)|*.PWX"
        If OFD.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
            Dim sFileName As String = OFD.FileName
            ' Open children are closed before loading, even if the workspace then fails to
            ' load.
            For Each oChildFrm As Form In Me.MdiChildren
                oChildFrm.Close()
            Next
            If WorkspaceLoad(sFileName) Then
                MRUWorkspaceList.AddNewFile(sFileName)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Saves all open slaves and their window positions as a workspace
    ''' </summary>
    ''' <param name="Filename">String, filename of the workspace</param>
    ''' <returns>Boolean, true if successful</returns>
    ''' <remarks></remarks>
    Private Function WorkspaceSave(ByVal Filename As String) As Boolean
        Dim oChildFrm As Form
        Dim sw As StreamWriter
        Dim iCount As Integer = 0
        Dim sDir As String = ""
        Dim sBaseName As String = ""
        Dim bRet As Boolean
        Dim xs As XmlSerializer
        Dim oWorkspace As New WorkspaceCollection
        bRet = False
        Files.SplitPath(Filename, "", sDir, "", sBaseName, "")
        For Each oChildFrm In Me.MdiChildren
            If TypeOf oChildFrm Is frmProfiBusSlave Then
                Dim oSlave As frmProfiBusSlave = oChildFrm
                Dim oEntry As New WorkspaceEntry
                ' Numbers run across both slave types, so names stay unique. With the base
                ' name Plant, a Profibus and then a Modbus child give Plant_Slave00.PSX and
                ' Plant_Slave01.PSY. From 100 slaves on, the number has three digits.
                oEntry.m_Filename = sBaseName & "_Slave" & iCount.ToString("00") & ".PSX"
                ' Stops at the first slave that cannot be saved, and no workspace file is
                ' written then. Slave files saved before that point are left on disk.
                If Not oSlave.SaveAsXMLFile(Path.Combine(sDir, oEntry.m_Filename)) Then Return bRet
                oEntry.m_WindowState = oSlave.WindowState
                oEntry.m_Left = oSlave.Left
                oEntry.m_Top = oSlave.Top
                oEntry.m_Width = oSlave.Width
                oEntry.m_Height = oSlave.Height
                oWorkspace.Add(oEntry)
                iCount += 1
            End If
            If TypeOf oChildFrm Is frmModBusSlave Then
                Dim oMBSlave As frmModBusSlave = oChildFrm
                Dim oEntry As New WorkspaceEntry
                oEntry.m_Filename = sBaseName & "_Slave" & iCount.ToString("00") & ".PSY"
                If Not oMBSlave.SaveAsXMLFile(Path.Combine(sDir, oEntry.m_Filename)) Then Return bRet
                oEntry.m_WindowState = oMBSlave.WindowState
                oEntry.m_Left = oMBSlave.Left
                oEntry.m_Top = oMBSlave.Top
                oEntry.m_Width = oMBSlave.Width
                oEntry.m_Height = oMBSlave.Height
                oWorkspace.Add(oEntry)
                iCount += 1
            End If
        Next
        ' Lets Finally tell whether the writer was ever created.
        sw = Nothing
        Try
            xs = New XmlSerializer(GetType(WorkspaceCollection))
            sw = New StreamWriter(Filename)
            xs.Serialize(sw, oWorkspace)
            bRet = True
        Catch ex As Exception
            MsgBox(LanguageSupport.GetNLSString("WORKSPACESAVEERROR") & vbCrLf & ex.Message, MsgBoxStyle.Critical)
        Finally
            If sw IsNot Nothing Then
                sw.Close()
            End If
        End Try
        Return bRet
    End Function

    ''' <summary>
    ''' Loads a workspace and opens all slaves with their window positions
    ''' </summary>
    ''' <param name="Filename">String, filename of the workspace</param>
    ''' <returns>Boolean, true if successful</returns>
    ''' <remarks></remarks>
    Private Function WorkspaceLoad(ByVal Filename As String) As Boolean
        Dim sr As StreamReader
        Dim iIndex As Integer
        Dim xs As XmlSerializer
        Dim sFile As String
        Dim sDir As String = ""
        sFile = ""
        Dim bRet As Boolean
        Dim oWorkspace As New WorkspaceCollection
        bRet = False
        sr = Nothing
        Try
            xs = New XmlSerializer(GetType(WorkspaceCollection))
            sr = New StreamReader(Filename)
            Files.SplitPath(Filename, "", sDir, "", "", "")
            oWorkspace = CType(xs.Deserialize(sr), WorkspaceCollection)
            For iIndex = 0 To oWorkspace.Count - 1
                Dim oEntry As WorkspaceEntry = oWorkspace(iIndex)
                ' A stored name with a path is cut to its file name and placed under the
                ' workspace's folder. Workspaces therefore open from wherever the .PWX file
                ' now lies. A name whose only backslash is at index 0 is taken as a plain
                ' name.
                If oEntry.m_Filename.IndexOf("\") > 0 Then
                    Files.SplitPath(oEntry.m_Filename, "", "", sFile, "", "")
                    sFile = sDir & "\" & sFile
                Else
                    sFile = sDir & "\" & oEntry.m_Filename
                End If
                If sFile(sFile.Length - 1) = "X" Then ' ProfiBusForm
                    Dim oSlave As New frmProfiBusSlave
                    oSlave.MdiParent = Me
                    If oSlave.LoadXMLFile(sFile) Then
                        oSlave.Show()
                        ' Window state and bounds are applied after Show, in the same order as
                        ' they were saved.
                        oSlave.WindowState = CType(oEntry.m_WindowState, FormWindowState)
                        oSlave.Left = CInt(oEntry.m_Left)
                        oSlave.Top = CInt(oEntry.m_Top)
                        oSlave.Width = CInt(oEntry.m_Width)
                        oSlave.Height = CInt(oEntry.m_Height)
                    Else
                        ' A slave file that fails to load is skipped without a message, and
                        ' the rest of the workspace still loads.
                        oSlave.Dispose()
                        oSlave = Nothing
                    End If
                End If
                If sFile(sFile.Length - 1) = "Y" Then ' ModBusForm
                    Dim oMBSlave As New frmModBusSlave
                    oMBSlave.MdiParent = Me
                    If oMBSlave.LoadXMLFile(sFile) Then
                        oMBSlave.Show()
                        oMBSlave.WindowState = CType(oEntry.m_WindowState, FormWindowState)
                        oMBSlave.Left = CInt(oEntry.m_Left)
                        oMBSlave.Top = CInt(oEntry.m_Top)
                        oMBSlave.Width = CInt(oEntry.m_Width)
                        oMBSlave.Height = CInt(oEntry.m_Height)
                    Else
                        oMBSlave.Dispose()
                        oMBSlave = Nothing
                    End If
                End If
            Next
            ' True means the workspace file was read, not that every slave in it loaded.
            bRet = True
        Catch ex As Exception
            MsgBox(LanguageSupport.GetNLSString("WORKSPACELOADERROR") & vbCrLf & ex.Message, MsgBoxStyle.Critical)
        Finally
            If sr IsNot Nothing Then
                sr.Close()
            End If
        End Try
        Return bRet
    End Function

    ''' <summary>
    ''' Exit this application
    ''' </summary>
    ''' <param name="sender">System.Object, not used</param>
    ''' <param name="e">System.EventArgs, not used</param>
    ''' <remarks></remarks>
    Private Sub ExitToolsStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ExitToolStripMenuItem.Click, ExitStripButton.Click
        ' Application.Exit raises FormClosing, so the bus cleanup there still runs.
        Application.Exit()
    End Sub

    ''' <summary>
    ''' Toggles the toolbar depending on the check value
    ''' </summary>
    ''' <param name="sender">System.Object, not used</param>
    ''' <param name="e">System.EventArgs, not used</param>
    ''' <remarks></remarks>
    Private Sub ToolBarToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ToolBarToolStripMenuItem.Click
        ToolStrip.Visible = ToolBarToolStripMenuItem.Checked
    End Sub

    ''' <summary>
    ''' Toggles the Statusbar depending on the check value
    ''' </summary>
    ''' <param name="sender">System.Object, not used</param>
    ''' <param name="e">System.EventArgs, not used</param>
    ''' <remarks></remarks>
    Private Sub StatusBarToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles StatusBarToolStripMenuItem.Click
        StatusStrip.Visible = StatusBarToolStripMenuItem.Checked
    End Sub

    ''' <summary>
    ''' Arrange all form in cascade mode
    ''' </summary>
    ''' <param name="sender">System.Object, not used</param>
    ''' <param name="e">System.EventArgs, not used</param>
    ''' <remarks></remarks>
    Private Sub CascadeToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CascadeToolStripMenuItem.Click
        LayoutMdi(MdiLayout.Cascade)
    End Sub

    ''' <summary>
    ''' Arrange all forms in vertical tiles
    ''' </summary>
    ''' <param name="sender">System.Object, not used</param>
    ''' <param name="e">System.EventArgs, not used</param>
    ''' <remarks></remarks>
    Private Sub TileVerticleToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TileVerticalToolStripMenuItem.Click
        LayoutMdi(MdiLayout.TileVertical)
    End Sub

    ''' <summary>
    ''' Arrange all forms in horizontal tiles
    ''' </summary>
    ''' <param name="sender">System.Object, not used</param>
    ''' <param name="e">System.EventArgs, not used</param>
    ''' <remarks></remarks>
    Private Sub TileHorizontalToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles TileHorizontalToolStripMenuItem.Click
        LayoutMdi(MdiLayout.TileHorizontal)
    End Sub

    ''' <summary>
    ''' Arrange all form icons
    ''' </summary>
    ''' <param name="sender">System.Object, not used</param>
    ''' <param name="e">System.EventArgs, not used</param>
    ''' <remarks></remarks>
    Private Sub ArrangeIconsToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ArrangeIconsToolStripMenuItem.Click
        LayoutMdi(MdiLayout.ArrangeIcons)
    End Sub

    ''' <summary>
    ''' Closes all childforms
    ''' </summary>
    ''' <param name="sender">System.Object, not used</param>
    ''' <param name="e">System.EventArgs, not used</param>
    ''' <remarks></remarks>
    Private Sub CloseAllToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CloseAllToolStripMenuItem.Click
        ' MdiChildren returns an array, so closing forms inside the loop does not change what
        ' is being iterated.
        For Each ChildForm As Form In Me.MdiChildren
            ChildForm.Close()
        Next
    End Sub


    ''' <summary>
    ''' shows the aboutbox 
    ''' </summary>
    ''' <param name="sender">System.Object, not used</param>
    ''' <param name="e">System.EventArgs, not used</param>
    ''' <remarks></remarks>
    Private Sub AboutToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles AboutToolStripMenuItem.Click, AboutToolStripButton.Click
        frmAbout.ShowDialog()
    End Sub

    ''' <summary>
    ''' Öffnet die PDF-Bedienungsanleitung nachdem geklickt wurde
    ''' </summary>
    ''' <param name="sender">System.Object, not used</param>
    ''' <param name="e">System.EventArgs, not used</param>
    ''' <remarks></remarks>
    Private Sub tsbManual_Click(sender As Object, e As System.EventArgs) Handles tsbManual.Click, tsiHelpManual.Click
        ' The manual is chosen by the Language value, so 1033 gives manual_1033.pdf.
        ' manual_1031.pdf is the fallback.
        Dim strManualPath As String = Application.StartupPath & "\manual_" & MyRegistry.RegReadValue("Language", "1033") & ".pdf"
        If File.Exists(strManualPath) Then
            Process.Start(strManualPath)
        Else
            strManualPath = Application.StartupPath & "\manual_1031.pdf"
            If File.Exists(strManualPath) Then
                Process.Start(strManualPath)
            Else
                MsgBox(LanguageSupport.GetNLSString("MANUALNOTFOUND"), MsgBoxStyle.Critical)
            End If
        End If
    End Sub

#End Region

    ''' <summary>
    ''' Form closes event handler
    ''' </summary>
    ''' <param name="sender">System.Object, not used</param>
    ''' <param name="e">FormClosingEventArgs, not used</param>
    ''' <remarks></remarks>
    Private Sub frmMain_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Order on close: first store the bus switches, then go offline, which stops the
        ' worker and disconnects slaves. Then release both interfaces and finally persist the
        ' MRU lists, which must still exist at that point.
        MyRegistry.RegWriteValue("ProfiBusActive", m_bProfiBusEnabled)
        MyRegistry.RegWriteValue("ModBusActive", m_bModBusEnabled)
        OfflineToolStripButton_Click(sender, e)
        DeininitializeProfibusHW()
        DeininitializeModBusHW()
        SaveMruList()
    End Sub

    ''' <summary>
    ''' Form load eventhandler
    ''' </summary>
    ''' <param name="sender">System.Object, not used</param>
    ''' <param name="e">System.EventArgs, not used</param>
    ''' <remarks></remarks>
    Private Sub frmMain_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim sFileName As String = ""
        Dim sDir As String = ""
        Dim sDrive As String = ""
        Dim sFile As String = ""
        Dim sExt As String = ""
        Dim sLanguageFile As String = ""
        Dim sLanguageID As String = ""
        sLanguageFile = My.Application.Info.DirectoryPath & "\FeldbusTestMasterDictionary.xml"

        ' End stops the process at once, because the form texts cannot be localised without
        ' the dictionary.
        If Not LanguageSupport.InitLanguageSupport(sLanguageFile) Then
            MsgBox("Unable to initialize language support! Please reinstall application!")
            End
        End If

        sLanguageID = MyRegistry.RegReadValue("Language", "1033")
        ' An unknown language id is reset to 1033 and written back, so the next start does not
        ' warn again.
        If Not LanguageSupport.IsLanguageAvailable(sLanguageFile, sLanguageID) Then
            MsgBox("Illegal language id. Resetting to default!")
            sLanguageID = "1033"
            MyRegistry.RegWriteValue("Language", sLanguageID)
        End If

        If Not LanguageSupport.SetLanguageFromFile(sLanguageFile, sLanguageID) Then
            MsgBox("Unable to initialize language support! Please reinstall application!")
            End
        End If

        LanguageSupport.GetNLSStrings(Me, Nothing)

        'Initialize and load the MRU lists
        MRUFilesList = New MruList(MRUFileToolStripMenuItem)
        MRUWorkspaceList = New MruList(MRUWorkspaceToolStripMenuItem)
        LoadMruList()

        ' A file whose extension contains PWX, in any case, is opened as a workspace. Any
        ' other file is opened as a single slave.
        For Each sFilePath As String In My.Application.CommandLineArgs
            Files.SplitPath(sFilePath, sDrive, sDir, sFileName, sFile, sExt)
            If InStr(UCase(sExt), "PWX") Then
                If Not WorkspaceLoad(sFilePath) Then
                    MsgBox(LanguageSupport.GetNLSString("WORKSPACELOADERROR"), MsgBoxStyle.Critical)
                End If
            Else
                LoadSlaveFromFile(sFilePath)
            End If
        Next

        m_bConnected = False
        ' Both buses default to off when nothing is stored.
        m_bProfiBusEnabled = CBool(MyRegistry.RegReadValue("ProfiBusActive", False))
        ProfiBusToolStripButton.Checked = m_bProfiBusEnabled
        m_bModBusEnabled = CBool(MyRegistry.RegReadValue("ModBusActive", False))
        ModBusToolStripbutton.Checked = m_bModBusEnabled
        CheckMenuDependecies()
    End Sub

    ''' <summary>
    ''' Data changed Callback routine form the profibus interface
    ''' </summary>
    ''' <param name="lSlaveAdr">Integer, slave address</param>
    ''' <param name="bstrData">String in hex of process image data</param>
    ''' <remarks></remarks>
    Private Sub oProfiBusMaster_DataChange(ByVal lSlaveAdr As Integer, ByVal bstrData As String) Handles oProfiBusMaster.DataChange
        For Each oChildFrm As Form In Me.MdiChildren
            Dim oSlave As frmProfiBusSlave
            If TypeOf oChildFrm Is frmProfiBusSlave Then
                oSlave = CType(oChildFrm, frmProfiBusSlave)
                ' Data goes only to the first Profibus child with this address. A second child
                ' with the same address never receives it.
                If oSlave.m_iSlaveAdr = lSlaveAdr Then
                    oSlave.DataChange(bstrData)
                    Exit For
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' State changed callback function from the profibus interface.
    ''' </summary>
    ''' <param name="lSlaveAdr">Integer, slave address</param>
    ''' <param name="lState">Integer, not used</param>
    ''' <param name="bstrState">State as text</param>
    ''' <remarks></remarks>
    Private Sub oProfiBusMaster_StateChange(ByVal lSlaveAdr As Integer, ByVal lState As Integer, ByVal bstrState As String) Handles oProfiBusMaster.StateChange
        For Each oChildFrm As Form In Me.MdiChildren
            Dim oSlave As frmProfiBusSlave
            If TypeOf oChildFrm Is frmProfiBusSlave Then
                oSlave = CType(oChildFrm, frmProfiBusSlave)
                ' Address -1 means the state applies to every Profibus child. The text changes
                ' only on children that are connected.
                If oSlave.m_iSlaveAdr = lSlaveAdr Or lSlaveAdr = -1 Then
                    If oSlave.m_bConnected Then
                        oSlave.txtState.Text = bstrState
                    End If
                    If lSlaveAdr <> -1 Then Exit For
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' Load the MRU Files and Workspace lists from the Registry
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub LoadMruList()
        Dim dIndex As Integer
        Dim sName As String
        For dIndex = 1 To m_NumMRUEntries
            sName = MyRegistry.RegReadValue("MRUFileList" & dIndex, "")
            If sName.Length > 0 Then
                MRUFilesList.AddNewFile(sName)
            End If
            sName = MyRegistry.RegReadValue("MRUWorkspaceList" & dIndex, "")
            If sName.Length > 0 Then
                MRUWorkspaceList.AddNewFile(sName)
            End If
        Next dIndex
    End Sub

    ''' <summary>
    ''' Save the MRU Lists and Workspace List to the registry
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub SaveMruList()
        Dim dIndex As Integer

        ' Registry slots are 1-based while the list is 0-based. Slots past the current count,
        ' up to m_NumMRUEntries, are cleared so that older entries do not come back.
        For dIndex = 1 To MRUFilesList.MruListArray.Count
            MyRegistry.RegWriteValue("MRUFileList" & dIndex, MRUFilesList.MruListArray.Item(dIndex - 1).ToString)
        Next dIndex
        If MRUFilesList.MruListArray.Count < m_NumMRUEntries Then
            For dIndex = (MRUFilesList.MruListArray.Count + 1) To m_NumMRUEntries
                MyRegistry.RegWriteValue("MRUFileList" & dIndex, "")
            Next
        End If

        For dIndex = 1 To MRUWorkspaceList.MruListArray.Count
            MyRegistry.RegWriteValue("MRUWorkspaceList" & dIndex, MRUWorkspaceList.MruListArray.Item(dIndex - 1).ToString)
        Next dIndex
        If MRUWorkspaceList.MruListArray.Count < m_NumMRUEntries Then
            For dIndex = (MRUWorkspaceList.MruListArray.Count + 1) To m_NumMRUEntries
                MyRegistry.RegWriteValue("MRUWorkspaceList" & dIndex, "")
            Next
        End If
    End Sub

    ''' <summary>
    ''' Opens the options form
    ''' </summary>
    ''' <param name="sender">System.Object, not used</param>
    ''' <param name="e">System.EventArgs, not used</param>
    ''' <remarks></remarks>
    Private Sub OptionsToolStripMenuItem_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OptionsToolStripMenuItem.Click
        ' Goes offline and releases the Profibus interface before the dialog opens. Changed
        ' settings then take effect when the interface is set up again.
        OfflineToolStripButton_Click(sender, e)
        If m_bProfiBusEnabled Then
            DeininitializeProfibusHW()
        End If
        frmOptions.ShowDialog()
        If m_bProfiBusEnabled Then
            InitializeProfiBusHW()
        End If
    End Sub

    ''' <summary>
    ''' user selected a file from the MRU list
    ''' </summary>
    ''' <param name="mruPath"></param>
    ''' <remarks></remarks>
    Private Sub MRUFilesList_mru_click(ByVal mruPath As String) Handles MRUFilesList.mru_click
        LoadSlaveFromFile(mruPath)
    End Sub

    ''' <summary>
    ''' user selected a workspace from the MRU list
    ''' </summary>
    ''' <param name="mruPath"></param>
    ''' <remarks></remarks>
    Private Sub MRUWorkspaceList_mru_click(ByVal mruPath As String) Handles MRUWorkspaceList.mru_click
        ' Unlike opening a workspace from the menu, already open children stay open, and the
        ' workspace slaves are added to them. A workspace that fails to load is dropped from
        ' the list.
        If Not WorkspaceLoad(mruPath) Then
            MRUWorkspaceList.RemoveFile(mruPath)
        End If
    End Sub

    ''' <summary>
    ''' Checks the menu dependencies for the main form
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub CheckMenuDependecies()
        ' Save and Save As need at least one child. Going online also needs an enabled bus and
        ' no current connection, and going offline needs a connection. The bus switches are
        ' locked while connected.
        SaveToolStripButton.Enabled = m_ChildCount > 0
        SaveToolStripMenuItem.Enabled = m_ChildCount > 0
        SaveAsToolStripButton.Enabled = m_ChildCount > 0
        SaveAsToolStripMenuItem.Enabled = m_ChildCount > 0
        LiveListToolStripButton.Enabled = m_bProfiBusEnabled
        OnlineToolStripButton.Enabled = (m_ChildCount > 0) And (m_bProfiBusEnabled Or m_bModBusEnabled) And (Not m_bConnected)
        OfflineToolStripButton.Enabled = (m_ChildCount > 0) And m_bConnected

        ModBusToolStripbutton.Enabled = Not m_bConnected
        ProfiBusToolStripButton.Enabled = Not m_bConnected

        For Each oChildFrm As Form In Me.MdiChildren
            Dim oSlave As frmProfiBusSlave
            Dim oMBSlave As frmModBusSlave
            If TypeOf oChildFrm Is frmProfiBusSlave Then
                oSlave = CType(oChildFrm, frmProfiBusSlave)
                oSlave.cmdConnect.Enabled = (m_bProfiBusEnabled And OnlineToolStripButton.Enabled And Not oSlave.m_bConnected)
            End If
            If TypeOf oChildFrm Is frmModBusSlave Then
                oMBSlave = CType(oChildFrm, frmModBusSlave)
                oMBSlave.cmdConnect.Enabled = (m_bModBusEnabled And OnlineToolStripButton.Enabled And Not oMBSlave.m_bConnected)
            End If
        Next
        If m_bProfiBusEnabled Then
            If CLng(MyRegistry.RegReadValue("SimNetPBHW", "0")) = 1 Then
                ' Access point "2" maps to CP_L2_2:, and any other value maps to CP_L2_1:.
                StatusStrip.Items(0).Text = "Profibus:" & LanguageSupport.GetNLSString("CONNECTEDVIA") & " SimaticNet " & IIf(MyRegistry.RegReadValue("SimNetPBAccessPoint", "1") = "2", "CP_L2_2:", "CP_L2_1:") & " - " & If(oProfiBusMaster Is Nothing, "", oProfiBusMaster.GetFDLParameter)
            End If
            If CLng(MyRegistry.RegReadValue("SoftingPBHW", "1")) = 1 Then
                ' With the default FDLSpeed of 3, this shows "187.5 kBit".
                StatusStrip.Items(0).Text = "Profibus:" & LanguageSupport.GetNLSString("CONNECTEDVIA") & " Softing Node" & MyRegistry.RegReadValue("SoftingPBInterfaceNumber", "0") & " - Adr " & MyRegistry.RegReadValue("FDLStationAdr", "2") & " - " & BaudRateFromEnum(CLng(MyRegistry.RegReadValue("FDLSpeed", "3")))
            End If
        Else
            StatusStrip.Items(0).Text = "Profibus:" & LanguageSupport.GetNLSString("NOTCONNECTED")
        End If
        If m_bModBusEnabled Then
            StatusStrip.Items(1).Text = "Modbus:" & LanguageSupport.GetNLSString("CONNECTEDVIA") & " " & MyRegistry.RegReadValue("ModbusSerialPort", "COM1")
        Else
            StatusStrip.Items(1).Text = "Modbus:" & LanguageSupport.GetNLSString("NOTCONNECTED")
        End If
    End Sub
    ''' <summary>
    ''' Handles onliney mode, initializes the hardware and eventually connects to the slave.
    ''' </summary>
    ''' <param name="sender">System.Object, not used</param>
    ''' <param name="e">System.EventArgs, not used</param>
    ''' <remarks></remarks>
    Public Sub OnlineToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OnlineToolStripButton.Click
        Dim tmo As Integer
        Dim lErr As Integer
        ' Stays False unless a bus actually comes up below.
        m_bConnected = False

        If m_bProfiBusEnabled Then
            ' Releases any earlier master first, so the connection is always built from the
            ' current registry settings.
            DeininitializeProfibusHW()
            If InitializeProfiBusHW() Then
                For Each oChildFrm As Form In Me.MdiChildren
                    If TypeOf oChildFrm Is frmProfiBusSlave Then
                        Dim oSlave As frmProfiBusSlave = oChildFrm
                        If oSlave.cmdConnect.Enabled Then
                            ' The first slave that fails to connect ends going online for all
                            ' buses through the Offline handler.
                            If Not oSlave.Connect() Then
                                OfflineToolStripButton_Click(sender, e)
                                Exit Sub
                            End If
                        End If
                    End If
                Next
                ' The master is switched to operate only after all selected slaves have
                ' connected. The error is shown as 8 hex digits, so 18 appears as 00000012.
                lErr = oProfiBusMaster.ModeOperate
                If lErr <> 0 Then
                    MsgBox(LanguageSupport.GetNLSString("OPMODECHANGEERROR") & vbCrLf & LanguageSupport.GetNLSString("ERRORCODE") & lErr.ToString("X8") & vbCrLf & oProfiBusMaster.GetErrorDescription(lErr), MsgBoxStyle.Critical)
                    OfflineToolStripButton_Click(Nothing, Nothing)
                Else
                    m_bConnected = True
                End If
            End If
        End If

        If m_bModBusEnabled Then
            tmo = Environment.TickCount
            ' Repeats CancelAsync while pumping messages, so pending ProgressChanged and
            ' completion events can run on this thread. The worker gets 3000 ms to finish its
            ' pass before Abort is called. The serial port is closed only after the worker has
            ' stopped.
            While ModBusSlaveHandler.IsBusy ' Join to ensure background worker is stopped
                ModBusSlaveHandler.CancelAsync()
                ' Let the background worker stop regularly
                ' 3 sec is the maximum runtime before termination
                Application.DoEvents()
                If Environment.TickCount - tmo > 3000 Then ModBusSlaveHandler.Abort()
            End While
            DeininitializeModBusHW()
            If InitializeModBusHW() Then
                For Each oChildFrm As Form In Me.MdiChildren
                    If TypeOf oChildFrm Is frmModBusSlave Then
                        Dim oSlave As frmModBusSlave = oChildFrm
                        If oSlave.cmdConnect.Enabled Then
                            If Not oSlave.Connect() Then
                                OfflineToolStripButton_Click(sender, e)
                                Exit Sub
                            End If
                        End If
                    End If
                Next
                ' The poller starts only after every selected Modbus slave has connected.
                ModBusSlaveHandler.RunWorkerAsync()
                m_bConnected = True
            End If
        End If
        CheckMenuDependecies()
    End Sub

    ''' <summary>
    ''' Handles offline mode, disconnects from all slaves and deinitializes the hardware
    ''' </summary>
    ''' <param name="sender">System.Object, not used</param>
    ''' <param name="e">System.EventArgs, not used</param>
    ''' <remarks></remarks>
    Public Sub OfflineToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OfflineToolStripButton.Click
        If m_bProfiBusEnabled Then
            If Not oProfiBusMaster Is Nothing Then
                ' The bus is stopped before the slaves are disconnected.
                If oProfiBusMaster.IsOperating() Then
                    oProfiBusMaster.ModeStop()
                End If
            End If
            For Each oChildFrm As Form In Me.MdiChildren
                If TypeOf oChildFrm Is frmProfiBusSlave Then
                    Dim oSlave As frmProfiBusSlave = oChildFrm
                    ' Only slaves whose Disconnect button is enabled are disconnected.
                    If oSlave.cmdDisconnect.Enabled Then
                        oSlave.Disconnect()
                    End If
                End If
            Next
            DeininitializeProfibusHW()
        End If

        If m_bModBusEnabled Then
            Dim tmo As Integer = Environment.TickCount
            While ModBusSlaveHandler.IsBusy ' Join to ensure background worker is stopped
                ModBusSlaveHandler.CancelAsync()
                ' Let the background worker stop regularly
                ' 3 sec is the maximum runtime before termination
                Application.DoEvents()
                If Environment.TickCount - tmo > 3000 Then ModBusSlaveHandler.Abort()
            End While
            For Each oChildFrm As Form In Me.MdiChildren
                If TypeOf oChildFrm Is frmModBusSlave Then
                    Dim oSlave As frmModBusSlave = oChildFrm
                    If oSlave.cmdDisconnect.Enabled Then
                        oSlave.Disconnect()
                    End If
                End If
            Next
            DeininitializeModBusHW()
        End If
        m_bConnected = False
        CheckMenuDependecies()
    End Sub
    ''' <summary>
    ''' Initializes the profibus interface connection
    ''' </summary>
    ''' <returns>Boolean, true if successful</returns>
    ''' <remarks></remarks>
    Public Function InitializeProfiBusHW() As Boolean
        ' Picks the master: 0 is none, 1 is SimaticNet and 2 is Softing. SoftingPBHW is read
        ' second and defaults to "1", so it wins when both flags are 1. CheckMenuDependecies
        ' uses the same order for its status text.
        ActPBMaster = 0
        LoadLicenseData()
        If CLng(MyRegistry.RegReadValue("SimNetPBHW", "0")) = 1 Then ActPBMaster = 1
        If CLng(MyRegistry.RegReadValue("SoftingPBHW", "1")) = 1 Then ActPBMaster = 2
        If ActPBMaster = 1 Then
            Try
                oProfiBusMaster = New SIMNETDPWRAPPERLib.SimNetDPMaster
                ' The licence is set on the new master before Initialize. The watchdog value
                ' must also be assigned before Initialize.
                LicenseMaster()
                oProfiBusMaster.SlaveWatchdog = SlaveWatchdog()
                Dim sPortName As String = IIf(MyRegistry.RegReadValue("SimNetPBAccessPoint", "1") = "2", "CP_L2_2:", "CP_L2_1:")
                Dim lErr As Integer = oProfiBusMaster.Initialize(sPortName)
                If lErr <> 0 Then
                    MsgBox(LanguageSupport.GetNLSString("ERRORINITIALIZATIONCOMMLIB") & vbCrLf & LanguageSupport.GetNLSString("ERRORCODE") & lErr.ToString("X8") & vbCrLf & oProfiBusMaster.GetErrorDescription(lErr))
                    oProfiBusMaster = Nothing
                    StatusStrip.Items(0).Text = "Profibus:" & LanguageSupport.GetNLSString("NOTCONNECTED")
                    Return False
                Else
                    StatusStrip.Items(0).Text = "Profibus:" & LanguageSupport.GetNLSString("CONNECTEDVIA") & " SimaticNet " & sPortName & " - " & oProfiBusMaster.GetFDLParameter
                End If
            Catch ex As Exception
                MsgBox(LanguageSupport.GetNLSString("ERRORINITIALIZATIONCOMMLIB") & vbCrLf & ex.Message)
                oProfiBusMaster = Nothing
                StatusStrip.Items(0).Text = "Profibus:" & LanguageSupport.GetNLSString("NOTCONNECTED")
            End Try
        End If
        If ActPBMaster = 2 Then
            Try
                oProfiBusMaster = New SISDKWrapperLib.SISDKMaster
                LicenseMaster()
                ' Only the Softing master gets the bus parameters from the registry before
                ' Initialize. For SimaticNet they are read back with GetFDLParameter for
                ' display.
                oProfiBusMaster.SetFDLParameter(BusParamString)
                oProfiBusMaster.SlaveWatchdog = SlaveWatchdog()
                Dim lErr As Integer = oProfiBusMaster.Initialize(MyRegistry.RegReadValue("SoftingPBInterfaceNumber", "0"))
                If lErr <> 0 Then
                    MsgBox(LanguageSupport.GetNLSString("ERRORINITIALIZATIONCOMMLIB") & vbCrLf & LanguageSupport.GetNLSString("ERRORCODE") & lErr.ToString("X8") & vbCrLf & oProfiBusMaster.GetErrorDescription(lErr))
                    oProfiBusMaster = Nothing
                    StatusStrip.Items(0).Text = "Profibus:" & LanguageSupport.GetNLSString("NOTCONNECTED")
                    Return False
                Else
                    StatusStrip.Items(0).Text = "Profibus:" & LanguageSupport.GetNLSString("CONNECTEDVIA") & " Softing Node" & MyRegistry.RegReadValue("SoftingPBInterfaceNumber", "0") & " - Adr " & MyRegistry.RegReadValue("FDLStationAdr", "2") & " - " & BaudRateFromEnum(CLng(MyRegistry.RegReadValue("FDLSpeed", "3")))

                End If
            Catch ex As Exception
                MsgBox(LanguageSupport.GetNLSString("ERRORINITIALIZATIONCOMMLIB") & vbCrLf & ex.Message)
                oProfiBusMaster = Nothing
                StatusStrip.Items(0).Text = "Profibus:" & LanguageSupport.GetNLSString("NOTCONNECTED")
            End Try
        End If
        ' The result only tells whether oProfiBusMaster is set. A master left over from an
        ' earlier call also counts, which is why callers release the hardware first.
        Return oProfiBusMaster IsNot Nothing
    End Function

    ''' <summary>
    ''' Releases the profibus interface
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub DeininitializeProfibusHW()
        Try
            If Not oProfiBusMaster Is Nothing Then
                ' IsOperating returns a number, and any non-zero value counts as operating.
                If oProfiBusMaster.IsOperating <> 0 Then oProfiBusMaster.ModeStop()
                oProfiBusMaster.Deinitialize()
                oProfiBusMaster = Nothing
            End If
            StatusStrip.Items(0).Text = "Profibus:" & LanguageSupport.GetNLSString("NOTCONNECTED")
        Catch ex As Exception
            ' The reference is dropped even if Deinitialize throws, so the next initialise
            ' starts from a new master.
            oProfiBusMaster = Nothing
        End Try
    End Sub

    ''' <summary>
    ''' Initialize modbus HW
    ''' </summary>
    ''' <returns>Boolean, true if successful, false otherwise</returns>
    ''' <remarks></remarks>
    Public Function InitializeModBusHW() As Boolean
        Dim bRet As Boolean
        Dim eParity As Parity
        Dim stops As StopBits
        ' Keeps each serial character at 11 bits, as Modbus RTU requires. No parity uses two
        ' stop bits, and even or odd parity uses one.
        Select Case CInt(MyRegistry.RegReadValue("ModbusParity", "0"))
            Case 0 ' No Parity
                stops = StopBits.Two
                eParity = Parity.None
            Case 1 ' Even
                stops = StopBits.One
                eParity = Parity.Even
            Case 2 ' Odd
                stops = StopBits.One
                eParity = Parity.Odd
        End Select
        ' Registry defaults are COM1, 19200 baud, a timeout value of 100 and 3 tries.
        ModBusMaster = New MBMaster(MyRegistry.RegReadValue("ModbusSerialPort", "COM1"), CInt(MyRegistry.RegReadValue("ModbusBaudrate", "19200")), eParity, stops, CUShort(MyRegistry.RegReadValue("ModbusTimeOut", "100")))
        ModBusMaster.SetRetries(CInt(MyRegistry.RegReadValue("ModbusTries", "3")))
        Try
            ModBusMaster.Open()
            bRet = True
        Catch ex As Exception
            MsgBox(LanguageSupport.GetNLSString("INVALIDCOMPORT") & vbCrLf & ex.Message, MsgBoxStyle.Exclamation)
            bRet = False
        End Try
        StatusStrip.Items(1).Text = "Modbus:" & LanguageSupport.GetNLSString("CONNECTEDVIA") & " " & ModBusMaster.PortName
        Return bRet
    End Function

    ''' <summary>
    ''' Close the modbus HW connection
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub DeininitializeModBusHW()
        If Not ModBusMaster Is Nothing Then
            ModBusMaster.Close()
            ModBusMaster = Nothing
        End If
        StatusStrip.Items(1).Text = "Modbus:" & LanguageSupport.GetNLSString("NOTCONNECTED")
    End Sub

    ''' <summary>
    ''' Translates enum values to the corresponding baudrate for display
    ''' </summary>
    ''' <param name="lBaudRate">Long, enum value</param>
    ''' <returns>String, translates baudrate as string</returns>
    ''' <remarks></remarks>
    Public Function BaudRateFromEnum(ByVal lBaudRate As Long) As String
        ' Values 0 to 9 rise in speed, and 10 stands for 45.45 kBit. Anything else shows
        ' "Unknown Baudrate".
        Select Case lBaudRate
            Case 0
                Return "9.6 kBit"
            Case 1
                Return "19.2 kBit"
            Case 2
                Return "93.75 kBit"
            Case 3
                Return "187.5 kBit"
            Case 4
                Return "500 kBit"
            Case 5
                Return "750 kBit"
            Case 6
                Return "1.5 MBit"
            Case 7
                Return "3 MBit"
            Case 8
                Return "6 MBit"
            Case 9
                Return "12 MBit"
            Case 10
                Return "45.45 kBit"
        End Select
        Return "Unknown Baudrate"
    End Function

    ''' <summary>
    ''' Loads the license
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub LicenseMaster()
        Dim lErr As Integer
        If oProfiBusMaster Is Nothing Then Return
        ' Retries only after the user enters new licence data, which is then saved. The loop
        ' ends when the licence is accepted, when the user cancels, when no hardware key is
        ' found, or when an unknown code comes back. No outcome is returned, so the caller
        ' goes on initialising even if licensing failed.
        While True
            lErr = oProfiBusMaster.LicSetLicenseString(sLicenseXML)
            Select Case lErr
                Case 0
                    Exit While
                ' These hex literals are negative Integer values, which matches the type of
                ' lErr. For example, &H80000000 is -2147483648.
                Case &H80000000, &H80000001 ' Wrong or missing License
                    If frmLicense.EnterLicense() Then
                        SaveLicenseData()
                        Continue While
                    Else
                        MsgBox(LanguageSupport.GetNLSString("ERRORLICENSEDATA"), MsgBoxStyle.Critical)
                        Exit While
                    End If
                Case &H80000002, &H80000003 ' no HW key found
                    MsgBox(LanguageSupport.GetNLSString("ERRORLICENSEENABLE1") & vbCrLf & "     " & GetLicenseFileName() & vbCrLf & LanguageSupport.GetNLSString("ERRORLICENSEENABLE2") & vbCrLf & vbCrLf & LanguageSupport.GetNLSString("ERRORLICENSEENABLE3") & " " & oProfiBusMaster.LicGetLicenseInfo() & " " & LanguageSupport.GetNLSString("ERRORLICENSEENABLE4"))
                    ' When no hardware key is found, the value from LicGetHWKey replaces
                    ' sLicenseXML and is saved.
                    sLicenseXML = oProfiBusMaster.LicGetHWKey()
                    SaveLicenseData()
                    Exit While
                Case Else
                    MsgBox("Unknown return value during licensing: 0x" & Hex(lErr))
                    Exit While
            End Select
        End While
    End Sub

    ''' <summary>
    ''' Handes options button clicks
    ''' </summary>
    ''' <param name="sender">System.Object, not used</param>
    ''' <param name="e">System.EventArgs, not used</param>
    ''' <remarks></remarks>
    Private Sub OptionsToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OptionsToolStripButton.Click
        OptionsToolStripMenuItem_Click(sender, e)
    End Sub

    ''' <summary>
    ''' Handles displaying the PB live list
    ''' </summary>
    ''' <param name="sender">System.Object, not used</param>
    ''' <param name="e">System.EventArgs, not used</param>
    ''' <remarks></remarks>
    Private Sub LiveListToolStripButton_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles LiveListToolStripButton.Click
        Dim sLiveList As String = ""
        Dim bOnline As Boolean

        ' May set up the interface just for this list. bOnline records whether the master was
        ' already operating, so that only an interface started here is released again.
        If oProfiBusMaster Is Nothing Then
            If Not InitializeProfiBusHW() Then Exit Sub
        End If
        Try
            frmWait.lblInfo.Text = LanguageSupport.GetNLSString("LIVELISTGENERATION")
            frmWait.Show(Me)
            Application.DoEvents()
            bOnline = oProfiBusMaster.IsOperating() <> 0
            If oProfiBusMaster.IsOperating() = 0 Then
                Dim lErr As Integer
                ' A SimaticNet master is put into operate mode, and other masters are put into
                ' stop mode before reading.
                If ActPBMaster = 1 Then
                    lErr = oProfiBusMaster.ModeOperate
                Else
                    lErr = oProfiBusMaster.ModeStop
                End If
                If lErr = 0 Then
                    ' Waits 4 s after the mode change before reading the list.
                    Thread.Sleep(4000)
                    sLiveList = oProfiBusMaster.GetLiveList()
                End If
            Else
                sLiveList = oProfiBusMaster.GetLiveList()
            End If
            ' An empty string counts as failure.
            If sLiveList <> "" Then
                frmLiveList.ShowLiveList(sLiveList)
            Else
                frmWait.Close()
                MsgBox(LanguageSupport.GetNLSString("ERRORLIVELISTGENERATION"), MsgBoxStyle.Critical)
            End If
            If Not bOnline Then
                DeininitializeProfibusHW()
            End If
        Catch ex As Exception
            ' An error is shown, and only an interface set up here is released again.
            frmWait.Close()
            MsgBox(LanguageSupport.GetNLSString("ERRORLIVELISTGENERATION") & vbCrLf & ex.Message, MsgBoxStyle.Critical)
            If Not bOnline Then
                DeininitializeProfibusHW()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Builds the busparameter string
    ''' </summary>
    ''' <returns>String, representing the current bus parameters</returns>
    ''' <remarks></remarks>
    Private Function BusParamString() As String
        Dim sBusParams As String
        ' Eleven fields in a fixed order, each ending in a semicolon. With no registry values
        ' the string is 2;3;100;11;60;0;1;50000;1;126;1;
        sBusParams = MyRegistry.RegReadValue("FDLStationAdr", "2") & ";"
        sBusParams &= MyRegistry.RegReadValue("FDLSpeed", "3") & ";"
        sBusParams &= MyRegistry.RegReadValue("FDLSlotTime", "100") & ";"
        sBusParams &= MyRegistry.RegReadValue("FDLMinTSDR", "11") & ";"
        sBusParams &= MyRegistry.RegReadValue("FDLMaxTSDR", "60") & ";"
        sBusParams &= MyRegistry.RegReadValue("FDLQuietTime", "0") & ";"
        sBusParams &= MyRegistry.RegReadValue("FDLSetupTime", "1") & ";"
        sBusParams &= MyRegistry.RegReadValue("FDLTTR", "50000") & ";"
        sBusParams &= MyRegistry.RegReadValue("FDLGAP", "1") & ";"
        sBusParams &= MyRegistry.RegReadValue("FDLHSA", "126") & ";"
        sBusParams &= MyRegistry.RegReadValue("FDLRetryLimit", "1") & ";"
        Return sBusParams
    End Function

    ''' <summary>
    ''' Get the control off time in ms
    ''' </summary>
    ''' <returns>Integer, miliseconds</returns>
    ''' <remarks></remarks>
    Private Function SlaveWatchdog() As Integer
        Dim iRet As Integer
        iRet = CLngDef(MyRegistry.RegReadValue("SlaveWatchdog", "1000"), 1000)
        ' Values outside 100 to 625000 fall back to 1000, so 50 becomes 1000.
        If iRet < 100 Or iRet > 625000 Then iRet = 1000
        Return iRet
    End Function

#Region "ModbusSlaveHandler"

    ''' <summary>
    ''' Handles the background worker in the background. It iterates thru all form instances to find slaves and communicate with slaves.
    ''' </summary>
    ''' <param name="sender">BackgroundWorker, sender object</param>
    ''' <param name="e">DoWorkEventArgs, used for result and cancellation</param>
    ''' <remarks></remarks>
    Private Sub ModBusSlaveHandler_DoWork(ByVal sender As System.Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles ModBusSlaveHandler.DoWork
        ' Each pass of this loop visits every MDI child once, and the 250 ms pause runs for
        ' every child, not only Modbus ones. Cancellation is checked only after a full pass,
        ' so with 4 children of any type a stop request can wait at least 1 s before it is
        ' seen. The stop loops in the Online and Offline handlers call Abort if the worker is
        ' still busy after 3000 ms.
        Do
            Dim result As ModbusSlaveHandle
            ' The list of windows is taken on the window's own thread.
            For Each oChildFrm As Form In CType(Invoke(New Func(Of Form())(Function() MdiChildren)), Form())
                Dim u8SlaveAdr As Byte
                If TypeOf oChildFrm Is frmModBusSlave Then
                    oActMBFrame = CType(oChildFrm, frmModBusSlave)
                    ' A field that is not a number ends only this slave's turn: it is shown not
                    ' connected, with an error line in its input log, and the other slaves are still
                    ' polled.
                    Try
                        ' The fields are read on the window's own thread.
                        Dim aFields() As String = Invoke(New Func(Of String())(Function() {oActMBFrame.txtSlaveAddr.Text, oActMBFrame.txtReadRegisterStart.Text, oActMBFrame.txtReadRegisterCount.Text, oActMBFrame.txtWriteRegisterStart.Text, oActMBFrame.txtWriteRegisterCount.Text}))
                        u8SlaveAdr = CByte(aFields(0))
                        Dim readOffset As UShort = CUShort(aFields(1))
                        Dim readCount As UShort = CUShort(aFields(2))
                        Dim writeOffset As UShort = CUShort(aFields(3))
                        Dim writeCount As UShort = CUShort(aFields(4))
                        Dim sResponse As String

                        ' oActMBFrame and bOperationInput tell the MBDataSend and MBDataReceived
                        ' callbacks where to log. False sends the write traffic to the slave's
                        ' output log, and True before the read sends it to the input log. Both
                        ' must be set before the matching ModBusMaster call.
                        bOperationInput = False
                        If oActMBFrame.m_bOutput Then
                            Try
                                ModBusMaster.WriteHoldingRegister(u8SlaveAdr, writeOffset, writeCount, oActMBFrame.m_sOutputData)
                            Catch ex As Exception
                                oActMBFrame.LogOperationOutput("ERR: " & ex.Message, 2)
                            End Try
                            ' The flag is cleared even if the write failed, so a failed write is
                            ' not repeated until new output is flagged.
                            oActMBFrame.m_bOutput = False
                        End If

                        result.Connected = False
                        ' Placeholder of readCount × 2 zero characters, so 3 registers give
                        ' "000000". It is reported when the read fails.
                        result.Data = New String("0"c, readCount * 2)
                        result.Slave = oActMBFrame

                        bOperationInput = True
                        Try
                            sResponse = ModBusMaster.ReadInputRegister(u8SlaveAdr, readOffset, readCount)
                            result.Data = sResponse.Substring(4)
                            result.Connected = True
                        Catch ex As Exception
                            result.Connected = False
                            oActMBFrame.LogOperationInput("Timeout! ", 2)
                        End Try
                        ' ModbusSlaveHandle is a Structure, so each report carries its own copy of
                        ' the result.
                        ModBusSlaveHandler.ReportProgress(0, result)
                    Catch ex As Exception
                        oActMBFrame.LogOperationInput("ERR: " & ex.Message, 2)
                        result.Connected = False
                        result.Data = ""
                        result.Slave = oActMBFrame
                        ModBusSlaveHandler.ReportProgress(0, result)
                    End Try
                End If
                Thread.Sleep(250)
            Next oChildFrm
            If ModBusSlaveHandler.CancellationPending Then
                ' Clearing the active form makes the logging callbacks ignore any later
                ' traffic.
                oActMBFrame = Nothing
                e.Cancel = True
                Exit Do
            End If
        Loop
    End Sub

    ''' <summary>
    ''' Annular routine to update the results of the backgroundworker
    ''' </summary>
    ''' <param name="sender">BackgroundWorker, sender object, not used</param>
    ''' <param name="e">ProgressChangedEventArgs, contains the results of the backgroundworker</param>
    ''' <remarks></remarks>
    Private Sub ModBusSlaveHandler_ProgressChanged(ByVal sender As System.Object, ByVal e As System.ComponentModel.ProgressChangedEventArgs) Handles ModBusSlaveHandler.ProgressChanged
        ' Runs on the thread that started the worker. Here that is the form's thread, so the
        ' child controls can be updated.
        Dim result As ModbusSlaveHandle = CType(e.UserState, ModbusSlaveHandle)
        If result.Connected Then
            result.Slave.txtState.Text = LanguageSupport.GetNLSString("CONNECTED")
        Else
            result.Slave.txtState.Text = LanguageSupport.GetNLSString("NOTCONNECTED")
        End If
        result.Slave.DataChange(result.Data)
    End Sub

#End Region

    ''' <summary>
    ''' Toggles the profibus check state
    ''' </summary>
    ''' <param name="sender">System.Object, not used</param>
    ''' <param name="e">System.EventArgs, not used</param>
    ''' <remarks></remarks>
    Private Sub ToggleProfibus_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ProfiBusToolStripButton.Click
        ' CheckOnClick has already flipped Checked. Setting it from the flag keeps the button
        ' and the flag equal.
        m_bProfiBusEnabled = Not m_bProfiBusEnabled
        ProfiBusToolStripButton.Checked = m_bProfiBusEnabled
        CheckMenuDependecies()
    End Sub

    ''' <summary>
    ''' Toggles the modbus menu selection state
    ''' </summary>
    ''' <param name="sender">System.Object, not used</param>
    ''' <param name="e">System.EventArgs, not used</param>
    ''' <remarks></remarks>
    Private Sub ToggleModBus_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ModBusToolStripbutton.Click
        m_bModBusEnabled = Not m_bModBusEnabled
        ModBusToolStripbutton.Checked = m_bModBusEnabled
        CheckMenuDependecies()
    End Sub

    ''' <summary>
    ''' Modbus logging callback
    ''' </summary>
    ''' <param name="sMBPDU">String, modbus frame</param>
    ''' <remarks></remarks>
    Private Sub ModBusMaster_MBDataDisposed(ByVal sMBPDU As String) Handles ModBusMaster.MBDataDisposed
        If Not oActMBFrame Is Nothing Then
            ' Discarded frames always go to the input log as errors.
            oActMBFrame.LogOperationInput("ERR: " & GroupInTwo(sMBPDU), 2)
        End If
    End Sub

    ''' <summary>
    ''' Modbus logging callback
    ''' </summary>
    ''' <param name="sMBPDU">String, modbus frame</param>
    ''' <remarks></remarks>
    Private Sub ModBusMaster_MBDataReceived(ByVal sMBPDU As String) Handles ModBusMaster.MBDataReceived
        If Not oActMBFrame Is Nothing Then
            Dim logCode As Integer
            ' If bit 128 of byte 1 of the frame is set, the response is logged with code 2,
            ' otherwise with code 4. Requests use code 3.
            If Not (ByteFromArray(sMBPDU, 1) And 128) = 0 Then
                ' Error condition
                logCode = 2
            Else
                logCode = 4
            End If
            If bOperationInput Then
                oActMBFrame.LogOperationInput("RES: " & GroupInTwo(sMBPDU), logCode)
            Else
                oActMBFrame.LogOperationOutput("RES: " & GroupInTwo(sMBPDU), logCode)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Modbus logging callback
    ''' </summary>
    ''' <param name="sMBPDU">String, modbus frame</param>
    ''' <remarks></remarks>
    Private Sub ModBusMaster_MBDataSend(ByVal sMBPDU As String) Handles ModBusMaster.MBDataSend
        If Not oActMBFrame Is Nothing Then
            If bOperationInput Then
                oActMBFrame.LogOperationInput("REQ: " & GroupInTwo(sMBPDU), 3)
            Else
                oActMBFrame.LogOperationOutput("REQ: " & GroupInTwo(sMBPDU), 3)
            End If
        End If
    End Sub

End Class
