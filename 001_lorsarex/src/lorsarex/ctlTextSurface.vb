' Provides a Windows Forms control that previews a sample string in a chosen font, with a point
' size, foreground and background colours and a letter-case mode. Property setters and
' SetPointSizeAndText store state in fields, and most of them call Refresh so that the Paint
' handler redraws from that state. Painting waits until an ENUMLOGFONT with a full name has been
' assigned through pApiFont. pUseWin32 then chooses between two paths: native GDI drawing in
' DrawTextOnControl, which wraps the text and resizes the control to fit it, or GDI+ DrawString,
' which centres the text using the Font built by pGdiFont. A small copy of the sample text can be
' overlaid at the top right, and a click raises TextPanelClick with the control itself.
Imports System.Runtime.InteropServices

Namespace lorsarex
Public Class ctlTextSurface
    'Các struct của API dùng trong module này
    <StructLayout(LayoutKind.Sequential)> Public Structure RECT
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
        ''' Height and Width count both edge coordinates, so Left 0 and Right 9 give a Width of 10.
        ''' That is one more than the width of the Rectangle returned by ToRectangle, which is Right
        ''' minus Left.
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
        Public Function ToRectangle() As Rectangle
            Return Rectangle.FromLTRB(Left, Top, Right, Bottom)
        End Function
        Public Shared Function ToRectangle(ByVal sourceRect As RECT) As Rectangle
            Return Rectangle.FromLTRB(sourceRect.Left, sourceRect.Top, sourceRect.Right, sourceRect.Bottom)
        End Function
        ''' <summary>
        ''' Rectangle.Right and Bottom are X+Width and Y+Height, so a round trip through ToRectangle
        ''' keeps the size: Rectangle(5,5,10,10) becomes RECT 5,5,15,15 and converts back to a 10 by
        ''' 10 rectangle.
        ''' </summary>
        Public Shared Function FromRectangle(ByVal r As Rectangle) As RECT
            Return New RECT(r.Left, r.Top, r.Right, r.Bottom)
        End Function
    End Structure
    'Các hằng số của API dùng với module này
    Private Const DT_CALCRECT As Integer = &H400
    Private Const DT_WORDBREAK As Integer = &H10
    Private Const DT_NOCLIP As Integer = &H100
    Private Const LF_FACESIZE As Byte = 32
    Private Const LF_FULLFACESIZE As Byte = 64
    Private Const TA_BASELINE As Integer = 24
    Private Const TA_TOP As Integer = 0
    Private Const TA_CENTER As Integer = 6
    Private Const TA_LEFT As Integer = 0
    Private Const TA_RIGHT As Integer = 2
    Private Const TA_BOTTOM As Integer = 8
    ''' <summary>
    ''' Passed to SetBkMode in DrawTextOnControl so that the glyphs are drawn without filling their
    ''' cells, leaving the control's BackColor visible behind them.
    ''' </summary>
    Public Const TEXT_TRANSPARENT As Integer = 1
    Public Const TEXT_OPAQUE As Integer = 2
    Private Const ETO_GRAYED As Integer = &H1
    Private Const ETO_OPAQUE As Integer = &H2
    Private Const ETO_CLIPPED As Integer = &H4
    ''' <summary>
    ''' Point size used by both paths: the GDI+ font is rebuilt from it in pFontSize and pGdiFont,
    ''' and DrawTextOnControl converts it to device pixels.
    ''' </summary>
    Private _FontSize As Integer = 99
    Dim _SampleText As String = "Lorem ipsum dolor sit amet, consectetur adipisicing elit, sed do eiusmod tempor incididunt ut labore et dolore magna aliqua."
    Dim _ForeColor As Color = SystemColors.WindowText
    Dim _BackColor As Color = SystemColors.Window
    Dim msFontName As String = SystemFonts.DialogFont.Name
    Dim mbDrawDropShadow As Boolean = True
    Dim mbDrawAnsiCode As Boolean
    Dim moFont As Font
    Dim moEnumLogFont As ENUMLOGFONT
    ''' <summary>
    ''' Selects the drawing path in the Paint handler; its setter does not refresh, so a change
    ''' shows only on the next paint.
    ''' </summary>
    Dim mbUseWin32 As Boolean = True
    Dim mnBorderStyle As BorderStyle = BorderStyle.Fixed3D
    Dim mnMargin As Integer = 0
    Dim _LetterCase As eLetterCase = eLetterCase.Mixed
    Public Event TextPanelClick(ByVal pTextPanel As ctlTextSurface)

    Private Declare Function SetTextAlign Lib "gdi32" (ByVal hdc As IntPtr, ByVal wFlags As Integer) As Integer
    Private Declare Function SetTextColor Lib "gdi32" (ByVal hdc As IntPtr, ByVal crColor As Integer) As Integer
    Private Declare Function SetBkColor Lib "gdi32" (ByVal hDC As IntPtr, ByVal crColor As Integer) As Integer
    Private Declare Function SetBkMode Lib "gdi32" (ByVal hDC As IntPtr, ByVal nBkMode As Integer) As Integer
    ''' <summary>
    ''' The ANSI entry point returns the GDI font handle as an Integer, and that handle must later
    ''' be deselected and passed to DeleteObject.
    ''' </summary>
    Private Declare Function CreateFontIndirect Lib "gdi32" Alias "CreateFontIndirectA" (ByRef pLogfont As ENUMLOGFONT) As Integer
    Private Declare Function GetClientRect Lib "user32" (ByVal hWnd As IntPtr, ByVal lpRect As RECT) As Integer
    Private Declare Function SelectObject Lib "gdi32" (ByVal hdc As IntPtr, ByVal hObject As Integer) As Integer
    Private Declare Function DeleteObject Lib "gdi32" (ByVal hObject As Integer) As Integer
    Private Declare Unicode Function TextOut Lib "gdi32" Alias "TextOutW" (ByVal hdc As IntPtr, ByVal x As Integer, ByVal y As Integer, ByVal lpString As String, ByVal nCount As Integer) As Integer
    Private Declare Function GetWindowDC Lib "user32" (ByVal hWnd As IntPtr) As IntPtr
    Private Declare Function ExtTextOut Lib "gdi32" Alias "ExtTextOutW" (ByVal hdc As IntPtr, ByVal x As Integer, ByVal y As Integer, ByVal wOptions As Integer, ByRef lpRect As RECT, ByVal lpString As String, ByVal nCount As Integer, ByRef lpDx As Integer) As Integer
    ''' <summary>
    ''' With DT_CALCRECT the call only measures, adjusting rc and returning the text height in
    ''' pixels; without it the call draws into rc.
    ''' </summary>
    Private Declare Unicode Function DrawText Lib "user32" Alias "DrawTextW" (ByVal hdc As IntPtr, ByVal lpString As String, ByVal nCount As Integer, ByRef rc As RECT, ByVal uFormat As Integer) As Integer

    ''' <summary>
    ''' Applies the stored background colour once the control loads, because setters may have run
    ''' before it existed on screen.
    ''' </summary>
    Private Sub ctlTextSurface_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Me.BackColor = _BackColor
    End Sub

    ''' <summary>
    ''' Passes Me so that one handler shared by several panels can tell which panel was clicked.
    ''' </summary>
    Private Sub ctlTextSurface_Click(sender As Object, e As EventArgs) Handles MyBase.Click
        RaiseEvent TextPanelClick(Me)
    End Sub

    Private Sub ctlTextSurface_Paint(sender As Object, e As PaintEventArgs) Handles MyBase.Paint
        Dim gr As Graphics = e.Graphics
        Dim rect As New Rectangle(0, 0, Me.Width, Me.Height)
        ' While elfFullName is Nothing, nothing is painted, not even the code overlay.
        If Not IsNothing(moEnumLogFont.elfFullName) Then
            If mbUseWin32 Then
                Call DrawTextOnControl(e.Graphics, e.ClipRectangle)
            Else
                If moFont IsNot Nothing Then
                    Dim lnWidth As Integer
                    Dim lnHeight As Integer
                    Dim lnLeft As Integer
                    Dim lnTop As Integer

                    Dim lcText As String
                    lcText = _SampleText
                    Select Case _LetterCase
                        Case eLetterCase.Upper
                            lcText = _SampleText.ToUpper
                        Case eLetterCase.Lower
                            lcText = _SampleText.ToLower
                    End Select
                    ' Worked example: a control 200 wide and 50 high with text measuring 120 by
                    ' 19.5 gives a left of 100-60=40 and a top of 25-9.75=15.25, which becomes 15
                    ' when stored in an Integer.
                    lnWidth = gr.MeasureString(lcText, moFont).Width
                    lnHeight = gr.MeasureString(lcText, moFont).Height
                    lnLeft = (Me.Size.Width / 2) - (lnWidth / 2)
                    lnTop = (Me.Size.Height / 2) - (lnHeight / 2)
                    Using loTextBrush As New SolidBrush(_ForeColor)
                        e.Graphics.DrawString(lcText, moFont, loTextBrush, lnLeft, lnTop)
                    End Using
                End If
            End If
            ' The overlay is drawn after either path has finished, so it lies on top of the sample
            ' text. It always shows _SampleText as stored, without applying the letter case.
            If Me.mbDrawAnsiCode Then
                Dim loFont As Font = New Font(SystemFonts.DialogFont.Name, 10)
                Dim loBrush As SolidBrush
                ' Compares by ARGB value so that a panel whose background equals the system
                ' highlight colour gets readable HighlightText instead of silver.
                If _BackColor.ToArgb = SystemColors.Highlight.ToArgb Then
                    loBrush = New SolidBrush(SystemColors.HighlightText)
                Else
                    loBrush = New SolidBrush(Color.Silver)
                End If
                ' Right-aligns the overlay with a 6-pixel gap; for example, a 300-wide control and
                ' text measuring 94 give a left of 200.
                Dim lnLeft As Integer = Me.Size.Width - (gr.MeasureString(_SampleText, loFont).Width + 6)
                Dim lnTop As Integer = 1
                e.Graphics.DrawString(_SampleText, loFont, loBrush, lnLeft, lnTop)
                loFont.Dispose()
                loFont = Nothing
                loBrush.Dispose()
                loBrush = Nothing
            End If
        End If
        If IsNothing(rect) Then
            rect = Nothing
        End If
    End Sub

    Public Property pLetterCase As eLetterCase
        Get
            Return _LetterCase
        End Get
        Set(value As eLetterCase)
            _LetterCase = value
            ' Refresh repaints synchronously, so the new case shows before the setter returns.
            Refresh()
        End Set
    End Property

    Public Property pMargin As Integer
        Get
            Return mnMargin
        End Get
        Set(value As Integer)
            ' No repaint is requested here; the margin is read only by DrawTextOnControl on the
            ' next native paint.
            mnMargin = value
        End Set
    End Property

    Public Property pBackColor As Color
        Get
            Return _BackColor
        End Get
        Set(value As Color)
            _BackColor = value
            ' Copied to the control's own BackColor so that the base class fills the background,
            ' since neither drawing path fills it.
            Me.BackColor = _BackColor
            Refresh()
        End Set
    End Property

    Public Property pForeColor As Color
        Get
            Return _ForeColor
        End Get
        Set(value As Color)
            _ForeColor = value
            Refresh()
        End Set
    End Property

    Public Property pDrawDropShadow As Boolean
        Get
            Return mbDrawDropShadow
        End Get
        Set(value As Boolean)
            mbDrawDropShadow = value
            Refresh()
        End Set
    End Property
    Public Property pUseWin32 As Boolean
        Get
            Return mbUseWin32
        End Get
        Set(value As Boolean)
            mbUseWin32 = value
        End Set
    End Property
    Public Property pFontSize As Integer
        Get
            Return _FontSize
        End Get
        Set(value As Integer)
            ' The size is stored even when no GDI+ font exists yet, and pGdiFont picks it up later
            ' when it builds one.
            _FontSize = value
            If moFont Is Nothing Then
                Exit Property
            End If
            ' The old font is disposed only after the new one is built, because the new font takes
            ' its family and style from it.
            Dim loOldFont As Font = moFont
            moFont = New Font(moFont.FontFamily, _FontSize, moFont.Style, GraphicsUnit.Point)
            loOldFont.Dispose()
            Refresh()
        End Set
    End Property
    Public Property pSampleText As String
        Get
            Return _SampleText
        End Get
        Set(value As String)
            _SampleText = value
            Refresh()
        End Set
    End Property
    Public Property pFontName As String
        Get
            Return msFontName
        End Get
        Set(value As String)
            msFontName = value
        End Set
    End Property
    Public Property pGdiFont As Font
        Get
            Return moFont
        End Get
        Set(value As Font)
            ' A Nothing value is ignored. The caller's font is not kept: only its family and style
            ' are used, combined with _FontSize, and no repaint is triggered.
            If value Is Nothing Then
                Exit Property
            End If
            Dim loOldFont As Font = moFont
            moFont = New Font(value.FontFamily, _FontSize, value.Style, GraphicsUnit.Point)
            If loOldFont IsNot Nothing Then
                loOldFont.Dispose()
            End If
        End Set
    End Property
    Public Property pApiFont As ENUMLOGFONT
        Get
            Return moEnumLogFont
        End Get
        Set(value As ENUMLOGFONT)
            ' The height and width inside the assigned structure do not matter, because
            ' DrawTextOnControl overwrites lfHeight and lfWidth on every paint.
            moEnumLogFont = value
        End Set
    End Property
    Public Property pDrawAnsiCode As Boolean
        Get
            Return mbDrawAnsiCode
        End Get
        Set(value As Boolean)
            mbDrawAnsiCode = value
            Call mRefreshFontDisplay()
        End Set
    End Property
    Public Property pBorderStyle As BorderStyle
        Get
            Return mnBorderStyle
        End Get
        Set(value As BorderStyle)
            mnBorderStyle = value
        End Set
    End Property

    'Cập nhật ký tự hiển thị trên panel
    Public Sub SetPointSizeAndText(ByVal pPointSize As Integer, ByVal pText As String, ByVal pLetterCase As eLetterCase, ByVal pForeColor As Color, ByVal pBackColor As Color)
        ' Fields are written directly, so one Refresh runs instead of one per setter. The GDI+
        ' font is not rebuilt here, so the managed path keeps its previous size until pGdiFont is
        ' set again.
        _FontSize = pPointSize
        _SampleText = pText
        _LetterCase = pLetterCase
        _ForeColor = pForeColor
        _BackColor = pBackColor
        Me.BackColor = _BackColor
        Refresh()
    End Sub
    Public Sub mRefreshFontDisplay()
        Refresh()
    End Sub
    ''' <summary>
    ''' Draws a border inside rect: FixedSingle gives a one-pixel black outline, and Fixed3D gives a
    ''' two-pixel bevel whose colour order depends on sunken.
    ''' </summary>
    Private Sub DrawBorder(ByVal gr As Graphics, ByVal rect As Rectangle, _
    ByVal border_style As BorderStyle, Optional ByVal sunken As Boolean = True)

        Select Case border_style
            Case BorderStyle.FixedSingle
                ' DrawRectangle covers Width+1 by Height+1 pixels, so shrinking by one keeps the
                ' right and bottom lines inside rect.
                rect.Width -= 1
                rect.Height -= 1
                gr.DrawRectangle(Pens.Black, rect)

            Case BorderStyle.Fixed3D
                Dim loPen As Pen
                Dim colors() As Color

                ' Sunken puts the dark colours on the top and left and the light ones on the
                ' bottom and right; raised swaps them.
                If sunken Then
                    ' Pen colors.
                    colors = New Color() _
                    {SystemColors.ControlDark, _
                     SystemColors.ControlDarkDark, _
                     SystemColors.ControlLightLight, _
                     SystemColors.ControlLight}
                Else
                    ' Pen colors.
                    colors = New Color() _
                    {SystemColors.ControlLightLight, _
                     SystemColors.ControlLight, _
                     SystemColors.ControlDark, _
                     SystemColors.ControlDarkDark}
                End If

                ' Draw the outline.
                ' Draw the top and left upper.
                loPen = New Pen(colors(0))
                ' For rect 0,0,100,30 the outer lines run along x=0 and y=0 here, and along y=29
                ' and x=99 below, while the inner ring sits one pixel further in, at 1, 28 and 98.
                gr.DrawLine(loPen, rect.X, rect.Y + rect.Height - 1, rect.X, rect.Y)
                gr.DrawLine(loPen, rect.X, rect.Y, rect.X + rect.Width - 1, rect.Y)
                loPen.Dispose()

                ' Draw the top and left inner.
                loPen = New Pen(colors(1))
                gr.DrawLine(loPen, rect.X + 1, rect.Y + rect.Height - 2, rect.X + 1, rect.Y + 1)
                gr.DrawLine(loPen, rect.X + 1, rect.Y + 1, rect.X + rect.Width - 2, rect.Y + 1)
                loPen.Dispose()

                ' Draw the bottom and right outer.
                loPen = New Pen(colors(2))
                gr.DrawLine(loPen, rect.X, rect.Y + rect.Height - 1, rect.X + rect.Width - 1, rect.Y + rect.Height - 1)
                gr.DrawLine(loPen, rect.X + rect.Width - 1, rect.Y + rect.Height - 1, rect.X + rect.Width - 1, rect.Y)
                loPen.Dispose()

                ' Draw the bottom and right inner.
                loPen = New Pen(colors(3))
                gr.DrawLine(loPen, rect.X + 1, rect.Y + rect.Height - 2, rect.X + rect.Width - 2, rect.Y + rect.Height - 2)
                gr.DrawLine(loPen, rect.X + rect.Width - 2, rect.Y + rect.Height - 2, rect.X + rect.Width - 2, rect.Y + 1)
                loPen.Dispose()
        End Select
    End Sub
    'Vẽ text lên panel
    Private Sub DrawTextOnControl(ByVal pG As Graphics, ByVal pRect As Rectangle)
        ' Builds a GDI font from the stored ENUMLOGFONT, selects it into the paint's device
        ' context, and measures then draws the text with word wrapping. It then restores the
        ' context and deletes the font.
        Dim lnFontHandle, lnOldHandle As Integer
        Dim tRect As New RECT
        Dim lcString As String = _SampleText
        Dim lnBk As Integer
        Dim lnLength As Integer = _SampleText.Length
        Dim lnDPI As Integer = pG.DpiY
        ' Between GetHdc and ReleaseHdc the Graphics object must not be used for drawing; only
        ' native calls on hDC are made until the end of the method.
        Dim hDC As IntPtr = pG.GetHdc()
        Dim lnRowHeight As Int32
        Dim lcTempString As String = ""
        ' Converts points to device pixels. At 96 DPI a 12 pt size gives 16, and the default 99
        ' gives 132. It is stored negative, so GDI matches the character height to the point size.
        moEnumLogFont.elfLogFont.lfHeight = -(_FontSize * lnDPI / 72)
        ' A width of zero lets GDI choose the character width that matches the requested height.
        moEnumLogFont.elfLogFont.lfWidth = 0
        ' For this one face reported with the symbol character set, the default character set is
        ' requested instead.
        If moEnumLogFont.elfFullName = "Witched" And moEnumLogFont.elfLogFont.lfCharSet = eCharacterSet.SYMBOL_CHARSET Then moEnumLogFont.elfLogFont.lfCharSet = eCharacterSet.DEFAULT_CHARSET
        lnBk = SetTextAlign(hDC, TA_LEFT)
        lnBk = SetBkMode(hDC, TEXT_TRANSPARENT)
        lnFontHandle = CreateFontIndirect(moEnumLogFont)
        ' The previously selected font is kept so that it can be selected back before the new font
        ' is deleted, since a font still selected into a context should not be deleted.
        lnOldHandle = SelectObject(hDC, lnFontHandle)
        ' The text box is inset by the margin on both sides; for a width of 300 and a margin of 5
        ' it runs from 7 to 286.
        tRect.Left = 2 + mnMargin
        tRect.Top = 0
        tRect.Right = Me.Width - (4 + mnMargin * 2)
        ' Me.Bottom is the control's lower edge in parent coordinates; the measuring call below
        ' replaces Bottom with the measured extent.
        tRect.Bottom = Me.Bottom
        ' RGB packs the colour with red in the low byte, which is the order GDI expects; the alpha
        ' channel is dropped.
        lnBk = SetTextColor(hDC, RGB(_ForeColor.R, _ForeColor.G, _ForeColor.B))
        Select Case _LetterCase
            Case eLetterCase.Mixed
                lcTempString = _SampleText
            Case eLetterCase.Upper
                lcTempString = _SampleText.ToUpper
            Case eLetterCase.Lower
                lcTempString = _SampleText.ToLower
        End Select
        'Đo chiều cao dòng text
        Try
            ' The measuring call extends tRect downwards to fit the wrapped lines, so the drawing
            ' call that follows wraps within the same box. For example, three lines of 22 pixels
            ' return 66.
            lnRowHeight = DrawText(hDC, lcTempString, lnLength, tRect, DT_CALCRECT Or DT_WORDBREAK Or DT_NOCLIP)
            lnBk = DrawText(hDC, lcTempString, lnLength, tRect, DT_WORDBREAK Or DT_NOCLIP)
        Catch ex As Exception

        End Try
        ' The control resizes itself to the measured text height on every native paint. If the
        ' first call throws, the height becomes 0. Mono drops the double buffer of a paint that
        ' resizes the control, so a changed height asks for one more paint.
        If Me.Height <> lnRowHeight Then Invalidate()
        Me.Height = lnRowHeight
        lnBk = SelectObject(hDC, lnOldHandle)
        lnBk = DeleteObject(lnFontHandle)
        lnFontHandle = Nothing
        ' The context is released before Paint continues, because the code overlay is drawn
        ' afterwards through the same Graphics object.
        pG.ReleaseHdc(hDC)
    End Sub
End Class
End Namespace
