<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmProfiBusSlave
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
        Me.lblParameter = New System.Windows.Forms.Label
        Me.txtParameter = New System.Windows.Forms.TextBox
        Me.lblConfig = New System.Windows.Forms.Label
        Me.txtConfig = New System.Windows.Forms.TextBox
        Me.lblUsrPrm = New System.Windows.Forms.Label
        Me.txtUsrPrm = New System.Windows.Forms.TextBox
        Me.lblState = New System.Windows.Forms.Label
        Me.txtState = New System.Windows.Forms.TextBox
        Me.cmdConnect = New System.Windows.Forms.Button
        Me.cmdDisconnect = New System.Windows.Forms.Button
        Me.grpInputs = New System.Windows.Forms.GroupBox
        Me.dgvInputs = New System.Windows.Forms.DataGridView
        Me.grpOutputs = New System.Windows.Forms.GroupBox
        Me.dgvOutputs = New System.Windows.Forms.DataGridView
        Me.grpInputs.SuspendLayout()
        CType(Me.dgvInputs, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpOutputs.SuspendLayout()
        CType(Me.dgvOutputs, System.ComponentModel.ISupportInitialize).BeginInit()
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
        Me.txtSlaveAddr.Text = "3"
        '
        'lblParameter
        '
        Me.lblParameter.AutoSize = True
        Me.lblParameter.Location = New System.Drawing.Point(12, 41)
        Me.lblParameter.Name = "lblParameter"
        Me.lblParameter.Tag = "PARAMETERDATA"
        Me.lblParameter.Text = "Parameterdaten:"
        '
        'txtParameter
        '
        Me.txtParameter.Location = New System.Drawing.Point(170, 38)
        Me.txtParameter.Name = "txtParameter"
        Me.txtParameter.Size = New System.Drawing.Size(260, 20)
        Me.txtParameter.TabIndex = 1
        '
        'lblConfig
        '
        Me.lblConfig.AutoSize = True
        Me.lblConfig.Location = New System.Drawing.Point(12, 67)
        Me.lblConfig.Name = "lblConfig"
        Me.lblConfig.Tag = "CONFIGDATA"
        Me.lblConfig.Text = "Konfigurationsdaten:"
        '
        'txtConfig
        '
        Me.txtConfig.Location = New System.Drawing.Point(170, 64)
        Me.txtConfig.Name = "txtConfig"
        Me.txtConfig.Size = New System.Drawing.Size(260, 20)
        Me.txtConfig.TabIndex = 2
        '
        'lblUsrPrm
        '
        Me.lblUsrPrm.AutoSize = True
        Me.lblUsrPrm.Location = New System.Drawing.Point(12, 93)
        Me.lblUsrPrm.Name = "lblUsrPrm"
        Me.lblUsrPrm.Tag = "USERPARAMETERDATA"
        Me.lblUsrPrm.Text = "Anwenderparameter:"
        '
        'txtUsrPrm
        '
        Me.txtUsrPrm.Location = New System.Drawing.Point(170, 90)
        Me.txtUsrPrm.Name = "txtUsrPrm"
        Me.txtUsrPrm.Size = New System.Drawing.Size(260, 20)
        Me.txtUsrPrm.TabIndex = 3
        '
        'lblState
        '
        Me.lblState.AutoSize = True
        Me.lblState.Location = New System.Drawing.Point(12, 119)
        Me.lblState.Name = "lblState"
        Me.lblState.Tag = "STATE"
        Me.lblState.Text = "Status:"
        '
        'txtState
        '
        Me.txtState.Location = New System.Drawing.Point(170, 116)
        Me.txtState.Name = "txtState"
        Me.txtState.ReadOnly = True
        Me.txtState.Size = New System.Drawing.Size(126, 20)
        Me.txtState.TabStop = False
        '
        'cmdConnect
        '
        Me.cmdConnect.Location = New System.Drawing.Point(450, 10)
        Me.cmdConnect.Name = "cmdConnect"
        Me.cmdConnect.Size = New System.Drawing.Size(110, 23)
        Me.cmdConnect.TabIndex = 4
        Me.cmdConnect.Tag = "CONNECT"
        Me.cmdConnect.Text = "Verbinden"
        Me.cmdConnect.UseVisualStyleBackColor = True
        '
        'cmdDisconnect
        '
        Me.cmdDisconnect.Enabled = False
        Me.cmdDisconnect.Location = New System.Drawing.Point(450, 38)
        Me.cmdDisconnect.Name = "cmdDisconnect"
        Me.cmdDisconnect.Size = New System.Drawing.Size(110, 23)
        Me.cmdDisconnect.TabIndex = 5
        Me.cmdDisconnect.Tag = "DISCONNECT"
        Me.cmdDisconnect.Text = "Trennen"
        Me.cmdDisconnect.UseVisualStyleBackColor = True
        '
        'grpInputs
        '
        Me.grpInputs.Controls.Add(Me.dgvInputs)
        Me.grpInputs.Location = New System.Drawing.Point(12, 146)
        Me.grpInputs.Name = "grpInputs"
        Me.grpInputs.Size = New System.Drawing.Size(350, 220)
        Me.grpInputs.Tag = "INPUTS"
        Me.grpInputs.Text = "Eingänge"
        '
        'dgvInputs
        '
        Me.dgvInputs.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgvInputs.Name = "dgvInputs"
        Me.dgvInputs.TabIndex = 6
        '
        'grpOutputs
        '
        Me.grpOutputs.Controls.Add(Me.dgvOutputs)
        Me.grpOutputs.Location = New System.Drawing.Point(370, 146)
        Me.grpOutputs.Name = "grpOutputs"
        Me.grpOutputs.Size = New System.Drawing.Size(350, 220)
        Me.grpOutputs.Tag = "OUTPUTS"
        Me.grpOutputs.Text = "Ausgänge"
        '
        'dgvOutputs
        '
        Me.dgvOutputs.Dock = System.Windows.Forms.DockStyle.Fill
        Me.dgvOutputs.Name = "dgvOutputs"
        Me.dgvOutputs.TabIndex = 7
        '
        'frmProfiBusSlave
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(732, 378)
        Me.Controls.Add(Me.lblSlaveAddr)
        Me.Controls.Add(Me.txtSlaveAddr)
        Me.Controls.Add(Me.lblParameter)
        Me.Controls.Add(Me.txtParameter)
        Me.Controls.Add(Me.lblConfig)
        Me.Controls.Add(Me.txtConfig)
        Me.Controls.Add(Me.lblUsrPrm)
        Me.Controls.Add(Me.txtUsrPrm)
        Me.Controls.Add(Me.lblState)
        Me.Controls.Add(Me.txtState)
        Me.Controls.Add(Me.cmdConnect)
        Me.Controls.Add(Me.cmdDisconnect)
        Me.Controls.Add(Me.grpInputs)
        Me.Controls.Add(Me.grpOutputs)
        Me.Name = "frmProfiBusSlave"
        Me.Text = "*"
        Me.grpInputs.ResumeLayout(False)
        CType(Me.dgvInputs, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpOutputs.ResumeLayout(False)
        CType(Me.dgvOutputs, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblSlaveAddr As System.Windows.Forms.Label
    Friend WithEvents txtSlaveAddr As System.Windows.Forms.TextBox
    Friend WithEvents lblParameter As System.Windows.Forms.Label
    Friend WithEvents txtParameter As System.Windows.Forms.TextBox
    Friend WithEvents lblConfig As System.Windows.Forms.Label
    Friend WithEvents txtConfig As System.Windows.Forms.TextBox
    Friend WithEvents lblUsrPrm As System.Windows.Forms.Label
    Friend WithEvents txtUsrPrm As System.Windows.Forms.TextBox
    Friend WithEvents lblState As System.Windows.Forms.Label
    Friend WithEvents txtState As System.Windows.Forms.TextBox
    Friend WithEvents cmdConnect As System.Windows.Forms.Button
    Friend WithEvents cmdDisconnect As System.Windows.Forms.Button
    Friend WithEvents grpInputs As System.Windows.Forms.GroupBox
    Friend WithEvents dgvInputs As System.Windows.Forms.DataGridView
    Friend WithEvents grpOutputs As System.Windows.Forms.GroupBox
    Friend WithEvents dgvOutputs As System.Windows.Forms.DataGridView
End Class
