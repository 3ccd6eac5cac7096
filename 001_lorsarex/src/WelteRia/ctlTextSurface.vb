' Renders a sample string in a chosen font and point size. The drawing is done either through
' Win32 GDI, using DrawText with a font built from an ENUMLOGFONT, or through GDI+ DrawString with
' a Font object, chosen by pUseWin32. Nothing is drawn until pApiFont supplies a structure whose
' elfFullName is set, and this holds even on the GDI+ path. Most setters store their value and
' call Refresh, but pGdiFont, pApiFont, pFontName, pUseWin32, pMargin and pBorderStyle only store
' it. On every paint the Win32 path also resets the control's height to the height of the wrapped
' text.
Namespace WelteRia
''' <summary>
''' ctlTextSurface 
''' - Displays a string of text in the specified font and point size
''' </summary>
Public Class ctlTextSurface

    Private Declare Function SetTextAlign Lib "gdi32" (ByVal hdc As IntPtr, _
                            ByVal wFlags As Integer) As Integer

    Private Declare Function SetTextColor Lib "gdi32" (ByVal hdc As IntPtr, ByVal crColor As Integer) As Integer
    Private Declare Function SetBkColor Lib "gdi32" (ByVal hDC As IntPtr, ByVal crColor As Integer) As Integer
    Private Declare Function SetBkMode Lib "gdi32" (ByVal hDC As IntPtr, ByVal nBkMode As Integer) As Integer
    ''' <summary>
    ''' The structure is passed ByRef, and the returned font handle must be deselected and given to
    ''' DeleteObject once drawing is done.
    ''' </summary>
    Private Declare Function CreateFontIndirect Lib "gdi32" _
                            Alias "CreateFontIndirectA" (ByRef pLogfont As ENUMLOGFONT) As Integer

    Private Declare Function GetClientRect Lib "user32" (ByVal hWnd As IntPtr, ByVal lpRect As RECT) As Integer
    Private Declare Function SelectObject Lib "gdi32" _
                        (ByVal hdc As IntPtr, ByVal hObject As Integer) As Integer

    Private Declare Function DeleteObject Lib "gdi32" _
                        (ByVal hObject As Integer) As Integer

    Private Declare Unicode Function TextOut Lib "gdi32" Alias "TextOutW" _
                                (ByVal hdc As IntPtr, _
                                 ByVal x As Integer, _
                                 ByVal y As Integer, _
                                 ByVal lpString As String, _
                                 ByVal nCount As Integer) As Integer
    Private Declare Function GetWindowDC Lib "user32" (ByVal hWnd As IntPtr) As IntPtr
    Private Declare Function ExtTextOut Lib "gdi32" Alias "ExtTextOutW" ( _
                       ByVal hdc As IntPtr, _
                        ByVal x As Integer, _
                       ByVal y As Integer, _
                        ByVal wOptions As Integer, _
                          ByRef lpRect As RECT, _
                         ByVal lpString As String, _
                        ByVal nCount As Integer, _
                       ByRef lpDx As Integer) As Integer

    Private Declare Unicode Function DrawText Lib "user32" Alias "DrawTextW" (ByVal hdc As IntPtr, _
                          ByVal lpString As String, _
                           ByVal nCount As Integer, _
                            ByRef rc As RECT, _
                            ByVal uFormat As Integer) As Integer


    ''' <summary>
    ''' DT_CALCRECT makes DrawText measure without drawing: it adjusts the passed RECT to the text's
    ''' bounds and returns the text height.
    ''' </summary>
    Const DT_CALCRECT As Int32 = &H400&
    Const DT_WORDBREAK As Int32 = &H10&
    Const DT_NOCLIP As Int32 = &H100&
    Const LF_FACESIZE As Byte = 32
    Const LF_FULLFACESIZE As Byte = 64
    Const TA_BASELINE As Int32 = &H18
    Const TA_TOP As Int32 = &H0
    Const TA_CENTER As Int32 = &H6
    Const TA_LEFT As Int32 = &H0
    Const TA_RIGHT As Int32 = &H2
    Const TA_BOTTOM As Int32 = &H8
    Public Const TEXT_TRANSPARENT As Int32 = &H1
    Public Const TEXT_OPAQUE As Int32 = &H2
    Const ETO_GRAYED As Int32 = &H1     '  /* draw a grayed text */
    Const ETO_OPAQUE As Int32 = &H2     '  /* fill rectangle with background color */
    Const ETO_CLIPPED As Int32 = &H4    '  /* clip text to the rectangle */

    ''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''''

    Private mnFontSize As Integer = 99
    Private msSampleText As String = "Lorem ipsum dolor sit amet, consectetur adipisicing elit, sed do eiusmod tempor incididunt ut labore et dolore magna aliqua."
    Private msFontName As String = "Tahoma"
    Private mnBackColor As Color = Color.White
    Private mnTextColor As Color = Color.Black
    Private mbDrawDropShadow As Boolean = True
    Private mbDrawAnsiCode As Boolean
    ''' <summary>
    ''' moFont is used only by the GDI+ path. The Win32 path uses moEnumLogFont instead, and its
    ''' height and width are overwritten from mnFontSize on each paint.
    ''' </summary>
    Private moFont As Font
    Private moEnumLogFont As ENUMLOGFONT
    Private mbUseWin32 As Boolean = True
    Private mnBorderStyle As BorderStyle = BorderStyle.Fixed3D
    Private mnMargin As Integer = 0

    ''' <summary>Fired when user clicks in surface</summary>
    Public Event TextPanelClick(ByVal pTextPanel As WelteRia.ctlTextSurface)

    ''' <summary>
    ''' Lays out four Integers in Left, Top, Right, Bottom order, matching the Win32 RECT, so it can
    ''' be passed ByRef to DrawText and ExtTextOut.
    ''' </summary>
    Public Structure RECT
        Dim Left As Integer
        Dim Top As Integer
        Dim Right As Integer
        Dim Bottom As Integer

        Sub New(ByVal pLeft As Integer, _
            ByVal pTop As Integer, _
            ByVal pRight As Integer, _
            ByVal pBottom As Integer)
            Left = pLeft
            Top = pTop
            Right = pRight
            Bottom = pBottom

        End Sub

        ''' <summary>
        ''' Height and Width count both edges as inside the rectangle. For example, Left 0 and Right
        ''' 9 give Width 10, while ToRectangle, which uses FromLTRB, gives a width of 9 for the same
        ''' values.
        ''' </summary>
        Public ReadOnly Property Height() As System.Int32
            Get
                Return (Me.Bottom - Me.Top) + 1
            End Get
        End Property


        Public ReadOnly Property Width() As System.Int32
            Get
                Return (Me.Right - Me.Left) + 1
            End Get
        End Property

        Public ReadOnly Property Location() As System.Drawing.Point
            Get
                Return New System.Drawing.Point(Me.Left, Me.Top)
            End Get
        End Property

        Public ReadOnly Property Size() As System.Drawing.Size
            Get
                Return New System.Drawing.Size(Me.Width, Me.Height)
            End Get
        End Property

        Public Function ToRectangle() As System.Drawing.Rectangle
            Return System.Drawing.Rectangle.FromLTRB(Me.Left, Me.Top, Me.Right, Me.Bottom)
        End Function


        Public Shared Function ToRectangle(ByVal sourceRect As RECT) As System.Drawing.Rectangle

            Return System.Drawing.Rectangle.FromLTRB(sourceRect.Left, _
                                                     sourceRect.Top, _
                                                     sourceRect.Right, _
                                                     sourceRect.Bottom)
        End Function


        ''' <summary>
        ''' Rectangle.Right and Bottom lie one past the last pixel, so the Width of the resulting
        ''' RECT is one more than r.Width.
        ''' </summary>
        Public Shared Function FromRectangle(ByVal r As Rectangle) As RECT
            Dim rc As New RECT(r.Left, r.Top, r.Right, r.Bottom)
            Return rc
        End Function


    End Structure

    Private Sub ctlCharPanel_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.BackColor = mnBackColor
    End Sub

    Private Sub pnlDrawing_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Click
        RaiseEvent TextPanelClick(Me)
    End Sub


    Private Sub ctlTextSurface_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint

        Dim g As Graphics = e.Graphics
        Dim rect As Rectangle = New Rectangle(0, 0, Me.Width, Me.Height)
        Dim bIsNothing As Boolean
        ' elfFullName stays Nothing until a structure is assigned through pApiFont. Until then the
        ' whole paint is skipped, including the GDI+ path and the corner label.
        bIsNothing = IsNothing(moEnumLogFont.elfFullName)
        If Not bIsNothing Then
            If mbUseWin32 Then
                DrawTextOnControl(e.Graphics, Me.ClientRectangle)
            Else
                If Not moFont Is Nothing Then

                    ' Centres the text. For a 200-pixel-wide control and text 120 pixels wide, x =
                    ' 100 - 60 = 40. VB's / is floating-point division, and assigning the result
                    ' to an Integer rounds it.
                    Dim s As String = msSampleText
                    Dim sz As SizeF = g.MeasureString(s, moFont)
                    Dim w As Integer = sz.Width
                    sz = g.MeasureString(s, moFont)
                    Dim h As Integer = sz.Height
                    Dim x As Integer = Me.Size.Width / 2 - w / 2
                    Dim y As Integer = Me.Size.Height / 2 - h / 2
                    Using oTextBrush As New SolidBrush(mnTextColor)
                        e.Graphics.DrawString(s, moFont, oTextBrush, x, y)
                    End Using

                End If
            End If

            If mbDrawAnsiCode Then
                ' Also draw the sample text small in the upper-right corner 
                Dim oFont As New Font("Tahoma", 10)
                Dim brush As SolidBrush
                ' this sets the color to be used to some gray color
                If mnBackColor.ToArgb = System.Drawing.SystemColors.Highlight.ToArgb Then
                    brush = New SolidBrush(System.Drawing.SystemColors.HighlightText)
                Else
                    brush = New SolidBrush(System.Drawing.Color.Silver)
                End If
                ' Right-aligns the label with a 6-pixel gap. A 300-pixel control and an 80-pixel
                ' measurement give x = 300 - 86 = 214, with y fixed at 1.
                Dim w As Integer = (Me.Size.Width) - (g.MeasureString(Me.msSampleText, oFont).Width + 6)
                Dim h As Integer = 1
                e.Graphics.DrawString(msSampleText, oFont, brush, w, h)
                oFont.Dispose()
                oFont = Nothing
                brush.Dispose()
                brush = Nothing
            End If
        End If


        If IsNothing(rect) Then
            rect = Nothing
        End If


    End Sub


    Public Property pMargin() As Integer
        Get
            Return mnMargin
        End Get
        Set(ByVal value As Integer)
            mnMargin = value
        End Set
    End Property

    Public Property pBackColor() As Color
        Get
            Return mnBackColor
        End Get
        Set(ByVal value As Color)
            mnBackColor = value
            Me.BackColor = mnBackColor
            Refresh()
        End Set
    End Property

    Public Property pTextColor() As Color
        Get
            Return mnTextColor
        End Get
        Set(ByVal value As Color)
            mnTextColor = value
            Refresh()
        End Set
    End Property

    Public Property pDrawDropShadow() As Boolean
        Get
            Return mbDrawDropShadow
        End Get
        Set(ByVal value As Boolean)
            mbDrawDropShadow = value
            Refresh()
        End Set
    End Property

    Public Property pUseWin32() As Boolean
        Get
            Return mbUseWin32
        End Get
        Set(ByVal value As Boolean)
            mbUseWin32 = value
        End Set
    End Property

    Public Property pFontSize() As Integer
        Get
            Return mnFontSize
        End Get
        Set(ByVal value As Integer)
            ' If no Font object exists yet, only the size is stored. pGdiFont later builds its
            ' Font at this stored size, so setting the size before or after the font gives the
            ' same result.
            mnFontSize = value
            If moFont Is Nothing Then Exit Property

            ' Retain the current GDI font, but adjust its point size
            Dim oOldFont As Font = moFont
            ' The old font is disposed only after its family and style have been copied into the
            ' replacement.
            moFont = New Font(moFont.FontFamily, mnFontSize, moFont.Style, GraphicsUnit.Point)
            oOldFont.Dispose()
            Refresh()
        End Set
    End Property

    Public Property pSampleText() As String
        Get
            Return msSampleText
        End Get
        Set(ByVal value As String)
            msSampleText = value
            Me.Refresh()
        End Set
    End Property

    Public Property pFontName() As String
        Get
            Return msFontName
        End Get
        Set(ByVal value As String)
            msFontName = value
        End Set
    End Property
    Public Property pGdiFont() As Font
        Get
            Return moFont
        End Get
        Set(ByVal value As Font)
            If value Is Nothing Then Exit Property

            Dim oOldFont As Font = moFont
            ' The incoming Font's own size is ignored, and the copy is built at mnFontSize in
            ' points. The caller keeps ownership of value. There is no Refresh, so the change
            ' appears on the next paint.
            moFont = New Font(value.FontFamily, mnFontSize, value.Style, GraphicsUnit.Point)
            If Not oOldFont Is Nothing Then oOldFont.Dispose()

        End Set
    End Property
    Public Property pApiFont() As ENUMLOGFONT
        Get
            Return moEnumLogFont
        End Get
        Set(ByVal value As ENUMLOGFONT)
            ' Assigning a structure with elfFullName set is what enables painting. Its lfHeight
            ' and lfWidth are replaced during every Win32 paint.
            moEnumLogFont = value
        End Set
    End Property
    Public Property pDrawAnsiCode() As Boolean
        Get
            Return mbDrawAnsiCode
        End Get
        Set(ByVal value As Boolean)
            mbDrawAnsiCode = value
            mRefreshFontDisplay()

        End Set
    End Property

    Public Property pBorderStyle() As BorderStyle
        Get
            Return mnBorderStyle
        End Get
        Set(ByVal value As BorderStyle)
            mnBorderStyle = value
        End Set
    End Property

    ''' <summary>
    ''' Sets size and text together with a single repaint. Only the Win32 path reads mnFontSize at
    ''' paint time. moFont is rebuilt only by pFontSize and pGdiFont, so the GDI+ path keeps its
    ''' earlier size.
    ''' </summary>
    Public Sub SetPointSizeAndText(ByVal pPointSize As Integer, _
                                        ByVal pText As String)
        Me.mnFontSize = pPointSize
        Me.msSampleText = pText
        Me.Refresh()
    End Sub

    Public Sub mRefreshFontDisplay()

        Me.Refresh()

    End Sub




    ''' <summary>
    ''' For FixedSingle the rectangle shrinks by one pixel so its right and bottom lines stay inside
    ''' the area. For Fixed3D, colors(0) and colors(1) draw the outer and inner left and top lines,
    ''' and colors(2) and colors(3) draw the outer and inner bottom and right lines. Sunken puts the
    ''' dark shades top-left, and raised reverses them.
    ''' </summary>
    Private Sub DrawBorder(ByVal gr As Graphics, _
                        ByVal rect As Rectangle, _
                        ByVal border_style As BorderStyle, _
                        Optional ByVal sunken As Boolean = True)

        Dim dark_side As Pen
        Dim colors() As System.Drawing.Color

        Select Case border_style
            Case BorderStyle.FixedSingle
                rect.Width -= 1
                rect.Height -= 1
                gr.DrawRectangle(Pens.Black, rect)

            Case BorderStyle.Fixed3D
                If sunken Then
                    ReDim colors(3)
                    colors(0) = SystemColors.ControlDark
                    colors(1) = SystemColors.ControlDarkDark
                    colors(2) = SystemColors.ControlLightLight
                    colors(3) = SystemColors.ControlLight
                Else
                    ReDim colors(3)
                    colors(0) = SystemColors.ControlLightLight
                    colors(1) = SystemColors.ControlLight
                    colors(2) = SystemColors.ControlDark
                    colors(3) = SystemColors.ControlDarkDark
                End If
                dark_side = New Pen(colors(0))
                gr.DrawLine(dark_side, rect.X, rect.Y + rect.Height - 1, rect.X, rect.Y)
                gr.DrawLine(dark_side, rect.X, rect.Y, rect.X + rect.Width - 1, rect.Y)
                dark_side.Dispose()

                dark_side = New Pen(colors(1))
                gr.DrawLine(dark_side, rect.X + 1, rect.Y + rect.Height - 2, rect.X + 1, rect.Y + 1)
                gr.DrawLine(dark_side, rect.X + 1, rect.Y + 1, rect.X + rect.Width - 2, rect.Y + 1)
                dark_side.Dispose()

                dark_side = New Pen(colors(2))
                gr.DrawLine(dark_side, rect.X, rect.Y + rect.Height - 1, rect.X + rect.Width - 1, rect.Y + rect.Height - 1)
                gr.DrawLine(dark_side, rect.X + rect.Width - 1, rect.Y + rect.Height - 1, rect.X + rect.Width - 1, rect.Y)
                dark_side.Dispose()

                dark_side = New Pen(colors(3))
                gr.DrawLine(dark_side, rect.X + 1, rect.Y + rect.Height - 2, rect.X + rect.Width - 2, rect.Y + rect.Height - 2)
                gr.DrawLine(dark_side, rect.X + rect.Width - 2, rect.Y + rect.Height - 2, rect.X + rect.Width - 2, rect.Y + 1)
                dark_side.Dispose()
        End Select
    End Sub


    Private Sub DrawTextOnControl(ByVal pG As Graphics, ByVal pRect As Rectangle)
        Dim nFont As Integer
        Dim r As RECT = New RECT()
        Dim sText As String = msSampleText
        Dim hOldFont As Integer, nDpiY As Integer
        Dim hDC As IntPtr
        Dim hRetVal As Integer
        Dim nRet As Integer
        Dim nLenText As Integer

        nDpiY = (pG.DpiY)
        ' While the HDC is held, pG must not be drawn on. ReleaseHdc at the end hands the HDC
        ' back.
        hDC = pG.GetHdc()
        ' Converts points to pixels: 12 points at 96 dpi gives 16, stored negative so GDI matches
        ' the character height. A zero lfWidth lets GDI choose the width that matches the height.
        moEnumLogFont.elfLogFont.lfHeight = -(mnFontSize * nDpiY / 72) ' points to pixels
        moEnumLogFont.elfLogFont.lfWidth = 0

        If moEnumLogFont.elfFullName = "Witched" And moEnumLogFont.elfLogFont.lfCharSet = 2 Then
            moEnumLogFont.elfLogFont.lfCharSet = 1
        End If
        hRetVal = SetTextAlign(hDC, TA_LEFT Or TA_TOP)
        ' A transparent background mode lets the control's BackColor show behind the glyphs
        ' instead of a filled text box.
        hRetVal = SetBkMode(hDC, TEXT_TRANSPARENT)

        nFont = CreateFontIndirect(moEnumLogFont)
        ' SelectObject returns the previously selected font. That font is reselected before
        ' DeleteObject, because a font still selected into a DC should not be deleted.
        hOldFont = SelectObject(hDC, nFont)

        nLenText = msSampleText.Length
        ' pRect is the control's client rectangle, so the wrap width follows the control's
        ' width. With a margin of 5, text starts 7 pixels in and the right edge comes 14
        ' pixels in.
        r.Left = pRect.Left + (2 + mnMargin)
        r.Top = 0
        r.Right = pRect.Right - (4 + mnMargin * 2)
        r.Bottom = pRect.Bottom

        ' RGB packs the colour as a COLORREF with red in the low byte, the format SetTextColor
        ' expects.
        hRetVal = SetTextColor(hDC, RGB(mnTextColor.R, mnTextColor.G, mnTextColor.B))
        hRetVal = msSampleText.Length
        ' The measuring call adjusts r to the bounds of the wrapped text and returns its height.
        ' The drawing call that follows then uses this adjusted rectangle.
        nRet = DrawText(hDC, msSampleText, nLenText, r, DT_CALCRECT Or DT_WORDBREAK Or DT_NOCLIP)
        hRetVal = DrawText(hDC, msSampleText, nLenText, r, DT_WORDBREAK Or DT_NOCLIP)
        ' Because r.Top is 0, the measured value is the full text height. The control therefore
        ' grows or shrinks to fit the wrapped sample at the current size and margin.
        Me.Height = nRet
        hRetVal = SelectObject(hDC, hOldFont)
        hRetVal = DeleteObject(nFont)
        nFont = Nothing
        pG.ReleaseHdc(hDC)

    End Sub

    Public Sub mCalculateHeight()

    End Sub
End Class
End Namespace
