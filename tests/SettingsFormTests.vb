''' <summary>
''' The Configuration dialog, used as the operator uses it.
''' </summary>
Public Class SettingsFormTests

    Private Function OpenSettings() As frmSettings
        ' ShowDialog blocks until the dialog closes. It is therefore queued with OnUiLater, and
        ' the open form is found afterwards by OpenForm.
        OnUiLater(Sub()
                      Dim objForm As New frmSettings
                      objForm.ShowDialog()
                      objForm.Dispose()
                  End Sub)
        Return OpenForm(Of frmSettings)()
    End Function

    <Fact>
    Public Sub Browse_PutsTheChosenFolderInTheAccessPath()
        Configure()
        Dim objForm As frmSettings = OpenSettings()
        ' The database tab is selected before its Browse button is clicked.
        OnUi(Sub() objForm.TabControl1.SelectedTab = objForm.tabPageDatabase)
        ' The click opens a modal folder dialog, so it too is queued rather than awaited.
        OnUiLater(Sub() objForm.btnAccessPathBrowse.PerformClick())
        ' The folder dialog is found by its title.
        Dim objDialog As Form = OpenForm(Function(objOpen) objOpen.Text = "Browse For Folder")
        Assert.NotNull(objDialog)

        OnUi(Sub()
                 For Each objControl As Control In objDialog.Controls
                     ' The home folder, which the dialog lists as Personal under Desktop
                     If TypeOf objControl Is TreeView Then CType(objControl, TreeView).SelectedNode = CType(objControl, TreeView).Nodes(0).Nodes(0)
                 Next
                 ' Accepting closes the folder dialog and lets the queued click return.
                 CType(objDialog.AcceptButton, Button).PerformClick()
             End Sub)

        ' The text box must end up holding the home folder's path.
        Assert.True(WaitFor(Function() objForm.txtAccessDatabasePath.Text = Environment.GetFolderPath(Environment.SpecialFolder.Personal)))
        ' Cancel closes the settings dialog and ends the ShowDialog queued by OpenSettings.
        OnUi(Sub() objForm.btnCancel.PerformClick())
    End Sub

    <Fact>
    Public Sub OkWhileSignedIn_SavesTheSettingsAndSignsInAgain()
        Dim strFolder As String = Configure()
        ' The operator is signed in first, so the settings change must sign in again.
        OnUi(Sub() modMain.SignIn(clsAppConfig.Username, clsAppConfig.Password))
        ' The timer held before the change is read by reflection, to compare with the one
        ' afterwards.
        Dim objOldTimer As Object = Field(GetType(modMain), Nothing, "objTimer")
        ' Clicking the fourth tray menu item brings up the settings dialog that OpenForm then
        ' finds.
        OnUiLater(Sub() TrayIcon().ContextMenu.MenuItems(3).PerformClick())
        Dim objForm As frmSettings = OpenForm(Of frmSettings)()

        OnUi(Sub()
                 objForm.txtPollingInterval.Text = "30"
                 objForm.txtWebAddress.Text = "http://helpdesk/syriren"
                 objForm.cmbDatabaseType.Text = "SQL"
                 ' The SQL server name is the test folder, which holds the database file named
                 ' next.
                 objForm.txtSQLServerName.Text = strFolder
                 objForm.txtSQLDatabaseName.Text = "shddb.mdb"
                 ' The combo's item order follows AuthModes, so the enum value serves as the
                 ' index.
                 objForm.cmbSQLAuthenication.SelectedIndex = clsEnums.AuthModes.SQL
                 objForm.txtSQLLogin.Text = "shduser"
                 objForm.txtSQLPassword.Text = "db secret"
                 objForm.btnOK.PerformClick()
             End Sub)

        ' A different timer object shows that OK signed in again and replaced the old timer.
        Assert.True(WaitFor(Function() clsAppConfig.IsSignIn AndAlso Not Field(GetType(modMain), Nothing, "objTimer") Is objOldTimer))
        Assert.Equal(30, clsAppConfig.PollingInterval)
        Assert.Equal(clsEnums.DatabaseTypes.SQL, clsAppConfig.DatabaseType)
        Dim objIni As New Ini(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "configuration.ini"))
        Assert.Equal(30, objIni.GetValue("General", "Interval", 0))
        Assert.Equal("http://helpdesk/syriren", objIni.GetValue("General", "WebAddress", String.Empty))
        ' The server name and the database password are stored in the file as clsGeneral.Encrypt
        ' gives them.
        Assert.Equal(clsGeneral.Encrypt(strFolder), objIni.GetValue("Database", "SQLServer", String.Empty))
        Assert.Equal(clsGeneral.Encrypt("db secret"), objIni.GetValue("Database", "Password", String.Empty))
    End Sub

    <Fact>
    Public Sub Ok_ShowsTheFirstMissingOrWrongSettingAndStaysOpen()
        Configure()
        Dim objForm As frmSettings = OpenSettings()
        ' Each step fixes the setting the previous step broke and breaks the next one. Every OK
        ' therefore reports exactly one message, in the order the dialog checks them.
        Dim objSteps() As Action = { _
            Sub() objForm.txtPollingInterval.Text = "soon", _
            Sub()
                objForm.txtPollingInterval.Text = "60"
                ' A single space counts as no web address.
                objForm.txtWebAddress.Text = " "
            End Sub, _
            Sub()
                objForm.txtWebAddress.Text = "http://helpdesk/syriren"
                objForm.cmbDatabaseType.Text = "SQL"
                objForm.txtSQLServerName.Text = String.Empty
            End Sub, _
            Sub()
                objForm.txtSQLServerName.Text = "server"
                objForm.txtSQLDatabaseName.Text = String.Empty
            End Sub, _
            Sub()
                ' Switching to Access moves the check to the Access path, whatever the SQL fields
                ' hold.
                objForm.cmbDatabaseType.Text = "Access"
                objForm.txtAccessDatabasePath.Text = String.Empty
            End Sub}
        ' The messages line up by index with objSteps.
        Dim strMessages() As String = {"Please specify correct polling interval. It must be numeric.", "Please specify web address", _
            "Please specify server name", "Please specify database name", "Please specify access database path"}

        For intStep As Integer = 0 To objSteps.Length - 1
            OnUi(objSteps(intStep))
            OnUiLater(Sub() objForm.btnOK.PerformClick())
            ' CloseMessageBox dismisses the message box and returns its text.
            Assert.Equal(strMessages(intStep), CloseMessageBox())
        Next
        ' After five refused OKs the dialog is still open.
        Assert.True(objForm.Visible)
        OnUi(Sub() objForm.btnCancel.PerformClick())
    End Sub

    <Fact>
    Public Sub TestConnection_ReportsSuccessOrFailure()
        Dim strFolder As String = Configure()
        Dim objForm As frmSettings = OpenSettings()
        OnUi(Sub()
                 objForm.TabControl1.SelectedTab = objForm.tabPageDatabase
                 objForm.cmbDatabaseType.Text = "SQL"
                 objForm.txtSQLServerName.Text = strFolder
                 objForm.txtSQLDatabaseName.Text = "shddb.mdb"
             End Sub)
        OnUiLater(Sub() objForm.btnTestConnection.PerformClick())
        Assert.Equal("Test connection succeeded.", CloseMessageBox())

        OnUi(Sub()
                 objForm.cmbDatabaseType.Text = "Access"
                 ' A path inside the test folder that does not exist must fail the test.
                 objForm.txtAccessDatabasePath.Text = Path.Combine(strFolder, "missing")
             End Sub)
        OnUiLater(Sub() objForm.btnAccessTestConnection.PerformClick())
        ' The failure message goes on after its first sentence, so only its start is compared.
        Assert.StartsWith("Test connection failed.", CloseMessageBox())
        OnUi(Sub() objForm.btnCancel.PerformClick())
    End Sub
End Class
