Namespace lorsarex
    ''' <summary>
    ''' The four Integer fields, in Left, Top, Right, Bottom order, give the Win32 RECT layout used
    ''' by native calls that take a RECT by reference.
    ''' </summary>
    Public Structure RECT
        Public Left As Integer
        Public Top As Integer
        Public Right As Integer
        Public Bottom As Integer

        Public Sub New(ByVal pLeft As Integer, ByVal pTop As Integer, ByVal pRight As Integer, ByVal pBottom As Integer)
            Left = pLeft
            Top = pTop
            Right = pRight
            Bottom = pBottom
        End Sub

        ''' <summary>
        ''' Both edges count as inside, so Top 10 and Bottom 19 give a Height of 10; Width works the
        ''' same way on Left and Right.
        ''' </summary>
        Public ReadOnly Property Height() As Integer
            Get
                Return Bottom - Top + 1
            End Get
        End Property

        Public ReadOnly Property Width() As Integer
            Get
                Return Right - Left + 1
            End Get
        End Property

        Public ReadOnly Property Location() As Point
            Get
                Return New Point(Left, Top)
            End Get
        End Property

        Public ReadOnly Property Size() As Size
            Get
                Return New Size(Width, Height)
            End Get
        End Property

        ''' <summary>
        ''' Rectangle.FromLTRB takes Right minus Left as its width and Bottom minus Top as its
        ''' height, so the result is one smaller in each direction than Width and Height report.
        ''' </summary>
        Public Function ToRectangle() As Rectangle
            Return Rectangle.FromLTRB(Left, Top, Right, Bottom)
        End Function

        Public Shared Function ToRectangle(ByVal sourceRect As RECT) As Rectangle
            Return Rectangle.FromLTRB(sourceRect.Left, sourceRect.Top, sourceRect.Right, sourceRect.Bottom)
        End Function

        Public Shared Function FromRectangle(ByVal r As Rectangle) As RECT
            Return New RECT(r.Left, r.Top, r.Right, r.Bottom)
        End Function
    End Structure
End Namespace
