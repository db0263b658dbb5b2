''' <summary>
''' A settings dialog that shows the values held by clsAppConfig, lets the user edit them and writes
''' them back. On load it fills the two combos first and then copies the current settings into the
''' controls. OK runs ValidateSettings and then SaveSettings, which copies the control values into
''' clsAppConfig and calls its Save; Cancel closes without writing anything. The database type combo
''' switches between the SQL and Access group boxes, and the auth combo's index is cast to and from
''' clsEnums.AuthModes, so its item order must match that enum's numeric values. Test connection
''' builds a connection string from the unsaved control values and tries it.
''' </summary>
Public Class frmSettings
    Inherits System.Windows.Forms.Form

#Region " Private Declarations "
    ''' <summary>
    ''' Fallback login used when loading SQL auth settings that have none, from the program's .config file.
    ''' </summary>
    Private ReadOnly DEFAULT_SQL_USER As String = System.Configuration.ConfigurationManager.AppSettings("DefaultSQLUser")
    ''' <summary>
    ''' Fallback password used when loading SQL auth settings that have none, from the program's .config file.
    ''' </summary>
    Private ReadOnly DEFAULT_SQL_PASSWORD As String = System.Configuration.ConfigurationManager.AppSettings("DefaultSQLPassword")
#End Region

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()
    End Sub

#Region " Form Events "

    Private Sub frmSettings_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Text = clsAppConfig.ApplicationName & " - Configuration"
        ' The combos must be filled before LoadSettings, because LoadSettings selects the auth
        ' mode by index. Setting SelectedIndex on an empty combo throws
        ' ArgumentOutOfRangeException, which LoadSettings would catch and show as an error.
        Call PopulateCombos()
        Call LoadSettings()
    End Sub

#End Region

#Region " Private Methods "

    ''' <summary>
    ''' The database type items are the enum names as text, so later code can map the combo text
    ''' back with Enum.Parse. The auth items are positional: index 0 and 1 are cast to
    ''' clsEnums.AuthModes elsewhere, so reordering or adding items changes which mode gets saved.
    ''' </summary>
    Private Sub PopulateCombos()
        cmbDatabaseType.Items.Clear()
        cmbDatabaseType.Items.Add(clsEnums.DatabaseTypes.SQL.ToString)
        cmbDatabaseType.Items.Add(clsEnums.DatabaseTypes.Access.ToString)

        cmbSQLAuthenication.Items.Clear()
        cmbSQLAuthenication.Items.Add("Windows Authentication")
        cmbSQLAuthenication.Items.Add("SQL Server Authentication")
    End Sub

    ''' <summary>
    ''' Only the group box for the stored database type is shown and filled, and the fields for the
    ''' other type stay blank. On an exception the full text is shown, and the controls keep
    ''' whatever was filled before it.
    ''' </summary>
    Private Sub LoadSettings()
        Try
            txtPollingInterval.Text = CStr(clsAppConfig.PollingInterval)
            txtWebAddress.Text = clsAppConfig.WebAddress
            cmbDatabaseType.SelectedText = clsAppConfig.DatabaseType.ToString
            cmbDatabaseType.Text = clsAppConfig.DatabaseType.ToString

            If clsAppConfig.DatabaseType = clsEnums.DatabaseTypes.SQL Then
                gbSQLDatabase.Visible = True
                gbAccessDatabase.Visible = False
                'prefill variables with current knowledge

                ' SQL settings
                txtSQLServerName.Text = clsAppConfig.SQLServer
                txtSQLDatabaseName.Text = clsAppConfig.Database

                ' The mode's numeric value is used as the combo index, so a mode whose value is 1
                ' selects "SQL Server Authentication". Changing the index raises
                ' cmbSQLAuthenication_SelectedIndexChanged, which enables or disables the login
                ' boxes.
                cmbSQLAuthenication.SelectedIndex = CType(clsAppConfig.SQLAuthMode, Integer)
                If clsAppConfig.SQLAuthMode = clsEnums.AuthModes.SQL Then
                    'sql
                    txtSQLLogin.Text = clsAppConfig.DatabaseUserName
                    txtSQLPassword.Text = clsAppConfig.DatabasePassword

                    'finally check that login and password is set
                    If txtSQLLogin.Text = String.Empty Then
                        txtSQLLogin.Text = DEFAULT_SQL_USER
                    End If
                    'finally check that login and password is set
                    If txtSQLPassword.Text = String.Empty Then
                        txtSQLPassword.Text = DEFAULT_SQL_PASSWORD
                    End If
                End If

            Else
                gbSQLDatabase.Visible = False
                gbAccessDatabase.Visible = True
                'access
                txtAccessDatabasePath.Text = clsAppConfig.Database
            End If

        Catch ex As Exception
            clsGeneral.ShowMessage(ex.ToString, MsgBoxStyle.Critical + MsgBoxStyle.OKOnly)
        End Try
    End Sub

    ''' <summary>
    ''' SaveSettings expects ValidateSettings to have passed. A non-numeric interval, or combo text
    ''' that is not a DatabaseTypes name, throws here. The exception is caught and shown, and
    ''' clsAppConfig.Save is then not reached.
    ''' </summary>
    Private Sub SaveSettings()
        Try
            clsAppConfig.PollingInterval = Convert.ToInt32(txtPollingInterval.Text.Trim)
            clsAppConfig.WebAddress = txtWebAddress.Text.Trim

            Dim databaseType As clsEnums.DatabaseTypes
            ' Enum.Parse matches the member name exactly as PopulateCombos listed it, so "Access"
            ' becomes DatabaseTypes.Access.
            databaseType = System.Enum.Parse(GetType(clsEnums.DatabaseTypes), cmbDatabaseType.Text.Trim)
            clsAppConfig.DatabaseType = databaseType

            If databaseType = clsEnums.DatabaseTypes.SQL Then
                clsAppConfig.SQLServer = txtSQLServerName.Text.Trim
                clsAppConfig.Database = txtSQLDatabaseName.Text.Trim
                clsAppConfig.SQLAuthMode = CType(cmbSQLAuthenication.SelectedIndex, clsEnums.AuthModes)

                ' The login and password are set to empty strings for Windows auth and for Access,
                ' so values from an earlier SQL-auth setup are not carried over.
                If clsAppConfig.SQLAuthMode = clsEnums.AuthModes.SQL Then
                    clsAppConfig.DatabaseUserName = txtSQLLogin.Text.Trim
                    clsAppConfig.DatabasePassword = txtSQLPassword.Text.Trim
                Else
                    clsAppConfig.DatabaseUserName = String.Empty
                    clsAppConfig.DatabasePassword = String.Empty
                End If
            Else
                clsAppConfig.Database = txtAccessDatabasePath.Text.Trim
                clsAppConfig.DatabaseUserName = String.Empty
                clsAppConfig.DatabasePassword = String.Empty
            End If

            clsAppConfig.Save()
        Catch ex As Exception
            clsGeneral.ShowMessage(ex.ToString, MsgBoxStyle.Critical + MsgBoxStyle.OKOnly)
        End Try
    End Sub

    ''' <summary>
    ''' The function stops at the first failing check and shows a message for it, so each OK click
    ''' reports only one problem. Any database type text other than the SQL name is validated as
    ''' Access.
    ''' </summary>
    Private Function ValidateSettings() As Boolean
        ' Check polling interval
        ' A whole number, as SaveSettings converts it with Convert.ToInt32
        If Not Integer.TryParse(txtPollingInterval.Text.Trim, Nothing) Then
            clsGeneral.ShowMessage("Please specify correct polling interval. It must be numeric.", MsgBoxStyle.Exclamation + MsgBoxStyle.OKOnly)
            Return False
        End If

        ' Check web address
        If txtWebAddress.Text.Trim() = String.Empty Then
            clsGeneral.ShowMessage("Please specify web address", MsgBoxStyle.Exclamation + MsgBoxStyle.OKOnly)
            Return False
        End If

        If cmbDatabaseType.Text.Trim = clsEnums.DatabaseTypes.SQL.ToString Then
            ' Validate SQL settings
            If txtSQLServerName.Text = String.Empty Then
                clsGeneral.ShowMessage("Please specify server name", MsgBoxStyle.Exclamation + MsgBoxStyle.OKOnly)
                Return False
            End If
            If txtSQLDatabaseName.Text.Trim = String.Empty Then
                clsGeneral.ShowMessage("Please specify database name", MsgBoxStyle.Exclamation + MsgBoxStyle.OKOnly)
                Return False
            End If
        Else
            ' Validate Access database path
            If txtAccessDatabasePath.Text.Trim() = String.Empty Then
                clsGeneral.ShowMessage("Please specify access database path", MsgBoxStyle.Exclamation + MsgBoxStyle.OKOnly)
                Return False
            End If
        End If

        Return True
    End Function

#End Region

#Region " Control Events "

    ''' <summary>
    ''' SaveSettings handles its own exceptions, so the dialog closes with DialogResult.OK even when
    ''' saving showed an error.
    ''' </summary>
    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        'Valider verdier
        If Not ValidateSettings() Then Exit Sub
        'Lagre verdier
        SaveSettings()
        'Lukk skjemaet
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub cmbDatabaseType_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbDatabaseType.SelectedIndexChanged
        If cmbDatabaseType.Text = clsEnums.DatabaseTypes.SQL.ToString Then
            gbSQLDatabase.Visible = True
            gbAccessDatabase.Visible = False
        Else
            gbSQLDatabase.Visible = False
            gbAccessDatabase.Visible = True
        End If
    End Sub

    ''' <summary>
    ''' This handler serves both test buttons. It checks only the fields needed to build a
    ''' connection, then tries what is on screen without saving it. The Finally block restores the
    ''' cursor on the Exit Sub paths too, because leaving a Try block still runs its Finally.
    ''' </summary>
    Private Sub btnTestConnection_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnTestConnection.Click, btnAccessTestConnection.Click
        Try
            Me.Cursor = Cursors.WaitCursor
            ' Check settings for SQL server
            If cmbDatabaseType.Text.Trim = clsEnums.DatabaseTypes.SQL.ToString Then
                If txtSQLServerName.Text = String.Empty Then
                    clsGeneral.ShowMessage("Please specify server name", MsgBoxStyle.Exclamation + MsgBoxStyle.OKOnly)
                    Exit Sub
                End If
                If txtSQLDatabaseName.Text.Trim = String.Empty Then
                    clsGeneral.ShowMessage("Please specify database name", MsgBoxStyle.Exclamation + MsgBoxStyle.OKOnly)
                    Exit Sub
                End If
            Else
                If txtAccessDatabasePath.Text.Trim() = String.Empty Then
                    clsGeneral.ShowMessage("Please specify access database path", MsgBoxStyle.Exclamation + MsgBoxStyle.OKOnly)
                    Exit Sub
                End If
            End If

            ' Valid settings specified here, try & test them
            Dim databaseType As clsEnums.DatabaseTypes
            databaseType = System.Enum.Parse(GetType(clsEnums.DatabaseTypes), cmbDatabaseType.Text.Trim)

            Dim conn As clsDatabase
            Dim connectionString As String = String.Empty

            If databaseType = clsEnums.DatabaseTypes.SQL Then
                connectionString = clsAppConfig.BuildConnectionString(databaseType, txtSQLServerName.Text.Trim, CType(cmbSQLAuthenication.SelectedIndex, clsEnums.AuthModes), txtSQLDatabaseName.Text.Trim, txtSQLLogin.Text.Trim, txtSQLPassword.Text.Trim)
            Else
                ' For Access the path goes in the database argument and the server and credentials
                ' are empty strings, which matches how clsAppConfig.Database is stored.
                connectionString = clsAppConfig.BuildConnectionString(databaseType, String.Empty, CType(cmbSQLAuthenication.SelectedIndex, clsEnums.AuthModes), txtAccessDatabasePath.Text.Trim, String.Empty, String.Empty)
            End If

            conn = New clsDatabase()
            ' A successful test means TestConnection returned without throwing. Any failure goes
            ' to the Catch, which shows the full exception text.
            conn.TestConnection(connectionString)

            clsGeneral.ShowMessage("Test connection succeeded.", MsgBoxStyle.OKOnly + MsgBoxStyle.Information)

        Catch ex As Exception
            clsGeneral.ShowMessage("Test connection failed." & Environment.NewLine & ex.ToString, MsgBoxStyle.Critical + MsgBoxStyle.OKOnly)
        Finally
            Me.Cursor = Cursors.Default
        End Try
    End Sub

    Private Sub cmbSQLAuthenication_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmbSQLAuthenication.SelectedIndexChanged
        ' The index is compared with the enum value directly, which relies on the same item order
        ' that LoadSettings and SaveSettings use.
        If cmbSQLAuthenication.SelectedIndex = clsEnums.AuthModes.SQL Then
            txtSQLLogin.Enabled = True
            txtSQLPassword.Enabled = True
        Else
            txtSQLLogin.Enabled = False
            txtSQLPassword.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' The dialog picks a folder rather than a file, and its path goes straight into the Access
    ''' database path box. Cancelling the dialog leaves the box unchanged.
    ''' </summary>
    Private Sub btnAccessPathBrowse_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAccessPathBrowse.Click

        'Browse for folder
        Dim dlgFolder As New FolderBrowserDialog
        dlgFolder.ShowNewFolderButton = False
        dlgFolder.Description = "Select syriren installtion folder"

        If dlgFolder.ShowDialog = DialogResult.OK Then
            txtAccessDatabasePath.Text = dlgFolder.SelectedPath
        End If

    End Sub

#End Region

End Class
