' Describes one font style for a sample sheet: a name, a size in points, bold, italic and
' underline flags, a colour, visibility, an optional cFontFamily and an alternate name used when
' the name is "@info". The Font property builds a GDI+ Font on first read and caches it. The
' setter and Dispose release the cached font, so a caller that wants a rebuilt font after changing
' size or style assigns Nothing to Font first.
Option Strict On
Namespace WelteRia
Public Class cSampleSheetFontElement
    Implements IDisposable

    Private _FontKey As String = ""
    Private _FontName As String = ""
    Private _InfoFontName As String = ""
    Private _FontSize As Integer = 10
    Private _FontBold As Boolean = False
    Private _FontItalic As Boolean = False
    Private _FontUnderline As Boolean = False
    Private _Visible As Boolean = True
    Private _Font As Drawing.Font = Nothing
    Private _PenColor As Drawing.Color
    Private _oFontFamily As cFontFamily
    ''' <summary>
    ''' Copied from the family's bDrawWin32 at construction, or False when no family is given;
    ''' reassigning oFontFamily later does not update it.
    ''' </summary>
    Private _DrawWin32 As Boolean = False

    ''' <summary>
    ''' FontKey is not a parameter and keeps its initial value until it is set through its property;
    ''' Visible is always True after construction.
    ''' </summary>
    Public Sub New(ByVal pFontName As String, ByVal pFontSize As Integer, ByVal pBold As Boolean, ByVal pItalic As Boolean, _
                  ByVal pUnderline As Boolean, ByVal pPenColor As Drawing.Color, ByVal pFontFamily As cFontFamily, _
                  ByVal pInfoFontName As String)
        _FontName = pFontName
        _FontSize = pFontSize
        _FontBold = pBold
        _FontItalic = pItalic
        _FontUnderline = pUnderline
        _PenColor = pPenColor
        _oFontFamily = pFontFamily
        _InfoFontName = pInfoFontName
        _Visible = True
        If Not IsNothing(pFontFamily) Then
            _DrawWin32 = pFontFamily.bDrawWin32
        Else
            _DrawWin32 = False
        End If

    End Sub
    Public Property FontKey() As String
        Get
            Return _FontKey
        End Get
        Set(ByVal value As String)
            _FontKey = value
        End Set
    End Property
    Public Property FontName() As String
        Get
            Return _FontName
        End Get
        Set(ByVal value As String)
            _FontName = value
        End Set
    End Property
    Public Property FontSize() As Integer
        Get
            Return _FontSize
        End Get
        Set(ByVal value As Integer)
            _FontSize = value
        End Set

    End Property
    Public Property FontBold() As Boolean
        Get
            Return _FontBold
        End Get
        Set(ByVal value As Boolean)
            _FontBold = value
        End Set
    End Property
    Public Property FontItalic() As Boolean
        Get
            Return _FontItalic
        End Get
        Set(ByVal value As Boolean)
            _FontItalic = value
        End Set
    End Property
    Public Property FontUnderline() As Boolean
        Get
            Return _FontUnderline
        End Get
        Set(ByVal value As Boolean)
            _FontUnderline = value
        End Set
    End Property
    Public Property PenColor() As Drawing.Color
        Get
            Return _PenColor
        End Get
        Set(ByVal value As Drawing.Color)
            _PenColor = value
        End Set
    End Property
    Public Property oFontFamily() As cFontFamily
        Get
            Return _oFontFamily
        End Get
        Set(ByVal value As cFontFamily)
            _oFontFamily = value
        End Set
    End Property
    Public Property InfoFontName() As String
        Get
            Return _InfoFontName
        End Get
        Set(ByVal value As String)
            _InfoFontName = value
        End Set
    End Property
    Public Property Visible() As Boolean
        Get
            Return _Visible
        End Get
        Set(ByVal value As Boolean)
            _Visible = value
        End Set
    End Property
    ''' <summary>
    ''' Returns the cached font whenever one exists, so later changes to FontName, FontSize or the
    ''' style flags have no effect until Font is assigned.
    ''' </summary>
    Public Property Font() As Drawing.Font
        Get
            'for performance
            If Not IsNothing(_Font) Then Return _Font

            Dim oFontName As String

            ' "@font" and "fontname" both take the font from the cFontFamily through
            ' GetGdiPlusFont; with no family the cache stays Nothing, the getter returns Nothing,
            ' and the next read tries again.
            Select Case _FontName
                Case "@font" 'this may be obsolete now.
                    If Not _oFontFamily Is Nothing Then
                        _Font = GetGdiPlusFont(_oFontFamily, _FontSize)
                    End If
                Case "fontname"
                    If Not _oFontFamily Is Nothing Then
                        _Font = GetGdiPlusFont(_oFontFamily, _FontSize)
                    End If

                Case Else
                    Dim fs As Drawing.FontStyle
                    Dim vAlternateFonts() As String
                    ' "@info" substitutes InfoFontName as the face name; any other value is used
                    ' as the face name directly.
                    If _FontName = "@info" Then
                        oFontName = _InfoFontName
                    Else
                        oFontName = _FontName
                    End If
                    ' Bold and italic map to their style bits and underline is added on top; for
                    ' example bold with underline gives Bold Or Underline, and all three flags
                    ' give Bold Or Italic Or Underline.
                    fs = Drawing.FontStyle.Regular
                    If _FontBold And _FontItalic Then
                        fs = (Drawing.FontStyle.Bold Or Drawing.FontStyle.Italic)
                    ElseIf _FontBold Then
                        fs = Drawing.FontStyle.Bold
                    ElseIf _FontItalic Then
                        fs = Drawing.FontStyle.Italic
                    End If
                    If _FontUnderline Then fs = (fs Or Drawing.FontStyle.Underline)
                    If _FontName = "@info" Then
                        vAlternateFonts = New String() {_InfoFontName, "Verdana", "Tahoma", "Arial", "Microsoft Sans Serif"}
                        ' GraphicsUnit.Point makes FontSize a point size, so 10 gives a 10-point
                        ' font at any device resolution.
                        _Font = New System.Drawing.Font(oFontName, _FontSize, fs, System.Drawing.GraphicsUnit.Point)
                    Else
                        _Font = New System.Drawing.Font(oFontName, _FontSize, fs, System.Drawing.GraphicsUnit.Point)
                    End If
            End Select
            Return _Font
        End Get
        Set(ByVal value As Drawing.Font)
            ' Disposes the old cached font only when a different object is assigned: assigning the
            ' same instance keeps it alive, and assigning Nothing frees it so the next read
            ' rebuilds it.
            If Not IsNothing(_Font) AndAlso Not _Font Is value Then _Font.Dispose()
            _Font = value
        End Set
    End Property


#Region "IDisposable Support"
    Private disposedValue As Boolean  ' To detect redundant calls

    ' IDisposable
    Protected Overridable Overloads Sub Dispose(ByVal disposing As Boolean)
        If Not Me.disposedValue Then
            If disposing Then
            End If

            ' The cached font is released and cleared on the first Dispose; disposedValue stops
            ' any later call from touching it again.
            If Not IsNothing(_Font) Then
                _Font.Dispose()
                _Font = Nothing
            End If
        End If
        Me.disposedValue = True
    End Sub

#Region " IDisposable Support "
    ' Do not change or add Overridable to these methods.
    ' Put cleanup code in Dispose(ByVal disposing As Boolean).
    Public Overloads Sub Dispose() Implements IDisposable.Dispose
        ' Do not change this code.  Put cleanup code in Dispose(ByVal disposing As Boolean) above.
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub
#End Region
#End Region

End Class
End Namespace
