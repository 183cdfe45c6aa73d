' Wraps a table of message items and their translated title and text as a business object whose
' rows are loaded from, and saved back into, a compressed translation package. Setting PackageFile
' opens the package and extracts its XML files into the application folder. It then fills the rows
' from MessageItems.xml, reads the project, language and SMTP settings from
' MessageTranslationProject.xml, and raises PackageOpened. Save writes the current rows back to
' MessageItems.xml and replaces that entry in the still-open package, and ClosePackage saves any
' pending changes before it closes the package. The column metadata maps are built once in the
' shared constructor and shared by every instance, and the nested FieldDescriptor connects each
' typed column property to the base layer's descriptor lookups.
Imports System.IO
Imports VelmeNex.ZennoRia
Imports VelmeNex.ZennoRia.Business
Imports VelmeNex.ZennoRia.Data
Imports VelmeNex.ZennoRia.Application
Imports VelmeNex.ZennoRia.Security
Imports VelmeNex.ZennoRia.Security.Encryption
Imports VelmeNex.ZennoRia.Messaging
Imports VelmeNex.ZennoRia.IO.Compression
Imports VelmeNex.ZennoRia.Tools
Imports VelmeNex.ZennoRia.UI.Windows.Forms

''' <summary>
''' The Serializable attribute pairs with the protected SerializationInfo constructor further down.
''' Each instance keeps its own package handle, extraction folder and project settings in instance
''' fields, while all column metadata is held in shared fields.
''' </summary>
<Serializable(), System.Diagnostics.CodeAnalysis.SuppressMessage("Microsoft.Design", "CA1053:StaticHolderTypesShouldNotHaveConstructors")> _
Public Class MessageItemsForTranslationsBO
	Inherits BusinessLayer

#Region " Component Designer generated code "

	'Required by the Component Designer
	Private components As System.ComponentModel.IContainer

	<System.Diagnostics.DebuggerNonUserCode()> _
	Protected Overrides Sub Dispose(ByVal disposing As Boolean)
		' Components are released only on an explicit Dispose, when disposing is True. On the
		' finalizer path they are skipped, because other managed objects may already be finalized.
		' The base Dispose is called in both cases.
		If disposing AndAlso components IsNot Nothing Then
			components.Dispose()
		End If
		MyBase.Dispose(disposing)
	End Sub

	<System.Diagnostics.DebuggerNonUserCode()> _
	Private Sub InitializeComponent()
	End Sub

#End Region

#Region " Event Declarations and Related Methods "


	''' <summary>
	''' Has one member per table column, in the same order as CreateTableSchema and AllFieldsList,
	''' plus CUSTOM_FIELD. CUSTOM_FIELD appears only in _FieldEnums and has no column, descriptor or
	''' property.
	''' </summary>
	Public Enum MessageItemsForTranslationsBOFieldNames

		msg_pk
		msg_prj_pk
		msg_type
		msg_key
		msg_language
		msg_text
		msg_event
		msg_title
		msg_function
		msg_icon
		msg_timeout
		msg_sound
		msg_custombuttons
		msg_width
		msg_height
		msg_created
		msg_modified
		msg_new_title
		msg_new_text
		msg_new_savestate
		msg_new_complete
		CUSTOM_FIELD

	End Enum

	''' <summary>
	''' Each descriptor is bound to one enum field. GetValue and SetValue switch on that field and
	''' call the matching typed property, so a read or write through a descriptor follows the same
	''' CurrentRow path as direct property use. Shadows hides any member of the same name in the
	''' base class.
	''' </summary>
	Private Shadows Class FieldDescriptor
		Inherits FieldPropertyDescriptor(Of MessageItemsForTranslationsBOFieldNames)

		''' <summary>
		''' Shared by all descriptor instances, so every descriptor reports this business object
		''' class as its component type.
		''' </summary>
		Private Shared _ComponentType As Type = GetType(MessageItemsForTranslationsBO)


		Public Sub New(ByVal fieldEnum As MessageItemsForTranslationsBOFieldNames, ByVal fieldType As Type)
			MyBase.New(fieldEnum, fieldType)
		End Sub

		''' <summary>
		''' The component must be a MessageItemsForTranslationsBO, or the CType cast throws
		''' InvalidCastException. msg_new_savestate and CUSTOM_FIELD have no case, so they fall to
		''' Case Else and throw BusinessLayerException. Shared Sub New creates no descriptor for
		''' either of them, so the registered descriptors never take that branch.
		''' </summary>
		Public Overrides Function GetValue(ByVal component As Object) As Object
			Dim returnValue As Object

			Select Case Field

				Case MessageItemsForTranslationsBOFieldNames.msg_pk

					returnValue = CType(component, MessageItemsForTranslationsBO).msg_pk

				Case MessageItemsForTranslationsBOFieldNames.msg_prj_pk

					returnValue = CType(component, MessageItemsForTranslationsBO).msg_prj_pk

				Case MessageItemsForTranslationsBOFieldNames.msg_type

					' Returns the enum-typed value. The row itself holds an Int32, and the
					' property performs the conversion.
					returnValue = CType(component, MessageItemsForTranslationsBO).msg_type

				Case MessageItemsForTranslationsBOFieldNames.msg_key

					returnValue = CType(component, MessageItemsForTranslationsBO).msg_key

				Case MessageItemsForTranslationsBOFieldNames.msg_language

					returnValue = CType(component, MessageItemsForTranslationsBO).msg_language

				Case MessageItemsForTranslationsBOFieldNames.msg_text

					returnValue = CType(component, MessageItemsForTranslationsBO).msg_text

				Case MessageItemsForTranslationsBOFieldNames.msg_event

					returnValue = CType(component, MessageItemsForTranslationsBO).msg_event

				Case MessageItemsForTranslationsBOFieldNames.msg_title

					returnValue = CType(component, MessageItemsForTranslationsBO).msg_title

				Case MessageItemsForTranslationsBOFieldNames.msg_function

					returnValue = CType(component, MessageItemsForTranslationsBO).msg_function

				Case MessageItemsForTranslationsBOFieldNames.msg_icon

					returnValue = CType(component, MessageItemsForTranslationsBO).msg_icon

				Case MessageItemsForTranslationsBOFieldNames.msg_timeout

					returnValue = CType(component, MessageItemsForTranslationsBO).msg_timeout

				Case MessageItemsForTranslationsBOFieldNames.msg_sound

					returnValue = CType(component, MessageItemsForTranslationsBO).msg_sound

				Case MessageItemsForTranslationsBOFieldNames.msg_custombuttons

					returnValue = CType(component, MessageItemsForTranslationsBO).msg_custombuttons

				Case MessageItemsForTranslationsBOFieldNames.msg_width

					returnValue = CType(component, MessageItemsForTranslationsBO).msg_width

				Case MessageItemsForTranslationsBOFieldNames.msg_height

					returnValue = CType(component, MessageItemsForTranslationsBO).msg_height

				Case MessageItemsForTranslationsBOFieldNames.msg_created

					returnValue = CType(component, MessageItemsForTranslationsBO).msg_created

				Case MessageItemsForTranslationsBOFieldNames.msg_modified

					returnValue = CType(component, MessageItemsForTranslationsBO).msg_modified

				Case MessageItemsForTranslationsBOFieldNames.msg_new_title

					returnValue = CType(component, MessageItemsForTranslationsBO).msg_new_title

				Case MessageItemsForTranslationsBOFieldNames.msg_new_text

					returnValue = CType(component, MessageItemsForTranslationsBO).msg_new_text

				Case MessageItemsForTranslationsBOFieldNames.msg_new_complete

					' Reading this field through a descriptor goes to the stored Boolean column,
					' not to the derived save state.
					returnValue = CType(component, MessageItemsForTranslationsBO).msg_new_complete

				Case Else

					Throw New BusinessLayerException("Field not supported.")

			End Select

			Return returnValue
		End Function

		''' <summary>
		''' Casts value to each property's declared type before assigning it, following VB
		''' conversion rules. For example, CType(Nothing, Integer) gives 0 and the string "12"
		''' converts to 12, while a string that cannot be converted throws InvalidCastException
		''' before the row is touched.
		''' </summary>
		Public Overrides Sub SetValue(ByVal component As Object, ByVal value As Object)

			Select Case Field

				Case MessageItemsForTranslationsBOFieldNames.msg_pk

					CType(component, MessageItemsForTranslationsBO).msg_pk = CType(value, Integer)

				Case MessageItemsForTranslationsBOFieldNames.msg_prj_pk

					CType(component, MessageItemsForTranslationsBO).msg_prj_pk = CType(value, Integer)

				Case MessageItemsForTranslationsBOFieldNames.msg_type

					CType(component, MessageItemsForTranslationsBO).msg_type = CType(value, MessageItemType)

				Case MessageItemsForTranslationsBOFieldNames.msg_key

					CType(component, MessageItemsForTranslationsBO).msg_key = CType(value, String)

				Case MessageItemsForTranslationsBOFieldNames.msg_language

					CType(component, MessageItemsForTranslationsBO).msg_language = CType(value, Integer)

				Case MessageItemsForTranslationsBOFieldNames.msg_text

					CType(component, MessageItemsForTranslationsBO).msg_text = CType(value, String)

				Case MessageItemsForTranslationsBOFieldNames.msg_event

					CType(component, MessageItemsForTranslationsBO).msg_event = CType(value, Integer)

				Case MessageItemsForTranslationsBOFieldNames.msg_title

					CType(component, MessageItemsForTranslationsBO).msg_title = CType(value, String)

				Case MessageItemsForTranslationsBOFieldNames.msg_function

					CType(component, MessageItemsForTranslationsBO).msg_function = CType(value, Integer)

				Case MessageItemsForTranslationsBOFieldNames.msg_icon

					CType(component, MessageItemsForTranslationsBO).msg_icon = CType(value, Integer)

				Case MessageItemsForTranslationsBOFieldNames.msg_timeout

					CType(component, MessageItemsForTranslationsBO).msg_timeout = CType(value, Integer)

				Case MessageItemsForTranslationsBOFieldNames.msg_sound

					CType(component, MessageItemsForTranslationsBO).msg_sound = CType(value, Integer)

				Case MessageItemsForTranslationsBOFieldNames.msg_custombuttons

					CType(component, MessageItemsForTranslationsBO).msg_custombuttons = CType(value, String)

				Case MessageItemsForTranslationsBOFieldNames.msg_width

					CType(component, MessageItemsForTranslationsBO).msg_width = CType(value, Integer)

				Case MessageItemsForTranslationsBOFieldNames.msg_height

					CType(component, MessageItemsForTranslationsBO).msg_height = CType(value, Integer)

				Case MessageItemsForTranslationsBOFieldNames.msg_created

					' Date values go into the DateTime columns without further conversion, because
					' Date and System.DateTime are the same type.
					CType(component, MessageItemsForTranslationsBO).msg_created = CType(value, Date)

				Case MessageItemsForTranslationsBOFieldNames.msg_modified

					CType(component, MessageItemsForTranslationsBO).msg_modified = CType(value, Date)

				Case MessageItemsForTranslationsBOFieldNames.msg_new_title

					CType(component, MessageItemsForTranslationsBO).msg_new_title = CType(value, String)

				Case MessageItemsForTranslationsBOFieldNames.msg_new_text

					CType(component, MessageItemsForTranslationsBO).msg_new_text = CType(value, String)

				Case MessageItemsForTranslationsBOFieldNames.msg_new_complete

					' msg_new_complete is the only Boolean column. Writing it also changes what
					' msg_new_savestate reports, because that property is derived from this flag.
					CType(component, MessageItemsForTranslationsBO).msg_new_complete = CType(value, Boolean)

				Case Else

					Throw New BusinessLayerException("Field not supported.")

			End Select

		End Sub

		''' <summary>
		''' Returns the shared type captured in _ComponentType, so every descriptor answers with the
		''' same Type object.
		''' </summary>
		Public Overrides ReadOnly Property ComponentType() As Type
			Get
				Return _ComponentType
			End Get
		End Property

	End Class

	''' <summary>
	''' A typed handler signature, so subscribers of CheckFieldSecurity receive the field as a
	''' MessageItemsForTranslationsBOFieldNames value instead of a plain System.Enum.
	''' </summary>
	Public Delegate Sub CheckFieldSecurityEventHandler(ByVal sender As Object, ByVal e As CheckFieldSecurityEventArgs(Of MessageItemsForTranslationsBOFieldNames))

#End Region

#Region " Member Variables "


	''' <summary>
	''' A single-column primary key. PrimaryKeyFields returns this same array to every instance, so
	''' changing its contents would affect all of them.
	''' </summary>
	Private Shared _PrimaryKeyFields As String() = {"msg_pk"}

#End Region

#Region " Designer Code "

	''' <summary>
	''' Tells the base layer which enum lists the fields of this object, so the enum values and the
	''' names in _FieldEnums line up.
	''' </summary>
	Public Overrides Function GetFieldEnumType() As System.Type
		Return GetType(MessageItemsForTranslationsBOFieldNames)
	End Function

	''' <summary>
	''' Factory for the typed security arguments. OnCheckFieldSecurity casts its argument back to
	''' this exact generic type, so arguments that reach it must be created here, or the cast throws
	''' InvalidCastException.
	''' </summary>
	Protected Overrides Function CreateNewFieldSecurityEventArgs(ByVal [Field] As System.Enum, ByVal CustomField As String, ByVal PermissionKey As String, ByVal Perm As VelmeNex.ZennoRia.Security.PermissionInfo) As VelmeNex.ZennoRia.Business.CheckFieldSecurityEventArgsBase
		Return New CheckFieldSecurityEventArgs(Of MessageItemsForTranslationsBOFieldNames)([Field], CustomField, PermissionKey, Perm)
	End Function

	Public Event CheckFieldSecurity As CheckFieldSecurityEventHandler

	''' <summary>
	''' Raises the typed event with Me as sender. When there are no subscribers, RaiseEvent does
	''' nothing.
	''' </summary>
	Protected Overrides Sub OnCheckFieldSecurity(ByVal e As VelmeNex.ZennoRia.Business.CheckFieldSecurityEventArgsBase)
		RaiseEvent CheckFieldSecurity(Me, CType(e, CheckFieldSecurityEventArgs(Of MessageItemsForTranslationsBOFieldNames)))
	End Sub

	''' <summary>
	''' The flag is shared, so evaluation is tracked once for the whole class, not for each
	''' instance.
	''' </summary>
	Private Shared _AreCustomDescriptorsEvaluated As Boolean = False
	Private Shared _PropertyDescriptors As PropertyDescriptorDictionary

	''' <summary>
	''' Returns False on the very first read across all instances, and True on every read after
	''' that. For example, the first instance to ask sees False, and any instance created later sees
	''' True.
	''' </summary>
	Protected Overrides ReadOnly Property AreCustomDescriptorsEvaluated() As Boolean
		Get
			Dim returnValue As Boolean = _AreCustomDescriptorsEvaluated

			' The value to return is captured before this flip, which is why the first caller
			' still gets False.
			If Not _AreCustomDescriptorsEvaluated Then
				_AreCustomDescriptorsEvaluated = True
			End If

			Return returnValue
		End Get
	End Property

	''' <summary>
	''' The dictionary is filled once in Shared Sub New, with one FieldDescriptor for each column
	''' except msg_new_savestate.
	''' </summary>
	Protected Overrides ReadOnly Property PropertyDescriptors() As PropertyDescriptorDictionary
		Get
			Return _PropertyDescriptors
		End Get
	End Property

#End Region

#Region " Business Layer Constructor(s) "

	''' <summary>
	''' Runs once, before the type is first used, and fills every shared metadata map, so all
	''' instances see the same descriptors, field list, types, lengths, native codes and enum
	''' lookups. For the List and Dictionary constructors, the number passed in is only an initial
	''' capacity and not a limit.
	''' </summary>
	Shared Sub New()
		_PropertyDescriptors = New PropertyDescriptorDictionary(26)

		' Keys are the same column name strings that the properties use to index CurrentRow and
		' that CreateTableSchema uses to name columns, so a renamed column has to change in every
		' one of these places.
		_PropertyDescriptors.Add("msg_pk", New FieldDescriptor(MessageItemsForTranslationsBOFieldNames.msg_pk, GetType(Integer)))
		_PropertyDescriptors.Add("msg_prj_pk", New FieldDescriptor(MessageItemsForTranslationsBOFieldNames.msg_prj_pk, GetType(Integer)))
		_PropertyDescriptors.Add("msg_type", New FieldDescriptor(MessageItemsForTranslationsBOFieldNames.msg_type, GetType(MessageItemType)))
		_PropertyDescriptors.Add("msg_key", New FieldDescriptor(MessageItemsForTranslationsBOFieldNames.msg_key, GetType(String)))
		_PropertyDescriptors.Add("msg_language", New FieldDescriptor(MessageItemsForTranslationsBOFieldNames.msg_language, GetType(Integer)))
		_PropertyDescriptors.Add("msg_text", New FieldDescriptor(MessageItemsForTranslationsBOFieldNames.msg_text, GetType(String)))
		_PropertyDescriptors.Add("msg_event", New FieldDescriptor(MessageItemsForTranslationsBOFieldNames.msg_event, GetType(Integer)))
		_PropertyDescriptors.Add("msg_title", New FieldDescriptor(MessageItemsForTranslationsBOFieldNames.msg_title, GetType(String)))
		_PropertyDescriptors.Add("msg_function", New FieldDescriptor(MessageItemsForTranslationsBOFieldNames.msg_function, GetType(Integer)))
		_PropertyDescriptors.Add("msg_icon", New FieldDescriptor(MessageItemsForTranslationsBOFieldNames.msg_icon, GetType(Integer)))
		_PropertyDescriptors.Add("msg_timeout", New FieldDescriptor(MessageItemsForTranslationsBOFieldNames.msg_timeout, GetType(Integer)))
		_PropertyDescriptors.Add("msg_sound", New FieldDescriptor(MessageItemsForTranslationsBOFieldNames.msg_sound, GetType(Integer)))
		_PropertyDescriptors.Add("msg_custombuttons", New FieldDescriptor(MessageItemsForTranslationsBOFieldNames.msg_custombuttons, GetType(String)))
		_PropertyDescriptors.Add("msg_width", New FieldDescriptor(MessageItemsForTranslationsBOFieldNames.msg_width, GetType(Integer)))
		_PropertyDescriptors.Add("msg_height", New FieldDescriptor(MessageItemsForTranslationsBOFieldNames.msg_height, GetType(Integer)))
		_PropertyDescriptors.Add("msg_created", New FieldDescriptor(MessageItemsForTranslationsBOFieldNames.msg_created, GetType(Date)))
		_PropertyDescriptors.Add("msg_modified", New FieldDescriptor(MessageItemsForTranslationsBOFieldNames.msg_modified, GetType(Date)))
		_PropertyDescriptors.Add("msg_new_title", New FieldDescriptor(MessageItemsForTranslationsBOFieldNames.msg_new_title, GetType(String)))
		_PropertyDescriptors.Add("msg_new_text", New FieldDescriptor(MessageItemsForTranslationsBOFieldNames.msg_new_text, GetType(String)))
		' msg_new_savestate gets no descriptor, because its property is read-only and computed and
		' FieldDescriptor has no case for it.
		_PropertyDescriptors.Add("msg_new_complete", New FieldDescriptor(MessageItemsForTranslationsBOFieldNames.msg_new_complete, GetType(Boolean)))

		' Lists all 21 column names in schema order. The list includes msg_new_savestate, which is
		' a real table column even though its property never reads it.
		_AllFieldsList = New List(Of String)(21)

		_AllFieldsList.Add("msg_pk")
		_AllFieldsList.Add("msg_prj_pk")
		_AllFieldsList.Add("msg_type")
		_AllFieldsList.Add("msg_key")
		_AllFieldsList.Add("msg_language")
		_AllFieldsList.Add("msg_text")
		_AllFieldsList.Add("msg_event")
		_AllFieldsList.Add("msg_title")
		_AllFieldsList.Add("msg_function")
		_AllFieldsList.Add("msg_icon")
		_AllFieldsList.Add("msg_timeout")
		_AllFieldsList.Add("msg_sound")
		_AllFieldsList.Add("msg_custombuttons")
		_AllFieldsList.Add("msg_width")
		_AllFieldsList.Add("msg_height")
		_AllFieldsList.Add("msg_created")
		_AllFieldsList.Add("msg_modified")
		_AllFieldsList.Add("msg_new_title")
		_AllFieldsList.Add("msg_new_text")
		_AllFieldsList.Add("msg_new_savestate")
		_AllFieldsList.Add("msg_new_complete")

		' DbType for each column. msg_type is mapped as Int32 because its enum value is stored as
		' an integer in the table.
		_FieldDbTypes = New Dictionary(Of String, DbType)(21)

		_FieldDbTypes.Add("msg_pk", DbType.Int32)
		_FieldDbTypes.Add("msg_prj_pk", DbType.Int32)
		_FieldDbTypes.Add("msg_type", DbType.Int32)
		_FieldDbTypes.Add("msg_key", DbType.String)
		_FieldDbTypes.Add("msg_language", DbType.Int32)
		_FieldDbTypes.Add("msg_text", DbType.String)
		_FieldDbTypes.Add("msg_event", DbType.Int32)
		_FieldDbTypes.Add("msg_title", DbType.String)
		_FieldDbTypes.Add("msg_function", DbType.Int32)
		_FieldDbTypes.Add("msg_icon", DbType.Int32)
		_FieldDbTypes.Add("msg_timeout", DbType.Int32)
		_FieldDbTypes.Add("msg_sound", DbType.Int32)
		_FieldDbTypes.Add("msg_custombuttons", DbType.String)
		_FieldDbTypes.Add("msg_width", DbType.Int32)
		_FieldDbTypes.Add("msg_height", DbType.Int32)
		_FieldDbTypes.Add("msg_created", DbType.DateTime)
		_FieldDbTypes.Add("msg_modified", DbType.DateTime)
		_FieldDbTypes.Add("msg_new_title", DbType.String)
		_FieldDbTypes.Add("msg_new_text", DbType.String)
		' msg_new_savestate is mapped as Int32 here, matching its column type in
		' CreateTableSchema, not the enum type of its property.
		_FieldDbTypes.Add("msg_new_savestate", DbType.Int32)
		_FieldDbTypes.Add("msg_new_complete", DbType.Boolean)

		' Maps each field name to its enum member. This is the only map that also includes
		' CUSTOM_FIELD, which gives it 22 entries against 21 everywhere else.
		_FieldEnums = New BusinessLayerFieldEnumDictionary(22)

		_FieldEnums.Add("msg_pk", MessageItemsForTranslationsBOFieldNames.msg_pk)
		_FieldEnums.Add("msg_prj_pk", MessageItemsForTranslationsBOFieldNames.msg_prj_pk)
		_FieldEnums.Add("msg_type", MessageItemsForTranslationsBOFieldNames.msg_type)
		_FieldEnums.Add("msg_key", MessageItemsForTranslationsBOFieldNames.msg_key)
		_FieldEnums.Add("msg_language", MessageItemsForTranslationsBOFieldNames.msg_language)
		_FieldEnums.Add("msg_text", MessageItemsForTranslationsBOFieldNames.msg_text)
		_FieldEnums.Add("msg_event", MessageItemsForTranslationsBOFieldNames.msg_event)
		_FieldEnums.Add("msg_title", MessageItemsForTranslationsBOFieldNames.msg_title)
		_FieldEnums.Add("msg_function", MessageItemsForTranslationsBOFieldNames.msg_function)
		_FieldEnums.Add("msg_icon", MessageItemsForTranslationsBOFieldNames.msg_icon)
		_FieldEnums.Add("msg_timeout", MessageItemsForTranslationsBOFieldNames.msg_timeout)
		_FieldEnums.Add("msg_sound", MessageItemsForTranslationsBOFieldNames.msg_sound)
		_FieldEnums.Add("msg_custombuttons", MessageItemsForTranslationsBOFieldNames.msg_custombuttons)
		_FieldEnums.Add("msg_width", MessageItemsForTranslationsBOFieldNames.msg_width)
		_FieldEnums.Add("msg_height", MessageItemsForTranslationsBOFieldNames.msg_height)
		_FieldEnums.Add("msg_created", MessageItemsForTranslationsBOFieldNames.msg_created)
		_FieldEnums.Add("msg_modified", MessageItemsForTranslationsBOFieldNames.msg_modified)
		_FieldEnums.Add("msg_new_title", MessageItemsForTranslationsBOFieldNames.msg_new_title)
		_FieldEnums.Add("msg_new_text", MessageItemsForTranslationsBOFieldNames.msg_new_text)
		_FieldEnums.Add("msg_new_savestate", MessageItemsForTranslationsBOFieldNames.msg_new_savestate)
		_FieldEnums.Add("msg_new_complete", MessageItemsForTranslationsBOFieldNames.msg_new_complete)
		_FieldEnums.Add("CUSTOM_FIELD", MessageItemsForTranslationsBOFieldNames.CUSTOM_FIELD)

		' Length for each column, exposed through FieldLengths. Integer columns use 4, dates use 8
		' and the Boolean uses 1, while msg_key, msg_title and msg_new_title use 255 and the three
		' long text columns carry -1.
		_FieldLengths = New Dictionary(Of String, Integer)(21)

		_FieldLengths.Add("msg_pk", 4)
		_FieldLengths.Add("msg_prj_pk", 4)
		_FieldLengths.Add("msg_type", 4)
		_FieldLengths.Add("msg_key", 255)
		_FieldLengths.Add("msg_language", 4)
		_FieldLengths.Add("msg_text", -1)
		_FieldLengths.Add("msg_event", 4)
		_FieldLengths.Add("msg_title", 255)
		_FieldLengths.Add("msg_function", 4)
		_FieldLengths.Add("msg_icon", 4)
		_FieldLengths.Add("msg_timeout", 4)
		_FieldLengths.Add("msg_sound", 4)
		_FieldLengths.Add("msg_custombuttons", -1)
		_FieldLengths.Add("msg_width", 4)
		_FieldLengths.Add("msg_height", 4)
		_FieldLengths.Add("msg_created", 8)
		_FieldLengths.Add("msg_modified", 8)
		_FieldLengths.Add("msg_new_title", 255)
		_FieldLengths.Add("msg_new_text", -1)
		_FieldLengths.Add("msg_new_savestate", 4)
		_FieldLengths.Add("msg_new_complete", 1)

		' Provider-specific type codes, exposed through FieldNativeDbTypes. Columns with the same
		' DbType share a code here: every Int32 column has 8 and every String column has 12.
		_FieldNativeDbTypes = New Dictionary(Of String, Integer)(21)

		_FieldNativeDbTypes.Add("msg_pk", 8)
		_FieldNativeDbTypes.Add("msg_prj_pk", 8)
		_FieldNativeDbTypes.Add("msg_type", 8)
		_FieldNativeDbTypes.Add("msg_key", 12)
		_FieldNativeDbTypes.Add("msg_language", 8)
		_FieldNativeDbTypes.Add("msg_text", 12)
		_FieldNativeDbTypes.Add("msg_event", 8)
		_FieldNativeDbTypes.Add("msg_title", 12)
		_FieldNativeDbTypes.Add("msg_function", 8)
		_FieldNativeDbTypes.Add("msg_icon", 8)
		_FieldNativeDbTypes.Add("msg_timeout", 8)
		_FieldNativeDbTypes.Add("msg_sound", 8)
		_FieldNativeDbTypes.Add("msg_custombuttons", 12)
		_FieldNativeDbTypes.Add("msg_width", 8)
		_FieldNativeDbTypes.Add("msg_height", 8)
		_FieldNativeDbTypes.Add("msg_created", 4)
		_FieldNativeDbTypes.Add("msg_modified", 4)
		_FieldNativeDbTypes.Add("msg_new_title", 12)
		_FieldNativeDbTypes.Add("msg_new_text", 12)
		_FieldNativeDbTypes.Add("msg_new_savestate", 8)
		_FieldNativeDbTypes.Add("msg_new_complete", 2)

		' Created empty, so FieldPermissionKeys returns a dictionary with no entries, and no field
		' of this object has a permission key.
		_FieldPermissionKeys = New Dictionary(Of String, String)(21)

	End Sub

	''' <summary>
	''' Each of the three constructors ends by calling AddHandlers, so every instance, including a
	''' deserialized one, has its two base event handlers attached exactly once.
	''' </summary>
	<System.Diagnostics.DebuggerNonUserCode()> _
	Public Sub New()
		MyBase.New()

		InitializeComponent()

		' Add any initialization after the InitializeComponent() call.
		AddHandlers()
	End Sub

	<System.Diagnostics.DebuggerNonUserCode()> _
	Public Sub New(ByVal Container As System.ComponentModel.IContainer)
		MyBase.New()

		' Adds the object to the designer container, which then disposes it together with its
		' other components. A Nothing container throws NullReferenceException here.
		Container.Add(Me)

		InitializeComponent()

		' Add any initialization after the InitializeComponent() call.
		AddHandlers()
	End Sub

	''' <summary>
	''' Deserialization constructor called by the runtime for this Serializable type. The base
	''' restores its state from info before the handlers are attached.
	''' </summary>
	Protected Sub New(ByVal info As System.Runtime.Serialization.SerializationInfo, ByVal context As System.Runtime.Serialization.StreamingContext)
		MyBase.New(info, context)

		InitializeComponent()

		' Add any initialization after the InitializeComponent() call.
		AddHandlers()
	End Sub

	''' <summary>
	''' Attaches the two private handlers to base events. A second call would attach them twice, so
	''' it is called only from the constructors.
	''' </summary>
	Private Sub AddHandlers()
		AddHandler CheckRulesOnCurrentRow, AddressOf MessageItemsForTranslationsBO_CheckRulesOnCurrentRow
		AddHandler SetDefaultValues, AddressOf MessageItemsForTranslationsBO_SetDefaultValues
	End Sub

#End Region

#Region " Business Layer Properties "

	''' <summary>
	''' Overridden only to add attributes that hide the property from the property grid and from
	''' designer code serialization. Get and Set pass straight through to the base.
	''' </summary>
	<System.ComponentModel.Browsable(False), System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
	Public Overrides Property RequiredFields() As VelmeNex.ZennoRia.Business.RequiredFieldsCollection
		Get
			Return MyBase.RequiredFields
		End Get
		Set(ByVal value As VelmeNex.ZennoRia.Business.RequiredFieldsCollection)
			MyBase.RequiredFields = value
		End Set
	End Property

	''' <summary>
	''' Same pass-through as RequiredFields, overridden only for the hiding attributes.
	''' </summary>
	<System.ComponentModel.Browsable(False), System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
	Public Overrides Property ParentRelationship() As VelmeNex.ZennoRia.Business.IBusinessParentRelationship
		Get
			Return MyBase.ParentRelationship
		End Get
		Set(ByVal value As VelmeNex.ZennoRia.Business.IBusinessParentRelationship)
			MyBase.ParentRelationship = value
		End Set
	End Property

	''' <summary>
	''' A comma-separated column list in schema order, with each name quoted in square brackets. It
	''' includes msg_new_savestate as an ordinary column.
	''' </summary>
	Protected Overrides ReadOnly Property AllFieldNames() As String
		Get
			Return "[msg_pk],[msg_prj_pk],[msg_type],[msg_key],[msg_language],[msg_text],[msg_event],[msg_title],[msg_function],[msg_icon],[msg_timeout],[msg_sound],[msg_custombuttons],[msg_width],[msg_height],[msg_created],[msg_modified],[msg_new_title],[msg_new_text],[msg_new_savestate],[msg_new_complete]"
		End Get
	End Property

	''' <summary>
	''' Together with TableSchema and TableName, this identifies the rows as
	''' dbo.MessageItemsForTranslations in the Messaging database.
	''' </summary>
	Public Overrides ReadOnly Property Database() As String
		Get
			Return "Messaging"
		End Get
	End Property

	Public Overrides ReadOnly Property PrimaryKeyFields() As String()
		Get
			Return _PrimaryKeyFields
		End Get
	End Property

	Public Overrides ReadOnly Property TableName() As String
		Get
			Return "MessageItemsForTranslations"
		End Get
	End Property

	Public Overrides ReadOnly Property TableSchema() As String
		Get
			Return "dbo"
		End Get
	End Property

	''' <summary>
	''' Each column property below reads and writes CurrentRow by column name. A getter casts the
	''' stored object to the property type, and a setter assigns the value to the row, where the
	''' DataRow converts it to the column type or throws if it cannot.
	''' </summary>
	<System.ComponentModel.Browsable(False), BusinessFieldDisplayInEditorAttribute(), System.ComponentModel.Description("Primary Key"), System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
	Public Property msg_pk() As Integer
		Get
			Return CType(CurrentRow("msg_pk"), Integer)
		End Get
		Set(ByVal Value As Integer)
			CurrentRow("msg_pk") = Value
		End Set
	End Property

	<System.ComponentModel.Browsable(False), BusinessFieldDisplayInEditorAttribute(), System.ComponentModel.Description("Foreign Key"), System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
	Public Property msg_prj_pk() As Integer
		Get
			Return CType(CurrentRow("msg_prj_pk"), Integer)
		End Get
		Set(ByVal Value As Integer)
			CurrentRow("msg_prj_pk") = Value
		End Set
	End Property

	''' <summary>
	''' The column is Int32, so the setter stores the enum's integer value and the getter converts
	''' the stored integer back to MessageItemType.
	''' </summary>
	<System.ComponentModel.Browsable(False), BusinessFieldDisplayInEditorAttribute(), System.ComponentModel.Description("Message Type"), System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
	Public Property msg_type() As MessageItemType
		Get
			Return CType(CurrentRow("msg_type"), MessageItemType)
		End Get
		Set(ByVal Value As MessageItemType)
			CurrentRow("msg_type") = Value
		End Set
	End Property

	<System.ComponentModel.Browsable(False), BusinessFieldDisplayInEditorAttribute(), System.ComponentModel.Description("Unique Key"), System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
	Public Property msg_key() As String
		Get
			Return CType(CurrentRow("msg_key"), String)
		End Get
		Set(ByVal Value As String)
			CurrentRow("msg_key") = Value
		End Set
	End Property

	<System.ComponentModel.Browsable(False), BusinessFieldDisplayInEditorAttribute(), System.ComponentModel.Description("Language"), System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
	Public Property msg_language() As Integer
		Get
			Return CType(CurrentRow("msg_language"), Integer)
		End Get
		Set(ByVal Value As Integer)
			CurrentRow("msg_language") = Value
		End Set
	End Property

	<System.ComponentModel.Browsable(False), BusinessFieldDisplayInEditorAttribute(), System.ComponentModel.Description("Message Text"), System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
	Public Property msg_text() As String
		Get
			Return CType(CurrentRow("msg_text"), String)
		End Get
		Set(ByVal Value As String)
			CurrentRow("msg_text") = Value
		End Set
	End Property

	<System.ComponentModel.Browsable(False), BusinessFieldDisplayInEditorAttribute(), System.ComponentModel.Description("Event ID"), System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
	Public Property msg_event() As Integer
		Get
			Return CType(CurrentRow("msg_event"), Integer)
		End Get
		Set(ByVal Value As Integer)
			CurrentRow("msg_event") = Value
		End Set
	End Property

	<System.ComponentModel.Browsable(False), BusinessFieldDisplayInEditorAttribute(), System.ComponentModel.Description("Message Title"), System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
	Public Property msg_title() As String
		Get
			Return CType(CurrentRow("msg_title"), String)
		End Get
		Set(ByVal Value As String)
			CurrentRow("msg_title") = Value
		End Set
	End Property

	<System.ComponentModel.Browsable(False), BusinessFieldDisplayInEditorAttribute(), System.ComponentModel.Description("Message Functionality"), System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
	Public Property msg_function() As Integer
		Get
			Return CType(CurrentRow("msg_function"), Integer)
		End Get
		Set(ByVal Value As Integer)
			CurrentRow("msg_function") = Value
		End Set
	End Property

	<System.ComponentModel.Browsable(False), BusinessFieldDisplayInEditorAttribute(), System.ComponentModel.Description("Icon"), System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
	Public Property msg_icon() As Integer
		Get
			Return CType(CurrentRow("msg_icon"), Integer)
		End Get
		Set(ByVal Value As Integer)
			CurrentRow("msg_icon") = Value
		End Set
	End Property

	<System.ComponentModel.Browsable(False), BusinessFieldDisplayInEditorAttribute(), System.ComponentModel.Description("Time Out"), System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
	Public Property msg_timeout() As Integer
		Get
			Return CType(CurrentRow("msg_timeout"), Integer)
		End Get
		Set(ByVal Value As Integer)
			CurrentRow("msg_timeout") = Value
		End Set
	End Property

	<System.ComponentModel.Browsable(False), BusinessFieldDisplayInEditorAttribute(), System.ComponentModel.Description("Sound"), System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
	Public Property msg_sound() As Integer
		Get
			Return CType(CurrentRow("msg_sound"), Integer)
		End Get
		Set(ByVal Value As Integer)
			CurrentRow("msg_sound") = Value
		End Set
	End Property

	<System.ComponentModel.Browsable(False), BusinessFieldDisplayInEditorAttribute(), System.ComponentModel.Description("Custom Buttons"), System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
	Public Property msg_custombuttons() As String
		Get
			Return CType(CurrentRow("msg_custombuttons"), String)
		End Get
		Set(ByVal Value As String)
			CurrentRow("msg_custombuttons") = Value
		End Set
	End Property

	<System.ComponentModel.Browsable(False), BusinessFieldDisplayInEditorAttribute(), System.ComponentModel.Description("Message Form Width"), System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
	Public Property msg_width() As Integer
		Get
			Return CType(CurrentRow("msg_width"), Integer)
		End Get
		Set(ByVal Value As Integer)
			CurrentRow("msg_width") = Value
		End Set
	End Property

	<System.ComponentModel.Browsable(False), BusinessFieldDisplayInEditorAttribute(), System.ComponentModel.Description("Message Form Height"), System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
	Public Property msg_height() As Integer
		Get
			Return CType(CurrentRow("msg_height"), Integer)
		End Get
		Set(ByVal Value As Integer)
			CurrentRow("msg_height") = Value
		End Set
	End Property

	<System.ComponentModel.Browsable(False), BusinessFieldDisplayInEditorAttribute(), System.ComponentModel.Description("Create Time"), System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
	Public Property msg_created() As Date
		Get
			Return CType(CurrentRow("msg_created"), Date)
		End Get
		Set(ByVal Value As Date)
			CurrentRow("msg_created") = Value
		End Set
	End Property

	<System.ComponentModel.Browsable(False), BusinessFieldDisplayInEditorAttribute(), System.ComponentModel.Description("Last Modified Time"), System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
	Public Property msg_modified() As Date
		Get
			Return CType(CurrentRow("msg_modified"), Date)
		End Get
		Set(ByVal Value As Date)
			CurrentRow("msg_modified") = Value
		End Set
	End Property

	<System.ComponentModel.Browsable(False), BusinessFieldDisplayInEditorAttribute(), System.ComponentModel.Description("Translated title"), System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
	Public Property msg_new_title() As String
		Get
			Return CType(CurrentRow("msg_new_title"), String)
		End Get
		Set(ByVal Value As String)
			CurrentRow("msg_new_title") = Value
		End Set
	End Property

	''' <summary>
	''' msg_new_text feeds msg_new_savestate. An empty string here reads as NotTranslated unless the
	''' complete flag is set.
	''' </summary>
	<System.ComponentModel.Browsable(False), BusinessFieldDisplayInEditorAttribute(), System.ComponentModel.Description("Translated Text"), System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
	Public Property msg_new_text() As String
		Get
			Return CType(CurrentRow("msg_new_text"), String)
		End Get
		Set(ByVal Value As String)
			CurrentRow("msg_new_text") = Value
		End Set
	End Property

	''' <summary>
	''' Computed from msg_new_complete and msg_new_text, not read from the msg_new_savestate column,
	''' so whatever is stored in that column is never returned here. The checks run in order: a
	''' complete flag of True gives Complete whatever the text; otherwise a text of "" gives
	''' NotTranslated, and any other text, for example "Bonjour", gives Paused.
	''' </summary>
	<System.ComponentModel.Browsable(False), BusinessFieldDisplayInEditorAttribute(), System.ComponentModel.Description("Current Save State"), System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
	Public ReadOnly Property msg_new_savestate() As MessageTranslationSaveState
		Get
			If msg_new_complete Then
				Return MessageTranslationSaveState.Complete
			End If

			' Reached only when the complete flag is False. msg_new_text must then return a
			' string, because Length on Nothing throws NullReferenceException.
			If msg_new_text.Length = 0 Then
				Return MessageTranslationSaveState.NotTranslated
			End If

			Return MessageTranslationSaveState.Paused
		End Get
	End Property

	''' <summary>
	''' Setting this to True makes msg_new_savestate report Complete even while msg_new_text is
	''' empty.
	''' </summary>
	<System.ComponentModel.Browsable(False), BusinessFieldDisplayInEditorAttribute(), System.ComponentModel.Description("Translation Complete Flag"), System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
	Public Property msg_new_complete() As Boolean
		Get
			Return CType(CurrentRow("msg_new_complete"), Boolean)
		End Get
		Set(ByVal Value As Boolean)
			CurrentRow("msg_new_complete") = Value
		End Set
	End Property

#End Region


	''' <summary>
	''' Defines the columns in the same order and with the same names as AllFieldsList and the enum.
	''' msg_type is Int32 here while its property exposes MessageItemType, and msg_new_savestate is
	''' a plain Int32 column.
	''' </summary>
	Protected Overrides Function CreateTableSchema() As System.Data.DataColumn()

		Return New DataColumn() {New DataColumn("msg_pk", GetType(System.Int32)), _
								New DataColumn("msg_prj_pk", GetType(System.Int32)), _
								New DataColumn("msg_type", GetType(System.Int32)), _
								New DataColumn("msg_key", GetType(System.String)), _
								New DataColumn("msg_language", GetType(System.Int32)), _
								New DataColumn("msg_text", GetType(System.String)), _
								New DataColumn("msg_event", GetType(System.Int32)), _
								New DataColumn("msg_title", GetType(System.String)), _
								New DataColumn("msg_function", GetType(System.Int32)), _
								New DataColumn("msg_icon", GetType(System.Int32)), _
								New DataColumn("msg_timeout", GetType(System.Int32)), _
								New DataColumn("msg_sound", GetType(System.Int32)), _
								New DataColumn("msg_custombuttons", GetType(System.String)), _
								New DataColumn("msg_width", GetType(System.Int32)), _
								New DataColumn("msg_height", GetType(System.Int32)), _
								New DataColumn("msg_created", GetType(System.DateTime)), _
								New DataColumn("msg_modified", GetType(System.DateTime)), _
								New DataColumn("msg_new_title", GetType(System.String)), _
								New DataColumn("msg_new_text", GetType(System.String)), _
								New DataColumn("msg_new_savestate", GetType(System.Int32)), _
								New DataColumn("msg_new_complete", GetType(System.Boolean))}

	End Function

	''' <summary>
	''' Typed overloads that widen the enum to System.Enum and forward to the base. Shadows hides
	''' every base overload of the same name, so code that uses this class sees only these four
	''' signatures.
	''' </summary>
	Protected Shadows Sub AddBrokenRule(ByVal Field As MessageItemsForTranslationsBOFieldNames, ByVal ErrorMessage As String)
		MyBase.AddBrokenRule(CType(Field, System.Enum), ErrorMessage)
	End Sub

	Protected Shadows Sub AddBrokenRule(ByVal FieldName As String, ByVal ErrorMessage As String)
		MyBase.AddBrokenRule(FieldName, ErrorMessage)
	End Sub

	''' <summary>
	''' The same forwarding for broken rules given by a message key instead of message text.
	''' </summary>
	Protected Shadows Sub AddBrokenRuleByKey(ByVal Field As MessageItemsForTranslationsBOFieldNames, ByVal ErrorMessageKey As String)
		MyBase.AddBrokenRuleByKey(CType(Field, System.Enum), ErrorMessageKey)
	End Sub

	Protected Shadows Sub AddBrokenRuleByKey(ByVal FieldName As String, ByVal ErrorMessageKey As String)
		MyBase.AddBrokenRuleByKey(FieldName, ErrorMessageKey)
	End Sub

#Region " Business Layer Field Constants "


	''' <summary>
	''' These shared maps are assigned only in Shared Sub New and returned by reference from
	''' read-only properties. Being read-only stops reassignment, not changes to the returned
	''' collection, and any such change would be seen by every instance.
	''' </summary>
	Private Shared _AllFieldsList As List(Of String)

	Public Overrides ReadOnly Property AllFieldsList() As List(Of String)
		Get
			Return _AllFieldsList
		End Get
	End Property


	Private Shared _FieldDbTypes As Dictionary(Of String, DbType)

	Public Overrides ReadOnly Property FieldDbTypes() As Dictionary(Of String, DbType)
		Get
			Return _FieldDbTypes
		End Get
	End Property


	Private Shared _FieldEnums As BusinessLayerFieldEnumDictionary

	Public Overrides ReadOnly Property FieldEnums() As BusinessLayerFieldEnumDictionary
		Get
			Return _FieldEnums
		End Get
	End Property

	Private Shared _FieldLengths As Dictionary(Of String, Integer)

	Public Overrides ReadOnly Property FieldLengths() As Dictionary(Of String, Integer)
		Get
			Return _FieldLengths
		End Get
	End Property

	Private Shared _FieldNativeDbTypes As Dictionary(Of String, Integer)

	Public Overrides ReadOnly Property FieldNativeDbTypes() As Dictionary(Of String, Integer)
		Get
			Return _FieldNativeDbTypes
		End Get
	End Property

	Private Shared _FieldPermissionKeys As Dictionary(Of String, String)

	Public Overrides ReadOnly Property FieldPermissionKeys() As Dictionary(Of String, String)
		Get
			Return _FieldPermissionKeys
		End Get
	End Property


#End Region

	''' <summary>
	''' Holds the last path accepted by the PackageFile setter. It is assigned before the package is
	''' opened, so it keeps the new path even if a later step throws, and ClosePackage does not
	''' clear it.
	''' </summary>
	Private _PackageFile As String
	''' <summary>
	''' This instance's package handle. The PackageFile setter opens and extracts it, Save swaps an
	''' entry in it, ClosePackage closes it, and IsPackageOpen reports its state.
	''' </summary>
	Private _Compress As New PackageFile
	''' <summary>
	''' The folder that package contents are extracted into and that both XML files are read from
	''' and written to. Each path is formed by appending a file name directly to this value.
	''' </summary>
	Private _DataFolder As String = VelmeNex.ZennoRia.Tools.Common.AppPath()
	''' <summary>
	''' These project values are filled from MessageTranslationProject.xml when a package is opened,
	''' and keep their defaults until then.
	''' </summary>
	Private _ProjectTitle As String = ""
	Private _LanguageFrom As String = ""
	Private _LanguageTo As String = ""
	Private _LanguageToLocaleID As Integer = 0
	''' <summary>
	''' Used only to decrypt the stored SMTP password while a package is being opened.
	''' </summary>
	Private _3DES As New TripleDESWrapper

	''' <summary>
	''' Indicates if a store-and-forward E-mail service is available.
	''' </summary>
	<System.ComponentModel.Browsable(False)> _
	Public ReadOnly Property SMTPAvailable() As Boolean
		Get
			Return Me._SMTPAvailable
		End Get
	End Property
	''' <summary>
	''' The SMTP fields keep their defaults until PackageFile loads a project. Nothing else in this
	''' class writes them, so opening another package is the only way to change them.
	''' </summary>
	Private _SMTPAvailable As Boolean = False

	''' <summary>
	''' Gets the local address of the computer to use for SMTP E-mail messages.
	''' </summary>
	<System.ComponentModel.Browsable(False)> _
	Public ReadOnly Property SMTPServer() As String
		Get
			Return Me._SMTPServer
		End Get
	End Property
	Private _SMTPServer As String = ""

	''' <summary>
	''' Get the user name to login to the SMTP server.
	''' </summary>
	<System.ComponentModel.Browsable(False)> _
	Public ReadOnly Property SMTPUser() As String
		Get
			Return Me._SMTPUser
		End Get
	End Property
	Private _SMTPUser As String = ""

	''' <summary>
	''' Get the password to login to the SMTP server.
	''' </summary>
	<System.ComponentModel.Browsable(False)> _
	Public ReadOnly Property SMTPPassword() As String
		Get
			Return Me._SMTPPassword
		End Get
	End Property
	Private _SMTPPassword As String = ""

	''' <summary>
	''' Gets the address to send E-mails from.
	''' </summary>
	<System.ComponentModel.Browsable(False)> _
	Public ReadOnly Property SMTPFromAddress() As String
		Get
			Return Me._SMTPFromAddress
		End Get
	End Property
	Private _SMTPFromAddress As String = ""

	''' <summary>
	''' Get the address to send E-mails to.
	''' </summary>
	<System.ComponentModel.Browsable(False)> _
	Public ReadOnly Property SMTPToAddress() As String
		Get
			Return Me._SMTPToAddress
		End Get
	End Property
	Private _SMTPToAddress As String = ""

	''' <summary>
	''' Gets the SMTP server port to use to send messages.
	''' </summary>
	<System.ComponentModel.Browsable(False)> _
	Public ReadOnly Property SMTPPort() As Integer
		Get
			Return Me._SMTPPort
		End Get
	End Property
	''' <summary>
	''' Port 25 applies until a project is loaded, after which the project's mtp_SMTPPort value
	''' replaces it.
	''' </summary>
	Private _SMTPPort As Integer = 25

	''' <summary>
	''' Get the flag that indicates if we should communicate with the SMTP server via SSL.
	''' </summary>
	<System.ComponentModel.Browsable(False)> _
	Public ReadOnly Property SMTPSSL() As Boolean
		Get
			Return Me._SMTPSSL
		End Get
	End Property
	Private _SMTPSSL As Boolean = False


	''' <summary>
	''' The raw mtp_tocodepage integer from the project file. LanguageTo holds the same value turned
	''' into a display name.
	''' </summary>
	<System.ComponentModel.Browsable(False)> _
	Public ReadOnly Property LanguageToLocaleID() As Integer
		Get
			Return Me._LanguageToLocaleID
		End Get
	End Property

	<System.ComponentModel.Browsable(False)> _
	Public ReadOnly Property LanguageFrom() As String
		Get
			Return Me._LanguageFrom
		End Get
	End Property

	<System.ComponentModel.Browsable(False)> _
	Public ReadOnly Property LanguageTo() As String
		Get
			Return Me._LanguageTo
		End Get
	End Property


#Region " Events "

	''' <summary>
	''' Designer category string shared by the three package events.
	''' </summary>
	Private Const SFEVENTS As String = "ZennoRia: Events"

	<System.ComponentModel.Category(SFEVENTS), System.ComponentModel.Description("This event is raised when a package file has been opened successfully.")> _
	Public Event PackageOpened(ByVal sender As Object)

	<System.ComponentModel.Category(SFEVENTS), System.ComponentModel.Description("This event is raised when a package file has been closed successfully.")> _
	Public Event PackageClosed(ByVal sender As Object)

	<System.ComponentModel.Category(SFEVENTS), System.ComponentModel.Description("This event is raised when a package file has been saved successfully.")> _
	Public Event PackageSaved(ByVal sender As Object)


#Region " Thread Safe Event Methods and Delegates "

	''' <summary>
	''' Delegate types that match the package events, used to marshal each raise onto the
	''' synchronizing object's thread.
	''' </summary>
	Public Delegate Sub Delegate_PackageSaved(ByVal sender As Object)

	Public Delegate Sub Delegate_PackageOpened(ByVal sender As Object)

	Public Delegate Sub Delegate_PackageClosed(ByVal sender As Object)

	''' <summary>
	''' The sender parameter is not forwarded, so the event always carries Me as its sender.
	''' </summary>
	Private Sub InvokePackageSaved(ByVal sender As Object)
		RaiseEvent PackageSaved(Me)
	End Sub

	Private Sub InvokePackageOpened(ByVal sender As Object)
		RaiseEvent PackageOpened(Me)
	End Sub

	Private Sub InvokePackageClosed(ByVal sender As Object)
		RaiseEvent PackageClosed(Me)
	End Sub

	''' <summary>
	''' When the synchronizing object reports that its thread is different, Invoke runs the raise on
	''' that thread and waits for it to finish; otherwise the event is raised directly on the
	''' calling thread. SynchronizingObject has to be set before any package event is raised,
	''' because it is dereferenced with no check.
	''' </summary>
	Private Sub RaisePackageSaved(ByVal sender As Object)
		If SynchronizingObject.InvokeRequired Then
			SynchronizingObject.Invoke(New Delegate_PackageSaved(AddressOf InvokePackageSaved), New Object() {sender})
		Else
			InvokePackageSaved(sender)
		End If
	End Sub

	''' <summary>
	''' Uses the same marshalling as RaisePackageSaved, for PackageOpened.
	''' </summary>
	Private Sub RaisePackageOpened(ByVal sender As Object)
		If SynchronizingObject.InvokeRequired Then
			SynchronizingObject.Invoke(New Delegate_PackageOpened(AddressOf InvokePackageOpened), New Object() {sender})
		Else
			InvokePackageOpened(sender)
		End If
	End Sub

	''' <summary>
	''' Uses the same marshalling as RaisePackageSaved, for PackageClosed.
	''' </summary>
	Private Sub RaisePackageClosed(ByVal sender As Object)
		If SynchronizingObject.InvokeRequired Then
			SynchronizingObject.Invoke(New Delegate_PackageClosed(AddressOf InvokePackageClosed), New Object() {sender})
		Else
			InvokePackageClosed(sender)
		End If
	End Sub


#End Region


#End Region


	''' <summary>
	''' Returns a value that indicates if a package file is open and being worked on.
	''' </summary>
	<System.ComponentModel.Browsable(False)> _
	Public ReadOnly Property IsPackageOpen() As Boolean
		Get
			' Reads the state straight from the package handle, not from _PackageFile, because
			' that path stays set after the package is closed.
			Return _Compress.IsFileOpen
		End Get
	End Property


	<System.ComponentModel.Browsable(False)> _
	Public ReadOnly Property ProjectTitle() As String
		Get
			Return _ProjectTitle
		End Get
	End Property

	''' <summary>
	''' Setting a path opens the package, extracts it, fills the rows, reads the project settings,
	''' deletes the extracted XML files and raises PackageOpened. A path that does not exist is
	''' ignored and leaves every value unchanged. An exception at any step is caught and shown,
	''' PackageOpened is not raised, and values read before the failure stay in place.
	''' </summary>
	<System.ComponentModel.Browsable(False), System.ComponentModel.DesignerSerializationVisibilityAttribute(System.ComponentModel.DesignerSerializationVisibility.Hidden)> _
	Public Property PackageFile() As String
		Get
			Return _PackageFile
		End Get
		Set(ByVal Value As String)
			Try
				If Not File.Exists(Value) Then
					Exit Property
				End If
				_PackageFile = Value

				_Compress.Open(_PackageFile, True, False, "Translations", CompressionType.Unknown)
				' Extraction needs the package opened above. Every entry is written into the one
				' data folder, so both XML files end up side by side in _DataFolder, overwriting
				' files of the same name.
				_Compress.ExtractAllFiles(PackageExtractionType.SingleFolder, _DataFolder, True)

				Dim projectdata As New DataTable()

				' DataTable.ReadXml needs a schema embedded in the file, because a DataTable
				' cannot infer one. Save writes this file with WriteSchema, so a package it saved
				' meets this requirement.
				projectdata.ReadXml(_DataFolder & "MessageItems.xml")

				' DataTable not managed by BO layer.
				Me.CopyDataFrom(projectdata, BusinessCloneDataType.ClearAndFillFromCompleteTable)

				' A fresh table is used for the project file, because its columns differ from
				' those of the items table just loaded.
				projectdata = New DataTable()

				projectdata.ReadXml(_DataFolder & "MessageTranslationProject.xml")

				' Only the first row is read, so the project file must hold at least one row;
				' otherwise Rows(0) throws and the setter ends in the exception dialog.
				Dim drProject As DataRow = projectdata.Rows(0)
				_ProjectTitle = CStr(drProject("mtp_title"))
				' The same mtp_tocodepage value is used twice: turned into a display name for
				' LanguageTo, and kept as an integer for LanguageToLocaleID.
				_LanguageTo = MessagingBasics.GetLanguageDisplayName(CInt(projectdata.Rows(0)("mtp_tocodepage")))
				_LanguageFrom = MessagingBasics.GetLanguageDisplayName(CInt(projectdata.Rows(0)("mtp_fromcodepage")))
				_LanguageToLocaleID = CInt(projectdata.Rows(0)("mtp_tocodepage"))

				' CInt and CBool throw InvalidCastException on a DBNull value, so each of these
				' project columns must hold a value, or loading stops in the exception dialog.
				_SMTPAvailable = CBool(drProject("mtp_SMTP"))
				_SMTPServer = CStr(drProject("mtp_SMTPServer"))
				_SMTPUser = CStr(drProject("mtp_SMTPUser"))
				Dim pwd As String = CStr(drProject("mtp_SMTPPassword"))
				' An empty stored password skips decryption and leaves _SMTPPassword as it was.
				If pwd.Length > 0 Then
					_SMTPPassword = _3DES.Decrypt(pwd)
				End If
				_SMTPFromAddress = CStr(drProject("mtp_SMTPFromAddress"))
				_SMTPToAddress = CStr(drProject("mtp_SMTPToAddress"))
				_SMTPPort = CInt(drProject("mtp_SMTPPort"))
				_SMTPSSL = CBool(drProject("mtp_SMTPSSL"))

				' Finished loading project details
				drProject = Nothing
				' Every project value is already copied into fields at this point, so the table is
				' no longer needed.
				projectdata.Dispose()

				' Clean up files - the xml files should not be needed afterwards since everything is loaded into memory.
				If File.Exists(_DataFolder & "MessageItems.xml") Then
					' Each delete is wrapped on its own, so a file that cannot be removed is
					' ignored, and the setter still goes on to raise PackageOpened.
					Try
						File.Delete(_DataFolder & "MessageItems.xml")
					Catch ex As Exception
					End Try
				End If

				If File.Exists(_DataFolder & "MessageTranslationProject.xml") Then
					Try
						File.Delete(_DataFolder & "MessageTranslationProject.xml")
					Catch ex As Exception
					End Try
				End If
				' Raised only after every step above has succeeded. It goes through
				' RaisePackageOpened, so it runs on the synchronizing object's thread when
				' required.
				RaisePackageOpened(Me)

			Catch ex As Exception
				' The error is shown, not rethrown, so code that sets PackageFile learns of a
				' failure only because PackageOpened is never raised.
				ZennoRiaApplication.ShowRedExceptionDialog(ex)
			End Try
		End Set
	End Property

	Private Sub MessageItemsForTranslationsBO_CheckRulesOnCurrentRow(ByVal e As VelmeNex.ZennoRia.Business.CheckRulesEventArgs)

	End Sub

	Private Sub MessageItemsForTranslationsBO_SetDefaultValues()
	End Sub

	''' <summary>
	''' Writes the whole current table, with its schema, to MessageItems.xml in the data folder,
	''' then swaps that entry in the open package and accepts the row changes. A package must be
	''' open and hold an entry named MessageItems.xml, because the first index returned for that
	''' name is indexed directly and deleted before the new file is added.
	''' </summary>
	Public Overrides Function Save() As SaveUndoResult
		' FileMode.Create truncates any earlier file of that name, so each write starts from an
		' empty file.
		Dim Writer As New System.IO.FileStream(_DataFolder & "MessageItems.xml", FileMode.Create, FileAccess.ReadWrite)

		' DataTable not managed by BO layer.
		Dim itemsTable As DataTable = Me.CurrentDataTable

		Try
			' WriteSchema embeds the table schema that ReadXml in the PackageFile setter relies
			' on. The final True also writes any child tables related to this one.
			itemsTable.WriteXml(Writer, XmlWriteMode.WriteSchema, True)
		Finally
			' Closing in Finally releases the file handle even when the write throws, and the
			' exception then leaves Save before the package is touched.
			Writer.Close()
		End Try

		_Compress.DeleteFile(_Compress.GetIndexesByFilename("MessageItems.xml")(0))
		_Compress.AddFile(_DataFolder & "MessageItems.xml")

		' Changes are accepted only after the package holds the new file. If any earlier step
		' throws, the pending changes stay in the table for a later save.
		itemsTable.AcceptChanges()
		RaisePackageSaved(Me)
	End Function

	''' <summary>
	''' Pending changes are saved while the package is still open, because Save writes into it, and
	''' closing first would discard them. PackageClosed is raised only when a package was actually
	''' open, so calling this with nothing open does nothing.
	''' </summary>
	Public Sub ClosePackage()
		If _Compress.IsFileOpen AndAlso IsDirty Then
			Save()
		End If

		If _Compress.IsFileOpen Then
			_Compress.Close()
			RaisePackageClosed(Me)
		End If
	End Sub

End Class
