' Extends the standard button with a Normal, Hover or Pressed state that the mouse handlers switch
' and that subclasses read when drawing. Every assignment of the state pushes the state it
' replaces onto a stack, and reading the previous state pops it. This lets mouse-leave walk back
' past Hover to the state from before the pointer entered. The constructor seeds the stack with
' the initial Normal state.
Namespace lorsarex
Public Class ctlOfficeButton
    Inherits System.Windows.Forms.Button


    Public Enum ButtonState
        Normal
        Hover
        Pressed
    End Enum

    Private _ButtonState As ButtonState = ButtonState.Normal
    Private _PreviousButtonState As ButtonState = ButtonState.Normal
    Private _DrawNormalBorder As Boolean = False
    Private _NormalBorderColor As Drawing.Color = System.Drawing.SystemColors.ControlDark
    ''' <summary>
    ''' Taken from BackColor when the field is initialized, and again whenever transparency is
    ''' switched on.
    ''' </summary>
    Private _NormalBackColor As Drawing.Color = Me.BackColor
    Private _HoverBorderColor As Drawing.Color = Color.FromArgb(255, 51, 94, 168)
    Private _HoverBackColor As Drawing.Color = Color.FromArgb(255, 194, 207, 229)
    Private _BorderPressed As Drawing.Color = Color.FromArgb(255, 134, 133, 136)
    Private _IsTransparent As Boolean = False
    ''' <summary>
    ''' Holds the history of replaced states; 10 is only the starting capacity. Only reading
    ''' pPreviousButtonState removes entries.
    ''' </summary>
    Private _ButtonStateStack As Stack = New System.Collections.Stack(10)


    Public Property pHoverBorderColor() As Drawing.Color
        Get
            Return _HoverBorderColor
        End Get
        Set(ByVal value As Drawing.Color)
            _HoverBorderColor = value
        End Set
    End Property

    Public Property pNormalBorderColor() As Drawing.Color
        Get
            Return _NormalBorderColor
        End Get
        Set(ByVal value As Drawing.Color)
            _NormalBorderColor = value
        End Set
    End Property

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
            If value = True Then
                _NormalBackColor = Me.BackColor
            End If

            Me.Invalidate()
        End Set
    End Property

    Public Property pButtonState() As ButtonState
        Get
            Return _ButtonState
        End Get
        Set(ByVal value As ButtonState)
            ' Pushes even when the new state equals the current one, so repeated assignments of
            ' the same state each add an entry.
            _ButtonStateStack.Push(_ButtonState)


            Me._ButtonState = value

            Me.Invalidate()
        End Set
    End Property


    Public ReadOnly Property pPreviousButtonState() As ButtonState
        Get
            ' Reading this has a side effect: each read pops one entry, so two reads return two
            ' successive older states.
            Return _ButtonStateStack.Pop
        End Get
    End Property


    Private Sub ctlOfficeButton_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.MouseEnter
        pButtonState = ButtonState.Hover

        Me.Invalidate()
    End Sub

    Private Sub ctlOfficeButton_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.MouseLeave
        ' Example: from Normal, entering pushes Normal and shows Hover; leaving pops Normal,
        ' pushes Hover and shows Normal again.
        ' After a press the top entry is the Hover pushed by mouse down; the entry below it is
        ' the state from before entering.
        Dim previous As ButtonState = pPreviousButtonState
        ' Worked press case: the stack is [Normal, Normal] after entering and [Normal, Normal,
        ' Hover] after mouse down. Leaving pops Hover and then Normal, and assigning Normal pushes
        ' Pressed, which leaves [Normal, Pressed].
        If previous = ButtonState.Hover Then previous = pPreviousButtonState
        pButtonState = previous

        Me.Invalidate()
    End Sub

    Private Sub ctlOfficeButton_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseDown
        ' Replaces whatever state the pointer produced; the Hover it replaces is the entry that
        ' mouse-leave skips.
        pButtonState = ButtonState.Pressed

        Me.Invalidate()
    End Sub

    ''' <summary>
    ''' Seeds the history with the initial Normal state before any mouse event pushes or pops.
    ''' </summary>
    Public Sub New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        _ButtonStateStack.Push(_ButtonState)
    End Sub

End Class
End Namespace
