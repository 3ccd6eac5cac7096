' Pairs a text with a character set integer and a subrange integer from the constructor; each
' property reads or overwrites its field without checks.
Namespace lorsarex

	Public Class cCharacterSetListItem
		Private _Text As String
		Private _CharacterSet As Integer
		Private _Subrange As Integer

		Sub New(pText As String, pCharacterSet As Integer, pSubrange As Integer)
			_Text = pText
			_CharacterSet = pCharacterSet
			_Subrange = pSubrange
		End Sub

		''' <summary>
		''' The property names reuse the constructor's parameter names, so pText here is the stored
		''' text, not an argument.
		''' </summary>
		Public Property pText As String
			Get
				Return _Text
			End Get
			Set(value As String)
				_Text = value
			End Set
		End Property

		Public Property pCharacterSet As Integer
			Get
				Return _CharacterSet
			End Get
			Set(value As Integer)
				_CharacterSet = value
			End Set
		End Property

		Public Property pSubrange As Integer
			Get
				Return _Subrange
			End Get
			Set(value As Integer)
				_Subrange = value
			End Set
		End Property

	End Class

End Namespace
