''' <summary>
''' The tray icon's menu, clicked as the operator clicks it.
''' </summary>
Public Class TrayMenuTests

    Private Sub Click(ByVal intItem As Integer)
        ' OnUiLater because menu items may open forms.
        OnUiLater(Sub() TrayIcon().ContextMenu.MenuItems(intItem).PerformClick())
    End Sub

    <Fact>
    Public Sub SignOutSignInAndAbout()
        Configure()
        ' Signs in first, so the test starts signed in whatever earlier tests left behind.
        OnUi(Sub() modMain.SignIn(clsAppConfig.Username, clsAppConfig.Password))
        Dim objItems As Menu.MenuItemCollection = TrayIcon().ContextMenu.MenuItems

        ' Item 1 is Sign out.
        OnUi(Sub() objItems(1).PerformClick())
        Assert.False(clsAppConfig.IsSignIn)
        Assert.Equal(clsAppConfig.ApplicationName & " - Not signed in", TrayIcon().Text)
        Assert.Equal({True, False, False}, {objItems(0).Enabled, objItems(1).Enabled, objItems(2).Enabled})

        ' Item 0 is Sign in; the test waits for the frmLogin it opens.
        Click(0)
        Dim objLogin As frmLogin = OpenForm(Of frmLogin)()
        OnUi(Sub()
                 objLogin.txtUserName.Text = OperatorId
                 objLogin.txtPassword.Text = OperatorSecret
                 objLogin.btnSignin.PerformClick()
             End Sub)
        Assert.True(WaitFor(Function() clsAppConfig.IsSignIn))
        Assert.Equal({False, True, True}, {objItems(0).Enabled, objItems(1).Enabled, objItems(2).Enabled})

        ' Item 5 opens frmAbout, whose caption must be the application name.
        Click(5)
        Dim objAbout As frmAbout = OpenForm(Of frmAbout)()
        Assert.Equal(clsAppConfig.ApplicationName, objAbout.Text)
        OnUi(Sub() objAbout.btnOK.PerformClick())
        Assert.True(WaitFor(Function() objAbout.IsDisposed OrElse Not objAbout.Visible))
    End Sub
End Class
