' Describes one item drawn on a sample sheet. It holds the item's kind (text, line, rectangle,
' text block or keyboard), a key and text, the key of its font, the box from (x1, y1) to (x2, y2),
' offsets, alignment strings, pen and fill colours, pen width, the key of another element it is
' placed relative to, visibility, an upper-case flag and a group number. The constructor records
' the box's starting size as OriginalWidth and OriginalHeight. Those keep that size when the
' corners change later, while Width and Height follow the corners. Text can be saved and put back
' with BackupText and RestoreText, and Dispose has nothing to release.
Imports System.Drawing
Imports System.Drawing.Drawing2D

Namespace lorsarex
Public Class cSampleSheetElement
    Implements IDisposable

    ''' <summary>
    ''' Arguments are stored without checks. Offsets pass into Integer fields, so their fractions
    ''' are rounded as described at those fields.
    ''' </summary>
    Public Sub New(ByVal pType As EnumType, ByVal pKey As String, ByVal pText As String, ByVal pFontKey As String, ByVal pX1 As Single, ByVal pY1 As Single, ByVal pX2 As Single, ByVal pY2 As Single, ByVal pOffsetX As Single, ByVal pOffsetY As Single, ByVal pAlign As String, ByVal pValign As String, ByVal pPenColor As System.Drawing.Color, ByVal pFillColor As System.Drawing.Color, ByVal pPenWidth As Integer, ByVal pRelativeToKey As String, ByVal pVisible As Boolean, ByVal pUpperCase As Boolean, ByVal pElementGroupId As Integer)
        Me._Type = pType
        Me._Key = pKey
        Me._Text = pText
        Me._FontKey = pFontKey
        Me._x1 = pX1
        Me._y1 = pY1
        Me._x2 = pX2
        Me._y2 = pY2
        Me._OffsetX = pOffsetX
        Me._OffsetY = pOffsetY
        Me._align = pAlign
        Me._valign = pValign
        Me._PenColor = pPenColor
        Me._FillColor = pFillColor
        Me._PenWidth = pPenWidth
        Me._RelativeToKey = pRelativeToKey
        Me._Visible = pVisible
        Me._UpperCase = pUpperCase
        Me._ElementGroupId = pElementGroupId

        ' Computed after the corners are stored, so it reflects the box passed in. The height is
        ' rounded into an Integer field here, while the width stays Single until OriginalWidth
        ' reads it.
        Me._OriginalHeight = Me._y2 - Me.y1
        Me._OriginalWidth = (Me._x2 - Me._x1)


    End Sub
    Enum EnumType
        Text = 1
        Line = 2
        Rect = 3
        TextBlock = 4
        Keyboard = 5

    End Enum
    Private _Type As EnumType
    Private _Key As String = ""
    Private _Text As String = ""
    Private _BackupText As String = ""
    Private _ElementGroupId As Integer = -1 'Not assigned to a group
    Private _FontKey As String = ""
    Private _x1 As Single = 0
    Private _y1 As Single = 0
    Private _x2 As Single = 0
    Private _y2 As Single = 0
    Private _OriginalWidth As Single = 0
    Private _align As String
    Private _valign As String
    Private _PenColor As System.Drawing.Color
    Private _FillColor As System.Drawing.Color
    Private _PenWidth As Integer = 1
    Private _h As Integer = 0
    Private _w As Integer = 0
    Private _RelativeToKey As String
    ''' <summary>
    ''' These fields are Integer although OffSetX and OffSetY are Single, so any offset stored is
    ''' rounded half to even: 2.5 becomes 2 and 3.5 becomes 4.
    ''' </summary>
    Private _OffsetX As Integer = 0
    Private _OffsetY As Integer = 0
    Private _Visible As Boolean = True
    Private _UpperCase As Boolean = False
    Private _OriginalHeight As Integer = 0

    Public Property ElementGroupID() As Integer
        Get
            Return Me._ElementGroupId
        End Get
        Set(ByVal value As Integer)
            Me._ElementGroupId = value
        End Set
    End Property
    Public Property UpperCase() As Boolean
        Get
            Return Me._UpperCase
        End Get
        Set(ByVal value As Boolean)
            Me._UpperCase = value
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
    Public Property Type() As EnumType
        Get
            Return Me._Type
        End Get
        Set(ByVal value As EnumType)
            Me._Type = value
        End Set
    End Property

    Public Property Text() As String
        Get
            Return Me._Text
        End Get
        Set(ByVal value As String)
            Me._Text = value
        End Set
    End Property
    Public Property Key() As String
        Get
            Return Me._Key
        End Get
        Set(ByVal value As String)
            Me._Key = value
        End Set
    End Property

    Public Property FontKey() As String
        Get
            Return Me._FontKey
        End Get
        Set(ByVal value As String)
            Me._FontKey = value
        End Set
    End Property
    Public Property OffSetX() As Single
        Get
            Return Me._OffsetX
        End Get
        Set(ByVal value As Single)
            Me._OffsetX = value
        End Set
    End Property
    Public Property OffSetY() As Single
        Get
            Return Me._OffsetY
        End Get
        Set(ByVal value As Single)
            Me._OffsetY = value
        End Set
    End Property

    Public Property x1() As Single
        Get
            Return Me._x1
        End Get
        Set(ByVal value As Single)
            Me._x1 = value
        End Set
    End Property
    Public Property y1() As Single
        Get
            Return Me._y1
        End Get
        Set(ByVal value As Single)
            Me._y1 = value
        End Set
    End Property
    Public Property x2() As Single
        Get
            Return Me._x2
        End Get
        Set(ByVal value As Single)
            Me._x2 = value
        End Set
    End Property
    Public Property y2() As Single
        Get
            Return Me._y2
        End Get
        Set(ByVal value As Single)
            Me._y2 = value
        End Set
    End Property
    Public Property Align() As String
        Get
            Return Me._align
        End Get
        Set(ByVal value As String)
            Me._align = value
        End Set
    End Property
    ''' <summary>
    ''' A negative span is clamped to 0, so y1 = 50 and y2 = 40 give 0 rather than -10. The Single
    ''' difference is rounded half to even when narrowed.
    ''' </summary>
    Public ReadOnly Property Height() As Integer
        Get
            Dim iHeight As Integer
            iHeight = Me._y2 - Me._y1
            If iHeight < 0 Then iHeight = 0
            Return iHeight
        End Get

    End Property
    ''' <summary>
    ''' The getter clamps a negative stored value to 0, but the setter stores values as given, so a
    ''' stored -5 reads back as 0.
    ''' </summary>
    Public Property OriginalHeight() As Integer
        Get
            Dim iHeight As Integer
            iHeight = Me._OriginalHeight
            If iHeight < 0 Then iHeight = 0
            Return iHeight

        End Get
        Set(value As Integer)
            Me._OriginalHeight = value
        End Set
    End Property
    ''' <summary>
    ''' Rounds the Single width captured by the constructor and clamps it at 0. Unlike
    ''' OriginalHeight it has no setter, so it always reports the constructor's value.
    ''' </summary>
    Public ReadOnly Property OriginalWidth() As Integer
        Get
            Dim _Width As Integer
            _Width = Me._OriginalWidth
            If _Width < 0 Then _Width = 0
            Return _Width

        End Get


    End Property
    ''' <summary>
    ''' Uses the same rounding and zero clamp as Height, from x2 - x1.
    ''' </summary>
    Public ReadOnly Property Width() As Integer
        Get
            Dim _Width As Integer
            _Width = Me._x2 - Me.x1
            If _Width < 0 Then _Width = 0
            Return _Width

        End Get

    End Property
    Public Property Valign() As String
        Get
            Return Me._valign
        End Get
        Set(ByVal value As String)
            Me._valign = value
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
    Public Property PenWidth() As Integer
        Get
            Return Me._PenWidth
        End Get
        Set(ByVal value As Integer)
            _PenWidth = value
        End Set
    End Property
    Public Property FillColor() As System.Drawing.Color
        Get
            Return Me._FillColor
        End Get
        Set(ByVal value As System.Drawing.Color)
            Me._FillColor = value
        End Set
    End Property
    Public Property RelativeToKey() As String
        Get
            Return Me._RelativeToKey
        End Get
        Set(ByVal value As String)
            Me._RelativeToKey = value
        End Set
    End Property
    ''' <summary>
    ''' Only one copy is kept. Calling BackupText again overwrites it, and RestoreText can be called
    ''' any number of times to put the last saved copy back.
    ''' </summary>
    Public Sub BackupText()
        Me._BackupText = Me._Text
    End Sub
    Public Sub RestoreText()
        Me._Text = Me._BackupText
    End Sub


#Region "IDisposable Support"
    Private disposedValue As Boolean ' To detect redundant calls

    ' IDisposable
    Protected Overridable Sub Dispose(ByVal disposing As Boolean)
        ' Nothing is held that needs releasing; the flag only records that Dispose ran.
        If Not Me.disposedValue Then
            If disposing Then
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
