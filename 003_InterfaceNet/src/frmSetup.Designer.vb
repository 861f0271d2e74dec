<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> Partial Class frmSetup
#Region "Windows Form Designer generated code "
	'Form overrides dispose to clean up the component list.
	<System.Diagnostics.DebuggerNonUserCode()> Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
		If disposing AndAlso components IsNot Nothing Then
			components.Dispose()
		End If
		MyBase.Dispose(disposing)
	End Sub

	'Required by the Windows Form Designer
	Private components As System.ComponentModel.IContainer

	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
		Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmSetup))
		Me.tabSetup = New System.Windows.Forms.TabControl
		Me.tabConnections = New System.Windows.Forms.TabPage
		Me._cmdClose_0 = New System.Windows.Forms.Button
		Me.Frame1 = New System.Windows.Forms.GroupBox
		Me.txtSignOn = New System.Windows.Forms.TextBox
		Me.txtPassword = New System.Windows.Forms.TextBox
		Me.cmdSPConnect = New System.Windows.Forms.Button
		Me.lblMessage1 = New System.Windows.Forms.Label
		Me.Label1 = New System.Windows.Forms.Label
		Me.Label2 = New System.Windows.Forms.Label
		Me.Frame2 = New System.Windows.Forms.GroupBox
		Me.cmbDatabases = New System.Windows.Forms.ComboBox
		Me.cmdSaveSignOn = New System.Windows.Forms.Button
		Me.txtMachineName = New System.Windows.Forms.TextBox
		Me.txtELDELIXSignOn = New System.Windows.Forms.TextBox
		Me.txtELDELIXPassword = New System.Windows.Forms.TextBox
		Me.cmdELDELIXConnect = New System.Windows.Forms.Button
		Me.Label6 = New System.Windows.Forms.Label
		Me.Label5 = New System.Windows.Forms.Label
		Me.Label4 = New System.Windows.Forms.Label
		Me.Label3 = New System.Windows.Forms.Label
		Me.lblMessage2 = New System.Windows.Forms.Label
		Me.tabDefaults = New System.Windows.Forms.TabPage
		Me.txtDispatchDays = New System.Windows.Forms.NumericUpDown
		Me.txtScheduleDays = New System.Windows.Forms.NumericUpDown
		Me.Label9 = New System.Windows.Forms.Label
		Me.txtSyncInterval = New System.Windows.Forms.NumericUpDown
		Me._Label9_0 = New System.Windows.Forms.Label
		Me._Label9_1 = New System.Windows.Forms.Label
		Me.chkDefault0 = New System.Windows.Forms.CheckBox
		Me.chkDefault1 = New System.Windows.Forms.CheckBox
		Me.chkDefault2 = New System.Windows.Forms.CheckBox
		Me.chkDefault3 = New System.Windows.Forms.CheckBox
		Me.chkDefault4 = New System.Windows.Forms.CheckBox
		Me.chkDefault5 = New System.Windows.Forms.CheckBox
		Me.cmdSaveDefaults = New System.Windows.Forms.Button
		Me.cmdCloseDefault3 = New System.Windows.Forms.Button
		Me.tabSyncSetup = New System.Windows.Forms.TabPage
		Me.GroupBox1 = New System.Windows.Forms.GroupBox
		Me.optSchedule1 = New System.Windows.Forms.RadioButton
		Me.optSchedule0 = New System.Windows.Forms.RadioButton
		Me.cmbSyncEndTime = New System.Windows.Forms.ComboBox
		Me.cmbSyncStartTime = New System.Windows.Forms.ComboBox
		Me.Label12 = New System.Windows.Forms.Label
		Me.Label11 = New System.Windows.Forms.Label
		Me.Label7 = New System.Windows.Forms.Label
		Me.Label8 = New System.Windows.Forms.Label
		Me.Frame4 = New System.Windows.Forms.GroupBox
		Me.optContactInfo1 = New System.Windows.Forms.RadioButton
		Me.optContactInfo0 = New System.Windows.Forms.RadioButton
		Me.cmdClose2 = New System.Windows.Forms.Button
		Me.cmdSaveSycnDir = New System.Windows.Forms.Button
		Me.Frame5 = New System.Windows.Forms.GroupBox
		Me.optLicenseRatings1 = New System.Windows.Forms.RadioButton
		Me.optLicenseRatings0 = New System.Windows.Forms.RadioButton
		Me.Frame6 = New System.Windows.Forms.GroupBox
		Me.optDates1 = New System.Windows.Forms.RadioButton
		Me.optDates0 = New System.Windows.Forms.RadioButton
		Me.txtScheduleDate = New System.Windows.Forms.TextBox
		Me.tabExecuteSQLScripts = New System.Windows.Forms.TabPage
		Me._cmdClose_1 = New System.Windows.Forms.Button
		Me.lblMessage3 = New System.Windows.Forms.Label
		Me.cmdExecuteSQLScript = New System.Windows.Forms.Button
		Me.tabInitialSync = New System.Windows.Forms.TabPage
		Me.cmdExecuteFullSync = New System.Windows.Forms.Button
		Me.cmdClose4 = New System.Windows.Forms.Button
		Me.Frame3 = New System.Windows.Forms.GroupBox
		Me.Label13 = New System.Windows.Forms.Label
		Me.txtLocationID = New System.Windows.Forms.TextBox
		Me.chkSync2 = New System.Windows.Forms.CheckBox
		Me.chkSync1 = New System.Windows.Forms.CheckBox
		Me.chkSync0 = New System.Windows.Forms.CheckBox
		Me.TabMaint = New System.Windows.Forms.TabPage
		Me.chkClearScheduleTable = New System.Windows.Forms.CheckBox
		Me.lblStatus = New System.Windows.Forms.Label
		Me.cmdExecuteClearTables = New System.Windows.Forms.Button
		Me.Label10 = New System.Windows.Forms.Label
		Me.chkClearDispatchTable = New System.Windows.Forms.CheckBox
		Me.chkClearAircraftTable = New System.Windows.Forms.CheckBox
		Me.chkClearPilotACTable = New System.Windows.Forms.CheckBox
		Me.chkClearPilotTable = New System.Windows.Forms.CheckBox
		Me.chkDefault6 = New System.Windows.Forms.CheckBox
		Me.tabSetup.SuspendLayout()
		Me.tabConnections.SuspendLayout()
		Me.Frame1.SuspendLayout()
		Me.Frame2.SuspendLayout()
		Me.tabDefaults.SuspendLayout()
		CType(Me.txtDispatchDays, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.txtScheduleDays, System.ComponentModel.ISupportInitialize).BeginInit()
		CType(Me.txtSyncInterval, System.ComponentModel.ISupportInitialize).BeginInit()
		Me.tabSyncSetup.SuspendLayout()
		Me.GroupBox1.SuspendLayout()
		Me.Frame4.SuspendLayout()
		Me.Frame5.SuspendLayout()
		Me.Frame6.SuspendLayout()
		Me.tabExecuteSQLScripts.SuspendLayout()
		Me.tabInitialSync.SuspendLayout()
		Me.Frame3.SuspendLayout()
		Me.TabMaint.SuspendLayout()
		Me.SuspendLayout()
		'
		'tabSetup
		'
		Me.tabSetup.Controls.Add(tabConnections)
		Me.tabSetup.Controls.Add(tabDefaults)
		Me.tabSetup.Controls.Add(tabSyncSetup)
		Me.tabSetup.Controls.Add(tabExecuteSQLScripts)
		Me.tabSetup.Controls.Add(tabInitialSync)
		Me.tabSetup.Controls.Add(TabMaint)
		Me.tabSetup.Location = New System.Drawing.Point(0, 0)
		Me.tabSetup.Name = "tabSetup"
		Me.tabSetup.SelectedIndex = 0
		Me.tabSetup.Size = New System.Drawing.Size(673, 548)
		Me.tabSetup.TabIndex = 0
		'
		'tabConnections
		'
		Me.tabConnections.Controls.Add(_cmdClose_0)
		Me.tabConnections.Controls.Add(Frame1)
		Me.tabConnections.Controls.Add(Frame2)
		Me.tabConnections.Location = New System.Drawing.Point(4, 22)
		Me.tabConnections.Name = "tabConnections"
		Me.tabConnections.Size = New System.Drawing.Size(665, 522)
		Me.tabConnections.TabIndex = 0
		Me.tabConnections.Text = "Connections"
		'
		'_cmdClose_0
		'
		Me._cmdClose_0.BackColor = System.Drawing.SystemColors.Control
		Me._cmdClose_0.Cursor = System.Windows.Forms.Cursors.Default
		Me._cmdClose_0.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._cmdClose_0.ForeColor = System.Drawing.SystemColors.ControlText
		Me._cmdClose_0.Location = New System.Drawing.Point(537, 39)
		Me._cmdClose_0.Name = "_cmdClose_0"
		Me._cmdClose_0.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._cmdClose_0.Size = New System.Drawing.Size(94, 29)
		Me._cmdClose_0.TabIndex = 25
		Me._cmdClose_0.Text = "Close"
		'
		'Frame1
		'
		Me.Frame1.BackColor = System.Drawing.SystemColors.Control
		Me.Frame1.Controls.Add(txtSignOn)
		Me.Frame1.Controls.Add(txtPassword)
		Me.Frame1.Controls.Add(cmdSPConnect)
		Me.Frame1.Controls.Add(lblMessage1)
		Me.Frame1.Controls.Add(Label1)
		Me.Frame1.Controls.Add(Label2)
		Me.Frame1.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Frame1.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Frame1.Location = New System.Drawing.Point(28, 49)
		Me.Frame1.Name = "Frame1"
		Me.Frame1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Frame1.Size = New System.Drawing.Size(477, 167)
		Me.Frame1.TabIndex = 24
		Me.Frame1.TabStop = False
		Me.Frame1.Text = "ZensaLio"
		'
		'txtSignOn
		'
		Me.txtSignOn.AcceptsReturn = True
		Me.txtSignOn.AutoSize = False
		Me.txtSignOn.BackColor = System.Drawing.SystemColors.Window
		Me.txtSignOn.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.txtSignOn.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.txtSignOn.ForeColor = System.Drawing.SystemColors.WindowText
		Me.txtSignOn.Location = New System.Drawing.Point(100, 28)
		Me.txtSignOn.MaxLength = 0
		Me.txtSignOn.Name = "txtSignOn"
		Me.txtSignOn.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.txtSignOn.Size = New System.Drawing.Size(135, 28)
		Me.txtSignOn.TabIndex = 0
		Me.txtSignOn.Text = ""
		'
		'txtPassword
		'
		Me.txtPassword.AcceptsReturn = True
		Me.txtPassword.AutoSize = False
		Me.txtPassword.BackColor = System.Drawing.SystemColors.Window
		Me.txtPassword.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.txtPassword.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.txtPassword.ForeColor = System.Drawing.SystemColors.WindowText
		Me.txtPassword.Location = New System.Drawing.Point(100, 65)
		Me.txtPassword.MaxLength = 0
		Me.txtPassword.Name = "txtPassword"
		Me.txtPassword.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.txtPassword.Size = New System.Drawing.Size(135, 29)
		Me.txtPassword.TabIndex = 1
		Me.txtPassword.Text = ""
		'
		'cmdSPConnect
		'
		Me.cmdSPConnect.BackColor = System.Drawing.SystemColors.Control
		Me.cmdSPConnect.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdSPConnect.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.cmdSPConnect.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmdSPConnect.Location = New System.Drawing.Point(307, 28)
		Me.cmdSPConnect.Name = "cmdSPConnect"
		Me.cmdSPConnect.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdSPConnect.Size = New System.Drawing.Size(93, 28)
		Me.cmdSPConnect.TabIndex = 3
		Me.cmdSPConnect.Text = "Connect"
		'
		'lblMessage1
		'
		Me.lblMessage1.BackColor = System.Drawing.SystemColors.Control
		Me.lblMessage1.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblMessage1.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblMessage1.ForeColor = System.Drawing.SystemColors.ControlText
		Me.lblMessage1.Location = New System.Drawing.Point(100, 139)
		Me.lblMessage1.Name = "lblMessage1"
		Me.lblMessage1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblMessage1.Size = New System.Drawing.Size(359, 19)
		Me.lblMessage1.TabIndex = 15
		'
		'Label1
		'
		Me.Label1.BackColor = System.Drawing.SystemColors.Control
		Me.Label1.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label1.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label1.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label1.Location = New System.Drawing.Point(25, 37)
		Me.Label1.Name = "Label1"
		Me.Label1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label1.Size = New System.Drawing.Size(67, 19)
		Me.Label1.TabIndex = 14
		Me.Label1.Text = "Sign On"
		Me.Label1.TextAlign = System.Drawing.ContentAlignment.TopRight
		'
		'Label2
		'
		Me.Label2.BackColor = System.Drawing.SystemColors.Control
		Me.Label2.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label2.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label2.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label2.Location = New System.Drawing.Point(25, 74)
		Me.Label2.Name = "Label2"
		Me.Label2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label2.Size = New System.Drawing.Size(67, 20)
		Me.Label2.TabIndex = 13
		Me.Label2.Text = "Password"
		Me.Label2.TextAlign = System.Drawing.ContentAlignment.TopRight
		'
		'Frame2
		'
		Me.Frame2.BackColor = System.Drawing.SystemColors.Control
		Me.Frame2.Controls.Add(cmbDatabases)
		Me.Frame2.Controls.Add(cmdSaveSignOn)
		Me.Frame2.Controls.Add(txtMachineName)
		Me.Frame2.Controls.Add(txtELDELIXSignOn)
		Me.Frame2.Controls.Add(txtELDELIXPassword)
		Me.Frame2.Controls.Add(cmdELDELIXConnect)
		Me.Frame2.Controls.Add(Label6)
		Me.Frame2.Controls.Add(Label5)
		Me.Frame2.Controls.Add(Label4)
		Me.Frame2.Controls.Add(Label3)
		Me.Frame2.Controls.Add(lblMessage2)
		Me.Frame2.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Frame2.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Frame2.Location = New System.Drawing.Point(27, 236)
		Me.Frame2.Name = "Frame2"
		Me.Frame2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Frame2.Size = New System.Drawing.Size(476, 250)
		Me.Frame2.TabIndex = 23
		Me.Frame2.TabStop = False
		Me.Frame2.Text = "Total FBO SQL Server Sign On"
		'
		'cmbDatabases
		'
		Me.cmbDatabases.BackColor = System.Drawing.SystemColors.Window
		Me.cmbDatabases.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmbDatabases.Enabled = False
		Me.cmbDatabases.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.cmbDatabases.ForeColor = System.Drawing.SystemColors.WindowText
		Me.cmbDatabases.Location = New System.Drawing.Point(120, 185)
		Me.cmbDatabases.Name = "cmbDatabases"
		Me.cmbDatabases.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmbDatabases.Size = New System.Drawing.Size(159, 22)
		Me.cmbDatabases.TabIndex = 21
		Me.cmbDatabases.Text = "Databases"
		'
		'cmdSaveSignOn
		'
		Me.cmdSaveSignOn.BackColor = System.Drawing.SystemColors.Control
		Me.cmdSaveSignOn.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdSaveSignOn.Enabled = False
		Me.cmdSaveSignOn.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.cmdSaveSignOn.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmdSaveSignOn.Location = New System.Drawing.Point(307, 180)
		Me.cmdSaveSignOn.Name = "cmdSaveSignOn"
		Me.cmdSaveSignOn.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdSaveSignOn.Size = New System.Drawing.Size(93, 29)
		Me.cmdSaveSignOn.TabIndex = 7
		Me.cmdSaveSignOn.Text = "Save Sign On"
		'
		'txtMachineName
		'
		Me.txtMachineName.AcceptsReturn = True
		Me.txtMachineName.AutoSize = False
		Me.txtMachineName.BackColor = System.Drawing.SystemColors.Window
		Me.txtMachineName.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.txtMachineName.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.txtMachineName.ForeColor = System.Drawing.SystemColors.WindowText
		Me.txtMachineName.Location = New System.Drawing.Point(123, 37)
		Me.txtMachineName.MaxLength = 0
		Me.txtMachineName.Name = "txtMachineName"
		Me.txtMachineName.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.txtMachineName.Size = New System.Drawing.Size(110, 29)
		Me.txtMachineName.TabIndex = 4
		Me.txtMachineName.Text = ""
		'
		'txtELDELIXSignOn
		'
		Me.txtELDELIXSignOn.AcceptsReturn = True
		Me.txtELDELIXSignOn.AutoSize = False
		Me.txtELDELIXSignOn.BackColor = System.Drawing.SystemColors.Window
		Me.txtELDELIXSignOn.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.txtELDELIXSignOn.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.txtELDELIXSignOn.ForeColor = System.Drawing.SystemColors.WindowText
		Me.txtELDELIXSignOn.Location = New System.Drawing.Point(123, 74)
		Me.txtELDELIXSignOn.MaxLength = 0
		Me.txtELDELIXSignOn.Name = "txtELDELIXSignOn"
		Me.txtELDELIXSignOn.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.txtELDELIXSignOn.Size = New System.Drawing.Size(110, 32)
		Me.txtELDELIXSignOn.TabIndex = 5
		Me.txtELDELIXSignOn.Text = ""
		'
		'txtELDELIXPassword
		'
		Me.txtELDELIXPassword.AcceptsReturn = True
		Me.txtELDELIXPassword.AutoSize = False
		Me.txtELDELIXPassword.BackColor = System.Drawing.SystemColors.Window
		Me.txtELDELIXPassword.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.txtELDELIXPassword.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.txtELDELIXPassword.ForeColor = System.Drawing.SystemColors.WindowText
		Me.txtELDELIXPassword.Location = New System.Drawing.Point(123, 111)
		Me.txtELDELIXPassword.MaxLength = 0
		Me.txtELDELIXPassword.Name = "txtELDELIXPassword"
		Me.txtELDELIXPassword.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.txtELDELIXPassword.Size = New System.Drawing.Size(110, 29)
		Me.txtELDELIXPassword.TabIndex = 6
		Me.txtELDELIXPassword.Text = ""
		'
		'cmdELDELIXConnect
		'
		Me.cmdELDELIXConnect.BackColor = System.Drawing.SystemColors.Control
		Me.cmdELDELIXConnect.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdELDELIXConnect.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.cmdELDELIXConnect.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmdELDELIXConnect.Location = New System.Drawing.Point(307, 35)
		Me.cmdELDELIXConnect.Name = "cmdELDELIXConnect"
		Me.cmdELDELIXConnect.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdELDELIXConnect.Size = New System.Drawing.Size(93, 28)
		Me.cmdELDELIXConnect.TabIndex = 8
		Me.cmdELDELIXConnect.Text = "Connect"
		'
		'Label6
		'
		Me.Label6.BackColor = System.Drawing.SystemColors.Control
		Me.Label6.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label6.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label6.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label6.Location = New System.Drawing.Point(40, 185)
		Me.Label6.Name = "Label6"
		Me.Label6.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label6.Size = New System.Drawing.Size(67, 20)
		Me.Label6.TabIndex = 20
		Me.Label6.Text = "Select One"
		Me.Label6.TextAlign = System.Drawing.ContentAlignment.TopRight
		'
		'Label5
		'
		Me.Label5.BackColor = System.Drawing.SystemColors.Control
		Me.Label5.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label5.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label5.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label5.Location = New System.Drawing.Point(17, 46)
		Me.Label5.Name = "Label5"
		Me.Label5.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label5.Size = New System.Drawing.Size(90, 20)
		Me.Label5.TabIndex = 19
		Me.Label5.Text = "Machine Name"
		Me.Label5.TextAlign = System.Drawing.ContentAlignment.TopRight
		'
		'Label4
		'
		Me.Label4.BackColor = System.Drawing.SystemColors.Control
		Me.Label4.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label4.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label4.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label4.Location = New System.Drawing.Point(25, 83)
		Me.Label4.Name = "Label4"
		Me.Label4.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label4.Size = New System.Drawing.Size(82, 19)
		Me.Label4.TabIndex = 18
		Me.Label4.Text = "Sign On"
		Me.Label4.TextAlign = System.Drawing.ContentAlignment.TopRight
		'
		'Label3
		'
		Me.Label3.BackColor = System.Drawing.SystemColors.Control
		Me.Label3.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label3.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label3.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label3.Location = New System.Drawing.Point(25, 120)
		Me.Label3.Name = "Label3"
		Me.Label3.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label3.Size = New System.Drawing.Size(82, 20)
		Me.Label3.TabIndex = 17
		Me.Label3.Text = "Password"
		Me.Label3.TextAlign = System.Drawing.ContentAlignment.TopRight
		'
		'lblMessage2
		'
		Me.lblMessage2.BackColor = System.Drawing.SystemColors.Control
		Me.lblMessage2.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblMessage2.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblMessage2.ForeColor = System.Drawing.SystemColors.ControlText
		Me.lblMessage2.Location = New System.Drawing.Point(123, 148)
		Me.lblMessage2.Name = "lblMessage2"
		Me.lblMessage2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblMessage2.Size = New System.Drawing.Size(324, 19)
		Me.lblMessage2.TabIndex = 11
		'
		'tabDefaults
		'
		Me.tabDefaults.Controls.Add(Me.chkDefault6)
		Me.tabDefaults.Controls.Add(Me.txtDispatchDays)
		Me.tabDefaults.Controls.Add(Me.txtScheduleDays)
		Me.tabDefaults.Controls.Add(Me.Label9)
		Me.tabDefaults.Controls.Add(Me.txtSyncInterval)
		Me.tabDefaults.Controls.Add(Me._Label9_0)
		Me.tabDefaults.Controls.Add(Me._Label9_1)
		Me.tabDefaults.Controls.Add(Me.chkDefault0)
		Me.tabDefaults.Controls.Add(Me.chkDefault1)
		Me.tabDefaults.Controls.Add(Me.chkDefault2)
		Me.tabDefaults.Controls.Add(Me.chkDefault3)
		Me.tabDefaults.Controls.Add(Me.chkDefault4)
		Me.tabDefaults.Controls.Add(Me.chkDefault5)
		Me.tabDefaults.Controls.Add(Me.cmdSaveDefaults)
		Me.tabDefaults.Controls.Add(Me.cmdCloseDefault3)
		Me.tabDefaults.Location = New System.Drawing.Point(4, 22)
		Me.tabDefaults.Name = "tabDefaults"
		Me.tabDefaults.Size = New System.Drawing.Size(665, 522)
		Me.tabDefaults.TabIndex = 4
		Me.tabDefaults.Text = "Defaults"
		'
		'txtDispatchDays
		'
		Me.txtDispatchDays.Location = New System.Drawing.Point(67, 374)
		Me.txtDispatchDays.Maximum = New Decimal(New Integer() {90, 0, 0, 0})
		Me.txtDispatchDays.Name = "txtDispatchDays"
		Me.txtDispatchDays.Size = New System.Drawing.Size(64, 20)
		Me.txtDispatchDays.TabIndex = 76
		Me.txtDispatchDays.Value = New Decimal(New Integer() {1, 0, 0, 0})
		'
		'txtScheduleDays
		'
		Me.txtScheduleDays.Location = New System.Drawing.Point(67, 340)
		Me.txtScheduleDays.Maximum = New Decimal(New Integer() {90, 0, 0, 0})
		Me.txtScheduleDays.Name = "txtScheduleDays"
		Me.txtScheduleDays.Size = New System.Drawing.Size(64, 20)
		Me.txtScheduleDays.TabIndex = 75
		Me.txtScheduleDays.Value = New Decimal(New Integer() {1, 0, 0, 0})
		'
		'Label9
		'
		Me.Label9.BackColor = System.Drawing.SystemColors.Control
		Me.Label9.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label9.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label9.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label9.Location = New System.Drawing.Point(138, 408)
		Me.Label9.Name = "Label9"
		Me.Label9.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label9.Size = New System.Drawing.Size(251, 20)
		Me.Label9.TabIndex = 74
		Me.Label9.Text = "= Sync Interval in Minutes"
		'
		'txtSyncInterval
		'
		Me.txtSyncInterval.Location = New System.Drawing.Point(67, 406)
		Me.txtSyncInterval.Maximum = New Decimal(New Integer() {15, 0, 0, 0})
		Me.txtSyncInterval.Minimum = New Decimal(New Integer() {3, 0, 0, 0})
		Me.txtSyncInterval.Name = "txtSyncInterval"
		Me.txtSyncInterval.Size = New System.Drawing.Size(64, 20)
		Me.txtSyncInterval.TabIndex = 73
		Me.txtSyncInterval.Value = New Decimal(New Integer() {3, 0, 0, 0})
		'
		'_Label9_0
		'
		Me._Label9_0.BackColor = System.Drawing.SystemColors.Control
		Me._Label9_0.Cursor = System.Windows.Forms.Cursors.Default
		Me._Label9_0.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._Label9_0.ForeColor = System.Drawing.SystemColors.ControlText
		Me._Label9_0.Location = New System.Drawing.Point(140, 340)
		Me._Label9_0.Name = "_Label9_0"
		Me._Label9_0.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Label9_0.Size = New System.Drawing.Size(313, 19)
		Me._Label9_0.TabIndex = 64
		Me._Label9_0.Text = "= Number of Days to Sync  Schedule with ZensaLio"
		'
		'_Label9_1
		'
		Me._Label9_1.BackColor = System.Drawing.SystemColors.Control
		Me._Label9_1.Cursor = System.Windows.Forms.Cursors.Default
		Me._Label9_1.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._Label9_1.ForeColor = System.Drawing.SystemColors.ControlText
		Me._Label9_1.Location = New System.Drawing.Point(140, 374)
		Me._Label9_1.Name = "_Label9_1"
		Me._Label9_1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._Label9_1.Size = New System.Drawing.Size(313, 20)
		Me._Label9_1.TabIndex = 65
		Me._Label9_1.Text = "= Number of Days to Sync Dispatch with ZensaLio"
		'
		'chkDefault0
		'
		Me.chkDefault0.BackColor = System.Drawing.SystemColors.Control
		Me.chkDefault0.Cursor = System.Windows.Forms.Cursors.Default
		Me.chkDefault0.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.chkDefault0.ForeColor = System.Drawing.SystemColors.ControlText
		Me.chkDefault0.Location = New System.Drawing.Point(64, 72)
		Me.chkDefault0.Name = "chkDefault0"
		Me.chkDefault0.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.chkDefault0.Size = New System.Drawing.Size(209, 29)
		Me.chkDefault0.TabIndex = 57
		Me.chkDefault0.Text = "Sync Pilots"
		'
		'chkDefault1
		'
		Me.chkDefault1.BackColor = System.Drawing.SystemColors.Control
		Me.chkDefault1.Cursor = System.Windows.Forms.Cursors.Default
		Me.chkDefault1.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.chkDefault1.ForeColor = System.Drawing.SystemColors.ControlText
		Me.chkDefault1.Location = New System.Drawing.Point(64, 112)
		Me.chkDefault1.Name = "chkDefault1"
		Me.chkDefault1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.chkDefault1.Size = New System.Drawing.Size(209, 28)
		Me.chkDefault1.TabIndex = 58
		Me.chkDefault1.Text = "Sync Aircraft"
		'
		'chkDefault2
		'
		Me.chkDefault2.BackColor = System.Drawing.SystemColors.Control
		Me.chkDefault2.Cursor = System.Windows.Forms.Cursors.Default
		Me.chkDefault2.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.chkDefault2.ForeColor = System.Drawing.SystemColors.ControlText
		Me.chkDefault2.Location = New System.Drawing.Point(64, 184)
		Me.chkDefault2.Name = "chkDefault2"
		Me.chkDefault2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.chkDefault2.Size = New System.Drawing.Size(209, 29)
		Me.chkDefault2.TabIndex = 59
		Me.chkDefault2.Text = "Sync Pilot Aircraft Checkouts"
		'
		'chkDefault3
		'
		Me.chkDefault3.BackColor = System.Drawing.SystemColors.Control
		Me.chkDefault3.Cursor = System.Windows.Forms.Cursors.Default
		Me.chkDefault3.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.chkDefault3.ForeColor = System.Drawing.SystemColors.ControlText
		Me.chkDefault3.Location = New System.Drawing.Point(64, 224)
		Me.chkDefault3.Name = "chkDefault3"
		Me.chkDefault3.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.chkDefault3.Size = New System.Drawing.Size(168, 29)
		Me.chkDefault3.TabIndex = 60
		Me.chkDefault3.Text = "Sync Schedule"
		'
		'chkDefault4
		'
		Me.chkDefault4.BackColor = System.Drawing.SystemColors.Control
		Me.chkDefault4.Cursor = System.Windows.Forms.Cursors.Default
		Me.chkDefault4.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.chkDefault4.ForeColor = System.Drawing.SystemColors.ControlText
		Me.chkDefault4.Location = New System.Drawing.Point(64, 264)
		Me.chkDefault4.Name = "chkDefault4"
		Me.chkDefault4.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.chkDefault4.Size = New System.Drawing.Size(159, 28)
		Me.chkDefault4.TabIndex = 61
		Me.chkDefault4.Text = "Sync Dispatch"
		'
		'chkDefault5
		'
		Me.chkDefault5.BackColor = System.Drawing.SystemColors.Control
		Me.chkDefault5.Cursor = System.Windows.Forms.Cursors.Default
		Me.chkDefault5.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.chkDefault5.ForeColor = System.Drawing.SystemColors.ControlText
		Me.chkDefault5.Location = New System.Drawing.Point(64, 296)
		Me.chkDefault5.Name = "chkDefault5"
		Me.chkDefault5.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.chkDefault5.Size = New System.Drawing.Size(234, 29)
		Me.chkDefault5.TabIndex = 62
		Me.chkDefault5.Text = "Sync Dispatch Back to Schedule Poitne"
		'
		'cmdSaveDefaults
		'
		Me.cmdSaveDefaults.BackColor = System.Drawing.SystemColors.Control
		Me.cmdSaveDefaults.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdSaveDefaults.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.cmdSaveDefaults.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmdSaveDefaults.Location = New System.Drawing.Point(540, 90)
		Me.cmdSaveDefaults.Name = "cmdSaveDefaults"
		Me.cmdSaveDefaults.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdSaveDefaults.Size = New System.Drawing.Size(92, 29)
		Me.cmdSaveDefaults.TabIndex = 67
		Me.cmdSaveDefaults.Text = "Save"
		'
		'cmdCloseDefault3
		'
		Me.cmdCloseDefault3.BackColor = System.Drawing.SystemColors.Control
		Me.cmdCloseDefault3.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdCloseDefault3.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.cmdCloseDefault3.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmdCloseDefault3.Location = New System.Drawing.Point(537, 39)
		Me.cmdCloseDefault3.Name = "cmdCloseDefault3"
		Me.cmdCloseDefault3.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdCloseDefault3.Size = New System.Drawing.Size(94, 29)
		Me.cmdCloseDefault3.TabIndex = 68
		Me.cmdCloseDefault3.Text = "Close"
		'
		'tabSyncSetup
		'
		Me.tabSyncSetup.Controls.Add(Me.GroupBox1)
		Me.tabSyncSetup.Controls.Add(Me.cmbSyncEndTime)
		Me.tabSyncSetup.Controls.Add(Me.cmbSyncStartTime)
		Me.tabSyncSetup.Controls.Add(Me.Label12)
		Me.tabSyncSetup.Controls.Add(Me.Label11)
		Me.tabSyncSetup.Controls.Add(Me.Label7)
		Me.tabSyncSetup.Controls.Add(Me.Label8)
		Me.tabSyncSetup.Controls.Add(Me.Frame4)
		Me.tabSyncSetup.Controls.Add(Me.cmdClose2)
		Me.tabSyncSetup.Controls.Add(Me.cmdSaveSycnDir)
		Me.tabSyncSetup.Controls.Add(Me.Frame5)
		Me.tabSyncSetup.Controls.Add(Me.Frame6)
		Me.tabSyncSetup.Controls.Add(Me.txtScheduleDate)
		Me.tabSyncSetup.Location = New System.Drawing.Point(4, 22)
		Me.tabSyncSetup.Name = "tabSyncSetup"
		Me.tabSyncSetup.Size = New System.Drawing.Size(665, 522)
		Me.tabSyncSetup.TabIndex = 2
		Me.tabSyncSetup.Text = "Sync Setup"
		'
		'GroupBox1
		'
		Me.GroupBox1.BackColor = System.Drawing.SystemColors.Control
		Me.GroupBox1.Controls.Add(Me.optSchedule1)
		Me.GroupBox1.Controls.Add(Me.optSchedule0)
		Me.GroupBox1.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.GroupBox1.ForeColor = System.Drawing.SystemColors.ControlText
		Me.GroupBox1.Location = New System.Drawing.Point(93, 277)
		Me.GroupBox1.Name = "GroupBox1"
		Me.GroupBox1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.GroupBox1.Size = New System.Drawing.Size(368, 66)
		Me.GroupBox1.TabIndex = 63
		Me.GroupBox1.TabStop = False
		Me.GroupBox1.Text = "Schedule"
		'
		'optSchedule1
		'
		Me.optSchedule1.BackColor = System.Drawing.SystemColors.Control
		Me.optSchedule1.Cursor = System.Windows.Forms.Cursors.Default
		Me.optSchedule1.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.optSchedule1.ForeColor = System.Drawing.SystemColors.ControlText
		Me.optSchedule1.Location = New System.Drawing.Point(250, 28)
		Me.optSchedule1.Name = "optSchedule1"
		Me.optSchedule1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.optSchedule1.Size = New System.Drawing.Size(109, 28)
		Me.optSchedule1.TabIndex = 37
		Me.optSchedule1.TabStop = True
		Me.optSchedule1.Text = "Total FBO"
		'
		'optSchedule0
		'
		Me.optSchedule0.BackColor = System.Drawing.SystemColors.Control
		Me.optSchedule0.Cursor = System.Windows.Forms.Cursors.Default
		Me.optSchedule0.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.optSchedule0.ForeColor = System.Drawing.SystemColors.ControlText
		Me.optSchedule0.Location = New System.Drawing.Point(100, 28)
		Me.optSchedule0.Name = "optSchedule0"
		Me.optSchedule0.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.optSchedule0.Size = New System.Drawing.Size(109, 28)
		Me.optSchedule0.TabIndex = 36
		Me.optSchedule0.TabStop = True
		Me.optSchedule0.Text = "ZensaLio"
		'
		'cmbSyncEndTime
		'
		Me.cmbSyncEndTime.Location = New System.Drawing.Point(240, 388)
		Me.cmbSyncEndTime.Name = "cmbSyncEndTime"
		Me.cmbSyncEndTime.Size = New System.Drawing.Size(101, 21)
		Me.cmbSyncEndTime.TabIndex = 62
		'
		'cmbSyncStartTime
		'
		Me.cmbSyncStartTime.Location = New System.Drawing.Point(93, 388)
		Me.cmbSyncStartTime.Name = "cmbSyncStartTime"
		Me.cmbSyncStartTime.Size = New System.Drawing.Size(101, 21)
		Me.cmbSyncStartTime.TabIndex = 61
		'
		'Label12
		'
		Me.Label12.BackColor = System.Drawing.SystemColors.Control
		Me.Label12.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label12.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label12.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label12.Location = New System.Drawing.Point(240, 361)
		Me.Label12.Name = "Label12"
		Me.Label12.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label12.Size = New System.Drawing.Size(100, 13)
		Me.Label12.TabIndex = 57
		Me.Label12.Text = "End Sync At:"
		'
		'Label11
		'
		Me.Label11.BackColor = System.Drawing.SystemColors.Control
		Me.Label11.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label11.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label11.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label11.Location = New System.Drawing.Point(93, 361)
		Me.Label11.Name = "Label11"
		Me.Label11.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label11.Size = New System.Drawing.Size(87, 13)
		Me.Label11.TabIndex = 55
		Me.Label11.Text = "Start Sync At:"
		'
		'Label7
		'
		Me.Label7.BackColor = System.Drawing.SystemColors.Control
		Me.Label7.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label7.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label7.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label7.Location = New System.Drawing.Point(93, 23)
		Me.Label7.Name = "Label7"
		Me.Label7.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label7.Size = New System.Drawing.Size(368, 28)
		Me.Label7.TabIndex = 50
		Me.Label7.Text = "Select which database controls sync direction for each data group."
		'
		'Label8
		'
		Me.Label8.BackColor = System.Drawing.SystemColors.Control
		Me.Label8.Cursor = System.Windows.Forms.Cursors.Default
		Me.Label8.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Label8.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Label8.Location = New System.Drawing.Point(93, 430)
		Me.Label8.Name = "Label8"
		Me.Label8.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Label8.Size = New System.Drawing.Size(368, 28)
		Me.Label8.TabIndex = 51
		Me.Label8.Text = "Select start date to begin downloading Schedule and Dispatch Records"
		'
		'Frame4
		'
		Me.Frame4.BackColor = System.Drawing.SystemColors.Control
		Me.Frame4.Controls.Add(Me.optContactInfo1)
		Me.Frame4.Controls.Add(Me.optContactInfo0)
		Me.Frame4.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Frame4.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Frame4.Location = New System.Drawing.Point(93, 49)
		Me.Frame4.Name = "Frame4"
		Me.Frame4.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Frame4.Size = New System.Drawing.Size(368, 65)
		Me.Frame4.TabIndex = 45
		Me.Frame4.TabStop = False
		Me.Frame4.Text = "Contact Info"
		'
		'optContactInfo1
		'
		Me.optContactInfo1.BackColor = System.Drawing.SystemColors.Control
		Me.optContactInfo1.Cursor = System.Windows.Forms.Cursors.Default
		Me.optContactInfo1.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.optContactInfo1.ForeColor = System.Drawing.SystemColors.ControlText
		Me.optContactInfo1.Location = New System.Drawing.Point(250, 28)
		Me.optContactInfo1.Name = "optContactInfo1"
		Me.optContactInfo1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.optContactInfo1.Size = New System.Drawing.Size(76, 19)
		Me.optContactInfo1.TabIndex = 29
		Me.optContactInfo1.TabStop = True
		Me.optContactInfo1.Text = "Total FBO"
		'
		'optContactInfo0
		'
		Me.optContactInfo0.BackColor = System.Drawing.SystemColors.Control
		Me.optContactInfo0.Cursor = System.Windows.Forms.Cursors.Default
		Me.optContactInfo0.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.optContactInfo0.ForeColor = System.Drawing.SystemColors.ControlText
		Me.optContactInfo0.Location = New System.Drawing.Point(100, 28)
		Me.optContactInfo0.Name = "optContactInfo0"
		Me.optContactInfo0.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.optContactInfo0.Size = New System.Drawing.Size(101, 19)
		Me.optContactInfo0.TabIndex = 28
		Me.optContactInfo0.TabStop = True
		Me.optContactInfo0.Text = "ZensaLio"
		'
		'cmdClose2
		'
		Me.cmdClose2.BackColor = System.Drawing.SystemColors.Control
		Me.cmdClose2.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdClose2.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.cmdClose2.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmdClose2.Location = New System.Drawing.Point(537, 39)
		Me.cmdClose2.Name = "cmdClose2"
		Me.cmdClose2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdClose2.Size = New System.Drawing.Size(94, 29)
		Me.cmdClose2.TabIndex = 46
		Me.cmdClose2.Text = "Close"
		'
		'cmdSaveSycnDir
		'
		Me.cmdSaveSycnDir.BackColor = System.Drawing.SystemColors.Control
		Me.cmdSaveSycnDir.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdSaveSycnDir.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.cmdSaveSycnDir.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmdSaveSycnDir.Location = New System.Drawing.Point(540, 90)
		Me.cmdSaveSycnDir.Name = "cmdSaveSycnDir"
		Me.cmdSaveSycnDir.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdSaveSycnDir.Size = New System.Drawing.Size(92, 29)
		Me.cmdSaveSycnDir.TabIndex = 47
		Me.cmdSaveSycnDir.Text = "Save"
		'
		'Frame5
		'
		Me.Frame5.BackColor = System.Drawing.SystemColors.Control
		Me.Frame5.Controls.Add(Me.optLicenseRatings1)
		Me.Frame5.Controls.Add(Me.optLicenseRatings0)
		Me.Frame5.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Frame5.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Frame5.Location = New System.Drawing.Point(93, 125)
		Me.Frame5.Name = "Frame5"
		Me.Frame5.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Frame5.Size = New System.Drawing.Size(368, 66)
		Me.Frame5.TabIndex = 48
		Me.Frame5.TabStop = False
		Me.Frame5.Text = "Lilcense / Ratings"
		'
		'optLicenseRatings1
		'
		Me.optLicenseRatings1.BackColor = System.Drawing.SystemColors.Control
		Me.optLicenseRatings1.Cursor = System.Windows.Forms.Cursors.Default
		Me.optLicenseRatings1.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.optLicenseRatings1.ForeColor = System.Drawing.SystemColors.ControlText
		Me.optLicenseRatings1.Location = New System.Drawing.Point(250, 28)
		Me.optLicenseRatings1.Name = "optLicenseRatings1"
		Me.optLicenseRatings1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.optLicenseRatings1.Size = New System.Drawing.Size(101, 28)
		Me.optLicenseRatings1.TabIndex = 34
		Me.optLicenseRatings1.TabStop = True
		Me.optLicenseRatings1.Text = "Total FBO"
		'
		'optLicenseRatings0
		'
		Me.optLicenseRatings0.BackColor = System.Drawing.SystemColors.Control
		Me.optLicenseRatings0.Cursor = System.Windows.Forms.Cursors.Default
		Me.optLicenseRatings0.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.optLicenseRatings0.ForeColor = System.Drawing.SystemColors.ControlText
		Me.optLicenseRatings0.Location = New System.Drawing.Point(100, 28)
		Me.optLicenseRatings0.Name = "optLicenseRatings0"
		Me.optLicenseRatings0.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.optLicenseRatings0.Size = New System.Drawing.Size(120, 28)
		Me.optLicenseRatings0.TabIndex = 33
		Me.optLicenseRatings0.TabStop = True
		Me.optLicenseRatings0.Text = "ZensaLio"
		'
		'Frame6
		'
		Me.Frame6.BackColor = System.Drawing.SystemColors.Control
		Me.Frame6.Controls.Add(Me.optDates1)
		Me.Frame6.Controls.Add(Me.optDates0)
		Me.Frame6.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Frame6.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Frame6.Location = New System.Drawing.Point(93, 201)
		Me.Frame6.Name = "Frame6"
		Me.Frame6.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Frame6.Size = New System.Drawing.Size(368, 66)
		Me.Frame6.TabIndex = 49
		Me.Frame6.TabStop = False
		Me.Frame6.Text = "Medical / BFR Dates"
		'
		'optDates1
		'
		Me.optDates1.BackColor = System.Drawing.SystemColors.Control
		Me.optDates1.Cursor = System.Windows.Forms.Cursors.Default
		Me.optDates1.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.optDates1.ForeColor = System.Drawing.SystemColors.ControlText
		Me.optDates1.Location = New System.Drawing.Point(250, 28)
		Me.optDates1.Name = "optDates1"
		Me.optDates1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.optDates1.Size = New System.Drawing.Size(109, 28)
		Me.optDates1.TabIndex = 37
		Me.optDates1.TabStop = True
		Me.optDates1.Text = "Total FBO"
		'
		'optDates0
		'
		Me.optDates0.BackColor = System.Drawing.SystemColors.Control
		Me.optDates0.Cursor = System.Windows.Forms.Cursors.Default
		Me.optDates0.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.optDates0.ForeColor = System.Drawing.SystemColors.ControlText
		Me.optDates0.Location = New System.Drawing.Point(100, 28)
		Me.optDates0.Name = "optDates0"
		Me.optDates0.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.optDates0.Size = New System.Drawing.Size(109, 28)
		Me.optDates0.TabIndex = 36
		Me.optDates0.TabStop = True
		Me.optDates0.Text = "ZensaLio"
		'
		'txtScheduleDate
		'
		Me.txtScheduleDate.AcceptsReturn = True
		Me.txtScheduleDate.AutoSize = False
		Me.txtScheduleDate.BackColor = System.Drawing.SystemColors.Window
		Me.txtScheduleDate.Cursor = System.Windows.Forms.Cursors.IBeam
		Me.txtScheduleDate.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.txtScheduleDate.ForeColor = System.Drawing.SystemColors.WindowText
		Me.txtScheduleDate.Location = New System.Drawing.Point(93, 458)
		Me.txtScheduleDate.MaxLength = 0
		Me.txtScheduleDate.Name = "txtScheduleDate"
		Me.txtScheduleDate.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.txtScheduleDate.Size = New System.Drawing.Size(126, 28)
		Me.txtScheduleDate.TabIndex = 52
		Me.txtScheduleDate.Text = ""
		'
		'tabExecuteSQLScripts
		'
		Me.tabExecuteSQLScripts.Controls.Add(_cmdClose_1)
		Me.tabExecuteSQLScripts.Controls.Add(lblMessage3)
		Me.tabExecuteSQLScripts.Controls.Add(cmdExecuteSQLScript)
		Me.tabExecuteSQLScripts.Location = New System.Drawing.Point(4, 22)
		Me.tabExecuteSQLScripts.Name = "tabExecuteSQLScripts"
		Me.tabExecuteSQLScripts.Size = New System.Drawing.Size(665, 522)
		Me.tabExecuteSQLScripts.TabIndex = 1
		Me.tabExecuteSQLScripts.Text = "Execute SQL Scripts"
		'
		'_cmdClose_1
		'
		Me._cmdClose_1.BackColor = System.Drawing.SystemColors.Control
		Me._cmdClose_1.Cursor = System.Windows.Forms.Cursors.Default
		Me._cmdClose_1.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me._cmdClose_1.ForeColor = System.Drawing.SystemColors.ControlText
		Me._cmdClose_1.Location = New System.Drawing.Point(537, 39)
		Me._cmdClose_1.Name = "_cmdClose_1"
		Me._cmdClose_1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me._cmdClose_1.Size = New System.Drawing.Size(94, 29)
		Me._cmdClose_1.TabIndex = 26
		Me._cmdClose_1.Text = "Close"
		'
		'lblMessage3
		'
		Me.lblMessage3.BackColor = System.Drawing.SystemColors.Control
		Me.lblMessage3.Cursor = System.Windows.Forms.Cursors.Default
		Me.lblMessage3.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.lblMessage3.ForeColor = System.Drawing.SystemColors.ControlText
		Me.lblMessage3.Location = New System.Drawing.Point(167, 291)
		Me.lblMessage3.Name = "lblMessage3"
		Me.lblMessage3.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.lblMessage3.Size = New System.Drawing.Size(359, 20)
		Me.lblMessage3.TabIndex = 25
		Me.lblMessage3.TextAlign = System.Drawing.ContentAlignment.TopCenter
		'
		'cmdExecuteSQLScript
		'
		Me.cmdExecuteSQLScript.BackColor = System.Drawing.SystemColors.Control
		Me.cmdExecuteSQLScript.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdExecuteSQLScript.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.cmdExecuteSQLScript.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmdExecuteSQLScript.Location = New System.Drawing.Point(227, 236)
		Me.cmdExecuteSQLScript.Name = "cmdExecuteSQLScript"
		Me.cmdExecuteSQLScript.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdExecuteSQLScript.Size = New System.Drawing.Size(234, 28)
		Me.cmdExecuteSQLScript.TabIndex = 24
		Me.cmdExecuteSQLScript.Text = "Execute SQL Scripts"
		'
		'tabInitialSync
		'
		Me.tabInitialSync.Controls.Add(Me.cmdExecuteFullSync)
		Me.tabInitialSync.Controls.Add(Me.cmdClose4)
		Me.tabInitialSync.Controls.Add(Me.Frame3)
		Me.tabInitialSync.Location = New System.Drawing.Point(4, 22)
		Me.tabInitialSync.Name = "tabInitialSync"
		Me.tabInitialSync.Size = New System.Drawing.Size(665, 522)
		Me.tabInitialSync.TabIndex = 3
		Me.tabInitialSync.Text = "Initial Sync"
		'
		'cmdExecuteFullSync
		'
		Me.cmdExecuteFullSync.BackColor = System.Drawing.SystemColors.Control
		Me.cmdExecuteFullSync.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdExecuteFullSync.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.cmdExecuteFullSync.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmdExecuteFullSync.Location = New System.Drawing.Point(540, 90)
		Me.cmdExecuteFullSync.Name = "cmdExecuteFullSync"
		Me.cmdExecuteFullSync.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdExecuteFullSync.Size = New System.Drawing.Size(92, 29)
		Me.cmdExecuteFullSync.TabIndex = 40
		Me.cmdExecuteFullSync.Text = "Execute"
		'
		'cmdClose4
		'
		Me.cmdClose4.BackColor = System.Drawing.SystemColors.Control
		Me.cmdClose4.Cursor = System.Windows.Forms.Cursors.Default
		Me.cmdClose4.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.cmdClose4.ForeColor = System.Drawing.SystemColors.ControlText
		Me.cmdClose4.Location = New System.Drawing.Point(537, 39)
		Me.cmdClose4.Name = "cmdClose4"
		Me.cmdClose4.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.cmdClose4.Size = New System.Drawing.Size(94, 29)
		Me.cmdClose4.TabIndex = 41
		Me.cmdClose4.Text = "Close"
		'
		'Frame3
		'
		Me.Frame3.BackColor = System.Drawing.SystemColors.Control
		Me.Frame3.Controls.Add(Me.Label13)
		Me.Frame3.Controls.Add(Me.txtLocationID)
		Me.Frame3.Controls.Add(Me.chkSync2)
		Me.Frame3.Controls.Add(Me.chkSync1)
		Me.Frame3.Controls.Add(Me.chkSync0)
		Me.Frame3.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.Frame3.ForeColor = System.Drawing.SystemColors.ControlText
		Me.Frame3.Location = New System.Drawing.Point(187, 139)
		Me.Frame3.Name = "Frame3"
		Me.Frame3.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.Frame3.Size = New System.Drawing.Size(320, 205)
		Me.Frame3.TabIndex = 42
		Me.Frame3.TabStop = False
		Me.Frame3.Text = "Select which tables to sync..."
		'
		'Label13
		'
		Me.Label13.Location = New System.Drawing.Point(64, 168)
		Me.Label13.Name = "Label13"
		Me.Label13.Size = New System.Drawing.Size(173, 20)
		Me.Label13.TabIndex = 47
		Me.Label13.Text = "Location ID"
		'
		'txtLocationID
		'
		Me.txtLocationID.Location = New System.Drawing.Point(20, 168)
		Me.txtLocationID.Name = "txtLocationID"
		Me.txtLocationID.Size = New System.Drawing.Size(27, 20)
		Me.txtLocationID.TabIndex = 45
		Me.txtLocationID.Text = "0"
		'
		'chkSync2
		'
		Me.chkSync2.BackColor = System.Drawing.SystemColors.Control
		Me.chkSync2.Checked = True
		Me.chkSync2.CheckState = System.Windows.Forms.CheckState.Checked
		Me.chkSync2.Cursor = System.Windows.Forms.Cursors.Default
		Me.chkSync2.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.chkSync2.ForeColor = System.Drawing.SystemColors.ControlText
		Me.chkSync2.Location = New System.Drawing.Point(20, 112)
		Me.chkSync2.Name = "chkSync2"
		Me.chkSync2.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.chkSync2.Size = New System.Drawing.Size(167, 28)
		Me.chkSync2.TabIndex = 42
		Me.chkSync2.Text = "Pilot Aircraft Check Outs"
		'
		'chkSync1
		'
		Me.chkSync1.BackColor = System.Drawing.SystemColors.Control
		Me.chkSync1.Checked = True
		Me.chkSync1.CheckState = System.Windows.Forms.CheckState.Checked
		Me.chkSync1.Cursor = System.Windows.Forms.Cursors.Default
		Me.chkSync1.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.chkSync1.ForeColor = System.Drawing.SystemColors.ControlText
		Me.chkSync1.Location = New System.Drawing.Point(20, 72)
		Me.chkSync1.Name = "chkSync1"
		Me.chkSync1.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.chkSync1.Size = New System.Drawing.Size(142, 28)
		Me.chkSync1.TabIndex = 41
		Me.chkSync1.Text = "Aircraft"
		'
		'chkSync0
		'
		Me.chkSync0.BackColor = System.Drawing.SystemColors.Control
		Me.chkSync0.Checked = True
		Me.chkSync0.CheckState = System.Windows.Forms.CheckState.Checked
		Me.chkSync0.Cursor = System.Windows.Forms.Cursors.Default
		Me.chkSync0.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.chkSync0.ForeColor = System.Drawing.SystemColors.ControlText
		Me.chkSync0.Location = New System.Drawing.Point(20, 35)
		Me.chkSync0.Name = "chkSync0"
		Me.chkSync0.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.chkSync0.Size = New System.Drawing.Size(142, 28)
		Me.chkSync0.TabIndex = 40
		Me.chkSync0.Text = "Customers / Pilots"
		'
		'TabMaint
		'
		Me.TabMaint.Controls.Add(Me.chkClearScheduleTable)
		Me.TabMaint.Controls.Add(Me.lblStatus)
		Me.TabMaint.Controls.Add(Me.cmdExecuteClearTables)
		Me.TabMaint.Controls.Add(Me.Label10)
		Me.TabMaint.Controls.Add(Me.chkClearDispatchTable)
		Me.TabMaint.Controls.Add(Me.chkClearAircraftTable)
		Me.TabMaint.Controls.Add(Me.chkClearPilotACTable)
		Me.TabMaint.Controls.Add(Me.chkClearPilotTable)
		Me.TabMaint.Location = New System.Drawing.Point(4, 22)
		Me.TabMaint.Name = "TabMaint"
		Me.TabMaint.Size = New System.Drawing.Size(665, 522)
		Me.TabMaint.TabIndex = 5
		Me.TabMaint.Text = "Maintenance"
		'
		'chkClearScheduleTable
		'
		Me.chkClearScheduleTable.Location = New System.Drawing.Point(240, 284)
		Me.chkClearScheduleTable.Name = "chkClearScheduleTable"
		Me.chkClearScheduleTable.Size = New System.Drawing.Size(160, 21)
		Me.chkClearScheduleTable.TabIndex = 7
		Me.chkClearScheduleTable.Text = "Schedule"
		'
		'lblStatus
		'
		Me.lblStatus.Location = New System.Drawing.Point(240, 388)
		Me.lblStatus.Name = "lblStatus"
		Me.lblStatus.Size = New System.Drawing.Size(253, 20)
		Me.lblStatus.TabIndex = 6
		'
		'cmdExecuteClearTables
		'
		Me.cmdExecuteClearTables.Location = New System.Drawing.Point(240, 340)
		Me.cmdExecuteClearTables.Name = "cmdExecuteClearTables"
		Me.cmdExecuteClearTables.Size = New System.Drawing.Size(173, 27)
		Me.cmdExecuteClearTables.TabIndex = 5
		Me.cmdExecuteClearTables.Text = "Execute"
		'
		'Label10
		'
		Me.Label10.Location = New System.Drawing.Point(240, 104)
		Me.Label10.Name = "Label10"
		Me.Label10.Size = New System.Drawing.Size(193, 20)
		Me.Label10.TabIndex = 4
		Me.Label10.Text = "Clear the following Sync Tables"
		'
		'chkClearDispatchTable
		'
		Me.chkClearDispatchTable.Location = New System.Drawing.Point(240, 250)
		Me.chkClearDispatchTable.Name = "chkClearDispatchTable"
		Me.chkClearDispatchTable.Size = New System.Drawing.Size(160, 20)
		Me.chkClearDispatchTable.TabIndex = 3
		Me.chkClearDispatchTable.Text = "Dispatch"
		'
		'chkClearAircraftTable
		'
		Me.chkClearAircraftTable.Location = New System.Drawing.Point(240, 215)
		Me.chkClearAircraftTable.Name = "chkClearAircraftTable"
		Me.chkClearAircraftTable.Size = New System.Drawing.Size(160, 21)
		Me.chkClearAircraftTable.TabIndex = 2
		Me.chkClearAircraftTable.Text = "Aircraft"
		'
		'chkClearPilotACTable
		'
		Me.chkClearPilotACTable.Location = New System.Drawing.Point(240, 180)
		Me.chkClearPilotACTable.Name = "chkClearPilotACTable"
		Me.chkClearPilotACTable.Size = New System.Drawing.Size(160, 21)
		Me.chkClearPilotACTable.TabIndex = 1
		Me.chkClearPilotACTable.Text = "Pilot Aircraft Checkout"
		'
		'chkClearPilotTable
		'
		Me.chkClearPilotTable.Location = New System.Drawing.Point(240, 146)
		Me.chkClearPilotTable.Name = "chkClearPilotTable"
		Me.chkClearPilotTable.Size = New System.Drawing.Size(160, 20)
		Me.chkClearPilotTable.TabIndex = 0
		Me.chkClearPilotTable.Text = "Pilot"
		'
		'chkDefault6
		'
		Me.chkDefault6.BackColor = System.Drawing.SystemColors.Control
		Me.chkDefault6.Cursor = System.Windows.Forms.Cursors.Default
		Me.chkDefault6.Font = New System.Drawing.Font("Arial", 8!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
		Me.chkDefault6.ForeColor = System.Drawing.SystemColors.ControlText
		Me.chkDefault6.Location = New System.Drawing.Point(64, 152)
		Me.chkDefault6.Name = "chkDefault6"
		Me.chkDefault6.RightToLeft = System.Windows.Forms.RightToLeft.No
		Me.chkDefault6.Size = New System.Drawing.Size(352, 28)
		Me.chkDefault6.TabIndex = 77
		Me.chkDefault6.Text = "Sync Aircraft Maintenance Times (not recommended)"
		'
		'frmSetup
		'
		Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
		Me.ClientSize = New System.Drawing.Size(673, 550)
		Me.Controls.Add(tabSetup)
		Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
		Me.Name = "frmSetup"
		Me.Text = "frmSetup"
		Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
		Me.tabSetup.ResumeLayout(False)
		Me.tabConnections.ResumeLayout(False)
		Me.Frame1.ResumeLayout(False)
		Me.Frame2.ResumeLayout(False)
		Me.tabDefaults.ResumeLayout(False)
		CType(Me.txtDispatchDays, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.txtScheduleDays, System.ComponentModel.ISupportInitialize).EndInit()
		CType(Me.txtSyncInterval, System.ComponentModel.ISupportInitialize).EndInit()
		Me.tabSyncSetup.ResumeLayout(False)
		Me.GroupBox1.ResumeLayout(False)
		Me.Frame4.ResumeLayout(False)
		Me.Frame5.ResumeLayout(False)
		Me.Frame6.ResumeLayout(False)
		Me.tabExecuteSQLScripts.ResumeLayout(False)
		Me.tabInitialSync.ResumeLayout(False)
		Me.Frame3.ResumeLayout(False)
		Me.TabMaint.ResumeLayout(False)
		Me.ResumeLayout(False)

	End Sub
	Friend WithEvents tabSetup As System.Windows.Forms.TabControl
	Friend WithEvents tabConnections As System.Windows.Forms.TabPage
	Friend WithEvents tabExecuteSQLScripts As System.Windows.Forms.TabPage
	Friend WithEvents tabSyncSetup As System.Windows.Forms.TabPage
	Friend WithEvents tabInitialSync As System.Windows.Forms.TabPage
	Friend WithEvents tabDefaults As System.Windows.Forms.TabPage
    Public WithEvents _cmdClose_0 As System.Windows.Forms.Button
    Public WithEvents Frame1 As System.Windows.Forms.GroupBox
    Public WithEvents txtSignOn As System.Windows.Forms.TextBox
    Public WithEvents txtPassword As System.Windows.Forms.TextBox
    Public WithEvents cmdSPConnect As System.Windows.Forms.Button
    Public WithEvents lblMessage1 As System.Windows.Forms.Label
    Public WithEvents Label1 As System.Windows.Forms.Label
    Public WithEvents Frame2 As System.Windows.Forms.GroupBox
    Public WithEvents cmbDatabases As System.Windows.Forms.ComboBox
    Public WithEvents cmdSaveSignOn As System.Windows.Forms.Button
    Public WithEvents txtMachineName As System.Windows.Forms.TextBox
    Public WithEvents txtELDELIXSignOn As System.Windows.Forms.TextBox
    Public WithEvents txtELDELIXPassword As System.Windows.Forms.TextBox
    Public WithEvents cmdELDELIXConnect As System.Windows.Forms.Button
    Public WithEvents Label6 As System.Windows.Forms.Label
    Public WithEvents Label5 As System.Windows.Forms.Label
    Public WithEvents Label4 As System.Windows.Forms.Label
    Public WithEvents lblMessage2 As System.Windows.Forms.Label
    Public WithEvents cmdExecuteSQLScript As System.Windows.Forms.Button
    Public WithEvents lblMessage3 As System.Windows.Forms.Label
    Public WithEvents _cmdClose_1 As System.Windows.Forms.Button
    Public WithEvents Label7 As System.Windows.Forms.Label
    Public WithEvents Label8 As System.Windows.Forms.Label
    Public WithEvents Frame4 As System.Windows.Forms.GroupBox
    Public WithEvents cmdSaveSycnDir As System.Windows.Forms.Button
    Public WithEvents Frame5 As System.Windows.Forms.GroupBox
    Public WithEvents Frame6 As System.Windows.Forms.GroupBox
    Public WithEvents txtScheduleDate As System.Windows.Forms.TextBox
    Public WithEvents optContactInfo1 As System.Windows.Forms.RadioButton
    Public WithEvents optContactInfo0 As System.Windows.Forms.RadioButton
    Public WithEvents optLicenseRatings1 As System.Windows.Forms.RadioButton
    Public WithEvents optLicenseRatings0 As System.Windows.Forms.RadioButton
    Public WithEvents optDates1 As System.Windows.Forms.RadioButton
    Public WithEvents optDates0 As System.Windows.Forms.RadioButton
    Public WithEvents cmdExecuteFullSync As System.Windows.Forms.Button
    Public WithEvents Frame3 As System.Windows.Forms.GroupBox
    Public WithEvents chkSync2 As System.Windows.Forms.CheckBox
    Public WithEvents chkSync1 As System.Windows.Forms.CheckBox
    Public WithEvents chkSync0 As System.Windows.Forms.CheckBox
    Public WithEvents _Label9_0 As System.Windows.Forms.Label
    Public WithEvents _Label9_1 As System.Windows.Forms.Label
    Public WithEvents chkDefault0 As System.Windows.Forms.CheckBox
    Public WithEvents chkDefault1 As System.Windows.Forms.CheckBox
    Public WithEvents chkDefault2 As System.Windows.Forms.CheckBox
    Public WithEvents chkDefault3 As System.Windows.Forms.CheckBox
    Public WithEvents chkDefault4 As System.Windows.Forms.CheckBox
    Public WithEvents chkDefault5 As System.Windows.Forms.CheckBox
    Public WithEvents cmdSaveDefaults As System.Windows.Forms.Button
    Public WithEvents cmdCloseDefault3 As System.Windows.Forms.Button
    Public WithEvents cmdClose2 As System.Windows.Forms.Button
    Public WithEvents cmdClose4 As System.Windows.Forms.Button
	Friend WithEvents Label2 As System.Windows.Forms.Label
	Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txtSyncInterval As System.Windows.Forms.NumericUpDown
    Public WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents txtScheduleDays As System.Windows.Forms.NumericUpDown
    Friend WithEvents txtDispatchDays As System.Windows.Forms.NumericUpDown
	Friend WithEvents TabMaint As System.Windows.Forms.TabPage
	Friend WithEvents Label10 As System.Windows.Forms.Label
	Friend WithEvents cmdExecuteClearTables As System.Windows.Forms.Button
	Friend WithEvents chkClearPilotTable As System.Windows.Forms.CheckBox
	Friend WithEvents chkClearPilotACTable As System.Windows.Forms.CheckBox
	Friend WithEvents chkClearAircraftTable As System.Windows.Forms.CheckBox
	Friend WithEvents chkClearDispatchTable As System.Windows.Forms.CheckBox
	Friend WithEvents lblStatus As System.Windows.Forms.Label
    Public WithEvents Label11 As System.Windows.Forms.Label
    Public WithEvents Label12 As System.Windows.Forms.Label
	Friend WithEvents cmbSyncStartTime As System.Windows.Forms.ComboBox
	Friend WithEvents cmbSyncEndTime As System.Windows.Forms.ComboBox
    Public WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Public WithEvents optSchedule1 As System.Windows.Forms.RadioButton
    Public WithEvents optSchedule0 As System.Windows.Forms.RadioButton
    Friend WithEvents chkClearScheduleTable As System.Windows.Forms.CheckBox
    Friend WithEvents txtLocationID As System.Windows.Forms.TextBox
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Public WithEvents chkDefault6 As System.Windows.Forms.CheckBox
#End Region
End Class
