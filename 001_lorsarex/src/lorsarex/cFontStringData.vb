Namespace lorsarex
Public Class cFontStringData

    ''' <summary>
    ''' Every field starts as an empty string rather than Nothing, and _Vendor is read and written
    ''' only through pVendor.
    ''' </summary>
    Private _Vendor As String = ""
    Public VendorURL As String = ""
    Public Designer As String = ""
    Public DesignerURL As String = ""
    Public Description As String = ""
    Public Copyright As String = ""
    Public Trademark As String = ""
    Public License As String = ""
    Public Version As String = ""
    Public Embedding As String = ""

    Public Property pVendor() As String
        Get
            Return _Vendor
        End Get
        Set(ByVal Value As String)
            _Vendor = Value
        End Set
    End Property

    Default Public ReadOnly Property CopyrightTrademark(ByVal pDelimiter As String) As String
        Get
            Dim sCR As String = ""
            Dim sCopyright As String = Copyright
            Dim sTrademark As String = Trademark
            sCR = sCopyright
            sCR = sCR & IIf(sCopyright.Length > 0 And sTrademark.Length > 0, pDelimiter, "")
            sCR = sCR & sTrademark
            Return sCR
        End Get
    End Property

End Class
End Namespace
