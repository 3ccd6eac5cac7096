' Implements a Windows Forms character-map control that lays out a square grid of cells on the
' panel pnlChart, with one character code per cell, drawn through GDI in a font built from a
' shared ENUMLOGFONT. The Paint handler sizes each cell from the panel, draws the grid lines and
' asks every cell to repaint; property setters and clicks redraw cells directly through
' CreateGraphics. The cells read most of their settings from Shared fields (grid size, selection,
' colours, font, code tables), so every instance of the control shares them. Clicks hit-test the
' cell rectangles, move the selection, redraw the old and new cells and raise events. Cell codes
' come from SetCharPosition, and their rectangles only exist after a Paint, so codes must be
' assigned and a paint must have run before RepaintCellContents or a click can draw anything
' meaningful.
Namespace WelteRia
Public Class ctlCharMap

#Region "pInvokes"

    Private Declare Function SetWindowRgn Lib "user32" (ByVal hWnd As IntPtr, ByVal hRgn As IntPtr, ByVal bRedraw As Boolean) As Long
    Private Declare Function SelectClipRgn Lib "gdi32" (ByVal hdc As IntPtr, ByVal hRgn As IntPtr) As Long
    Private Declare Function CreateRectRgn Lib "gdi32.dll" (ByVal X1 As Integer, ByVal Y1 As Integer, ByVal X2 As Integer, ByVal Y2 As Integer) As IntPtr
    Private Declare Function SaveDC Lib "gdi32.dll" (ByVal hdc As IntPtr) As IntPtr
    Private Declare Function RestoreDC Lib "gdi32.dll" (ByVal hdc As IntPtr, ByVal nSavedDC As Integer) As Boolean
    Private Declare Function SetTextAlign Lib "gdi32" (ByVal hdc As IntPtr, ByVal wFlags As Integer) As Integer
    Private Declare Function SetTextColor Lib "gdi32" (ByVal hdc As IntPtr, ByVal crColor As Integer) As Integer
    Private Declare Function SetBkColor Lib "gdi32" (ByVal hDC As IntPtr, ByVal crColor As Integer) As Integer
    Private Declare Function SetBkMode Lib "gdi32" (ByVal hDC As IntPtr, ByVal nBkMode As Integer) As Integer
    Private Declare Function CreateFontIndirect Lib "gdi32" Alias "CreateFontIndirectA" (ByRef pLogfont As ENUMLOGFONT) As Integer
    Private Declare Function GetClientRect Lib "user32" (ByVal hWnd As IntPtr, ByVal lpRect As RECT) As Integer
    Private Declare Function SelectObject Lib "gdi32" (ByVal hdc As IntPtr, ByVal hObject As Integer) As Integer
    Private Declare Function DeleteObject Lib "gdi32" (ByVal hObject As Integer) As Integer
    Private Declare Unicode Function TextOut Lib "gdi32" Alias "TextOutW" (ByVal hdc As IntPtr, ByVal x As Integer, ByVal y As Integer, ByVal lpString As String, ByVal nCount As Integer) As Integer
    Private Declare Unicode Function GetGlyphIndicesW Lib "gdi32.dll" (ByVal hdc As IntPtr, ByVal s As String, ByVal c As Integer, ByRef pgi As Integer) As Integer
    Private Declare Function GetWindowDC Lib "user32" (ByVal hWnd As IntPtr) As IntPtr
    Private Declare Function ExtTextOut Lib "gdi32" Alias "ExtTextOutW" (ByVal hdc As IntPtr, ByVal x As Integer, ByVal y As Integer, ByVal wOptions As Integer, ByRef lpRect As RECT, ByVal lpString As String, ByVal nCount As Integer, ByRef lpDx As Integer) As Integer
    Private Declare Function DrawText Lib "user32" Alias "DrawTextA" (ByVal hdc As IntPtr, ByVal lpString As String, ByVal nCount As Integer, ByRef rc As RECT, ByVal uFormat As Integer) As Integer
    Private Const DT_WORDBREAK As Integer = &H10
    Private Const DT_NOCLIP As Integer = &H100
    Private Const LF_FACESIZE As Byte = 32
    Private Const LF_FULLFACESIZE As Byte = 64
    Private Const TA_BASELINE As Integer = &H18
    Private Const TA_TOP As Integer = 0
    Private Const TA_CENTER As Integer = &H6
    Private Const TA_LEFT As Integer = 0
    Private Const TA_RIGHT As Integer = 2
    Private Const TA_BOTTOM As Integer = 8
    Private Const TEXT_TRANSPARENT As Integer = 1
    Private Const TEXT_OPAQUE As Integer = 2
    Private Const ETO_GRAYED As Integer = &H1
    Private Const ETO_OPAQUE As Integer = &H2
    Private Const ETO_CLIPPED As Integer = &H4
#End Region

#Region "Declarations"
    Private _xxGridForeColor As Color
    Private _xxGridBackColor As Color
    ''' <summary>
    ''' Height and Width treat Right and Bottom as inclusive, but ToRectangle passes them to
    ''' FromLTRB, where they are exclusive; for Left 0 and Right 10, Width is 11 while
    ''' ToRectangle().Width is 10.
    ''' </summary>
    Public Structure RECT
        Dim Left As Integer
        Dim Top As Integer
        Dim Right As Integer
        Dim Bottom As Integer
        Sub New(ByVal pLeft As Integer, ByVal pTop As Integer, ByVal pRight As Integer, ByVal pBottom As Integer)
            Me.Left = pLeft
            Me.Top = pTop
            Me.Right = pRight
            Me.Bottom = pBottom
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
        ''' r.Right is X + Width, so converting a Rectangle here and back with ToRectangle gives the
        ''' same rectangle.
        ''' </summary>
        Public Shared Function FromRectangle(ByVal r As Rectangle) As RECT
            Return New RECT(r.Left, r.Top, r.Right, r.Bottom)
        End Function
    End Structure

    ''' <summary>
    ''' One grid cell. _ANSI is the code shown, used as the index into the 256-entry tables. _rect
    ''' is the drawing area inside the panel, set by pnlChart_Paint. _Keyfont is created on first
    ''' use for the small code label.
    ''' </summary>
    Private Class cCell
        Public _ANSI As Integer
        Public _rect As Rectangle = Nothing
        Private _Keyfont As Font = Nothing
        Private _Font As Font = Nothing

        ''' <summary>
        ''' Fills the cell (highlight colours when its code equals _SelPos), draws the code label in
        ''' the top-right corner when the cell is wide enough, then draws the character itself
        ''' through DrawTextOnControl.
        ''' </summary>
        Public Sub Repaint(ByVal g As Graphics)
            Dim sbkColor As New System.Drawing.SolidBrush(Color.White)
            Dim sForeColor As New System.Drawing.SolidBrush(Color.Silver)
            Dim stringFormat As New System.Drawing.StringFormat()
            Dim DisplayFont As System.Drawing.Font
            Dim sCharacter As String = ""
            Dim Xpos As Integer
            Dim Ypos As Integer
            Dim gdiFont As Font
            Dim keyCode As String = ""
            Dim keyExists As Boolean
            Dim uCode As String = ""
            Dim uExists As Boolean
            Dim charHandle As Long = 0
            Dim idx As Integer = 0
            Dim x As Integer
            Dim y As Integer
            Dim l As Integer

            If IsNothing(g) Then Exit Sub
            If IsNothing(_LogFont) Then Exit Sub
            If IsNothing(_rect) Then Exit Sub
            ' LoadCharacterMap fills both tables in the constructor, so their first entries are
            ' the readiness test.
            If IsNothing(_CP(0)) Then Exit Sub
            If IsNothing(_CpAnsi(0)) Then Exit Sub
            If IsNothing(_BackColor) Then _BackColor = Color.White

            ' The fill is clipped to the cell so it cannot spill onto the grid lines; the clip is
            ' reset before the text is drawn.
            g.Clip = New Region(_rect)
            If _ANSI = _SelPos Then
                sbkColor.Color = SystemColors.Highlight
                sForeColor.Color = SystemColors.HighlightText
            Else
                sbkColor.Color = _BackColor
                sForeColor.Color = Color.Silver
            End If

            g.FillRectangle(sbkColor, _rect)
            g.ResetClip()

            ' The label appears only on cells wider than 60 pixels. For example, a 400-pixel panel
            ' with grid size 4 gives 100-pixel cells and shows labels; grid size 8 gives 50 and
            ' hides them.
            If _CellWidth > 60 And _ANSI <= 255 Then
                If _DrawAnsiCode Or _DrawUnicodeCode Then
                    If IsNothing(_Keyfont) Then _Keyfont = New Font("fixedsys", 8, FontStyle.Regular, GraphicsUnit.Pixel)
                    keyCode = ""
                    If _DrawAnsiCode Then keyCode = CStr(_ANSI)
                    If _DrawUnicodeCode Then
                        If Not IsNothing(_LogFont.elfLogFont.lfCharSet) Then
                            ' Symbol fonts are looked up in _CpAnsi, which the constructor always
                            ' loads from western_1252, instead of the map chosen through
                            ' pCharacterMapID.
                            If _LogFont.elfLogFont.lfCharSet = eCharacterSet.SYMBOL_CHARSET Then    'What?  This is a symbol font, value must be 2.  Ignore false translations
                                uCode = _CpAnsi(_ANSI).pShortHex
                            Else
                                uCode = _CP(_ANSI).pShortHex
                            End If
                        End If
                    Else
                        uCode = ""
                    End If

                    ' The separator is added only when both parts are present, giving "<ansi> |
                    ' <hex>" with both options on, or either part alone.
                    keyCode = keyCode & IIf(keyCode.Length > 0 And uCode.Length > 0, " | ", "") & uCode
                    ' Far alignment with X at the cell's right edge minus 2 right-justifies the
                    ' label against the border.
                    stringFormat.Alignment = StringAlignment.Far
                    Xpos = _rect.Right - 2
                    Ypos = _rect.Top + 2
                    ' A failure drawing the label is swallowed so the character below is still
                    ' drawn.
                    Try
                        g.DrawString(keyCode, _Keyfont, sForeColor, Xpos, Ypos, stringFormat)
                    Catch ex As Exception
                    End Try
                End If
            End If

            ' Codes above 255 have no table entry, so such a cell stays blank. This can happen in
            ' the first SetCharPosition case: a 15×15 grid runs from 33 to 257.
            If _ANSI <= 255 Then
                If Not IsNothing(_LogFont.elfLogFont.lfCharSet) Then
                    If _LogFont.elfLogFont.lfCharSet = eCharacterSet.SYMBOL_CHARSET Then    'What?  This is a symbol font, value must be 2.  Ignore false translations
                        sCharacter = _CpAnsi(_ANSI).sCharacter
                    Else
                        sCharacter = _CP(_ANSI).sCharacter
                    End If
                Else
                    sCharacter = _CP(_ANSI).sCharacter
                End If
                DrawTextOnControl(g, _rect, sCharacter)
            ElseIf _ANSI > 255 Then
                If Not IsNothing(_Keyfont) Then
                    _Keyfont.Dispose()
                End If
            End If

            If Not IsNothing(sbkColor) Then
                sbkColor.Dispose()
            End If

            If Not IsNothing(sForeColor) Then
                sForeColor.Dispose()
            End If

            If Not IsNothing(stringFormat) Then
                stringFormat.Dispose()
            End If

        End Sub

        ''' <summary>
        ''' Draws one character centred in pRect using raw GDI on the Graphics' HDC. A font is
        ''' created from _LogFont scaled to _PointSize, the glyph is checked, output is clipped to
        ''' the cell, and the optional shadow is drawn before the character. pSampleText is ByRef
        ''' and is cleared when the font lacks the glyph.
        ''' </summary>
        Private Sub DrawTextOnControl(ByVal pG As Graphics, ByVal pRect As Rectangle, ByRef pSampleText As String)
            Dim DisplayFont As Font
            Dim hFont As Integer
            Dim ret As Integer
            Dim rect As RECT = New RECT()
            Dim oldFont As Integer
            Dim drawformat As Integer
            Dim origXPos As Integer
            Dim origYPos As Integer
            Dim dpi As Integer
            Dim gName As String
            Dim keyCode As String
            Dim keyExists As Boolean
            Dim uCode As String
            Dim uExists As Boolean
            Dim origText As String = pSampleText
            Dim dpiX As Integer
            Dim glyphs() As Integer
            Dim hDC As IntPtr
            Dim r1 As Long
            Dim r3 As IntPtr

            ' DPI is read before GetHdc because the Graphics must not be used while its HDC is
            ' held.
            dpi = CInt(pG.DpiY)
            hDC = pG.GetHdc()

            ' TA_CENTER makes the x passed to TextOut the horizontal centre of the glyph, which is
            ' what origXPos computes. Both settings are made before SaveDC, so RestoreDC does not
            ' undo them.
            ret = SetTextAlign(hDC, TA_CENTER)
            ret = SetBkMode(hDC, TEXT_TRANSPARENT)

            ' Points to pixels: 30 points at 96 DPI gives 40. This writes into the Shared
            ' _LogFont, so pLogfont afterwards returns the altered height and width.
            _LogFont.elfLogFont.lfHeight = CInt((_PointSize * dpi / 72))
            _LogFont.elfLogFont.lfWidth = 0
            _LogFont.elfLogFont.lfQuality = 4

            hFont = CreateFontIndirect(_LogFont)

            oldFont = SelectObject(hDC, hFont)

            ReDim glyphs(0)
            ' Only one glyph index is read, so only the first character is checked. An index of 0
            ' means the font has no such glyph, and the text is emptied so nothing is drawn. The
            ' check is skipped when the font's full name is empty.
            GetGlyphIndicesW(hDC, pSampleText, pSampleText.Length, glyphs(0))
            If pSampleText.Length > 0 And _LogFont.elfFullName.Length > 0 Then
                If glyphs(0) = 0 Then               'Font does not contain requested glyph
                    pSampleText = ""
                End If
            End If

            ' Centre of a cell at X 2 with Width 97: 2 + 48.5 = 50.5, which CInt rounds to 50. Y
            ' is the vertical centre minus half the font height; for Y 2, Height 97 and lfHeight
            ' 40: 2 + 48.5 − 20 = 30.5, which rounds to 30.
            origXPos = CInt(pRect.Left + (pRect.Width / 2))
            origYPos = CInt(pRect.Top + ((pRect.Height / 2) - (_LogFont.elfLogFont.lfHeight / 2)))

            ' The DC state is saved before the clip region is selected, so RestoreDC removes the
            ' clip again before the HDC goes back to the Graphics.
            Dim hDCSave As Integer = CType(SaveDC(hDC), Integer)
            r3 = CreateRectRgn(pRect.X, pRect.Y, pRect.X + pRect.Width, pRect.Y + pRect.Height)
            r1 = SelectClipRgn(hDC, r3)

            ' The shadow is drawn first, in silver, offset 3 pixels right and down, so the main
            ' glyph is painted over it. Both TextOut calls pass a count of 1.
            If _DrawDropShadow And pSampleText.Length > 0 Then
                ret = SetTextColor(hDC, RGB(Color.Silver.R, Color.Silver.G, Color.Silver.B))
                ret = TextOut(hDC, CInt(origXPos + 3), CInt(origYPos + 3), pSampleText, 1)
            End If

            ' The selected cell's glyph uses the highlight text colour to contrast with the
            ' highlight fill that Repaint drew.
            If _ANSI = _SelPos Then
                ret = SetTextColor(hDC, RGB(SystemColors.HighlightText.R, SystemColors.HighlightText.G, SystemColors.HighlightText.B))
            Else
                ret = SetTextColor(hDC, RGB(_ForeColor.R, _ForeColor.G, _ForeColor.B))
            End If

            If pSampleText.Length > 0 Then
                ret = TextOut(hDC, CInt(origXPos), CInt(origYPos), pSampleText, 1)
            End If

            ' The original font is selected back before the created one is deleted, because GDI
            ' should not delete a font that is still selected into a DC.
            ret = SelectObject(hDC, oldFont)
            ret = DeleteObject(hFont)

            ' SelectClipRgn copies the region into the DC, so the region handle can be deleted
            ' here.
            ret = DeleteObject(r3)
            ret = RestoreDC(hDC, hDCSave)

            hFont = 0
            ' GetHdc must be paired with ReleaseHdc before the caller draws the next cell with the
            ' same Graphics.
            pG.ReleaseHdc(hDC)

        End Sub
    End Class

    ''' <summary>
    ''' The array is indexed (row, column). Its dimensions come from the Shared _Rows and _Cols, so
    ''' it must be rebuilt whenever those change.
    ''' </summary>
    Private aCells(,) As cCell = New cCell(1, 1) {}
    Private _AutoRedraw As Boolean = True

    Public Event ePanelDoubleClick(ByRef pSelectedAnsiCode As Integer)
    Public Event ePanelRightClick(ByVal pSelectedAnsiCode As Integer, ByVal pLocation As Point)
    Public Event eControlLoading(ByVal pMessage As String)

    ''' <summary>
    ''' These are Shared, so grid size, selection, colours and font apply to every instance of the
    ''' control at once. _CellWidth and _Cellheight are recomputed on each Paint from the panel
    ''' size.
    ''' </summary>
    Private Shared _gridsize As Integer = 4
    Private Shared _Cols As Integer = 4
    Private Shared _Rows As Integer = 4
    Private Shared _CellWidth As Integer = 0
    Private Shared _Cellheight As Integer = 0
    Private Shared _CharPos As Integer = 65
    ''' <summary>
    ''' -1 means nothing is selected, so no cell matches it in Repaint or GetCurrentCell.
    ''' </summary>
    Private Shared _SelPos As Integer = -1
    Private Shared _PointSize As Integer = 30
    Private Shared _ForeColor As Color = SystemColors.WindowText
    Private Shared _BackColor As Color = SystemColors.Window
    Private Shared _DrawDropShadow As Boolean = False
    Private Shared _LogFont As ENUMLOGFONT = Nothing
    Private Shared _hFont As Integer = 0
    Private Shared _Margin As Integer = 0
    ''' <summary>
    ''' _CP follows _MapID and _CharacterSet. _CpAnsi is always loaded from western_1252 and is used
    ''' for symbol-charset fonts.
    ''' </summary>
    Private Shared _CP(255) As cUnicodeMap
    Private Shared _CpAnsi(255) As cUnicodeMap
    Private Shared _MapID As eCharacterMap = eCharacterMap.western_1252
    Private Shared _CharacterSet As eCharacterSet = eCharacterSet.ANSI_CHARSET
    Private Shared _DrawAnsiCode As Boolean = True      'Draw the ANSI code in the upper right corner of each cell
    Private Shared _DrawUnicodeCode As Boolean = False

#End Region

    ''' <summary>
    ''' Creates the default 4×4 cells and loads both tables. The cells keep code 0 and empty
    ''' rectangles until the Load handler and the first Paint run.
    ''' </summary>
    Public Sub New()

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        ReDim aCells(_Rows - 1, _Cols - 1)
        BuildCellArray()
        Call LoadCharacterMap(eCharacterMap.western_1252, _CharacterSet, _CpAnsi)
        Call LoadCharacterMap(_MapID, _CharacterSet, _CP)

    End Sub

    ''' <summary>
    ''' Rebuilds the cells from the current Shared size and assigns their codes. The invalidation
    ''' makes Paint give them rectangles and draw them.
    ''' </summary>
    Private Sub ctlCharMap_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        BuildCellArray()
        SetCharPosition()
        pnlChart.Invalidate()
    End Sub

    Public Property pDrawUnicodeCode() As Boolean
        Get
            Return _DrawUnicodeCode

        End Get
        Set(ByVal value As Boolean)
            _DrawUnicodeCode = value
            RepaintCellContents()

        End Set
    End Property


    Public Property pDrawAnsiCode() As Boolean
        'Draw the ANSI code in the upper right corner of each cell
        Get
            Return _DrawAnsiCode

        End Get
        Set(ByVal value As Boolean)
            _DrawAnsiCode = value
            RepaintCellContents()

        End Set
    End Property

    ''' <summary>
    ''' Only stores the value; it takes effect the next time pCharacterMapID is set, so set this
    ''' first.
    ''' </summary>
    Public Property pCharacterSet() As Byte
        'CharacterSet value should correspond to lfCharSet
        Get
            Return CType(_CharacterSet, Byte)

        End Get
        Set(ByVal value As Byte)
            _CharacterSet = CType(value, eCharacterSet)

        End Set
    End Property

    Public Property pCharacterMapID() As eCharacterMap
        Get
            Return _MapID

        End Get
        Set(ByVal value As eCharacterMap)
            ' Reloads _CP using the current _CharacterSet, then redraws.
            _MapID = value
            Call LoadCharacterMap(_MapID, _CharacterSet, _CP)
            RepaintCellContents()

        End Set
    End Property

    Public Property pForeColor() As Color
        Get
            Return _ForeColor

        End Get
        Set(ByVal value As Color)
            _ForeColor = value
            RepaintCellContents()

        End Set
    End Property

    Public Property pBackColor() As Color
        Get
            Return _BackColor

        End Get
        Set(ByVal value As Color)
            _BackColor = value
            RepaintCellContents()

        End Set
    End Property

    ''' <summary>
    ''' This gates only RepaintCellContents; Paint, pGridSize and clicks still draw when it is
    ''' False.
    ''' </summary>
    Public Property pAutoRedraw() As Boolean
        Get
            Return _AutoRedraw

        End Get
        Set(ByVal value As Boolean)
            _AutoRedraw = value

        End Set
    End Property

    Public Property pDrawDropShadow() As Boolean
        Get
            Return _DrawDropShadow

        End Get
        Set(ByVal value As Boolean)
            _DrawDropShadow = value
            RepaintCellContents()

        End Set
    End Property

    Public Property pLogfont() As ENUMLOGFONT
        Get
            Return _LogFont

        End Get
        Set(ByVal value As ENUMLOGFONT)
            ' Does not redraw. Call RepaintCellContents afterwards. lfHeight, lfWidth and
            ' lfQuality are overwritten at draw time.
            _LogFont = value

        End Set
    End Property

    Public ReadOnly Property pSelectedCharVal() As Integer
        Get
            Return CInt(_SelPos)

        End Get
    End Property

    Public ReadOnly Property pSelectedCharString() As String
        Get
            Dim sCharacter As String = ""

            ' Returns an empty string when nothing is selected (-1) or the code is outside the
            ' 256-entry tables.
            If _SelPos < 0 Or _SelPos > 255 Then Return sCharacter
            If _LogFont.elfLogFont.lfCharSet = eCharacterSet.SYMBOL_CHARSET Then
                'What?  This is a symbol font, value must be 2.  Ignore false translations
                sCharacter = _CpAnsi(_SelPos).sCharacter
            Else
                sCharacter = _CP(_SelPos).sCharacter
            End If
            Return sCharacter

        End Get
    End Property

    Public Property pGridSize() As Integer
        Get
            Return _gridsize

        End Get

        Set(ByVal value As Integer)
            ' Rows and columns always equal the grid size. The rebuilt cells have no rectangles
            ' yet, so the panel is invalidated to let Paint size and draw them.
            _gridsize = value
            _Rows = value
            _Cols = value
            BuildCellArray()
            SetCharPosition()
            pnlChart.Invalidate()

        End Set
    End Property

    Public Property pCharPosition() As Integer
        Get
            Return _CharPos

        End Get
        Set(ByVal value As Integer)
            ' Codes change but the rectangles are kept from the last Paint, so the cells are
            ' redrawn in place.
            _CharPos = value
            SetCharPosition()
            RepaintCellContents()

        End Set
    End Property

    Public Property pPointSize() As Integer
        Get
            Return _PointSize

        End Get
        Set(ByVal value As Integer)
            _PointSize = value
            RepaintCellContents()

        End Set
    End Property

#Region "Panel Events"
    Private Sub pnlChart_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles pnlChart.DoubleClick

        ' EventArgs has no location here, so the current mouse position is converted to panel
        ' coordinates.
        Dim pLoc As Point = pnlChart.PointToClient(Control.MousePosition)
        Dim rc As Rectangle
        Dim g As Graphics = pnlChart.CreateGraphics()
        ' The previously selected cell is found before _SelPos changes, so it can be redrawn
        ' without its highlight.
        Dim CurCell As cCell = GetCurrentCell()
        Dim targetCell As cCell = GetClickedCell(pLoc)

        If IsNothing(targetCell) Then
            g.Dispose()
            Exit Sub
        Else
            _SelPos = targetCell._ANSI
            If Not IsNothing(CurCell) Then
                CurCell.Repaint(g)
            End If
            targetCell.Repaint(g)
            g.Dispose()
            RaiseEvent ePanelDoubleClick(targetCell._ANSI)

        End If

    End Sub

    ''' <summary>
    ''' Any button moves the selection; only the right button raises ePanelRightClick, with the
    ''' panel-relative location.
    ''' </summary>
    Private Sub pnlChart_MouseUP(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles pnlChart.MouseUp

        Dim x As Integer = e.X
        Dim y As Integer = e.Y
        Dim pLoc As Point = e.Location
        Dim rc As Rectangle
        Dim g As Graphics = pnlChart.CreateGraphics()
        Dim CurCell As cCell = GetCurrentCell()
        Dim targetCell As cCell = GetClickedCell(pLoc)

        If IsNothing(targetCell) Then
            g.Dispose()
            Exit Sub
        Else
            _SelPos = targetCell._ANSI
            If Not IsNothing(CurCell) Then
                CurCell.Repaint(g)
            End If
            targetCell.Repaint(g)
            g.Dispose()
            If e.Button = Windows.Forms.MouseButtons.Right Then
                RaiseEvent ePanelRightClick(targetCell._ANSI, e.Location)
            End If
        End If

    End Sub

    Private Sub pnlChart_Paint(ByVal sender As System.Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles pnlChart.Paint
        Dim g As Graphics = e.Graphics
        Dim cw As Integer = pnlChart.Height
        Dim ch As Integer
        Dim Xpos As Integer
        Dim Ypos As Integer
        Dim x As Integer
        Dim y As Integer

        ch = pnlChart.Width
        ' The cell size uses integer division, so leftover pixels at the right and bottom belong
        ' to no cell. For example, a panel 403 wide with grid size 4 gives 100-pixel cells and 3
        ' spare pixels.
        _Cols = _gridsize
        _Rows = _gridsize
        _CellWidth = pnlChart.Width \ _gridsize
        _Cellheight = pnlChart.Height \ _gridsize

        ' Lines are drawn at multiples of the cell size starting from 1, so there is no line at 0.
        ' For 100-pixel cells they fall at 100, 200, 300 and 400.
        For y = 1 To _Rows
            Ypos = y * _Cellheight
            g.DrawLine(Pens.Silver, 0, Ypos, _Cols * _CellWidth, Ypos)
        Next
        For x = 1 To _Cols
            Xpos = x * _CellWidth
            g.DrawLine(Pens.Silver, Xpos, 0, Xpos, _Rows * _Cellheight)
        Next

        For y = 0 To _Rows - 1
            For x = 0 To _Cols - 1
                ' The 2-pixel inset and the size minus 3 keep each cell off the lines: with
                ' 100-pixel cells, cell 0 covers pixels 2 to 98, the line is at 100, and the next
                ' cell starts at 102.
                aCells(y, x)._rect.X = (x * _CellWidth) + 2
                aCells(y, x)._rect.Y = (y * _Cellheight) + 2
                aCells(y, x)._rect.Height = _Cellheight - 3
                aCells(y, x)._rect.Width = _CellWidth - 3
            Next
        Next

        For y = 0 To _Rows - 1
            For x = 0 To _Cols - 1
                aCells(y, x).Repaint(g)
            Next
        Next

    End Sub
#End Region

#Region "Private functions"

    ''' <summary>
    ''' Assigns consecutive codes across the grid row by row, with CellCount = gridsize². The first
    ''' matching Case wins. With grid size 4 (16 cells): _CharPos 10 gives 33–48, _CharPos 65 gives
    ''' 65–80, and _CharPos 250 gives 240–255.
    ''' </summary>
    Private Sub SetCharPosition()
        Dim CellCount As Integer = CInt(_gridsize ^ 2)
        Dim x As Integer
        Dim y As Integer
        Dim Ansi As Integer

        Select Case _CharPos
            ' Small positions snap the grid to start at 33.
            Case Is <= CellCount               'Use Alpha position
                Ansi = 33
                For y = 0 To _Rows - 1
                    For x = 0 To _Cols - 1
                        aCells(y, x)._ANSI = Ansi
                        Ansi += 1
                    Next
                Next
            ' The block starts at _CharPos and fits below 256. The upper bound 255 − CellCount
            ' leaves the last cell at 254 at most.
            Case (CellCount + 1) To (255 - CellCount)
                Ansi = 1
                For y = 0 To _Rows - 1
                    For x = 0 To _Cols - 1
                        aCells(y, x)._ANSI = _CharPos + Ansi - 1
                        Ansi += 1
                    Next
                Next
            ' This range overlaps the previous one by two values, which the earlier Case takes.
            ' The block here always ends at 255.
            Case Is >= (255 - (CellCount + 1))
                Ansi = 1
                For y = 0 To _Rows - 1
                    For x = 0 To _Cols - 1
                        aCells(y, x)._ANSI = 255 - CellCount + Ansi
                        Ansi += 1
                    Next
                Next
        End Select

    End Sub

    ''' <summary>
    ''' Draws the cells over their current rectangles, without grid lines, outside the paint cycle.
    ''' The drawing is not retained, so the next Paint redraws everything from the shared state.
    ''' </summary>
    Public Sub RepaintCellContents()

        If Not _AutoRedraw Then Exit Sub
        Dim g As Graphics
        Dim x As Integer
        Dim y As Integer

        g = pnlChart.CreateGraphics
        For y = 0 To _Rows - 1
            For x = 0 To _Cols - 1
                aCells(y, x).Repaint(g)
            Next
        Next
        g.Dispose()

    End Sub

    ''' <summary>
    ''' Returns the cell whose code equals _SelPos, or Nothing when the selection is not on the
    ''' current grid. Codes within a grid are consecutive, so at most one cell matches.
    ''' </summary>
    Private Function GetCurrentCell() As cCell
        Dim x As Integer
        Dim y As Integer
        Dim rCell As cCell = Nothing

        For y = 0 To _Rows - 1
            For x = 0 To _Cols - 1
                If aCells(y, x)._ANSI = _SelPos Then
                    rCell = aCells(y, x)
                End If
            Next
        Next

        Return rCell
    End Function

    ''' <summary>
    ''' Clicks on grid lines or the inset margins fall in no rectangle and return Nothing, so the
    ''' click is ignored.
    ''' </summary>
    Private Function GetClickedCell(ByVal pLoc As Point) As cCell
        Dim x As Integer
        Dim y As Integer
        Dim rCell As cCell = Nothing

        For y = 0 To _Rows - 1
            For x = 0 To _Cols - 1
                If aCells(y, x)._rect.Contains(pLoc) Then
                    rCell = aCells(y, x)
                End If
            Next
        Next
        Return rCell
    End Function

    ''' <summary>
    ''' New cells start with code 0 and an empty rectangle until SetCharPosition and Paint fill them
    ''' in.
    ''' </summary>
    Private Sub BuildCellArray()
        Dim y, x As Integer

        ReDim aCells(_Rows - 1, _Cols - 1)
        For y = 0 To _Rows - 1
            For x = 0 To _Cols - 1
                aCells(y, x) = New cCell()
            Next
        Next

    End Sub

#End Region

End Class
End Namespace
