Imports System.Diagnostics

''' <summary>
''' Starting the program, and uninstalling it while it runs.
''' </summary>
Public Class StartTests

    ''' <summary>
    ''' A new folder holding a copy of the built program
    ''' </summary>
    Private Function CopyProgram() As String
        Dim strFolder As String = Path.Combine(Path.GetTempPath, Path.GetRandomFileName)
        Directory.CreateDirectory(strFolder)
        For Each strFile As String In Directory.GetFiles(AppDomain.CurrentDomain.BaseDirectory, "System.*.dll")
            File.Copy(strFile, Path.Combine(strFolder, Path.GetFileName(strFile)))
        Next
        File.Copy(GetType(modMain).Assembly.Location, Path.Combine(strFolder, "ixtaZo.exe"))
        Return strFolder
    End Function

    Private Function Run(ByVal strFolder As String, ByVal strFileName As String, ByVal strArguments As String) As Process
        Dim objStartInfo As New ProcessStartInfo(strFileName, strArguments)
        objStartInfo.WorkingDirectory = strFolder
        objStartInfo.UseShellExecute = False
        Return Process.Start(objStartInfo)
    End Function

    ''' <summary>
    ''' The names of the top-level windows on the X display
    ''' </summary>
    Private Function WindowNames() As String
        Dim objStartInfo As New ProcessStartInfo("xwininfo", "-root -children")
        objStartInfo.UseShellExecute = False
        objStartInfo.RedirectStandardOutput = True
        Return Process.Start(objStartInfo).StandardOutput.ReadToEnd
    End Function

    ''' <summary>
    ''' Whether the copy in the folder, started without arguments, opens the sign-in window; the copy is ended after
    ''' </summary>
    Private Function StartShowsSignIn(ByVal strFolder As String) As Boolean
        Dim objProcess As Process = Run(strFolder, "mono", "ixtaZo.exe")
        Try
            Return WaitFor(Function() WindowNames().Contains("""syriren Alerter - Sign in"""), 20000)
        Finally
            objProcess.Kill()
        End Try
    End Function

    <Fact>
    Public Sub Start_WritesTheDefaultConfigurationAndWaitsForSignIn()
        Dim strFolder As String = CopyProgram()
        Dim strConfigFile As String = Path.Combine(strFolder, "configuration.ini")
        Assert.True(StartShowsSignIn(strFolder))
        Dim objIni As New Ini(strConfigFile)
        Assert.Equal(60, objIni.GetValue("General", "Interval", 0))
        Assert.True(objIni.GetValue("Signin", "AutoLogin", False))
        Assert.Equal("SQL", objIni.GetValue("Database", "Type", String.Empty))
        Assert.Equal(String.Empty, objIni.GetValue("Signin", "Username", "none"))

        Configure()
        Dim objNotifyIcon As clsNotifyIcon = Nothing
        OnUi(Sub()
                 objNotifyIcon = New clsNotifyIcon
                 objNotifyIcon.DisableContextMenu()
             End Sub)
        Dim objTray As NotifyIcon = Field(GetType(clsNotifyIcon), objNotifyIcon, "objNotifyIcon")
        Assert.Equal(clsAppConfig.ApplicationName & " - Not signed in", objTray.Text)
        Assert.Equal({"Sign in", "Sign out", "My open requests"}, {objTray.ContextMenu.MenuItems(0).Text, objTray.ContextMenu.MenuItems(1).Text, objTray.ContextMenu.MenuItems(2).Text})
        Assert.Equal({True, False, False}, {objTray.ContextMenu.MenuItems(0).Enabled, objTray.ContextMenu.MenuItems(1).Enabled, objTray.ContextMenu.MenuItems(2).Enabled})
    End Sub

    <Fact>
    Public Sub Start_WithAutoLoginSignsInWithTheStoredPair()
        Configure()

        Assert.True(blnSignedInAtStart)
        Assert.Equal(clsAppConfig.ApplicationName & " - Signed in", strTrayTextAtStart)

        ' A stored pair that the database refuses, as after a password change, leaves the sign-in form open
        Dim strFolder As String = CopyProgram()
        Dim objIni As New Ini(Path.Combine(strFolder, "configuration.ini"))
        objIni.SetValue("Signin", "Username", clsGeneral.Encrypt(OperatorId))
        objIni.SetValue("Signin", "Password", clsGeneral.Encrypt("changed"))
        objIni.SetValue("Database", "Type", "Access")
        objIni.SetValue("Database", "Database", clsGeneral.Encrypt(Configure()))
        Assert.True(StartShowsSignIn(strFolder))
    End Sub

    <Fact>
    Public Sub Uninstall_EndsTheRunningCopy()
        Dim strFolder As String = CopyProgram()
        ' Mono names a process after its executable: bundled into one, the program runs as ixtaZo
        Run(strFolder, "mkbundle", "--simple -o ixtaZo ixtaZo.exe -L . --machine-config /etc/mono/4.5/machine.config --config /etc/mono/config").WaitForExit(120000)
        Dim objProcess As Process = Run(strFolder, Path.Combine(strFolder, "ixtaZo"), "/tray")
        Try
            Assert.True(WaitFor(Function() Process.GetProcessesByName("ixtaZo").Length > 0, 20000))

            Run(strFolder, "mono", "/usr/lib/mono/4.5/installutil.exe /u ixtaZo.exe").WaitForExit(60000)

            Assert.True(objProcess.WaitForExit(10000))
        Finally
            If Not objProcess.HasExited Then objProcess.Kill()
        End Try

        ' Before it uninstalls, the installer tells its uninstall subscribers, not its install ones; called as Mono's
        ' installutil calls it
        Dim objInstaller As New AppInstaller
        Dim strRaised As String = String.Empty
        AddHandler objInstaller.BeforeInstall, Sub(sender, e) strRaised &= "BeforeInstall "
        AddHandler objInstaller.BeforeUninstall, Sub(sender, e) strRaised &= "BeforeUninstall "
        GetType(AppInstaller).GetMethod("OnBeforeUninstall", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(objInstaller, New Object() {New Collections.Hashtable})
        Assert.Equal("BeforeUninstall ", strRaised)
    End Sub
End Class
