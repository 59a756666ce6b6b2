<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class VBDotNET_Simple_Server
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overloads Overrides Sub Dispose(ByVal Disposing As Boolean)
        Try
            If Disposing Then
                If Not components Is Nothing Then
                    components.Dispose()
                End If
            End If
        Finally
            MyBase.Dispose(Disposing)
        End Try
    End Sub
    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents ConnectedClients As System.Windows.Forms.NumericUpDown
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents ExitButton As System.Windows.Forms.Button
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents UserTextBox As System.Windows.Forms.TextBox
    Friend WithEvents UserNumericLabel As System.Windows.Forms.Label
    Friend WithEvents UserNumeric As System.Windows.Forms.NumericUpDown
    Friend WithEvents UserCheckBox As System.Windows.Forms.CheckBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents SimulationProgressBar As System.Windows.Forms.ProgressBar
    Friend WithEvents SimulationCheckbox As System.Windows.Forms.CheckBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents SimulationNumeric As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents NumericUpDown1 As System.Windows.Forms.NumericUpDown
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Timer1 As System.Windows.Forms.Timer
    Friend WithEvents SimulationEnabled As System.Windows.Forms.CheckBox
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents LinkLabel1 As System.Windows.Forms.LinkLabel
    Friend WithEvents SlikServer1 As TORRALIX.SLIKDA.Interop.SLIKServer
    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(VBDotNET_Simple_Server))
        Me.Label1 = New System.Windows.Forms.Label
        Me.ConnectedClients = New System.Windows.Forms.NumericUpDown
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.GroupBox3 = New System.Windows.Forms.GroupBox
        Me.SimulationEnabled = New System.Windows.Forms.CheckBox
        Me.Label7 = New System.Windows.Forms.Label
        Me.NumericUpDown1 = New System.Windows.Forms.NumericUpDown
        Me.Label3 = New System.Windows.Forms.Label
        Me.SimulationCheckbox = New System.Windows.Forms.CheckBox
        Me.Label6 = New System.Windows.Forms.Label
        Me.SimulationNumeric = New System.Windows.Forms.NumericUpDown
        Me.Label5 = New System.Windows.Forms.Label
        Me.SimulationProgressBar = New System.Windows.Forms.ProgressBar
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.UserTextBox = New System.Windows.Forms.TextBox
        Me.UserNumericLabel = New System.Windows.Forms.Label
        Me.UserNumeric = New System.Windows.Forms.NumericUpDown
        Me.UserCheckBox = New System.Windows.Forms.CheckBox
        Me.ExitButton = New System.Windows.Forms.Button
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.LinkLabel1 = New System.Windows.Forms.LinkLabel
        Me.Label8 = New System.Windows.Forms.Label
        Me.SlikServer1 = New TORRALIX.SLIKDA.Interop.SLIKServer
        CType(Me.ConnectedClients, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        CType(Me.NumericUpDown1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SimulationNumeric, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox2.SuspendLayout()
        CType(Me.UserNumeric, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.Panel1.SuspendLayout()
        CType(Me.SlikServer1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(12, 9)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(148, 13)
        Me.Label1.TabIndex = 1
        Me.Label1.Text = "Number of Connected Clients:"
        '
        'ConnectedClients
        '
        Me.ConnectedClients.Location = New System.Drawing.Point(167, 9)
        Me.ConnectedClients.Maximum = New Decimal(New Integer() {10000, 0, 0, 0})
        Me.ConnectedClients.Name = "ConnectedClients"
        Me.ConnectedClients.ReadOnly = True
        Me.ConnectedClients.Size = New System.Drawing.Size(98, 20)
        Me.ConnectedClients.TabIndex = 2
        '
        'GroupBox1
        '
        Me.GroupBox1.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
                    Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.GroupBox3)
        Me.GroupBox1.Controls.Add(Me.GroupBox2)
        Me.GroupBox1.Location = New System.Drawing.Point(12, 63)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(458, 317)
        Me.GroupBox1.TabIndex = 3
        Me.GroupBox1.TabStop = False
        Me.GroupBox1.Text = "Simluation Data"
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(21, 26)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(339, 13)
        Me.Label2.TabIndex = 2
        Me.Label2.Text = "The following data will be exposed as Tags, for OPC Clients to access."
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.SimulationEnabled)
        Me.GroupBox3.Controls.Add(Me.Label7)
        Me.GroupBox3.Controls.Add(Me.NumericUpDown1)
        Me.GroupBox3.Controls.Add(Me.Label3)
        Me.GroupBox3.Controls.Add(Me.SimulationCheckbox)
        Me.GroupBox3.Controls.Add(Me.Label6)
        Me.GroupBox3.Controls.Add(Me.SimulationNumeric)
        Me.GroupBox3.Controls.Add(Me.Label5)
        Me.GroupBox3.Controls.Add(Me.SimulationProgressBar)
        Me.GroupBox3.Location = New System.Drawing.Point(221, 51)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(230, 257)
        Me.GroupBox3.TabIndex = 1
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = "Simulation Data"
        '
        'SimulationEnabled
        '
        Me.SimulationEnabled.AutoSize = True
        Me.SimulationEnabled.Location = New System.Drawing.Point(15, 222)
        Me.SimulationEnabled.Name = "SimulationEnabled"
        Me.SimulationEnabled.Size = New System.Drawing.Size(65, 17)
        Me.SimulationEnabled.TabIndex = 8
        Me.SimulationEnabled.Text = "Enabled"
        Me.SimulationEnabled.UseVisualStyleBackColor = True
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(157, 223)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(32, 13)
        Me.Label7.TabIndex = 7
        Me.Label7.Text = "msec"
        '
        'NumericUpDown1
        '
        Me.NumericUpDown1.Increment = New Decimal(New Integer() {100, 0, 0, 0})
        Me.NumericUpDown1.Location = New System.Drawing.Point(86, 221)
        Me.NumericUpDown1.Maximum = New Decimal(New Integer() {5000, 0, 0, 0})
        Me.NumericUpDown1.Minimum = New Decimal(New Integer() {100, 0, 0, 0})
        Me.NumericUpDown1.Name = "NumericUpDown1"
        Me.NumericUpDown1.Size = New System.Drawing.Size(66, 20)
        Me.NumericUpDown1.TabIndex = 6
        Me.NumericUpDown1.Value = New Decimal(New Integer() {500, 0, 0, 0})
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(12, 203)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(177, 13)
        Me.Label3.TabIndex = 5
        Me.Label3.Text = "Simulation Data Change Frequency:"
        '
        'SimulationCheckbox
        '
        Me.SimulationCheckbox.AutoSize = True
        Me.SimulationCheckbox.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.SimulationCheckbox.Location = New System.Drawing.Point(15, 140)
        Me.SimulationCheckbox.Name = "SimulationCheckbox"
        Me.SimulationCheckbox.Size = New System.Drawing.Size(122, 17)
        Me.SimulationCheckbox.TabIndex = 4
        Me.SimulationCheckbox.Text = "SimulationCheckbox"
        Me.SimulationCheckbox.UseVisualStyleBackColor = True
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(12, 85)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(94, 13)
        Me.Label6.TabIndex = 3
        Me.Label6.Text = "SimulationNumeric"
        '
        'SimulationNumeric
        '
        Me.SimulationNumeric.Location = New System.Drawing.Point(15, 101)
        Me.SimulationNumeric.Maximum = New Decimal(New Integer() {9999999, 0, 0, 0})
        Me.SimulationNumeric.Name = "SimulationNumeric"
        Me.SimulationNumeric.Size = New System.Drawing.Size(199, 20)
        Me.SimulationNumeric.TabIndex = 2
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(12, 39)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(112, 13)
        Me.Label5.TabIndex = 1
        Me.Label5.Text = "SimulationProgressBar"
        '
        'SimulationProgressBar
        '
        Me.SimulationProgressBar.Location = New System.Drawing.Point(15, 55)
        Me.SimulationProgressBar.Name = "SimulationProgressBar"
        Me.SimulationProgressBar.Size = New System.Drawing.Size(199, 18)
        Me.SimulationProgressBar.TabIndex = 0
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.Label4)
        Me.GroupBox2.Controls.Add(Me.UserTextBox)
        Me.GroupBox2.Controls.Add(Me.UserNumericLabel)
        Me.GroupBox2.Controls.Add(Me.UserNumeric)
        Me.GroupBox2.Controls.Add(Me.UserCheckBox)
        Me.GroupBox2.Location = New System.Drawing.Point(19, 51)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(196, 257)
        Me.GroupBox2.TabIndex = 0
        Me.GroupBox2.TabStop = False
        Me.GroupBox2.Text = "User Entry"
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(12, 124)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(68, 13)
        Me.Label4.TabIndex = 4
        Me.Label4.Text = "UserTextBox"
        '
        'UserTextBox
        '
        Me.UserTextBox.Location = New System.Drawing.Point(15, 140)
        Me.UserTextBox.Name = "UserTextBox"
        Me.UserTextBox.Size = New System.Drawing.Size(164, 20)
        Me.UserTextBox.TabIndex = 3
        '
        'UserNumericLabel
        '
        Me.UserNumericLabel.AutoSize = True
        Me.UserNumericLabel.Location = New System.Drawing.Point(12, 85)
        Me.UserNumericLabel.Name = "UserNumericLabel"
        Me.UserNumericLabel.Size = New System.Drawing.Size(68, 13)
        Me.UserNumericLabel.TabIndex = 2
        Me.UserNumericLabel.Text = "UserNumeric"
        '
        'UserNumeric
        '
        Me.UserNumeric.Location = New System.Drawing.Point(113, 83)
        Me.UserNumeric.Name = "UserNumeric"
        Me.UserNumeric.Size = New System.Drawing.Size(66, 20)
        Me.UserNumeric.TabIndex = 1
        Me.UserNumeric.Value = New Decimal(New Integer() {10, 0, 0, 0})
        '
        'UserCheckBox
        '
        Me.UserCheckBox.AutoSize = True
        Me.UserCheckBox.CheckAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.UserCheckBox.Location = New System.Drawing.Point(15, 39)
        Me.UserCheckBox.Name = "UserCheckBox"
        Me.UserCheckBox.Size = New System.Drawing.Size(96, 17)
        Me.UserCheckBox.TabIndex = 0
        Me.UserCheckBox.Text = "UserCheckbox"
        Me.UserCheckBox.UseVisualStyleBackColor = True
        '
        'ExitButton
        '
        Me.ExitButton.Anchor = CType((System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.ExitButton.Location = New System.Drawing.Point(395, 387)
        Me.ExitButton.Name = "ExitButton"
        Me.ExitButton.Size = New System.Drawing.Size(75, 23)
        Me.ExitButton.TabIndex = 4
        Me.ExitButton.Text = "Exit"
        Me.ExitButton.UseVisualStyleBackColor = True
        '
        'Timer1
        '
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.LinkLabel1)
        Me.Panel1.Controls.Add(Me.Label8)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel1.Location = New System.Drawing.Point(0, 420)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(482, 33)
        Me.Panel1.TabIndex = 5
        '
        'LinkLabel1
        '
        Me.LinkLabel1.AutoSize = True
        Me.LinkLabel1.Location = New System.Drawing.Point(164, 8)
        Me.LinkLabel1.Name = "LinkLabel1"
        Me.LinkLabel1.Size = New System.Drawing.Size(125, 13)
        Me.LinkLabel1.TabIndex = 1
        Me.LinkLabel1.TabStop = True
        Me.LinkLabel1.Text = "http://www.telmeza.com/"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(12, 8)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(145, 13)
        Me.Label8.TabIndex = 0
        Me.Label8.Text = "SLIK-DA OPC Server Toolkit:"
        '
        'SlikServer1
        '
        Me.SlikServer1.Enabled = True
        Me.SlikServer1.Location = New System.Drawing.Point(346, 13)
        Me.SlikServer1.Name = "SlikServer1"
        Me.SlikServer1.OcxState = CType(resources.GetObject("SlikServer1.OcxState"), System.Windows.Forms.AxHost.State)
        Me.SlikServer1.Size = New System.Drawing.Size(32, 32)
        Me.SlikServer1.TabIndex = 0
        '
        'VBDotNET_Simple_Server
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(482, 453)
        Me.Controls.Add(Me.SlikServer1)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.ExitButton)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.ConnectedClients)
        Me.Controls.Add(Me.Label1)
        Me.MinimumSize = New System.Drawing.Size(490, 480)
        Me.Name = "VBDotNET_Simple_Server"
        Me.Text = "VB.NET Simple Server"
        CType(Me.ConnectedClients, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        CType(Me.NumericUpDown1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SimulationNumeric, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        CType(Me.UserNumeric, System.ComponentModel.ISupportInitialize).EndInit()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        CType(Me.SlikServer1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
