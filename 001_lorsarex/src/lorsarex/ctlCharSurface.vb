' A user control that paints one character of a chosen font large in its centre, with an optional
' silver drop shadow, and a small key line in the top-right corner giving the character's
' description and codes. Characters are looked up by pCharVal in two cUnicodeMap arrays filled by
' mCharacterMap.LoadCharacterMap: _CpAnsi with the western 1252 map, _CP with the selected map,
' and symbol-charset fonts read from _CpAnsi. Paint either calls DrawTextOnControl, which builds a
' GDI font from the ENUMLOGFONT in pApiFont and draws with TextOutW, or falls back to DrawString
' with the managed font in pGdiFont. Most display setters call Refresh so the next paint shows the
' new value, and clicks and right-button releases are re-raised as the control's own events.
Option Explicit On
Imports System.Runtime.InteropServices
Imports System.Drawing.Drawing2D

Namespace lorsarex
Public Class ctlCharSurface

    ''' <summary>
    ''' Win32-style rectangle with inclusive right and bottom edges: Width and Height add 1, so
    ''' RECT(0, 0, 9, 9) reports 10 by 10, while ToRectangle passes the same edges to FromLTRB,
    ''' which gives a 9-by-9 Rectangle.
    ''' </summary>
    Structure RECT
        Dim Left As Integer
        Dim Top As Integer
        Dim Right As Integer
        Dim Bottom As Integer

        Public Sub New(ByVal pLeft As Integer, ByVal pTop As Integer, ByVal pRight As Integer, ByVal pBottom As Integer)
            Left = pLeft
            Top = pTop
            Right = pRight
            Bottom = pBottom
        End Sub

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

        Public ReadOnly Property Location() As System.Drawing.Point
            Get
                Return New Point(Left, Top)
            End Get
        End Property

        Public ReadOnly Property Size() As System.Drawing.Size
            Get
                Return New Size(Width, Height)
            End Get
        End Property

        Public Overloads Function ToRectangle() As Rectangle
            Return Rectangle.FromLTRB(Left, Top, Right, Bottom)
        End Function

        Public Overloads Shared Function ToRectangle(ByVal sourceRect As RECT) As Rectangle
            Return Rectangle.FromLTRB(sourceRect.Left, sourceRect.Top, sourceRect.Right, sourceRect.Bottom)
        End Function

        ''' <summary>
        ''' Copies edges unchanged, so Rectangle(0, 0, 10, 10) becomes RECT(0, 0, 10, 10), whose
        ''' Width reads 11.
        ''' </summary>
        Public Overloads Shared Function FromRectangle(ByVal r As Rectangle) As RECT
            Return New RECT(r.Left, r.Top, r.Right, r.Bottom)
        End Function
    End Structure
    ''' <summary>
    ''' Alignment and background-mode flags passed to SetTextAlign and SetBkMode; only TA_CENTER and
    ''' TEXT_TRANSPARENT are used in drawing.
    ''' </summary>
    Const LF_FACESIZE As Byte = 32
    Const LF_FULLFACESIZE As Byte = 64
    Const TA_BASELINE As Integer = 24
    Const TA_TOP As Integer = 0
    Const TA_CENTER As Integer = 6
    Const TA_LEFT As Integer = 0
    Const TA_RIGHT As Integer = 2
    Const TA_BOTTOM As Integer = 8
    Public Const TEXT_TRANSPARENT As Integer = 1
    Public Const TEXT_OPAQUE As Integer = 2
    ''' <summary>
    ''' Size in points; DrawTextOnControl converts it to a pixel height with the surface's vertical
    ''' DPI on every paint.
    ''' </summary>
    Private mnFontSize As Integer = 72
    ''' <summary>
    ''' Index into the character maps of the character currently shown.
    ''' </summary>
    Private mnCharVal As Integer = 65
    Private msFontname As String = SystemFonts.DialogFont.Name
    Private mnBackColor As Color = Color.White
    Private mnTextColor As Color = Color.Black
    Private mbDrawDropShadow As Boolean = True
    Private mbDrawAnsiCode As Boolean = True
    Private mbDrawUnicodeCode As Boolean = False
    Private moFont As Font
    ''' <summary>
    ''' Logical font used by the Win32 path; Paint treats a font as loaded only once its elfFullName
    ''' is set.
    ''' </summary>
    Private moEnumLogFont As New ENUMLOGFONT
    ''' <summary>
    ''' True draws through GDI in DrawTextOnControl; False draws with Graphics.DrawString and
    ''' moFont.
    ''' </summary>
    Private mbUseWin32 As Boolean = True
    Private mnBorderStyle As BorderStyle = BorderStyle.Fixed3D
    Private bHasGlyph As Boolean = False

    Private Declare Function SetTextAlign Lib "gdi32" (ByVal hdc As IntPtr, ByVal wFlags As Integer) As Integer

    Private Declare Function SetTextColor Lib "gdi32" (ByVal hdc As IntPtr, ByVal crColor As Integer) As Integer

    Private Declare Function SetBkColor Lib "gdi32" (ByVal hDC As IntPtr, ByVal crColor As Integer) As Integer

    Private Declare Function SetBkMode Lib "gdi32" (ByVal hDC As IntPtr, ByVal nBkMode As Integer) As Integer

    ''' <summary>
    ''' Returns a font handle that DrawTextOnControl selects into the DC and deletes after the
    ''' previous font is restored.
    ''' </summary>
    Private Declare Function CreateFontIndirect Lib "gdi32" Alias "CreateFontIndirectA" (ByRef pLogfont As ENUMLOGFONT) As Integer

    Private Declare Function GetClientRect Lib "user32" (ByVal hWnd As IntPtr, ByVal lpRect As RECT) As Integer

    Private Declare Function SelectObject Lib "gdi32" (ByVal hdc As IntPtr, ByVal hObject As Integer) As Integer

    Private Declare Function DeleteObject Lib "gdi32" (ByVal hObject As Integer) As Integer

    Private Declare Unicode Function TextOut Lib "gdi32" Alias "TextOutW" (ByVal hdc As IntPtr, ByVal x As Integer, ByVal y As Integer, ByVal lpString As String, ByVal nCount As Integer) As Integer

    Private Declare Unicode Function GetGlyphIndicesW Lib "gdi32.dll" (ByVal hdc As System.IntPtr, ByVal s As String, ByVal c As Int32, ByRef pgi As Integer) As Integer

    Private Declare Function GetWindowDC Lib "user32" (ByVal hWnd As System.IntPtr) As System.IntPtr

    ''' <summary>
    ''' Map for the selected map and charset, indexed by pCharVal.
    ''' </summary>
    Private _CP(255) As cUnicodeMap ' character map
    ''' <summary>
    ''' Loaded only in the Load handler as western 1252 and read instead of _CP when the font's
    ''' charset is SYMBOL_CHARSET.
    ''' </summary>
    Private _CpAnsi(255) As cUnicodeMap ' character map
    Private _MapID As eCharacterMap = eCharacterMap.western_1252
    Private _CharacterSet As eCharacterSet = eCharacterSet.ANSI_CHARSET
    Private _UnicodeSubrange As Integer = 0
    ''' <summary>
    ''' Shared by every instance: setting pCharacterValueSize on one surface changes the key size
    ''' for all, but only that instance clears its cached _KeyFont, so others keep their old size
    ''' until their cache is rebuilt.
    ''' </summary>
    Private Shared _CharacterValueFontSize As Integer = 8
    ''' <summary>
    ''' Key-line font, created lazily in Paint and cleared when the key size changes.
    ''' </summary>
    Private _KeyFont As System.Drawing.Font = Nothing

    Public Sub New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()
    End Sub

    ''' <summary>
    ''' Both maps are loaded with subrange 0 here; later map or charset changes reload only _CP.
    ''' </summary>
    Private Sub ctlCharSurface_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.BackColor = mnBackColor
        mCharacterMap.LoadCharacterMap(eCharacterMap.western_1252, _CharacterSet, 0, _CpAnsi, moEnumLogFont, False)
        mCharacterMap.LoadCharacterMap(_MapID, _CharacterSet, 0, _CP, moEnumLogFont, False)
    End Sub

    Public Event CharacterPanelClick(ByVal pCharSurface As ctlCharSurface)
    Public Event CharacterPanelDoubleClick(ByVal pCharSurface As ctlCharSurface)
    Public Event CharacterPanelRightClick(ByVal pLoc As System.Drawing.Point)

    ''' <summary>
    ''' Setting reloads _CP with the current map and subrange but does not repaint.
    ''' </summary>
    Public Property pCharacterSet As Byte
        Get
            Return CByte(_CharacterSet)
        End Get
        Set(value As Byte)
            _CharacterSet = CType(value, eCharacterSet)
            mCharacterMap.LoadCharacterMap(_MapID, _CharacterSet, _UnicodeSubrange, _CP, moEnumLogFont, False)
        End Set
    End Property

    ''' <summary>
    ''' Only stored; it takes effect at the next reload triggered by pCharacterSet or
    ''' pCharacterMapID.
    ''' </summary>
    Public Property pUnicodeSubrange As Integer
        Get
            Return _UnicodeSubrange
        End Get
        Set(value As Integer)
            _UnicodeSubrange = value
        End Set
    End Property

    Public Property pCharacterMapID As eCharacterMap
        Get
            Return _MapID
        End Get
        Set(value As eCharacterMap)
            _MapID = value
            mCharacterMap.LoadCharacterMap(_MapID, _CharacterSet, _UnicodeSubrange, _CP, moEnumLogFont, False)
        End Set
    End Property

    ''' <summary>
    ''' Returns the upper bound of _CP, one less than its number of entries, e.g. 255 for a
    ''' 256-entry map.
    ''' </summary>
    Public ReadOnly Property pGlyphCount As Integer
        Get
            Return UBound(_CP)
        End Get
    End Property

    ''' <summary>
    ''' Linear search for the first entry whose sCharacter equals the given string; -1 when none
    ''' matches.
    ''' </summary>
    Public ReadOnly Property pIndexOfANSI(ByVal pANSI As String) As Integer
        Get
            Dim lnIndex As Integer = -1
            For lp As Integer = 0 To UBound(_CP)
                If _CP(lp).sCharacter = pANSI Then
                    lnIndex = lp
                    Exit For
                End If
            Next
            Return lnIndex
        End Get
    End Property

    ''' <summary>
    ''' Returns the array itself, so changes made through it show up in this control's drawing.
    ''' </summary>
    Public ReadOnly Property pUnicodeMap As cUnicodeMap()
        Get
            Return _CP
        End Get
    End Property


    Public Property pBackColor() As Color
        Get
            Return mnBackColor
        End Get
        Set(ByVal value As Color)
            mnBackColor = value
            Me.BackColor = mnBackColor
            Me.Refresh()
        End Set
    End Property

    Public Property pTextColor As Color
        Get
            Return mnTextColor
        End Get
        Set(ByVal value As Color)
            mnTextColor = value
            Me.Refresh()
        End Set
    End Property

    Public Property pDrawDropShadow() As Boolean
        Get
            Return mbDrawDropShadow
        End Get
        Set(ByVal value As Boolean)
            mbDrawDropShadow = value
            Me.Refresh()
        End Set
    End Property

    ''' <summary>
    ''' Takes effect on the next paint; setting it does not repaint.
    ''' </summary>
    Public Property pUseWin32() As Boolean
        Get
            Return mbUseWin32
        End Get
        Set(ByVal value As Boolean)
            mbUseWin32 = value
        End Set
    End Property

    ''' <summary>
    ''' Before pGdiFont is set only the size is stored; afterwards the managed font is rebuilt at
    ''' the new point size and the surface repaints.
    ''' </summary>
    Public Property pFontSize() As Integer
        Get
            Return mnFontSize
        End Get
        Set(ByVal value As Integer)
            mnFontSize = value
            If moFont Is Nothing Then Exit Property
            moFont = New Font(moFont.FontFamily, mnFontSize, moFont.Style, GraphicsUnit.Point)
            Me.Refresh()
        End Set
    End Property

    ''' <summary>
    ''' No range check: Paint and DrawTextOnControl skip values past the map, while pCharString and
    ''' pScrollerLabel catch the failed lookup and return an empty string.
    ''' </summary>
    Public Property pCharVal() As Integer
        Get
            Return mnCharVal
        End Get
        Set(ByVal value As Integer)
            mnCharVal = value
            Me.Refresh()
        End Set
    End Property

    Public ReadOnly Property pCharString() As String
        Get
            Dim lsRet As String = ""
            Try
                ' Symbol fonts report the 1252 entry, matching what DrawTextOnControl draws for
                ' them.
                If moEnumLogFont.elfLogFont.lfCharSet = eCharacterSet.SYMBOL_CHARSET Then
                    lsRet = _CpAnsi(pCharVal).sCharacter
                Else
                    lsRet = _CP(pCharVal).sCharacter
                End If
            Catch ex As Exception
            End Try
            Return lsRet
        End Get
    End Property

    Public ReadOnly Property pScrollerLabel() As String
        Get
            Dim lsRet As String = ""
            Try
                ' Unicode maps label by short hex form, all others by decimal value.
                If (pCharacterMapID = eCharacterMap.unicode) Then
                    lsRet = _CP(pCharVal).pShortHexString
                Else
                    lsRet = _CP(pCharVal).pDecimal
                End If
            Catch ex As Exception
            End Try
            Return lsRet
        End Get
    End Property

    Public Property pFontName() As String
        Get
            Return msFontname
        End Get
        Set(ByVal value As String)
            msFontname = value
        End Set
    End Property

    Public Property pGdiFont() As System.Drawing.Font
        Get
            Return moFont
        End Get
        Set(ByVal value As Font)
            If value Is Nothing Then Exit Property
            'This is a quick and dirty way to make sure that the point size
            'of the font is set using GraphicsUnit.Point
            moFont = New Font(value.FontFamily, mnFontSize, value.Style, System.Drawing.GraphicsUnit.Point)
        End Set
    End Property

    ''' <summary>
    ''' Setting it does not repaint; Paint draws the character only when this structure's
    ''' elfFullName is set.
    ''' </summary>
    Public Property pApiFont() As ENUMLOGFONT
        Get
            Return moEnumLogFont
        End Get
        Set(ByVal value As ENUMLOGFONT)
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

    Public Property pDrawUnicodeCode() As Boolean
        Get
            Return mbDrawUnicodeCode
        End Get
        Set(ByVal value As Boolean)
            mbDrawUnicodeCode = value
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
    ''' Clearing _KeyFont makes the next Paint rebuild it at the new size.
    ''' </summary>
    Public Property pCharacterValueSize() As Integer
        Get
            Return _CharacterValueFontSize
        End Get
        Set(ByVal value As Integer)
            _CharacterValueFontSize = value
            _KeyFont = Nothing
            mRefreshFontDisplay()
        End Set
    End Property

    ''' <summary>
    ''' Used to refresh the display of a character.  This
    ''' method ensures that the graphic object is drawn properly.
    ''' </summary>
    Public Sub mRefreshFontDisplay()
        Refresh()
    End Sub


    Private Sub ctlCharSurface_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Click
        RaiseEvent CharacterPanelClick(Me)
    End Sub

    Private Sub ctlCharSurface_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.DoubleClick
        RaiseEvent CharacterPanelDoubleClick(Me)
    End Sub

    Private Sub ctlCharSurface_MouseUp(sender As Object, e As Windows.Forms.MouseEventArgs) Handles Me.MouseUp
        If e.Button = Windows.Forms.MouseButtons.Right Then
            RaiseEvent CharacterPanelRightClick(e.Location)
        End If
    End Sub

    ''' <summary>
    ''' For Fixed3D this draws two nested L-shapes: the outer then inner top-left lines in colors 0
    ''' and 1, the outer then inner bottom-right lines in colors 2 and 3, so swapping the palette
    ''' turns a sunken edge into a raised one.
    ''' </summary>
    Private Sub DrawBorder(ByVal gr As Graphics, ByVal rect As System.Drawing.Rectangle, ByVal border_style As BorderStyle, Optional ByVal sunken As Boolean = True)
        Dim colors() As Color
        Dim pen As Pen

        Select Case border_style
            Case BorderStyle.None
                ' Do nothing.

            Case BorderStyle.FixedSingle
                ' DrawRectangle covers width plus one pixels, so shrinking by one keeps the right
                ' and bottom lines inside rect.
                rect.Width -= 1
                rect.Height -= 1
                gr.DrawRectangle(Pens.Black, rect)

            Case BorderStyle.Fixed3D
                If sunken Then
                    colors = New Color() {SystemColors.ControlDark, SystemColors.ControlDarkDark, SystemColors.ControlLightLight, SystemColors.ControlLight}
                Else
                    colors = New Color() {SystemColors.ControlLightLight, SystemColors.ControlLight, SystemColors.ControlDark, SystemColors.ControlDarkDark}
                End If
                pen = New Pen(colors(0))
                gr.DrawLine(pen, rect.X, rect.Y + rect.Height - 1, rect.X, rect.Y)
                gr.DrawLine(pen, rect.X, rect.Y, rect.X + rect.Width - 1, rect.Y)
                pen.Dispose()

                pen = New Pen(colors(1))
                gr.DrawLine(pen, rect.X + 1, rect.Y + rect.Height - 2, rect.X + 1, rect.Y + 1)
                gr.DrawLine(pen, rect.X + 1, rect.Y + 1, rect.X + rect.Width - 2, rect.Y + 1)
                pen.Dispose()

                pen = New Pen(colors(2))
                gr.DrawLine(pen, rect.X, rect.Y + rect.Height - 1, rect.X + rect.Width - 1, rect.Y + rect.Height - 1)
                gr.DrawLine(pen, rect.X + rect.Width - 1, rect.Y + rect.Height - 1, rect.X + rect.Width - 1, rect.Y)
                pen.Dispose()

                pen = New Pen(colors(3))
                gr.DrawLine(pen, rect.X + 1, rect.Y + rect.Height - 2, rect.X + rect.Width - 2, rect.Y + rect.Height - 2)
                gr.DrawLine(pen, rect.X + rect.Width - 2, rect.Y + rect.Height - 2, rect.X + rect.Width - 2, rect.Y + 1)
                pen.Dispose()
        End Select
    End Sub

    ''' <summary>
    ''' Reports whether the first glyph index written into pgi is positive.
    ''' </summary>
    Private Function HasGlyph(ByVal phDC As IntPtr, ByVal pString As String) As Boolean
        Dim pgi(0) As Integer
        GetGlyphIndicesW(phDC, pString, pString.Length, pgi(0))
        Return pgi(0) > 0
    End Function

    ''' <summary>
    ''' Draws in a fixed order: the character, then the key line over the top-right corner, then a
    ''' white frame when the background is the highlight colour.
    ''' </summary>
    Private Sub ctlCharSurface_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
        Dim lpGr As Graphics = e.Graphics
        Dim lpRectangle As Rectangle = New Rectangle(0, 0, Me.Width, Me.Height)
        Dim lpShadowR As Rectangle = Nothing
        Dim lbFontLoaded As Boolean

        Dim lnLeft As Integer = 0
        Dim lnTop As Integer = 0
        Dim lsAns As String = Nothing
        Dim lsUid As String = Nothing
        Dim lsKeyText As String = Nothing
        Dim lsDsc As String = Nothing
        ' Without a full name in the ENUMLOGFONT neither the character nor the key is drawn, only
        ' the highlight frame.
        lbFontLoaded = Not IsNothing(moEnumLogFont.elfFullName)

        If lbFontLoaded Then
            If mbUseWin32 Then
                DrawTextOnControl(e.Graphics, lpRectangle)
            Else
                ' This path draws Chr(mnCharVal) in the text color with no shadow, ignoring the
                ' loaded map.
                If moFont IsNot Nothing Then
                    Dim lsChar As String
                    Dim lnX, lnT, lnL, lnH As Integer
                    lsChar = Chr(mnCharVal)

                    lnL = CInt(lpGr.MeasureString(lsChar, moFont).Width)
                    lnH = CInt(lpGr.MeasureString(lsChar, moFont).Height)
                    ' Centres the measured string: a 200-pixel-wide control and a 60-pixel string
                    ' give x = 100 - 30 = 70.
                    lnX = CInt(Me.Size.Width / 2 - lnL / 2)
                    lnT = CInt(Me.Size.Height / 2 - lnH / 2)

                    Using oTextBrush As New SolidBrush(mnTextColor)
                        e.Graphics.DrawString(lsChar, moFont, oTextBrush, lnX, lnT)
                    End Using
                End If
            End If
        End If

        ' The key line is skipped when pCharVal lies past _CP, where indexing would throw.
        If lbFontLoaded AndAlso pCharVal <= UBound(_CP) Then
            ' Draw the keys
            If IsNothing(_KeyFont) Then
                _KeyFont = New Font("fixedsys", _CharacterValueFontSize, FontStyle.Regular, GraphicsUnit.Pixel)
            End If

            lsDsc = _CP(pCharVal).pDesc
            lsKeyText = lsDsc
            If mbDrawAnsiCode Then
                ' Unicode maps show the decimal value; other maps show the entry's index.
                If _MapID = eCharacterMap.unicode Then
                    lsAns = _CP(pCharVal).pDecimal
                Else
                    lsAns = _CP(pCharVal).pIndex
                End If
                lsKeyText = lsKeyText + " | " + lsAns
            End If
            If mbDrawUnicodeCode Then
                ' Symbol fonts take the code from the 1252 map, the same map the character itself
                ' is drawn from.
                If moEnumLogFont.elfLogFont.lfCharSet = eCharacterSet.SYMBOL_CHARSET Then
                    lsUid = _CpAnsi(pCharVal).pLongHexString
                Else
                    lsUid = _CP(pCharVal).pLongHexString
                End If
                lsKeyText = lsKeyText + " | " + lsUid
            End If

            Dim lpKeyBrush As SolidBrush

            ' On a highlight background the key uses the highlight text colour to contrast with
            ' it; otherwise it is silver.
            If mnBackColor.ToArgb = SystemColors.Highlight.ToArgb Then
                lpKeyBrush = New SolidBrush(SystemColors.HighlightText)
            Else
                lpKeyBrush = New SolidBrush(Color.Silver)
            End If

            ' Right-aligns the key with a 3-pixel margin: a 300-pixel control and 120-pixel text
            ' start at x = 177.
            lnLeft = CInt(Me.Size.Width - (lpGr.MeasureString(lsKeyText, _KeyFont).Width + 3))
            lnTop = 1

            e.Graphics.DrawString(lsKeyText, _KeyFont, lpKeyBrush, lnLeft, lnTop)

            lpKeyBrush.Dispose()
            lpKeyBrush = Nothing
        End If

        ' The white frame lines sit a few pixels inside the right and bottom edges and at the top
        ' and left edges.
        If mnBackColor.ToArgb = SystemColors.Highlight.ToArgb Then
            lpShadowR = Nothing
            e.Graphics.DrawLine(Pens.White, 1, 0, Me.Width - 2, 0)
            e.Graphics.DrawLine(Pens.White, Me.Size.Width - 5, 1, Me.Size.Width - 5, Me.Size.Height - 4)
            e.Graphics.DrawLine(Pens.White, 1, Me.Size.Height - 5, Me.Width - 2, Me.Size.Height - 5)
            e.Graphics.DrawLine(Pens.White, 1, 1, 1, Me.Size.Height - 4)
        End If

        If Not IsNothing(lpRectangle) Then lpRectangle = Nothing
        If Not IsNothing(lpShadowR) Then lpShadowR = Nothing
    End Sub


    Private Sub DrawTextOnControl(ByVal pG As Graphics, ByVal pRect As Rectangle)
        If IsNothing(moEnumLogFont) Then Exit Sub

        Dim hFnt As Integer
        Dim hOldFont As Integer
        Dim lsChar As String = ""
        Dim tm As Integer
        Dim X2 As Integer
        Dim Y2 As Integer
        ' DpiY is read before GetHdc because the Graphics object cannot be used while its HDC is
        ' held; ReleaseHdc at the end returns it.
        Dim dpiY As Integer = CInt(pG.DpiY)
        Dim hDC As IntPtr = pG.GetHdc()

        ' Converts points to pixels at the surface DPI: 72 pt at 96 DPI gives lfHeight 96; a
        ' positive height is matched against the font's cell height.
        moEnumLogFont.elfLogFont.lfHeight = CInt((mnFontSize * dpiY) / 72)
        ' A zero width lets GDI choose the width from the font's aspect ratio.
        moEnumLogFont.elfLogFont.lfWidth = 0
        moEnumLogFont.elfLogFont.lfQuality = 5 'CLEARTYPE_QUALITY
        ' TA_CENTER centres output on the x passed to TextOut while keeping top alignment, so X2
        ' is the midpoint and Y2 subtracts half the height.
        tm = SetTextAlign(hDC, TA_CENTER)
        ' A transparent background keeps the main glyph from painting a box over the shadow.
        tm = SetBkMode(hDC, TEXT_TRANSPARENT)
        hFnt = CreateFontIndirect(moEnumLogFont)
        hOldFont = SelectObject(hDC, hFnt)
        ' An index past the map draws an empty string instead of throwing, so the cleanup below
        ' always runs.
        If moEnumLogFont.elfLogFont.lfCharSet = eCharacterSet.SYMBOL_CHARSET Then
            If pCharVal <= UBound(_CpAnsi) Then lsChar = _CpAnsi(pCharVal).sCharacter
        Else
            If pCharVal <= UBound(_CP) Then
                lsChar = _CP(pCharVal).sCharacter
            Else
                lsChar = ""
            End If
        End If
        ' For a 200-by-150 control with lfHeight 96: X2 = 100 and Y2 = 75 - 48 = 27.
        X2 = CInt(pRect.Width / 2)
        Y2 = CInt(pRect.Height / 2 - moEnumLogFont.elfLogFont.lfHeight / 2)
        ' The shadow is drawn first and offset by 3 pixels down and right, so the main glyph
        ' overlaps it.
        If mbDrawDropShadow Then
            tm = SetTextColor(hDC, RGB(Color.Silver.R, Color.Silver.G, Color.Silver.B))
            tm = TextOut(hDC, X2 + 3, Y2 + 3, lsChar, lsChar.Length)
        End If
        tm = SetTextColor(hDC, RGB(mnTextColor.R, mnTextColor.G, mnTextColor.B))
        tm = TextOut(hDC, X2, Y2, lsChar, lsChar.Length)
        ' The previous font is selected back before DeleteObject, since GDI does not delete a font
        ' that is still selected into a DC.
        tm = SelectObject(hDC, hOldFont)
        tm = DeleteObject(hFnt)
        hFnt = 0
        pG.ReleaseHdc(hDC)
    End Sub

End Class
End Namespace
