Option Explicit On
Option Strict On

Imports System.Data
Imports VelmeNex.ZennoRia.Strings
Imports VelmeNex.ZennoRia.Xml.XmlBasics

''' <summary>
''' MetaDataMRU provides the MRU (most-recently used) capabilities to the DBE.
'''</summary>
Public NotInheritable Class MetaDataMRU

    ''' <summary>
    ''' The class is never instantiated; every member is Shared.
    ''' </summary>
    Private Sub New()
        ' No Constructor

    End Sub

#Region " ShareObject Block Modifications "

    ''' <summary>
    ''' Create structure for DataColumns for MRU database.
    '''</summary>
    Public Shared Function CreateMetaDataMRUStructure() As System.Collections.Generic.List(Of System.Data.DataColumn)
        ' One row per recent profile holds its key, title and rank, with 0, an empty string and 0
        ' as the column defaults.
        Return New System.Collections.Generic.List(Of System.Data.DataColumn) From {
            CreateXmlDataColumn("mru_profilepk", Type.GetType("System.Int32"), 0),
            CreateXmlDataColumn("mru_title", Type.GetType("System.String"), ""),
            CreateXmlDataColumn("mru_rank", Type.GetType("System.Int32"), 0)}
    End Function

    ''' <summary>
    ''' Provides the path to the Meta MRU Data
    '''</summary>
    Public Shared Function GetMRUDataLocation() As String
        ' This uses the shared application data folder, not the common program files folder used
        ' by GetCommonFolder.
        Dim MRUFolder As String = StringBasics.AddBS(Environment.GetFolderPath(Environment.SpecialFolder.CommonApplicationData))

        MRUFolder &= "VelmeNex\MRU\"

        'see if the Profile folder exists
        If Not System.IO.Directory.Exists(MRUFolder) Then
            'create it
            System.IO.Directory.CreateDirectory(MRUFolder)
        End If

        Return MRUFolder & "MetaDataMRU.dat"

    End Function

    ''' <summary>
    ''' Opens a MetaDataMRU collection from disk for postprocessing.
    '''</summary>
    Public Shared Function OpenMRUData() As System.Data.DataSet
        Return OpenXmlFile("MRU", GetMRUDataLocation(), CreateMetaDataMRUStructure(), True)
    End Function

    ''' <summary>
    ''' Writes the MetaDataMRU Data to the file system.
    '''</summary>
    Public Shared Function WriteMRUData(ByVal MRUData As System.Data.DataSet) As Boolean
        'if this ever fails, I really don't care :)
        WriteXmlFile(MRUData, GetMRUDataLocation(), True)
        Return True
    End Function

#End Region

End Class
