' Extends the office-style button into a color picker that paints the current color as a swatch
' next to an optional arrow image and reports each new choice through ColorChanged. A click either
' opens the system color dialog modally or, in Menu mode, shows a frmColorDialog popup just below
' the button and keeps the button pressed until the popup raises PopupWindowClosed. The popup
' reference is the shared state. While it is set, the mouse-leave and paint handlers keep the
' Pressed look, and the close handler clears it before reporting the color.
Namespace lorsarex
Public Class ctlColorButton
    Inherits ctlOfficeButton

    Private _SelectedColor As Drawing.Color = Drawing.Color.White
    Private _DefaultColor As Drawing.Color = Drawing.Color.Black
    Private _ArrowImage As Image

    Public Event ColorChanged(ByVal pColor As System.Drawing.Color)
    Private WithEvents _ColorForm As frmColorDialog

    ''' <summary>
    ''' Chooses which of the two branches the Click handler runs.
    ''' </summary>
    Private _DropdownMode As eDropwdownMode = eDropwdownMode.CommonDialog

    Public Enum eDropwdownMode
        Menu
        CommonDialog
    End Enum

    Public Property pDropdownMode() As eDropwdownMode
        Get
            Return _DropdownMode
        End Get
        Set(ByVal value As eDropwdownMode)
            _DropdownMode = value

            Me.Invalidate()
        End Set
    End Property

    Public Property pColorForm() As Form
        Get
            Return _ColorForm
        End Get
        Set(ByVal value As Form)
            _ColorForm = value
        End Set
    End Property

    ''' <summary>
    ''' Setting the color only repaints and does not raise ColorChanged, which is raised only by the
    ''' two click paths.
    ''' </summary>
    Public Property pSelectedColor() As Color
        Get
            Return _SelectedColor
        End Get
        Set(ByVal value As Color)
            _SelectedColor = value
            Me.Invalidate()
        End Set
    End Property

    ''' <summary>
    ''' Passed to the popup, which offers it through its Default button; the system dialog path does
    ''' not use it.
    ''' </summary>
    Public Property pDefaultColor() As Color
        Get
            Return _DefaultColor
        End Get
        Set(ByVal value As Color)
            _DefaultColor = value
        End Set
    End Property

    Public Property pArrowImage() As Image
        Get
            Return _ArrowImage
        End Get
        Set(ByVal value As Image)
            _ArrowImage = value
        End Set
    End Property

    Private Sub ctlColorButton_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Click
        Dim ColorDlg As Windows.Forms.ColorDialog = Nothing
        Dim cResult As Windows.Forms.DialogResult = Windows.Forms.DialogResult.Cancel
        Dim ctlButton As ctlColorButton = sender
        Dim aLocation As Point = New Point(0, Me.Height)

        Select Case _DropdownMode
            Case eDropwdownMode.CommonDialog
                'Lets simulate the standard Drop Down Color button
                ColorDlg = New ColorDialog
                ' The dialog opens on the current color, and the stored color changes only on OK;
                ' Cancel leaves it unchanged and raises nothing.
                ColorDlg.Color = _SelectedColor
                ColorDlg.AnyColor = True
                ColorDlg.FullOpen = True
                cResult = ColorDlg.ShowDialog()
                If cResult = Windows.Forms.DialogResult.OK Then
                    _SelectedColor = ColorDlg.Color
                End If
                ColorDlg.Dispose()

                ' Raised after the dialog is disposed, so handlers run with no dialog still open.
                If cResult = DialogResult.OK Then
                    RaiseEvent ColorChanged(_SelectedColor)
                End If
            Case eDropwdownMode.Menu

                ' (0, Height) is the button's bottom-left corner in client coordinates, converted
                ' because the popup is a top-level form. Example: a 24-pixel-high button at screen
                ' (200, 100) gives (200, 124), and the popup is placed at (200, 123), overlapping
                ' the button's bottom edge by one pixel.
                aLocation = Me.PointToScreen(aLocation)

                _ColorForm = New frmColorDialog(aLocation.X, aLocation.Y - 1, pSelectedColor, pDefaultColor, Me.FindForm.BackColor)
                _ColorForm.pParentButton = Me
                ' Owning the popup by the button's form keeps it above that form; the close
                ' handler removes this ownership again.
                Me.FindForm.AddOwnedForm(_ColorForm)
                pButtonState = ButtonState.Pressed
                ' Show is modeless, so this handler returns at once and the chosen color arrives
                ' later through PopupWindowClosed.
                _ColorForm.Show()


        End Select
    End Sub

    Private Sub ctlColorButton_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseDown
        pButtonState = ButtonState.Pressed
    End Sub

    Private Sub ctlColorButton_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.MouseLeave
        ' While the popup is open, moving the pointer off the button must not drop the Pressed
        ' look.
        If Not IsNothing(pColorForm) Then
            pButtonState = ButtonState.Pressed
        End If
    End Sub

    Public Sub ctlColorButton_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
        Dim g As Graphics = e.Graphics
        Dim Rect As Rectangle = Me.ClientRectangle

        ' Repeated on every paint so the button keeps drawing as pressed for as long as the popup
        ' is open.
        If Not IsNothing(pColorForm) Then
            pButtonState = ButtonState.Pressed
        End If

        ' The layout uses a 4-pixel frame around the swatch and a 15-pixel arrow box at the right.
        ' Example: a 60 by 24 button gives a swatch at (4, 4) sized 40 by 16, a divider at x 47
        ' and the arrow image at (51, 11).
        Const FRAMEWIDTH As Byte = 4
        Const ARROWBOXWIDTH As Byte = 15

        Dim rColorRect As Rectangle = New Rectangle( _
                                                Rect.Left + FRAMEWIDTH, _
                                                Rect.Top + FRAMEWIDTH, _
                                                Rect.Width - FRAMEWIDTH - ARROWBOXWIDTH - 1, _
                                                Rect.Height - FRAMEWIDTH * 2)

        Dim sb As New SolidBrush(_SelectedColor)
        g.FillRectangle(sb, rColorRect)
        sb.Dispose()

        'fix the dangling left side of the arrow box
        If pButtonState = ButtonState.Hover Then
            ' The divider takes the hover border color only in Hover state; Pressed and Normal
            ' both use the normal border color.
            Using pn As New Pen(pHoverBorderColor)
                g.DrawLine(pn, Rect.Right - ARROWBOXWIDTH + 2, 1, Rect.Right - ARROWBOXWIDTH + 2, Rect.Bottom - 2)
            End Using
        Else
            Using pn As New Pen(pNormalBorderColor)
                g.DrawLine(pn, Rect.Right - ARROWBOXWIDTH + 2, 1, Rect.Right - ARROWBOXWIDTH + 2, Rect.Bottom - 2)
            End Using
        End If

        ' The arrow image is optional; without one, only the swatch and the divider are drawn.
        If Not IsNothing(_ArrowImage) Then
            g.DrawImage(_ArrowImage, Rect.Right - ARROWBOXWIDTH + 6, 11)
        End If
    End Sub

    Private Sub _ColorForm_PopupClosed() Handles _ColorForm.PopupWindowClosed
        Dim aNewColor As Color
        Dim bColorChanged As Boolean = False

        ' The popup sets its DialogResult before raising this event, so OK here means a swatch,
        ' Default or More colors choice.
        If _ColorForm.DialogResult = Windows.Forms.DialogResult.OK Then
            aNewColor = _ColorForm.pSelectedColor
            ' Assigning through the property also repaints the swatch.
            pSelectedColor = aNewColor
            bColorChanged = True
        End If

        Me.FindForm.RemoveOwnedForm(_ColorForm)
        ' Cleared before ColorChanged is raised, so the event's handlers and this control's paint
        ' and mouse-leave handlers see no open popup and stop forcing Pressed.
        _ColorForm = Nothing

        If bColorChanged = True Then
            RaiseEvent ColorChanged(aNewColor)
        End If

        ' Refresh repaints at once, showing the Normal state together with the new swatch.
        pButtonState = ButtonState.Normal
        Me.Refresh()


    End Sub
    
End Class
End Namespace
