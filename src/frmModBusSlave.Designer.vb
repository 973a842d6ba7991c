<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmModBusSlave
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
        Me.lblSlaveAddr = New System.Windows.Forms.Label
        Me.txtSlaveAddr = New System.Windows.Forms.TextBox
        Me.lblReadRegister = New System.Windows.Forms.Label
        Me.txtReadRegisterStart = New System.Windows.Forms.TextBox
        Me.txtReadRegisterCount = New System.Windows.Forms.TextBox
        Me.lblWriteRegister = New System.Windows.Forms.Label
        Me.txtWriteRegisterStart = New System.Windows.Forms.TextBox
        Me.txtWriteRegisterCount = New System.Windows.Forms.TextBox
        Me.lblState = New System.Windows.Forms.Label
        Me.txtState = New System.Windows.Forms.TextBox
        Me.cmdConnect = New System.Windows.Forms.Button
        Me.cmdDisconnect = New System.Windows.Forms.Button
        Me.grpInputs = New System.Windows.Forms.GroupBox
        Me.dgvInputs = New System.Windows.Forms.DataGridView
        Me.grpOutputs = New System.Windows.Forms.GroupBox
        Me.dgvOutputs = New System.Windows.Forms.DataGridView
        Me.grpInputLog = New System.Windows.Forms.GroupBox
        Me.rtbInputLog = New System.Windows.Forms.RichTextBox
        Me.grpOutputLog = New System.Windows.Forms.GroupBox
        Me.rtbOutputLog = New System.Windows.Forms.RichTextBox
        Me.grpInputs.SuspendLayout()
        CType(Me.dgvInputs, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpOutputs.SuspendLayout()
        CType(Me.dgvOutputs, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpInputLog.SuspendLayout()
        Me.grpOutputLog.SuspendLayout()
        Me.SuspendLayout()
        '
        'lblSlaveAddr
        '
        Me.lblSlaveAddr.AutoSize = True
        Me.lblSlaveAddr.Location = New System.Drawing.Point(12, 15)
        Me.lblSlaveAddr.Name = "lblSlaveAddr"
        Me.lblSlaveAddr.Tag = "SLAVEADDRESS"
        Me.lblSlaveAddr.Text = "Slaveadresse:"
        '
        'txtSlaveAddr
        '
        Me.txtSlaveAddr.Location = New System.Drawing.Point(170, 12)
        Me.txtSlaveAddr.Name = "txtSlaveAddr"
        Me.txtSlaveAddr.Size = New System.Drawing.Size(60, 20)
        Me.txtSlaveAddr.TabIndex = 0
        Me.txtSlaveAddr.Text = "1"
        '
        'lblReadRegister
        '
        Me.lblReadRegister.AutoSize = True
        Me.lblReadRegister.Location = New System.Drawing.Point(12, 41)
        Me.lblReadRegister.Name = "lblReadRegister"
        Me.lblReadRegister.Tag = "READREGISTERS"
        Me.lblReadRegister.Text = "Eingangsregister (Start, Anzahl):"
        '
        'txtReadRegisterStart
        '
        Me.txtReadRegisterStart.Location = New System.Drawing.Point(170, 38)
        Me.txtReadRegisterStart.Name = "txtReadRegisterStart"
        Me.txtReadRegisterStart.Size = New System.Drawing.Size(60, 20)
        Me.txtReadRegisterStart.TabIndex = 1
        Me.txtReadRegisterStart.Text = "0"
        '
        'txtReadRegisterCount
        '
        Me.txtReadRegisterCount.Location = New System.Drawing.Point(236, 38)
        Me.txtReadRegisterCount.Name = "txtReadRegisterCount"
        Me.txtReadRegisterCount.Size = New System.Drawing.Size(60, 20)
        Me.txtReadRegisterCount.TabIndex = 2
        Me.txtReadRegisterCount.Text = "1"
        '
        'lblWriteRegister
        '
        Me.lblWriteRegister.AutoSize = True
        Me.lblWriteRegister.Location = New System.Drawing.Point(12, 67)
        Me.lblWriteRegister.Name = "lblWriteRegister"
        Me.lblWriteRegister.Tag = "WRITEREGISTERS"
        Me.lblWriteRegister.Text = "Halteregister (Start, Anzahl):"
        '
        'txtWriteRegisterStart
        '
        Me.txtWriteRegisterStart.Location = New System.Drawing.Point(170, 64)
        Me.txtWriteRegisterStart.Name = "txtWriteRegisterStart"
        Me.txtWriteRegisterStart.Size = New System.Drawing.Size(60, 20)
        Me.txtWriteRegisterStart.TabIndex = 3
        Me.txtWriteRegisterStart.Text = "0"
        '
        'txtWriteRegisterCount
        '
        Me.txtWriteRegisterCount.Location = New System.Drawing.Point(236, 64)
        Me.txtWriteRegisterCount.Name = "txtWriteRegisterCount"
        Me.txtWriteRegisterCount.Size = New System.Drawing.Size(60, 20)
        Me.txtWriteRegisterCount.TabIndex = 4
        Me.txtWriteRegisterCount.Text = "1"
        '
        'lblState
        '
        Me.lblState.AutoSize = True
        Me.lblState.Location = New System.Drawing.Point(12, 93)
        Me.lblState.Name = "lblState"
        Me.lblState.Tag = "STATE"
        Me.lblState.Text = "Status:"
        '
        'txtState
        '
        Me.txtState.Location = New System.Drawing.Point(170, 90)
        Me.txtState.Name = "txtState"
        Me.txtState.ReadOnly = True
        Me.txtState.Size = New System.Drawing.Size(126, 20)
        Me.txtState.TabStop = False
        '
        'cmdConnect
        '
        Me.cmdConnect.Location = New System.Drawing.Point(320, 10)
        Me.cmdConnect.Name = "cmdConnect"
        Me.cmdConnect.Size = New System.Drawing.Size(110, 23)
        Me.cmdConnect.TabIndex = 5
        Me.cmdConnect.Tag = "CONNECT"
        Me.cmdConnect.Text = "Verbinden"
        Me.cmdConnect.UseVisualStyleBackColor = True
        '
        'cmdDisconnect
        '
        Me.cmdDisconnect.Enabled = False
        Me.cmdDisconnect.Location = New System.Drawing.Point(320, 38)
        Me.cmdDisconnect.Name = "cmdDisconnect"
        Me.cmdDisconnect.Size = New System.Drawing.Size(110, 23)
        Me.cmdDisconnect.TabIndex = 6
        Me.cmdDisconnect.Tag = "DISCONNECT"
        Me.cmdDisconnect.Text = "Trennen"
        Me.cmdDisconnect.UseVisualStyleBackColor = True
        '
        'grpInputs
        '
        Me.grpInputs.Controls.Add(Me.dgvInputs)
        Me.grpInputs.Location = New System.Drawing.Point(12, 120)
        Me.grpInputs.Name = "grpInputs"
        Me.grpInputs.Size = New System.Drawing.Size(350, 190)
        Me.grpInputs.Tag = "INPUTS"
        Me.grpInputs.Text = "Eingänge"
        '
        'dgvInputs
        '
        Me.dgvInputs.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgvInputs.Name = "dgvInputs"
        Me.dgvInputs.TabIndex = 7
        '
        'grpOutputs
        '
        Me.grpOutputs.Controls.Add(Me.dgvOutputs)
        Me.grpOutputs.Location = New System.Drawing.Point(370, 120)
        Me.grpOutputs.Name = "grpOutputs"
        Me.grpOutputs.Size = New System.Drawing.Size(350, 190)
        Me.grpOutputs.Tag = "OUTPUTS"
        Me.grpOutputs.Text = "Ausgänge"
        '
        'dgvOutputs
        '
        Me.dgvOutputs.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgvOutputs.Name = "dgvOutputs"
        Me.dgvOutputs.TabIndex = 8
        '
        'grpInputLog
        '
        Me.grpInputLog.Controls.Add(Me.rtbInputLog)
        Me.grpInputLog.Location = New System.Drawing.Point(12, 316)
        Me.grpInputLog.Name = "grpInputLog"
        Me.grpInputLog.Size = New System.Drawing.Size(350, 150)
        Me.grpInputLog.Tag = "INPUTLOG"
        Me.grpInputLog.Text = "Verkehr Eingänge"
        '
        'rtbInputLog
        '
        Me.rtbInputLog.Dock = System.Windows.Forms.DockStyle.Fill
        Me.rtbInputLog.Name = "rtbInputLog"
        Me.rtbInputLog.ReadOnly = True
        Me.rtbInputLog.TabStop = False
        '
        'grpOutputLog
        '
        Me.grpOutputLog.Controls.Add(Me.rtbOutputLog)
        Me.grpOutputLog.Location = New System.Drawing.Point(370, 316)
        Me.grpOutputLog.Name = "grpOutputLog"
        Me.grpOutputLog.Size = New System.Drawing.Size(350, 150)
        Me.grpOutputLog.Tag = "OUTPUTLOG"
        Me.grpOutputLog.Text = "Verkehr Ausgänge"
        '
        'rtbOutputLog
        '
        Me.rtbOutputLog.Dock = System.Windows.Forms.DockStyle.Fill
        Me.rtbOutputLog.Name = "rtbOutputLog"
        Me.rtbOutputLog.ReadOnly = True
        Me.rtbOutputLog.TabStop = False
        '
        'frmModBusSlave
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(732, 478)
        Me.Controls.Add(Me.lblSlaveAddr)
        Me.Controls.Add(Me.txtSlaveAddr)
        Me.Controls.Add(Me.lblReadRegister)
        Me.Controls.Add(Me.txtReadRegisterStart)
        Me.Controls.Add(Me.txtReadRegisterCount)
        Me.Controls.Add(Me.lblWriteRegister)
        Me.Controls.Add(Me.txtWriteRegisterStart)
        Me.Controls.Add(Me.txtWriteRegisterCount)
        Me.Controls.Add(Me.lblState)
        Me.Controls.Add(Me.txtState)
        Me.Controls.Add(Me.cmdConnect)
        Me.Controls.Add(Me.cmdDisconnect)
        Me.Controls.Add(Me.grpInputs)
        Me.Controls.Add(Me.grpOutputs)
        Me.Controls.Add(Me.grpInputLog)
        Me.Controls.Add(Me.grpOutputLog)
        Me.Name = "frmModBusSlave"
        Me.Text = "*"
        Me.grpInputs.ResumeLayout(False)
        CType(Me.dgvInputs, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpOutputs.ResumeLayout(False)
        CType(Me.dgvOutputs, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpInputLog.ResumeLayout(False)
        Me.grpOutputLog.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblSlaveAddr As System.Windows.Forms.Label
    Friend WithEvents txtSlaveAddr As System.Windows.Forms.TextBox
    Friend WithEvents lblReadRegister As System.Windows.Forms.Label
    Friend WithEvents txtReadRegisterStart As System.Windows.Forms.TextBox
    Friend WithEvents txtReadRegisterCount As System.Windows.Forms.TextBox
    Friend WithEvents lblWriteRegister As System.Windows.Forms.Label
    Friend WithEvents txtWriteRegisterStart As System.Windows.Forms.TextBox
    Friend WithEvents txtWriteRegisterCount As System.Windows.Forms.TextBox
    Friend WithEvents lblState As System.Windows.Forms.Label
    Friend WithEvents txtState As System.Windows.Forms.TextBox
    Friend WithEvents cmdConnect As System.Windows.Forms.Button
    Friend WithEvents cmdDisconnect As System.Windows.Forms.Button
    Friend WithEvents grpInputs As System.Windows.Forms.GroupBox
    Friend WithEvents dgvInputs As System.Windows.Forms.DataGridView
    Friend WithEvents grpOutputs As System.Windows.Forms.GroupBox
    Friend WithEvents dgvOutputs As System.Windows.Forms.DataGridView
    Friend WithEvents grpInputLog As System.Windows.Forms.GroupBox
    Friend WithEvents rtbInputLog As System.Windows.Forms.RichTextBox
    Friend WithEvents grpOutputLog As System.Windows.Forms.GroupBox
    Friend WithEvents rtbOutputLog As System.Windows.Forms.RichTextBox
End Class
