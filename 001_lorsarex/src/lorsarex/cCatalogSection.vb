' Holds the layout values of one catalog section as single-precision numbers: column and row
' counts, a start point, X and Y offsets, a box with corners (x1, y1) and (x2, y2), and an
' alignment string. The constructor fills every stored value at once, and the properties then read
' or replace them one at a time. Height and Width are worked out from the corners on each read, so
' they follow any later change to x1, y1, x2 or y2.
Namespace lorsarex
Public Class cCatalogSection

    ''' <summary>
    ''' Arguments are stored as given with no range check, so a zero count or a box whose second
    ''' corner lies above or left of the first is kept as is. This overwrites the field defaults
    ''' declared below.
    ''' </summary>
    Public Sub New(ByVal pColumnCount As Single, ByVal pRowCount As Single, ByVal pStartX As Single, ByVal pStartY As Single, ByVal pOffsetX As Single, ByVal pOffsetY As Single, ByVal pX1 As Single, ByVal pY1 As Single, ByVal pX2 As Single, ByVal pY2 As Single, ByVal pAlign As String)
        Me._ColumnCount = pColumnCount
        Me._RowCount = pRowCount
        Me._StartX = pStartX
        Me._StartY = pStartY
        Me._OffsetX = pOffsetX
        Me._Offsety = pOffsetY
        Me._x1 = pX1
        Me._y1 = pY1
        Me._x2 = pX2
        Me._y2 = pY2
        Me._align = pAlign


    End Sub
    Private _ColumnCount As Single = 1
    Private _RowCount As Single = 0
    Private _StartX As Single = 0
    Private _StartY As Single = 0
    Private _OffsetX As Single = 0
    Private _Offsety As Single = 0
    Private _x1 As Single = 0
    Private _y1 As Single = 0
    Private _x2 As Single = 0
    Private _y2 As Single = 0
    Private _align As String
    Private _h As Integer = 0
    Private _w As Integer = 0
    Public Property ColumnCount() As Single
        Get
            Return Me._ColumnCount
        End Get
        Set(ByVal value As Single)
            Me._ColumnCount = value
        End Set
    End Property
    Public Property RowCount() As Single
        Get
            Return Me._RowCount
        End Get
        Set(ByVal value As Single)
            Me._RowCount = value
        End Set
    End Property
    Public Property StartX() As Single
        Get
            Return Me._StartX
        End Get
        Set(ByVal value As Single)
            Me._StartX = value
        End Set
    End Property
    Public Property StartY() As Single
        Get
            Return Me._StartY
        End Get
        Set(ByVal value As Single)
            Me._StartY = value
        End Set
    End Property
    Public Property OffsetX() As Single
        Get
            Return Me._OffsetX
        End Get
        Set(ByVal value As Single)
            Me._OffsetX = value
        End Set
    End Property
    Public Property OffsetY() As Single
        Get
            Return Me._Offsety
        End Get
        Set(ByVal value As Single)
            Me._Offsety = value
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
    ''' The Single difference is narrowed to Integer with round-half-to-even: y1 = 0 and y2 = 2.5
    ''' give 2, and y2 = 3.5 gives 4. There is no clamp, so y2 below y1 gives a negative height,
    ''' unlike the clamped Height of cSampleSheetElement.
    ''' </summary>
    Public ReadOnly Property Height() As Integer
        Get
            Return Me._y2 - Me._y1
        End Get

    End Property
    ''' <summary>
    ''' Rounds the same way as Height, from x2 - x1, and is not clamped either: x1 = 10 and x2 = 4
    ''' give -6.
    ''' </summary>
    Public ReadOnly Property Width() As Integer
        Get
            Return Me._x2 - Me.x1
        End Get

    End Property

End Class
End Namespace
