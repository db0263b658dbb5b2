Imports System.Text
Imports System.IO

''' <summary>
''' This class stores general function used in this project
''' </summary>
''' <remarks></remarks>
Public Class clsGeneral
    Private Shared LogFileName As String = "log.txt"

    ''' <summary>
    ''' Log the string into log.txt file
    ''' </summary>
    ''' <param name="StringToLog">String to be logged</param>
    ''' <remarks></remarks>
    Public Shared Sub Log(ByVal StringToLog As String)
        ' Full path
        Dim strFullLogFilePath As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, LogFileName)

        ' Open and append to file
        Try
            Dim objStreamWriter As StreamWriter = New StreamWriter(strFullLogFilePath, True)
            objStreamWriter.WriteLine(Now() & Environment.NewLine & _
                StringToLog & Environment.NewLine & _
                "------------------------------------------------------------------------")
            objStreamWriter.Close()
        Catch ex As Exception
            WriteEventLogEntry(ex.ToString, EventLogEntryType.Error)
        End Try
    End Sub

    ''' <summary>
    ''' Write into event log system
    ''' </summary>
    ''' <param name="messageString">Message to write</param>
    ''' <param name="logType">Type of message to write</param>
    ''' <remarks></remarks>
    Public Shared Sub WriteEventLogEntry(ByVal messageString As String, ByVal logType As EventLogEntryType)
        ' Create event log source if not exist
        Try
            ' Create event source if not exist
            If Not System.Diagnostics.EventLog.SourceExists(clsAppConfig.ApplicationName) Then
                System.Diagnostics.EventLog.CreateEventSource(clsAppConfig.ApplicationName, "Application")
            End If

            ' Write to event log
            System.Diagnostics.EventLog.WriteEntry(clsAppConfig.ApplicationName, messageString, logType)
        Catch ex As Exception
            ' Do nothing. Perhaps service is turned off.
        End Try
    End Sub

    ''' <summary>
    ''' Show messagebox with custom application name
    ''' </summary>
    ''' <param name="MessageString">Message to display</param>
    ''' <param name="MsgType">Type of messagebox</param>
    ''' <remarks></remarks>
    Public Shared Sub ShowMessage(ByVal MessageString As String, ByVal MsgType As MsgBoxStyle)
        MsgBox(MessageString, MsgType, clsAppConfig.ApplicationName)
    End Sub

    ''' <summary>
    ''' Encrypt string by highest value char
    ''' </summary>
    ''' <param name="stringToEncrypt">String to encrypt</param>
    ''' <returns>Encrypted string</returns>
    ''' <remarks></remarks>
    Public Shared Function Encrypt(ByVal stringToEncrypt As String) As String
        If stringToEncrypt = String.Empty Then
            Return String.Empty
        End If

        Dim strBuilder As StringBuilder = New StringBuilder
        For i As Integer = 0 To stringToEncrypt.Length - 1
            strBuilder.Append(Chr(Asc(stringToEncrypt.Substring(i, 1)) - i))
        Next
        Return strBuilder.ToString
    End Function

    ''' <summary>
    ''' Decrypt string by highest value char
    ''' </summary>
    ''' <param name="stringToDecrypt">String to decrypt</param>
    ''' <returns>Decrypted string</returns>
    ''' <remarks></remarks>
    Public Shared Function Decrypt(ByVal stringToDecrypt As String) As String
        If stringToDecrypt = String.Empty Then
            Return String.Empty
        End If

        Dim strBuilder As StringBuilder = New StringBuilder
        For i As Integer = 0 To stringToDecrypt.Length - 1
            strBuilder.Append(Chr(Asc(stringToDecrypt.Substring(i, 1)) + i))
        Next
        Return strBuilder.ToString
    End Function
End Class
