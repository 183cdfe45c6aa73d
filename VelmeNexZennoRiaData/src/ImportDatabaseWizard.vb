' Declares the state of a multi-step wizard form that takes a package file and password. The
' constructor records the profile key, an optional package path and password and an optional
' target database key, then runs designer setup. When a package path is given and that file
' exists, it hides the first two step panels and shows the third, so the wizard opens past them.
' The members hold one empty DataTable per kind of schema item, plus dictionaries that pair
' integer keys read from a package with keys of newly created records. Dispose releases the
' designer's component container before the base form cleans up.
Imports System.ComponentModel
Imports System.IO
Imports System.Text
Imports VelmeNex.ZennoRia
Imports VelmeNex.ZennoRia.Business
Imports VelmeNex.ZennoRia.DBEngine
Imports VelmeNex.ZennoRia.DBEngine.SQL

Partial Public Class ImportDatabaseWizard
    Inherits UI.Windows.Forms.StandardForm


#Region " Windows Form Designer generated code "

#Region " Components Definition "

    ''' <summary>
    ''' Designer-created business objects and controls; WithEvents lets methods of this class bind
    ''' to their events with Handles clauses.
    ''' </summary>
    Friend WithEvents DBEIndexFields As Business.DBEIndexFieldsBO
    Friend WithEvents DBEFileGroups As Business.DBEFileGroupsBO
    Friend WithEvents pnlPackage As UI.Windows.Forms.ThemedPanel
    Friend WithEvents GroupBox4 As UI.Windows.Forms.GroupBox
    Friend WithEvents txtPackagePassword As UI.Windows.Forms.Textbox
    Friend WithEvents Label1 As UI.Windows.Forms.Label
    Friend WithEvents Button1 As UI.Windows.Forms.Button
    Friend WithEvents txtPackageFile As UI.Windows.Forms.Textbox
    Friend WithEvents Label2 As UI.Windows.Forms.Label
    Friend WithEvents fPackage As System.Windows.Forms.OpenFileDialog
    Friend WithEvents colDatabase As System.Windows.Forms.ColumnHeader
    Friend WithEvents DBEDatafiles As Business.DBEDataFilesBO
    Friend WithEvents DBEViews As Business.DBEViewsBO
    Friend WithEvents DBERelationships As Business.DBERelationshipsBO
    Friend WithEvents tmAutoStart As System.Windows.Forms.Timer
    Friend WithEvents DBEViewIndexes As Business.DBEViewIndexesBO
    Friend WithEvents DBEViewIndexFields As Business.DBEViewIndexFieldsBO
    Friend WithEvents DBEAssemblies As Business.DBEAssembliesBO
    Friend WithEvents DBEProcedures As Business.DBEProceduresBO
    Friend WithEvents chkViews As UI.Windows.Forms.CheckBox
    Friend WithEvents chkStoredProcedures As UI.Windows.Forms.CheckBox
    Friend WithEvents GroupBox5 As UI.Windows.Forms.GroupBox
    Friend WithEvents chkIndexes As UI.Windows.Forms.CheckBox
    Friend WithEvents chkFunctions As UI.Windows.Forms.CheckBox
    Friend WithEvents DBEFunctions As Business.DBEFunctionsBO
    Friend WithEvents GroupBox6 As UI.Windows.Forms.GroupBox
    Friend WithEvents chkPackageIncludeHistory As UI.Windows.Forms.CheckBox
    Friend WithEvents DBEHistory As Business.DBEHistoryBO
    Friend WithEvents ThemedPanel1 As UI.Windows.Forms.ThemedPanel
    Friend WithEvents DBETriggers As Business.DBETriggersBO
    Friend WithEvents chkUniqueIndexAsPrimary As UI.Windows.Forms.CheckBox
    Friend WithEvents DBEScripts As Business.DBEScriptsBO
    Friend WithEvents DBEDeploymentData As Business.DBEDeploymentDataBO

    ''' <summary>
    ''' Only ProfilePK is required. The private fields are assigned before InitializeComponent, so
    ''' code that runs during designer setup already sees the caller's values.
    ''' </summary>
    <System.Diagnostics.DebuggerNonUserCode()> _
    Sub New(ProfilePK As Integer, Optional PackageToImport As String = "", Optional PackagePassword As String = "", Optional DatabasePKToImportInto As Integer = 0)
        ' MyBase.New must come first, and field initializers such as _PackageToImport = "" run
        ' right after it, so the assignments below overwrite those defaults.
        MyBase.New()

        _ProfilePK = ProfilePK
        _PackageToImport = PackageToImport
        _PackagePassword = PackagePassword
        _DatabasePKToImportInto = DatabasePKToImportInto

        'This call is required by the Windows Form Designer.
        InitializeComponent()

        'Add any initialization after the InitializeComponent() call

        If _PackageToImport.Length > 0 Then
            ' Both checks must pass: a non-empty path to a file that does not exist falls through
            ' silently and leaves the panels as the designer set them.
            If System.IO.File.Exists(_PackageToImport) Then
                ' Only visibility changes here; nothing is read from the package at this point.
                Me.pnlStep1.Visible = False
                Me.pnlStep2.Visible = False

                Me.pnlStep3.Visible = True
            End If
        End If
    End Sub

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(disposing As Boolean)
        ' disposing is True only on an explicit Dispose call, so the component container is
        ' released then and never from the finalizer path.
        If disposing Then
            If Not (components Is Nothing) Then
                components.Dispose()
            End If
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

#End Region

#End Region

#Region " Structures "

#End Region

#Region " Members "


    ''' <summary>
    ''' Starts as Nothing, like _TableNames, because neither has an initializer, unlike the other
    ''' collections.
    ''' </summary>
    Private _SQLServers As List(Of SQLServerInfo)
    Private _SQLSchema As New DBEngine.SQL.SQLServerSchema
    Private _DatabaseType As New DatabaseType
    Private _ProfilePK As Integer
    Private _PackageToImport As String = ""
    Private _PackagePassword As String = ""
    Private _TableNames As List(Of String)
    Private _WindowsIntegrated As Boolean = False
    Private _Databasename As String = ""
    Private _DataSource As String = ""
    Private _ServerName As String = ""
    Private _UserName As String = ""
    Private _Password As String = ""
    Private _PackageFolder As String = ""
    ''' <summary>
    ''' Stays 0 unless the caller passes a key.
    ''' </summary>
    Private _DatabasePKToImportInto As Integer = 0

    ''' <summary>
    ''' Each of these maps one integer primary key to another. A duplicate key on Add throws, so
    ''' each source key can be recorded only once. _ConvertDatabasePks maps a new database key to
    ''' the package's keys of the databases imported into it, several when merging into one.
    ''' </summary>
    Private _ConvertTablePks As New Dictionary(Of Integer, Integer)
    Private _ConvertFieldPks As New Dictionary(Of Integer, Integer)
    Private _ConvertDatabasePks As New Dictionary(Of Integer, List(Of Integer))


    ''' <summary>
    ''' Unlike _ConvertDatabasePks, which can gather several package keys under one new key, these
    ''' map each package key to exactly one new key; Add with a repeated package key throws.
    ''' </summary>
    Private _DatabasePksNewByOld As New Dictionary(Of Integer, Integer)
    Private _TablePksNewByOld As New Dictionary(Of Integer, Integer)
    Private _FieldPksNewByOld As New Dictionary(Of Integer, Integer)

    ''' <summary>
    ''' Same shape as the NewByOld maps, integer to integer, so a repeated key on Add throws here
    ''' too.
    ''' </summary>
    Private _TablePksAfterSaveByOld As New Dictionary(Of Integer, Integer)
    Private _FieldPksAfterSaveNewByOld As New Dictionary(Of Integer, Integer)

    ''' <summary>
    ''' Like the NewByOld maps above, the key is the package's file group key and the value the
    ''' key of the file group saved from it.
    ''' </summary>
    Private _FileGroupPksNewByOld As New Dictionary(Of Integer, Integer)

    ''' <summary>
    ''' Each table starts with no columns or rows; its TableName follows the DBE naming of the
    ''' business objects, for example "DBETables" for _Tables.
    ''' </summary>
    Private _History As New DataTable("DBEHistory")
    Private _Databases As New DataTable("DBEDatabases")
    Private _Tables As New DataTable("DBETables")
    Private _Fields As New DataTable("DBEFields")
    Private _FileGroups As New DataTable("DBEFileGroups")
    Private _DataFiles As New DataTable("DBEDataFiles")
    Private _Views As New DataTable("DBEViews")
    Private _ViewIndexes As New DataTable("DBEViewIndexes")
    Private _ViewIndexFields As New DataTable("DBEViewIndexFields")
    Private _Indexes As New DataTable("DBEIndexes")
    Private _IndexFields As New DataTable("DBEIndexFields")
    Private _Relationships As New DataTable("DBERelationships")
    Private _Assemblies As New DataTable("DBEAssemblies")
    Private _Procedures As New DataTable("DBEProcedures")
    Private _Triggers As New DataTable("DBETriggers")
    Private _Functions As New DataTable("DBEFunctions")
    ''' <summary>
    ''' 2048 is only the starting capacity in characters; the builder grows past it as text is
    ''' appended.
    ''' </summary>
    Private _BrokenRulesHTML As New StringBuilder(2048)
    ''' <summary>
    ''' Declared after the StringBuilder but follows the same DataTable naming as the tables above.
    ''' </summary>
    Private _Scripts As New DataTable("DBEScripts")
    Private _DeploymentData As New DataTable("DBEDeploymentData")

#End Region

#Region " Constants "

#End Region

#Region " Properties "

#End Region

#Region " Methods "

#End Region

#Region " Event Handlers "

#End Region

#Region " Event Declarations "

#End Region

#Region " Interface / Base Class Implementations "

#End Region

#Region " Backup Related "


#Region "2nd Pass"

#End Region

#End Region

#Region " Convert Bug Fixes "

#End Region

End Class

#Region " Embedded Classes "

#End Region
