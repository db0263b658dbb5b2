' STAND-IN: the OLE DB providers SQLOLEDB.1 (SQL Server) and Microsoft.Jet.OLEDB.4.0 (Access), which Mono lacks.
' src/ixtazo.vbproj compiles this file into the program off Windows only; a Windows build uses the real OleDb.
' It holds only the members that clsDatabase calls and hands the work to SQLite through Mono.Data.Sqlite.
' The database file is the Jet Data Source, or the SQLOLEDB Initial Catalog (database name) inside the
' Data Source (server name) folder; Open fails when that file does not exist. SQLite has no logins:
' User ID, Password and Integrated Security are not checked.
Imports System.Data.Common
Imports Mono.Data.Sqlite

Namespace Global.System.Data.OleDb

    Public Enum OleDbType
        VarChar = 200
    End Enum

    Public NotInheritable Class OleDbConnection
        Implements IDisposable

        Friend ReadOnly objSqliteConnection As SqliteConnection

        Public Sub New(ByVal connectionString As String)
            Dim objOleDbBuilder As New DbConnectionStringBuilder
            objOleDbBuilder.ConnectionString = connectionString
            Dim objSqliteBuilder As New SqliteConnectionStringBuilder
            objSqliteBuilder.DataSource = objOleDbBuilder("Data Source")
            If objOleDbBuilder.ContainsKey("Initial Catalog") Then
                objSqliteBuilder.DataSource = IO.Path.Combine(objSqliteBuilder.DataSource, objOleDbBuilder("Initial Catalog"))
            End If
            objSqliteBuilder.FailIfMissing = True
            objSqliteConnection = New SqliteConnection(objSqliteBuilder.ToString)
        End Sub

        Public ReadOnly Property State() As ConnectionState
            Get
                Return objSqliteConnection.State
            End Get
        End Property

        Public Sub Open()
            objSqliteConnection.Open()
        End Sub

        Public Sub Close()
            objSqliteConnection.Close()
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            objSqliteConnection.Dispose()
        End Sub
    End Class

    Public NotInheritable Class OleDbCommand
        Implements IDisposable

        Private ReadOnly objSqliteCommand As SqliteCommand
        Private ReadOnly objParameters As OleDbParameterCollection

        Public Sub New(ByVal cmdText As String, ByVal connection As OleDbConnection)
            objSqliteCommand = New SqliteCommand(cmdText, connection.objSqliteConnection)
            objParameters = New OleDbParameterCollection(objSqliteCommand)
        End Sub

        Public Property CommandType() As CommandType
            Get
                Return objSqliteCommand.CommandType
            End Get
            Set(ByVal Value As CommandType)
                objSqliteCommand.CommandType = Value
            End Set
        End Property

        Public ReadOnly Property Parameters() As OleDbParameterCollection
            Get
                Return objParameters
            End Get
        End Property

        Public Function ExecuteScalar() As Object
            Return objSqliteCommand.ExecuteScalar()
        End Function

        Public Function ExecuteNonQuery() As Integer
            Return objSqliteCommand.ExecuteNonQuery()
        End Function

        Public Sub Dispose() Implements IDisposable.Dispose
            objSqliteCommand.Dispose()
        End Sub
    End Class

    Public NotInheritable Class OleDbParameterCollection
        Private ReadOnly objSqliteCommand As SqliteCommand

        Friend Sub New(ByVal command As SqliteCommand)
            objSqliteCommand = command
        End Sub

        ''' <summary>
        ''' Add a parameter for the next ? of the SQL: as in OLE DB, parameters bind in the order they are
        ''' added, and the name is not used.
        ''' </summary>
        Public Function Add(ByVal parameterName As String, ByVal oleDbType As OleDbType) As SqliteParameter
            Dim objParameter As New SqliteParameter(DbType.AnsiString)
            objSqliteCommand.Parameters.Add(objParameter)
            Return objParameter
        End Function
    End Class

End Namespace
