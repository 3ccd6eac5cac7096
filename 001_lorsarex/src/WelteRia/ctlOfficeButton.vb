' Draws a flat button whose look follows a three-value state (Normal, Hover, Pressed) instead of
' the standard button rendering. The mouse enter, leave and down handlers change the state through
' pButtonState and invalidate; the Paint handler then fills and borders the client area in the
' colors of the current state and centers the text. Every assignment to pButtonState pushes the
' old state onto a stack, and reading pPreviousButtonState pops it, which is how MouseLeave gets
' back the state from before hovering. Derived buttons such as ctlColorButton set pButtonState
' themselves and use the protected color fields.
Namespace WelteRia
Public Class ctlOfficeButton
    Inherits Windows.Forms.Button

    Public Enum ButtonState As Integer
        Normal = 0
        Hover = 1
        Pressed = 2
    End Enum

#Region " Local Variables "
    Protected _ButtonState As ButtonState = ButtonState.Normal
    Protected _PreviousButtonState As ButtonState = ButtonState.Normal
    Protected _DrawNormalBorder As Boolean = False
    Protected _NormalBorderColor As Color = SystemColors.ControlDark
    ''' <summary>
    ''' Captured from BackColor when the instance is created; only the transparency paths read
    ''' BackColor again later.
    ''' </summary>
    Protected _NormalBackColor As Color = Me.BackColor
    ''' <summary>
    ''' Opaque colors (alpha 255) for the hover border, hover fill and pressed border.
    ''' </summary>
    Protected _HoverBorderColor As Color = Color.FromArgb(255, 51, 94, 168)
    Protected _HoverBackColor As Color = Color.FromArgb(255, 194, 207, 229)
    Protected _BorderPressed As Color = Color.FromArgb(255, 134, 133, 136)
    Protected _IsTransparent As Boolean = False
#End Region

#Region " Public Properties "
    Public Property pDrawNormalBorder() As Boolean
        Get
            Return _DrawNormalBorder
        End Get
        Set(ByVal value As Boolean)
            _DrawNormalBorder = value
            Me.Invalidate()
        End Set
    End Property

    Public Property pIsTransparent() As Boolean
        Get
            Return _IsTransparent
        End Get
        Set(ByVal value As Boolean)
            _IsTransparent = value
            ' With transparency on, the normal fill follows the current BackColor; Paint copies it
            ' again before every paint.
            If value Then
                _NormalBackColor = Me.BackColor
            End If
            Me.Invalidate()
        End Set
    End Property


    'Button State Public Property
    'tracking button state with a stack
    Dim _ButtonStateStack As New Stack(10)
    Public Property pButtonState() As ButtonState
        Get
            Return _ButtonState
        End Get
        Set(ByVal value As ButtonState)
            ' The setter pushes even when the value is unchanged, so the stack holds one entry per
            ' assignment plus the one from the constructor.
            _ButtonStateStack.Push(_ButtonState)
            _ButtonState = value
        End Set
    End Property
    Public ReadOnly Property pPreviousButtonState() As ButtonState
        Get
            ' Reading this property removes the top entry, so two reads in a row can return
            ' different states; Stack.Pop throws InvalidOperationException when the stack is
            ' empty.
            Return _ButtonStateStack.Pop()
        End Get
    End Property
#End Region

#Region " Paint "
    Protected Sub ctlOfficeButton_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
        Dim g As Graphics = e.Graphics
        Dim br As Rectangle = Me.ClientRectangle
        ' One pixel smaller than the client area because DrawRectangle covers Width+1 by Height+1
        ' pixels; for a 75x23 button r is 74x22 and the outline ends on column 74 and row 22, the
        ' last visible ones.
        Dim r As New Rectangle(br.Left, br.Top, br.Width - 1, br.Height - 1)
        Dim pn As Pen
        If pIsTransparent Then
            _NormalBackColor = Me.BackColor
        End If
        ' Pressed uses the normal fill with a darker border and Hover the hover fill and border;
        ' Normal fills the whole client rectangle and draws a border only when pDrawNormalBorder
        ' is set.
        Select Case _ButtonState
            Case ButtonState.Pressed
                pn = New Pen(_BorderPressed)
                Using sb As New SolidBrush(_NormalBackColor)
                    g.FillRectangle(sb, r)
                End Using
                g.DrawRectangle(pn, r)
                pn.Dispose()
            Case ButtonState.Normal
                ' Fill the rectangle
                Using sb As New SolidBrush(_NormalBackColor)
                    g.FillRectangle(sb, br)
                End Using

                If Me._DrawNormalBorder Then
                    ' Draws the border around the button
                    pn = New Pen(_NormalBorderColor)
                    g.DrawRectangle(pn, r)
                    pn.Dispose()
                End If
            Case ButtonState.Hover
                pn = New Pen(_HoverBorderColor)
                Using sb As New SolidBrush(_HoverBackColor)
                    g.FillRectangle(sb, r)
                End Using
                g.DrawRectangle(pn, r)
                pn.Dispose()
        End Select

        ' Print the text always in the center of the button
        If Me.Text.Length > 0 Then

            ' Font style and format
            Using f As New Font(Me.Font, Me.Font.Style), sf As New StringFormat(), tb As New SolidBrush(Me.ForeColor)
                ' Centering on both axes around the midpoint keeps the text centered at any size;
                ' odd sizes give a fractional midpoint, e.g. 37.5 for a width of 75.
                sf.Alignment = StringAlignment.Center
                sf.LineAlignment = StringAlignment.Center

                ' Display the text
                g.DrawString(Me.Text, f, tb, br.Width / 2, br.Height / 2, sf)
            End Using
        End If
    End Sub
#End Region

#Region " MouseEnter Event "
    Private Sub ctlOfficeButton_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.MouseEnter
        pButtonState = ButtonState.Hover
        Me.Invalidate()
    End Sub
#End Region

#Region " MouseLeave Event "
    Private Sub ctlOfficeButton_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.MouseLeave
        ' Restores the state pushed by the last assignment. After MouseEnter that is the state
        ' from before hovering. Hover and Pressed do not apply once the pointer is outside.
        Dim prev As ButtonState = pPreviousButtonState
        If prev = ButtonState.Hover OrElse prev = ButtonState.Pressed Then prev = ButtonState.Normal
        pButtonState = prev
        Me.Invalidate()
    End Sub

#End Region

#Region " MouseDown Event "
    Private Sub ctlOfficeButton_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseDown
        ' Pushes the current state, normally Hover, so a following MouseLeave pops Hover and maps
        ' it to Normal.
        pButtonState = ButtonState.Pressed
        Me.Invalidate()
    End Sub

#End Region

#Region " Constructor "
    ' constructor
    Public Sub New()
        MyBase.New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Seeds the stack with the initial Normal state, so the first read of pPreviousButtonState
        ' finds an entry even before any assignment.
        _ButtonStateStack.Push(_ButtonState)
    End Sub
#End Region

End Class
End Namespace
