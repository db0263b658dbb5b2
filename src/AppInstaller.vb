Imports System

''' <summary>
''' RunInstaller(True) lets installer tools find this class and run it during install and uninstall.
''' </summary>
<System.ComponentModel.RunInstallerAttribute(true)> Public Class AppInstaller
    Inherits System.Configuration.Install.Installer

#Region " Component Designer generated code "

    'Required by the Component Designer
    Private components As System.ComponentModel.IContainer

    Public Sub New()
        MyBase.New()

        'This call is required by the Component Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call
    End Sub

    'Component overrides dispose to clean up the component list.
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Component Designer
    'Do not modify using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponent()
        components = New System.ComponentModel.Container
    End Sub

#End Region

    'Overrides the base method to insert some code before applying uniinstallation
    Protected Overrides Sub OnBeforeUninstall(ByVal savedState As System.Collections.IDictionary)
        MyBase.OnBeforeUninstall(savedState)

        'This part tries to close all application's processes before proceeding!
        Try
            'get an array of pocesses that has this application by the application name
            Dim aryProcess As Process() = Process.GetProcessesByName("ixtaZo")

            'if we have some process(es) then apply this code otherwise just skip
            If Not aryProcess Is Nothing AndAlso aryProcess.Length > 0 Then
                ' The name is compared without the .exe extension, so it has to match the
                ' executable's file name.
                Dim objProcess As Process
                ' Kill ends each copy at once, with no chance to close cleanly. An error on one
                ' copy jumps to the empty Catch, which leaves the remaining copies running while
                ' uninstall carries on.
                For Each objProcess In aryProcess
                    'close that process
                    objProcess.Kill()
                Next
            End If

        Catch
            'do nothing when errors
        End Try
    End Sub

End Class
