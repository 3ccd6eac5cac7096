' Shows a button that paints a swatch of the selected color and, when clicked, opens a
' frmColorDialog popup just below itself. The click handler creates the popup, makes it an owned
' form of the host form and holds the button in the Pressed state. The PopupWindowClosed handler
' reads the result back, unregisters and drops the popup, and raises ColorChanged only when the
' dialog ended with OK. Its Paint handler adds the swatch, a hover divider line and an optional
' arrow image, alongside the base class's handler for the same event.
Imports WelteRia.DrawingHelper
Imports System.Drawing.Drawing2D

Namespace WelteRia
Public Class ctlColorButton
    Inherits ctlOfficeButton

#Region " Local Variables "
    Dim _SelectedColor As Color = Color.White
    Dim _DefaultColor As Color = Color.Black
    Dim _ArrowImage As Image
#End Region

#Region " Events "
    ''' <summary>
    ''' Raised from the popup close handler only when the dialog returned OK, after the popup has
    ''' been unregistered; a close with any other result changes nothing.
    ''' </summary>
    Public Event ColorChanged(ByVal pColor As Color)

    Private WithEvents _ColorForm As frmColorDialog

    Private Sub _ColorForm_PopupClosed() Handles _ColorForm.PopupWindowClosed
        Dim bUpdate As Boolean = False
        Dim tColor As Color

        ' Only an OK result takes over the color; the pSelectedColor setter also invalidates, so
        ' the swatch repaints.
        If _ColorForm.DialogResult = Windows.Forms.DialogResult.OK Then
            tColor = _ColorForm.pSelectedColor
            pSelectedColor = tColor
            bUpdate = True
        End If

        ' The popup is detached from the host form and the field cleared on every close, so
        ' pColorForm is Nothing again and the checks in MouseLeave and Paint that hold the Pressed
        ' state stop applying.
        Me.FindForm.RemoveOwnedForm(_ColorForm)
        _ColorForm = Nothing

        If bUpdate Then
            RaiseEvent ColorChanged(tColor)
        End If

        ' Returns to Normal once the popup is gone; Refresh repaints at once instead of waiting
        ' for the invalidation.
        pButtonState = ButtonState.Normal
        Me.Refresh()
    End Sub
#End Region

#Region " Public Properties "
    Public Property pColorForm() As Form
        Get
            Return _ColorForm
        End Get
        Set(ByVal value As Form)
            ' DirectCast throws InvalidCastException for any form that is not a frmColorDialog;
            ' Nothing is accepted.
            _ColorForm = DirectCast(value, frmColorDialog)
        End Set
    End Property

    Public Property pSelectedColor() As Color
        Get
            Return _SelectedColor
        End Get
        Set(ByVal Value As Color)
            _SelectedColor = Value
            Me.Invalidate()
        End Set
    End Property


    ''' <summary>
    ''' Handed to the popup on each click; changing it does not repaint the button.
    ''' </summary>
    Public Property pDefaultColor() As Color
        Get
            Return _DefaultColor
        End Get
        Set(ByVal Value As Color)
            _DefaultColor = Value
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


#End Region

#Region " Constructor "
    Public Sub New()
        MyBase.New()
    End Sub
#End Region

#Region " OnClick Event "
    Private Sub ctlColorButton_Click(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Click
        Dim btn As ctlColorButton = CType(sender, ctlColorButton)
        ' The button's bottom-left corner in screen coordinates; the popup opens at that X and one
        ' pixel higher, so it overlaps the bottom edge, e.g. a button at screen (100,200) with
        ' height 25 places it at (100,224).
        Dim Pt As New Point(0, Me.Height)
        Pt = Me.PointToScreen(Pt)
        _ColorForm = New frmColorDialog(Pt.X, Pt.Y - 1, pSelectedColor, pDefaultColor, Me.FindForm.BackColor)

        _ColorForm.pParentButton = Me
        ' Makes the popup an owned form of the host form; the close handler removes this link
        ' again.
        Me.FindForm.AddOwnedForm(_ColorForm)

        pButtonState = ButtonState.Pressed

        'Show the control
        _ColorForm.Show()
    End Sub
#End Region

#Region " OnMouseDown Event "
    Private Sub ctlColorButton_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseDown
        pButtonState = ButtonState.Pressed
    End Sub
#End Region

#Region " OnMouseLeave Event "
    Private Sub ctlColorButton_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.MouseLeave
        ' While the popup is open the button stays in the Pressed state even after the pointer
        ' leaves.
        If Not IsNothing(pColorForm) Then
            pButtonState = ButtonState.Pressed
        End If
    End Sub

#End Region

#Region " Paint"
    Sub ctlColorButton_Paint(ByVal sender As Object, ByVal e As PaintEventArgs) _
Handles Me.Paint
        Dim G As Graphics = e.Graphics
        Dim r As Rectangle = Me.ClientRectangle

        ' Padding for the inner rectangle
        Dim Pad As Byte = 4
        ' Reserves room on the right for the arrow: the swatch is Width-20 wide and Height-9 high,
        ' e.g. a 60x25 button gets a swatch at (4,5) of 40x16.
        Dim ArrowPad As Byte = 15

        If Not IsNothing(pColorForm) Then
            pButtonState = ButtonState.Pressed
        End If

        'Create the inner rect.
        Dim innerR As New Rectangle(r.Left + Pad, r.Top + Pad + 1, r.Width - Pad - ArrowPad - 1, r.Height - (Pad * 2) - 1)

        Dim oSolidBrush As New SolidBrush(_SelectedColor)

        G.DrawRectangle(Pens.Silver, innerR)
        G.FillRectangle(oSolidBrush, innerR)
        oSolidBrush.Dispose()

        If _ButtonState = ButtonState.Hover Then
            Using oPen As New Pen(_HoverBorderColor)
                G.DrawLine(oPen, r.Right - 13, 1, r.Right - 13, r.Bottom)
            End Using
        End If

        ' The arrow image is drawn at a fixed position, 9 pixels left of the right edge and 11
        ' from the top.
        If Not IsNothing(_ArrowImage) Then
            G.DrawImage(_ArrowImage, r.Right - 9, 11)
        End If
    End Sub

#End Region

End Class
End Namespace
