' Reads an INI file line by line into a flat list of section, key and value entries, then looks
' values up by section and key. LoadINIFile must run before GetValue, since GetValue only searches
' the list that loading fills.
Imports System.IO
Imports System.Text.RegularExpressions

''' <summary>
''' Reads and parses INI files
''' </summary>
Public Class INIInterface

    Private _FileName As String = ""
    Public ReadOnly Property Items() As List(Of INIItem)
        Get
            Return _Items
        End Get
    End Property

    Private _Items As List(Of INIItem) = New List(Of INIItem)

    Public Function LoadINIFile(PathAndFileName As String) As Boolean
        Return LoadINIFile(PathAndFileName, False)
    End Function

    Public Function LoadINIFile(ByVal PathAndFileName As String, ByVal Decrypt As Boolean) As Boolean
        Dim line As String
        Dim CurrentSection As String = ""
        Dim Item As INIItem
        Dim Match As Match

        ' Any exception, such as a missing file, is swallowed, and the function returns False, the
        ' Boolean default. Items cleared before the failure stay cleared.
        Try
            _Items.Clear()

            For Each line In File.ReadAllLines(PathAndFileName)
                If line.StartsWith("[") AndAlso line.EndsWith("]") Then
                    ' Every bracket is removed, so "[Main]" becomes section "Main". That section
                    ' applies to all following lines until the next header.
                    CurrentSection = line.Replace("[", "").Replace("]", "")
                Else
                    ' Every non-header line becomes an item. A line without "=" yields an item
                    ' with an empty key and value.
                    Item = New INIItem
                    Item.Section = CurrentSection
                    ' The key is the run of letters and digits directly before the first "=" that
                    ' follows such a run. For example, "a=b=c" gives key "a" and value "b=c", and
                    ' "my key=1" gives key "key".
                    Match = Regex.Match(line, "([a-zA-Z0-9]*?)=(.*)")
                    Item.Key = Match.Groups(1).Value
                    Item.Value = Match.Groups(2).Value
                    _Items.Add(Item)
                End If
            Next
            Return True
        Catch ex As Exception
        End Try
    End Function

    Public Function GetValue(ByVal Section As String, ByVal Key As String) As String
        Dim Result As String = ""

        For Each Item As INIItem In _Items

            ' Section and key both compare without regard to case, and the first match wins. If
            ' nothing matches, an empty string is returned.
            If Item.Section.Equals(Section, StringComparison.OrdinalIgnoreCase) AndAlso Item.Key.Equals(Key, StringComparison.OrdinalIgnoreCase) Then
                Result = Item.Value
                Exit For
            End If

        Next

        Return Result

    End Function

End Class
