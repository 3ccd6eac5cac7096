''' <summary>
''' Pairs display text with an integer value fixed at construction; both are read-only and typed
''' Object, so the integer comes back boxed.
''' </summary>
Public Class cListItem
    Private _value As Integer
    Private _text As String

    Sub New(pText As String, pValue As Integer)
        _text = pText
        _value = pValue
    End Sub

    ReadOnly Property Value As Object
        Get
            Return _value
        End Get
    End Property

    ReadOnly Property Text As Object
        Get
            Return _text
        End Get
    End Property
End Class
