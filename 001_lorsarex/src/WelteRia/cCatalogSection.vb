' Stores the placement values of one section: column and row counts, a start point, x and y
' offsets, a bounding box from (x1, y1) to (x2, y2) and an alignment string. The constructor sets
' every value, and the read-write properties can change them later. Height and Width are
' recomputed from the box corners on each read, so they always follow the current corner values.
Namespace WelteRia
Public Class cCatalogSection
    ''' <summary>
    ''' Counts are held as Single, so fractional values are accepted; the class has one constructor,
    ''' and it overwrites these defaults.
    ''' </summary>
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

    ''' <summary>
    ''' Assigns all eleven values through their public properties, so no field default survives
    ''' construction.
    ''' </summary>
    Public Sub New(ByVal pColumnCount As Single, ByVal pRowCount As Single, ByVal pStartX As Single, ByVal pStartY As Single, _
                   ByVal pOffsetX As Single, ByVal pOffsetY As Single, ByVal pX1 As Single, ByVal pY1 As Single, ByVal pX2 As Single, _
                   ByVal pY2 As Single, ByVal pAlign As String)
        ColumnCount = pColumnCount
        RowCount = pRowCount
        StartX = pStartX
        StartY = pStartY
        OffsetX = pOffsetX
        OffsetY = pOffsetY
        x1 = pX1
        y1 = pY1
        x2 = pX2
        y2 = pY2
        Align = pAlign
    End Sub

    Public Property ColumnCount() As Single
        Get
            Return _ColumnCount
        End Get
        Set(ByVal value As Single)
            _ColumnCount = value
        End Set
    End Property
    Public Property RowCount() As Single
        Get
            Return _RowCount
        End Get
        Set(ByVal value As Single)
            _RowCount = value
        End Set
    End Property
    Public Property StartX() As Single
        Get
            Return _StartX
        End Get
        Set(ByVal value As Single)
            _StartX = value
        End Set
    End Property
    Public Property StartY() As Single
        Get
            Return _StartY
        End Get
        Set(ByVal value As Single)
            _StartY = value
        End Set
    End Property
    Public Property OffsetX() As Single
        Get
            Return _OffsetX
        End Get
        Set(ByVal value As Single)
            _OffsetX = value
        End Set
    End Property
    ''' <summary>
    ''' The backing field is spelled _Offsety with a lower-case y, and both accessors use that
    ''' field.
    ''' </summary>
    Public Property OffsetY() As Single
        Get
            Return _Offsety
        End Get
        Set(ByVal value As Single)
            _Offsety = value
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
    ''' Derived on each read as CInt(y2 - y1), which rounds halves to even: y1 = 10 with y2 = 12.5
    ''' gives 2, and with y2 = 13.5 gives 4. Nothing clamps the result, so y2 below y1 gives a
    ''' negative height, for example y1 = 20, y2 = 5 gives -15.
    ''' </summary>
    Public ReadOnly Property Height() As Integer
        Get
            Return CInt(y2 - y1)
        End Get
    End Property
    ''' <summary>
    ''' Follows the same rule as Height on the x corners: x1 = 0 with x2 = 99.5 gives 100, and x2
    ''' left of x1 gives a negative width.
    ''' </summary>
    Public ReadOnly Property Width() As Integer
        Get
            Return CInt(x2 - x1)
        End Get
    End Property


End Class
End Namespace
