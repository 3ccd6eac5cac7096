' Holds a rectangle as four edge coordinates and converts it to and from System.Drawing types.
' Width and Height count both edges, so Left 0 and Right 9 give a width of 10.
Namespace WelteRia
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

    Public ReadOnly Property Height() As Integer
        Get
            ' Both edges are counted, so Top 5 and Bottom 5 give a height of 1.
            Return Bottom - Top + 1
        End Get
    End Property

    Public ReadOnly Property Width() As Integer
        Get
            Return Right - Left + 1
        End Get
    End Property

    Public ReadOnly Property Location() As System.Drawing.Point
        Get
            Dim pt As New System.Drawing.Point(Left, Top)
            Return pt
        End Get
    End Property

    Public ReadOnly Property Size() As System.Drawing.Size
        Get
            Dim sz As New System.Drawing.Size(Width, Height)
            Return sz
        End Get
    End Property

    Public Function ToRectangle() As System.Drawing.Rectangle
        ' FromLTRB takes the width as Right minus Left, so Left 0 and Right 9 give a Rectangle 9
        ' wide, one less than this structure's Width.
        Return System.Drawing.Rectangle.FromLTRB(Left, Top, Right, Bottom)
    End Function

    Public Shared Function ToRectangle(ByVal sourceRect As RECT) As System.Drawing.Rectangle
        Return System.Drawing.Rectangle.FromLTRB(sourceRect.Left, sourceRect.Top, sourceRect.Right, sourceRect.Bottom)
    End Function

    Public Shared Function FromRectangle(ByVal r As System.Drawing.Rectangle) As RECT
        Dim rc As New RECT(r.Left, r.Top, r.Right, r.Bottom)
        Return rc
    End Function
End Structure
End Namespace
