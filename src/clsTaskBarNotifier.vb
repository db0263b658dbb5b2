''' <summary>
''' This class shows a pop-up window at the bottom right of the screen, above the taskbar
''' </summary>
''' <remarks>It grows into view, stays, shrinks away and is then hidden.</remarks>
Public Class clsTaskBarNotifier
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Raised when the user clicks the content text
    ''' </summary>
    Public Event TextClick(ByVal sender As Object, ByVal e As EventArgs)

    Private Enum TaskbarStates
        Appearing
        Visible
        Disappearing
    End Enum

    ' Full size of the window and the time between two steps of its growing or shrinking
    Private Const intWindowWidth As Integer = 220
    Private Const intWindowHeight As Integer = 90
    Private Const intStepInterval As Integer = 10

    Private WithEvents objTimer As New Timer
    Private WithEvents lblContent As New Label
    Private lblTitle As New Label
    Private enumState As TaskbarStates
    Private intTimeToStay As Integer
    Private intShowStep As Integer
    Private intHideStep As Integer

    ''' <summary>
    ''' Create the window and its handle, without showing it
    ''' </summary>
    ''' <remarks>The handle lets other threads BeginInvoke on the window before it is ever shown.</remarks>
    Public Sub New()
        MyBase.New()
        Me.FormBorderStyle = Windows.Forms.FormBorderStyle.None
        Me.ShowInTaskbar = False
        Me.TopMost = True
        Me.StartPosition = FormStartPosition.Manual
        Me.BackColor = Color.White
        Me.Width = intWindowWidth

        lblTitle.Name = "lblTitle"
        lblTitle.SetBounds(8, 8, intWindowWidth - 16, 18)
        lblTitle.Font = New Font(Me.Font, FontStyle.Bold)
        lblContent.Name = "lblContent"
        lblContent.SetBounds(8, 32, intWindowWidth - 16, intWindowHeight - 40)
        lblContent.ForeColor = Color.Blue
        lblContent.Cursor = Cursors.Hand
        Me.Controls.Add(lblTitle)
        Me.Controls.Add(lblContent)

        Me.CreateHandle()
    End Sub

    ''' <summary>
    ''' Show the pop-up window
    ''' </summary>
    ''' <param name="strTitle">Title text</param>
    ''' <param name="strContent">Content text, which the user may click</param>
    ''' <param name="intTimeToShow">Time in miliseconds to grow into view</param>
    ''' <param name="intTimeToStay">Time in miliseconds to stay in full view</param>
    ''' <param name="intTimeToHide">Time in miliseconds to shrink away</param>
    ''' <remarks></remarks>
    Public Overloads Sub Show(ByVal strTitle As String, ByVal strContent As String, ByVal intTimeToShow As Integer, _
        ByVal intTimeToStay As Integer, ByVal intTimeToHide As Integer)
        lblTitle.Text = strTitle
        lblContent.Text = strContent
        Me.intTimeToStay = intTimeToStay
        intShowStep = Math.Max(1, intWindowHeight * intStepInterval \ Math.Max(1, intTimeToShow))
        intHideStep = Math.Max(1, intWindowHeight * intStepInterval \ Math.Max(1, intTimeToHide))

        enumState = TaskbarStates.Appearing
        SetHeight(intShowStep)
        MyBase.Show()
        objTimer.Interval = intStepInterval
        objTimer.Start()
    End Sub

    ''' <summary>
    ''' Set the height, keeping the window at the bottom right of the working area
    ''' </summary>
    ''' <param name="intHeight">Height to set</param>
    ''' <remarks></remarks>
    Private Sub SetHeight(ByVal intHeight As Integer)
        Dim rectWorkingArea As Rectangle = Screen.PrimaryScreen.WorkingArea
        Me.SetBounds(rectWorkingArea.Right - intWindowWidth, rectWorkingArea.Bottom - intHeight, intWindowWidth, intHeight)
    End Sub

    Private Sub objTimer_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles objTimer.Tick
        Select Case enumState
            Case TaskbarStates.Appearing
                SetHeight(Math.Min(intWindowHeight, Me.Height + intShowStep))
                If Me.Height >= intWindowHeight Then
                    enumState = TaskbarStates.Visible
                    objTimer.Interval = Math.Max(1, intTimeToStay)
                End If
            Case TaskbarStates.Visible
                enumState = TaskbarStates.Disappearing
                objTimer.Interval = intStepInterval
            Case TaskbarStates.Disappearing
                If Me.Height > intHideStep Then
                    SetHeight(Me.Height - intHideStep)
                Else
                    Me.Hide()
                End If
        End Select
    End Sub

    Protected Overrides Sub OnVisibleChanged(ByVal e As EventArgs)
        ' A hidden window stops growing or shrinking
        If Not Me.Visible Then objTimer.Stop()
        MyBase.OnVisibleChanged(e)
    End Sub

    Private Sub lblContent_Click(ByVal sender As Object, ByVal e As EventArgs) Handles lblContent.Click
        RaiseEvent TextClick(Me, e)
    End Sub
End Class
