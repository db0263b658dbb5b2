Imports System.IO
Imports System.Data
Imports System.Collections.Generic

''' <summary>
''' Profile kept in a plain INI file: [Section] lines, each followed by its Entry=Value lines.
''' </summary>
''' <remarks>Every setter writes the file at once. Lines end in CR LF, so a value keeps any other character.</remarks>
Public Class Ini
    Implements IProfile

    ''' <summary>
    ''' Only state the profile keeps. Every member rereads or rewrites the whole file at this path
    ''' on each call, so nothing is cached and a change made through another Ini on the same file
    ''' shows up at the next read.
    ''' </summary>
    Private strFileName As String

    ''' <summary>
    ''' Profile on the given file, which need not exist yet
    ''' </summary>
    ''' <param name="fileName">Path of the INI file</param>
    ''' <remarks></remarks>
    Public Sub New(ByVal fileName As String)
        strFileName = fileName
    End Sub

#Region "Reading and writing the file"

    ''' <summary>
    ''' Read all sections and their entries from the file
    ''' </summary>
    ''' <returns>Sections by name, none when the file is missing</returns>
    ''' <remarks></remarks>
    Private Function ReadSections() As Dictionary(Of String, Dictionary(Of String, String))
        ' Section and entry names match ignoring case. A repeated header, in any case, starts a
        ' new dictionary that replaces the earlier one, so only the entries after the last such
        ' header are kept.
        Dim dicSections As New Dictionary(Of String, Dictionary(Of String, String))(StringComparer.OrdinalIgnoreCase)
        ' A missing file reads as an empty profile, which is why the constructor accepts a file
        ' that does not exist yet.
        If Not File.Exists(strFileName) Then Return dicSections

        Dim dicEntries As Dictionary(Of String, String) = Nothing
        ' Splitting on CR LF leaves an empty last item when the text ends in CR LF, as
        ' WriteSections' output does. That item matches neither branch and is skipped.
        For Each strLine As String In File.ReadAllText(strFileName).Split(New String() {vbCrLf}, StringSplitOptions.None)
            ' The split is at the first "=", so "Password=a=b" gives entry "Password" and value
            ' "a=b". Lines before any header, lines with no "=", and lines starting with "="
            ' (index 0) are dropped. A repeated entry keeps its last value.
            Dim intEquals As Integer = strLine.IndexOf("="c)
            ' The header test comes first, so a line such as "[a=b]" is a section name, not an
            ' entry.
            If strLine.StartsWith("[") AndAlso strLine.EndsWith("]") Then
                dicEntries = New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)
                dicSections(strLine.Substring(1, strLine.Length - 2)) = dicEntries
            ElseIf Not dicEntries Is Nothing AndAlso intEquals > 0 Then
                ' Nothing is trimmed: spaces around the name or the value are kept.
                dicEntries(strLine.Substring(0, intEquals)) = strLine.Substring(intEquals + 1)
            End If
        Next
        Return dicSections
    End Function

    ''' <summary>
    ''' Write all sections and their entries to the file
    ''' </summary>
    ''' <param name="dicSections">Sections by name</param>
    ''' <remarks></remarks>
    Private Sub WriteSections(ByVal dicSections As Dictionary(Of String, Dictionary(Of String, String)))
        ' The whole text is built first and then written in one call that replaces the file. Blank
        ' lines, comments and any line ReadSections dropped are lost on every write.
        Dim objWriter As New StringWriter
        ' This must match the CR LF that ReadSections splits on. With the platform default of a
        ' lone LF, the file would read back as one line and lose every section.
        objWriter.NewLine = vbCrLf
        For Each objSection As KeyValuePair(Of String, Dictionary(Of String, String)) In dicSections
            ' A section with no entries is still written as a bare header, so it survives the next
            ' read.
            objWriter.WriteLine("[" & objSection.Key & "]")
            For Each objEntry As KeyValuePair(Of String, String) In objSection.Value
                objWriter.WriteLine(objEntry.Key & "=" & objEntry.Value)
            Next
        Next
        File.WriteAllText(strFileName, objWriter.ToString)
    End Sub

#End Region

#Region "IReadOnlyProfile"

    ''' <summary>
    ''' Returns the stored String, or Nothing when the section or the entry is missing. An entry
    ''' present with an empty value returns "", not Nothing.
    ''' </summary>
    Public Overloads Function GetValue(ByVal section As String, ByVal entry As String) As Object Implements IReadOnlyProfile.GetValue
        Dim dicSections As Dictionary(Of String, Dictionary(Of String, String)) = ReadSections()
        If dicSections.ContainsKey(section) AndAlso dicSections(section).ContainsKey(entry) Then
            Return dicSections(section)(entry)
        End If
        Return Nothing
    End Function

    ''' <summary>
    ''' The default replaces only a missing entry, never an empty value.
    ''' </summary>
    Public Overloads Function GetValue(ByVal section As String, ByVal entry As String, ByVal defaultValue As String) As String Implements IReadOnlyProfile.GetValue
        Dim objValue As Object = GetValue(section, entry)
        If objValue Is Nothing Then Return defaultValue
        Return objValue
    End Function

    Public Overloads Function GetValue(ByVal section As String, ByVal entry As String, ByVal defaultValue As Integer) As Integer Implements IReadOnlyProfile.GetValue
        ' The default goes through its string form. A stored value that is not a whole number,
        ' including "", makes Convert.ToInt32 throw a FormatException.
        Return Convert.ToInt32(GetValue(section, entry, defaultValue.ToString))
    End Function

    Public Overloads Function GetValue(ByVal section As String, ByVal entry As String, ByVal defaultValue As Double) As Double Implements IReadOnlyProfile.GetValue
        Return Convert.ToDouble(GetValue(section, entry, defaultValue.ToString))
    End Function

    Public Overloads Function GetValue(ByVal section As String, ByVal entry As String, ByVal defaultValue As Boolean) As Boolean Implements IReadOnlyProfile.GetValue
        ' SetValue stores Booleans as "True" or "False", which Convert.ToBoolean reads back.
        Return Convert.ToBoolean(GetValue(section, entry, defaultValue.ToString))
    End Function

    Public Function HasEntry(ByVal section As String, ByVal entry As String) As Boolean Implements IReadOnlyProfile.HasEntry
        ' This is also true for an entry whose value is empty.
        Return Not GetValue(section, entry) Is Nothing
    End Function

    Public Function HasSection(ByVal section As String) As Boolean Implements IReadOnlyProfile.HasSection
        ' A section emptied by RemoveEntry still counts, since its header stays in the file.
        Return ReadSections().ContainsKey(section)
    End Function

    Public Function GetEntryNames(ByVal section As String) As String() Implements IReadOnlyProfile.GetEntryNames
        Dim dicSections As Dictionary(Of String, Dictionary(Of String, String)) = ReadSections()
        If Not dicSections.ContainsKey(section) Then Return New String() {}
        Return New List(Of String)(dicSections(section).Keys).ToArray
    End Function

    Public Function GetSectionNames() As String() Implements IReadOnlyProfile.GetSectionNames
        Return New List(Of String)(ReadSections().Keys).ToArray
    End Function

    ''' <summary>
    ''' The file as a DataSet: a table for each section, with a row for each entry
    ''' </summary>
    ''' <returns>DataSet with Entry and Value columns in each table</returns>
    ''' <remarks></remarks>
    Public Function GetDataSet() As DataSet Implements IReadOnlyProfile.GetDataSet
        ' Each call builds a new DataSet from a fresh read. Edits to it reach the file only
        ' through SetDataSet.
        Dim dsProfile As New DataSet
        For Each objSection As KeyValuePair(Of String, Dictionary(Of String, String)) In ReadSections()
            Dim dtSection As DataTable = dsProfile.Tables.Add(objSection.Key)
            dtSection.Columns.Add("Entry")
            dtSection.Columns.Add("Value")
            For Each objEntry As KeyValuePair(Of String, String) In objSection.Value
                dtSection.Rows.Add(objEntry.Key, objEntry.Value)
            Next
        Next
        Return dsProfile
    End Function

    Public Function Clone() As Object Implements ICloneable.Clone
        ' Clone and CloneReadOnly both return a new Ini on the same file. The copy is therefore no
        ' snapshot and sees every later write.
        Return New Ini(strFileName)
    End Function

#End Region

#Region "IProfile"

    Public Sub SetValue(ByVal section As String, ByVal entry As String, ByVal value As Object) Implements IProfile.SetValue
        ' Each setter reads, changes and rewrites the whole file in one call.
        Dim dicSections As Dictionary(Of String, Dictionary(Of String, String)) = ReadSections()
        If Not dicSections.ContainsKey(section) Then
            dicSections(section) = New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)
        End If
        ' Convert.ToString turns Nothing into "" and a Boolean into "True" or "False". An existing
        ' entry is overwritten.
        dicSections(section)(entry) = Convert.ToString(value)
        WriteSections(dicSections)
    End Sub

    Public Sub RemoveEntry(ByVal section As String, ByVal entry As String) Implements IProfile.RemoveEntry
        Dim dicSections As Dictionary(Of String, Dictionary(Of String, String)) = ReadSections()
        ' The file is rewritten only when the entry existed. The header stays even when this
        ' removes the section's last entry.
        If dicSections.ContainsKey(section) AndAlso dicSections(section).Remove(entry) Then
            WriteSections(dicSections)
        End If
    End Sub

    Public Sub RemoveSection(ByVal section As String) Implements IProfile.RemoveSection
        Dim dicSections As Dictionary(Of String, Dictionary(Of String, String)) = ReadSections()
        If dicSections.Remove(section) Then WriteSections(dicSections)
    End Sub

    ''' <summary>
    ''' Write a DataSet shaped as GetDataSet returns it back to the file, in place of its content
    ''' </summary>
    ''' <param name="ds">DataSet to write</param>
    ''' <remarks></remarks>
    Public Sub SetDataSet(ByVal ds As DataSet) Implements IProfile.SetDataSet
        ' Starting from an empty profile means that sections and entries absent from the DataSet
        ' disappear from the file.
        Dim dicSections As New Dictionary(Of String, Dictionary(Of String, String))(StringComparer.OrdinalIgnoreCase)
        For Each dtSection As DataTable In ds.Tables
            dicSections(dtSection.TableName) = New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)
            For Each drEntry As DataRow In dtSection.Rows
                ' Columns are taken by position, not by name: the first is the entry and the
                ' second is the value, and DBNull becomes "". Tables whose names differ only in
                ' case merge into one section, and a repeated entry keeps its last row.
                dicSections(dtSection.TableName)(drEntry(0).ToString) = drEntry(1).ToString
            Next
        Next
        WriteSections(dicSections)
    End Sub

    Public Function CloneReadOnly() As IReadOnlyProfile Implements IProfile.CloneReadOnly
        Return New Ini(strFileName)
    End Function

#End Region

End Class
