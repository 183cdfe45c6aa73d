Imports System.ComponentModel
Imports System.Drawing
Imports System.Windows.Forms
Imports VelmeNex.ZennoRia.Business

Namespace UI.Windows.Forms

    ''' <summary>
    ''' A list view that fills itself from a business object (see ListViewPopulationSettings): on
    ''' Requery it creates the business object from its type name, raises ListPopulating for the
    ''' parameters of the filling method, calls the method, and adds one row a business object row,
    ''' raising RowPopulating for each.
    ''' </summary>
    Public Class ListView
        Inherits System.Windows.Forms.ListView

        ''' <summary>
        ''' Raised before the method that fills the business object is called, to give its
        ''' parameters their values.
        ''' </summary>
        Public Event ListPopulating(ByVal e As ListPopulatingEventArgs)

        ''' <summary>
        ''' Raised for each row before it is added, with the business object on the row.
        ''' </summary>
        Public Event RowPopulating(ByVal e As RowPopulatingEventArgs)

#Region " Properties "

        Public Property ParentContainer() As ContainerControl

        Public Property PopulateOnFormLoad() As PopulateOnLoadOptions = PopulateOnLoadOptions.DoNotPopulate

        Public Property PopulationDataSourceSettings() As ListViewPopulationSettings = New ListViewPopulationSettings()

#End Region

#Region " Public Methods "

        ''' <summary>
        ''' Fills the list again. Each column shows its format string over the display fields of
        ''' the row; the row's Tag holds its ValueMember field; RowPopulating may set its image, its
        ''' group (one a header text) and its colour.
        ''' </summary>
        Public Sub Requery()
            Dim settings As ListViewPopulationSettings = Me.PopulationDataSourceSettings
            Dim method() As String = settings.MethodToExecute.Split(";"c)
            Dim parameterTypes() As Type = If(method.Length > 1, method(1).Split(","c).Select(Function(name) FindType(name)).ToArray(), Type.EmptyTypes)
            Dim e As New ListPopulatingEventArgs(parameterTypes.Length)

            RaiseEvent ListPopulating(e)
            Using bo As BusinessLayerBase = CType(Activator.CreateInstance(FindType(settings.BusinessObjectType)), BusinessLayerBase)
                bo.GetType().GetMethod(method(0), parameterTypes).Invoke(bo, e.Parameters.Select(Function(parameter) parameter.Value).ToArray())

                Me.BeginUpdate()
                Me.Items.Clear()
                Me.Groups.Clear()
                If bo.MoveFirst() Then
                    Do
                        Me.Items.Add(Me.CreateRow(bo))
                    Loop While bo.MoveNext()
                End If
                Me.EndUpdate()
            End Using
        End Sub

#End Region

#Region " Private Members "

        Private Function CreateRow(ByVal BusinessObject As BusinessLayerBase) As ListViewItem
            Dim settings As ListViewPopulationSettings = Me.PopulationDataSourceSettings
            Dim fields As PropertyDescriptorCollection = TypeDescriptor.GetProperties(BusinessObject)
            Dim values() As Object = settings.DisplayFieldNames.Select(Function(name) fields(name).GetValue(BusinessObject)).ToArray()
            Dim item As New ListViewItem(settings.FormatColumns.Select(Function(column) String.Format(column.FormatString, values)).ToArray())
            Dim e As New RowPopulatingEventArgs(BusinessObject)

            item.Tag = fields(settings.ValueMember).GetValue(BusinessObject)

            RaiseEvent RowPopulating(e)
            item.ImageIndex = e.ImageIndex
            If e.UseGroup Then
                item.Group = If(Me.Groups(e.GroupHeaderText), Me.Groups.Add(e.GroupHeaderText, e.GroupHeaderText))
            End If
            If Not e.RowBackColor.IsEmpty Then
                item.BackColor = e.RowBackColor
            End If
            Return item
        End Function

        ''' <summary>
        ''' The type of a full name, from any assembly loaded.
        ''' </summary>
        Private Shared Function FindType(ByVal TypeName As String) As Type
            Return AppDomain.CurrentDomain.GetAssemblies().Select(Function(assembly) assembly.GetType(TypeName.Trim())).First(Function(found) found IsNot Nothing)
        End Function

#End Region

    End Class

    ''' <summary>
    ''' Passed to RowPopulating: the business object on the row, and how the row is shown.
    ''' </summary>
    Public Class RowPopulatingEventArgs
        Inherits EventArgs

        Private _BusinessObject As BusinessLayerBase

        Public Sub New(ByVal BusinessObject As BusinessLayerBase)
            Me._BusinessObject = BusinessObject
        End Sub

        Public ReadOnly Property BusinessObject() As BusinessLayerBase
            Get
                Return Me._BusinessObject
            End Get
        End Property

        ''' <summary>
        ''' The image of the row in the list's image list; -1 for none.
        ''' </summary>
        Public Property ImageIndex() As Integer = -1

        ''' <summary>
        ''' Whether the row goes into the group of GroupHeaderText.
        ''' </summary>
        Public Property UseGroup() As Boolean

        Public Property GroupHeaderText() As String = ""

        ''' <summary>
        ''' The background of the row; the list's own while empty.
        ''' </summary>
        Public Property RowBackColor() As Color = Color.Empty

    End Class

End Namespace
