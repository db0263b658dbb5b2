Option Strict Off
Option Explicit On

Partial Class frmSettings
#Region "Windows Form Designer generated code "
	'Form overrides dispose to clean up the component list.
	Protected Overrides Sub Dispose(ByVal disposing As Boolean)
		If disposing Then
			If Not (components Is Nothing) Then
				components.Dispose()
			End If
		End If
		MyBase.Dispose(disposing)
	End Sub

	'Required by the Windows Form Designer
	Private components As System.ComponentModel.IContainer

	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmSettings))
		Me.TabControl1 = New System.Windows.Forms.TabControl
		Me.tabPageGeneral = New System.Windows.Forms.TabPage
		Me.gbWebaddress = New System.Windows.Forms.GroupBox
		Me.lblWebAddressHelp = New System.Windows.Forms.Label
		Me.txtWebAddress = New System.Windows.Forms.TextBox
		Me.lblWebAddressLabel = New System.Windows.Forms.Label
		Me.lblWebAddressHeader = New System.Windows.Forms.Label
		Me.gbPolling = New System.Windows.Forms.GroupBox
		Me.lblPollingSeconds = New System.Windows.Forms.Label
		Me.txtPollingInterval = New System.Windows.Forms.TextBox
		Me.lblPollingInterval = New System.Windows.Forms.Label
		Me.lblPollingHeader = New System.Windows.Forms.Label
		Me.tabPageDatabase = New System.Windows.Forms.TabPage
		Me.gbSQLDatabase = New System.Windows.Forms.GroupBox
		Me.txtSQLPassword = New System.Windows.Forms.TextBox
		Me.lblSQLPassword = New System.Windows.Forms.Label
		Me.txtSQLLogin = New System.Windows.Forms.TextBox
		Me.lblSQLLogin = New System.Windows.Forms.Label
		Me.cmbSQLAuthenication = New System.Windows.Forms.ComboBox
		Me.lblSQLAuthenication = New System.Windows.Forms.Label
		Me.txtSQLDatabaseName = New System.Windows.Forms.TextBox
		Me.lblSQLDatabaseName = New System.Windows.Forms.Label
		Me.txtSQLServerName = New System.Windows.Forms.TextBox
		Me.lblSQLServerName = New System.Windows.Forms.Label
		Me.btnTestConnection = New System.Windows.Forms.Button
		Me.cmbDatabaseType = New System.Windows.Forms.ComboBox
		Me.lblDatabaseType = New System.Windows.Forms.Label
		Me.gbAccessDatabase = New System.Windows.Forms.GroupBox
		Me.Label1 = New System.Windows.Forms.Label
		Me.btnAccessTestConnection = New System.Windows.Forms.Button
		Me.btnAccessPathBrowse = New System.Windows.Forms.Button
		Me.txtAccessDatabasePath = New System.Windows.Forms.TextBox
		Me.lblAccessDatabasePath = New System.Windows.Forms.Label
		Me.btnOK = New System.Windows.Forms.Button
		Me.btnCancel = New System.Windows.Forms.Button
		Me.TabControl1.SuspendLayout()
		Me.tabPageGeneral.SuspendLayout()
		Me.gbWebaddress.SuspendLayout()
		Me.gbPolling.SuspendLayout()
		Me.tabPageDatabase.SuspendLayout()
		Me.gbSQLDatabase.SuspendLayout()
		Me.gbAccessDatabase.SuspendLayout()
		Me.SuspendLayout()
		'
		'TabControl1
		'
		Me.TabControl1.Controls.Add(Me.tabPageGeneral)
		Me.TabControl1.Controls.Add(Me.tabPageDatabase)
		Me.TabControl1.Location = New System.Drawing.Point(9, 8)
		Me.TabControl1.Name = "TabControl1"
		Me.TabControl1.SelectedIndex = 0
		Me.TabControl1.Size = New System.Drawing.Size(408, 312)
		Me.TabControl1.TabIndex = 0
		'
		'tabPageGeneral
		'
		Me.tabPageGeneral.BackColor = System.Drawing.Color.White
		Me.tabPageGeneral.Controls.Add(Me.gbWebaddress)
		Me.tabPageGeneral.Controls.Add(Me.gbPolling)
		Me.tabPageGeneral.Location = New System.Drawing.Point(4, 22)
		Me.tabPageGeneral.Name = "tabPageGeneral"
		Me.tabPageGeneral.Size = New System.Drawing.Size(400, 286)
		Me.tabPageGeneral.TabIndex = 0
		Me.tabPageGeneral.Text = "General"
		'
		'gbWebaddress
		'
		Me.gbWebaddress.Controls.Add(Me.lblWebAddressHelp)
		Me.gbWebaddress.Controls.Add(Me.txtWebAddress)
		Me.gbWebaddress.Controls.Add(Me.lblWebAddressLabel)
		Me.gbWebaddress.Controls.Add(Me.lblWebAddressHeader)
		Me.gbWebaddress.Location = New System.Drawing.Point(8, 104)
		Me.gbWebaddress.Name = "gbWebaddress"
		Me.gbWebaddress.Size = New System.Drawing.Size(384, 88)
		Me.gbWebaddress.TabIndex = 1
		Me.gbWebaddress.TabStop = False
		Me.gbWebaddress.Text = "Web address"
		'
		'lblWebAddressHelp
		'
		Me.lblWebAddressHelp.Location = New System.Drawing.Point(64, 64)
		Me.lblWebAddressHelp.Name = "lblWebAddressHelp"
		Me.lblWebAddressHelp.Size = New System.Drawing.Size(184, 16)
		Me.lblWebAddressHelp.TabIndex = 3
		Me.lblWebAddressHelp.Text = "(e.g. http://webserver/syriren)"
		'
		'txtWebAddress
		'
		Me.txtWebAddress.Location = New System.Drawing.Point(64, 40)
		Me.txtWebAddress.Name = "txtWebAddress"
		Me.txtWebAddress.Size = New System.Drawing.Size(248, 20)
		Me.txtWebAddress.TabIndex = 2
		Me.txtWebAddress.Text = ""
		'
		'lblWebAddressLabel
		'
		Me.lblWebAddressLabel.Location = New System.Drawing.Point(16, 42)
		Me.lblWebAddressLabel.Name = "lblWebAddressLabel"
		Me.lblWebAddressLabel.Size = New System.Drawing.Size(56, 16)
		Me.lblWebAddressLabel.TabIndex = 1
		Me.lblWebAddressLabel.Text = "&Address:"
		'
		'lblWebAddressHeader
		'
		Me.lblWebAddressHeader.Location = New System.Drawing.Point(16, 24)
		Me.lblWebAddressHeader.Name = "lblWebAddressHeader"
		Me.lblWebAddressHeader.Size = New System.Drawing.Size(352, 16)
		Me.lblWebAddressHeader.TabIndex = 0
		Me.lblWebAddressHeader.Text = "Web address of syriren installation"
		'
		'gbPolling
		'
		Me.gbPolling.Controls.Add(Me.lblPollingSeconds)
		Me.gbPolling.Controls.Add(Me.txtPollingInterval)
		Me.gbPolling.Controls.Add(Me.lblPollingInterval)
		Me.gbPolling.Controls.Add(Me.lblPollingHeader)
		Me.gbPolling.Location = New System.Drawing.Point(8, 8)
		Me.gbPolling.Name = "gbPolling"
		Me.gbPolling.Size = New System.Drawing.Size(384, 88)
		Me.gbPolling.TabIndex = 0
		Me.gbPolling.TabStop = False
		Me.gbPolling.Text = "Polling"
		'
		'lblPollingSeconds
		'
		Me.lblPollingSeconds.Location = New System.Drawing.Point(144, 62)
		Me.lblPollingSeconds.Name = "lblPollingSeconds"
		Me.lblPollingSeconds.Size = New System.Drawing.Size(48, 16)
		Me.lblPollingSeconds.TabIndex = 3
		Me.lblPollingSeconds.Text = "seconds"
		'
		'txtPollingInterval
		'
		Me.txtPollingInterval.Location = New System.Drawing.Point(64, 56)
		Me.txtPollingInterval.Name = "txtPollingInterval"
		Me.txtPollingInterval.Size = New System.Drawing.Size(80, 20)
		Me.txtPollingInterval.TabIndex = 2
		Me.txtPollingInterval.Text = ""
		Me.txtPollingInterval.TextAlign = System.Windows.Forms.HorizontalAlignment.Right
		'
		'lblPollingInterval
		'
		Me.lblPollingInterval.Location = New System.Drawing.Point(16, 56)
		Me.lblPollingInterval.Name = "lblPollingInterval"
		Me.lblPollingInterval.Size = New System.Drawing.Size(48, 16)
		Me.lblPollingInterval.TabIndex = 1
		Me.lblPollingInterval.Text = "&Interval:"
		'
		'lblPollingHeader
		'
		Me.lblPollingHeader.Location = New System.Drawing.Point(16, 24)
		Me.lblPollingHeader.Name = "lblPollingHeader"
		Me.lblPollingHeader.Size = New System.Drawing.Size(352, 32)
		Me.lblPollingHeader.TabIndex = 0
		Me.lblPollingHeader.Text = "The application will poll the database for new requests based on this interval se" & _
		"tting"
		'
		'tabPageDatabase
		'
		Me.tabPageDatabase.BackColor = System.Drawing.Color.White
		Me.tabPageDatabase.Controls.Add(Me.gbSQLDatabase)
		Me.tabPageDatabase.Controls.Add(Me.cmbDatabaseType)
		Me.tabPageDatabase.Controls.Add(Me.lblDatabaseType)
		Me.tabPageDatabase.Controls.Add(Me.gbAccessDatabase)
		Me.tabPageDatabase.Location = New System.Drawing.Point(4, 22)
		Me.tabPageDatabase.Name = "tabPageDatabase"
		Me.tabPageDatabase.Size = New System.Drawing.Size(400, 286)
		Me.tabPageDatabase.TabIndex = 1
		Me.tabPageDatabase.Text = "Database"
		'
		'gbSQLDatabase
		'
		Me.gbSQLDatabase.Controls.Add(Me.txtSQLPassword)
		Me.gbSQLDatabase.Controls.Add(Me.lblSQLPassword)
		Me.gbSQLDatabase.Controls.Add(Me.txtSQLLogin)
		Me.gbSQLDatabase.Controls.Add(Me.lblSQLLogin)
		Me.gbSQLDatabase.Controls.Add(Me.cmbSQLAuthenication)
		Me.gbSQLDatabase.Controls.Add(Me.lblSQLAuthenication)
		Me.gbSQLDatabase.Controls.Add(Me.txtSQLDatabaseName)
		Me.gbSQLDatabase.Controls.Add(Me.lblSQLDatabaseName)
		Me.gbSQLDatabase.Controls.Add(Me.txtSQLServerName)
		Me.gbSQLDatabase.Controls.Add(Me.lblSQLServerName)
		Me.gbSQLDatabase.Controls.Add(Me.btnTestConnection)
		Me.gbSQLDatabase.Location = New System.Drawing.Point(12, 48)
		Me.gbSQLDatabase.Name = "gbSQLDatabase"
		Me.gbSQLDatabase.Size = New System.Drawing.Size(376, 224)
		Me.gbSQLDatabase.TabIndex = 3
		Me.gbSQLDatabase.TabStop = False
		Me.gbSQLDatabase.Text = "SQL Database"
		'
		'txtSQLPassword
		'
		Me.txtSQLPassword.Location = New System.Drawing.Point(128, 152)
		Me.txtSQLPassword.Name = "txtSQLPassword"
		Me.txtSQLPassword.PasswordChar = Microsoft.VisualBasic.ChrW(42)
		Me.txtSQLPassword.Size = New System.Drawing.Size(224, 20)
		Me.txtSQLPassword.TabIndex = 9
		Me.txtSQLPassword.Text = ""
		'
		'lblSQLPassword
		'
		Me.lblSQLPassword.Location = New System.Drawing.Point(32, 152)
		Me.lblSQLPassword.Name = "lblSQLPassword"
		Me.lblSQLPassword.Size = New System.Drawing.Size(64, 16)
		Me.lblSQLPassword.TabIndex = 8
		Me.lblSQLPassword.Text = "&Password:"
		'
		'txtSQLLogin
		'
		Me.txtSQLLogin.Location = New System.Drawing.Point(128, 120)
		Me.txtSQLLogin.Name = "txtSQLLogin"
		Me.txtSQLLogin.Size = New System.Drawing.Size(224, 20)
		Me.txtSQLLogin.TabIndex = 7
		Me.txtSQLLogin.Text = ""
		'
		'lblSQLLogin
		'
		Me.lblSQLLogin.Location = New System.Drawing.Point(32, 120)
		Me.lblSQLLogin.Name = "lblSQLLogin"
		Me.lblSQLLogin.Size = New System.Drawing.Size(72, 16)
		Me.lblSQLLogin.TabIndex = 6
		Me.lblSQLLogin.Text = "&Login:"
		'
		'cmbSQLAuthenication
		'
		Me.cmbSQLAuthenication.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.cmbSQLAuthenication.Location = New System.Drawing.Point(112, 88)
		Me.cmbSQLAuthenication.Name = "cmbSQLAuthenication"
		Me.cmbSQLAuthenication.Size = New System.Drawing.Size(240, 21)
		Me.cmbSQLAuthenication.TabIndex = 5
		'
		'lblSQLAuthenication
		'
		Me.lblSQLAuthenication.Location = New System.Drawing.Point(16, 88)
		Me.lblSQLAuthenication.Name = "lblSQLAuthenication"
		Me.lblSQLAuthenication.Size = New System.Drawing.Size(88, 16)
		Me.lblSQLAuthenication.TabIndex = 4
		Me.lblSQLAuthenication.Text = "&Authenication:"
		'
		'txtSQLDatabaseName
		'
		Me.txtSQLDatabaseName.Location = New System.Drawing.Point(112, 56)
		Me.txtSQLDatabaseName.Name = "txtSQLDatabaseName"
		Me.txtSQLDatabaseName.Size = New System.Drawing.Size(240, 20)
		Me.txtSQLDatabaseName.TabIndex = 3
		Me.txtSQLDatabaseName.Text = ""
		'
		'lblSQLDatabaseName
		'
		Me.lblSQLDatabaseName.Location = New System.Drawing.Point(16, 56)
		Me.lblSQLDatabaseName.Name = "lblSQLDatabaseName"
		Me.lblSQLDatabaseName.Size = New System.Drawing.Size(88, 16)
		Me.lblSQLDatabaseName.TabIndex = 2
		Me.lblSQLDatabaseName.Text = "&Database name:"
		'
		'txtSQLServerName
		'
		Me.txtSQLServerName.Location = New System.Drawing.Point(112, 24)
		Me.txtSQLServerName.Name = "txtSQLServerName"
		Me.txtSQLServerName.Size = New System.Drawing.Size(240, 20)
		Me.txtSQLServerName.TabIndex = 1
		Me.txtSQLServerName.Text = ""
		'
		'lblSQLServerName
		'
		Me.lblSQLServerName.Location = New System.Drawing.Point(16, 24)
		Me.lblSQLServerName.Name = "lblSQLServerName"
		Me.lblSQLServerName.Size = New System.Drawing.Size(88, 16)
		Me.lblSQLServerName.TabIndex = 0
		Me.lblSQLServerName.Text = "&Server name:"
		'
		'btnTestConnection
		'
		Me.btnTestConnection.BackColor = System.Drawing.SystemColors.Control
		Me.btnTestConnection.Location = New System.Drawing.Point(16, 184)
		Me.btnTestConnection.Name = "btnTestConnection"
		Me.btnTestConnection.Size = New System.Drawing.Size(104, 23)
		Me.btnTestConnection.TabIndex = 10
		Me.btnTestConnection.Text = "&Test connection"
		'
		'cmbDatabaseType
		'
		Me.cmbDatabaseType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
		Me.cmbDatabaseType.Location = New System.Drawing.Point(96, 16)
		Me.cmbDatabaseType.Name = "cmbDatabaseType"
		Me.cmbDatabaseType.Size = New System.Drawing.Size(144, 21)
		Me.cmbDatabaseType.TabIndex = 1
		'
		'lblDatabaseType
		'
		Me.lblDatabaseType.Location = New System.Drawing.Point(12, 16)
		Me.lblDatabaseType.Name = "lblDatabaseType"
		Me.lblDatabaseType.Size = New System.Drawing.Size(88, 16)
		Me.lblDatabaseType.TabIndex = 0
		Me.lblDatabaseType.Text = "Database &type:"
		'
		'gbAccessDatabase
		'
		Me.gbAccessDatabase.Controls.Add(Me.Label1)
		Me.gbAccessDatabase.Controls.Add(Me.btnAccessTestConnection)
		Me.gbAccessDatabase.Controls.Add(Me.btnAccessPathBrowse)
		Me.gbAccessDatabase.Controls.Add(Me.txtAccessDatabasePath)
		Me.gbAccessDatabase.Controls.Add(Me.lblAccessDatabasePath)
		Me.gbAccessDatabase.Location = New System.Drawing.Point(12, 48)
		Me.gbAccessDatabase.Name = "gbAccessDatabase"
		Me.gbAccessDatabase.Size = New System.Drawing.Size(376, 120)
		Me.gbAccessDatabase.TabIndex = 2
		Me.gbAccessDatabase.TabStop = False
		Me.gbAccessDatabase.Text = "Access Database"
		'
		'Label1
		'
		Me.Label1.Location = New System.Drawing.Point(16, 64)
		Me.Label1.Name = "Label1"
		Me.Label1.Size = New System.Drawing.Size(196, 16)
		Me.Label1.TabIndex = 4
		Me.Label1.Text = "(e.g. \\server\share)"
		'
		'btnAccessTestConnection
		'
		Me.btnAccessTestConnection.BackColor = System.Drawing.SystemColors.Control
		Me.btnAccessTestConnection.Location = New System.Drawing.Point(16, 88)
		Me.btnAccessTestConnection.Name = "btnAccessTestConnection"
		Me.btnAccessTestConnection.Size = New System.Drawing.Size(104, 23)
		Me.btnAccessTestConnection.TabIndex = 3
		Me.btnAccessTestConnection.Text = "&Test connection"
		'
		'btnAccessPathBrowse
		'
		Me.btnAccessPathBrowse.BackColor = System.Drawing.SystemColors.Control
		Me.btnAccessPathBrowse.Location = New System.Drawing.Point(288, 39)
		Me.btnAccessPathBrowse.Name = "btnAccessPathBrowse"
		Me.btnAccessPathBrowse.TabIndex = 1
		Me.btnAccessPathBrowse.Text = "Browse"
		'
		'txtAccessDatabasePath
		'
		Me.txtAccessDatabasePath.Location = New System.Drawing.Point(16, 40)
		Me.txtAccessDatabasePath.Name = "txtAccessDatabasePath"
		Me.txtAccessDatabasePath.Size = New System.Drawing.Size(264, 20)
		Me.txtAccessDatabasePath.TabIndex = 2
		Me.txtAccessDatabasePath.Text = ""
		'
		'lblAccessDatabasePath
		'
		Me.lblAccessDatabasePath.Location = New System.Drawing.Point(16, 24)
		Me.lblAccessDatabasePath.Name = "lblAccessDatabasePath"
		Me.lblAccessDatabasePath.Size = New System.Drawing.Size(88, 16)
		Me.lblAccessDatabasePath.TabIndex = 0
		Me.lblAccessDatabasePath.Text = "&Database path:"
		'
		'btnOK
		'
		Me.btnOK.BackColor = System.Drawing.SystemColors.Control
		Me.btnOK.Location = New System.Drawing.Point(256, 328)
		Me.btnOK.Name = "btnOK"
		Me.btnOK.TabIndex = 0
		Me.btnOK.Text = "OK"
		'
		'btnCancel
		'
		Me.btnCancel.BackColor = System.Drawing.SystemColors.Control
		Me.btnCancel.Location = New System.Drawing.Point(342, 328)
		Me.btnCancel.Name = "btnCancel"
		Me.btnCancel.TabIndex = 1
		Me.btnCancel.Text = "Cancel"
		'
		'frmSettings
		'
		Me.AcceptButton = Me.btnOK
		Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
		Me.BackColor = System.Drawing.SystemColors.Control
		Me.ClientSize = New System.Drawing.Size(426, 360)
		Me.Controls.Add(Me.btnCancel)
		Me.Controls.Add(Me.btnOK)
		Me.Controls.Add(Me.TabControl1)
		Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
		Me.MaximizeBox = False
		Me.MinimizeBox = False
		Me.Name = "frmSettings"
		Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
		Me.Text = "syriren Alerter - Configuration"
		Me.TabControl1.ResumeLayout(False)
		Me.tabPageGeneral.ResumeLayout(False)
		Me.gbWebaddress.ResumeLayout(False)
		Me.gbPolling.ResumeLayout(False)
		Me.tabPageDatabase.ResumeLayout(False)
		Me.gbSQLDatabase.ResumeLayout(False)
		Me.gbAccessDatabase.ResumeLayout(False)
		Me.ResumeLayout(False)

	End Sub
	Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents gbPolling As System.Windows.Forms.GroupBox
	Friend WithEvents lblPollingHeader As System.Windows.Forms.Label
	Friend WithEvents lblPollingInterval As System.Windows.Forms.Label
	Friend WithEvents txtPollingInterval As System.Windows.Forms.TextBox
	Friend WithEvents lblPollingSeconds As System.Windows.Forms.Label
	Friend WithEvents gbWebaddress As System.Windows.Forms.GroupBox
	Friend WithEvents txtWebAddress As System.Windows.Forms.TextBox
	Friend WithEvents lblWebAddressLabel As System.Windows.Forms.Label
	Friend WithEvents lblWebAddressHeader As System.Windows.Forms.Label
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents txtSQLPassword As System.Windows.Forms.TextBox
	Friend WithEvents lblSQLPassword As System.Windows.Forms.Label
    Friend WithEvents txtSQLLogin As System.Windows.Forms.TextBox
    Friend WithEvents lblSQLLogin As System.Windows.Forms.Label
    Friend WithEvents cmbSQLAuthenication As System.Windows.Forms.ComboBox
    Friend WithEvents lblSQLAuthenication As System.Windows.Forms.Label
    Friend WithEvents txtSQLDatabaseName As System.Windows.Forms.TextBox
    Friend WithEvents lblSQLDatabaseName As System.Windows.Forms.Label
    Friend WithEvents txtSQLServerName As System.Windows.Forms.TextBox
    Friend WithEvents lblSQLServerName As System.Windows.Forms.Label
    Friend WithEvents cmbDatabaseType As System.Windows.Forms.ComboBox
    Friend WithEvents lblDatabaseType As System.Windows.Forms.Label
    Friend WithEvents gbAccessDatabase As System.Windows.Forms.GroupBox
    Friend WithEvents txtAccessDatabasePath As System.Windows.Forms.TextBox
    Friend WithEvents lblAccessDatabasePath As System.Windows.Forms.Label
    Friend WithEvents gbSQLDatabase As System.Windows.Forms.GroupBox
    Friend WithEvents lblWebAddressHelp As System.Windows.Forms.Label
    Friend WithEvents tabPageDatabase As System.Windows.Forms.TabPage
    Friend WithEvents tabPageGeneral As System.Windows.Forms.TabPage
    Friend WithEvents btnTestConnection As System.Windows.Forms.Button
    Friend WithEvents btnAccessPathBrowse As System.Windows.Forms.Button
    Friend WithEvents btnAccessTestConnection As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
#End Region
End Class
