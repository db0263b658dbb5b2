''' <summary>
''' Groups nested enumerations for configuration sections, authentication modes and database types.
''' </summary>
Public Class clsEnums
    Enum ConfigSection
        Signin
        General
        Database
    End Enum

    Enum AuthModes
        Windows
        SQL
    End Enum

    Enum DatabaseTypes
        SQL
        Access
    End Enum
End Class
