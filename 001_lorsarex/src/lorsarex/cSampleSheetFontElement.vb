' Describes a font used on a sample sheet and turns it into a System.Drawing.Font on demand. It
' holds a name, size, bold, italic, underline, colour, an optional cFontFamily and an info font
' name. The Font getter builds the font on first read and caches it. The names @font and fontname
' take the font from the family through GetGdiPlusFont, @info passes the info name and fixed
' fallbacks to CreateFont, and any other name is used directly. The cached font is owned here: the
' setter disposes the font it replaces, and Dispose releases it.
Imports System.Drawing
Imports System.Drawing.Drawing2D

Namespace lorsarex
Public Class cSampleSheetFontElement
    Implements IDisposable

    Public Sub New(ByVal pFontName As String, ByVal pFontSize As Integer, ByVal pBold As Boolean, ByVal pItalic As Boolean, ByVal pUnderline As Boolean, ByVal pPenColor As System.Drawing.Color, ByVal pFontFamily As cFontFamily, ByVal pInfoFontName As String)
        Me._FontName = pFontName
        Me._FontSize = pFontSize
        Me._FontBold = pBold
        Me._FontItalic = pItalic
        Me._FontUnderline = pUnderline
        Me._PenColor = pPenColor
        Me._oFontFamily = pFontFamily
        Me._InfoFontName = pInfoFontName

        Me._Visible = True
        ' The family's bDrawWin32 flag is copied once, here; with no family the flag is False.
        If Not IsNothing(pFontFamily) Then
            _DrawWin32 = pFontFamily.bDrawWin32
        Else
            _DrawWin32 = False
        End If

    End Sub

    Private _FontKey As String = ""
    Private _FontName As String = ""
    Private _InfoFontName As String = ""
    Private _FontSize As Integer = 10
    Private _FontBold As Boolean = False
    Private _FontItalic As Boolean = False
    Private _FontUnderline As Boolean = False
    Private _Visible As Boolean = True
    Private _Font As Font = Nothing
    Private _PenColor As Color
    Private _oFontFamily As cFontFamily
    Private _DrawWin32 As Boolean = False

    Public Property FontKey() As String
        Get
            Return Me._FontKey
        End Get
        Set(ByVal value As String)
            Me._FontKey = value
        End Set
    End Property
    Public Property FontName() As String
        Get
            Return _FontName
        End Get
        Set(ByVal value As String)
            Me._FontName = value
        End Set
    End Property
    Public Property FontSize() As Integer
        Get
            Return Me._FontSize
        End Get
        Set(ByVal value As Integer)
            Me._FontSize = value
        End Set
    End Property
    Public Property FontBold() As Boolean
        Get
            Return Me._FontBold
        End Get
        Set(ByVal value As Boolean)
            Me._FontBold = value
        End Set
    End Property
    Public Property FontItalic() As Boolean
        Get
            Return Me._FontItalic
        End Get
        Set(ByVal value As Boolean)
            Me._FontItalic = value
        End Set
    End Property
    Public Property FontUnderline() As Boolean
        Get
            Return Me._FontUnderline
        End Get
        Set(ByVal value As Boolean)
            Me._FontUnderline = value
        End Set
    End Property
    Public Property PenColor() As System.Drawing.Color
        Get
            Return Me._PenColor
        End Get
        Set(ByVal value As System.Drawing.Color)
            Me._PenColor = value
        End Set
    End Property
    Public Property oFontFamily() As cFontFamily
        Get
            Return Me._oFontFamily
        End Get
        Set(ByVal value As cFontFamily)
            Me._oFontFamily = value
        End Set
    End Property
    Public Property InfoFontName() As String
        Get
            Return Me._InfoFontName
        End Get
        Set(ByVal value As String)
            Me._InfoFontName = value
        End Set
    End Property
    Public Property Visible() As Boolean
        Get
            Return Me._Visible
        End Get
        Set(ByVal value As Boolean)
            Me._Visible = value
        End Set
    End Property

    Public Property Font() As Font
        Get
            ' Once cached, the same Font is returned even if the name, size or style properties
            ' change later. Assigning Nothing through the setter clears the cache, so the next
            ' read builds a new font.
            If Not IsNothing(Me._Font) Then Return Me._Font
            Select Case Me._FontName
                Case "@font", "fontname"
                    ' With no family the cache stays Nothing and Nothing is returned, so every
                    ' later read tries again.
                    If Me._oFontFamily IsNot Nothing Then Me._Font = GetGdiPlusFont(Me._oFontFamily, Me._FontSize)
                    GoTo EndGetFont2
                Case Else

            End Select

            Dim sFontName As String
            If Me._FontName = "@info" Then
                sFontName = Me._InfoFontName
            Else
                sFontName = Me._FontName
            End If

            Dim oFontStyle As FontStyle = FontStyle.Regular
            ' Style flags are combined with Or; for example, bold with underline gives Bold Or
            ' Underline.
            If Me._FontBold And Me._FontItalic Then
                oFontStyle = FontStyle.Bold Or FontStyle.Italic
            End If
            If Me._FontBold Then oFontStyle = oFontStyle Or System.Drawing.FontStyle.Bold
            If Me._FontItalic Then oFontStyle = oFontStyle Or System.Drawing.FontStyle.Italic
            If Me._FontUnderline Then oFontStyle = oFontStyle Or FontStyle.Underline


            ' For @info, CreateFont receives the info name followed by four fixed family names, at
            ' Regular style and the given size. The bold, italic and underline settings are
            ' ignored.
            If Me._FontName = "@info" Then
                Dim aFonts() As String = {Me._InfoFontName, "Verdana", "Tahoma", "Arial", "Microsoft Sans Serif"}
                Me._Font = CreateFont(aFonts, Me._FontSize, FontStyle.Regular, GraphicsUnit.Point)
            Else
                Me._Font = New Font(sFontName, Me._FontSize, oFontStyle, GraphicsUnit.Point)
            End If
EndGetFont2:
            Return Me._Font

        End Get
        Set(ByVal value As Font)
            ' The old font is disposed only when a different object is assigned, so assigning the
            ' cached font again does not destroy it.
            If Not IsNothing(Me._Font) AndAlso Not Me._Font Is value Then Me._Font.Dispose()
            Me._Font = value
        End Set

    End Property

#Region "IDisposable Support"
    Private disposedValue As Boolean ' To detect redundant calls

    ' IDisposable
    Protected Overridable Sub Dispose(ByVal disposing As Boolean)
        If Not Me.disposedValue Then
            If disposing Then
            End If

            ' Runs for both Dispose paths. Clearing the field means a Font read afterwards builds
            ' a new font instead of returning a disposed one.
            If Not IsNothing(Me._Font) Then
                Me._Font.Dispose()
                Me._Font = Nothing
            End If
        End If
        Me.disposedValue = True
    End Sub

    ' This code added by Visual Basic to correctly implement the disposable pattern.
    Public Sub Dispose() Implements IDisposable.Dispose

        Dispose(True)
        GC.SuppressFinalize(Me)

    End Sub
#End Region
End Class
End Namespace
