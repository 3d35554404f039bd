Namespace Verification
	Public Module Constants
		''' <summary>
		''' Each delimiter is longer than one character, so splitting needs an overload that takes
		''' String separators. Passing a single Char would cut only at the first character.
		''' </summary>
		Public Const StringDelimiter As String = "<>"
		Public Const StructItemDelimiter As String = "$/ё" ' Это специально выбранный текст, который редко встречается в обычном тексте.
		Public Const ListItemDelimiter As String = "|ъ#" ' Это специально выбранный текст, который редко встречается в обычном тексте.
		
		''' <summary>
		''' These values are matched as exact text, so renaming a constant's value changes the key
		''' itself.
		''' </summary>
		Public Const UpdateData As String = "UpdateData"
		Public Const StartVerification As String = "StartVerification"
		Public Const LastServerError As String = "LastServerError"
	End Module
End Namespace
