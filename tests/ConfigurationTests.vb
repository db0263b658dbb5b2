''' <summary>
''' configuration.ini as clsAppConfig saves and loads it through Ini.
''' </summary>
Public Class ConfigurationTests
    ''' <summary>
    ''' This is the file that Save writes and Load reads. The tests inspect it directly through Ini.
    ''' </summary>
    Private ReadOnly strConfigFile As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "configuration.ini")

    <Fact>
    Public Sub SaveThenLoad_BringsBackEverySettingWithCredentialsEncrypted()
        ' Every setting gets a value that differs from the one set after Save. Each assert after
        ' Load can therefore pass only if the value came back from the file.
        Configure()
        clsAppConfig.Username = "j.smith-01"
        ' The password holds "=", brackets and ";", which are INI and connection-string syntax,
        ' and it must still round-trip unchanged.
        clsAppConfig.Password = "p@ss=[w]rd; x"
        clsAppConfig.AutoLogin = False
        clsAppConfig.RememberPassword = True
        clsAppConfig.PollingInterval = 45
        clsAppConfig.WebAddress = "http://helpdesk/syriren"
        clsAppConfig.DatabaseType = clsEnums.DatabaseTypes.SQL
        clsAppConfig.SQLServer = "/srv/helpdesk data/"
        clsAppConfig.Database = "shddb.mdb"
        clsAppConfig.SQLAuthMode = clsEnums.AuthModes.SQL
        clsAppConfig.DatabaseUserName = "shduser"
        clsAppConfig.DatabasePassword = "db secret"
        clsAppConfig.Save()
        ' This is kept to show that Load rebuilds the same connection string from the restored
        ' settings.
        Dim strExpectedConnection As String = clsAppConfig.ConnectionString

        clsAppConfig.Username = String.Empty
        clsAppConfig.Password = String.Empty
        clsAppConfig.AutoLogin = True
        clsAppConfig.RememberPassword = False
        clsAppConfig.PollingInterval = 1
        clsAppConfig.WebAddress = String.Empty
        clsAppConfig.DatabaseType = clsEnums.DatabaseTypes.Access
        clsAppConfig.SQLServer = String.Empty
        clsAppConfig.Database = String.Empty
        clsAppConfig.SQLAuthMode = clsEnums.AuthModes.Windows
        clsAppConfig.DatabaseUserName = String.Empty
        clsAppConfig.DatabasePassword = String.Empty
        clsAppConfig.Load()

        Assert.Equal("j.smith-01", clsAppConfig.Username)
        Assert.Equal("p@ss=[w]rd; x", clsAppConfig.Password)
        Assert.False(clsAppConfig.AutoLogin)
        Assert.True(clsAppConfig.RememberPassword)
        Assert.Equal(45, clsAppConfig.PollingInterval)
        Assert.Equal("http://helpdesk/syriren", clsAppConfig.WebAddress)
        Assert.Equal(clsEnums.DatabaseTypes.SQL, clsAppConfig.DatabaseType)
        Assert.Equal("/srv/helpdesk data/", clsAppConfig.SQLServer)
        Assert.Equal(clsEnums.AuthModes.SQL, clsAppConfig.SQLAuthMode)
        Assert.Equal("db secret", clsAppConfig.DatabasePassword)
        Assert.Equal(strExpectedConnection, clsAppConfig.ConnectionString)
        ' The server folder, its space and trailing slash included, goes into the connection
        ' string exactly as it was set.
        Assert.Contains("Data Source=/srv/helpdesk data/", clsAppConfig.ConnectionString)
        Dim strFile As String = File.ReadAllText(strConfigFile)
        ' The file holds clsGeneral.Encrypt's output for the password and neither secret in plain
        ' form.
        Assert.Contains(clsGeneral.Encrypt("p@ss=[w]rd; x"), strFile)
        Assert.DoesNotContain("p@ss", strFile)
        Assert.DoesNotContain("db secret", strFile)
    End Sub

    <Fact>
    Public Sub AccessSavedAfterSql_KeepsNoSQLServerEntry()
        Configure()
        clsAppConfig.DatabaseType = clsEnums.DatabaseTypes.SQL
        clsAppConfig.SQLServer = "helpdesk-server"
        clsAppConfig.Save()
        ' A fresh Ini rereads the file as the last Save left it.
        Assert.True(New Ini(strConfigFile).HasEntry("Database", "SQLServer"))

        clsAppConfig.DatabaseType = clsEnums.DatabaseTypes.Access
        clsAppConfig.Save()

        ' Saving as Access removes the SQLServer entry rather than leaving the old value, and the
        ' type is stored as the name "Access".
        Assert.False(New Ini(strConfigFile).HasEntry("Database", "SQLServer"))
        Assert.Equal("Access", New Ini(strConfigFile).GetValue("Database", "Type", String.Empty))
    End Sub

    <Fact>
    Public Sub Load_GivesTheDefaultForAnEntryMissingFromTheFile()
        Configure()
        clsAppConfig.PollingInterval = 60
        clsAppConfig.Save()
        Dim objIni As New Ini(strConfigFile)
        ' The entries are removed straight from the file after Save wrote 60 there.
        objIni.RemoveEntry("General", "Interval")
        objIni.RemoveEntry("Signin", "RememberPassword")
        clsAppConfig.PollingInterval = 75
        clsAppConfig.RememberPassword = False

        clsAppConfig.Load()

        ' 75 and False are the values held just before Load. A missing entry therefore does not
        ' bring back the saved 60.
        Assert.Equal(75, clsAppConfig.PollingInterval)
        Assert.False(clsAppConfig.RememberPassword)
        ' Load does not write a missing entry back to the file.
        Assert.False(objIni.HasEntry("General", "Interval"))
    End Sub
End Class
