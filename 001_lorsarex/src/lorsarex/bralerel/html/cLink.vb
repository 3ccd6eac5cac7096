' Holds one link's href and inner HTML, either cut out of a piece of anchor markup or supplied
' directly.
Namespace lorsarex.bralerel.html
Public Class cLink
    Private _innerHtml As String
    Private _href As String

#Region "Construction"
    Public Sub New(ByVal pHTML As String)
        _innerHtml = html.TextFromTag(pHTML, ">", "<")
        ' The href is taken between single quotes, so markup that quotes its href with double
        ' quotes does not match these delimiters.
        _href = html.TextFromTag(pHTML, "'", "'")

    End Sub

    Public Sub New(ByVal pHref As String, ByVal pInnerHtml As String)
        _innerHtml = pInnerHtml
        _href = pHref
    End Sub
#End Region

#Region "Properties"

    Public ReadOnly Property Href() As String
        Get
            Return _href
        End Get
    End Property

    Public ReadOnly Property InnerHtml() As String
        Get
            Return _innerHtml
        End Get
    End Property
#End Region


End Class
End Namespace
