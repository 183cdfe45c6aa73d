Imports System.ComponentModel
Imports System.Reflection
Imports System.Windows.Forms
Imports VelmeNex.ZennoRia.Business

Namespace UI.Windows.Forms

    ''' <summary>
    ''' Shows a child form that edits the parent form's business objects: ShowDialog creates the
    ''' form that ChildForm names (with the arguments given to its constructor), puts in place of
    ''' each of the child's business objects that a translation names the parent's one (so that
    ''' the child edits the parent's current row, and its bound controls show it), and shows it
    ''' modally over ParentForm.
    ''' </summary>
    Public Class ChildFormDialog
        Inherits Component

        Private _BusinessObjectTranslations As New List(Of BusinessObjectTranslationItem)

        Public Sub New(ByVal Container As IContainer)
            MyBase.New()
            Container.Add(Me)
        End Sub

        ''' <summary>
        ''' The full name of the child form's class.
        ''' </summary>
        Public Property ChildForm() As String = ""

        Public Property ParentForm() As Form

        Public ReadOnly Property BusinessObjectTranslations() As List(Of BusinessObjectTranslationItem)
            Get
                Return Me._BusinessObjectTranslations
            End Get
        End Property

        ''' <summary>
        ''' Creates the child form with the arguments, hands it the parent's business objects and
        ''' shows it; returns its DialogResult.
        ''' </summary>
        Public Function ShowDialog(ByVal ParamArray Arguments() As Object) As DialogResult
            Using child As Form = CType(Activator.CreateInstance(ListPopulationSettings.FindType(Me.ChildForm), Arguments), Form)
                For Each translation As BusinessObjectTranslationItem In Me._BusinessObjectTranslations
                    Dim parentObject As BusinessLayerBase = CType(GetMember(Me.ParentForm, translation.SourceBusinessObject).GetValue(Me.ParentForm, Nothing), BusinessLayerBase)
                    Dim childMember As PropertyInfo = GetMember(child, translation.DestinationBusinessObject)
                    Dim childObject As BusinessLayerBase = CType(childMember.GetValue(child, Nothing), BusinessLayerBase)
                    Dim form As StandardForm = TryCast(child, StandardForm)

                    childMember.SetValue(child, parentObject, Nothing)
                    Rebind(child, childObject, parentObject)
                    If form IsNot Nothing AndAlso form.PrimaryBusinessObject Is childObject Then
                        form.PrimaryBusinessObject = CType(parentObject, BusinessLayer)
                    End If
                Next
                Return child.ShowDialog(Me.ParentForm)
            End Using
        End Function

        ''' <summary>
        ''' The property of a form that "Form.Member" names: the WithEvents property the designer
        ''' declares for its business object.
        ''' </summary>
        Private Shared Function GetMember(ByVal Owner As Form, ByVal Name As String) As PropertyInfo
            Return Owner.GetType().GetProperty(Name.Substring(Name.LastIndexOf("."c) + 1), BindingFlags.Instance Or BindingFlags.Public Or BindingFlags.NonPublic)
        End Function

        ''' <summary>
        ''' Binds the controls of the child that were bound to its own business object to the
        ''' parent's.
        ''' </summary>
        Private Shared Sub Rebind(ByVal Parent As Control, ByVal OldObject As BusinessLayerBase, ByVal NewObject As BusinessLayerBase)
            For Each control As Control In Parent.Controls
                Dim bindable As IBusinessBindable = TryCast(control, IBusinessBindable)
                If bindable IsNot Nothing AndAlso bindable.BusinessObject Is OldObject Then
                    bindable.BusinessObject = NewObject
                End If
                Rebind(control, OldObject, NewObject)
            Next
        End Sub

    End Class

    ''' <summary>
    ''' One business object a ChildFormDialog hands on: the parent form's member
    ''' ("ParentForm.Member") that takes the place of the child form's ("ChildForm.Member").
    ''' </summary>
    Public Class BusinessObjectTranslationItem

        Public Property SourceBusinessObject() As String = ""
        Public Property DestinationBusinessObject() As String = ""

    End Class

End Namespace
