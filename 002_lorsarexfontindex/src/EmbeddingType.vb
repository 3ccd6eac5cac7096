''' <summary>
''' Holds one embedding permission choice in a mutable field and turns it into a display label. The
''' constructor requires a value, and NumericValue reads or replaces it. StringValue maps each of
''' the four members, 0 to 3 in declaration order, to text, and gives an empty string for any other
''' integer cast to the enum.
''' </summary>
Public Class EmbeddingType

    Public Enum enEmbedding
        Installable
        Restricted
        PrintPreview
        Editable
    End Enum

    Private mValue As enEmbedding
    Public Sub New(ByVal pEmbeddingValue As enEmbedding)
        mValue = pEmbeddingValue
    End Sub
    Public Property NumericValue As enEmbedding
        Get
            Return mValue
        End Get
        Set(ByVal value As enEmbedding)
            mValue = value
        End Set
    End Property
    Public ReadOnly Property StringValue As String
        Get
            Dim ret As String = ""
            Select Case mValue
                Case enEmbedding.Installable
                    ret = "Installable"
                Case enEmbedding.Restricted
                    ret = "Restricted license"
                Case enEmbedding.PrintPreview
                    ret = "Print & Preview"
                Case enEmbedding.Editable
                    ret = "Editable"
            End Select
            Return ret
        End Get
    End Property
End Class
