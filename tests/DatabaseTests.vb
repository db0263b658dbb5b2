''' <summary>
''' Sign in, polling and marking requests seen, through clsDatabase on the test's helpdesk database.
''' </summary>
Public Class DatabaseTests

    ''' <summary>
    ''' modMain.SignIn runs through OnUi, and its result is carried out in a captured local.
    ''' </summary>
    Private Function SignIn(ByVal strUserName As String, ByVal strPassword As String) As Boolean
        Dim blnResult As Boolean
        OnUi(Sub() blnResult = modMain.SignIn(strUserName, strPassword))
        Return blnResult
    End Function

    <Fact>
    Public Sub SignIn_TakesOnlyTheStoredOperatorAndSecret()
        Dim strFolder As String = Configure()
        ' This adds an operator whose stored secret is empty, used by the last assert.
        Execute(strFolder, "INSERT INTO [operator] VALUES ('nobody', '')")

        Assert.True(SignIn(OperatorId, OperatorSecret))
        Assert.True(clsAppConfig.IsSignIn)
        ' Signing out first makes the IsSignIn check below reflect only the failed attempt.
        OnUi(Sub() modMain.SignOut())
        Assert.False(SignIn(OperatorId, "wrong"))
        Assert.False(clsAppConfig.IsSignIn)
        ' An operator whose secret is empty would be found, so this shows that the database is not asked
        Assert.False(SignIn("nobody", String.Empty))
    End Sub

    <Fact>
    Public Sub SelectNewCallCount_CountsTheOperatorsNewCallsThatAreNotClosed()
        Dim strFolder As String = Configure()
        Execute(strFolder, "DELETE FROM [call]; INSERT INTO [call] VALUES ('jsmith', 'Y', 'Open'), ('jsmith', 'Y', 'Pending'), " & _
            "('jsmith', 'N', 'Open'), ('jsmith', 'Y', 'Closed'), ('other', 'Y', 'Open')")

        ' Of the five rows, only the operator's two with flag 'Y' and status Open or Pending
        ' count. The 'N' row, the Closed row and the other operator's row are left out, which
        ' gives 2.
        Assert.Equal(2, New clsDatabase().SelectNewCallCount(OperatorId))
    End Sub

    <Fact>
    Public Sub UpdateNewCallStatus_MarksTheOperatorsOpenCallsSeenAndLeavesClosedOnes()
        Dim strFolder As String = Configure()
        Execute(strFolder, "DELETE FROM [call]; INSERT INTO [call] VALUES ('jsmith', 'Y', 'Open'), ('jsmith', 'Y', 'Closed'), ('other', 'Y', 'Open')")

        ' Call lets a method on a New expression stand as a statement.
        Call New clsDatabase().UpdateNewCallStatus(OperatorId)

        ' None of the operator's Open rows keeps 'Y', while the Closed row and the other
        ' operator's row keep it. The update is therefore limited to this operator's calls that
        ' are not closed.
        Assert.Equal(0L, Execute(strFolder, "SELECT COUNT(*) FROM [call] WHERE [call_operatorid] = 'jsmith' AND [call_status] = 'Open' AND [call_newident] = 'Y'"))
        Assert.Equal("Y", Execute(strFolder, "SELECT [call_newident] FROM [call] WHERE [call_status] = 'Closed'"))
        Assert.Equal("Y", Execute(strFolder, "SELECT [call_newident] FROM [call] WHERE [call_operatorid] = 'other'"))
    End Sub

    <Fact>
    Public Sub TestConnection_ThrowsForAFolderWithoutTheDatabase()
        Dim strEmptyFolder As String = Path.Combine(Path.GetTempPath, Path.GetRandomFileName)
        Directory.CreateDirectory(strEmptyFolder)
        Dim objDatabase As New clsDatabase

        ' An Access connection string on the configured folder must open without throwing.
        objDatabase.TestConnection(clsAppConfig.BuildConnectionString(clsEnums.DatabaseTypes.Access, String.Empty, clsEnums.AuthModes.SQL, Configure(), String.Empty, String.Empty))
        Assert.ThrowsAny(Of Exception)(Sub() objDatabase.TestConnection(clsAppConfig.BuildConnectionString(clsEnums.DatabaseTypes.Access, String.Empty, clsEnums.AuthModes.SQL, strEmptyFolder, String.Empty, String.Empty)))
        ' A SQL connection string whose server is a folder without the database file fails as
        ' well.
        Assert.ThrowsAny(Of Exception)(Sub() objDatabase.TestConnection(clsAppConfig.BuildConnectionString(clsEnums.DatabaseTypes.SQL, strEmptyFolder, clsEnums.AuthModes.SQL, "shddb.mdb", "sa", "pw")))
        ' The failed attempts must not leave a new database file behind.
        Assert.False(File.Exists(Path.Combine(strEmptyFolder, "shddb.mdb")))
    End Sub

    <Fact>
    Public Sub DatabaseErrors_AreWrittenToTheLog()
        Dim strLog As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "log.txt")
        Configure()
        ' The log is deleted after Configure, so anything in it comes from the call below.
        File.Delete(strLog)
        UseAccess(Path.Combine(Path.GetTempPath, Path.GetRandomFileName))

        ' With an Access path that does not exist, SelectNewCallCount returns 0 instead of
        ' throwing, and it logs an entry that names itself.
        Assert.Equal(0, New clsDatabase().SelectNewCallCount(OperatorId))
        Assert.Contains("SelectNewCallCount", File.ReadAllText(strLog))
    End Sub

    <Fact>
    Public Sub Poll_WithNewCallsShowsThePopupAndItsClickMarksThemSeen()
        Dim strFolder As String = Configure()
        Execute(strFolder, "DELETE FROM [call]; INSERT INTO [call] VALUES ('jsmith', 'Y', 'Open'), ('jsmith', 'Y', 'Open'), ('jsmith', 'Y', 'Open')")
        Dim objWindow As clsTaskBarNotifier = NotifyWindow()
        Dim objContent As Label = objWindow.Controls("lblContent")
        ' The window is hidden first, so the Visible check below can pass only if the poll shows
        ' it.
        OnUi(Sub() objWindow.Hide())

        ' TimerFire is called from the test thread, not the UI thread, and the window appears
        ' later; hence WaitFor.
        modMain.TimerFire(Nothing)

        Assert.True(WaitFor(Function() objWindow.Visible))
        ' Three new open calls give the count [3] in the text.
        Assert.StartsWith("You have [3] new request(s).", objContent.Text)
        ' Clicking the content hides the window and marks all three calls seen.
        ClickOn(objContent)
        Assert.False(objWindow.Visible)
        Assert.Equal(0L, Execute(strFolder, "SELECT COUNT(*) FROM [call] WHERE [call_newident] = 'Y'"))
        ' The page that the click opens gets the operator's pair as query values, encoded
        clsAppConfig.Password = "p&ss=1 #x"
        ' Each reserved character is percent-encoded: "&" becomes %26, "=" becomes %3D, the space
        ' becomes %20 and "#" becomes %23. As a result the password can neither split nor end the
        ' query.
        Assert.Equal("http://localhost/syriren/alerter/validatepassword.asp?logonid=jsmith&password=p%26ss%3D1%20%23x", clsAppConfig.GetWebAddress)
    End Sub
End Class
