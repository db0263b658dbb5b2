Partial Public Class frmLogin
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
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
    Friend WithEvents lblLoginMessage As System.Windows.Forms.Label
    Friend WithEvents txtUserName As System.Windows.Forms.TextBox
    Friend WithEvents lblUsername As System.Windows.Forms.Label
    Friend WithEvents txtPassword As System.Windows.Forms.TextBox
    Friend WithEvents lblPassword As System.Windows.Forms.Label
    Friend WithEvents chkRememberPassword As System.Windows.Forms.CheckBox
    Friend WithEvents chkSignMeAutomatically As System.Windows.Forms.CheckBox
    Friend WithEvents btnSignin As System.Windows.Forms.Button
    Friend WithEvents lnllblSettings As System.Windows.Forms.LinkLabel
    Friend WithEvents lblStatus As System.Windows.Forms.Label
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents lnkConfigurationClickHere As System.Windows.Forms.LinkLabel
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        Dim resources As System.Resources.ResourceManager = New System.Resources.ResourceManager(GetType(frmLogin))
        Me.lblLoginMessage = New System.Windows.Forms.Label
        Me.txtUserName = New System.Windows.Forms.TextBox
        Me.lblUsername = New System.Windows.Forms.Label
        Me.txtPassword = New System.Windows.Forms.TextBox
        Me.lblPassword = New System.Windows.Forms.Label
        Me.chkRememberPassword = New System.Windows.Forms.CheckBox
        Me.chkSignMeAutomatically = New System.Windows.Forms.CheckBox
        Me.btnSignin = New System.Windows.Forms.Button
        Me.lnllblSettings = New System.Windows.Forms.LinkLabel
        Me.lblStatus = New System.Windows.Forms.Label
        Me.PictureBox1 = New System.Windows.Forms.PictureBox
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.lnkConfigurationClickHere = New System.Windows.Forms.LinkLabel
        Me.SuspendLayout()
        '
        'lblLoginMessage
        '
        Me.lblLoginMessage.Location = New System.Drawing.Point(16, 80)
        Me.lblLoginMessage.Name = "lblLoginMessage"
        Me.lblLoginMessage.Size = New System.Drawing.Size(304, 16)
        Me.lblLoginMessage.TabIndex = 0
        Me.lblLoginMessage.Text = "Enter your Logon ID and Password to access syriren"
        '
        'txtUserName
        '
        Me.txtUserName.Location = New System.Drawing.Point(96, 110)
        Me.txtUserName.Name = "txtUserName"
        Me.txtUserName.Size = New System.Drawing.Size(160, 20)
        Me.txtUserName.TabIndex = 2
        Me.txtUserName.Text = ""
        '
        'lblUsername
        '
        Me.lblUsername.Location = New System.Drawing.Point(36, 112)
        Me.lblUsername.Name = "lblUsername"
        Me.lblUsername.Size = New System.Drawing.Size(64, 16)
        Me.lblUsername.TabIndex = 1
        Me.lblUsername.Text = "&Logon ID :"
        '
        'txtPassword
        '
        Me.txtPassword.Location = New System.Drawing.Point(96, 142)
        Me.txtPassword.Name = "txtPassword"
        Me.txtPassword.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtPassword.Size = New System.Drawing.Size(160, 20)
        Me.txtPassword.TabIndex = 4
        Me.txtPassword.Text = ""
        '
        'lblPassword
        '
        Me.lblPassword.Location = New System.Drawing.Point(36, 144)
        Me.lblPassword.Name = "lblPassword"
        Me.lblPassword.Size = New System.Drawing.Size(64, 16)
        Me.lblPassword.TabIndex = 3
        Me.lblPassword.Text = "&Password:"
        '
        'chkRememberPassword
        '
        Me.chkRememberPassword.Location = New System.Drawing.Point(40, 176)
        Me.chkRememberPassword.Name = "chkRememberPassword"
        Me.chkRememberPassword.Size = New System.Drawing.Size(240, 16)
        Me.chkRememberPassword.TabIndex = 5
        Me.chkRememberPassword.Text = "&Remember my password"
        '
        'chkSignMeAutomatically
        '
        Me.chkSignMeAutomatically.Location = New System.Drawing.Point(40, 200)
        Me.chkSignMeAutomatically.Name = "chkSignMeAutomatically"
        Me.chkSignMeAutomatically.Size = New System.Drawing.Size(240, 16)
        Me.chkSignMeAutomatically.TabIndex = 6
        Me.chkSignMeAutomatically.Text = "Sig&n me in automatically"
        '
        'btnSignin
        '
        Me.btnSignin.BackColor = System.Drawing.SystemColors.Control
        Me.btnSignin.Location = New System.Drawing.Point(119, 232)
        Me.btnSignin.Name = "btnSignin"
        Me.btnSignin.TabIndex = 7
        Me.btnSignin.Text = "&Sign in"
        '
        'lnllblSettings
        '
        Me.lnllblSettings.Location = New System.Drawing.Point(232, 240)
        Me.lnllblSettings.Name = "lnllblSettings"
        Me.lnllblSettings.Size = New System.Drawing.Size(72, 16)
        Me.lnllblSettings.TabIndex = 8
        Me.lnllblSettings.TabStop = True
        Me.lnllblSettings.Text = "Configuration"
        '
        'lblStatus
        '
        Me.lblStatus.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblStatus.ForeColor = System.Drawing.Color.Red
        Me.lblStatus.Location = New System.Drawing.Point(8, 64)
        Me.lblStatus.Name = "lblStatus"
        Me.lblStatus.Size = New System.Drawing.Size(296, 16)
        Me.lblStatus.TabIndex = 9
        Me.lblStatus.Text = "Configuration required  -   click here "
        Me.lblStatus.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'PictureBox1
        '
        Me.PictureBox1.Image = CType(resources.GetObject("PictureBox1.Image"), System.Drawing.Image)
        Me.PictureBox1.Location = New System.Drawing.Point(8, 8)
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.Size = New System.Drawing.Size(296, 40)
        Me.PictureBox1.TabIndex = 10
        Me.PictureBox1.TabStop = False
        '
        'GroupBox1
        '
        Me.GroupBox1.FlatStyle = System.Windows.Forms.FlatStyle.Popup
        Me.GroupBox1.Location = New System.Drawing.Point(8, 48)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(296, 8)
        Me.GroupBox1.TabIndex = 11
        Me.GroupBox1.TabStop = False
        '
        'lnkConfigurationClickHere
        '
        Me.lnkConfigurationClickHere.Location = New System.Drawing.Point(192, 64)
        Me.lnkConfigurationClickHere.Name = "lnkConfigurationClickHere"
        Me.lnkConfigurationClickHere.Size = New System.Drawing.Size(64, 16)
        Me.lnkConfigurationClickHere.TabIndex = 12
        Me.lnkConfigurationClickHere.TabStop = True
        Me.lnkConfigurationClickHere.Text = "click here"
        '
        'frmLogin
        '
        Me.AcceptButton = Me.btnSignin
        Me.AutoScaleBaseSize = New System.Drawing.Size(5, 13)
        Me.BackColor = System.Drawing.Color.White
        Me.ClientSize = New System.Drawing.Size(312, 272)
        Me.Controls.Add(Me.lnkConfigurationClickHere)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.PictureBox1)
        Me.Controls.Add(Me.lblStatus)
        Me.Controls.Add(Me.lnllblSettings)
        Me.Controls.Add(Me.btnSignin)
        Me.Controls.Add(Me.chkSignMeAutomatically)
        Me.Controls.Add(Me.chkRememberPassword)
        Me.Controls.Add(Me.txtPassword)
        Me.Controls.Add(Me.lblPassword)
        Me.Controls.Add(Me.txtUserName)
        Me.Controls.Add(Me.lblUsername)
        Me.Controls.Add(Me.lblLoginMessage)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.Name = "frmLogin"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "syriren Alerter - Sign in"
        Me.ResumeLayout(False)

    End Sub
End Class
