' Sign-in form that fills its fields from the saved clsAppConfig values, checks the entered
' credentials through modMain.SignIn and, on success, writes them back to clsAppConfig and closes.
' Which controls are usable depends on whether a connection string is configured, and
' SetDisplayLayOut applies that rule when the form loads and again after the settings dialog
' closes. Both settings links open the same modal settings form.
Partial Public Class frmLogin

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
    End Sub

    Private Sub frmLogin_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Text = clsAppConfig.ApplicationName & " - Sign in"
        Me.txtUserName.Text = clsAppConfig.Username
        Me.txtPassword.Text = clsAppConfig.Password
        ' Auto sign-in also forces the remember-password box on; the saved RememberPassword value
        ' is read only when AutoLogin is off.
        If clsAppConfig.AutoLogin = True Then
            Me.chkSignMeAutomatically.Checked = True
            Me.chkRememberPassword.Checked = True
        Else
            Me.chkRememberPassword.Checked = clsAppConfig.RememberPassword
        End If
        ' Runs after the fields are filled, so with no connection string they stay visible but
        ' disabled.
        SetDisplayLayOut()
    End Sub

    Private Sub btnSignin_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSignin.Click
        Try
            ' The Finally block restores the cursor, including on the early Exit Sub paths for
            ' empty fields.
            Me.Cursor = System.Windows.Forms.Cursors.WaitCursor
            ' Whitespace-only input counts as empty, and the trimmed values are what SignIn
            ' receives and what gets saved.
            If Me.txtUserName.Text.Trim = String.Empty Then
                clsGeneral.ShowMessage("Please enter user name.", MsgBoxStyle.Exclamation)
                Exit Sub
            End If

            If Me.txtPassword.Text.Trim = String.Empty Then
                clsGeneral.ShowMessage("Please enter password.", MsgBoxStyle.Exclamation)
                Exit Sub
            End If

            Dim isLogin As Boolean = modMain.SignIn(Me.txtUserName.Text.Trim, Me.txtPassword.Text.Trim)
            If isLogin = True Then
                clsAppConfig.Username = Me.txtUserName.Text.Trim
                clsAppConfig.Password = Me.txtPassword.Text.Trim
                clsAppConfig.RememberPassword = Me.chkRememberPassword.Checked
                clsAppConfig.AutoLogin = Me.chkSignMeAutomatically.Checked
                ' Save is called only after all four settings are assigned, so it sees the new
                ' values.
                clsAppConfig.Save()
                Me.Close()
            Else
                ' On failure the form stays open for another try, and the error appears in the red
                ' bold status style set by SetDisplayLayOut.
                Me.lblStatus.Text = "Invalid user name or password"
            End If
        Catch exp As Exception
            clsGeneral.ShowMessage(exp.ToString, MsgBoxStyle.Critical)
        Finally
            Me.Cursor = System.Windows.Forms.Cursors.Default
        End Try
    End Sub

    Private Sub lnllblSettings_LinkClicked(ByVal sender As System.Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnllblSettings.LinkClicked, lnkConfigurationClickHere.LinkClicked
        Try
            Dim objfrmSettings As New frmSettings
            objfrmSettings.ShowDialog()
            objfrmSettings.Dispose()
            ' The dialog may have changed the connection string, so an empty one that is now set
            ' re-enables the inputs.
            SetDisplayLayOut()
        Catch exp As Exception
            clsGeneral.ShowMessage(exp.ToString, MsgBoxStyle.Critical)
        End Try
    End Sub

    ''' <summary>
    ''' An empty connection string disables all input and shows the blue "click here" link instead
    ''' of the normal settings link; otherwise the reverse, with the status cleared.
    ''' </summary>
    Private Sub SetDisplayLayOut()
        If clsAppConfig.ConnectionString = String.Empty Then
            Me.btnSignin.Enabled = False
            Me.txtUserName.Enabled = False
            Me.txtPassword.Enabled = False
            Me.chkRememberPassword.Enabled = False
            Me.chkSignMeAutomatically.Enabled = False
            Me.lblStatus.Text = "Configuration required  -   click here "
            Me.lblStatus.ForeColor = System.Drawing.Color.FromArgb(0, 0, 255)
            Me.lblStatus.Font = New System.Drawing.Font(Me.lblStatus.Font, System.Drawing.FontStyle.Regular)
            Me.lnkConfigurationClickHere.Visible = True
            Me.lnllblSettings.Visible = False
        Else
            Me.btnSignin.Enabled = True
            Me.txtUserName.Enabled = True
            Me.txtPassword.Enabled = True
            Me.chkRememberPassword.Enabled = True
            Me.chkSignMeAutomatically.Enabled = True
            Me.lblStatus.Text = String.Empty
            Me.lblStatus.ForeColor = System.Drawing.Color.Red
            Me.lblStatus.Font = New System.Drawing.Font(Me.lblStatus.Font, System.Drawing.FontStyle.Bold)
            Me.lnkConfigurationClickHere.Visible = False
            Me.lnllblSettings.Visible = True
        End If
    End Sub
End Class
