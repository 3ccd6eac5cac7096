' Wraps one enEmbedding value and gives its display text; NumericValue reads or replaces the
' value, and StringValue maps it to a label.
Namespace lorsarex
Public Class EmbeddingType
	Public Enum enEmbedding As Integer
		Installable
		Restricted
		PrintPreview
		Editable
	End Enum
	Dim mValue As enEmbedding

	Sub New(pEmbeddingValue As enEmbedding)
		mValue = pEmbeddingValue
	End Sub

	Public Property NumericValue As enEmbedding
		Get
			Return mValue
		End Get
		Set(value As enEmbedding)
			mValue = value
		End Set
	End Property

	Public ReadOnly Property StringValue As String
		Get
			Dim pResult As String = ""

			' Installable is 0 and Editable is 3; an integer cast outside 0 to 3 reaches Case Else
			' and returns an empty string.
			Select Case mValue
				Case enEmbedding.Installable
					pResult = "Installable"
				Case enEmbedding.Restricted
					pResult = "Restricted license"
				Case enEmbedding.PrintPreview
					pResult = "Print & Preview"
				Case enEmbedding.Editable
					pResult = "Editable"
				Case Else

			End Select

			Return pResult
		End Get
	End Property
End Class
End Namespace
