' Adds or edits one assembly record through the bound DBEAssemblies editor. The constructor either
' starts a new row for the given database or loads an existing row for editing. When the path
' names an existing file, the assembly is inspected in a throwaway AppDomain, its details are
' shown in the property grid, and the name box is filled from the file name. Save and Cancel set
' the dialog result only when the base form's save or undo succeeds, and each completed save
' increments the profile's assembly version.
Imports VelmeNex.ZennoRia.UI.Windows.Forms
Imports VelmeNex.SharedComponents
Imports VelmeNex.ZennoRia
Public Class AssemblyProperties

    Inherits StandardForm

    Private _ProfilePK As Integer
    Private _DatabasePK As Integer
    Private _AssemblyPK As Integer

    Private _AssemblyInfo As AssemblyDetails

    ''' <summary>
    ''' AssemblyPK defaults to -1, which selects add mode; any other value is treated as an existing
    ''' key to load.
    ''' </summary>
    Public Sub New(ByVal ProfilePK As Integer, ByVal DatabasePK As Integer, Optional ByVal AssemblyPK As Integer = -1)
        Call MyBase.New()

        InitializeComponent()

        _ProfilePK = ProfilePK

        _AssemblyPK = AssemblyPK
        _DatabasePK = DatabasePK

        If _AssemblyPK = -1 Then

            DBEAssemblies.Add()

            ' A new row is tied to its database by setting as_db_pk before the user edits
            ' anything.
            DBEAssemblies.as_db_pk = DatabasePK

        Else

            DBEAssemblies.FillByPrimaryKey(_AssemblyPK)
            DBEAssemblies.Edit()

        End If


    End Sub


    Private Sub AssemblyProperties_AfterSave(ByVal e As VelmeNex.ZennoRia.UI.Windows.Forms.AfterSaveUndoByFormEventArgs) Handles Me.AfterSave

        ' Sets the table to dirty
        DBEMod.DBEIncrementVersion(_ProfilePK, DBEngine.SQL.DBEObjectType.Assembly)

        ' Sets the form's dialog result
        Me.DialogResult = Windows.Forms.DialogResult.OK

    End Sub

    Private Sub chkProcedure_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkProcedure.CheckedChanged

        ' The group box is enabled only while the checkbox is checked.
        Me.GroupBox1.Enabled = chkProcedure.Checked

    End Sub

    Private Sub txtPath_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtPath.TextChanged

        ' This runs on every text change, but only a path to an existing file triggers inspection.
        If System.IO.File.Exists(txtPath.Text) Then

            Try

                'Pull Assembly Info
                Dim Domain As AppDomain = AppDomain.CreateDomain("AssemblyInspection")
                Dim Details() As String
                ' The reader is created inside the separate domain and called through a proxy, so
                ' the inspected assembly is loaded there and not into this application's domain.
                Try
                    Dim Reader As AssemblyReader = CType(Domain.CreateInstanceFromAndUnwrap(GetType(AssemblyReader).Assembly.Location, GetType(AssemblyReader).FullName), AssemblyReader)
                    Details = Reader.Read(txtPath.Text)
                Finally
                    ' The domain is unloaded in Finally, so it is discarded even when Read throws.
                    AppDomain.Unload(Domain)
                End Try

                _AssemblyInfo = New AssemblyDetails
                ' The index order matches the array built by Read: version, full name, runtime
                ' version.
                _AssemblyInfo.Version = Details(0)
                _AssemblyInfo.Name = Details(1)
                _AssemblyInfo.CLRVersion = Details(2)

                Me.grdProperty.SelectedObject = _AssemblyInfo

            Catch ex As Exception

                ' Any load failure, such as a file that is not a .NET assembly, clears the grid,
                ' but the name is still set below.
                Me.grdProperty.SelectedObject = Nothing

            End Try

            ' For example, Foo.Bar.dll gives the name Foo.Bar.
            txtName.Text = System.IO.Path.GetFileNameWithoutExtension(txtPath.Text)

        Else

            txtName.Text = ""

        End If

    End Sub

    Private Sub cmdCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        ' If the undo does not succeed, the dialog stays open.
        If Me.Undo() = SaveUndoResult.Success Then Me.DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub

    Private Sub cmdSave_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdSave.Click
        ' Save
        If Me.Save() = SaveUndoResult.Success Then Me.DialogResult = Windows.Forms.DialogResult.OK
    End Sub

    Private Sub Button1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Button1.Click

        If fAssembly.ShowDialog = Windows.Forms.DialogResult.OK Then
            ' Setting the path raises TextChanged, which inspects the chosen file.
            txtPath.Text = fAssembly.FileName
        End If

    End Sub

    Private Class AssemblyReader
        Inherits MarshalByRefObject

        Public Function Read(ByVal Path As String) As String()
            Dim Loaded As Reflection.Assembly = Reflection.Assembly.LoadFile(Path)
            Return New String() {Loaded.GetName.Version.ToString, Loaded.FullName, Loaded.ImageRuntimeVersion}
        End Function
    End Class
End Class
