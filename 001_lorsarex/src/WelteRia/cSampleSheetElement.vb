' Holds the placement and style of one sample-sheet element: its kind, keys, text with a one-slot
' backup, a font key, a box from (x1, y1) to (x2, y2), integer offsets, alignment strings,
' colours, pen width and flags. The constructor records the box's starting width and height, while
' Width and Height follow the current corners, so layout code can move or resize an element and
' still read its first size. Nothing is drawn here; the class only holds and derives values.
Option Strict On
Namespace WelteRia
Public Class cSampleSheetElement
    Implements IDisposable
#Region " Class Overview "
    'This class defines the dimensions and character of an element on a sample sheet.

#End Region
#Region " Class Constants and Enums"
    ''' <summary>
    ''' Values start at 1, so Text = 1 through Keyboard = 5, and an unset EnumType field reads as 0,
    ''' which matches no member.
    ''' </summary>
    Public Enum EnumType
        Text = 1
        Line
        Rect
        TextBlock
        Keyboard
    End Enum
#End Region
#Region " Class Variables "
    Private _Type As EnumType
    Private _Key As String = ""
    Private _Text As String = ""
    Private _BackupText As String = ""
    ''' <summary>
    ''' The group id defaults to -1, but the constructor always overwrites it with the caller's
    ''' value.
    ''' </summary>
    Private _ElementGroupId As Integer = -1
    Private _FontKey As String = ""
    Private _x1 As Single = 0
    Private _y1 As Single = 0
    Private _x2 As Single = 0
    Private _y2 As Single = 0
    Private _OriginalWidth As Single = 0
    Private _align As String
    Private _valign As String
    Private _PenColor As Drawing.Color
    Private _FillColor As Drawing.Color
    Private _PenWidth As Integer = 1
    Private _h As Integer = 0
    Private _w As Integer = 0
    Private _RelativeToKey As String
    Private _OffsetX As Integer = 0
    Private _OffsetY As Integer = 0
    Private _Visible As Boolean = True
    Private _UpperCase As Boolean = False
    Private _OriginalHeight As Integer = 0
#End Region
#Region " Class Constructor "

    ''' <summary>
    ''' Assigns every field from its arguments except the backup text, which keeps its initial value
    ''' until BackupText is called.
    ''' </summary>
    Public Sub New(ByVal pType As EnumType, ByVal pKey As String, ByVal pText As String, ByVal pFontKey As String, _
                   ByVal pX1 As Single, ByVal pY1 As Single, ByVal pX2 As Single, ByVal pY2 As Single, _
                   ByVal pOffsetX As Single, ByVal pOffsetY As Single, ByVal pAlign As String, _
                   ByVal pValign As String, ByVal pPenColor As Drawing.Color, ByVal pFillColor As Drawing.Color, _
                   ByVal pPenWidth As Integer, ByVal pRelativeToKey As String, ByVal pVisible As Boolean, _
                   ByVal pUpperCase As Boolean, ByVal pElementGroupId As Integer)
        _Type = pType
        _Key = pKey
        _Text = pText
        _FontKey = pFontKey
        _x1 = pX1
        _y1 = pY1
        _x2 = pX2
        _y2 = pY2
        ' CInt rounds the offsets to Integer with halves going to even: 2.5 becomes 2, 3.5 becomes
        ' 4 and -0.5 becomes 0. The OffSetX and OffSetY setters round the same way, so their
        ' getters always return whole numbers.
        _OffsetX = CInt(pOffsetX)
        _OffsetY = CInt(pOffsetY)
        _align = pAlign
        _valign = pValign
        _PenColor = pPenColor
        _FillColor = pFillColor
        _PenWidth = pPenWidth
        _RelativeToKey = pRelativeToKey
        _Visible = pVisible
        _UpperCase = pUpperCase
        _ElementGroupId = pElementGroupId
        ' The construction-time size is captured here and kept when the corners change later; y1
        ' is the property, which already returns pY1 because _y1 was set above. Height is rounded
        ' at once, for example y1 = 10 with y2 = 30.5 stores 20, while width stays Single until it
        ' is read.
        _OriginalHeight = CInt(_y2 - y1)
        _OriginalWidth = _x2 - _x1


    End Sub
#End Region
#Region " Class Properties "
    Public Property ElementGroupID() As Integer
        Get
            Return _ElementGroupId
        End Get
        Set(ByVal value As Integer)
            _ElementGroupId = value
        End Set
    End Property
    Public Property UpperCase() As Boolean
        Get
            Return _UpperCase
        End Get
        Set(ByVal value As Boolean)
            _UpperCase = value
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
    Public Property Type() As EnumType
        Get
            Return _Type
        End Get
        Set(ByVal value As EnumType)
            _Type = value
        End Set
    End Property
    Public Property Text() As String
        Get
            Return _Text
        End Get
        Set(ByVal value As String)
            _Text = value
        End Set
    End Property
    Public Property Key() As String
        Get
            Return _Key
        End Get
        Set(ByVal value As String)
            _Key = value
        End Set
    End Property
    Public Property FontKey() As String
        Get
            Return _FontKey
        End Get
        Set(ByVal value As String)
            _FontKey = value
        End Set
    End Property
    ''' <summary>
    ''' Returns the stored Integer widened to Single, so setting 7.6 reads back as 8.
    ''' </summary>
    Public Property OffSetX() As Single
        Get
            Return _OffsetX
        End Get
        Set(ByVal value As Single)
            _OffsetX = CInt(value)
        End Set
    End Property
    Public Property OffSetY() As Single
        Get
            Return _OffsetY
        End Get
        Set(ByVal value As Single)
            _OffsetY = CInt(value)
        End Set
    End Property
    Public Property x1() As Single
        Get
            Return _x1
        End Get
        Set(ByVal value As Single)
            _x1 = value
        End Set
    End Property
    Public Property y1() As Single
        Get
            Return _y1
        End Get
        Set(ByVal value As Single)
            _y1 = value
        End Set
    End Property
    Public Property x2() As Single
        Get
            Return _x2
        End Get
        Set(ByVal value As Single)
            _x2 = value
        End Set
    End Property
    Public Property y2() As Single
        Get
            Return _y2
        End Get
        Set(ByVal value As Single)
            _y2 = value
        End Set
    End Property
    Public Property Align() As String
        Get
            Return _align
        End Get
        Set(ByVal value As String)
            _align = value
        End Set
    End Property
    ''' <summary>
    ''' Computed from the current corners on each read and clamped at 0, so y2 above y1 never yields
    ''' a negative height; for example y1 = 50 with y2 = 20 gives 0.
    ''' </summary>
    Public ReadOnly Property Height() As Integer
        Get
            Dim iReturn As Integer = CInt(_y2 - _y1)
            If iReturn < 0 Then iReturn = 0
            Return iReturn
        End Get
    End Property
    ''' <summary>
    ''' The getter clamps negatives to 0 but the setter stores the value unchanged, so setting -5
    ''' keeps -5 internally and reads back as 0.
    ''' </summary>
    Public Property OriginalHeight() As Integer
        Get
            Dim iReturn As Integer = _OriginalHeight
            If iReturn < 0 Then iReturn = 0
            Return iReturn
        End Get
        Set(ByVal value As Integer)
            _OriginalHeight = value
        End Set

    End Property
    ''' <summary>
    ''' Fixed by the constructor, then rounded with CInt and clamped at 0 on each read; for example
    ''' a stored 12.5 reads as 12.
    ''' </summary>
    Public ReadOnly Property OriginalWidth() As Integer
        Get
            Dim iReturn As Integer = CInt(_OriginalWidth)
            If iReturn < 0 Then iReturn = 0
            Return iReturn
        End Get
    End Property
    ''' <summary>
    ''' Follows the same rule as Height on x: x1 = 10 with x2 = 15.5 gives 6, because 5.5 rounds to
    ''' even, and x2 left of x1 gives 0.
    ''' </summary>
    Public ReadOnly Property Width() As Integer
        Get
            Dim iReturn As Integer = CInt(_x2 - x1)
            If iReturn < 0 Then iReturn = 0
            Return iReturn
        End Get
    End Property
    Public Property Valign() As String
        Get
            Return _valign
        End Get
        Set(ByVal value As String)
            _valign = value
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
    Public Property PenWidth() As Integer
        Get
            Return _PenWidth
        End Get
        Set(ByVal value As Integer)
            _PenWidth = value
        End Set
    End Property
    Public Property FillColor() As Drawing.Color
        Get
            Return _FillColor
        End Get
        Set(ByVal value As Drawing.Color)
            _FillColor = value
        End Set
    End Property
    Public Property RelativeToKey() As String
        Get
            Return _RelativeToKey
        End Get
        Set(ByVal value As String)
            _RelativeToKey = value
        End Set
    End Property
    ''' <summary>
    ''' BackupText and RestoreText share one slot: a second BackupText overwrites the first saved
    ''' text, and RestoreText can be repeated to return to the last saved value.
    ''' </summary>
    Public Sub BackupText()
        _BackupText = _Text
    End Sub
    Public Sub RestoreText()
        _Text = _BackupText
    End Sub
#End Region
#Region "IDisposable Support "
    Private disposedValue As Boolean  ' To detect redundant calls

    ' IDisposable
    Protected Overridable Overloads Sub Dispose(ByVal disposing As Boolean)
        ' The class holds no disposable resources, so Dispose only marks the object as disposed,
        ' and the other members keep working afterwards.
        If Not Me.disposedValue Then
            If disposing Then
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
