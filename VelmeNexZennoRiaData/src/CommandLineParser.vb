' Collects command name and detail pairs into one shared list, taken either from an INI file
' through INIInterface or from command-line arguments, and looks a detail up by name. LoadINIFile
' replaces the whole list, while LoadCommandLine appends to it. Loading the INI file first and the
' arguments second therefore keeps both sets, and GetCommandDetail finds the INI entries first.
Imports System.Text.RegularExpressions
Imports System.Collections.ObjectModel

Public Class CommandLineItem

    Private _Command As String = ""
    Private _CommandDetail As String = ""

    Public ReadOnly Property Command() As String
        Get
            Return _Command
        End Get
    End Property

    Public ReadOnly Property CommandDetail() As String
        Get
            Return _CommandDetail
        End Get
    End Property

    Public Sub New(ByVal CommandArg As String, ByVal CommandDetailArg As String)
        _Command = CommandArg
        _CommandDetail = CommandDetailArg

    End Sub

End Class

Public NotInheritable Class CommandLineParser


    ''' <summary>
    ''' Shared across the process, so every load and lookup works on this one list.
    ''' </summary>
    Private Shared _Commands As New List(Of CommandLineItem)
    Public Shared ReadOnly Property Commands() As List(Of CommandLineItem)
        Get
            Return _Commands
        End Get
    End Property

    Public Shared Sub LoadINIFile(ByVal PathAndFileName As String)
        LoadINIFile(PathAndFileName, False)
    End Sub

    Public Shared Sub LoadINIFile(ByVal PathAndFileName As String, ByVal Decrypt As Boolean)
        Dim Ini As INIInterface = New INIInterface()

        Ini.LoadINIFile(PathAndFileName, Decrypt)

        ' The list is cleared only after parsing. If the file can't be read, the INI item list is
        ' empty, so the command list ends up empty.
        _Commands.Clear()

        For Each Item As INIItem In Ini.Items
            _Commands.Add(New CommandLineItem(Item.Key, Item.Value))
        Next
    End Sub

    Public Shared Sub LoadCommandLine(ByVal Commands As ReadOnlyCollection(Of String))
        Dim Match As Match

        For Each Cmd As String In Commands
            ' Only arguments holding both a slash and a colon count; any other argument is skipped
            ' without error.
            If Cmd.Contains("/") AndAlso Cmd.Contains(":") Then
                ' The match starts at the first run of letters that is directly followed by a
                ' colon. For example, "/mode:a:b" gives command "mode" and detail "a:b", and
                ' "/x-y:1" gives command "y".
                Match = Regex.Match(Cmd, "([a-zA-Z]*?):(.*)")
                _Commands.Add(New CommandLineItem(Match.Groups(1).Value, Match.Groups(2).Value))
            End If
        Next

    End Sub

    Public Shared Function GetCommandDetail(Command As String) As String
        Dim Result As String = ""

        For Each Item As CommandLineItem In _Commands

            ' The comparison ignores case, and the first entry in list order wins. With no match,
            ' the result stays an empty string.
            If Item.Command.Equals(Command, StringComparison.OrdinalIgnoreCase) Then
                Result = Item.CommandDetail
                Exit For
            End If

        Next

        Return Result

    End Function

End Class
