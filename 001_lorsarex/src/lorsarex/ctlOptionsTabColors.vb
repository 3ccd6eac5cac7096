' A user-control options page that previews appearance settings on sample controls. The
' constructor fills three combo boxes with text/value items for the menu render style, the toolbar
' render style and the toolbar icon style. Their selection handlers restyle a sample menu strip,
' restyle a sample tool strip, or reload that strip's button images. Three color buttons feed the
' inactive caption gradient and text colors of a sample pane caption, and a defaults button
' restores them. The panel's border is painted by hand in place of the built-in one.
Namespace lorsarex
Public Class ctlOptionsTabColors
    Inherits ctlOptionsTabBase

    Public Sub New()
        InitializeComponent()
        ' Must follow InitializeComponent, because the combo boxes it binds are created there.
        InitControlOptions()
    End Sub

    Private Sub ctlOptionsTabColors_Load(sender As Object, e As System.EventArgs) Handles MyBase.Load
        ' The built-in borders are removed here; Panel1_Paint draws a thin border for the panel
        ' instead.
        Me.BorderStyle = BorderStyle.None
        Me.Panel1.BorderStyle = BorderStyle.None
    End Sub

    ''' <summary>
    ''' The dialog opens on the picture box's current back color, so a cancelled dialog leaves the
    ''' color unchanged; only OK writes it back.
    ''' </summary>
    Private Sub GetColor(ByVal pPic As PictureBox)
        Dim lDialog As New ColorDialog
        lDialog.AllowFullOpen = True
        lDialog.Color = pPic.BackColor
        If lDialog.ShowDialog() = Windows.Forms.DialogResult.OK Then
            pPic.BackColor = lDialog.Color
        End If
        lDialog.Dispose()
    End Sub

    Private Sub InitControlOptions()
        ' The menu and toolbar combos each get their own list. Two combos bound to the same list
        ' object share one currency manager in the same BindingContext, so choosing in one would
        ' move the other.
        Dim lStyleList As New ArrayList
        lStyleList.Add(New cMenuStyleListItem("System Style", eToolstripStyle.System))
        lStyleList.Add(New cMenuStyleListItem("Office Style", eToolstripStyle.Professional))
        lStyleList.Add(New cMenuStyleListItem("Flat", eToolstripStyle.Flat))

        ' ValueMember and DisplayMember are set before DataSource. Otherwise SelectedValue could
        ' briefly be the whole item object during binding, and the enum casts in the handlers
        ' would fail.
        cboMenuStyle.ValueMember = "pValue"
        cboMenuStyle.DisplayMember = "pText"
        cboMenuStyle.DataSource = lStyleList

        Dim lStyleList2 As New ArrayList
        lStyleList2.Add(New cMenuStyleListItem("System Style", eToolstripStyle.System))
        lStyleList2.Add(New cMenuStyleListItem("Office Style", eToolstripStyle.Professional))
        lStyleList2.Add(New cMenuStyleListItem("Flat", eToolstripStyle.Flat))

        cboToolbarStyle.ValueMember = "pValue"
        cboToolbarStyle.DisplayMember = "pText"
        cboToolbarStyle.DataSource = lStyleList2

        Dim lIconStyleList As New ArrayList
        lIconStyleList.Add(New cMenuStyleListItem("Windows XP Style", eIconStyle.XP))
        lIconStyleList.Add(New cMenuStyleListItem("Windows Vista Style", eIconStyle.Vista))
        lIconStyleList.Add(New cMenuStyleListItem("Windows 7 / 8 Style", eIconStyle.Windows78))
        lIconStyleList.Add(New cMenuStyleListItem("Windows 10 Style", eIconStyle.Windows10))

        cboToolbarIcons.ValueMember = "pValue"
        cboToolbarIcons.DisplayMember = "pText"
        cboToolbarIcons.DataSource = lIconStyleList

    End Sub

    Private Sub cboMenuStyle_SelectedIndexChanged(sender As Object, e As System.EventArgs) Handles cboMenuStyle.SelectedIndexChanged
        ' SelectedValue is the item's Integer pValue, cast back to the enum. A value outside the
        ' three cases changes nothing.
        Select Case CType(cboMenuStyle.SelectedValue, eToolstripStyle)
            Case eToolstripStyle.System
                ' Setting RenderMode replaces any custom renderer set earlier by the Flat case, so
                ' switching back from Flat works.
                Me.MenuStrip1.RenderMode = ToolStripRenderMode.System
            Case eToolstripStyle.Professional
                Me.MenuStrip1.RenderMode = ToolStripRenderMode.Professional
            Case eToolstripStyle.Flat
                ' Flat has no built-in render mode, so a ready-made renderer object is assigned
                ' directly.
                Me.MenuStrip1.Renderer = oGlobal.ToolStrip_RendererFlat
        End Select

    End Sub

    Private Sub cboToolbarStyle_SelectedIndexChanged(sender As Object, e As System.EventArgs) Handles cboToolbarStyle.SelectedIndexChanged
        ' Mirrors the menu handler, but applies the style to the sample tool strip.
        Select Case CType(cboToolbarStyle.SelectedValue, eToolstripStyle)
            Case eToolstripStyle.System
                Me.tsSample.RenderMode = ToolStripRenderMode.System
            Case eToolstripStyle.Professional
                Me.tsSample.RenderMode = ToolStripRenderMode.Professional
            Case eToolstripStyle.Flat
                Me.tsSample.Renderer = oGlobal.ToolStrip_RendererFlat
        End Select
    End Sub

    Private Sub cboToolbarIcons_SelectedIndexChanged(sender As Object, e As System.EventArgs) Handles cboToolbarIcons.SelectedIndexChanged
        Dim lPLatform As eIconStyle = CType(cboToolbarIcons.SelectedValue, eIconStyle)
        SetIcons(lPLatform)
    End Sub

    Private Sub cmdColor1_ColorChanged(pColor As Color) Handles cmdColor1.ColorChanged
        SetPaneCaptionColors()
    End Sub

    Private Sub cmdColor2_ColorChanged(pColor As Color) Handles cmdColor2.ColorChanged
        SetPaneCaptionColors()
    End Sub

    Private Sub cmdColorText_ColorChanged(pColor As System.Drawing.Color) Handles cmdColorText.ColorChanged
        SetPaneCaptionColors()
    End Sub

    ''' <summary>
    ''' The one place the three chosen colors reach the sample caption. It is called by each
    ''' color-change handler and after resetting to defaults.
    ''' </summary>
    Public Sub SetPaneCaptionColors()
        Me.pcSample.InactiveGradientHighColor = Me.cmdColor1.pSelectedColor
        Me.pcSample.InactiveGradientLowColor = Me.cmdColor2.pSelectedColor
        Me.pcSample.InactiveTextColor = Me.cmdColorText.pSelectedColor
    End Sub

    ''' <summary>
    ''' Each image is fetched at the 16-pixel size for the given icon style. The printer image is
    ''' reused for two buttons.
    ''' </summary>
    Public Sub SetIcons(ByVal pPlatform As eIconStyle)
        Dim licon16x16Print As Bitmap = Nothing
        Dim lIcon16x16PrintFolder As Bitmap = Nothing
        Dim lIcon16x16FontsFolder As Bitmap = Nothing
        Dim licon16x16Trash As Bitmap = Nothing
        Dim lIcon16x16Refresh As Bitmap = Nothing


        licon16x16Print = cIcons.GetIcon(cIcons.eIcon.Printer, pPlatform, cIcons.eSize.s16)
        lIcon16x16PrintFolder = cIcons.GetIcon(cIcons.eIcon.PrinterFolder, pPlatform, cIcons.eSize.s16)
        lIcon16x16FontsFolder = cIcons.GetIcon(cIcons.eIcon.FontsFolder, pPlatform, cIcons.eSize.s16)
        licon16x16Trash = cIcons.GetIcon(cIcons.eIcon.Trash, pPlatform, cIcons.eSize.s16)
        lIcon16x16Refresh = cIcons.GetIcon(cIcons.eIcon.Refresh, pPlatform, cIcons.eSize.s16)

        Me.tsbPrintNewX.Image = licon16x16Print
        Me.tsbPrintDD.Image = licon16x16Print
        Me.tsbPrintAllFontsInFolderDD.Image = lIcon16x16PrintFolder
        Me.tsbInstallFonts.Image = lIcon16x16FontsFolder
        Me.tsbUninstallFonts.Image = licon16x16Trash
        Me.tsbRefresh.Image = lIcon16x16Refresh

    End Sub

    Private Sub cmdDefaultColors_Click(sender As System.Object, e As System.EventArgs) Handles cmdDefaultColors.Click
        ' After resetting the three buttons to their defaults, the sample is refreshed directly
        ' rather than through their ColorChanged events.
        Me.cmdColor1.pSelectedColor = Me.cmdColor1.pDefaultColor
        Me.cmdColor2.pSelectedColor = Me.cmdColor2.pDefaultColor
        Me.cmdColorText.pSelectedColor = Me.cmdColorText.pDefaultColor
        SetPaneCaptionColors()
    End Sub

    Private Sub Panel1_Paint(sender As Object, e As System.Windows.Forms.PaintEventArgs) Handles Panel1.Paint
        Dim lWidth As Integer = 1
        Dim lColor As Color = SystemColors.ButtonShadow

        ' Draws a solid, one-pixel ButtonShadow line on all four sides of the panel's client
        ' rectangle.
        ControlPaint.DrawBorder(e.Graphics, Me.Panel1.ClientRectangle, lColor, lWidth, ButtonBorderStyle.Solid, lColor, lWidth, ButtonBorderStyle.Solid, lColor, lWidth, ButtonBorderStyle.Solid, lColor, lWidth, ButtonBorderStyle.Solid)
    End Sub

    ''' <summary>
    ''' A display text and value pair for combo binding. The combos find pText and pValue by their
    ''' names as strings, so renaming either property breaks the binding without a compile error.
    ''' </summary>
    Public Class cMenuStyleListItem
        ''' <summary>
        ''' The enum arguments passed in are widened to Integer, so pValue holds the enum's
        ''' underlying number.
        ''' </summary>
        Sub New(ByVal pText As String, ByVal pValue As Integer)
            Me._Text = pText
            Me._Value = pValue
        End Sub

        Public Property pText() As String
            Get
                Return _Text
            End Get
            Set(ByVal value As String)
                _Text = value
            End Set
        End Property

        Public Property pValue() As Integer
            Get
                Return _Value
            End Get
            Set(ByVal value As Integer)
                _Value = value
            End Set
        End Property

        Private _Text As String
        Private _Value As Integer
    End Class

End Class
End Namespace
