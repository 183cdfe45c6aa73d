Imports System.ComponentModel
Imports VelmeNex.ZennoRia.Business

Namespace UI

    ''' <summary>
    ''' Where a list or combo box takes its rows from: a business object created from its type
    ''' name, filled by one of its methods, and the fields each row shows.
    ''' </summary>
    Public Class ListPopulationSettings

        ''' <summary>
        ''' The full name of the business object class.
        ''' </summary>
        Public Property BusinessObjectType() As String = ""

        ''' <summary>
        ''' The method that fills the business object, then the full names of its parameter
        ''' types: "Name;Type1,Type2". The ListPopulating event gives the parameters their values.
        ''' </summary>
        Public Property MethodToExecute() As String = ""

        ''' <summary>
        ''' The fields whose values the format strings show, {0} being the first.
        ''' </summary>
        Public ReadOnly Property DisplayFieldNames() As New List(Of String)

        ''' <summary>
        ''' The format of a row shown as one text.
        ''' </summary>
        Public Property FormatString() As String = ""

        ''' <summary>
        ''' The format of a row in a drop-down list; FormatString while empty.
        ''' </summary>
        Public Property DropDownFormatString() As String = ""

        ''' <summary>
        ''' The field whose value each row keeps (in the list item's Tag, or as a combo box's
        ''' selected value).
        ''' </summary>
        Public Property ValueMember() As String = ""

        ''' <summary>
        ''' Creates the business object, raises the ListPopulating of the list through
        ''' RaiseListPopulating for the method's parameters, and calls the method. The caller
        ''' disposes the business object.
        ''' </summary>
        Friend Function CreateBusinessObject(ByVal RaiseListPopulating As Action(Of ListPopulatingEventArgs)) As BusinessLayerBase
            Dim method() As String = Me.MethodToExecute.Split(";"c)
            Dim parameterTypes() As Type = If(method.Length > 1 AndAlso method(1).Trim().Length > 0, method(1).Split(","c).Select(Function(name) FindType(name)).ToArray(), Type.EmptyTypes)
            Dim e As New ListPopulatingEventArgs(parameterTypes.Length)
            Dim bo As BusinessLayerBase

            RaiseListPopulating(e)
            bo = CType(Activator.CreateInstance(FindType(Me.BusinessObjectType)), BusinessLayerBase)
            bo.GetType().GetMethod(method(0), parameterTypes).Invoke(bo, e.Parameters.Select(Function(parameter) parameter.Value).ToArray())
            Return bo
        End Function

        ''' <summary>
        ''' The values of the display fields on the current row of the business object.
        ''' </summary>
        Friend Function GetDisplayValues(ByVal BusinessObject As BusinessLayerBase) As Object()
            Dim fields As PropertyDescriptorCollection = TypeDescriptor.GetProperties(BusinessObject)
            Return Me.DisplayFieldNames.Select(Function(name) fields(name).GetValue(BusinessObject)).ToArray()
        End Function

        ''' <summary>
        ''' The value of the ValueMember field on the current row of the business object.
        ''' </summary>
        Friend Function GetValue(ByVal BusinessObject As BusinessLayerBase) As Object
            Return TypeDescriptor.GetProperties(BusinessObject)(Me.ValueMember).GetValue(BusinessObject)
        End Function

        ''' <summary>
        ''' The type of a full name, from any assembly loaded, or else from an assembly that a
        ''' loaded one references (such as one whose types no code has touched yet).
        ''' </summary>
        Friend Shared Function FindType(ByVal TypeName As String) As Type
            Dim name As String = TypeName.Trim()
            Dim found As Type = AppDomain.CurrentDomain.GetAssemblies().Select(Function(assembly) assembly.GetType(name)).FirstOrDefault(Function(candidate) candidate IsNot Nothing)

            If found Is Nothing Then
                For Each reference As Reflection.AssemblyName In AppDomain.CurrentDomain.GetAssemblies().SelectMany(Function(assembly) assembly.GetReferencedAssemblies()).ToList()
                    found = Type.GetType(name & ", " & reference.FullName, False)
                    If found IsNot Nothing Then
                        Exit For
                    End If
                Next
            End If
            If found Is Nothing Then
                Throw New TypeLoadException("The type " & name & " was not found.")
            End If
            Return found
        End Function

    End Class

    ''' <summary>
    ''' The settings of a list view: those of ListPopulationSettings, and its columns.
    ''' </summary>
    Public Class ListViewPopulationSettings
        Inherits ListPopulationSettings

        ''' <summary>
        ''' The columns, in order, each formatted over the display fields.
        ''' </summary>
        Public ReadOnly Property FormatColumns() As New ListViewPopulationColumnCollection

    End Class

    ''' <summary>
    ''' The columns of a list view's settings.
    ''' </summary>
    Public Class ListViewPopulationColumnCollection
        Inherits List(Of ListViewPopulationColumn)

        Public Overloads Sub Add(ByVal FormatString As String, ByVal PopulationType As ListViewColumnPopulationType)
            Dim column As New ListViewPopulationColumn()
            column.FormatString = FormatString
            column.PopulationType = PopulationType
            Me.Add(column)
        End Sub

    End Class

    ''' <summary>
    ''' One column of a list: its format string over the display fields.
    ''' </summary>
    Public Class ListViewPopulationColumn

        Public Property FormatString() As String = ""
        Public Property PopulationType() As ListViewColumnPopulationType = ListViewColumnPopulationType.FieldName

    End Class

    ''' <summary>
    ''' Passed to ListPopulating before a list calls the method that fills its business object:
    ''' one parameter for each parameter type the method names, for the handler to set.
    ''' </summary>
    Public Class ListPopulatingEventArgs
        Inherits EventArgs

        Private _Parameters As New List(Of ListPopulatingParameter)

        Public Sub New(ByVal ParameterCount As Integer)
            For index As Integer = 1 To ParameterCount
                Me._Parameters.Add(New ListPopulatingParameter())
            Next
        End Sub

        Public ReadOnly Property Parameters() As List(Of ListPopulatingParameter)
            Get
                Return Me._Parameters
            End Get
        End Property

    End Class

    ''' <summary>
    ''' A parameter of the method that fills a list's business object.
    ''' </summary>
    Public Class ListPopulatingParameter

        Public Property Value() As Object

    End Class

End Namespace
