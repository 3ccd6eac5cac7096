' Describes one inclusive block of code points: an index, a bit-field number, a description and
' its start and end values. All of these are set once in the constructor and exposed read-only.
Namespace lorsarex
Public Class cUnicodeSubRange
#Region "Variables"
    Private _Index As Int32
    Private _Start As Int32
    Private _BitField As Int32
    Private _End As Int32
    Private _Desc As String
    Private _ListboxDesc As String
#End Region
#Region "Properties"
    Public ReadOnly Property pIndex As Int32
        Get
            Return _Index
        End Get
    End Property
    Public ReadOnly Property pBitField As Int32
        Get
            Return _BitField
        End Get
    End Property
    Public ReadOnly Property pStart As Int32
        Get
            Return _Start
        End Get
    End Property
    Public ReadOnly Property pEnd As Int32
        Get
            Return _End
        End Get
    End Property
    Public ReadOnly Property pDesc As String
        Get
            Return _Desc
        End Get
    End Property
    Public ReadOnly Property pElementCount As Int32
        Get
            ' Both ends are inclusive, so a block from 0 to 127 has 128 elements.
            Return (pEnd - pStart) + 1
        End Get
    End Property
    Public ReadOnly Property pListBoxDesc As String
        Get
            Return _Desc
        End Get
    End Property
#End Region
#Region "Functions"
    Public Sub New(ByVal pIndex As Int32, ByVal pBitField As Int32, ByVal pDesc As String, ByVal pStart As String, ByVal pEnd As String)
        _Index = pIndex
        _BitField = pBitField
        _Desc = pDesc
        ' CInt accepts decimal text or VB hex literal text such as "&H0370"; non-numeric text
        ' throws an InvalidCastException.
        _Start = CInt(pStart)
        _End = CInt(pEnd)
    End Sub
#End Region
End Class
End Namespace
