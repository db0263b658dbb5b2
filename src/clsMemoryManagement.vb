''' <summary>
''' This class performs memory management
''' </summary>
''' <remarks></remarks>
Public Class clsMemoryManagement

    ' Win32 method to flush the working set of unused memory out to the page
    ' file. By calling SetProcessWorkingSetSize with -1 as the parameters.
    Private Declare Function SetProcessWorkingSetSize Lib "kernel32.dll" (ByVal process As IntPtr, _
    ByVal minimumWorkingSetSize As Integer, ByVal maximumWorkingSetSize As Integer) As Integer

    ''' <summary>
    ''' Flushes the working set, into the page file if it is currently in memory.
    ''' </summary>
    ''' <remarks>
    ''' Flushes the working set, into the page file if it is currently in memory.
    ''' This would appear to have the general effect of the freeing of an amount
    ''' of memory. When a program is minimized its memory usage shrinks to a small
    ''' amount. Reference: http://pinvoke.net/default.aspx/kernel32.SetProcessWorkingSetSize
    ''' </remarks>
    Public Shared Sub FlushMemory()
        GC.Collect()
        GC.WaitForPendingFinalizers()

        If Environment.OSVersion.Platform = PlatformID.Win32NT Then
            ' Win32 method to flush the working set of unused memory out to the page
            ' file. By calling SetProcessWorkingSetSize with -1 as the parameters.
            SetProcessWorkingSetSize(Process.GetCurrentProcess.Handle, -1, -1)
        End If
    End Sub
End Class
