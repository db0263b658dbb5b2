Imports System.Data.OleDb

''' <summary>
''' This class contains database related methods
''' </summary>
''' <remarks></remarks>
Public Class clsDatabase
    Private objOledbConnection As OleDbConnection = Nothing

    ''' <summary>
    ''' Open a database connection
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub OpenConnection()
        If Not objOledbConnection Is Nothing Then
            If objOledbConnection.State = ConnectionState.Open Then
                objOledbConnection.Close()
            End If
            objOledbConnection.Dispose()
        End If

        objOledbConnection = New OleDbConnection(clsAppConfig.ConnectionString)
        objOledbConnection.Open()
    End Sub

    ''' <summary>
    ''' Close a database connection
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub CloseConnection()
        If Not objOledbConnection Is Nothing Then
            If objOledbConnection.State = ConnectionState.Open Then
                objOledbConnection.Close()
            End If
            objOledbConnection.Dispose()
        End If
    End Sub

    ''' <summary>
    ''' Check whether user exists in the database
    ''' </summary>
    ''' <param name="strUsername">Username to check</param>
    ''' <param name="strPassword">Password to check</param>
    ''' <returns>True if user exists and False if otherwise</returns>
    ''' <remarks></remarks>
    Public Function IsUserExists(ByVal strUsername As String, ByVal strPassword As String) As Boolean
        Dim strSQL As String = "SELECT COUNT(*) FROM [operator] WHERE [operator_id] = ? AND [operator_secret] = ?"

        Try
            OpenConnection()

            ' Ceate command
            Dim oleCmd As OleDbCommand = New OleDbCommand(strSQL, objOledbConnection)
            oleCmd.CommandType = CommandType.Text
            oleCmd.Parameters.Add("operator_id", OleDbType.VarChar).Value = strUsername
            oleCmd.Parameters.Add("operator_secret", OleDbType.VarChar).Value = strPassword

            ' Execute command
            Dim totalRecords As Int16 = Convert.ToInt16(oleCmd.ExecuteScalar)
            oleCmd.Dispose()

            If totalRecords > 0 Then
                ' True if user found
                Return True
            Else
                ' Return false if otherwise
                Return False
            End If
        Catch ex As Exception
            clsGeneral.Log(ex.ToString)
            Return False
        Finally
            CloseConnection()
        End Try
    End Function

    ''' <summary>
    ''' Get call count that is new for this user
    ''' </summary>
    ''' <param name="strUserName">Username of user to check for </param>
    ''' <returns>Call count</returns>
    ''' <remarks></remarks>
    Public Function SelectNewCallCount(ByVal strUserName As String) As Integer
        Dim strSQL As String = "SELECT COUNT(*) FROM [call] WHERE [call_operatorid] = ? AND [call_newident] = 'Y' AND [call_status] <> 'Closed' "
        Try
            OpenConnection()

            ' Ceate command
            Dim oleCmd As OleDbCommand = New OleDbCommand(strSQL, objOledbConnection)
            oleCmd.CommandType = CommandType.Text
            oleCmd.Parameters.Add("call_operatorid", OleDbType.VarChar).Value = strUserName

            ' Execute command
            Dim intTotalRecords As Integer = Convert.ToInt32(oleCmd.ExecuteScalar)
            oleCmd.Dispose()

            Return intTotalRecords
        Catch ex As Exception
            clsGeneral.Log(ex.ToString)
            Return 0
        Finally
            CloseConnection()
        End Try
    End Function

    ''' <summary>
    ''' Update new call status and set it to old (flags them as N)
    ''' </summary>
    ''' <param name="strUserName">Username of user to update</param>
    ''' <remarks></remarks>
    Public Sub UpdateNewCallStatus(ByVal strUserName As String)
        Dim strSQL As String = "UPDATE [call] SET [call_newident] = 'N' WHERE [call_operatorid] = ? AND [call_status] <> 'Closed' "
        Try
            OpenConnection()

            ' Ceate command
            Dim oleCmd As OleDbCommand = New OleDbCommand(strSQL, objOledbConnection)
            oleCmd.CommandType = CommandType.Text
            oleCmd.Parameters.Add("call_operatorid", OleDbType.VarChar).Value = strUserName

            ' Execute command
            oleCmd.ExecuteNonQuery()
        Catch ex As Exception
            clsGeneral.Log(ex.ToString)
        Finally
            CloseConnection()
        End Try
    End Sub

    ''' <summary>
    ''' Test connection to database using connection string passed
    ''' </summary>
    ''' <param name="strConnectionString">Connection string to test for</param>
    ''' <remarks>Use this before calling only</remarks>
    Public Sub TestConnection(ByVal strConnectionString As String)
        Dim strSQL As String = "SELECT COUNT(*) FROM [operator]"

        ' Open connection
        objOledbConnection = New OleDbConnection(strConnectionString)
        Dim oleCmd As OleDbCommand = Nothing
        Try
            objOledbConnection.Open()

            ' Ceate command
            oleCmd = New OleDbCommand(strSQL, objOledbConnection)
            oleCmd.CommandType = CommandType.Text

            ' Execute command
            oleCmd.ExecuteScalar()
        Finally
            ' Close command and connection, also when the test fails
            If Not oleCmd Is Nothing Then oleCmd.Dispose()
            objOledbConnection.Close()
            objOledbConnection.Dispose()
        End Try
    End Sub
End Class
