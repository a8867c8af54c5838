Partial Class frmSettings

	'Form overrides dispose to clean up the component list.
	Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
		If disposing Then
			If Not components Is Nothing Then
				components.Dispose()
			End If
		End If
		MyBase.Dispose(disposing)
	End Sub

	'Required by the Windows Form Designer
	Private components As System.ComponentModel.IContainer

	'NOTE: The following procedure is required by the Windows Form Designer
	'It can be modified using the Windows Form Designer.
	'Do not modify it using the code editor.
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmSettings))
		Me.OkButton = New System.Windows.Forms.Button
		Me.CancelButton = New System.Windows.Forms.Button
		Me.ApplyButton = New System.Windows.Forms.Button
		Me.SettingsFrame = New System.Windows.Forms.GroupBox
		Me.DialogButton2 = New System.Windows.Forms.Button
		Me.txtVentriloPath = New System.Windows.Forms.TextBox
		Me.lblVentriloPath = New System.Windows.Forms.Label
		Me.DialogButton = New System.Windows.Forms.Button
		Me.chkLaunchCommand = New System.Windows.Forms.CheckBox
		Me.txtAlternativeLocation = New System.Windows.Forms.TextBox
		Me.lblAlternativeLocation = New System.Windows.Forms.Label
		Me.chkAlternativeLaunch = New System.Windows.Forms.CheckBox
		Me.txtCommandLine = New System.Windows.Forms.TextBox
		Me.lblCommand = New System.Windows.Forms.Label
		Me.OpenFileDialog = New System.Windows.Forms.OpenFileDialog
		Me.frameShortcutKeys = New System.Windows.Forms.GroupBox
		Me.cboMinimize = New System.Windows.Forms.ComboBox
		Me.cboMaximize = New System.Windows.Forms.ComboBox
		Me.lblMinimize = New System.Windows.Forms.Label
		Me.lblMaximize = New System.Windows.Forms.Label
		Me.SettingsFrame.SuspendLayout()
		Me.frameShortcutKeys.SuspendLayout()
		Me.SuspendLayout()
		'
		'OkButton
		'
		Me.OkButton.Location = New System.Drawing.Point(168, 352)
		Me.OkButton.Name = "OkButton"
		Me.OkButton.Size = New System.Drawing.Size(88, 24)
		Me.OkButton.TabIndex = 2
		Me.OkButton.Text = "&Ok"
		'
		'CancelButton
		'
		Me.CancelButton.Location = New System.Drawing.Point(264, 352)
		Me.CancelButton.Name = "CancelButton"
		Me.CancelButton.Size = New System.Drawing.Size(88, 24)
		Me.CancelButton.TabIndex = 3
		Me.CancelButton.Text = "&Cancel"
		'
		'ApplyButton
		'
		Me.ApplyButton.Location = New System.Drawing.Point(360, 352)
		Me.ApplyButton.Name = "ApplyButton"
		Me.ApplyButton.Size = New System.Drawing.Size(88, 24)
		Me.ApplyButton.TabIndex = 4
		Me.ApplyButton.Text = "&Apply"
		'
		'SettingsFrame
		'
		Me.SettingsFrame.BackColor = System.Drawing.SystemColors.Control
		Me.SettingsFrame.Controls.AddRange(New System.Windows.Forms.Control() {Me.DialogButton2, Me.txtVentriloPath, Me.lblVentriloPath, Me.DialogButton, Me.chkLaunchCommand, Me.txtAlternativeLocation, Me.lblAlternativeLocation, Me.chkAlternativeLaunch, Me.txtCommandLine, Me.lblCommand})
		Me.SettingsFrame.Location = New System.Drawing.Point(5, 5)
		Me.SettingsFrame.Name = "SettingsFrame"
		Me.SettingsFrame.Size = New System.Drawing.Size(448, 251)
		Me.SettingsFrame.TabIndex = 0
		Me.SettingsFrame.TabStop = False
		Me.SettingsFrame.Text = "Settings"
		'
		'DialogButton2
		'
		Me.DialogButton2.Location = New System.Drawing.Point(408, 216)
		Me.DialogButton2.Name = "DialogButton2"
		Me.DialogButton2.Size = New System.Drawing.Size(24, 22)
		Me.DialogButton2.TabIndex = 9
		Me.DialogButton2.Text = "..."
		'
		'txtVentriloPath
		'
		Me.txtVentriloPath.Enabled = False
		Me.txtVentriloPath.Location = New System.Drawing.Point(16, 216)
		Me.txtVentriloPath.Name = "txtVentriloPath"
		Me.txtVentriloPath.Size = New System.Drawing.Size(392, 20)
		Me.txtVentriloPath.TabIndex = 8
		Me.txtVentriloPath.Text = ""
		'
		'lblVentriloPath
		'
		Me.lblVentriloPath.Location = New System.Drawing.Point(16, 200)
		Me.lblVentriloPath.Name = "lblVentriloPath"
		Me.lblVentriloPath.Size = New System.Drawing.Size(160, 16)
		Me.lblVentriloPath.TabIndex = 7
		Me.lblVentriloPath.Text = "Ventrilo Path:"
		'
		'DialogButton
		'
		Me.DialogButton.Location = New System.Drawing.Point(408, 152)
		Me.DialogButton.Name = "DialogButton"
		Me.DialogButton.Size = New System.Drawing.Size(24, 22)
		Me.DialogButton.TabIndex = 6
		Me.DialogButton.Text = "..."
		'
		'chkLaunchCommand
		'
		Me.chkLaunchCommand.Location = New System.Drawing.Point(16, 24)
		Me.chkLaunchCommand.Name = "chkLaunchCommand"
		Me.chkLaunchCommand.Size = New System.Drawing.Size(384, 16)
		Me.chkLaunchCommand.TabIndex = 0
		Me.chkLaunchCommand.Text = "Add Launch Command (Can Be Used With Alternative Program Also.)"
		'
		'txtAlternativeLocation
		'
		Me.txtAlternativeLocation.Enabled = False
		Me.txtAlternativeLocation.Location = New System.Drawing.Point(16, 152)
		Me.txtAlternativeLocation.Name = "txtAlternativeLocation"
		Me.txtAlternativeLocation.Size = New System.Drawing.Size(392, 20)
		Me.txtAlternativeLocation.TabIndex = 5
		Me.txtAlternativeLocation.Text = ""
		'
		'lblAlternativeLocation
		'
		Me.lblAlternativeLocation.Enabled = False
		Me.lblAlternativeLocation.Location = New System.Drawing.Point(16, 136)
		Me.lblAlternativeLocation.Name = "lblAlternativeLocation"
		Me.lblAlternativeLocation.Size = New System.Drawing.Size(160, 16)
		Me.lblAlternativeLocation.TabIndex = 4
		Me.lblAlternativeLocation.Text = "Alternative Program Location:"
		'
		'chkAlternativeLaunch
		'
		Me.chkAlternativeLaunch.Location = New System.Drawing.Point(16, 112)
		Me.chkAlternativeLaunch.Name = "chkAlternativeLaunch"
		Me.chkAlternativeLaunch.Size = New System.Drawing.Size(304, 16)
		Me.chkAlternativeLaunch.TabIndex = 3
		Me.chkAlternativeLaunch.Text = "Launch Alternative Program (Instead Of SOFMP.exe)"
		'
		'txtCommandLine
		'
		Me.txtCommandLine.Location = New System.Drawing.Point(16, 64)
		Me.txtCommandLine.Name = "txtCommandLine"
		Me.txtCommandLine.Size = New System.Drawing.Size(416, 20)
		Me.txtCommandLine.TabIndex = 2
		Me.txtCommandLine.Text = ""
		'
		'lblCommand
		'
		Me.lblCommand.Location = New System.Drawing.Point(16, 48)
		Me.lblCommand.Name = "lblCommand"
		Me.lblCommand.Size = New System.Drawing.Size(136, 16)
		Me.lblCommand.TabIndex = 1
		Me.lblCommand.Text = "Optional Command Lines:"
		'
		'OpenFileDialog
		'
		Me.OpenFileDialog.Filter = "Applications Files|*.exe;*.bat;*.com|All Files (*.*)|*.*"
		'
		'frameShortcutKeys
		'
		Me.frameShortcutKeys.Controls.AddRange(New System.Windows.Forms.Control() {Me.cboMinimize, Me.cboMaximize, Me.lblMinimize, Me.lblMaximize})
		Me.frameShortcutKeys.Location = New System.Drawing.Point(5, 256)
		Me.frameShortcutKeys.Name = "frameShortcutKeys"
		Me.frameShortcutKeys.Size = New System.Drawing.Size(450, 88)
		Me.frameShortcutKeys.TabIndex = 1
		Me.frameShortcutKeys.TabStop = False
		Me.frameShortcutKeys.Text = "Shortcut Keys"
		'
		'cboMinimize
		'
		Me.cboMinimize.Items.AddRange(New Object() {"Ctrl + A", "Ctrl + B", "Ctrl + C", "Ctrl + D", "Ctrl + E", "Ctrl + F", "Ctrl + G", "Ctrl + H", "Ctrl + I", "Ctrl + J", "Ctrl + K", "Ctrl + L", "Ctrl + M", "Ctrl + N", "Ctrl + O", "Ctrl + P", "Ctrl + Q", "Ctrl + R", "Ctrl + S", "Ctrl + T", "Ctrl + U", "Ctrl + V", "Ctrl + W", "Ctrl + X", "Ctrl + Y", "Ctrl + Z", "Shift + A", "Shift + B", "Shift + C", "Shift + D", "Shift + E", "Shift + F", "Shift + G", "Shift + H", "Shift + I", "Shift + J", "Shift + K", "Shift + L", "Shift + M", "Shift + N", "Shift + O", "Shift + P", "Shift + Q", "Shift + R", "Shift + S", "Shift + T", "Shift + U", "Shift + V", "Shift + W", "Shift + X", "Shift + Y", "Shift + Z"})
		Me.cboMinimize.Location = New System.Drawing.Point(232, 48)
		Me.cboMinimize.Name = "cboMinimize"
		Me.cboMinimize.Size = New System.Drawing.Size(200, 21)
		Me.cboMinimize.TabIndex = 3
		Me.cboMinimize.Text = "Ctrl + Z"
		'
		'cboMaximize
		'
		Me.cboMaximize.Items.AddRange(New Object() {"Ctrl + A", "Ctrl + B", "Ctrl + C", "Ctrl + D", "Ctrl + E", "Ctrl + F", "Ctrl + G", "Ctrl + H", "Ctrl + I", "Ctrl + J", "Ctrl + K", "Ctrl + L", "Ctrl + M", "Ctrl + N", "Ctrl + O", "Ctrl + P", "Ctrl + Q", "Ctrl + R", "Ctrl + S", "Ctrl + T", "Ctrl + U", "Ctrl + V", "Ctrl + W", "Ctrl + X", "Ctrl + Y", "Ctrl + Z", "Shift + A", "Shift + B", "Shift + C", "Shift + D", "Shift + E", "Shift + F", "Shift + G", "Shift + H", "Shift + I", "Shift + J", "Shift + K", "Shift + L", "Shift + M", "Shift + N", "Shift + O", "Shift + P", "Shift + Q", "Shift + R", "Shift + S", "Shift + T", "Shift + U", "Shift + V", "Shift + W", "Shift + X", "Shift + Y", "Shift + Z"})
		Me.cboMaximize.Location = New System.Drawing.Point(232, 16)
		Me.cboMaximize.Name = "cboMaximize"
		Me.cboMaximize.Size = New System.Drawing.Size(200, 21)
		Me.cboMaximize.TabIndex = 2
		Me.cboMaximize.Text = "Shift + Z"
		'
		'lblMinimize
		'
		Me.lblMinimize.Location = New System.Drawing.Point(16, 56)
		Me.lblMinimize.Name = "lblMinimize"
		Me.lblMinimize.Size = New System.Drawing.Size(136, 16)
		Me.lblMinimize.TabIndex = 1
		Me.lblMinimize.Text = "Minimize Shotcut Keys:"
		'
		'lblMaximize
		'
		Me.lblMaximize.Location = New System.Drawing.Point(16, 24)
		Me.lblMaximize.Name = "lblMaximize"
		Me.lblMaximize.Size = New System.Drawing.Size(136, 16)
		Me.lblMaximize.TabIndex = 0
		Me.lblMaximize.Text = "Maximize Shotcut Keys:"
		'
		'frmSettings
		'
		Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
		Me.ClientSize = New System.Drawing.Size(458, 384)
		Me.Controls.AddRange(New System.Windows.Forms.Control() {Me.frameShortcutKeys, Me.SettingsFrame, Me.ApplyButton, Me.CancelButton, Me.OkButton})
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
		Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
		Me.MaximizeBox = False
		Me.MinimizeBox = False
		Me.Name = "frmSettings"
		Me.ShowInTaskbar = False
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
		Me.Text = "Minimizer Settings"
		Me.SettingsFrame.ResumeLayout(False)
		Me.frameShortcutKeys.ResumeLayout(False)
		Me.ResumeLayout(False)

	End Sub

    Friend WithEvents lblVentriloPath As System.Windows.Forms.Label
    Friend WithEvents DialogButton2 As System.Windows.Forms.Button
    Friend WithEvents txtVentriloPath As System.Windows.Forms.TextBox
    Friend WithEvents DialogButton As System.Windows.Forms.Button
    Friend WithEvents cboMinimize As System.Windows.Forms.ComboBox
	Friend WithEvents frameShortcutKeys As System.Windows.Forms.GroupBox
    Friend WithEvents OpenFileDialog As System.Windows.Forms.OpenFileDialog
    Friend WithEvents OkButton As System.Windows.Forms.Button
	Friend WithEvents lblMaximize As System.Windows.Forms.Label
	Friend WithEvents lblMinimize As System.Windows.Forms.Label
	Friend WithEvents lblCommand As System.Windows.Forms.Label
	Friend WithEvents cboMaximize As System.Windows.Forms.ComboBox
	Friend WithEvents CancelButton As System.Windows.Forms.Button
    Friend WithEvents chkLaunchCommand As System.Windows.Forms.CheckBox
    Friend WithEvents ApplyButton As System.Windows.Forms.Button
    Friend WithEvents SettingsFrame As System.Windows.Forms.GroupBox
    Friend WithEvents txtCommandLine As System.Windows.Forms.TextBox
	Friend WithEvents lblAlternativeLocation As System.Windows.Forms.Label
	Friend WithEvents chkAlternativeLaunch As System.Windows.Forms.CheckBox
	Friend WithEvents txtAlternativeLocation As System.Windows.Forms.TextBox

End Class
