''' <summary>
''' The new-request pop-up as modMain drives it.
''' </summary>
Public Class PopupTests

    Private Function NewPopup() As clsTaskBarNotifier
        Dim objPopup As clsTaskBarNotifier = Nothing
        Configure()
        ' The popup is created on the UI thread, so the window and its handle belong to that
        ' thread.
        OnUi(Sub() objPopup = New clsTaskBarNotifier)
        Return objPopup
    End Function

    <Fact>
    Public Sub NeverShownPopup_TakesBeginInvokeFromAnotherThread()
        Dim objPopup As clsTaskBarNotifier = NewPopup()
        Dim blnRan As Boolean = False

        ' This is called from the test thread on a window that was never shown, and the delegate
        ' must still run.
        objPopup.BeginInvoke(New EventHandler(Sub(sender, e) blnRan = True), New Object() {Nothing, EventArgs.Empty})

        Assert.True(WaitFor(Function() blnRan))
        Assert.False(objPopup.Visible)
    End Sub

    <Fact>
    Public Sub Show_ShowsTitleAndContentAtTheBottomRightThenHides()
        Dim objPopup As clsTaskBarNotifier = NewPopup()
        Dim intClicks As Integer = 0
        AddHandler objPopup.TextClick, Sub(sender, e) intClicks += 1

        ' With 100 ms to show, each 10 ms step grows the window by 90 * 10 \ 100 = 9 pixels, so it
        ' reaches the full 90 in ten steps. It then stays 500 ms and shrinks at the same rate.
        OnUi(Sub() objPopup.Show(clsAppConfig.ApplicationName, "You have [2] new request(s)." & Environment.NewLine & "Click here to view details.", 100, 500, 100))

        Assert.True(objPopup.Visible)
        Assert.Equal(clsAppConfig.ApplicationName, objPopup.Controls("lblTitle").Text)
        Assert.StartsWith("You have [2] new request(s).", objPopup.Controls("lblContent").Text)
        Assert.True(WaitFor(Function() objPopup.Height = 90, 2000))
        Assert.Equal(Screen.PrimaryScreen.WorkingArea.Right, objPopup.Right)
        Assert.Equal(Screen.PrimaryScreen.WorkingArea.Bottom, objPopup.Bottom)
        ClickOn(objPopup.Controls("lblContent"))
        Assert.Equal(1, intClicks)
        ' Growing, staying and shrinking take roughly 700 ms, well inside 3000.
        Assert.True(WaitFor(Function() Not objPopup.Visible, 3000))
    End Sub
End Class
