Namespace lorsarex
''' <summary>
''' One installed keyboard layout in the keyboard tab's list: its display name, culture id and
''' layout handle.
''' </summary>
Public Class cKeyboardCulture
    Private _Description As String
    Private _LCID As Integer
    Private _hkl As IntPtr

    Public Sub New(ByVal pDescription As String, ByVal pLCID As Integer, ByVal pHKL As IntPtr)
        _Description = pDescription
        _LCID = pLCID
        _hkl = pHKL
    End Sub

    Public ReadOnly Property Description() As String
        Get
            Return _Description
        End Get
    End Property

    Public ReadOnly Property LCID() As Integer
        Get
            Return _LCID
        End Get
    End Property

    Public ReadOnly Property hkl() As IntPtr
        Get
            Return _hkl
        End Get
    End Property

    Public Overrides Function ToString() As String
        Return _Description
    End Function
End Class
End Namespace
