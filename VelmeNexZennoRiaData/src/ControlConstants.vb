''' -----------------------------------------------------------------------------
''' <summary>
''' Constants used by controls when finding resources, properties, and such
''' </summary>
''' -----------------------------------------------------------------------------
Public Class ControlConstants

	''' -----------------------------------------------------------------------------
	''' <summary>
	''' The root namespace for ZennoRia UI elements
	''' </summary>
	''' -----------------------------------------------------------------------------
	Public Const UINamespace As String = "VelmeNex.ZennoRia.UI."

	''' -----------------------------------------------------------------------------
	''' <summary>
	''' The root namespace for ZennoRia UI Forms elements
	''' </summary>
	''' -----------------------------------------------------------------------------
	Public Const UIFormsNamespace As String = "VelmeNex.ZennoRia.UI.Windows.Forms."

	''' -----------------------------------------------------------------------------
	''' <summary>
	''' The root namespace for ZennoRia property editors
	''' </summary>
	''' -----------------------------------------------------------------------------
	Public Const EditorNamespace As String = "VelmeNex.ZennoRia.Extensibility."

	''' -----------------------------------------------------------------------------
	''' <summary>
	''' The name of the UI assembly for editors
	''' </summary>
	''' -----------------------------------------------------------------------------
	Public Const EditorAssembly As String = ", VelmeNex ZennoRia UI Extended Design"

	''' -----------------------------------------------------------------------------
	''' <summary>
	''' The name of the extensibility assembly for editors
	''' </summary>
	''' -----------------------------------------------------------------------------
	Public Const EditorAssemblyExt As String = ", VelmeNex ZennoRia Extensibility"

	''' -----------------------------------------------------------------------------
	''' <summary>
	''' The name of the UI assembly
	''' </summary>
	''' -----------------------------------------------------------------------------
	Public Const UIAssembly As String = ", VelmeNex ZennoRia UI"

	''' -----------------------------------------------------------------------------
	''' <summary>
	''' The root namespace for ZennoRia Extended UI Forms elements
	''' </summary>
	''' -----------------------------------------------------------------------------
	Public Const ExtendedControlsNamespace As String = UIFormsNamespace + "Extended"

	''' -----------------------------------------------------------------------------
	''' <summary>
	''' Property Editor type defintion
	''' </summary>
	''' -----------------------------------------------------------------------------
	Public Const EDIT_BindingPropertyEditor As String = EditorNamespace + "BindingPropertyEditor" + EditorAssemblyExt

	''' -----------------------------------------------------------------------------
	''' <summary>
	''' Property Editor type defintion
	''' </summary>
	''' -----------------------------------------------------------------------------
	Public Const EDIT_BusinessObjectTypeEditor As String = EditorNamespace + "BusinessObjectTypeEditor" + EditorAssemblyExt

	''' -----------------------------------------------------------------------------
	''' <summary>
	''' Property Editor type defintion
	''' </summary>
	''' -----------------------------------------------------------------------------
	Public Const EDIT_BindingFieldEditor As String = EditorNamespace + "BindingFieldEditor" + EditorAssemblyExt

	''' -----------------------------------------------------------------------------
	''' <summary>
	''' Property Editor type defintion
	''' </summary>
	''' -----------------------------------------------------------------------------
	Public Const EDIT_VisualStyleEditor As String = EditorNamespace + "VisualStyleEditor" + EditorAssembly

	''' -----------------------------------------------------------------------------
	''' <summary>
	''' Property Editor type defintion
	''' </summary>
	''' -----------------------------------------------------------------------------
	Public Const EDIT_OverridableStyleEditor As String = EditorNamespace + "OverridableStyleValueEditor" + EditorAssembly

	''' -----------------------------------------------------------------------------
	''' <summary>
	''' Property Editor type defintion
	''' </summary>
	''' -----------------------------------------------------------------------------
	Public Const EDIT_PopupGridEditor As String = EditorNamespace + "PopupGridEditor" + EditorAssembly

	''' -----------------------------------------------------------------------------
	''' <summary>
	''' Property Editor type defintion
	''' </summary>
	''' -----------------------------------------------------------------------------
	Public Const EDIT_PropertyToLocalizeEditor As String = EditorNamespace + "PropertyToLocalizeEditor" + EditorAssemblyExt

	''' -----------------------------------------------------------------------------
	''' <summary>
	''' Property Editor type defintion
	''' </summary>
	''' -----------------------------------------------------------------------------
	Public Const EDIT_LocalizationTypeEditor As String = UINamespace + "LocalizationTypeEditor" + UIAssembly

	''' <summary>
	''' Each editor constant joins a namespace, a type name and an assembly name into an
	''' assembly-qualified type name for Editor attributes.
	''' </summary>
	Sub New()
		MyBase.New()
	End Sub

End Class
