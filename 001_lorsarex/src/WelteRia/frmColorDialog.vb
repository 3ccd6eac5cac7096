' Shows a borderless popup form with a grid of 40 preset color swatches and Default, More colors
' and Cancel buttons, and reports the chosen color through pSelectedColor. The constructor places
' the form at the given screen point, builds the swatch panels and wires every panel and button to
' handlers on this form. Picking a swatch, choosing Default or Cancel, or losing focus sets
' DialogResult, raises PopupWindowClosed and then closes the form, so listeners can read the
' result inside the event. More colors does this only when the system color dialog returns OK, but
' it closes the popup either way. Swatch highlight frames are drawn on the form's own surface
' around each child panel. pParentButton must be assigned before the form first paints, because
' its width shapes the top border.
Option Strict Off
Option Explicit On
Imports System.Drawing.Drawing2D

Namespace WelteRia
Public Class frmColorDialog
    Inherits System.Windows.Forms.Form

    ' Hosts the color palette

    Event PopupWindowClosed()

    Private Class ctlColorPanel
        Inherits System.Windows.Forms.Panel

        ' A panel that is used to represent a color on the color palette

        Private _ButtonState As ctlOfficeButton.ButtonState = ctlOfficeButton.ButtonState.Normal
        ''' <summary>
        ''' Holds the state that was current before the last assignment to pButtonState, so a
        ''' temporary hover can be undone on mouse leave.
        ''' </summary>
        Private _PreviousButtonState As ctlOfficeButton.ButtonState = ctlOfficeButton.ButtonState.Normal

        ''' <summary>
        ''' Every assignment, even one that repeats the current value, shifts the old state into the
        ''' previous slot. Example: Pressed, then Hover on enter, leaves previous = Pressed, so
        ''' leaving restores Pressed.
        ''' </summary>
        Public Property pButtonState() As ctlOfficeButton.ButtonState
            Get
                Return _ButtonState
            End Get
            Set(ByVal Value As ctlOfficeButton.ButtonState)

                ' Get the current state and set the new value
                _PreviousButtonState = _ButtonState
                _ButtonState = Value

            End Set
        End Property

        Public ReadOnly Property pPreviousButtonState() As ctlOfficeButton.ButtonState
            Get
                Return _PreviousButtonState
            End Get
        End Property
    End Class

    ' --
    ' -- Localized member variables
    ' --
    Private nPanelCount As Integer = 40
    ''' <summary>
    ''' Declared with upper bound nPanelCount; BuildPalette fills indexes 0 to nPanelCount - 1, one
    ''' panel per palette color.
    ''' </summary>
    Private colorPanels(nPanelCount) As ctlColorPanel
    Private _CurrentPanel As Panel

    ' --
    ' -- The palette colors and the names for those colors
    ' --
    Private _color() As Color = New Color() { _
            Color.FromArgb(0, 0, 0), _
            Color.FromArgb(153, 51, 0), _
            Color.FromArgb(51, 51, 0), _
            Color.FromArgb(0, 51, 0), _
            Color.FromArgb(0, 51, 102), _
            Color.FromArgb(0, 0, 128), _
            Color.FromArgb(51, 51, 153), _
            Color.FromArgb(51, 51, 51), _
            Color.FromArgb(128, 0, 0), _
            Color.FromArgb(255, 102, 0), _
            Color.FromArgb(128, 128, 0), _
            Color.FromArgb(0, 128, 0), _
            Color.FromArgb(0, 128, 128), _
            Color.FromArgb(0, 0, 255), _
            Color.FromArgb(102, 102, 153), _
            Color.FromArgb(128, 128, 128), _
            Color.FromArgb(255, 0, 0), _
            Color.FromArgb(255, 153, 0), _
            Color.FromArgb(153, 204, 0), _
            Color.FromArgb(51, 153, 102), _
            Color.FromArgb(51, 204, 204), _
            Color.FromArgb(51, 102, 255), _
            Color.FromArgb(128, 0, 128), _
            Color.FromArgb(153, 153, 153), _
            Color.FromArgb(255, 0, 255), _
            Color.FromArgb(255, 204, 0), _
            Color.FromArgb(255, 255, 0), _
            Color.FromArgb(0, 255, 0), _
            Color.FromArgb(0, 255, 255), _
            Color.FromArgb(0, 204, 255), _
            Color.FromArgb(153, 51, 102), _
            Color.FromArgb(192, 192, 192), _
            Color.FromArgb(255, 153, 204), _
            Color.FromArgb(255, 204, 153), _
            Color.FromArgb(255, 255, 153), _
            Color.FromArgb(204, 255, 204), _
            Color.FromArgb(204, 255, 255), _
            Color.FromArgb(153, 204, 255), _
            Color.FromArgb(204, 153, 255), _
            Color.FromArgb(255, 255, 255)}

    ''' <summary>
    ''' Parallel to _color: the name at each index is the tooltip for the swatch of the same index,
    ''' so both arrays must keep the same order and length.
    ''' </summary>
    Private _colorName() As String = New String() {"Black", "Brown", "Olive Green", "Dark Green", "Dark Teal", "Dark Blue", "Indigo", "Gray-80%", "Dark Red", "Orange", "Dark Yellow", "Green", "Teal", "Blue", "Blue-Gray", "Gray-50%", "Red", "Light Orange", "Lime", "Sea Green", "Aqua", "Light Blue", "Violet", "Gray-40%", "Pink", "Gold", "Yellow", "Bright Green", "Turquoise", "Sky Blue", "Plum", "Gray-25%", "Rose", "Tan", "Light Yellow", "Light Green", "Light Turquoise", "Pale Blue", "Lavender", "White"}

    ' --
    ' -- Misc member variables used internally
    ' --
    Private _HoverBorderColor As Color = Color.FromArgb(255, 51, 94, 168)
    Private _HoverBackColor As Color = Color.FromArgb(255, 194, 207, 229)
    ''' <summary>
    ''' Serves both as the pressed-swatch frame color and as the popup's outer border color.
    ''' </summary>
    Private _BorderPressed As Color = Color.FromArgb(255, 134, 133, 136)
    ''' <summary>
    ''' Replaced in the constructor by the form's actual BackColor, so that normal-state frames
    ''' drawn in this color blend into the background and erase any hover or pressed outline.
    ''' </summary>
    Private _NormalBackColor As Color = SystemColors.Control
    Private _ParentButton As ctlColorButton

    ' --
    ' -- Holds the presently selected color
    ' --
    Private _SelectedColor As Color = SystemColors.WindowText
    Private _DefaultColor As Color = SystemColors.WindowText

    ' --
    ' -- Command buttons to show dialogs
    ' --
    Private cmdMoreColors As New ctlOfficeButton
    Private cmdCancel As New ctlOfficeButton
    Private cmdDefault As New ctlOfficeButton

    ''' <summary>
    ''' True only while the system color dialog is open, so the Deactivate handler does not cancel
    ''' and close the popup when focus moves to that dialog.
    ''' </summary>
    Private _ShowingMoreColors As Boolean = False

    ''' <summary>
    ''' x and y are screen coordinates for the popup's top-left corner. pSelectedColor decides which
    ''' swatch starts pressed, and pDefaultColor is what the Default button applies.
    ''' </summary>
    Public Sub New(ByVal x As Integer, ByVal y As Integer, ByVal pSelectedColor As Color, ByVal pDefaultColor As Color, ByVal pBackColor As Color)
        MyBase.New()

        ' 133 wide fits eight 10-pixel swatches at a 16-pixel pitch plus margins; 161 high reaches
        ' just below the Cancel button, whose bottom is at 156.
        Size = New Size(133, 161)

        ShowInTaskbar = False
        ControlBox = False
        MaximizeBox = False
        MinimizeBox = False
        ShowIcon = False

        FormBorderStyle = FormBorderStyle.None

        ' Transparent is treated as "keep the form's own background" and is not applied to the
        ' form.
        If pBackColor <> Color.Transparent Then BackColor = pBackColor

        ' Set values
        StartPosition = FormStartPosition.Manual
        CenterToScreen()
        ' StartPosition is Manual, so this explicit Location decides where the popup finally
        ' appears.
        Me.Location = New System.Drawing.Point(x, y)
        _DefaultColor = pDefaultColor
        _SelectedColor = pSelectedColor
        ' Must run after BackColor is settled and before BuildPalette, because panel frames are
        ' erased using this color.
        _NormalBackColor = BackColor

        ' Build the palette
        BuildPalette()

        ' Initialize the default button
        cmdDefault.Text = "Default"
        cmdDefault.pIsTransparent = True
        cmdDefault.Font = New Font("Tahoma", 8, FontStyle.Regular)
        cmdDefault.Size = New Size(123, 20)
        cmdDefault.Location = New Point(5, 5)
        ' The pressed look is decided once here; later changes to pDefaultColor do not update it.
        If _DefaultColor = _SelectedColor Then cmdDefault.pButtonState = ctlOfficeButton.ButtonState.Pressed
        AddHandler cmdDefault.Click, AddressOf cmdDefault_Click
        ' The extra Paint handler draws a small swatch of the default color on the button face.
        AddHandler cmdDefault.Paint, AddressOf cmdDefault_Paint
        Controls.Add(cmdDefault)

        ' Initialize the more colors button
        cmdMoreColors.Text = "More colors ..."
        cmdMoreColors.pIsTransparent = True
        cmdMoreColors.Font = New Font("Tahoma", 8, FontStyle.Regular)
        cmdMoreColors.Size = New Size(123, 20)
        cmdMoreColors.Location = New Point(5, 110)
        AddHandler cmdMoreColors.Click, AddressOf cmdMoreColors_Click
        Controls.Add(cmdMoreColors)

        ' Initialize the cancel button
        cmdCancel.Text = "Cancel"
        cmdCancel.pIsTransparent = True
        cmdCancel.Font = New Font("Tahoma", 8, FontStyle.Regular)
        cmdCancel.Size = New Size(123, 20)
        ' Places Cancel 6 pixels below More colors: 110 + 20 + 6 = 136.
        cmdCancel.Location = New Point(5, cmdMoreColors.Top + cmdMoreColors.Height + 6)
        AddHandler cmdCancel.Click, AddressOf cmdCancel_Click
        cmdCancel.DialogResult = Windows.Forms.DialogResult.Cancel
        Controls.Add(cmdCancel)
        ' Makes Escape trigger cmdCancel, which runs the same cancel path as a click.
        CancelButton = cmdCancel
    End Sub

    Public ReadOnly Property pSelectedColor() As Color
        Get
            Return _SelectedColor
        End Get
    End Property

    Public Property pParentButton() As ctlColorButton
        Get
            Return _ParentButton
        End Get
        Set(ByVal Value As ctlColorButton)
            _ParentButton = Value
        End Set
    End Property

    ''' <summary>
    ''' The value is read when Default is clicked and when its swatch is painted, so a change here
    ''' affects both.
    ''' </summary>
    Public Property pDefaultColor() As Color
        Get
            Return _DefaultColor
        End Get
        Set(ByVal Value As Color)
            _DefaultColor = Value
        End Set
    End Property


    ''' <summary>
    ''' Opens the full system color dialog modally. Only an OK result replaces the selection and
    ''' raises PopupWindowClosed; the popup closes in every case.
    ''' </summary>
    Sub cmdMoreColors_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim cmnDialog As New System.Windows.Forms.ColorDialog

        ' Set before ShowDialog because showing the modal dialog deactivates this form at once.
        _ShowingMoreColors = True
        cmnDialog.FullOpen = True

        Dim res As DialogResult = cmnDialog.ShowDialog

        _ShowingMoreColors = False

        If res = Windows.Forms.DialogResult.OK Then
            _SelectedColor = cmnDialog.Color

            Me.DialogResult = Windows.Forms.DialogResult.OK
            RaiseEvent PopupWindowClosed()
        End If

        cmnDialog.Dispose()

        Me.Close()
    End Sub

    Sub cmdDefault_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        ' Applies the default color as an OK result, even if it equals the current selection.
        _SelectedColor = _DefaultColor
        Me.DialogResult = Windows.Forms.DialogResult.OK
        RaiseEvent PopupWindowClosed()
        Me.Close()
    End Sub

    Sub cmdDefault_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs)
        Dim mgraphics As Graphics = e.Graphics
        ' The 10x10 swatch sits 5 pixels in from the button's top-left corner.
        Dim mRect As New Rectangle(5, 5, 10, 10)
        mgraphics.DrawRectangle(Pens.Silver, mRect)
        Using mBrush As New SolidBrush(_DefaultColor)
            mgraphics.FillRectangle(mBrush, mRect)
        End Using
    End Sub

    ''' <summary>
    ''' Leaves _SelectedColor unchanged, so the caller sees the color the popup was opened with.
    ''' </summary>
    Sub cmdCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs)
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        RaiseEvent PopupWindowClosed()
        Me.Close()
    End Sub

    ''' <summary>
    ''' Clicking anywhere outside the popup ends up here and is treated as Cancel.
    ''' </summary>
    Private Sub frmColorDialog_Deactivate( _
        ByVal sender As Object, _
        ByVal e As System.EventArgs) Handles MyBase.Deactivate

        ' Skipped while the system color dialog holds focus; otherwise opening it would close the
        ' popup.
        If _ShowingMoreColors Then Exit Sub
        ' A choice already made and reported is left as it is.
        If Me.DialogResult <> Windows.Forms.DialogResult.None Then Exit Sub

        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        RaiseEvent PopupWindowClosed()
        Me.Close()
    End Sub

    Private Sub frmColorDialog_Paint( _
            ByVal sender As Object, _
            ByVal e As System.Windows.Forms.PaintEventArgs) _
            Handles MyBase.Paint

        Dim mGraphics As Graphics = e.Graphics

        ' Grab the parent button's width so that we can know where to draw
        ' this window's border so that it looks like one connected piece.
        Dim rect As Rectangle
        rect = ClientRectangle
        Dim mRect As New Rectangle( _
            rect.Top, rect.Top, rect.Width - 1, rect.Height - 1)
        ' The top border starts at nWidth - 1 from the left, leaving a gap under the parent button
        ' so the two look like one connected outline. This line fails if _ParentButton is still
        ' unset at paint time.
        Dim nWidth As Integer = _ParentButton.Width

        Dim mPen As New Pen(_BorderPressed)

        ' Draw the border
        mGraphics.DrawLine(mPen, mRect.Left, mRect.Top, mRect.Left, mRect.Bottom)
        mGraphics.DrawLine(mPen, mRect.Left, mRect.Bottom, mRect.Right, mRect.Bottom)
        mGraphics.DrawLine(mPen, mRect.Right, mRect.Top, mRect.Right, mRect.Bottom)
        mGraphics.DrawLine(mPen, mRect.Left + nWidth - 1, mRect.Top, mRect.Right, mRect.Top)
        mPen.Dispose()
    End Sub

    ''' <summary>
    ''' Mouse down only shows the pressed look; the color is taken in OnMouseUpPanel.
    ''' </summary>
    Sub OnMouseDownPanel(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        Dim mPanel As ctlColorPanel
        mPanel = CType(sender, ctlColorPanel)

        ' Set the state and redraw the panel
        mPanel.pButtonState = ctlOfficeButton.ButtonState.Pressed
        DrawPanel(sender)
    End Sub

    Sub OnMouseEnterPanel(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim mPanel As ctlColorPanel
        mPanel = CType(sender, ctlColorPanel)

        ' Set the state and redraw the panel
        mPanel.pButtonState = ctlOfficeButton.ButtonState.Hover
        DrawPanel(sender)
    End Sub

    ''' <summary>
    ''' Restoring the stored previous state undoes the hover. The setter then records Hover as
    ''' previous, which the next enter replaces anyway.
    ''' </summary>
    Sub OnMouseLeavePanel(ByVal sender As System.Object, ByVal e As System.EventArgs)
        Dim mPanel As ctlColorPanel
        mPanel = CType(sender, ctlColorPanel)

        ' Set the state and redraw the panel
        mPanel.pButtonState = mPanel.pPreviousButtonState
        DrawPanel(sender)
    End Sub

    Sub OnMouseUpPanel(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)
        ' Set the selected color and close the window
        Dim mClientPanel As Panel
        mClientPanel = CType(sender, Panel)

        ' The swatch's BackColor was set from _color in BuildPalette, so it is the palette entry
        ' itself.
        _SelectedColor = mClientPanel.BackColor

        Me.DialogResult = Windows.Forms.DialogResult.OK

        RaiseEvent PopupWindowClosed()

        Me.Close()
    End Sub

    ''' <summary>
    ''' When a child panel repaints, its frame is redrawn on the form's surface around it.
    ''' </summary>
    Sub OnPanelPaint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs)
        DrawPanel(sender)
    End Sub

    ''' <summary>
    ''' Draws on the form, not on the panel: the frame lies 3 pixels outside the panel's bounds, in
    ''' the form area the child control does not cover. Hover uses a blue frame with a light fill,
    ''' Pressed a gray frame with the normal fill, and any other state erases the frame with the
    ''' background color.
    ''' </summary>
    Public Sub DrawPanel(ByVal sender As Object)
        Dim mPanel As ctlColorPanel
        mPanel = CType(sender, ctlColorPanel)
        Dim mGraphics As Graphics
        ' CreateGraphics is needed because calls from mouse handlers have no PaintEventArgs; the
        ' Graphics is disposed at the end.
        mGraphics = CreateGraphics()
        Dim mPen As Pen

        ' Set our graphical objects

        Select Case mPanel.pButtonState
            Case ctlOfficeButton.ButtonState.Hover
                mPen = New Pen(_HoverBorderColor)
            Case ctlOfficeButton.ButtonState.Pressed
                mPen = New Pen(_BorderPressed)
            Case Else
                mPen = New Pen(_NormalBackColor)
        End Select

        Dim mBorderPoint1 As Point
        Dim mBorderPoint2 As Point
        Dim mBorderPoint3 As Point
        Dim mBorderPoint4 As Point

        ' For a 10x10 panel at Left L, the frame runs from L - 3 to L + 12, which matches the
        ' 15x15 rectangle drawn below.
        mBorderPoint1 = New Point(mPanel.Left - 3, mPanel.Top - 3)
        mBorderPoint2 = New Point(mPanel.Right + 2, mPanel.Top - 3)
        mBorderPoint3 = New Point(mPanel.Left - 3, mPanel.Bottom + 2)
        mBorderPoint4 = New Point(mPanel.Right + 2, mPanel.Bottom + 2)

        ' Draw the panel
        mGraphics.DrawLine(mPen, mBorderPoint1, mBorderPoint2)
        mGraphics.DrawLine(mPen, mBorderPoint1, mBorderPoint3)
        mGraphics.DrawLine(mPen, mBorderPoint2, mBorderPoint4)
        mGraphics.DrawLine(mPen, mBorderPoint3, mBorderPoint4)
        mGraphics.DrawRectangle(mPen, New Rectangle(mPanel.Left - 3, mPanel.Top - 3, 15, 15))

        ' The fill is painted on the form under the panel, so only a 2-pixel ring of it around the
        ' swatch stays visible.
        If mPanel.pButtonState = ctlOfficeButton.ButtonState.Hover Then
            Using mBrush As New SolidBrush(_HoverBackColor)
                mGraphics.FillRectangle(mBrush, _
                    New Rectangle(mPanel.Left - 2, mPanel.Top - 2, 14, 14))
            End Using
        Else
            Using mBrush As New SolidBrush(_NormalBackColor)
                mGraphics.FillRectangle(mBrush, _
                    New Rectangle(mPanel.Left - 2, mPanel.Top - 2, 14, 14))
            End Using
        End If
        mPen.Dispose()
        mGraphics.Dispose()
    End Sub

    ''' <summary>
    ''' Must run once, before the form is shown. Each call creates and adds a new set of panels and
    ''' rewires their handlers.
    ''' </summary>
    Public Sub BuildPalette()

        ' Initializes and draws the palette

        Dim i As Integer
        Dim nPanelWidth As Byte = 10
        Dim nPanelHeight As Byte = 10
        Dim nPanelPadding As Byte = 6
        Dim nLeftIndent As Byte = 5
        ' Swatches start 5 pixels from the left and 30 from the top, leaving room for the Default
        ' button above them.
        Dim x As Integer = nLeftIndent
        Dim y As Integer = 30

        Dim mTooltips As New ToolTip

        ' Produces 5 rows of 8: x runs 5, 21, ..., 117 at a 16-pixel pitch, and y takes 30, 46,
        ' 62, 78, 94. The last row ends at 104, just above More colors at 110.
        For i = 0 To nPanelCount - 1

            ' Create the panel and set the dimentions
            colorPanels(i) = New ctlColorPanel
            colorPanels(i).Height = nPanelHeight
            colorPanels(i).Width = nPanelWidth

            ' Position each panel
            colorPanels(i).Location = New System.Drawing.Point(x, y)

            ' Set tooltips
            mTooltips.SetToolTip(colorPanels(i), _colorName(i))

            ' Add it to the panel's collection
            Me.Controls.Add(colorPanels(i))

            ' Adjust the palette positioning coordinates so that the
            ' next panel gets placed in the correct spot.
            If x < 7 * (nPanelWidth + nPanelPadding) Then
                ' The test uses the x just placed: 101 < 112 advances to 117, while 117 is not
                ' below 112, so the next panel wraps to x = 5 one row down.
                x = x + (nPanelWidth + nPanelPadding)
            Else
                x = nLeftIndent
                y = y + (nPanelHeight + nPanelPadding)
            End If

            ' Set the panels color
            colorPanels(i).BackColor = _color(i)

            ' A swatch starts pressed only when the incoming color matches a palette entry
            ' exactly; colors from More colors leave every swatch in the normal state.
            If _SelectedColor = _color(i) Then
                colorPanels(i).pButtonState = ctlOfficeButton.ButtonState.Pressed
            End If

            AddHandler colorPanels(i).MouseEnter, AddressOf OnMouseEnterPanel
            AddHandler colorPanels(i).MouseLeave, AddressOf OnMouseLeavePanel
            AddHandler colorPanels(i).MouseDown, AddressOf OnMouseDownPanel
            AddHandler colorPanels(i).MouseUp, AddressOf OnMouseUpPanel
            AddHandler colorPanels(i).Paint, AddressOf OnPanelPaint
        Next
    End Sub
End Class
End Namespace
