Imports VelmeNex.ZennoRia.Tools

''' <summary>
''' Represents the language to be used in spell checking.
''' </summary>
Public Enum SpellerLanguages

	''' <summary>
	''' Zero is the enum default, so an unset value means no spell checking.
	''' </summary>
	<EnumDisplayValue("<None>")> None = 0
	<EnumDisplayValue("English (USA)")> EnglishUSA = 1

End Enum
