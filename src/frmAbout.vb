''' <summary>
''' Shows an about dialog titled with the configured application name, closing on OK and opening the
''' target held in the link label's Tag when clicked.
''' </summary>
Public Class frmAbout

    Public Sub New()
        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()
    End Sub

    Private Sub frmAbout_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.Text = clsAppConfig.ApplicationName
    End Sub

    Private Sub btnOK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnOK.Click
        Me.Close()
    End Sub

    Private Sub lnklablSyriRen_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lnklablSyriRen.LinkClicked
        ' An unset Tag makes ToString throw here.
        Process.Start(Me.lnklablSyriRen.Tag.ToString)
    End Sub

End Class
