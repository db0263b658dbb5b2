Imports System.Reflection
Imports System.Threading
Imports Mono.Data.Sqlite

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

''' <summary>
''' Runs the program as modMain.Main starts it, once for the whole test run, and reaches into it.
''' </summary>
Friend Module TestProgram
    Public Const OperatorId As String = "jsmith"
    Public Const OperatorSecret As String = "secret"

    Private strDatabaseFolder As String = Nothing

    ' What the program showed right after Main had started
    Public blnSignedInAtStart As Boolean
    Public strTrayTextAtStart As String

    ''' <summary>
    ''' Point the configuration at the test's helpdesk database, signed in as its operator. The first call
    ''' saves it with AutoLogin on and starts the program, which signs in at start.
    ''' </summary>
    Public Function Configure() As String
        clsAppConfig.Username = OperatorId
        clsAppConfig.Password = OperatorSecret
        clsAppConfig.PollingInterval = 3600
        clsAppConfig.WebAddress = "http://localhost/syriren"
        If strDatabaseFolder Is Nothing Then
            strDatabaseFolder = NewDatabase()
            UseAccess(strDatabaseFolder)
            clsAppConfig.AutoLogin = True
            clsAppConfig.Save()

            Dim objThread As New Thread(Sub() modMain.Main(New String() {"/tray"}))
            objThread.SetApartmentState(ApartmentState.STA)
            objThread.IsBackground = True
            objThread.Start()
            WaitFor(Function() Not NotifyWindow() Is Nothing AndAlso NotifyWindow().IsHandleCreated)
            OnUi(Sub()
                     blnSignedInAtStart = clsAppConfig.IsSignIn
                     strTrayTextAtStart = TrayIcon().Text
                 End Sub)
        End If
        UseAccess(strDatabaseFolder)
        Return strDatabaseFolder
    End Function

    ''' <summary>
    ''' A new folder with an empty helpdesk database but for one operator
    ''' </summary>
    Public Function NewDatabase() As String
        Dim strFolder As String = Path.Combine(Path.GetTempPath, Path.GetRandomFileName)
        Directory.CreateDirectory(strFolder)
        Execute(strFolder, File.ReadAllText(Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "shddb.sql")) & _
            "INSERT INTO [operator] VALUES ('" & OperatorId & "', '" & OperatorSecret & "');")
        Return strFolder
    End Function

    Public Sub UseAccess(ByVal strFolder As String)
        clsAppConfig.DatabaseType = clsEnums.DatabaseTypes.Access
        clsAppConfig.Database = strFolder
        clsAppConfig.BuildConnectionString()
    End Sub

    Public Function Execute(ByVal strFolder As String, ByVal strSQL As String) As Object
        Using objConnection As New SqliteConnection("Data Source=" & Path.Combine(strFolder, "shddb.mdb"))
            objConnection.Open()
            Using objCommand As New SqliteCommand(strSQL, objConnection)
                Return objCommand.ExecuteScalar
            End Using
        End Using
    End Function

    Public Function NotifyWindow() As clsTaskBarNotifier
        Return Field(GetType(modMain), Nothing, "_objNotifyWindow")
    End Function

    Public Function TrayIcon() As NotifyIcon
        Return Field(GetType(clsNotifyIcon), Field(GetType(modMain), Nothing, "objNotifyIcon"), "objNotifyIcon")
    End Function

    Public Function Field(ByVal objType As Type, ByVal objInstance As Object, ByVal strName As String) As Object
        Return objType.GetField(strName, BindingFlags.NonPublic Or BindingFlags.Static Or BindingFlags.Instance).GetValue(objInstance)
    End Function

    ''' <summary>
    ''' Run on the program's UI thread and wait for the end
    ''' </summary>
    Public Sub OnUi(ByVal objAction As Action)
        NotifyWindow().Invoke(objAction)
    End Sub

    ''' <summary>
    ''' Start on the program's UI thread without waiting, for what opens a modal dialog
    ''' </summary>
    Public Sub OnUiLater(ByVal objAction As Action)
        NotifyWindow().BeginInvoke(objAction)
    End Sub

    ''' <summary>
    ''' A click of the user's on the control, on the UI thread
    ''' </summary>
    Public Sub ClickOn(ByVal objControl As Control)
        OnUi(Sub() GetType(Control).GetMethod("OnClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(objControl, New Object() {EventArgs.Empty}))
    End Sub

    Public Function WaitFor(ByVal objCondition As Func(Of Boolean), Optional ByVal intMilliseconds As Integer = 10000) As Boolean
        Dim dtEnd As DateTime = DateTime.Now.AddMilliseconds(intMilliseconds)
        Do Until objCondition()
            If DateTime.Now > dtEnd Then Return False
            Thread.Sleep(50)
        Loop
        Return True
    End Function

    ''' <summary>
    ''' The open form of the given type, once it is shown
    ''' </summary>
    Public Function OpenForm(Of T As Form)() As T
        Return OpenForm(Function(objOpen) TypeOf objOpen Is T)
    End Function

    ''' <summary>
    ''' The first shown form that matches, once there is one; Nothing when none comes
    ''' </summary>
    Public Function OpenForm(ByVal objMatch As Func(Of Form, Boolean)) As Form
        Dim objForm As Form = Nothing
        WaitFor(Function()
                    For Each objOpen As Form In Application.OpenForms
                        If objOpen.Visible AndAlso objMatch(objOpen) Then objForm = objOpen : Return True
                    Next
                    Return False
                End Function)
        Return objForm
    End Function

    ''' <summary>
    ''' Wait for the message box that the program shows, close it and return its text
    ''' </summary>
    Public Function CloseMessageBox() As String
        Dim objBox As Form = OpenForm(Function(objOpen) objOpen.GetType.Name = "MessageBoxForm")
        Assert.True(Not objBox Is Nothing, "no message box was shown")
        Dim strText As String = Field(objBox.GetType, objBox, "msgbox_text")
        objBox.Invoke(New Action(AddressOf objBox.Close))
        Return strText
    End Function
End Module
