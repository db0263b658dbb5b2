Imports System.Data

Public Interface IProfile
    Inherits IReadOnlyProfile

    'Standard getters:
    'Inherited from the IReadonlyProfile
    'Overload for each type, providing a default value to be used if the entry is missing
    'In the event it overloads a inherited call there MUST be a default value

    'Standard setters:
    'Saves an entry into a section      
    Sub SetValue(ByVal section As String, ByVal entry As String, ByVal value As Object)
    'Removes an entry
    Sub RemoveEntry(ByVal section As String, ByVal entry As String)
    'Removes a section
    Sub RemoveSection(ByVal section As String)

    'BackwardsCompatible Setter
    'Will write the Dataset back to disk
    Sub SetDataSet(ByVal ds As DataSet)

    'Provides a Readonly Clone
    Overloads Function CloneReadOnly() As IReadOnlyProfile

End Interface
