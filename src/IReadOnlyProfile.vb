Imports System.Data

Public Interface IReadOnlyProfile
    Inherits System.ICloneable

    'Overload for each type and a variant that just takes the entry 
    'these will use the configured datatype if applicable
    Overloads Function GetValue(ByVal section As String, ByVal entry As String) As Object

    Overloads Function GetValue(ByVal section As String, ByVal entry As String, ByVal defaultValue As String) As String
    Overloads Function GetValue(ByVal section As String, ByVal entry As String, ByVal defaultValue As Integer) As Integer
    Overloads Function GetValue(ByVal section As String, ByVal entry As String, ByVal defaultValue As Double) As Double
    Overloads Function GetValue(ByVal section As String, ByVal entry As String, ByVal defaultValue As Boolean) As Boolean

    'Standard getters:
    'Does the entry exist?
    Function HasEntry(ByVal section As String, ByVal entry As String) As Boolean
    'Does the section exist?
    Function HasSection(ByVal section As String) As Boolean
    'Get a list of all the entries for a section
    Function GetEntryNames(ByVal section As String) As String()
    'Get a list of all the sections
    Function GetSectionNames() As String()

    'BackwardsCompatible Getters:
    Function GetDataSet() As DataSet

End Interface
