' A SyntaxEditor that takes part in the framework's business-object binding by implementing
' IBusinessBindable. It keeps the bound field, target property, format and update modes as plain
' settings for the binding code to read. Assigning a business object at run time registers the
' editor in that object's list of bound controls. Each time the editor's document changes at run
' time, it loads a language definition from an embedded XML resource and turns on
' line-modification marking and line numbers.
Imports System.ComponentModel
Imports System.Drawing.Design
Imports System.Windows.Forms.Design

Imports ActiproSoftware
Imports System.Windows.Forms

Imports VelmeNex.ZennoRia.Business
Imports VelmeNex.ZennoRia.UI.Windows.Forms
Imports System.IO
Imports System.Reflection
Imports System.Drawing

''' -----------------------------------------------------------------------------
''' <summary>
''' Bindable version of the text edit control
''' </summary>
''' -----------------------------------------------------------------------------
Public Class BindableSyntaxEditor
	Inherits ActiproSoftware.SyntaxEditor.SyntaxEditor
	Implements IBusinessBindable

#Region "Member Variables"

	Private _BusinessObject As BusinessLayer
	Private _BindingField As String = ""
	Private _BindingFormat As String = ""
	Private _BindingProperty As String = "Text"
	Private _IgnoreManageUIReadOnlyState As Boolean = False
	Private _LocalizationKey As String = ""
	Private _PropertyToLocalize As String = "Text"
	''' <summary>
	''' Both update modes default to OnPropertyChanged, and the ShouldSerialize and Reset members
	''' below treat that value as the default.
	''' </summary>
	Private _BindingUpdateMode As DataSourceUpdateMode = DataSourceUpdateMode.OnPropertyChanged
	Private _ControlSourceUpdateMode As ControlUpdateMode = ControlUpdateMode.OnPropertyChanged

#End Region

#Region "Framework Properties"

#Region "Databinding Properties"

	''' -----------------------------------------------------------------------------
	''' <summary>
	''' Provides the control source updates strategy. See 
	''' <see cref="T:System.Windows.Forms.ControlUpdateMode"></see>.
	''' </summary>
	''' <returns>
	''' The control update mode.
	''' </returns>
	''' -----------------------------------------------------------------------------
	Public Property ControlSourceUpdateMode As ControlUpdateMode Implements IBusinessBindable.ControlSourceUpdateMode
		Get
			Return _ControlSourceUpdateMode
		End Get
		Set(ByVal Value As ControlUpdateMode)
			_ControlSourceUpdateMode = Value
		End Set
	End Property

	''' -----------------------------------------------------------------------------
	''' <summary>
	''' Provides the control source updates strategy. See
	''' <see cref="T:System.Windows.Forms.DataSourceUpdateMode"></see>.
	''' </summary>
	''' <returns>
	''' The data source update mode.
	''' </returns>
	''' -----------------------------------------------------------------------------
	<Category("ZennoRia: Framework")> _
	<Description("Determines how the data source will be updated from the interaction with the control.")> _
	Public Property DataSourceUpdateMode() As DataSourceUpdateMode
		Get
			Return _BindingUpdateMode
		End Get
		Set(ByVal Value As DataSourceUpdateMode)
			_BindingUpdateMode = Value
		End Set
	End Property

	Public Property BindingEditable As Boolean Implements IBusinessBindable.BindingEditable
		Get
			' Editability is read straight from Enabled, and the setter discards any value
			' assigned to it.
			Return Enabled
		End Get
		Set(ByVal value As Boolean)

		End Set
	End Property

	Public Property BindingField() As String Implements IBusinessBindable.BindingField
		Get
			Return _BindingField
		End Get
		Set(ByVal Value As String)
			_BindingField = Value
		End Set
	End Property

	Public Property BusinessObject() As BusinessLayerBase Implements IBusinessBindable.BusinessObject
		Get
			Return _BusinessObject
		End Get
		Set(ByVal Value As BusinessLayerBase)
			' Registration is skipped in the designer and for Nothing, but the field is assigned
			' in every case, so setting Nothing clears the reference without registering anything.
			If (DesignMode = False AndAlso Not Value Is Nothing) Then
				Value.AddToListOfBoundControls(Me)
			End If
			_BusinessObject = Value
		End Set
	End Property

	Public Property BindingProperty() As String Implements IBusinessBindable.BindingProperty
		Get
			Return _BindingProperty
		End Get
		Set(ByVal Value As String)
			_BindingProperty = Value
		End Set
	End Property

	''' -----------------------------------------------------------------------------
	''' <summary>
	''' Indicates if the control will manage it's readonly state
	''' </summary>
	''' -----------------------------------------------------------------------------
	<Category("ZennoRia: Framework")> _
	<Description("The property on this control to which the data is bound.")> _
	<DefaultValue(False)> _
	<Editor("VelmeNex.ZennoRia.Extensibility.BindingPropertyEditor, VelmeNex ZennoRia Extensibility", GetType(UITypeEditor))> _
	Public Property IgnoreManageUIReadOnlyState() As Boolean
		Get
			Return _IgnoreManageUIReadOnlyState
		End Get
		Set(ByVal Value As Boolean)
			_IgnoreManageUIReadOnlyState = Value
		End Set
	End Property

	Public Property BindingFormat() As String Implements IBusinessBindable.BindingFormat
		Get
			Return _BindingFormat
		End Get
		Set(ByVal Value As String)
			_BindingFormat = Value
		End Set
	End Property

	Private Function ShouldSerializeBindingUpdateMode() As Boolean Implements IBusinessBindable.ShouldSerializeBindingUpdateMode
		' Returns True only when the mode differs from OnPropertyChanged, so the value is written
		' out only after it has been changed from the default.
		Return _BindingUpdateMode <> DataSourceUpdateMode.OnPropertyChanged
	End Function

	Private Sub ResetBindingUpdateMode() Implements IBusinessBindable.ResetBindingUpdateMode
		_BindingUpdateMode = DataSourceUpdateMode.OnPropertyChanged

	End Sub

	''' <summary>
	''' These are named after the ControlSourceUpdateMode property so that the Windows Forms
	''' designer's naming convention pairs them with it. Reset restores OnPropertyChanged, and
	''' ShouldSerialize reports any other value.
	''' </summary>
	Private Sub ResetControlSourceUpdateMode()
		_ControlSourceUpdateMode = ControlUpdateMode.OnPropertyChanged
	End Sub

	Private Function ShouldSerializeControlSourceUpdateMode() As Boolean
		Return _ControlSourceUpdateMode <> ControlUpdateMode.OnPropertyChanged
	End Function

#End Region

#End Region

#Region "Public Methods"

	''' <summary>
	''' Runs after the base handling on every document change, so each newly assigned document gets
	''' the SQL language definition and the marking setting again. This is skipped in design mode,
	''' where no resource is loaded.
	''' </summary>
	Protected Overrides Sub OnDocumentChanged(ByVal e As System.EventArgs)
		MyBase.OnDocumentChanged(e)
		If Not DesignMode Then
			' The resource name must match the embedded file's full manifest name, and the stream
			' is rewound to its start before the language loader reads it.
			Dim Strm As Stream = Assembly.GetExecutingAssembly.GetManifestResourceStream("VelmeNex.ZennoRia.Data.ActiproSoftware.SQL.xml")
			Strm.Seek(0, SeekOrigin.Begin)
			Document.LoadLanguageFromXml(Strm, 0)

			' Unsaved modified lines are marked yellow and saved ones green. The enabling flag is
			' set on the current Document, which is why it is repeated on each document change.
			RendererResolved.LineModificationMarkingUnsavedColor = Color.Yellow
			RendererResolved.LineModificationMarkingSavedColor = Color.Green
			Document.LineModificationMarkingEnabled = True
			LineNumberMarginVisible = True

			Strm.Close()
			Strm.Dispose()
		End If
	End Sub

#End Region

End Class
