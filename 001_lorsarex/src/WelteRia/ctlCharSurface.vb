' A user control that paints one character, picked by a numeric code, large and centred, with an
' optional silver drop shadow and an optional small code label in the top-right corner. On Load it
' fills two 256-entry lookup tables through LoadCharacterMap: _CpAnsi always with western_1252 and
' _CP with the map chosen by pCharacterMapID. Drawing and pCharString choose between the tables by
' whether the API font's lfCharSet is ANSI_CHARSET. Paint draws through GDI on the device context
' when pUseWin32 is set, or through the managed font otherwise. The code label also needs
' bHasGlyph, which only the GDI path sets.
Namespace WelteRia
Public Class ctlCharSurface

   Private Const LF_FACESIZE As Byte = 32
   Private Const LF_FULLFACESIZE As Byte = 64

   ''' <summary>
   ''' Width and Height count both edges, so Left 0 and Right 9 give a width of 10, while
   ''' ToRectangle keeps the same edges and its Rectangle reports a width of 9.
   ''' </summary>
   Public Structure RECT
      Dim Left As Int32
      Dim Top As Int32
      Dim Right As Int32
      Dim Bottom As Int32
      Sub New(ByVal pLeft As Int32, ByVal pTop As Int32, ByVal pRight As Int32, ByVal pBottom As Int32)
         Left = pLeft
         Top = pTop
         Right = pRight
         Bottom = pBottom
      End Sub
      Public ReadOnly Property Height() As Int32 ' calculated height
         Get
            Return Bottom - Top + 1
         End Get
      End Property
      Public ReadOnly Property Width() As Int32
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
         With sourceRect
            Return Rectangle.FromLTRB(.Left, .Top, .Right, .Bottom)
         End With
      End Function
      Public Shared Function FromRectangle(ByVal r As Rectangle) As RECT
         Return New RECT(r.Left, r.Top, r.Right, r.Bottom)
      End Function
   End Structure


   '======================================================
   Private Declare Function SetTextAlign Lib "gdi32" (ByVal hdc As IntPtr, ByVal wFlags As Integer) As Integer
   Private Declare Function SetTextColor Lib "gdi32" (ByVal hdc As IntPtr, ByVal crColor As Integer) As Integer
   Private Declare Function SetBkColor Lib "gdi32" (ByVal hDC As IntPtr, ByVal crColor As Integer) As Integer
   Private Declare Function SetBkMode Lib "gdi32" (ByVal hDC As IntPtr, ByVal nBkMode As Integer) As Integer
   ''' <summary>
   ''' Returns the new font handle as an Integer; DrawTextOnControl selects it into the device
   ''' context and deletes it after drawing.
   ''' </summary>
   Private Declare Function CreateFontIndirect Lib "gdi32" Alias "CreateFontIndirectA" (ByRef pLogfont As ENUMLOGFONT) As Integer
   Private Declare Function GetClientRect Lib "user32" (ByVal hWnd As IntPtr, ByVal lpRect As RECT) As Integer
   Private Declare Function SelectObject Lib "gdi32" (ByVal hdc As IntPtr, ByVal hObject As Integer) As Integer
   Private Declare Function DeleteObject Lib "gdi32" (ByVal hObject As Integer) As Integer
   Private Declare Unicode Function TextOut Lib "gdi32" Alias "TextOutW" (ByVal hdc As IntPtr, ByVal x As Integer, ByVal y As Integer, ByVal lpString As String, ByVal nCount As Integer) As Integer


   ''' <summary>
   ''' pgi is a single Integer passed by reference, and it receives the glyph index of the first
   ''' character.
   ''' </summary>
   Private Declare Unicode Function GetGlyphIndicesW Lib "gdi32.dll" (ByVal hdc As IntPtr, ByVal s As String, ByVal c As Integer, ByRef pgi As Integer, ByVal fl As Integer) As Integer
   ''' <summary>
   ''' With this flag GDI writes &amp;HFFFF for a character the font lacks, instead of the index of
   ''' the font's default glyph.
   ''' </summary>
   Private Const GGI_MARK_NONEXISTING_GLYPHS As Integer = &H1

   ''' <summary>
   ''' Values passed to SetBkMode; transparent mode leaves the pixels behind each glyph unpainted,
   ''' so the control's back colour shows through.
   ''' </summary>
   Public Const TEXT_TRANSPARENT = 1
   Public Const TEXT_OPAQUE = 2


   Private Declare Function GetWindowDC Lib "user32" (ByVal hWnd As IntPtr) As IntPtr

   ' MISC
   Private Const TA_BASELINE = &H18
   Private Const TA_TOP = &H0
   ''' <summary>
   ''' TA_CENTER combined with TA_TOP (zero) makes TextOut's x the horizontal centre and its y the
   ''' top of the text cell, which the vertical centring in DrawTextOnControl relies on.
   ''' </summary>
   Private Const TA_CENTER = &H6
   Private Const TA_LEFT = &H0
   Private Const TA_RIGHT = &H2
   Private Const TA_BOTTOM = &H8

#Region " Declarations"
   ''' <summary>
   ''' The size is in points: the GDI path converts it to pixels at each paint, and the managed font
   ''' is built with it directly.
   ''' </summary>
   Private mnFontSize As Int32 = 72
   Private mnCharVal As Int32 = 65
   Private msFontName As String = "Tahoma"
   Private mnBackColor As Color = Color.White
   Private mnTextColor As Color = Color.Black
   Private mbDrawDropShadow As Boolean = True
   Private mbDrawAnsiCode As Boolean = True
   Private mbDrawUnicodeCode As Boolean = False
   Private moFont As Font
   ''' <summary>
   ''' Both drawing paths in Paint are skipped while elfFullName is Nothing, as it is in a default
   ''' structure.
   ''' </summary>
   Private moEnumLogFont As ENUMLOGFONT = Nothing
   Private mbUseWin32 As Boolean = True
   Private mnBorderStyle As BorderStyle = BorderStyle.Fixed3D
   ''' <summary>
   ''' Set only by DrawTextOnControl, so it keeps the result of the last GDI draw and stays False
   ''' until one has run.
   ''' </summary>
   Private bHasGlyph As Boolean = False

#End Region '"Declarations

   ''' <summary>
   ''' Indexed 0 to 255 by character code; entries are read for their sCharacter and pShortHex
   ''' members.
   ''' </summary>
   Private _CP((255)) As cUnicodeMap
   Private _CpAnsi((255)) As cUnicodeMap
   Private _MapID As eCharacterMap = eCharacterMap.western_1252
   Private _CharacterSet As eCharacterSet = eCharacterSet.ANSI_CHARSET

   Public Sub New()

      ' This call is required by the Windows Form Designer.
      InitializeComponent()

      ' Add any initialization after the InitializeComponent() call.

   End Sub
   Public Event CharacterPanelClick(ByVal pCharSurface As ctlCharSurface)
   Public Event CharacterPanelDoubleClick(ByVal pCharSurface As ctlCharSurface)
   Public Event CharacterPanelRightClick(ByVal pLoc As Point)
   Private Sub ctlCharPanel_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
      Me.BackColor = mnBackColor

      ' The tables are filled only here and in the pCharacterMapID setter, so lookups must come
      ' after Load.
      LoadCharacterMap(eCharacterMap.western_1252, _CharacterSet, _CpAnsi)
      LoadCharacterMap(_MapID, _CharacterSet, _CP)
   End Sub

   Private Sub pnlDrawing_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Click
      RaiseEvent CharacterPanelClick(Me)
   End Sub

   Private Sub pnlDrawing_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.DoubleClick
      RaiseEvent CharacterPanelDoubleClick(Me)
   End Sub
   Private Sub ctlCharSurface_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Me.MouseUp
      If e.Button = MouseButtons.Right Then
         RaiseEvent CharacterPanelRightClick(e.Location)
      End If
   End Sub
   Private Sub ctlCharSurface_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
      Dim g As Graphics = e.Graphics
      Dim r As Rectangle = New Rectangle(0, 0, Me.Width, Me.Height)
      Dim rClipArea As Rectangle = New Rectangle
      Dim bHasEnum As Boolean = Not IsNothing(moEnumLogFont.elfFullName)
      If bHasEnum Then ' is a valid font
         If mbUseWin32 Then
            DrawTextOnControl(e.Graphics, r)
         Else
            If Not moFont Is Nothing Then
               ' The managed path converts the code with Chr rather than through the lookup
               ' tables. It centres the text by its measured size: a 200-pixel-wide control and an
               ' 80-pixel-wide string give lX = 100 - 40 = 60.
               Dim sTxt As String = Chr(mnCharVal)
               Dim lW As Int32 = CType(g.MeasureString(sTxt, moFont).Width, Int32)
               Dim lH As Int32 = CType(g.MeasureString(sTxt, moFont).Height, Int32)
               Dim lX As Int32 = CType(Me.Size.Width / 2 - (lW / 2), Int32)
               Dim lY As Int32 = CType(Me.Size.Height / 2 - (lH / 2), Int32)
               Using oTextBrush As New SolidBrush(mnTextColor)
                  e.Graphics.DrawString(sTxt, moFont, oTextBrush, lX, lY)
               End Using
            End If
         End If
      End If
      ' The label appears only after a GDI draw has found a glyph for the character.
      If (mbDrawAnsiCode Or mbDrawUnicodeCode) And bHasEnum And bHasGlyph Then
         Dim f As Font = New Font("Tahoma", 10)
         Dim sC As String = ""
         Dim sCHex As String = ""
         Dim sU As String = ""

         If mbDrawAnsiCode Then
            sC = mnCharVal.ToString
         End If
         If mbDrawUnicodeCode Then
            ' The hex text comes from the same table the glyph was drawn from, chosen by the
            ' font's character set.
            If moEnumLogFont.elfLogFont.lfCharSet = eCharacterSet.ANSI_CHARSET Then
               sU = _CpAnsi(pCharVal).pShortHex
            Else
               sU = _CP(pCharVal).pShortHex
            End If
         End If
         ' With both flags the label is the decimal code, " | ", then the hex text; with one flag
         ' it is only that part.
         sC = sC & IIf((sC.Length > 0 And sU.Length > 0), " | ", "") & sU
         Dim b As SolidBrush
         ' Comparing ARGB values lets a highlighted background get the highlight text colour, so
         ' the label stays readable.
         If mnBackColor.ToArgb = SystemColors.Highlight.ToArgb Then
            b = New SolidBrush(SystemColors.HighlightText)
         Else
            b = New SolidBrush(Color.Silver)
         End If
         ' Right-aligns the label with a 6-pixel margin: a 200-pixel control and a 40-pixel label
         ' give dX = 154.
         Dim dX As Int32 = CType(Me.Size.Width - (g.MeasureString(sC, f).Width + 6), Int32)
         Dim dY As Int32 = 1
         If sC.Length > 0 Then
            e.Graphics.DrawString(sC, f, b, dX, dY)
         End If
         f.Dispose()
         f = Nothing
         b.Dispose()
         b = Nothing
      End If
      ' When the background is the highlight colour, white lines are drawn just inside the edges
      ' as a selection frame. This test uses Color equality, which in .NET also compares whether
      ' the colour is a named system colour.
      If mnBackColor = SystemColors.Highlight Then
         rClipArea = New Rectangle
         e.Graphics.DrawLine(Pens.White, 1, 0, Me.Width - 2, 0)
         e.Graphics.DrawLine(Pens.White, Me.Size.Width - 5, 1, CType(Me.Size.Width - 5, Int32), CType(Me.Size.Height - 4, Int32))
         e.Graphics.DrawLine(Pens.White, 1, CType(Me.Size.Height - 5, Int32), Me.Width - 2, CType(Me.Size.Height - 5, Int32))
         e.Graphics.DrawLine(Pens.White, 1, 1, 1, CType(Me.Size.Height - 4, Int32))
      End If


      If Not IsNothing(r) Then r = Nothing
      If Not IsNothing(rClipArea) Then rClipArea = Nothing

   End Sub

#Region " Properties "

   ''' <summary>
   ''' The setter reloads _CP using the current _CharacterSet, so pCharacterSet must be set before
   ''' this property for the new set to apply.
   ''' </summary>
   Public Property pCharacterMapID() As eCharacterMap
      Get
         Return _MapID
      End Get
      Set(ByVal value As eCharacterMap)
         _MapID = value
         LoadCharacterMap(_MapID, _CharacterSet, _CP)
      End Set
   End Property

   ''' <summary>
   ''' The stored set is read only when _CP is next loaded, either on Load or through the
   ''' pCharacterMapID setter.
   ''' </summary>
   Public Property pCharacterSet() As Byte
      Get
         Return CByte(_CharacterSet)
      End Get
      Set(ByVal value As Byte)
         _CharacterSet = value
      End Set
   End Property

   Public Property pBackColor() As Color
      Get
         Return mnBackColor
      End Get
      Set(ByVal Value As Color)
         mnBackColor = Value
         Me.BackColor = mnBackColor
         Me.Refresh()
      End Set
   End Property

   Public Property pTextColor() As Color
      Get
         Return mnTextColor
      End Get
      Set(ByVal Value As Color)
         mnTextColor = Value
         Me.Refresh()
      End Set
   End Property

   Public Property pDrawDropShadow() As Boolean
      Get
         Return mbDrawDropShadow
      End Get
      Set(ByVal Value As Boolean)
         mbDrawDropShadow = Value
         Me.Refresh()
      End Set
   End Property

   ''' <summary>
   ''' Does not repaint; the choice applies at the next Paint.
   ''' </summary>
   Public Property pUseWin32() As Boolean
      Get
         Return mbUseWin32
      End Get
      Set(ByVal Value As Boolean)
         mbUseWin32 = Value
      End Set
   End Property

   ''' <summary>
   ''' The GDI path reads the size at each paint; the managed font, if one exists, is rebuilt at the
   ''' new size and the old one is disposed.
   ''' </summary>
   Public Property pFontSize() As Int32
      Get
         Return mnFontSize
      End Get
      Set(ByVal Value As Int32)
         mnFontSize = Value
         If moFont Is Nothing Then Exit Property
         Dim oOldFont As Font = moFont
         moFont = New Font(moFont.FontFamily, mnFontSize, moFont.Style, GraphicsUnit.Point)
         oOldFont.Dispose()
         Me.Refresh()
      End Set
   End Property

   Public Property pCharVal() As Int32
      Get
         Return mnCharVal
      End Get
      Set(ByVal Value As Int32)
         mnCharVal = Value
         Me.Refresh()
      End Set
   End Property

   ''' <summary>
   ''' Reads from the table that matches the API font's character set, indexed by pCharVal.
   ''' </summary>
   Public ReadOnly Property pCharString() As String
      Get
         If Me.moEnumLogFont.elfLogFont.lfCharSet = eCharacterSet.ANSI_CHARSET Then
            Return _CpAnsi(pCharVal).sCharacter
         Else
            Return _CP(pCharVal).sCharacter
         End If

      End Get
   End Property

   Public Property pFontName() As String
      Get
         Return msFontName
      End Get
      Set(ByVal Value As String)
         msFontName = Value
      End Set
   End Property

   ''' <summary>
   ''' Only the family and style of the given font are kept. The size always comes from mnFontSize,
   ''' and the caller keeps ownership of the font it passed.
   ''' </summary>
   Public Property pGdiFont() As Font
      Get
         Return moFont
      End Get
      Set(ByVal Value As Font)
         If Value Is Nothing Then Exit Property
         Dim oOldFont As Font = moFont
         moFont = New Font(Value.FontFamily, mnFontSize, Value.Style, GraphicsUnit.Point)
         If oOldFont IsNot Nothing Then oOldFont.Dispose()
      End Set
   End Property

   ''' <summary>
   ''' The structure is stored by value, and DrawTextOnControl overwrites its height, width and
   ''' quality fields at every paint.
   ''' </summary>
   Public Property pApiFont() As ENUMLOGFONT
      Get
         Return moEnumLogFont
      End Get
      Set(ByVal value As ENUMLOGFONT)
         moEnumLogFont = value
      End Set
   End Property

   ''' <summary>
   ''' This setter and the next repaint through mRefreshFontDisplay, so the label updates at once.
   ''' </summary>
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
#End Region




   Public Sub mRefreshFontDisplay()
      Me.Refresh()
   End Sub

   ''' <summary>
   ''' FixedSingle shrinks the rectangle by one pixel because DrawRectangle covers width plus one.
   ''' Fixed3D draws a two-pixel bevel: colours 0 and 1 on the outer and inner top-left, and 2 and 3
   ''' on the bottom-right. A sunken border puts the dark colours top-left. Any other style draws
   ''' nothing.
   ''' </summary>
   Private Sub DrawBorder(ByVal gr As Graphics, ByVal rect As Rectangle, ByVal border_style As System.Windows.Forms.BorderStyle, Optional ByVal sunken As Boolean = True)
      Dim norm_color() As Color
      Dim normpen As Pen

      Select Case border_style
         Case Windows.Forms.BorderStyle.FixedSingle
            rect.Width = rect.Width - 1
            rect.Height = rect.Height - 1
            gr.DrawRectangle(Pens.Black, rect)

         Case Windows.Forms.BorderStyle.Fixed3D
#Region "Border Style - 3D"
            If sunken Then
               norm_color = New Color() {SystemColors.ControlDark, _
                                         SystemColors.ControlDarkDark, _
                                         SystemColors.ControlLightLight, _
                                         SystemColors.ControlLight}
            Else
               norm_color = New Color() {SystemColors.ControlLightLight, _
                                         SystemColors.ControlLight, _
                                         SystemColors.ControlDark, _
                                         SystemColors.ControlDarkDark}
            End If
            normpen = New Pen(norm_color(0))
            ' For a rectangle at 0,0 sized 100 by 50, this outer left line runs from (0,49) up to
            ' (0,0).
            gr.DrawLine(normpen, rect.X, rect.Y + rect.Height - 1, rect.X, rect.Y)
            gr.DrawLine(normpen, rect.X, rect.Y, rect.X + rect.Width - 1, rect.Y)
            normpen.Dispose()
            normpen = New Pen(norm_color(1))
            gr.DrawLine(normpen, rect.X + 1, rect.Y + rect.Height - 2, rect.X + 1, rect.Y + 1)
            gr.DrawLine(normpen, rect.X + 1, rect.Y + 1, rect.X + rect.Width - 2, rect.Y + 1)
            normpen.Dispose()

            normpen = New Pen(norm_color(2))
            gr.DrawLine(normpen, rect.X, rect.Y + rect.Height - 1, rect.X + rect.Width - 1, rect.Y + rect.Height - 1)
            gr.DrawLine(normpen, rect.X + rect.Width - 1, rect.Y + rect.Height - 1, rect.X + rect.Width - 1, rect.Y)
            normpen.Dispose()

            normpen = New Pen(norm_color(3))
            gr.DrawLine(normpen, rect.X + 1, rect.Y + rect.Height - 2, rect.X + rect.Width - 2, rect.Y + rect.Height - 2)
            gr.DrawLine(normpen, rect.X + rect.Width - 2, rect.Y + rect.Height - 2, rect.X + rect.Width - 2, rect.Y + 1)
            normpen.Dispose()

#End Region



      End Select

   End Sub
   ''' <summary>
   ''' Treats a glyph index of 0, or the &HFFFF mark that GDI gives for a missing glyph, as a
   ''' character the font has no glyph for.
   ''' </summary>
   Private Function HasGlyph(ByVal phDC As IntPtr, ByVal pString As String) As Boolean
      Dim llGlyph(0) As Int32
      ' Only one Integer is passed, so only the index of the first character is read.
      GetGlyphIndicesW(phDC, pString, pString.Length, llGlyph(0), GGI_MARK_NONEXISTING_GLYPHS)
      ' Glyph indices are 16-bit values, so only the low word is kept.
      Dim nGlyph As Int32 = llGlyph(0) And &HFFFF
      Return CBool(nGlyph > 0 And nGlyph <> &HFFFF)
   End Function
   ''' <summary>
   ''' Draws the current character with GDI: it fits the stored LOGFONT to the size and screen DPI,
   ''' selects a new font, and picks the text from a lookup table. It blanks the text when the font
   ''' has no glyph, then draws the shadow and the text, restores the old font and releases the
   ''' device context.
   ''' </summary>
   Private Sub DrawTextOnControl(ByVal pG As Graphics, ByVal pRect As Rectangle)
      If IsNothing(moEnumLogFont) Then Exit Sub
      Dim hDC As IntPtr
      Dim cF As Int32
      Dim cOldFont As Int32
      Dim bytret As Int32
      Dim dpi As Int32
      Dim sTxt As String = ""
      Dim lX As Int32
      Dim lY As Int32
      dpi = CType(pG.DpiY, Int32)

      hDC = pG.GetHdc()
      ' Converts points to pixels, so 72 points at 96 DPI gives 96; a positive lfHeight asks GDI
      ' for that cell height.
      moEnumLogFont.elfLogFont.lfHeight = CType(mnFontSize * dpi / 72, Int32)
      ' A width of zero lets GDI pick the width that matches the height.
      moEnumLogFont.elfLogFont.lfWidth = 0

      moEnumLogFont.elfLogFont.lfQuality = 4 'Antialiased image
      bytret = SetTextAlign(hDC, TA_CENTER)
      bytret = SetBkMode(hDC, TEXT_TRANSPARENT)
      cF = CreateFontIndirect(moEnumLogFont)
      ' The previous font is kept so it can be selected back before the new one is deleted.
      cOldFont = SelectObject(hDC, cF)
      If moEnumLogFont.elfLogFont.lfCharSet = eCharacterSet.ANSI_CHARSET Then
         sTxt = _CpAnsi(pCharVal).sCharacter
      Else
         sTxt = _CP(pCharVal).sCharacter
      End If
      ' The glyph check runs only when there is text and a non-empty face name; otherwise
      ' bHasGlyph keeps its previous value.
      If sTxt.Length > 0 And moEnumLogFont.elfFullName.Length > 0 Then
         bHasGlyph = HasGlyph(hDC, sTxt)
         If Not bHasGlyph Then
            sTxt = ""
         End If
      End If

      ' With a 200 by 150 control and a 96-pixel height, lX = 100 and lY = 75 - 48 = 27.
      lX = CType(pRect.Width / 2, Int32)
      lY = CType(pRect.Height / 2 - moEnumLogFont.elfLogFont.lfHeight / 2, Int32)


      ' The shadow is drawn first, 3 pixels down and right, so the main text covers it.
      If mbDrawDropShadow Then
         ' RGB packs the channels into the COLORREF layout that SetTextColor expects.
         bytret = SetTextColor(hDC, RGB(Color.Silver.R, Color.Silver.G, Color.Silver.B))
         bytret = TextOut(hDC, lX + 3, lY + 3, sTxt, sTxt.Length)
      End If
      bytret = SetTextColor(hDC, RGB(mnTextColor.R, mnTextColor.G, mnTextColor.B))
      bytret = TextOut(hDC, lX, lY, sTxt, sTxt.Length)

      ' The old font is restored before DeleteObject because GDI fonts should not be deleted while
      ' selected into a device context.
      bytret = SelectObject(hDC, cOldFont)
      bytret = DeleteObject(cF)
      cF = Nothing
      ' The device context must be released before Paint uses the Graphics again for the label and
      ' frame.
      pG.ReleaseHdc(hDC)

   End Sub


End Class
End Namespace
