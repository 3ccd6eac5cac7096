' Holds the caption text for each tab; the fields are Shared and not constant, so reassigning one
' changes the text every reader sees.
Namespace lorsarex
	Public Class TabNameStrings
		Public Shared TAB_SINGLE As String = "Single Character"
		Public Shared TAB_MULTI As String = "Character Set"
		Public Shared TAB_TEXT As String = "Sample Text"
		Public Shared TAB_KEYBOARD As String = "Keyboard"
		Public Shared TAB_FONTINFO As String = "Font Information"
		Public Shared TAB_COMPARE As String = "Font List"

		Public Shared TAB_COMPARE_SELECTED As String = "Compare Selected Fonts"

	End Class

End Namespace
