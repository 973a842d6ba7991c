<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()>
Partial Class frmOptions
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()>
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
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.OK_Button = New System.Windows.Forms.Button()
        Me.Cancel_Button = New System.Windows.Forms.Button()
        Me.TabControl1 = New System.Windows.Forms.TabControl()
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.cboLanguage = New System.Windows.Forms.ComboBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.TabPage2 = New System.Windows.Forms.TabPage()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.txtTries = New System.Windows.Forms.MaskedTextBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.txtTimeOut = New System.Windows.Forms.MaskedTextBox()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.cboModbusParity = New System.Windows.Forms.ComboBox()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.cboModBusSerialPort = New System.Windows.Forms.ComboBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.cboModbusBaudrate = New System.Windows.Forms.ComboBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.optPBHWSiemensCP = New System.Windows.Forms.RadioButton()
        Me.txtIfakDeviceNumber = New System.Windows.Forms.MaskedTextBox()
        Me.optPBHWSofting = New System.Windows.Forms.RadioButton()
        Me.lblDeviceNumber = New System.Windows.Forms.Label()
        Me.lblInterfaceNumber = New System.Windows.Forms.Label()
        Me.optPBHWIfak = New System.Windows.Forms.RadioButton()
        Me.txtSIInterfaceNumber = New System.Windows.Forms.MaskedTextBox()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.optCP2 = New System.Windows.Forms.RadioButton()
        Me.optCP1 = New System.Windows.Forms.RadioButton()
        Me.TabPage3 = New System.Windows.Forms.TabPage()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.txtSlaveWatchdog = New System.Windows.Forms.MaskedTextBox()
        Me.lblSlaveWatchdog = New System.Windows.Forms.Label()
        Me.cmdSetPGPCInterface = New System.Windows.Forms.Button()
        Me.cmdPBCtrlPanelApp = New System.Windows.Forms.Button()
        Me.cmdStandard = New System.Windows.Forms.Button()
        Me.grpTiming = New System.Windows.Forms.GroupBox()
        Me.txtMaxTSDR = New System.Windows.Forms.MaskedTextBox()
        Me.lblMaxTSDR = New System.Windows.Forms.Label()
        Me.txtMinTSDR = New System.Windows.Forms.MaskedTextBox()
        Me.lblMinTSDR = New System.Windows.Forms.Label()
        Me.txtTSetup = New System.Windows.Forms.MaskedTextBox()
        Me.lblTSetup = New System.Windows.Forms.Label()
        Me.txtTTR = New System.Windows.Forms.MaskedTextBox()
        Me.lblTTR = New System.Windows.Forms.Label()
        Me.txtTQuiet = New System.Windows.Forms.MaskedTextBox()
        Me.lblTQuiet = New System.Windows.Forms.Label()
        Me.txtTSlot = New System.Windows.Forms.MaskedTextBox()
        Me.lblTSlot = New System.Windows.Forms.Label()
        Me.grpFDLParameter = New System.Windows.Forms.GroupBox()
        Me.txtGAP = New System.Windows.Forms.MaskedTextBox()
        Me.lblGAP = New System.Windows.Forms.Label()
        Me.txtRetryLimit = New System.Windows.Forms.MaskedTextBox()
        Me.lblRetryLimit = New System.Windows.Forms.Label()
        Me.txtHSA = New System.Windows.Forms.MaskedTextBox()
        Me.lblHSA = New System.Windows.Forms.Label()
        Me.txtStationAddress = New System.Windows.Forms.MaskedTextBox()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.cboBaudrate = New System.Windows.Forms.ComboBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.TabControl1.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.TabPage2.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.TabPage3.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.grpTiming.SuspendLayout()
        Me.grpFDLParameter.SuspendLayout()
        Me.SuspendLayout()
        '
        'TableLayoutPanel1
        '
        Me.TableLayoutPanel1.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.TableLayoutPanel1.ColumnCount = 2
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.Controls.Add(Me.OK_Button, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.Cancel_Button, 1, 0)
        Me.TableLayoutPanel1.Location = New System.Drawing.Point(266, 399)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        Me.TableLayoutPanel1.RowCount = 1
        Me.TableLayoutPanel1.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 50.0!))
        Me.TableLayoutPanel1.Size = New System.Drawing.Size(146, 29)
        Me.TableLayoutPanel1.TabIndex = 0
        '
        'OK_Button
        '
        Me.OK_Button.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.OK_Button.Location = New System.Drawing.Point(3, 3)
        Me.OK_Button.Name = "OK_Button"
        Me.OK_Button.Size = New System.Drawing.Size(67, 23)
        Me.OK_Button.TabIndex = 0
        Me.OK_Button.Tag = "OKBUTTON"
        Me.OK_Button.Text = "OK"
        '
        'Cancel_Button
        '
        Me.Cancel_Button.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.Cancel_Button.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Cancel_Button.Location = New System.Drawing.Point(76, 3)
        Me.Cancel_Button.Name = "Cancel_Button"
        Me.Cancel_Button.Size = New System.Drawing.Size(67, 23)
        Me.Cancel_Button.TabIndex = 1
        Me.Cancel_Button.Tag = "CANCELBUTTON"
        Me.Cancel_Button.Text = "Abbrechen"
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.Controls.Add(Me.TabPage2)
        Me.TabControl1.Controls.Add(Me.TabPage3)
        Me.TabControl1.Location = New System.Drawing.Point(12, 10)
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.Size = New System.Drawing.Size(398, 381)
        Me.TabControl1.TabIndex = 2
        Me.TabControl1.Tag = "PROGRAM"
        '
        'TabPage1
        '
        Me.TabPage1.Controls.Add(Me.cboLanguage)
        Me.TabPage1.Controls.Add(Me.Label3)
        Me.TabPage1.Location = New System.Drawing.Point(4, 22)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage1.Size = New System.Drawing.Size(390, 355)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Tag = "PROGRAM"
        Me.TabPage1.Text = "Programm"
        Me.TabPage1.UseVisualStyleBackColor = True
        '
        'cboLanguage
        '
        Me.cboLanguage.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboLanguage.FormattingEnabled = True
        Me.cboLanguage.Location = New System.Drawing.Point(18, 28)
        Me.cboLanguage.Name = "cboLanguage"
        Me.cboLanguage.Size = New System.Drawing.Size(345, 21)
        Me.cboLanguage.TabIndex = 1
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(6, 12)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(50, 13)
        Me.Label3.TabIndex = 0
        Me.Label3.Tag = "LANGUAGE"
        Me.Label3.Text = "Sprache:"
        '
        'TabPage2
        '
        Me.TabPage2.Controls.Add(Me.GroupBox4)
        Me.TabPage2.Controls.Add(Me.GroupBox3)
        Me.TabPage2.Location = New System.Drawing.Point(4, 22)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage2.Size = New System.Drawing.Size(390, 355)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Tag = "HARDWARE"
        Me.TabPage2.Text = "Hardware"
        Me.TabPage2.UseVisualStyleBackColor = True
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.txtTries)
        Me.GroupBox4.Controls.Add(Me.Label8)
        Me.GroupBox4.Controls.Add(Me.txtTimeOut)
        Me.GroupBox4.Controls.Add(Me.Label7)
        Me.GroupBox4.Controls.Add(Me.cboModbusParity)
        Me.GroupBox4.Controls.Add(Me.Label6)
        Me.GroupBox4.Controls.Add(Me.cboModBusSerialPort)
        Me.GroupBox4.Controls.Add(Me.Label2)
        Me.GroupBox4.Controls.Add(Me.cboModbusBaudrate)
        Me.GroupBox4.Controls.Add(Me.Label1)
        Me.GroupBox4.Location = New System.Drawing.Point(6, 199)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(378, 140)
        Me.GroupBox4.TabIndex = 19
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = "Modbus"
        '
        'txtTries
        '
        Me.txtTries.Location = New System.Drawing.Point(257, 96)
        Me.txtTries.Mask = "000"
        Me.txtTries.Name = "txtTries"
        Me.txtTries.Size = New System.Drawing.Size(29, 20)
        Me.txtTries.TabIndex = 9
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(199, 99)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(52, 13)
        Me.Label8.TabIndex = 8
        Me.Label8.Text = "Versuche"
        '
        'txtTimeOut
        '
        Me.txtTimeOut.Location = New System.Drawing.Point(128, 96)
        Me.txtTimeOut.Mask = "00000"
        Me.txtTimeOut.Name = "txtTimeOut"
        Me.txtTimeOut.Size = New System.Drawing.Size(38, 20)
        Me.txtTimeOut.TabIndex = 7
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(24, 99)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(67, 13)
        Me.Label7.TabIndex = 6
        Me.Label7.Text = "Timeout (ms)"
        '
        'cboModbusParity
        '
        Me.cboModbusParity.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboModbusParity.FormattingEnabled = True
        Me.cboModbusParity.Items.AddRange(New Object() {"parity none/ 2 stop bits", "parity even/ 1 stop bit", "parity odd  / 1 stop bit"})
        Me.cboModbusParity.Location = New System.Drawing.Point(128, 72)
        Me.cboModbusParity.Name = "cboModbusParity"
        Me.cboModbusParity.Size = New System.Drawing.Size(244, 21)
        Me.cboModbusParity.TabIndex = 5
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(24, 72)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(44, 13)
        Me.Label6.TabIndex = 4
        Me.Label6.Text = "Paritybit"
        '
        'cboModBusSerialPort
        '
        Me.cboModBusSerialPort.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboModBusSerialPort.FormattingEnabled = True
        Me.cboModBusSerialPort.Location = New System.Drawing.Point(128, 21)
        Me.cboModBusSerialPort.Name = "cboModBusSerialPort"
        Me.cboModBusSerialPort.Size = New System.Drawing.Size(244, 21)
        Me.cboModBusSerialPort.TabIndex = 3
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(24, 28)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(95, 13)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "Serieller Anschluss"
        '
        'cboModbusBaudrate
        '
        Me.cboModbusBaudrate.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboModbusBaudrate.FormattingEnabled = True
        Me.cboModbusBaudrate.Items.AddRange(New Object() {"115200", "57600", "38400", "19200", "9600", "4800", "2400", "1200", "600", "300", "110"})
        Me.cboModbusBaudrate.Location = New System.Drawing.Point(128, 47)
        Me.cboModbusBaudrate.Name = "cboModbusBaudrate"
        Me.cboModbusBaudrate.Size = New System.Drawing.Size(244, 21)
        Me.cboModbusBaudrate.TabIndex = 1
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(24, 50)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(50, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "Baudrate"
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.optPBHWSiemensCP)
        Me.GroupBox3.Controls.Add(Me.txtIfakDeviceNumber)
        Me.GroupBox3.Controls.Add(Me.optPBHWSofting)
        Me.GroupBox3.Controls.Add(Me.lblDeviceNumber)
        Me.GroupBox3.Controls.Add(Me.lblInterfaceNumber)
        Me.GroupBox3.Controls.Add(Me.optPBHWIfak)
        Me.GroupBox3.Controls.Add(Me.txtSIInterfaceNumber)
        Me.GroupBox3.Controls.Add(Me.GroupBox2)
        Me.GroupBox3.Location = New System.Drawing.Point(6, 6)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(378, 187)
        Me.GroupBox3.TabIndex = 18
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "ProfiBus"
        '
        'optPBHWSiemensCP
        '
        Me.optPBHWSiemensCP.AutoSize = True
        Me.optPBHWSiemensCP.Checked = True
        Me.optPBHWSiemensCP.Location = New System.Drawing.Point(15, 19)
        Me.optPBHWSiemensCP.Name = "optPBHWSiemensCP"
        Me.optPBHWSiemensCP.Size = New System.Drawing.Size(96, 17)
        Me.optPBHWSiemensCP.TabIndex = 10
        Me.optPBHWSiemensCP.TabStop = True
        Me.optPBHWSiemensCP.Text = "Simatic Net CP"
        Me.optPBHWSiemensCP.UseVisualStyleBackColor = True
        '
        'txtIfakDeviceNumber
        '
        Me.txtIfakDeviceNumber.Enabled = False
        Me.txtIfakDeviceNumber.Location = New System.Drawing.Point(131, 152)
        Me.txtIfakDeviceNumber.Mask = "00"
        Me.txtIfakDeviceNumber.Name = "txtIfakDeviceNumber"
        Me.txtIfakDeviceNumber.Size = New System.Drawing.Size(241, 20)
        Me.txtIfakDeviceNumber.TabIndex = 17
        '
        'optPBHWSofting
        '
        Me.optPBHWSofting.AutoSize = True
        Me.optPBHWSofting.Location = New System.Drawing.Point(15, 90)
        Me.optPBHWSofting.Name = "optPBHWSofting"
        Me.optPBHWSofting.Size = New System.Drawing.Size(120, 17)
        Me.optPBHWSofting.TabIndex = 11
        Me.optPBHWSofting.Text = "Softing PB Interface"
        Me.optPBHWSofting.UseVisualStyleBackColor = True
        '
        'lblDeviceNumber
        '
        Me.lblDeviceNumber.AutoSize = True
        Me.lblDeviceNumber.Location = New System.Drawing.Point(24, 155)
        Me.lblDeviceNumber.Name = "lblDeviceNumber"
        Me.lblDeviceNumber.Size = New System.Drawing.Size(84, 13)
        Me.lblDeviceNumber.TabIndex = 16
        Me.lblDeviceNumber.Text = "Device Number:"
        '
        'lblInterfaceNumber
        '
        Me.lblInterfaceNumber.AutoSize = True
        Me.lblInterfaceNumber.Location = New System.Drawing.Point(24, 110)
        Me.lblInterfaceNumber.Name = "lblInterfaceNumber"
        Me.lblInterfaceNumber.Size = New System.Drawing.Size(92, 13)
        Me.lblInterfaceNumber.TabIndex = 12
        Me.lblInterfaceNumber.Text = "Interface Number:"
        '
        'optPBHWIfak
        '
        Me.optPBHWIfak.AutoSize = True
        Me.optPBHWIfak.Enabled = False
        Me.optPBHWIfak.Location = New System.Drawing.Point(15, 135)
        Me.optPBHWIfak.Name = "optPBHWIfak"
        Me.optPBHWIfak.Size = New System.Drawing.Size(112, 17)
        Me.optPBHWIfak.TabIndex = 15
        Me.optPBHWIfak.Text = "Ifak Profi Interface"
        Me.optPBHWIfak.UseVisualStyleBackColor = True
        '
        'txtSIInterfaceNumber
        '
        Me.txtSIInterfaceNumber.Location = New System.Drawing.Point(131, 107)
        Me.txtSIInterfaceNumber.Mask = "00"
        Me.txtSIInterfaceNumber.Name = "txtSIInterfaceNumber"
        Me.txtSIInterfaceNumber.Size = New System.Drawing.Size(241, 20)
        Me.txtSIInterfaceNumber.TabIndex = 13
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.optCP2)
        Me.GroupBox2.Controls.Add(Me.optCP1)
        Me.GroupBox2.Location = New System.Drawing.Point(14, 42)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(358, 42)
        Me.GroupBox2.TabIndex = 14
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Tag = "ACCESSPOINT"
        Me.GroupBox2.Text = "Zugangspunkt"
        '
        'optCP2
        '
        Me.optCP2.AutoSize = True
        Me.optCP2.Location = New System.Drawing.Point(160, 19)
        Me.optCP2.Name = "optCP2"
        Me.optCP2.Size = New System.Drawing.Size(72, 17)
        Me.optCP2.TabIndex = 1
        Me.optCP2.TabStop = True
        Me.optCP2.Text = "CP_L2_2:"
        Me.optCP2.UseVisualStyleBackColor = True
        '
        'optCP1
        '
        Me.optCP1.AutoSize = True
        Me.optCP1.Location = New System.Drawing.Point(38, 19)
        Me.optCP1.Name = "optCP1"
        Me.optCP1.Size = New System.Drawing.Size(72, 17)
        Me.optCP1.TabIndex = 0
        Me.optCP1.TabStop = True
        Me.optCP1.Text = "CP_L2_1:"
        Me.optCP1.UseVisualStyleBackColor = True
        '
        'TabPage3
        '
        Me.TabPage3.Controls.Add(Me.GroupBox1)
        Me.TabPage3.Controls.Add(Me.cmdSetPGPCInterface)
        Me.TabPage3.Controls.Add(Me.cmdPBCtrlPanelApp)
        Me.TabPage3.Controls.Add(Me.cmdStandard)
        Me.TabPage3.Controls.Add(Me.grpTiming)
        Me.TabPage3.Controls.Add(Me.grpFDLParameter)
        Me.TabPage3.Location = New System.Drawing.Point(4, 22)
        Me.TabPage3.Name = "TabPage3"
        Me.TabPage3.Size = New System.Drawing.Size(390, 355)
        Me.TabPage3.TabIndex = 2
        Me.TabPage3.Tag = "BUSPARAMETERS"
        Me.TabPage3.Text = "Busparameter"
        Me.TabPage3.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.txtSlaveWatchdog)
        Me.GroupBox1.Controls.Add(Me.lblSlaveWatchdog)
        Me.GroupBox1.Location = New System.Drawing.Point(3, 226)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(384, 41)
        Me.GroupBox1.TabIndex = 5
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Slave Watchdog"
        '
        'txtSlaveWatchdog
        '
        Me.txtSlaveWatchdog.Location = New System.Drawing.Point(109, 15)
        Me.txtSlaveWatchdog.Mask = "00000"
        Me.txtSlaveWatchdog.Name = "txtSlaveWatchdog"
        Me.txtSlaveWatchdog.Size = New System.Drawing.Size(77, 20)
        Me.txtSlaveWatchdog.TabIndex = 23
        '
        'lblSlaveWatchdog
        '
        Me.lblSlaveWatchdog.AutoSize = True
        Me.lblSlaveWatchdog.Location = New System.Drawing.Point(9, 18)
        Me.lblSlaveWatchdog.Name = "lblSlaveWatchdog"
        Me.lblSlaveWatchdog.Size = New System.Drawing.Size(60, 13)
        Me.lblSlaveWatchdog.TabIndex = 22
        Me.lblSlaveWatchdog.Text = "Watchdog:"
        '
        'cmdSetPGPCInterface
        '
        Me.cmdSetPGPCInterface.Location = New System.Drawing.Point(112, 288)
        Me.cmdSetPGPCInterface.Name = "cmdSetPGPCInterface"
        Me.cmdSetPGPCInterface.Size = New System.Drawing.Size(170, 24)
        Me.cmdSetPGPCInterface.TabIndex = 4
        Me.cmdSetPGPCInterface.Tag = "SETPGPCINTERFACE"
        Me.cmdSetPGPCInterface.Text = "PG/PC Interface einstellen"
        Me.cmdSetPGPCInterface.UseVisualStyleBackColor = True
        '
        'cmdPBCtrlPanelApp
        '
        Me.cmdPBCtrlPanelApp.Location = New System.Drawing.Point(112, 288)
        Me.cmdPBCtrlPanelApp.Name = "cmdPBCtrlPanelApp"
        Me.cmdPBCtrlPanelApp.Size = New System.Drawing.Size(170, 24)
        Me.cmdPBCtrlPanelApp.TabIndex = 3
        Me.cmdPBCtrlPanelApp.Tag = "PROFIBUSCTRLPANELAPPLET"
        Me.cmdPBCtrlPanelApp.Text = "Control Panel Applet"
        Me.cmdPBCtrlPanelApp.UseVisualStyleBackColor = True
        '
        'cmdStandard
        '
        Me.cmdStandard.Location = New System.Drawing.Point(112, 318)
        Me.cmdStandard.Name = "cmdStandard"
        Me.cmdStandard.Size = New System.Drawing.Size(170, 24)
        Me.cmdStandard.TabIndex = 2
        Me.cmdStandard.Tag = "DEFAULTS"
        Me.cmdStandard.Text = "Standard"
        Me.cmdStandard.UseVisualStyleBackColor = True
        '
        'grpTiming
        '
        Me.grpTiming.Controls.Add(Me.txtMaxTSDR)
        Me.grpTiming.Controls.Add(Me.lblMaxTSDR)
        Me.grpTiming.Controls.Add(Me.txtMinTSDR)
        Me.grpTiming.Controls.Add(Me.lblMinTSDR)
        Me.grpTiming.Controls.Add(Me.txtTSetup)
        Me.grpTiming.Controls.Add(Me.lblTSetup)
        Me.grpTiming.Controls.Add(Me.txtTTR)
        Me.grpTiming.Controls.Add(Me.lblTTR)
        Me.grpTiming.Controls.Add(Me.txtTQuiet)
        Me.grpTiming.Controls.Add(Me.lblTQuiet)
        Me.grpTiming.Controls.Add(Me.txtTSlot)
        Me.grpTiming.Controls.Add(Me.lblTSlot)
        Me.grpTiming.Location = New System.Drawing.Point(3, 114)
        Me.grpTiming.Name = "grpTiming"
        Me.grpTiming.Size = New System.Drawing.Size(384, 105)
        Me.grpTiming.TabIndex = 1
        Me.grpTiming.TabStop = False
        Me.grpTiming.Tag = "TIMING"
        Me.grpTiming.Text = "Zeitverhalten"
        '
        'txtMaxTSDR
        '
        Me.txtMaxTSDR.Location = New System.Drawing.Point(301, 71)
        Me.txtMaxTSDR.Mask = "000"
        Me.txtMaxTSDR.Name = "txtMaxTSDR"
        Me.txtMaxTSDR.Size = New System.Drawing.Size(77, 20)
        Me.txtMaxTSDR.TabIndex = 32
        '
        'lblMaxTSDR
        '
        Me.lblMaxTSDR.AutoSize = True
        Me.lblMaxTSDR.Location = New System.Drawing.Point(195, 74)
        Me.lblMaxTSDR.Name = "lblMaxTSDR"
        Me.lblMaxTSDR.Size = New System.Drawing.Size(96, 13)
        Me.lblMaxTSDR.TabIndex = 31
        Me.lblMaxTSDR.Text = "Max Station Delay:"
        '
        'txtMinTSDR
        '
        Me.txtMinTSDR.Location = New System.Drawing.Point(109, 71)
        Me.txtMinTSDR.Mask = "000"
        Me.txtMinTSDR.Name = "txtMinTSDR"
        Me.txtMinTSDR.Size = New System.Drawing.Size(77, 20)
        Me.txtMinTSDR.TabIndex = 30
        '
        'lblMinTSDR
        '
        Me.lblMinTSDR.AutoSize = True
        Me.lblMinTSDR.Location = New System.Drawing.Point(10, 74)
        Me.lblMinTSDR.Name = "lblMinTSDR"
        Me.lblMinTSDR.Size = New System.Drawing.Size(93, 13)
        Me.lblMinTSDR.TabIndex = 29
        Me.lblMinTSDR.Text = "Min Station Delay:"
        '
        'txtTSetup
        '
        Me.txtTSetup.Location = New System.Drawing.Point(301, 45)
        Me.txtTSetup.Mask = "00"
        Me.txtTSetup.Name = "txtTSetup"
        Me.txtTSetup.Size = New System.Drawing.Size(77, 20)
        Me.txtTSetup.TabIndex = 28
        '
        'lblTSetup
        '
        Me.lblTSetup.AutoSize = True
        Me.lblTSetup.Location = New System.Drawing.Point(195, 48)
        Me.lblTSetup.Name = "lblTSetup"
        Me.lblTSetup.Size = New System.Drawing.Size(64, 13)
        Me.lblTSetup.TabIndex = 27
        Me.lblTSetup.Text = "Setup Time:"
        '
        'txtTTR
        '
        Me.txtTTR.Location = New System.Drawing.Point(109, 45)
        Me.txtTTR.Mask = "0000000"
        Me.txtTTR.Name = "txtTTR"
        Me.txtTTR.Size = New System.Drawing.Size(77, 20)
        Me.txtTTR.TabIndex = 26
        '
        'lblTTR
        '
        Me.lblTTR.AutoSize = True
        Me.lblTTR.Location = New System.Drawing.Point(10, 48)
        Me.lblTTR.Name = "lblTTR"
        Me.lblTTR.Size = New System.Drawing.Size(32, 13)
        Me.lblTTR.TabIndex = 25
        Me.lblTTR.Text = "TTR:"
        '
        'txtTQuiet
        '
        Me.txtTQuiet.Location = New System.Drawing.Point(301, 19)
        Me.txtTQuiet.Mask = "00"
        Me.txtTQuiet.Name = "txtTQuiet"
        Me.txtTQuiet.Size = New System.Drawing.Size(77, 20)
        Me.txtTQuiet.TabIndex = 24
        '
        'lblTQuiet
        '
        Me.lblTQuiet.AutoSize = True
        Me.lblTQuiet.Location = New System.Drawing.Point(195, 22)
        Me.lblTQuiet.Name = "lblTQuiet"
        Me.lblTQuiet.Size = New System.Drawing.Size(61, 13)
        Me.lblTQuiet.TabIndex = 23
        Me.lblTQuiet.Text = "Quiet Time:"
        '
        'txtTSlot
        '
        Me.txtTSlot.Location = New System.Drawing.Point(109, 19)
        Me.txtTSlot.Mask = "0000"
        Me.txtTSlot.Name = "txtTSlot"
        Me.txtTSlot.Size = New System.Drawing.Size(77, 20)
        Me.txtTSlot.TabIndex = 22
        '
        'lblTSlot
        '
        Me.lblTSlot.AutoSize = True
        Me.lblTSlot.Location = New System.Drawing.Point(10, 22)
        Me.lblTSlot.Name = "lblTSlot"
        Me.lblTSlot.Size = New System.Drawing.Size(54, 13)
        Me.lblTSlot.TabIndex = 21
        Me.lblTSlot.Text = "Slot Time:"
        '
        'grpFDLParameter
        '
        Me.grpFDLParameter.Controls.Add(Me.txtGAP)
        Me.grpFDLParameter.Controls.Add(Me.lblGAP)
        Me.grpFDLParameter.Controls.Add(Me.txtRetryLimit)
        Me.grpFDLParameter.Controls.Add(Me.lblRetryLimit)
        Me.grpFDLParameter.Controls.Add(Me.txtHSA)
        Me.grpFDLParameter.Controls.Add(Me.lblHSA)
        Me.grpFDLParameter.Controls.Add(Me.txtStationAddress)
        Me.grpFDLParameter.Controls.Add(Me.Label5)
        Me.grpFDLParameter.Controls.Add(Me.cboBaudrate)
        Me.grpFDLParameter.Controls.Add(Me.Label4)
        Me.grpFDLParameter.Location = New System.Drawing.Point(3, 3)
        Me.grpFDLParameter.Name = "grpFDLParameter"
        Me.grpFDLParameter.Size = New System.Drawing.Size(384, 105)
        Me.grpFDLParameter.TabIndex = 0
        Me.grpFDLParameter.TabStop = False
        Me.grpFDLParameter.Tag = "FDLPARAMETER"
        Me.grpFDLParameter.Text = "FDL Parameter"
        '
        'txtGAP
        '
        Me.txtGAP.Location = New System.Drawing.Point(109, 73)
        Me.txtGAP.Mask = "000"
        Me.txtGAP.Name = "txtGAP"
        Me.txtGAP.Size = New System.Drawing.Size(77, 20)
        Me.txtGAP.TabIndex = 22
        '
        'lblGAP
        '
        Me.lblGAP.AutoSize = True
        Me.lblGAP.Location = New System.Drawing.Point(10, 76)
        Me.lblGAP.Name = "lblGAP"
        Me.lblGAP.Size = New System.Drawing.Size(18, 13)
        Me.lblGAP.TabIndex = 21
        Me.lblGAP.Text = "G:"
        '
        'txtRetryLimit
        '
        Me.txtRetryLimit.Location = New System.Drawing.Point(301, 47)
        Me.txtRetryLimit.Mask = "00"
        Me.txtRetryLimit.Name = "txtRetryLimit"
        Me.txtRetryLimit.Size = New System.Drawing.Size(77, 20)
        Me.txtRetryLimit.TabIndex = 20
        '
        'lblRetryLimit
        '
        Me.lblRetryLimit.AutoSize = True
        Me.lblRetryLimit.Location = New System.Drawing.Point(195, 50)
        Me.lblRetryLimit.Name = "lblRetryLimit"
        Me.lblRetryLimit.Size = New System.Drawing.Size(59, 13)
        Me.lblRetryLimit.TabIndex = 19
        Me.lblRetryLimit.Text = "Retry Limit:"
        '
        'txtHSA
        '
        Me.txtHSA.Location = New System.Drawing.Point(109, 46)
        Me.txtHSA.Mask = "000"
        Me.txtHSA.Name = "txtHSA"
        Me.txtHSA.Size = New System.Drawing.Size(77, 20)
        Me.txtHSA.TabIndex = 18
        '
        'lblHSA
        '
        Me.lblHSA.AutoSize = True
        Me.lblHSA.Location = New System.Drawing.Point(10, 50)
        Me.lblHSA.Name = "lblHSA"
        Me.lblHSA.Size = New System.Drawing.Size(32, 13)
        Me.lblHSA.TabIndex = 17
        Me.lblHSA.Text = "HSA:"
        '
        'txtStationAddress
        '
        Me.txtStationAddress.Location = New System.Drawing.Point(301, 19)
        Me.txtStationAddress.Mask = "000"
        Me.txtStationAddress.Name = "txtStationAddress"
        Me.txtStationAddress.Size = New System.Drawing.Size(77, 20)
        Me.txtStationAddress.TabIndex = 16
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(195, 22)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(85, 13)
        Me.Label5.TabIndex = 15
        Me.Label5.Tag = "STATIONADDRESS"
        Me.Label5.Text = "Stationsadresse:"
        '
        'cboBaudrate
        '
        Me.cboBaudrate.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboBaudrate.FormattingEnabled = True
        Me.cboBaudrate.Items.AddRange(New Object() {"9.6 kBit", "19.2 kBit", "93.75 kBit", "187.5 kBit", "500 kBit", "750 kBit", "1.5 MBit", "3 MBit", "6 MBit", "12 MBit", "45.45 kBit"})
        Me.cboBaudrate.Location = New System.Drawing.Point(109, 19)
        Me.cboBaudrate.Name = "cboBaudrate"
        Me.cboBaudrate.Size = New System.Drawing.Size(77, 21)
        Me.cboBaudrate.TabIndex = 14
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(10, 22)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(53, 13)
        Me.Label4.TabIndex = 13
        Me.Label4.Tag = "TRANSSPEED"
        Me.Label4.Text = "Baudrate:"
        '
        'frmOptions
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(424, 440)
        Me.Controls.Add(Me.TabControl1)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmOptions"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Tag = "MNUEXTRASOPTIONS"
        Me.Text = "Optionen..."
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.TabPage1.PerformLayout()
        Me.TabPage2.ResumeLayout(False)
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.TabPage3.ResumeLayout(False)
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.grpTiming.ResumeLayout(False)
        Me.grpTiming.PerformLayout()
        Me.grpFDLParameter.ResumeLayout(False)
        Me.grpFDLParameter.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents OK_Button As System.Windows.Forms.Button
    Friend WithEvents Cancel_Button As System.Windows.Forms.Button
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents cboLanguage As System.Windows.Forms.ComboBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents txtIfakDeviceNumber As System.Windows.Forms.MaskedTextBox
    Friend WithEvents lblDeviceNumber As System.Windows.Forms.Label
    Friend WithEvents optPBHWIfak As System.Windows.Forms.RadioButton
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents optCP2 As System.Windows.Forms.RadioButton
    Friend WithEvents optCP1 As System.Windows.Forms.RadioButton
    Friend WithEvents txtSIInterfaceNumber As System.Windows.Forms.MaskedTextBox
    Friend WithEvents lblInterfaceNumber As System.Windows.Forms.Label
    Friend WithEvents optPBHWSofting As System.Windows.Forms.RadioButton
    Friend WithEvents optPBHWSiemensCP As System.Windows.Forms.RadioButton
    Friend WithEvents TabPage3 As System.Windows.Forms.TabPage
    Friend WithEvents grpFDLParameter As System.Windows.Forms.GroupBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents cboBaudrate As System.Windows.Forms.ComboBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents txtStationAddress As System.Windows.Forms.MaskedTextBox
    Friend WithEvents grpTiming As System.Windows.Forms.GroupBox
    Friend WithEvents txtGAP As System.Windows.Forms.MaskedTextBox
    Friend WithEvents lblGAP As System.Windows.Forms.Label
    Friend WithEvents txtRetryLimit As System.Windows.Forms.MaskedTextBox
    Friend WithEvents lblRetryLimit As System.Windows.Forms.Label
    Friend WithEvents txtHSA As System.Windows.Forms.MaskedTextBox
    Friend WithEvents lblHSA As System.Windows.Forms.Label
    Friend WithEvents txtMaxTSDR As System.Windows.Forms.MaskedTextBox
    Friend WithEvents lblMaxTSDR As System.Windows.Forms.Label
    Friend WithEvents txtMinTSDR As System.Windows.Forms.MaskedTextBox
    Friend WithEvents lblMinTSDR As System.Windows.Forms.Label
    Friend WithEvents txtTSetup As System.Windows.Forms.MaskedTextBox
    Friend WithEvents lblTSetup As System.Windows.Forms.Label
    Friend WithEvents txtTTR As System.Windows.Forms.MaskedTextBox
    Friend WithEvents lblTTR As System.Windows.Forms.Label
    Friend WithEvents txtTQuiet As System.Windows.Forms.MaskedTextBox
    Friend WithEvents lblTQuiet As System.Windows.Forms.Label
    Friend WithEvents txtTSlot As System.Windows.Forms.MaskedTextBox
    Friend WithEvents lblTSlot As System.Windows.Forms.Label
    Friend WithEvents cmdStandard As System.Windows.Forms.Button
    Friend WithEvents cmdPBCtrlPanelApp As System.Windows.Forms.Button
    Friend WithEvents cmdSetPGPCInterface As System.Windows.Forms.Button
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents txtSlaveWatchdog As System.Windows.Forms.MaskedTextBox
    Friend WithEvents lblSlaveWatchdog As System.Windows.Forms.Label
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents cboModbusBaudrate As System.Windows.Forms.ComboBox
    Friend WithEvents cboModBusSerialPort As System.Windows.Forms.ComboBox
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents cboModbusParity As System.Windows.Forms.ComboBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents txtTimeOut As System.Windows.Forms.MaskedTextBox
    Friend WithEvents txtTries As System.Windows.Forms.MaskedTextBox
End Class
