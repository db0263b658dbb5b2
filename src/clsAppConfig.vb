Imports System.Text
Imports System.IO
Imports System.Data

Public Class clsAppConfig
    ' Console constants
    Private Const m_ApplicationName As String = "syriren Alerter"
    Private Const intNotifyWindowTimeToShow As Int16 = 500
    Private Const intNotifyWindowTimeToStay As Integer = 10800000
    Private Const intNotifyWindowTimeToHide As Int16 = 500
    Private Const strAccessDatabaseName As String = "shddb.mdb"
    Private Const strWebAddressAppendString As String = "/alerter/validatepassword.asp?logonid=[#USERNAME#]&password=[#PASSWORD#]"

    ' Private constants
    Private Shared strConfigFile As String = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "configuration.ini")

    ' Properties variables
    Private Shared strUsername As String = String.Empty
    Private Shared strPassword As String = String.Empty
    Private Shared boolAutoLogin As Boolean = True
    Private Shared boolRememberPassword As Boolean = True
    Private Shared boolIsSignIn As Boolean = False
    Private Shared enumDbType As clsEnums.DatabaseTypes = clsEnums.DatabaseTypes.SQL
    Private Shared strSQLServerName As String = String.Empty
    Private Shared enumAuthMode As clsEnums.AuthModes = clsEnums.AuthModes.SQL
    Private Shared strDatabase As String = String.Empty
    Private Shared strDBUserName As String = String.Empty
    Private Shared strDBPassword As String = String.Empty
    Private Shared strConnectionString As String = String.Empty
    Private Shared strWebAddress As String = String.Empty
    Private Shared intDatabasePollingInterval As Integer = 60

    ''' <summary>
    ''' Application name
    ''' </summary>
    ''' <value>Application name</value>
    ''' <returns>Application name</returns>
    ''' <remarks></remarks>
    Public Shared ReadOnly Property ApplicationName() As String
        Get
            Return m_ApplicationName
        End Get
    End Property

    ''' <summary>
    ''' Username
    ''' </summary>
    ''' <value>Username to set</value>
    ''' <returns>Username</returns>
    ''' <remarks></remarks>
    Public Shared Property Username() As String
        Get
            Return strUsername
        End Get
        Set(ByVal Value As String)
            strUsername = Value
        End Set
    End Property

    ''' <summary>
    ''' Password
    ''' </summary>
    ''' <value>Password to set</value>
    ''' <returns>Password</returns>
    ''' <remarks></remarks>
    Public Shared Property Password() As String
        Get
            Return strPassword
        End Get
        Set(ByVal Value As String)
            strPassword = Value
        End Set
    End Property

    ''' <summary>
    ''' Auto login on or off
    ''' </summary>
    ''' <value>Value to set</value>
    ''' <returns>Value</returns>
    ''' <remarks></remarks>
    Public Shared Property AutoLogin() As Boolean
        Get
            Return boolAutoLogin
        End Get
        Set(ByVal Value As Boolean)
            boolAutoLogin = Value
        End Set
    End Property

    ''' <summary>
    ''' Remember password on or off
    ''' </summary>
    ''' <value>Value to set</value>
    ''' <returns>Value</returns>
    ''' <remarks></remarks>
    Public Shared Property RememberPassword() As Boolean
        Get
            Return boolRememberPassword
        End Get
        Set(ByVal Value As Boolean)
            boolRememberPassword = Value
        End Set
    End Property

    ''' <summary>
    ''' There are 2 states: signin or signout
    ''' </summary>
    ''' <value>Boolean to set whether signin is true or false</value>
    ''' <returns>Boolean whether signin is true or false</returns>
    Public Shared Property IsSignIn() As Boolean
        Get
            Return boolIsSignIn
        End Get
        Set(ByVal Value As Boolean)
            boolIsSignIn = Value
        End Set
    End Property

    ''' <summary>
    ''' Type of database to use
    ''' </summary>
    ''' <value>DatabaseTypes enum to set</value>
    ''' <returns>DatabaseTypes enum</returns>
    ''' <remarks></remarks>
    Public Shared Property DatabaseType() As clsEnums.DatabaseTypes
        Get
            Return enumDbType
        End Get
        Set(ByVal Value As clsEnums.DatabaseTypes)
            enumDbType = Value
        End Set
    End Property

    ''' <summary>
    ''' SQLServer name
    ''' </summary>
    ''' <value>SQLServer name to set</value>
    ''' <returns>SQLServer name</returns>
    ''' <remarks></remarks>
    Public Shared Property SQLServer() As String
        Get
            Return strSQLServerName
        End Get
        Set(ByVal Value As String)
            strSQLServerName = Value
        End Set
    End Property

    ''' <summary>
    ''' AuthMode to use
    ''' </summary>
    ''' <value>Enum AuthModes to set</value>
    ''' <returns>Enum AuthModes</returns>
    ''' <remarks></remarks>
    Public Shared Property SQLAuthMode() As clsEnums.AuthModes
        Get
            Return enumAuthMode
        End Get
        Set(ByVal Value As clsEnums.AuthModes)
            enumAuthMode = Value
        End Set
    End Property

    ''' <summary>
    ''' Database to use
    ''' </summary>
    ''' <value>Database to set</value>
    ''' <returns>Database</returns>
    ''' <remarks></remarks>
    Public Shared Property Database() As String
        Get
            Return strDatabase
        End Get
        Set(ByVal Value As String)
            strDatabase = Value
        End Set
    End Property

    ''' <summary>
    ''' Database username
    ''' </summary>
    ''' <value>Database username to set</value>
    ''' <returns>Database username</returns>
    ''' <remarks></remarks>
    Public Shared Property DatabaseUserName() As String
        Get
            Return strDBUserName
        End Get
        Set(ByVal Value As String)
            strDBUserName = Value
        End Set
    End Property

    ''' <summary>
    ''' Database password
    ''' </summary>
    ''' <value>Database password to set</value>
    ''' <returns>Database password</returns>
    ''' <remarks></remarks>
    Public Shared Property DatabasePassword() As String
        Get
            Return strDBPassword
        End Get
        Set(ByVal Value As String)
            strDBPassword = Value
        End Set
    End Property

    ''' <summary>
    ''' Connection String to use for database connection
    ''' </summary>
    ''' <value>Connection String to set</value>
    ''' <returns>Connection String to use for database connection</returns>
    ''' <remarks>Remember to run BuildConnectionString() to build Connection String</remarks>
    Public Shared Property ConnectionString() As String
        Get
            Return strConnectionString
        End Get
        Set(ByVal Value As String)
            strConnectionString = Value
        End Set
    End Property

    ''' <summary>
    ''' WebAddress to target location
    ''' </summary>
    ''' <value>WebAddress to set</value>
    ''' <returns>WebAddress</returns>
    ''' <remarks></remarks>
    Public Shared Property WebAddress() As String
        Get
            Return strWebAddress
        End Get
        Set(ByVal Value As String)
            strWebAddress = Value
        End Set
    End Property

    ''' <summary>
    ''' Database polling query interval in seconds
    ''' </summary>
    ''' <value>Interval in seconds to set</value>
    ''' <returns>Interval in seconds</returns>
    ''' <remarks></remarks>
    Public Shared Property PollingInterval() As Integer
        Get
            Return intDatabasePollingInterval
        End Get
        Set(ByVal Value As Integer)
            intDatabasePollingInterval = Value
        End Set
    End Property

    ''' <summary>
    ''' Time in miliseconds to show notify window
    ''' </summary>
    ''' <returns>Time in miliseconds</returns>
    ''' <remarks></remarks>
    Public Shared ReadOnly Property NotifyWindowTimeToShow() As Int16
        Get
            Return intNotifyWindowTimeToShow
        End Get
    End Property

    ''' <summary>
    ''' Time in miliseconds to make notify window disappear
    ''' </summary>
    ''' <returns>Time in miliseconds</returns>
    ''' <remarks></remarks>
    Public Shared ReadOnly Property NotifyWindowTimeToStay() As Integer
        Get
            Return intNotifyWindowTimeToStay
        End Get
    End Property

    ''' <summary>
    ''' Time in miliseconds to hide notify window
    ''' </summary>
    ''' <returns>Time in miliseconds</returns>
    ''' <remarks></remarks>
    Public Shared ReadOnly Property NotifyWindowTimeToHide() As Int16
        Get
            Return intNotifyWindowTimeToHide
        End Get
    End Property

    ''' <summary>
    ''' Load configuration
    ''' </summary>
    ''' <returns>True if config load is successful, False if otherwise</returns>
    ''' <remarks></remarks>
    Public Shared Function Load() As Boolean
        ' Create config file if not exists
        If Not File.Exists(strConfigFile) Then Save()

        ' If config file exists
        Dim iniProfile As Ini = New Ini(strConfigFile)

        ' Username
        strUsername = clsGeneral.Decrypt(iniProfile.GetValue(clsEnums.ConfigSection.Signin.ToString, "Username", strUsername))

        ' Password
        strPassword = clsGeneral.Decrypt(iniProfile.GetValue(clsEnums.ConfigSection.Signin.ToString, "Password", strPassword))

        ' Auto login
        boolAutoLogin = iniProfile.GetValue(clsEnums.ConfigSection.Signin.ToString, "AutoLogin", boolAutoLogin)

        ' Remember password
        boolRememberPassword = iniProfile.GetValue(clsEnums.ConfigSection.Signin.ToString, "RememberPassword", boolRememberPassword)

        ' Database type
        enumDbType = [Enum].Parse(GetType(clsEnums.DatabaseTypes), _
         iniProfile.GetValue(clsEnums.ConfigSection.Database.ToString, "Type", enumDbType.ToString))

        If enumDbType = clsEnums.DatabaseTypes.SQL Then
            ' SQL Server name
            strSQLServerName = clsGeneral.Decrypt(iniProfile.GetValue(clsEnums.ConfigSection.Database.ToString, "SQLServer", strSQLServerName))
        End If

        ' Auth mode
        enumAuthMode = [Enum].Parse(GetType(clsEnums.AuthModes), _
         iniProfile.GetValue(clsEnums.ConfigSection.Database.ToString, "AuthMode", enumAuthMode.ToString))

        ' Database
        strDatabase = clsGeneral.Decrypt(iniProfile.GetValue(clsEnums.ConfigSection.Database.ToString, "Database", strDatabase))

        ' Database username
        strDBUserName = clsGeneral.Decrypt(iniProfile.GetValue(clsEnums.ConfigSection.Database.ToString, "UserName", strDBUserName))

        ' Datahase password
        strDBPassword = clsGeneral.Decrypt(iniProfile.GetValue(clsEnums.ConfigSection.Database.ToString, "Password", strDBPassword))

        ' Connection string
        BuildConnectionString()

        ' Web address
        strWebAddress = iniProfile.GetValue(clsEnums.ConfigSection.General.ToString, "WebAddress", strWebAddress)

        ' Database polling interval
        intDatabasePollingInterval = _
            Convert.ToInt32(iniProfile.GetValue(clsEnums.ConfigSection.General.ToString, "Interval", intDatabasePollingInterval))
        iniProfile = Nothing

        Return True
    End Function

    ''' <summary>
    ''' Save a default configuration
    ''' </summary>
    ''' <returns>True if config save is successful, False if otherwise</returns>
    ''' <remarks></remarks>
    Public Shared Function Save() As Boolean
        Dim iniProfile As Ini = New Ini(strConfigFile)

        ' Signin
        iniProfile.SetValue(clsEnums.ConfigSection.Signin.ToString, "Username", clsGeneral.Encrypt(strUsername))
        If boolAutoLogin Or boolRememberPassword = True Then
            iniProfile.SetValue(clsEnums.ConfigSection.Signin.ToString, "Password", clsGeneral.Encrypt(strPassword))
        Else
            iniProfile.SetValue(clsEnums.ConfigSection.Signin.ToString, "Password", String.Empty)
        End If
        iniProfile.SetValue(clsEnums.ConfigSection.Signin.ToString, "AutoLogin", boolAutoLogin)
        iniProfile.SetValue(clsEnums.ConfigSection.Signin.ToString, "RememberPassword", boolRememberPassword)

        ' Database
        iniProfile.RemoveSection(clsEnums.ConfigSection.Database.ToString)
        iniProfile.SetValue(clsEnums.ConfigSection.Database.ToString, "Type", enumDbType.ToString)
        If enumDbType = clsEnums.DatabaseTypes.SQL Then
            iniProfile.SetValue(clsEnums.ConfigSection.Database.ToString, "SQLServer", clsGeneral.Encrypt(strSQLServerName))
        End If
        iniProfile.SetValue(clsEnums.ConfigSection.Database.ToString, "AuthMode", enumAuthMode.ToString)
        iniProfile.SetValue(clsEnums.ConfigSection.Database.ToString, "Database", clsGeneral.Encrypt(strDatabase))
        iniProfile.SetValue(clsEnums.ConfigSection.Database.ToString, "UserName", clsGeneral.Encrypt(strDBUserName))
        iniProfile.SetValue(clsEnums.ConfigSection.Database.ToString, "Password", clsGeneral.Encrypt(strDBPassword))

        ' General
        iniProfile.SetValue(clsEnums.ConfigSection.General.ToString, "WebAddress", strWebAddress)
        iniProfile.SetValue(clsEnums.ConfigSection.General.ToString, "Interval", intDatabasePollingInterval)

        ' Build connection string
        iniProfile = Nothing
        BuildConnectionString()

        Return True
    End Function

    ''' <summary>
    ''' Build connection string from current configuration
    ''' </summary>
    ''' <remarks></remarks>
    Public Shared Sub BuildConnectionString()
        strConnectionString = BuildConnectionString(enumDbType, strSQLServerName, enumAuthMode, _
            strDatabase, strDBUserName, strDBPassword)
    End Sub

    ''' <summary>
    ''' Build connection string from the given values
    ''' </summary>
    ''' <returns>Connection String</returns>
    ''' <remarks></remarks>
    Public Shared Function BuildConnectionString(ByVal dbtype As clsEnums.DatabaseTypes, _
        ByVal strSQLServerName As String, ByVal authModes As clsEnums.AuthModes, _
        ByVal strDatabase As String, ByVal strDBUserName As String, ByVal strDBPassword As String) As String
        Dim strBuilder As New StringBuilder

        ' Build sql server connection string
        If dbtype = clsEnums.DatabaseTypes.SQL Then
            If strSQLServerName = String.Empty Or strDatabase = String.Empty Then Exit Function
            If authModes = clsEnums.AuthModes.SQL Then
                strBuilder.Append("Provider=SQLOLEDB.1;Password={#PASSWORD#};" & _
                    "Persist Security Info=True;User ID={#USERNAME#};Initial Catalog={#DATABASE#};Data Source={#SQLSERVER#}")
                strBuilder.Replace("{#USERNAME#}", strDBUserName)
                strBuilder.Replace("{#PASSWORD#}", strDBPassword)
            Else
                strBuilder.Append("Provider=SQLOLEDB.1;Integrated Security=SSPI;" & _
                    "Persist Security Info=False;Initial Catalog={#DATABASE#};Data Source={#SQLSERVER#}")
            End If
            strBuilder.Replace("{#SQLSERVER#}", strSQLServerName)
            strBuilder.Replace("{#DATABASE#}", strDatabase)

            ' Build Microsoft Jet OLEDB provider connection string
        Else
            If strDatabase = String.Empty Then Exit Function
            strBuilder.Append("Provider=Microsoft.Jet.OLEDB.4.0;Password={#PASSWORD#};" & _
                "User ID={#USERNAME#};Data Source={#DATABASE#};Persist Security Info=True")
            Dim strUpdatedDataBase As String = strDatabase
            If strUpdatedDataBase.IndexOf(strAccessDatabaseName) = -1 Then
                strUpdatedDataBase = Path.Combine(strUpdatedDataBase, strAccessDatabaseName)
            End If
            strBuilder.Replace("{#DATABASE#}", strUpdatedDataBase)
            strBuilder.Replace("{#USERNAME#}", strDBUserName)
            strBuilder.Replace("{#PASSWORD#}", strDBPassword)
        End If

        Return strBuilder.ToString
    End Function

    ''' <summary>
    ''' Get web address to specific user page
    ''' </summary>
    ''' <returns>String of web address</returns>
    ''' <remarks></remarks>
    Public Shared Function GetWebAddress() As String
        Dim strBuilder As StringBuilder = New StringBuilder
        strBuilder.Append(strWebAddress & strWebAddressAppendString)
        strBuilder.Replace("[#USERNAME#]", Uri.EscapeDataString(strUsername))
        strBuilder.Replace("[#PASSWORD#]", Uri.EscapeDataString(strPassword))

        Return strBuilder.ToString
    End Function
End Class
