<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmMain
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMain))
        Me.MenuStrip = New System.Windows.Forms.MenuStrip
        Me.FileMenu = New System.Windows.Forms.ToolStripMenuItem
        Me.NewToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.NewProfibusToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.NewModbusToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator
        Me.OpenWorkspaceToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.OpenToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator
        Me.WorkspaceSaveAsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.SaveToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.SaveAsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator
        Me.MRUFileToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.MRUWorkspaceToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator
        Me.ExitToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ViewMenu = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolBarToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.StatusBarToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolsMenu = New System.Windows.Forms.ToolStripMenuItem
        Me.OptionsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.WindowsMenu = New System.Windows.Forms.ToolStripMenuItem
        Me.NewWindowToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.CascadeToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.TileVerticalToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.TileHorizontalToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.CloseAllToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ArrangeIconsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.HelpMenu = New System.Windows.Forms.ToolStripMenuItem
        Me.tsiHelpManual = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator9 = New System.Windows.Forms.ToolStripSeparator
        Me.AboutToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStrip = New System.Windows.Forms.ToolStrip
        Me.ExitStripButton = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator6 = New System.Windows.Forms.ToolStripSeparator
        Me.NewToolStripSplitButton = New System.Windows.Forms.ToolStripSplitButton
        Me.NewPBToolStripButton = New System.Windows.Forms.ToolStripMenuItem
        Me.NewMBToolstripButton = New System.Windows.Forms.ToolStripMenuItem
        Me.OpenToolStripButton = New System.Windows.Forms.ToolStripButton
        Me.SaveToolStripButton = New System.Windows.Forms.ToolStripButton
        Me.SaveAsToolStripButton = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator7 = New System.Windows.Forms.ToolStripSeparator
        Me.OnlineToolStripButton = New System.Windows.Forms.ToolStripButton
        Me.OfflineToolStripButton = New System.Windows.Forms.ToolStripButton
        Me.ProfiBusToolStripButton = New System.Windows.Forms.ToolStripButton
        Me.ModBusToolStripbutton = New System.Windows.Forms.ToolStripButton
        Me.LiveListToolStripButton = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator8 = New System.Windows.Forms.ToolStripSeparator
        Me.OptionsToolStripButton = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator
        Me.tsbManual = New System.Windows.Forms.ToolStripButton
        Me.AboutToolStripButton = New System.Windows.Forms.ToolStripButton
        Me.StatusStrip = New System.Windows.Forms.StatusStrip
        Me.ToolStripStatusLabel = New System.Windows.Forms.ToolStripStatusLabel
        Me.ToolStripStatusLabel1 = New System.Windows.Forms.ToolStripStatusLabel
        Me.ToolTip = New System.Windows.Forms.ToolTip(Me.components)
        Me.ModBusSlaveHandler = New AbortableBackgroundWorker
        Me.MenuStrip.SuspendLayout()
        Me.ToolStrip.SuspendLayout()
        Me.StatusStrip.SuspendLayout()
        Me.SuspendLayout()
        '
        'MenuStrip
        '
        Me.MenuStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.FileMenu, Me.ViewMenu, Me.ToolsMenu, Me.WindowsMenu, Me.HelpMenu})
        Me.MenuStrip.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip.MdiWindowListItem = Me.WindowsMenu
        Me.MenuStrip.Name = "MenuStrip"
        Me.MenuStrip.Size = New System.Drawing.Size(632, 24)
        Me.MenuStrip.TabIndex = 5
        Me.MenuStrip.Text = "MenuStrip"
        '
        'FileMenu
        '
        Me.FileMenu.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.NewToolStripMenuItem, Me.ToolStripSeparator2, Me.OpenWorkspaceToolStripMenuItem, Me.OpenToolStripMenuItem, Me.ToolStripSeparator3, Me.WorkspaceSaveAsToolStripMenuItem, Me.SaveToolStripMenuItem, Me.SaveAsToolStripMenuItem, Me.ToolStripSeparator4, Me.MRUFileToolStripMenuItem, Me.MRUWorkspaceToolStripMenuItem, Me.ToolStripSeparator5, Me.ExitToolStripMenuItem})
        Me.FileMenu.ImageTransparentColor = System.Drawing.SystemColors.ActiveBorder
        Me.FileMenu.Name = "FileMenu"
        Me.FileMenu.Size = New System.Drawing.Size(44, 20)
        Me.FileMenu.Tag = "MNUFILE"
        Me.FileMenu.Text = "&Datei"
        '
        'NewToolStripMenuItem
        '
        Me.NewToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.NewProfibusToolStripMenuItem, Me.NewModbusToolStripMenuItem})
        Me.NewToolStripMenuItem.Image = CType(resources.GetObject("NewToolStripMenuItem.Image"), System.Drawing.Image)
        Me.NewToolStripMenuItem.Name = "NewToolStripMenuItem"
        Me.NewToolStripMenuItem.Size = New System.Drawing.Size(236, 22)
        Me.NewToolStripMenuItem.Tag = "MNUFILENEW"
        Me.NewToolStripMenuItem.Text = "Neu"
        '
        'NewProfibusToolStripMenuItem
        '
        Me.NewProfibusToolStripMenuItem.ImageTransparentColor = System.Drawing.Color.Fuchsia
        Me.NewProfibusToolStripMenuItem.Name = "NewProfibusToolStripMenuItem"
        Me.NewProfibusToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.P), System.Windows.Forms.Keys)
        Me.NewProfibusToolStripMenuItem.Size = New System.Drawing.Size(214, 22)
        Me.NewProfibusToolStripMenuItem.Tag = "MNUFILENEWPROFIBUS"
        Me.NewProfibusToolStripMenuItem.Text = "&Neuer Profibusdialog"
        '
        'NewModbusToolStripMenuItem
        '
        Me.NewModbusToolStripMenuItem.ImageTransparentColor = System.Drawing.Color.Black
        Me.NewModbusToolStripMenuItem.Name = "NewModbusToolStripMenuItem"
        Me.NewModbusToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.M), System.Windows.Forms.Keys)
        Me.NewModbusToolStripMenuItem.Size = New System.Drawing.Size(214, 22)
        Me.NewModbusToolStripMenuItem.Tag = "MNUFILENEWMODBUS"
        Me.NewModbusToolStripMenuItem.Text = "N&euer Modbusdialog"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(233, 6)
        '
        'OpenWorkspaceToolStripMenuItem
        '
        Me.OpenWorkspaceToolStripMenuItem.Name = "OpenWorkspaceToolStripMenuItem"
        Me.OpenWorkspaceToolStripMenuItem.Size = New System.Drawing.Size(236, 22)
        Me.OpenWorkspaceToolStripMenuItem.Tag = "MNUFILEOPENWORKSPACE"
        Me.OpenWorkspaceToolStripMenuItem.Text = "Arbeitsbereich öffnen..."
        '
        'OpenToolStripMenuItem
        '
        Me.OpenToolStripMenuItem.Image = CType(resources.GetObject("OpenToolStripMenuItem.Image"), System.Drawing.Image)
        Me.OpenToolStripMenuItem.ImageTransparentColor = System.Drawing.Color.Black
        Me.OpenToolStripMenuItem.Name = "OpenToolStripMenuItem"
        Me.OpenToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.O), System.Windows.Forms.Keys)
        Me.OpenToolStripMenuItem.Size = New System.Drawing.Size(236, 22)
        Me.OpenToolStripMenuItem.Tag = "MNUFILEOPEN"
        Me.OpenToolStripMenuItem.Text = "&Öffnen..."
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(233, 6)
        '
        'WorkspaceSaveAsToolStripMenuItem
        '
        Me.WorkspaceSaveAsToolStripMenuItem.Name = "WorkspaceSaveAsToolStripMenuItem"
        Me.WorkspaceSaveAsToolStripMenuItem.Size = New System.Drawing.Size(236, 22)
        Me.WorkspaceSaveAsToolStripMenuItem.Tag = "MNUFILESAVEWORKSPACE"
        Me.WorkspaceSaveAsToolStripMenuItem.Text = "Arbeitsbereich speichern unter..."
        '
        'SaveToolStripMenuItem
        '
        Me.SaveToolStripMenuItem.Enabled = False
        Me.SaveToolStripMenuItem.Image = CType(resources.GetObject("SaveToolStripMenuItem.Image"), System.Drawing.Image)
        Me.SaveToolStripMenuItem.ImageTransparentColor = System.Drawing.Color.Black
        Me.SaveToolStripMenuItem.Name = "SaveToolStripMenuItem"
        Me.SaveToolStripMenuItem.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.S), System.Windows.Forms.Keys)
        Me.SaveToolStripMenuItem.Size = New System.Drawing.Size(236, 22)
        Me.SaveToolStripMenuItem.Tag = "MNUFILESAVE"
        Me.SaveToolStripMenuItem.Text = "&Speichern"
        '
        'SaveAsToolStripMenuItem
        '
        Me.SaveAsToolStripMenuItem.Enabled = False
        Me.SaveAsToolStripMenuItem.Image = CType(resources.GetObject("SaveAsToolStripMenuItem.Image"), System.Drawing.Image)
        Me.SaveAsToolStripMenuItem.Name = "SaveAsToolStripMenuItem"
        Me.SaveAsToolStripMenuItem.Size = New System.Drawing.Size(236, 22)
        Me.SaveAsToolStripMenuItem.Tag = "MNUFILESAVEAS"
        Me.SaveAsToolStripMenuItem.Text = "Speichern &unter..."
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(233, 6)
        '
        'MRUFileToolStripMenuItem
        '
        Me.MRUFileToolStripMenuItem.Name = "MRUFileToolStripMenuItem"
        Me.MRUFileToolStripMenuItem.Size = New System.Drawing.Size(236, 22)
        Me.MRUFileToolStripMenuItem.Tag = "MNUFILEFILEMRU"
        Me.MRUFileToolStripMenuItem.Text = "Zuletzt geöffnete Dateien"
        '
        'MRUWorkspaceToolStripMenuItem
        '
        Me.MRUWorkspaceToolStripMenuItem.Name = "MRUWorkspaceToolStripMenuItem"
        Me.MRUWorkspaceToolStripMenuItem.Size = New System.Drawing.Size(236, 22)
        Me.MRUWorkspaceToolStripMenuItem.Tag = "MNUFILEWORKSPACEMRU"
        Me.MRUWorkspaceToolStripMenuItem.Text = "Zuletzt geöffnete Arbeitsbereiche"
        '
        'ToolStripSeparator5
        '
        Me.ToolStripSeparator5.Name = "ToolStripSeparator5"
        Me.ToolStripSeparator5.Size = New System.Drawing.Size(233, 6)
        '
        'ExitToolStripMenuItem
        '
        Me.ExitToolStripMenuItem.Image = CType(resources.GetObject("ExitToolStripMenuItem.Image"), System.Drawing.Image)
        Me.ExitToolStripMenuItem.Name = "ExitToolStripMenuItem"
        Me.ExitToolStripMenuItem.Size = New System.Drawing.Size(236, 22)
        Me.ExitToolStripMenuItem.Tag = "MNUFILEEXIT"
        Me.ExitToolStripMenuItem.Text = "&Beenden"
        '
        'ViewMenu
        '
        Me.ViewMenu.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolBarToolStripMenuItem, Me.StatusBarToolStripMenuItem})
        Me.ViewMenu.Name = "ViewMenu"
        Me.ViewMenu.Size = New System.Drawing.Size(54, 20)
        Me.ViewMenu.Tag = "MNUVIEW"
        Me.ViewMenu.Text = "&Ansicht"
        '
        'ToolBarToolStripMenuItem
        '
        Me.ToolBarToolStripMenuItem.Checked = True
        Me.ToolBarToolStripMenuItem.CheckOnClick = True
        Me.ToolBarToolStripMenuItem.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ToolBarToolStripMenuItem.Name = "ToolBarToolStripMenuItem"
        Me.ToolBarToolStripMenuItem.Size = New System.Drawing.Size(133, 22)
        Me.ToolBarToolStripMenuItem.Tag = "MNUVIEWTOOLBAR"
        Me.ToolBarToolStripMenuItem.Text = "&Symbolleiste"
        '
        'StatusBarToolStripMenuItem
        '
        Me.StatusBarToolStripMenuItem.Checked = True
        Me.StatusBarToolStripMenuItem.CheckOnClick = True
        Me.StatusBarToolStripMenuItem.CheckState = System.Windows.Forms.CheckState.Checked
        Me.StatusBarToolStripMenuItem.Name = "StatusBarToolStripMenuItem"
        Me.StatusBarToolStripMenuItem.Size = New System.Drawing.Size(133, 22)
        Me.StatusBarToolStripMenuItem.Tag = "MNUVIEWSTATUSBAR"
        Me.StatusBarToolStripMenuItem.Text = "Status&leiste"
        '
        'ToolsMenu
        '
        Me.ToolsMenu.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.OptionsToolStripMenuItem})
        Me.ToolsMenu.Name = "ToolsMenu"
        Me.ToolsMenu.Size = New System.Drawing.Size(50, 20)
        Me.ToolsMenu.Tag = "MNUEXTRAS"
        Me.ToolsMenu.Text = "&Extras"
        '
        'OptionsToolStripMenuItem
        '
        Me.OptionsToolStripMenuItem.Name = "OptionsToolStripMenuItem"
        Me.OptionsToolStripMenuItem.Size = New System.Drawing.Size(118, 22)
        Me.OptionsToolStripMenuItem.Tag = "MNUEXTRASOPTIONS"
        Me.OptionsToolStripMenuItem.Text = "&Optionen"
        '
        'WindowsMenu
        '
        Me.WindowsMenu.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.NewWindowToolStripMenuItem, Me.CascadeToolStripMenuItem, Me.TileVerticalToolStripMenuItem, Me.TileHorizontalToolStripMenuItem, Me.CloseAllToolStripMenuItem, Me.ArrangeIconsToolStripMenuItem})
        Me.WindowsMenu.Name = "WindowsMenu"
        Me.WindowsMenu.Size = New System.Drawing.Size(56, 20)
        Me.WindowsMenu.Tag = "MNUWINDOW"
        Me.WindowsMenu.Text = "&Fenster"
        '
        'NewWindowToolStripMenuItem
        '
        Me.NewWindowToolStripMenuItem.Name = "NewWindowToolStripMenuItem"
        Me.NewWindowToolStripMenuItem.Size = New System.Drawing.Size(163, 22)
        Me.NewWindowToolStripMenuItem.Tag = "MNUWINDOWNEW"
        Me.NewWindowToolStripMenuItem.Text = "&Neues Fenster"
        '
        'CascadeToolStripMenuItem
        '
        Me.CascadeToolStripMenuItem.Name = "CascadeToolStripMenuItem"
        Me.CascadeToolStripMenuItem.Size = New System.Drawing.Size(163, 22)
        Me.CascadeToolStripMenuItem.Tag = "MNUWINDOWCASCADE"
        Me.CascadeToolStripMenuItem.Text = "Ü&berlappend"
        '
        'TileVerticalToolStripMenuItem
        '
        Me.TileVerticalToolStripMenuItem.Name = "TileVerticalToolStripMenuItem"
        Me.TileVerticalToolStripMenuItem.Size = New System.Drawing.Size(163, 22)
        Me.TileVerticalToolStripMenuItem.Tag = "MNUWINDOWTILEVER"
        Me.TileVerticalToolStripMenuItem.Text = "&Nebeneinander"
        '
        'TileHorizontalToolStripMenuItem
        '
        Me.TileHorizontalToolStripMenuItem.Name = "TileHorizontalToolStripMenuItem"
        Me.TileHorizontalToolStripMenuItem.Size = New System.Drawing.Size(163, 22)
        Me.TileHorizontalToolStripMenuItem.Tag = "MNUWINDOWTILEHOR"
        Me.TileHorizontalToolStripMenuItem.Text = "&Untereinander"
        '
        'CloseAllToolStripMenuItem
        '
        Me.CloseAllToolStripMenuItem.Name = "CloseAllToolStripMenuItem"
        Me.CloseAllToolStripMenuItem.Size = New System.Drawing.Size(163, 22)
        Me.CloseAllToolStripMenuItem.Tag = "MNUWINDOWCLOSEALL"
        Me.CloseAllToolStripMenuItem.Text = "&Alle schließen"
        '
        'ArrangeIconsToolStripMenuItem
        '
        Me.ArrangeIconsToolStripMenuItem.Name = "ArrangeIconsToolStripMenuItem"
        Me.ArrangeIconsToolStripMenuItem.Size = New System.Drawing.Size(163, 22)
        Me.ArrangeIconsToolStripMenuItem.Tag = "MNUWINDOWARRANGESYMBOLS"
        Me.ArrangeIconsToolStripMenuItem.Text = "Symbole &anordnen"
        '
        'HelpMenu
        '
        Me.HelpMenu.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.tsiHelpManual, Me.ToolStripSeparator9, Me.AboutToolStripMenuItem})
        Me.HelpMenu.Name = "HelpMenu"
        Me.HelpMenu.Size = New System.Drawing.Size(40, 20)
        Me.HelpMenu.Tag = "MNUHELP"
        Me.HelpMenu.Text = "&Hilfe"
        '
        'tsiHelpManual
        '
        Me.tsiHelpManual.Image = CType(resources.GetObject("tsiHelpManual.Image"), System.Drawing.Image)
        Me.tsiHelpManual.Name = "tsiHelpManual"
        Me.tsiHelpManual.ShortcutKeys = System.Windows.Forms.Keys.F1
        Me.tsiHelpManual.Size = New System.Drawing.Size(139, 22)
        Me.tsiHelpManual.Tag = "MNUHELPMANUAL"
        Me.tsiHelpManual.Text = "Manual..."
        '
        'ToolStripSeparator9
        '
        Me.ToolStripSeparator9.Name = "ToolStripSeparator9"
        Me.ToolStripSeparator9.Size = New System.Drawing.Size(136, 6)
        '
        'AboutToolStripMenuItem
        '
        Me.AboutToolStripMenuItem.Name = "AboutToolStripMenuItem"
        Me.AboutToolStripMenuItem.Size = New System.Drawing.Size(139, 22)
        Me.AboutToolStripMenuItem.Tag = "MNUHELPABOUT"
        Me.AboutToolStripMenuItem.Text = "&Info über..."
        '
        'ToolStrip
        '
        Me.ToolStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ExitStripButton, Me.ToolStripSeparator6, Me.NewToolStripSplitButton, Me.OpenToolStripButton, Me.SaveToolStripButton, Me.SaveAsToolStripButton, Me.ToolStripSeparator7, Me.OnlineToolStripButton, Me.OfflineToolStripButton, Me.ProfiBusToolStripButton, Me.ModBusToolStripbutton, Me.LiveListToolStripButton, Me.ToolStripSeparator8, Me.OptionsToolStripButton, Me.ToolStripSeparator1, Me.tsbManual, Me.AboutToolStripButton})
        Me.ToolStrip.Location = New System.Drawing.Point(0, 24)
        Me.ToolStrip.Name = "ToolStrip"
        Me.ToolStrip.Size = New System.Drawing.Size(632, 25)
        Me.ToolStrip.TabIndex = 6
        Me.ToolStrip.Text = "ToolStrip"
        '
        'ExitStripButton
        '
        Me.ExitStripButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ExitStripButton.Image = CType(resources.GetObject("ExitStripButton.Image"), System.Drawing.Image)
        Me.ExitStripButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ExitStripButton.Name = "ExitStripButton"
        Me.ExitStripButton.Size = New System.Drawing.Size(23, 22)
        Me.ExitStripButton.Tag = "MNUFILEEXIT"
        Me.ExitStripButton.Text = "ToolStripButton1"
        '
        'ToolStripSeparator6
        '
        Me.ToolStripSeparator6.Name = "ToolStripSeparator6"
        Me.ToolStripSeparator6.Size = New System.Drawing.Size(6, 25)
        '
        'NewToolStripSplitButton
        '
        Me.NewToolStripSplitButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.NewToolStripSplitButton.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.NewPBToolStripButton, Me.NewMBToolstripButton})
        Me.NewToolStripSplitButton.Image = CType(resources.GetObject("NewToolStripSplitButton.Image"), System.Drawing.Image)
        Me.NewToolStripSplitButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.NewToolStripSplitButton.Name = "NewToolStripSplitButton"
        Me.NewToolStripSplitButton.Size = New System.Drawing.Size(32, 22)
        Me.NewToolStripSplitButton.Tag = "MNUFILENEW"
        Me.NewToolStripSplitButton.Text = "Neu"
        '
        'NewPBToolStripButton
        '
        Me.NewPBToolStripButton.Name = "NewPBToolStripButton"
        Me.NewPBToolStripButton.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.P), System.Windows.Forms.Keys)
        Me.NewPBToolStripButton.Size = New System.Drawing.Size(214, 22)
        Me.NewPBToolStripButton.Tag = "MNUFILENEWPROFIBUS"
        Me.NewPBToolStripButton.Text = "Neuer Profibusdialog"
        '
        'NewMBToolstripButton
        '
        Me.NewMBToolstripButton.Name = "NewMBToolstripButton"
        Me.NewMBToolstripButton.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.M), System.Windows.Forms.Keys)
        Me.NewMBToolstripButton.Size = New System.Drawing.Size(214, 22)
        Me.NewMBToolstripButton.Tag = "MNUFILENEWMODBUS"
        Me.NewMBToolstripButton.Text = "Neuer Modbusdialog"
        '
        'OpenToolStripButton
        '
        Me.OpenToolStripButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.OpenToolStripButton.Image = CType(resources.GetObject("OpenToolStripButton.Image"), System.Drawing.Image)
        Me.OpenToolStripButton.ImageTransparentColor = System.Drawing.Color.Black
        Me.OpenToolStripButton.Name = "OpenToolStripButton"
        Me.OpenToolStripButton.Size = New System.Drawing.Size(23, 22)
        Me.OpenToolStripButton.Tag = "MNUFILEOPEN"
        Me.OpenToolStripButton.Text = "Öffnen"
        '
        'SaveToolStripButton
        '
        Me.SaveToolStripButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.SaveToolStripButton.Enabled = False
        Me.SaveToolStripButton.Image = CType(resources.GetObject("SaveToolStripButton.Image"), System.Drawing.Image)
        Me.SaveToolStripButton.ImageTransparentColor = System.Drawing.Color.Black
        Me.SaveToolStripButton.Name = "SaveToolStripButton"
        Me.SaveToolStripButton.Size = New System.Drawing.Size(23, 22)
        Me.SaveToolStripButton.Tag = "MNUFILESAVE"
        Me.SaveToolStripButton.Text = "Speichern"
        '
        'SaveAsToolStripButton
        '
        Me.SaveAsToolStripButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.SaveAsToolStripButton.Enabled = False
        Me.SaveAsToolStripButton.Image = CType(resources.GetObject("SaveAsToolStripButton.Image"), System.Drawing.Image)
        Me.SaveAsToolStripButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.SaveAsToolStripButton.Name = "SaveAsToolStripButton"
        Me.SaveAsToolStripButton.Size = New System.Drawing.Size(23, 22)
        Me.SaveAsToolStripButton.Tag = "MNUFILESAVEAS"
        Me.SaveAsToolStripButton.Text = "ToolStripButton1"
        '
        'ToolStripSeparator7
        '
        Me.ToolStripSeparator7.Name = "ToolStripSeparator7"
        Me.ToolStripSeparator7.Size = New System.Drawing.Size(6, 25)
        '
        'OnlineToolStripButton
        '
        Me.OnlineToolStripButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.OnlineToolStripButton.Image = CType(resources.GetObject("OnlineToolStripButton.Image"), System.Drawing.Image)
        Me.OnlineToolStripButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.OnlineToolStripButton.Name = "OnlineToolStripButton"
        Me.OnlineToolStripButton.Size = New System.Drawing.Size(23, 22)
        Me.OnlineToolStripButton.Tag = "CONNECTALL"
        Me.OnlineToolStripButton.Text = "ToolStripButton1"
        '
        'OfflineToolStripButton
        '
        Me.OfflineToolStripButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.OfflineToolStripButton.Image = CType(resources.GetObject("OfflineToolStripButton.Image"), System.Drawing.Image)
        Me.OfflineToolStripButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.OfflineToolStripButton.Name = "OfflineToolStripButton"
        Me.OfflineToolStripButton.Size = New System.Drawing.Size(23, 22)
        Me.OfflineToolStripButton.Tag = "DISCONNECTALL"
        Me.OfflineToolStripButton.Text = "TooStripButton2"
        '
        'ProfiBusToolStripButton
        '
        Me.ProfiBusToolStripButton.CheckOnClick = True
        Me.ProfiBusToolStripButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.ProfiBusToolStripButton.Image = CType(resources.GetObject("ProfiBusToolStripButton.Image"), System.Drawing.Image)
        Me.ProfiBusToolStripButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ProfiBusToolStripButton.Name = "ProfiBusToolStripButton"
        Me.ProfiBusToolStripButton.Size = New System.Drawing.Size(23, 22)
        Me.ProfiBusToolStripButton.Tag = "MNUACTIVATEPROFIBUS"
        Me.ProfiBusToolStripButton.Text = "PB"
        Me.ProfiBusToolStripButton.ToolTipText = "Profibus"
        '
        'ModBusToolStripbutton
        '
        Me.ModBusToolStripbutton.CheckOnClick = True
        Me.ModBusToolStripbutton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.ModBusToolStripbutton.Image = CType(resources.GetObject("ModBusToolStripbutton.Image"), System.Drawing.Image)
        Me.ModBusToolStripbutton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ModBusToolStripbutton.Name = "ModBusToolStripbutton"
        Me.ModBusToolStripbutton.Size = New System.Drawing.Size(25, 22)
        Me.ModBusToolStripbutton.Tag = "MNUACTIVATEMODBUS"
        Me.ModBusToolStripbutton.Text = "MB"
        Me.ModBusToolStripbutton.ToolTipText = "Modbus"
        '
        'LiveListToolStripButton
        '
        Me.LiveListToolStripButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.LiveListToolStripButton.Image = CType(resources.GetObject("LiveListToolStripButton.Image"), System.Drawing.Image)
        Me.LiveListToolStripButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.LiveListToolStripButton.Name = "LiveListToolStripButton"
        Me.LiveListToolStripButton.Size = New System.Drawing.Size(23, 22)
        Me.LiveListToolStripButton.Tag = "GENERATELIVELIST"
        Me.LiveListToolStripButton.Text = "ToolStripButton1"
        '
        'ToolStripSeparator8
        '
        Me.ToolStripSeparator8.Name = "ToolStripSeparator8"
        Me.ToolStripSeparator8.Size = New System.Drawing.Size(6, 25)
        '
        'OptionsToolStripButton
        '
        Me.OptionsToolStripButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.OptionsToolStripButton.Image = CType(resources.GetObject("OptionsToolStripButton.Image"), System.Drawing.Image)
        Me.OptionsToolStripButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.OptionsToolStripButton.Name = "OptionsToolStripButton"
        Me.OptionsToolStripButton.Size = New System.Drawing.Size(23, 22)
        Me.OptionsToolStripButton.Tag = "MNUEXTRASOPTIONS"
        Me.OptionsToolStripButton.Text = "ToolStripButton1"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 25)
        '
        'tsbManual
        '
        Me.tsbManual.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.tsbManual.Image = CType(resources.GetObject("tsbManual.Image"), System.Drawing.Image)
        Me.tsbManual.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.tsbManual.Name = "tsbManual"
        Me.tsbManual.Size = New System.Drawing.Size(23, 22)
        Me.tsbManual.Tag = "MNUHELPMANUAL"
        Me.tsbManual.Text = "Manual..."
        '
        'AboutToolStripButton
        '
        Me.AboutToolStripButton.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.AboutToolStripButton.Image = CType(resources.GetObject("AboutToolStripButton.Image"), System.Drawing.Image)
        Me.AboutToolStripButton.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.AboutToolStripButton.Name = "AboutToolStripButton"
        Me.AboutToolStripButton.Size = New System.Drawing.Size(23, 22)
        Me.AboutToolStripButton.Tag = "MNUHELPABOUT"
        Me.AboutToolStripButton.Text = "ToolStripButton2"
        '
        'StatusStrip
        '
        Me.StatusStrip.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.StatusStrip.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripStatusLabel, Me.ToolStripStatusLabel1})
        Me.StatusStrip.Location = New System.Drawing.Point(0, 431)
        Me.StatusStrip.Name = "StatusStrip"
        Me.StatusStrip.Size = New System.Drawing.Size(632, 22)
        Me.StatusStrip.TabIndex = 7
        Me.StatusStrip.Text = "StatusStrip"
        '
        'ToolStripStatusLabel
        '
        Me.ToolStripStatusLabel.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.All
        Me.ToolStripStatusLabel.BorderStyle = System.Windows.Forms.Border3DStyle.Sunken
        Me.ToolStripStatusLabel.Name = "ToolStripStatusLabel"
        Me.ToolStripStatusLabel.Size = New System.Drawing.Size(80, 17)
        Me.ToolStripStatusLabel.Text = "Profibusstatus"
        '
        'ToolStripStatusLabel1
        '
        Me.ToolStripStatusLabel1.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.All
        Me.ToolStripStatusLabel1.BorderStyle = System.Windows.Forms.Border3DStyle.Sunken
        Me.ToolStripStatusLabel1.Name = "ToolStripStatusLabel1"
        Me.ToolStripStatusLabel1.Size = New System.Drawing.Size(79, 17)
        Me.ToolStripStatusLabel1.Text = "ModbusStatus"
        '
        'ModBusSlaveHandler
        '
        Me.ModBusSlaveHandler.WorkerReportsProgress = True
        Me.ModBusSlaveHandler.WorkerSupportsCancellation = True
        '
        'frmMain
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(632, 453)
        Me.Controls.Add(Me.ToolStrip)
        Me.Controls.Add(Me.MenuStrip)
        Me.Controls.Add(Me.StatusStrip)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.IsMdiContainer = True
        Me.MainMenuStrip = Me.MenuStrip
        Me.Name = "frmMain"
        Me.Tag = "APPNAME"
        Me.Text = "Feldbus Testmaster"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.MenuStrip.ResumeLayout(False)
        Me.MenuStrip.PerformLayout()
        Me.ToolStrip.ResumeLayout(False)
        Me.ToolStrip.PerformLayout()
        Me.StatusStrip.ResumeLayout(False)
        Me.StatusStrip.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents ArrangeIconsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CloseAllToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents NewWindowToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents WindowsMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents CascadeToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TileVerticalToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TileHorizontalToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents OptionsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolTip As System.Windows.Forms.ToolTip
    Friend WithEvents ToolStripStatusLabel As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents StatusStrip As System.Windows.Forms.StatusStrip
    Friend WithEvents ToolStrip As System.Windows.Forms.ToolStrip
    Friend WithEvents OpenToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents SaveToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ExitToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents SaveAsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents FileMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents OpenToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents SaveToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuStrip As System.Windows.Forms.MenuStrip
    Friend WithEvents ViewMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolBarToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents StatusBarToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolsMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents HelpMenu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AboutToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents OpenWorkspaceToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents WorkspaceSaveAsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MRUFileToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MRUWorkspaceToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator5 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents SaveAsToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents AboutToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents ExitStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator6 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator7 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents OnlineToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents OfflineToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator8 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents OptionsToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents LiveListToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents NewToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents NewProfibusToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents NewModbusToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripStatusLabel1 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents ModBusSlaveHandler As AbortableBackgroundWorker
    Friend WithEvents NewToolStripSplitButton As System.Windows.Forms.ToolStripSplitButton
    Friend WithEvents NewPBToolStripButton As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents NewMBToolstripButton As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ProfiBusToolStripButton As System.Windows.Forms.ToolStripButton
    Friend WithEvents ModBusToolStripbutton As System.Windows.Forms.ToolStripButton
    Friend WithEvents tsiHelpManual As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator9 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents tsbManual As System.Windows.Forms.ToolStripButton

End Class
