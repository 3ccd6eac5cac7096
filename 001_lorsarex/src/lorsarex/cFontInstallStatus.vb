' Stores one install status and gives its display text; StringValue turns the value set by the
' constructor or NumericValue into a phrase.
Namespace lorsarex
Public Class cFontInstallStatus
	Public Enum StatusValue As Integer
		NotInstalled
		Installed
		SameNameInstalled
		InstalledSourceFileUnknown
	End Enum
	Dim _Value As StatusValue

	Sub New(pInstallStatus As StatusValue)
		_Value = pInstallStatus
	End Sub

	Public Property NumericValue As StatusValue
		Get
			Return _Value
		End Get
		Set(value As StatusValue)
			_Value = value
		End Set
	End Property

	Public ReadOnly Property StringValue As String
		Get
			Dim pResult As String = ""

			' NotInstalled is 0 and InstalledSourceFileUnknown is 3; an integer cast outside 0 to
			' 3 gives an empty string.
			Select Case _Value
				Case StatusValue.Installed
					pResult = "Installed"
				Case StatusValue.NotInstalled
					pResult = "Not installed"
				Case StatusValue.SameNameInstalled
					pResult = "Font with same name installed"
				Case StatusValue.InstalledSourceFileUnknown
					pResult = "Font installed, source file unknown"
				Case Else

			End Select

			Return pResult
		End Get
	End Property
End Class
End Namespace
