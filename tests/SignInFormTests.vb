''' <summary>
''' The sign-in form, used as the operator uses it.
''' </summary>
Public Class SignInFormTests

    ''' <summary>
    ''' Signs out first, so every test starts from a signed-out program whatever earlier tests left
    ''' behind. The form is built and shown inside OnUi, on the program's UI thread, and objForm is
    ''' returned only after that call has finished.
    ''' </summary>
    Private Function OpenSignInForm() As frmLogin
        Dim objForm As frmLogin = Nothing
        OnUi(Sub()
                 modMain.SignOut()
                 objForm = New frmLogin
                 objForm.Show()
             End Sub)
        Return objForm
    End Function

    <Fact>
    Public Sub WithoutConnectionString_AsksForConfigurationAndItsLinkOpensIt()
        Configure()
        ' Emptied after Configure has built it, so the form opens with no connection string.
        clsAppConfig.ConnectionString = String.Empty
        Dim objForm As frmLogin = OpenSignInForm()

        Assert.StartsWith("Configuration required", objForm.lblStatus.Text)
        Assert.False(objForm.btnSignin.Enabled)
        Assert.True(objForm.lnkConfigurationClickHere.Visible)
        ' Raises the link's click the way a user click does, through the protected OnLinkClicked
        ' with its first link. OnUiLater is used because it is meant for what opens a modal
        ' dialog; the test then waits for frmSettings to show.
        OnUiLater(Sub() GetType(LinkLabel).GetMethod("OnLinkClicked", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance) _
                      .Invoke(objForm.lnkConfigurationClickHere, New Object() {New LinkLabelLinkClickedEventArgs(objForm.lnkConfigurationClickHere.Links(0))}))
        Dim objSettings As frmSettings = OpenForm(Of frmSettings)()
        Assert.NotNull(objSettings)
        ' Both forms are closed, because every test shares the one running program.
        OnUi(Sub() objSettings.btnCancel.PerformClick())
        OnUi(Sub() objForm.Close())
    End Sub

    <Fact>
    Public Sub SignIn_ReportsAMissingLogonIdOrPasswordAndAWrongPair()
        Configure()
        Dim objForm As frmLogin = OpenSignInForm()

        OnUi(Sub() objForm.txtUserName.Text = String.Empty)
        ' The click goes through OnUiLater because the message box it raises holds the UI thread.
        ' CloseMessageBox waits for the box, reads its text and closes it.
        OnUiLater(Sub() objForm.btnSignin.PerformClick())
        Assert.Equal("Please enter user name.", CloseMessageBox())
        OnUi(Sub()
                 objForm.txtUserName.Text = OperatorId
                 ' A password of only spaces must count as missing.
                 objForm.txtPassword.Text = "   "
             End Sub)
        OnUiLater(Sub() objForm.btnSignin.PerformClick())
        Assert.Equal("Please enter password.", CloseMessageBox())
        OnUi(Sub()
                 objForm.txtPassword.Text = "wrong"
                 ' No message box is expected here, so OnUi can wait for the click to finish
                 ' before lblStatus is read.
                 objForm.btnSignin.PerformClick()
             End Sub)
        Assert.Equal("Invalid user name or password", objForm.lblStatus.Text)
        Assert.False(clsAppConfig.IsSignIn)
        OnUi(Sub() objForm.Close())
    End Sub

    <Fact>
    Public Sub SignIn_WithTheRightPairSignsInSavesAndCloses()
        Configure()
        ' The stored pair is cleared so the ini checks below show only what this sign-in saved.
        clsAppConfig.Username = String.Empty
        clsAppConfig.Password = String.Empty
        Dim objForm As frmLogin = OpenSignInForm()

        OnUi(Sub()
                 ' The spaces around the id must be trimmed, since the ini is expected to hold
                 ' Encrypt(OperatorId) without them.
                 objForm.txtUserName.Text = " " & OperatorId & " "
                 objForm.txtPassword.Text = OperatorSecret
                 objForm.chkRememberPassword.Checked = True
                 objForm.chkSignMeAutomatically.Checked = False
                 objForm.btnSignin.PerformClick()
             End Sub)

        Assert.True(clsAppConfig.IsSignIn)
        Assert.True(objForm.IsDisposed OrElse Not objForm.Visible)
        Assert.Equal(clsAppConfig.ApplicationName & " - Signed in", TrayIcon().Text)
        Assert.NotNull(Field(GetType(modMain), Nothing, "objTimer"))
        Dim objIni As New Ini(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "configuration.ini"))
        Assert.Equal(clsGeneral.Encrypt(OperatorId), objIni.GetValue("Signin", "Username", String.Empty))
        Assert.Equal(clsGeneral.Encrypt(OperatorSecret), objIni.GetValue("Signin", "Password", String.Empty))
        ' The default is True, so a missing key also fails.
        Assert.False(objIni.GetValue("Signin", "AutoLogin", True))
    End Sub
End Class
