''' <summary>
''' This class shows notifyicon
''' </summary>
''' <remarks></remarks>
Public Class clsNotifyIcon
    ' Declare variable
    Private objNotifyIcon As System.Windows.Forms.NotifyIcon = Nothing
    Private strNofifyIconImageRegular As String = "ixtazo.syriren.ico"
    Private strNofifyIconImageGray As String = "ixtazo.syrirengray.ico"

    ' ContextMenu items
    Private strArrayContextMenuItems() As String = _
       {"Sign in", "Sign out", "My open requests", "Configuration", "-", "About", "Exit"}

    ''' <summary>
    ''' Show tray notification icon
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub New()
        ' Create NotifyIcon object and set its properties
        objNotifyIcon = New System.Windows.Forms.NotifyIcon()

        ' Set notifyicon image and contextmenu
        objNotifyIcon.Icon = New Icon(System.Reflection.Assembly.GetExecutingAssembly.GetManifestResourceStream(strNofifyIconImageGray))
        objNotifyIcon.ContextMenu = GetContextMenu()
    End Sub

    ''' <summary>
    ''' Show the notifyicon
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub Show()
        ' Set visible property
        objNotifyIcon.Visible = True
    End Sub

    ''' <summary>
    ''' Hide the notifyicon
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub Hide()
        ' Set invisible property
        objNotifyIcon.Visible = False
    End Sub

    ''' <summary>
    ''' Enable notifyIcon context menu
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub EnableContextMenu()
        ' Change text
        objNotifyIcon.Text = clsAppConfig.ApplicationName & " - Signed in"

        ' Change icon
        ChangeIcon(strNofifyIconImageRegular)

        ' Enable certain context menu commands
        objNotifyIcon.ContextMenu.MenuItems(0).Enabled = False
        objNotifyIcon.ContextMenu.MenuItems(1).Enabled = True
        objNotifyIcon.ContextMenu.MenuItems(2).Enabled = True
    End Sub

    ''' <summary>
    ''' Disable notifyIcon context menu
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub DisableContextMenu()
        ' Change text
        objNotifyIcon.Text = clsAppConfig.ApplicationName & " - Not signed in"

        ' Change icon
        ChangeIcon(strNofifyIconImageGray)

        ' Disable certain context menu commands
        objNotifyIcon.ContextMenu.MenuItems(0).Enabled = True
        objNotifyIcon.ContextMenu.MenuItems(1).Enabled = False
        objNotifyIcon.ContextMenu.MenuItems(2).Enabled = False
    End Sub

    ''' <summary>
    ''' Show the embedded icon of this name; its resource stream is closed once read and the icon it replaces freed
    ''' </summary>
    ''' <param name="strIconResourceName">Manifest resource name of the icon</param>
    Private Sub ChangeIcon(ByVal strIconResourceName As String)
        Dim objOldIcon As Icon = objNotifyIcon.Icon
        Using objIconStream As IO.Stream = System.Reflection.Assembly.GetExecutingAssembly.GetManifestResourceStream(strIconResourceName)
            objNotifyIcon.Icon = New Icon(objIconStream)
        End Using
        objOldIcon.Dispose()
    End Sub

    ''' <summary>
    ''' Create a custom context menu
    ''' </summary>
    ''' <returns>ContextMenu object</returns>
    ''' <remarks></remarks>
    Private Function GetContextMenu() As ContextMenu
        Dim contextMenu As New ContextMenu()
        Dim menuItem As MenuItem

        ' Create each of the menu commands
        For Each strMenuItemText As String In strArrayContextMenuItems
            ' Create menu item
            menuItem = New MenuItem(strMenuItemText, _
                New System.EventHandler(AddressOf OnNotifyIconContextMenuClick))

            ' Add menu item
            contextMenu.MenuItems.Add(menuItem)
        Next
        Return contextMenu
    End Function

    ''' <summary>
    ''' Handle event from contextmenu
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub OnNotifyIconContextMenuClick(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim menuItem As MenuItem = CType(sender, System.Windows.Forms.MenuItem)

        ' Determine which menu item is clicked
        Select Case menuItem.Text
            Case "Sign in"
                Dim objfrmLogin As frmLogin = New frmLogin()
                objfrmLogin.ShowDialog()
                objfrmLogin.Dispose()

            Case "Sign out"
                SignOut()

            Case "My open requests"
                System.Diagnostics.Process.Start(clsAppConfig.GetWebAddress)

            Case "Configuration"
                Dim objfrmSettings As frmSettings = New frmSettings
                If objfrmSettings.ShowDialog = Windows.Forms.DialogResult.OK Then
                    ' Sign out and sign in again if already sign in
                    If clsAppConfig.IsSignIn Then
                        SignOut()
                        SignIn(clsAppConfig.Username, clsAppConfig.Password)
                    End If
                End If
                objfrmSettings.Dispose()

            Case "About"
                Dim objFrmAbout As frmAbout = New frmAbout()
                objFrmAbout.ShowDialog()
                objFrmAbout.Dispose()
                objFrmAbout = Nothing

            Case "Exit"
                ' Hide the tray icon
                objNotifyIcon.Visible = False

                ' Sign out
                SignOut()

                ' Exit the application
                Application.Exit()
        End Select

        ' Free up memory
        clsMemoryManagement.FlushMemory()
    End Sub
End Class
