' Supplies standalone helpers for the data engine: a shared folder path created on demand, default
' size, precision and flag settings for each SQL Server column type, a version bump on a stored
' profile record, and string conversion of column values. The functions keep no shared state and
' can be called in any order. Only the version bump reads and writes stored data, through a
' DBEProfileBO that it loads, saves and disposes within the call.
Option Explicit On
Option Strict On

Imports System
Imports System.Data
Imports VelmeNex.ZennoRia.Business
Imports VelmeNex.ZennoRia.Strings
Imports System.Windows

Public Module DBEMod

#Region " Public Methods "

    ''' <summary>
    ''' Retrieves the ZennoRia Common directory, which is used by Developer to store
    ''' a wide variety of data (MRU, Clipboard, etc...)
    '''</summary>
    Public Function GetCommonFolder() As String
        ' The path is built one level at a time under the common program files folder. Each level
        ' is checked and created before the next segment is appended, so a fresh machine ends up
        ' with both nested folders.
        Dim CommonFS As String = StringBasics.AddBS(Environment.GetFolderPath(Environment.SpecialFolder.CommonProgramFiles))

        'see if the folder exists
        If Not System.IO.Directory.Exists(CommonFS & "VelmeNex") Then
            'create it
            System.IO.Directory.CreateDirectory(CommonFS & "VelmeNex")
        End If

        ' The backslash is added only after the check, so the existence tests use the bare folder
        ' name. The returned path always ends in a separator, ready for a file name.
        CommonFS &= "VelmeNex\"

        'see if the folder exists
        If Not System.IO.Directory.Exists(CommonFS & "ZennoRia") Then
            'create it
            System.IO.Directory.CreateDirectory(CommonFS & "ZennoRia")
        End If

        CommonFS &= "ZennoRia\"

        Return CommonFS

    End Function

    Public Function GetDefaultSQLFieldInformation(ByVal DataType As SqlDbType) As SQLDefaultFieldInfo
        Dim Info As SQLDefaultFieldInfo

        ' Every field is reset before the Select. A type with no case, such as Xml, therefore
        ' comes back with zero sizes and no flags except IsPrimaryKeyCandidate, which stays True.
        With Info
            .DefaultPrecision = 0
            .DefaultScale = 0
            .DefaultSize = 0
            .HasPrecision = False
            .HasVariableSize = False
            .IsAutoIncrementingCandidate = False
            .IsCharacter = False
            .IsPrimaryKeyCandidate = True

            ' Each case overrides only what differs from those defaults. NVarChar, for example,
            ' yields size 50, character, variable size and precision 0, and it is still a key
            ' candidate.
            Select Case DataType
                Case SqlDbType.BigInt
                    .DefaultSize = 8
                    .DefaultPrecision = 19
                    .IsAutoIncrementingCandidate = True

                Case SqlDbType.Binary
                    .DefaultSize = 50
                    .HasVariableSize = True

                Case SqlDbType.Bit
                    .DefaultSize = 1

                Case SqlDbType.Char
                    .DefaultSize = 10
                    .IsCharacter = True
                    .HasVariableSize = True

                Case SqlDbType.DateTime
                    .DefaultSize = 8

                Case SqlDbType.DateTime2
                    .DefaultSize = 7
                    .HasVariableSize = True

                Case SqlDbType.DateTimeOffset
                    .DefaultSize = 7
                    .HasVariableSize = True

                Case SqlDbType.Date
                    ' This only restates the default, so Date returns size 0 and no flags besides
                    ' key candidacy.
                    .HasVariableSize = False

                Case SqlDbType.Time
                    .DefaultSize = 7
                    .HasVariableSize = True

                ' Decimal is the one type with HasPrecision set. Its scale stays 0, giving a
                ' default of precision 18, scale 0.
                Case SqlDbType.Decimal
                    .DefaultSize = 9
                    .DefaultPrecision = 18
                    .IsAutoIncrementingCandidate = True
                    .HasPrecision = True

                Case SqlDbType.Float
                    .DefaultSize = 8
                    .DefaultPrecision = 53

                ' Image, NText and Text are the only types that clear IsPrimaryKeyCandidate.
                Case SqlDbType.Image
                    .DefaultSize = 16
                    .IsPrimaryKeyCandidate = False

                Case SqlDbType.Int
                    .DefaultSize = 4
                    .DefaultPrecision = 10
                    .IsAutoIncrementingCandidate = True

                ' Money and SmallMoney are the only types given a nonzero default scale, 4.
                Case SqlDbType.Money
                    .DefaultSize = 8
                    .DefaultPrecision = 19
                    .DefaultScale = 4

                Case SqlDbType.NChar
                    .DefaultSize = 10
                    .HasVariableSize = True
                    .IsCharacter = True

                Case SqlDbType.NText
                    .DefaultSize = 16
                    .IsCharacter = True
                    .IsPrimaryKeyCandidate = False

                Case SqlDbType.NVarChar
                    .DefaultSize = 50
                    .IsCharacter = True
                    .HasVariableSize = True

                Case SqlDbType.Real
                    .DefaultSize = 4
                    .DefaultPrecision = 24

                Case SqlDbType.SmallDateTime
                    .DefaultSize = 4

                Case SqlDbType.SmallInt
                    .DefaultSize = 2
                    .DefaultPrecision = 5
                    .IsAutoIncrementingCandidate = True

                Case SqlDbType.SmallMoney
                    .DefaultSize = 4
                    .DefaultPrecision = 10
                    .DefaultScale = 4

                Case SqlDbType.Text
                    .DefaultSize = 16
                    .IsCharacter = True
                    .IsPrimaryKeyCandidate = False

                Case SqlDbType.Timestamp
                    .DefaultSize = 8

                Case SqlDbType.TinyInt
                    .DefaultSize = 1
                    .DefaultPrecision = 3
                    .IsAutoIncrementingCandidate = True

                Case SqlDbType.UniqueIdentifier
                    .DefaultSize = 16

                Case SqlDbType.VarBinary
                    .DefaultSize = 50
                    .HasVariableSize = True

                Case SqlDbType.VarChar
                    .DefaultSize = 50
                    .IsCharacter = True
                    .HasVariableSize = True

            End Select

        End With

        Return Info

    End Function

    ''' <summary>
    ''' Loads the profile by key, increments one version counter chosen by VersionType (the profile
    ''' counter by default) and saves it. The result is True only when Save reports
    ''' SaveUndoResult.Success. Any other enum value changes no counter, but the record is still
    ''' saved.
    ''' </summary>
    Public Function DBEIncrementVersion(ByVal ProfilePK As Integer, Optional ByVal VersionType As ZennoRia.DBEngine.SQL.DBEObjectType = DBEngine.SQL.DBEObjectType.Profile) As Boolean
        Dim oProfile As New DBEProfileBO
        Dim Result As Boolean
        Try
        oProfile.FillByPrimaryKey(ProfilePK)
        With oProfile
            Select Case VersionType
                Case DBEngine.SQL.DBEObjectType.Profile
                    .dbe_profileversion += 1
                Case DBEngine.SQL.DBEObjectType.Database
                    .dbe_databaseversion += 1
                    ' A database bump restarts table numbering: database 3 with table 5 becomes
                    ' database 4 with table 0.
                    .dbe_tableversion = 0
                Case DBEngine.SQL.DBEObjectType.Table
                    .dbe_tableversion += 1

            End Select
            Result = .Save() = SaveUndoResult.Success
        End With

        Finally
            ' The record is disposed whether or not loading or saving throws. With no Catch, such
            ' an exception reaches the caller and no result is returned.
            oProfile.Dispose()
        End Try

        Return Result

    End Function

    ''' <summary>
    ''' The text of a column value; empty for a null.
    ''' </summary>
    Public Function NzString(ByVal Value As Object) As String
        If Value Is Nothing OrElse IsDBNull(Value) Then
            Return ""
        End If
        ' Any other value goes through CStr, so an Int32 of 5 comes back as "5".
        Return CStr(Value)
    End Function

#End Region

End Module
