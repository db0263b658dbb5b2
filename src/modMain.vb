#Region "Imports Definitions"
Imports System.Windows.Forms
Imports System.Threading

#End Region

'------------------------------------ PLEASE READ ME! --------------------------------------------

'notice that in config file if you needed then comment this line as follow:
'<!-- <add key="AutoLogin" value="1"/> -->
'then the auto login will be disabled.
'------------------------------------------------------------------------------------------------

''' <summary>
''' Tray application with no main form. Its state lives in module fields that are shared by the UI
''' thread and the timer callbacks.
''' </summary>
Friend Module modMain

#Region "Private Properties"

    ''' <summary>
    ''' Holds pop-up notify (Custom) object.
    ''' </summary>
    ''' <remarks></remarks>
    Private WithEvents objNotifyWindow As clsTaskBarNotifier

    ''' <summary>
    ''' Holds a refrence for timer object
    ''' </summary>
    ''' <remarks></remarks>
    Private objTimer As System.Threading.Timer = Nothing

    ''' <summary>
    ''' Holds the count of new calls.
    ''' </summary>
    ''' <remarks></remarks>
    Private intNewCallCount As Integer = 0

    ''' <summary>
    ''' Holds pop-up notify (System Tray) object.
    ''' </summary>
    ''' <remarks></remarks>
    Private objNotifyIcon As clsNotifyIcon = Nothing

#End Region

#Region "Public Methods"

    ''' <summary>
    ''' This is an application enterance point (main).
    ''' </summary>
    ''' <remarks></remarks>
    <STAThread()> _
    Sub Main(ByVal args As String())
        Try
            'Load application configuration from disk
            clsAppConfig.Load()

            'Load System Tray icon
            objNotifyIcon = New clsNotifyIcon
            ' The tray menu stays disabled until SignIn succeeds and enables it.
            objNotifyIcon.DisableContextMenu()
            objNotifyIcon.Show()

            'Load Custom window
            objNotifyWindow = New clsTaskBarNotifier

            'check if the auto login is enabled then start the core otherwise show login form.
            If (clsAppConfig.AutoLogin And clsAppConfig.Username <> String.Empty) Then
                ' A failed auto login (the stored pair refused) falls back to the login form, as a
                ' start without auto login does.
                If Not SignIn(clsAppConfig.Username, clsAppConfig.Password) AndAlso args.Length = 0 Then
                    Dim objLogin As New frmLogin() : objLogin.Show()
                End If
            Else
                ' The login form only appears when there are no command-line arguments. Otherwise
                ' the app runs with just the tray icon.
                If (args.Length = 0) Then
                    Dim objLogin As New frmLogin() : objLogin.Show()
                End If
            End If

            'Project Message Loop.
            Application.Run()
        Catch ex As Exception
            clsGeneral.ShowMessage(ex.ToString, MsgBoxStyle.Critical)
        End Try
    End Sub

    ''' <summary>
    ''' Start application timer.
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub StartTimer()
        ' The timer is created stopped and then started with Change. The module field keeps a
        ' reference, so the timer is not garbage collected while polling.
        objTimer = New System.Threading.Timer(AddressOf TimerFire, Nothing, Timeout.Infinite, Timeout.Infinite)
        ' PollingInterval is in seconds. For example, 60 gives a first check after 60000 ms and
        ' another every 60000 ms after that.
        objTimer.Change(clsAppConfig.PollingInterval * 1000, clsAppConfig.PollingInterval * 1000)
    End Sub

    ''' <summary>
    ''' Stop application timer.
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub StopTimer()
        If Not objTimer Is Nothing Then
            ' Infinite on both times stops further callbacks, but a callback that is already
            ' running can still finish.
            objTimer.Change(Timeout.Infinite, Timeout.Infinite)
            objTimer.Dispose()
            objTimer = Nothing
        End If
    End Sub

    ''' <summary>
    ''' This subroutine will notify user with new calls.
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub TimerFire(ByVal udtObject As Object)
        ' Runs on a thread-pool thread, not the UI thread, so exceptions are logged rather than
        ' shown.
        Try
            Dim objDatabase As New clsDatabase

            'Select new calls count
            intNewCallCount = objDatabase.SelectNewCallCount(clsAppConfig.Username)

            'check if we have new calls or not
            If intNewCallCount > 0 Then
                If Not (objNotifyWindow Is Nothing) Then
                    Dim udtParams() As Object = {Nothing, EventArgs.Empty}
                    ' BeginInvoke moves the call onto the thread that owns the notify window. The
                    ' array supplies the sender and EventArgs that EventHandler expects.
                    objNotifyWindow.BeginInvoke(New EventHandler(AddressOf ShowNotifyPopupWindow), udtParams)
                End If
            End If

            'dispose object from memory. No need for use again :-=)
            objDatabase = Nothing
        Catch ex As Exception
            clsGeneral.Log(ex.ToString)
        End Try
    End Sub

    ''' <summary>
    ''' Show Custom pop-up window.
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub ShowNotifyPopupWindow(ByVal sender As Object, ByVal e As EventArgs)
        If Not (objNotifyWindow Is Nothing) Then
            ' Hide is called even if the popup is still showing from an earlier poll, before it is
            ' shown again.
            objNotifyWindow.Hide()
            ' The count is read when this runs on the UI thread, so it may already hold a later
            ' poll's value.
            objNotifyWindow.Show(clsAppConfig.ApplicationName, "You have [" & intNewCallCount.ToString & "] new request(s)." & Environment.NewLine & "Click here to view details.", clsAppConfig.NotifyWindowTimeToShow, clsAppConfig.NotifyWindowTimeToStay, clsAppConfig.NotifyWindowTimeToHide)
            clsMemoryManagement.FlushMemory()
        End If
    End Sub

    ''' <summary>
    ''' Sign in method.
    ''' </summary>
    ''' <param name="strUserName">Holds user name of whom login.</param>
    ''' <param name="strPassword">Holds user password of whom login.</param>
    ''' <returns>True if sign in is successful, False if failure occurs.</returns>
    ''' <remarks></remarks>
    Public Function SignIn(ByVal strUserName As String, ByVal strPassword As String) As Boolean
        Try
            'do not login if values are not set
            If strUserName = String.Empty Or strPassword = String.Empty Then
                ' An empty name or password fails without touching the database.
                Return False
            End If

            'check on database for user account.
            Dim objDatabase As New clsDatabase
            Dim blnIsValidUser As Boolean = objDatabase.IsUserExists(strUserName, strPassword)

            'if a valid user account surely sign him in
            If blnIsValidUser Then
                ' Signing out first stops the old timer, so signing in again never leaves two
                ' timers polling.
                If clsAppConfig.IsSignIn Then
                    SignOut()
                End If
                clsAppConfig.IsSignIn = True
                objNotifyIcon.EnableContextMenu()
                StartTimer()
            End If

            Return blnIsValidUser
        Catch ex As Exception
            clsGeneral.ShowMessage(ex.ToString, MsgBoxStyle.Critical)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Sign out method.
    ''' </summary>
    ''' <returns>True if sign out is successful, False if failure occurs.</returns>
    ''' <remarks></remarks>
    Public Function SignOut() As Boolean
        Try
            clsAppConfig.IsSignIn = False
            objNotifyIcon.DisableContextMenu()
            StopTimer()
            Return True
        Catch ex As Exception
            clsGeneral.Log(ex.ToString)
            Return False
        End Try
    End Function

#End Region

#Region "Events Handlers"

    Private Sub objNotifyWindow_TextClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles objNotifyWindow.TextClick
        Try
            '-----------------------------------------------------------------
            'add the code that you need to run when user clicks the popup 
            '-----------------------------------------------------------------
            Dim objDatabase As New clsDatabase
            ' Requests are marked as seen before anything else. If this update throws, the popup
            ' stays open and the page is not opened.
            objDatabase.UpdateNewCallStatus(clsAppConfig.Username)
            objNotifyWindow.Hide()
            intNewCallCount = 0
            Process.Start(clsAppConfig.GetWebAddress)
        Catch ex As Exception
            clsGeneral.Log(ex.ToString)
        End Try
    End Sub

#End Region

End Module
