' Builds a borderless popup with a Default button, a grid of 40 color swatches, a More colors
' button that opens the system color dialog, and a Cancel button. The owner passes the screen
' position, the current and default colors and a back color to the constructor. It must set
' pParentButton before the popup is shown, because painting reads that button's width. A swatch
' click, Default, Cancel, an OK from the system dialog, or losing focus sets DialogResult and
' raises PopupWindowClosed before closing, unless the system dialog is open or a result is already
' set. The owner therefore reads pSelectedColor and DialogResult in its handler while the form
' still exists. Hover and pressed frames for the swatches are drawn on the form's own surface
' around each panel.
Namespace lorsarex
Public Class frmColorDialog
    ''' <summary>
    ''' Both color tables below hold exactly this many entries, and the palette loop fills panel
    ''' indices 0 to nPanelCount - 1.
    ''' </summary>
    Private nPanelCount As Integer = 40
    Private panel(nPanelCount) As ctlColorPanel
    Private _CurrentPanel As System.Windows.Forms.Panel
    ''' <summary>
    ''' Swatch colors in grid order, eight per row; each index pairs with the name at the same index
    ''' in _colorName, which becomes that swatch's tooltip.
    ''' </summary>
    Private _color() As Drawing.Color = _
            { _
                Color.FromArgb(0, 0, 0), Color.FromArgb(153, 51, 0), _
                Color.FromArgb(51, 51, 0), Color.FromArgb(0, 51, 0), _
                Color.FromArgb(0, 51, 102), Color.FromArgb(0, 0, 128), _
                Color.FromArgb(51, 51, 153), Color.FromArgb(51, 51, 51), _
                    _
                Color.FromArgb(128, 0, 0), Color.FromArgb(255, 102, 0), _
                Color.FromArgb(128, 128, 0), Color.FromArgb(0, 128, 0), _
                Color.FromArgb(0, 128, 128), Color.FromArgb(0, 0, 255), _
                Color.FromArgb(102, 102, 153), Color.FromArgb(128, 128, 128), _
                    _
                Color.FromArgb(255, 0, 0), Color.FromArgb(255, 153, 0), _
                Color.FromArgb(153, 204, 0), Color.FromArgb(51, 153, 102), _
                Color.FromArgb(51, 204, 204), Color.FromArgb(51, 102, 255), _
                Color.FromArgb(128, 0, 128), Color.FromArgb(153, 153, 153), _
                    _
                Color.FromArgb(255, 0, 255), Color.FromArgb(255, 204, 0), _
                Color.FromArgb(255, 255, 0), Color.FromArgb(0, 255, 0), _
                Color.FromArgb(0, 255, 255), Color.FromArgb(0, 204, 255), _
                Color.FromArgb(153, 51, 102), Color.FromArgb(192, 192, 192), _
                    _
                Color.FromArgb(255, 153, 204), Color.FromArgb(255, 204, 153), _
                Color.FromArgb(255, 255, 153), Color.FromArgb(204, 255, 204), _
                Color.FromArgb(204, 255, 255), Color.FromArgb(153, 204, 255), _
                Color.FromArgb(204, 153, 255), Color.FromArgb(255, 255, 255) _
            }

    Private _colorName() As String = _
            { _
                "Black", "Brown", "Olive Green", "Dark Green", _
                "Dark Teal", "Dark Blue", "Indigo", "Gray-80%", _
                "Dark Red", "Orange", "Dark Yellow", "Green", _
                "Teal", "Blue", "Blue-Gray", "Gray-50%", _
                "Red", "Light Orange", "Lime", "Sea Green", _
                "Aqua", "Light Blue", "Violet", "Gray-40%", _
                "Pink", "Gold", "Yellow", "Bright Green", _
                "Turquoise", "Sky Blue", "Plum", "Gray-25%", _
                "Rose", "Tan", "Light Yellow", "Light Green", _
                "Light Turquoise", "Pale Blue", "Lavender", "White" _
            }

    Private _HoverBorderColor As Drawing.Color = Color.FromArgb(255, 51, 94, 168)
    Private _HoverBackColor As Drawing.Color = Color.FromArgb(255, 194, 207, 229)
    Private _BorderPressed As Drawing.Color = Color.FromArgb(255, 134, 133, 136)
    ''' <summary>
    ''' Replaced in the constructor by the owner's back color. It fills the area around each swatch
    ''' and is also the pen for the Normal-state frame, so that frame blends into the background.
    ''' </summary>
    Private _NormalBackColor As Drawing.Color = SystemColors.Control

    ''' <summary>
    ''' This is the only value reported through pSelectedColor, and each path that reports OK
    ''' assigns it first.
    ''' </summary>
    Private _SelectedColor As Drawing.Color = System.Drawing.SystemColors.WindowText

    Private _DefaultColor As Drawing.Color = System.Drawing.SystemColors.WindowText
    ''' <summary>
    ''' Must be set before the form is first painted, because its width decides where the top border
    ''' starts.
    ''' </summary>
    Private _ParentButton As ctlColorButton


    Public ReadOnly Property pSelectedColor() As System.Drawing.Color
        Get
            Return _SelectedColor
        End Get

    End Property

    Public Property pParentButton() As ctlColorButton
        Get
            Return _ParentButton
        End Get
        Set(ByVal value As ctlColorButton)
            _ParentButton = value
        End Set
    End Property


    Public Property pDefaultColor() As System.Drawing.Color
        Get
            Return _DefaultColor
        End Get
        Set(ByVal value As System.Drawing.Color)
            _DefaultColor = value
        End Set
    End Property


    Private cmdMoreColors As ctlOfficeButton = New ctlOfficeButton
    Private cmdCancel As ctlOfficeButton = New ctlOfficeButton
    Private cmdDefault As ctlOfficeButton = New ctlOfficeButton

    ''' <summary>
    ''' True only while the modal system dialog is open, so the deactivate handler does not cancel
    ''' the popup when that dialog takes focus.
    ''' </summary>
    Private _ShowingMoreColors As Boolean = False

    Public Event PopupWindowClosed()

    ''' <summary>
    ''' A swatch panel that remembers only one previous state, unlike the stack in ctlOfficeButton,
    ''' so leaving restores the state from before the last change. Example: the Pressed swatch of
    ''' the current color becomes Hover on enter and returns to Pressed on leave.
    ''' </summary>
    Private Class ctlColorPanel
        Inherits Panel

        Private _ButtonState As ctlOfficeButton.ButtonState = ctlOfficeButton.ButtonState.Normal
        Private _PreviousButtonState As ctlOfficeButton.ButtonState = ctlOfficeButton.ButtonState.Normal

        Public Sub New()

        End Sub


        Public Property pButtonState() As ctlOfficeButton.ButtonState
            Get
                Return _ButtonState
            End Get
            Set(ByVal value As ctlOfficeButton.ButtonState)
                _PreviousButtonState = _ButtonState

                Me._ButtonState = value
            End Set
        End Property

        Public ReadOnly Property pPreviousButtonState() As ctlOfficeButton.ButtonState
            Get
                Return _PreviousButtonState
            End Get

        End Property


    End Class


    ''' <summary>
    ''' x and y are the screen coordinates of the popup's top-left corner. The 133 by 161 size fits
    ''' the layout: Default at y 5, swatch rows from y 30 to 94, More colors at y 110 and Cancel at
    ''' y 136, ending at 156.
    ''' </summary>
    Public Sub New(ByVal x As Integer, ByVal y As Integer, ByVal pSelectedColor As Drawing.Color, ByVal pDefaultColor As Drawing.Color, ByVal pBackColor As Drawing.Color)
        Me.Size = New System.Drawing.Size(133, 161)
        Me.ShowInTaskbar = False
        Me.ControlBox = False
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.ShowIcon = False
        Me.FormBorderStyle = Windows.Forms.FormBorderStyle.None

        ' A form does not accept a transparent back color, so the owner's color is copied only
        ' when it is not Transparent.
        If pBackColor <> Color.Transparent Then
            Me.BackColor = pBackColor
        End If

        ' The Manual start position lets the Location assigned below take effect, and that
        ' location is where the popup finally appears.
        Me.StartPosition = FormStartPosition.Manual
        Me.CenterToScreen()

        Me.Location = New Point(x, y)
        _DefaultColor = pDefaultColor
        _SelectedColor = pSelectedColor
        _NormalBackColor = pBackColor

        ' Built after the selected color is stored, because the palette marks the matching swatch
        ' as Pressed.
        BuildPalette()

        '"DEFAULT" BUTTON
        cmdDefault.Text = "Default"
        cmdDefault.pIsTransparent = True
        cmdDefault.Font = New System.Drawing.Font(SystemFonts.DialogFont.Name, 8, FontStyle.Regular)
        cmdDefault.Size = New System.Drawing.Size(123, 20)
        cmdDefault.Location = New Point(5, 5)
        ' Color equality in System.Drawing also compares whether a color is named. A named color
        ' and the same ARGB value made by FromArgb therefore do not match, here or in the palette.
        If _DefaultColor = _SelectedColor Then
            cmdDefault.pButtonState = ctlOfficeButton.ButtonState.Pressed
        End If
        AddHandler cmdDefault.Click, AddressOf cmdDefault_Click
        AddHandler cmdDefault.Paint, AddressOf cmdDefault_Paint
        Me.Controls.Add(cmdDefault)

        'MORE COLORS BUTTON
        cmdMoreColors.Text = "More colors ..."
        cmdMoreColors.pIsTransparent = True
        cmdMoreColors.Font = New System.Drawing.Font(Drawing.SystemFonts.DefaultFont.Name, 8, FontStyle.Regular)
        cmdMoreColors.Size = New System.Drawing.Size(123, 20)
        cmdMoreColors.Location = New Point(5, 110)
        AddHandler cmdMoreColors.Click, AddressOf cmdMoreColors_Click
        Me.Controls.Add(cmdMoreColors)

        'Cancel button
        cmdCancel.Text = "Cancel"
        cmdCancel.pIsTransparent = True
        cmdCancel.Font = New System.Drawing.Font(Drawing.SystemFonts.DialogFont.Name, 8, FontStyle.Regular)
        cmdCancel.Size = New System.Drawing.Size(123, 20)
        ' Placed 6 pixels below More colors: 110 + 20 + 6 = 136.
        cmdCancel.Location = New Point(5, cmdMoreColors.Top + cmdMoreColors.Height + 6)
        AddHandler cmdCancel.Click, AddressOf cmdCancel_Click
        cmdCancel.DialogResult = Windows.Forms.DialogResult.Cancel

        Me.Controls.Add(cmdCancel)
        ' The Escape key clicks this button through CancelButton, and its click handler reports
        ' Cancel.
        Me.CancelButton = cmdCancel

    End Sub

    Public Sub cmdMoreColors_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)

        Dim ColorDlg As Windows.Forms.ColorDialog = New ColorDialog
        Dim cResult As DialogResult

        ' Set before the modal dialog opens, because opening it deactivates this popup.
        _ShowingMoreColors = True

        ColorDlg.FullOpen = True

        cResult = ColorDlg.ShowDialog()

        _ShowingMoreColors = False

        ' Only OK reports a color; a cancelled system dialog closes the popup without raising
        ' PopupWindowClosed here.
        If cResult = Windows.Forms.DialogResult.OK Then
            _SelectedColor = ColorDlg.Color
            Me.DialogResult = Windows.Forms.DialogResult.OK
            RaiseEvent PopupWindowClosed()
        End If

        
        ColorDlg.Dispose()

        ' The popup is shown modelessly, so setting DialogResult does not close it; Close runs
        ' whether or not a color was chosen.
        Me.Close()
        

    End Sub

    ''' <summary>
    ''' Reports the default color as an OK choice, even when it is already the selected color.
    ''' </summary>
    Public Sub cmdDefault_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        _SelectedColor = _DefaultColor

        Me.DialogResult = Windows.Forms.DialogResult.OK
        RaiseEvent PopupWindowClosed()

        Me.Close()
    End Sub

    ' Code to paint the Default button & draw the Default color
    Public Sub cmdDefault_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs)

        Dim g As Graphics = e.Graphics
        ' Runs after the button's own painting and draws a 10 by 10 sample of the default color at
        ' (5, 5). The fill covers the silver outline except its right and bottom edges, because
        ' DrawRectangle reaches one pixel further.
        Dim rcPaint As Rectangle = New System.Drawing.Rectangle(5, 5, 10, 10)

        g.DrawRectangle(System.Drawing.Pens.Silver, rcPaint)
        Using brDefault As New SolidBrush(_DefaultColor)
            g.FillRectangle(brDefault, rcPaint)
        End Using

    End Sub

    ''' <summary>
    ''' Escape also arrives here, through CancelButton; Cancel leaves pSelectedColor unchanged for
    ''' the owner.
    ''' </summary>
    Public Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs)
        'Cancel
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        RaiseEvent PopupWindowClosed()
        Me.Close()
    End Sub

    ''' <summary>
    ''' Clicking anywhere outside the popup deactivates it, and that counts as Cancel.
    ''' </summary>
    Private Sub frmColorDialog_Deactivate(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Deactivate
        If _ShowingMoreColors Then Return
        ' A choice already made and reported is left as it is.
        If Me.DialogResult <> Windows.Forms.DialogResult.None Then Return


        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        RaiseEvent PopupWindowClosed()
        Me.Close()
    End Sub

    ''' <summary>
    ''' Draws a one-pixel frame on the left, bottom and right edges. The top line starts only at the
    ''' parent button's right edge, so the part below the button stays open.
    ''' </summary>
    Private Sub frmColorDialog_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
        Dim g As Graphics = e.Graphics
        Dim rcThis As Rectangle = Me.ClientRectangle
        Dim Rect As Rectangle = New System.Drawing.Rectangle(rcThis.Top, rcThis.Top, rcThis.Width - 1, rcThis.Height - 1)

        Dim nOffset As Integer = _ParentButton.Width

        Using penBorderPressed As Pen = New Pen(_BorderPressed)

            g.DrawLine(penBorderPressed, Rect.Left, Rect.Top, Rect.Left, Rect.Bottom)
            g.DrawLine(penBorderPressed, Rect.Left, Rect.Bottom, Rect.Right, Rect.Bottom)
            g.DrawLine(penBorderPressed, Rect.Right, Rect.Top, Rect.Right, Rect.Bottom)
            ' Example: a 60-pixel-wide button starts the top line at x 59 and runs it to x 132 on
            ' a 133-pixel-wide popup.
            g.DrawLine(penBorderPressed, Rect.Left + nOffset - 1, Rect.Top, Rect.Right, Rect.Top)
        End Using
    End Sub

    ''' <summary>
    ''' The swatch mouse handlers change the panel state and redraw its frame at once, because the
    ''' frame lives on the form around the panel.
    ''' </summary>
    Public Sub OnMouseDownPanel(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        Dim objPanel As ctlColorPanel = sender
        objPanel.pButtonState = ctlOfficeButton.ButtonState.Pressed

        DrawPanel(sender)
    End Sub

    Public Sub OnMouseEnterPanel(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim objPanel As ctlColorPanel = sender
        objPanel.pButtonState = ctlOfficeButton.ButtonState.Hover

        DrawPanel(sender)
    End Sub

    Public Sub OnMouseLeavePanel(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim objPanel As ctlColorPanel = sender
        ' Restores the state from before the last change, which is usually the state from before
        ' the pointer entered.
        objPanel.pButtonState = objPanel.pPreviousButtonState

        DrawPanel(sender)
    End Sub

    Public Sub OnMouseUpPanel(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        Dim objPanel As Panel = sender
        ' The swatch's BackColor, set from the color table when the palette was built, becomes the
        ' selection.
        _SelectedColor = objPanel.BackColor

        ' Selection happens on mouse up rather than on Click, and DialogResult is set before the
        ' event so the owner sees OK.
        Me.DialogResult = DialogResult.OK
        RaiseEvent PopupWindowClosed()
        Me.Close()
    End Sub

    Public Sub OnPanelPaint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs)
        DrawPanel(sender)

    End Sub

    ''' <summary>
    ''' Draws with CreateGraphics on the form, in form coordinates around the panel, so nothing
    ''' persists; the frame is redrawn whenever the panel paints or changes state. Example: a panel
    ''' at (5, 30) gets a ring from x 2 to 17 and y 27 to 42, and a fill from x 3 to 16 and y 28 to
    ''' 41.
    ''' </summary>
    Public Sub DrawPanel(ByVal sender As Object)
        Dim objPanel As ctlColorPanel = sender
        Using g As Graphics = Me.CreateGraphics()

        Dim pPen As Pen

        ' Normal uses the background color as its pen, which erases a frame left over from Hover
        ' or Pressed.
        Select Case objPanel.pButtonState
            Case ctlOfficeButton.ButtonState.Hover
                pPen = New Pen(_HoverBorderColor)

            Case ctlOfficeButton.ButtonState.Pressed
                pPen = New Pen(_BorderPressed)

            Case Else
                pPen = New Pen(_NormalBackColor)
        End Select

        Dim pntNW_Outer, pntNE_Outer, pntSW_Outer, pntSE_Outer As Point

        pntNW_Outer = New Point(objPanel.Left - 3, objPanel.Top - 3)
        pntNE_Outer = New Point(objPanel.Right + 2, objPanel.Top - 3)
        pntSW_Outer = New Point(objPanel.Left - 3, objPanel.Bottom + 2)
        pntSE_Outer = New Point(objPanel.Right + 2, objPanel.Bottom + 2)

        g.DrawLine(pPen, pntNW_Outer, pntNE_Outer)
        g.DrawLine(pPen, pntNW_Outer, pntSW_Outer)
        g.DrawLine(pPen, pntNE_Outer, pntSE_Outer)
        g.DrawLine(pPen, pntSW_Outer, pntSE_Outer)

        ' Repeats the square the four lines already drew. For a 10-pixel panel, a width of 15
        ' starting at Left - 3 ends at Right + 2.
        g.DrawRectangle(pPen, New Rectangle((objPanel.Left) - 3, (objPanel.Top) - 3, 14 + 1, 14 + 1))

        ' The fill lies inside the ring and leaves a two-pixel margin around the swatch. Only
        ' Hover gets the highlight fill; Pressed keeps the background fill inside its darker ring.
        If objPanel.pButtonState = ctlOfficeButton.ButtonState.Hover Then
            Using brHover As New SolidBrush(_HoverBackColor)
                g.FillRectangle(brHover, New Rectangle((objPanel.Left) - 2, (objPanel.Top) - 2, 13 + 1, 13 + 1))
            End Using
        Else
            Using brNormal As New SolidBrush(_NormalBackColor)
                g.FillRectangle(brNormal, New Rectangle((objPanel.Left) - 2, (objPanel.Top) - 2, 13 + 1, 13 + 1))
            End Using

        End If

        pPen.Dispose()
        End Using

    End Sub
    ''' <summary>
    ''' Lays out panels of 10 by 10 pixels on a 16-pixel pitch, starting at (5, 30).
    ''' </summary>
    Public Sub BuildPalette()

        Dim CellWidth As Byte = 10
        Dim CellHeight As Byte = 10
        Dim Frame As Byte = 6
        Dim nXDist As Byte = 5
        Dim LengthX As Integer = nXDist
        Dim LengthY As Integer = 30

        Dim ToolTip1 As New System.Windows.Forms.ToolTip
        Dim i As Integer

        For i = 0 To nPanelCount - 1
            panel(i) = New ctlColorPanel

            panel(i).Height = CellWidth
            panel(i).Width = CellHeight
            panel(i).Location = New Point(LengthX, LengthY)
            ToolTip1.SetToolTip((panel(i)), _colorName(i))
            Me.Controls.Add((panel(i)))

            ' The position is updated after it is assigned, so it applies to the next panel. It
            ' wraps after eight columns: x runs 5, 21, 37, 53, 69, 85, 101, 117, and 117 is not
            ' below 7 * 16 = 112, so the next panel starts at x 5 one row lower. The five rows end
            ' at y 94.
            If LengthX < 7 * (CellWidth + Frame) Then
                LengthX = LengthX + (CellWidth + Frame)
            Else
                LengthX = nXDist
                LengthY = LengthY + (CellHeight + Frame)
            End If

            panel(i).BackColor = _color(i)

            ' Marks the swatch that equals the selected color as Pressed, so it is painted with
            ' the darker frame.
            If _SelectedColor = _color(i) Then
                panel(i).pButtonState = ctlOfficeButton.ButtonState.Pressed
            End If

            ' All panels share the same handler methods and are told apart through sender.
            AddHandler panel(i).MouseEnter, AddressOf OnMouseEnterPanel
            AddHandler panel(i).MouseLeave, AddressOf OnMouseLeavePanel
            AddHandler panel(i).MouseDown, AddressOf OnMouseDownPanel
            AddHandler panel(i).MouseUp, AddressOf OnMouseUpPanel

            AddHandler panel(i).Paint, AddressOf OnPanelPaint

        Next i
    End Sub
End Class
End Namespace
