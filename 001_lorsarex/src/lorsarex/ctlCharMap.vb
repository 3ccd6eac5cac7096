' Draws a scrollable square grid of character cells for one font, with a glyph in each cell and
' optional code labels, and tracks a selected cell through mouse input. Nearly all settings, the
' two character arrays and the selection are held in Shared fields, so the nested cell class reads
' them directly and every instance of the control sees the same values. The scroll bar value picks
' the first character shown: SetupScrollBar bounds it from the map size, SetCharPosition writes
' consecutive indexes into the cells, and painting draws each cell from _CP or, for symbol fonts,
' from _CpAnsi. Whenever the grid size changes, BuildCellArray must rebuild the cells before
' indexes are assigned.
Imports System.Drawing.Printing
Imports System.Drawing.Text
Imports System.Runtime.InteropServices
Imports lorsarex.Win32
Imports lorsarex.ffProperty
Imports lorsarex.Win32API


Namespace lorsarex
  Partial Public Class ctlCharMap

#Region "Win32 API Function Calls"


#Region "Win32 API Constants and Enumerations"
    ''' <summary>
    ''' Flags for DrawText, ExtTextOut and SetTextAlign; the drawing code in this class passes
    ''' TA_CENTER, TA_TOP and TEXT_TRANSPARENT to GDI.
    ''' </summary>
    Private Const DT_WORDBREAK As Int32 = &H10
    Private Const DT_NOCLIP As Int32 = &H100
    Private Const LF_FACESIZE As Byte = 32
    Private Const LF_FULLFACESIZE As Byte = 64
    Private Const TA_BASELINE As Int32 = 24
    Private Const TA_TOP As Int32 = 0
    Private Const TA_CENTER As Int32 = 6
    Private Const TA_LEFT As Int32 = 0
    Private Const TA_RIGHT As Int32 = 2
    Private Const TA_BOTTOM As Int32 = 8
    Public Const TEXT_TRANSPARENT As Int32 = 1
    Public Const TEXT_OPAQUE As Int32 = 2
    Private Const ETO_GRAYED As Int32 = 1
    Private Const ETO_OPAQUE As Int32 = 2
    Private Const ETO_CLIPPED As Int32 = 4
#End Region
#Region "Win32 API Structures"
    ''' <summary>
    ''' Sequential layout keeps the fields in the Win32 RECT order of left, top, right and bottom
    ''' when the structure is passed to GDI and user32.
    ''' </summary>
    <StructLayout(LayoutKind.Sequential)> Public Structure RECT
      Public Left As Int32
      Public Top As Int32
      Public Right As Int32
      Public Bottom As Int32

      Public Sub New(ByVal pLeft As Int32, ByVal pTop As Int32, ByVal pRight As Int32, ByVal pBottom As Int32)
        Me.Left = pLeft
        Me.Top = pTop
        Me.Right = pRight
        Me.Bottom = pBottom
      End Sub

      ''' <summary>
      ''' Height and Width count both edges as inside the rectangle, so Top 10 and Bottom 19 give a
      ''' height of 10.
      ''' </summary>
      Public ReadOnly Property Height() As Int32
        Get
          Return Me.Bottom - Me.Top + 1
        End Get
      End Property

      Public ReadOnly Property Width() As Int32
        Get
          Return Me.Right - Me.Left + 1
        End Get
      End Property

      Public ReadOnly Property Location() As Point
        Get
          Return New Point(Me.Left, Me.Top)
        End Get
      End Property

      Public ReadOnly Property Size() As Size
        Get
          Return New Size(Me.Width, Me.Height)
        End Get
      End Property

      ''' <summary>
      ''' FromLTRB takes Width as Right minus Left, so a RECT with Left 0 and Right 9 becomes a
      ''' Rectangle 9 wide, while the Width property above reports 10.
      ''' </summary>
      Public Shared Function ToRectangle(ByVal sourceRect As RECT) As Rectangle
        Return Rectangle.FromLTRB(sourceRect.Left, sourceRect.Top, sourceRect.Right, sourceRect.Bottom)
      End Function

      Public Shared Function FromRectangle(ByVal r As Rectangle) As RECT
        Return New RECT(r.Left, r.Top, r.Right, r.Bottom)
      End Function

      Public Function ToRectangle() As Rectangle
        Return Rectangle.FromLTRB(Me.Left, Me.Top, Me.Right, Me.Bottom)
      End Function
    End Structure
#End Region

#Region "Win32 API Methods"

    ''' <summary>
    ''' Font and region handles from these calls are created and deleted inside DrawTextOnControl,
    ''' within the drawing of a single cell.
    ''' </summary>
    <DllImportAttribute("user32", EntryPoint:="SetWindowRgn", ExactSpelling:=True, CharSet:=CharSet.Ansi, SetLastError:=True)> _
    Private Shared Function SetWindowRgn(ByVal hWnd As IntPtr, ByVal hRgn As IntPtr, ByVal bRedraw As Boolean) As Long
    End Function

    <DllImportAttribute("gdi32", EntryPoint:="SelectClipRgn", ExactSpelling:=True, CharSet:=CharSet.Ansi, SetLastError:=True)> _
    Private Shared Function SelectClipRgn(ByVal hdc As IntPtr, ByVal hRgn As IntPtr) As Long
    End Function

    <DllImportAttribute("gdi32.dll", EntryPoint:="CreateRectRgn", ExactSpelling:=True, CharSet:=CharSet.Ansi, SetLastError:=True)> _
    Private Shared Function CreateRectRgn(ByVal X1 As Int32, ByVal Y1 As Int32, ByVal X2 As Int32, ByVal Y2 As Int32) As IntPtr
    End Function

    <DllImport("gdi32.dll", EntryPoint:="SaveDC", ExactSpelling:=True, CharSet:=CharSet.Ansi, SetLastError:=True)> _
    Private Shared Function SaveDC(ByVal hdc As IntPtr) As IntPtr
    End Function

    <DllImport("gdi32.dll", EntryPoint:="RestoreDC", ExactSpelling:=True, CharSet:=CharSet.Ansi, SetLastError:=True)> _
    Private Shared Function RestoreDC(ByVal hdc As IntPtr, ByVal nSavedDC As Integer) As Boolean
    End Function


    <DllImport("gdi32", EntryPoint:="SetTextAlign", ExactSpelling:=True, CharSet:=CharSet.Ansi, SetLastError:=True)> _
    Private Shared Function SetTextAlign(ByVal hdc As IntPtr, ByVal wFlags As Int32) As Int32
    End Function

    <DllImport("gdi32", EntryPoint:="SetTextColor", ExactSpelling:=True, CharSet:=CharSet.Ansi, SetLastError:=True)> _
    Private Shared Function SetTextColor(ByVal hdc As IntPtr, ByVal crColor As Int32) As Int32
    End Function

    <DllImport("gdi32", EntryPoint:="SetBkColor", ExactSpelling:=True, CharSet:=CharSet.Ansi, SetLastError:=True)> _
    Private Shared Function SetBkColor(ByVal hDC As IntPtr, ByVal crColor As Int32) As Int32
    End Function

    <DllImport("gdi32", EntryPoint:="SetBkMode", ExactSpelling:=True, CharSet:=CharSet.Ansi, SetLastError:=True)> _
    Private Shared Function SetBkMode(ByVal hDC As IntPtr, ByVal nBkMode As Int32) As Int32
    End Function

    ''' <summary>
    ''' Takes the whole ENUMLOGFONT by reference. The font handle comes back as Int32 and goes to
    ''' SelectObject and DeleteObject as the same type.
    ''' </summary>
    <DllImport("gdi32", EntryPoint:="CreateFontIndirectA", ExactSpelling:=True, CharSet:=CharSet.Ansi, SetLastError:=True)> _
    Private Shared Function CreateFontIndirect(ByRef pLogfont As ENUMLOGFONT) As Int32
    End Function

    <DllImportAttribute("gdi32.dll", EntryPoint:="CreateFontA", ExactSpelling:=True, CharSet:=CharSet.Ansi, SetLastError:=True)> _
    Private Shared Function CreateFont( _
         ByVal nHeight As Long, _
         ByVal nWidth As Long, _
         ByVal nEscapement As Long, _
         ByVal nOrientation As Long, _
         ByVal fnWeight As Long, _
         ByVal fdwItalic As Long, _
         ByVal fdwUnderline As Long, _
         ByVal fdwStrikeOut As Long, _
         ByVal fdwCharSet As Long, _
         ByVal fdwOutputPrecision As Long, _
         ByVal fdwClipPrecision As Long, _
         ByVal fdwQuality As Long, _
         ByVal fdwPitchAndFamily As Long, _
         <MarshalAs(UnmanagedType.VBByRefStr)> ByRef lpszFace As String) As Long
    End Function

    <DllImportAttribute("user32", EntryPoint:="GetClientRect", ExactSpelling:=True, CharSet:=CharSet.Ansi, SetLastError:=True)> _
    Private Shared Function GetClientRect(ByVal hWnd As IntPtr, ByVal lpRect As RECT) As Int32
    End Function

    <DllImportAttribute("gdi32", EntryPoint:="SelectObject", ExactSpelling:=True, CharSet:=CharSet.Ansi, SetLastError:=True)> _
    Private Shared Function SelectObject(ByVal hdc As IntPtr, ByVal hObject As Int32) As Int32
    End Function

    <DllImportAttribute("gdi32", EntryPoint:="DeleteObject", ExactSpelling:=True, CharSet:=CharSet.Ansi, SetLastError:=True)> _
    Private Shared Function DeleteObject(ByVal hObject As Int32) As Int32

    End Function

#Region "GLYPHS"
    <DllImport("gdi32.dll", EntryPoint:="GetGlyphIndicesW", CharSet:=CharSet.Unicode, SetLastError:=True, exactSpelling:=True)> _
    Private Shared Function GetGlyphIndicesW( _
ByVal hdc As IntPtr, _
<MarshalAs(UnmanagedType.VBByRefStr)> ByRef s As String, _
ByVal c As Int32, _
ByRef pgi As Int32, _
ByVal pMode As Int32 _
) As Int32
    End Function
#End Region

    ''' <summary>
    ''' VBByRefStr passes the string as a writable buffer, and nCount is the number of UTF-16 units
    ''' to draw, taken from the string's Length.
    ''' </summary>
    <DllImportAttribute("gdi32", EntryPoint:="TextOutW", ExactSpelling:=True, CharSet:=CharSet.Unicode, SetLastError:=True)> _
Private Shared Function TextOut(ByVal hdc As IntPtr, _
ByVal x As Int32, ByVal y As Int32, _
<MarshalAs(UnmanagedType.VBByRefStr)> ByRef lpString As String, _
ByVal nCount As Int32) As Int32
    End Function

    <DllImportAttribute("user32", EntryPoint:="GetWindowDC", ExactSpelling:=True, CharSet:=CharSet.Ansi, SetLastError:=True)> _
    Private Shared Function GetWindowDC(ByVal hWnd As IntPtr) As IntPtr
    End Function

    <DllImportAttribute("gdi32", EntryPoint:="ExtTextOutW", ExactSpelling:=True, CharSet:=CharSet.Ansi, SetLastError:=True)> _
    Private Shared Function ExtTextOut(ByVal hdc As IntPtr, _
    ByVal x As Int32, ByVal y As Int32, ByVal wOptions As Int32, _
    ByRef lpRect As RECT, <MarshalAs(UnmanagedType.VBByRefStr)> ByRef lpString As String, _
    ByVal nCount As Int32, ByRef lpDx As Int32) As Int32
    End Function

    <DllImportAttribute("user32", EntryPoint:="DrawTextA", ExactSpelling:=True, CharSet:=CharSet.Ansi, SetLastError:=True)> _
    Private Shared Function DrawText(ByVal hdc As IntPtr, <MarshalAs(UnmanagedType.VBByRefStr)> ByRef lpString As String, ByVal nCount As Int32, ByRef rc As RECT, ByVal uFormat As Int32) As Int32
    End Function
#End Region


#End Region

#Region " Public Enumerations & Delegates "
    Public Enum eDisplayValue As Int32
      ShowCharSetIndex = 0
      ShowCharacterDecimal = 1
      ShowCharacterHex = 2
    End Enum
    ''' <summary>
    ''' Click and double-click handlers receive the cell index ByRef. Right-click handlers receive
    ''' it by value, together with the mouse point in panel coordinates.
    ''' </summary>
    Public Delegate Sub ePanelClickEventHandler(ByRef pSelectedAnsiCode As Int32)
    Public Delegate Sub ePanelDoubleClickEventHandler(ByRef pSelectedAnsiCode As Int32)
    Public Delegate Sub ePanelRightClickEventHandler(ByVal pSelectedAnsiCode As Int32, ByVal pLocation As Point)

    Public Delegate Sub eControlLoadingEventHandler(ByVal pMessage As String)

#End Region

#Region " Private Instance Declarations - Constants "


    ''' <summary>
    ''' One grid cell holds its character index, its inset rectangle on the panel and a label font
    ''' built on first use. Everything else it draws from is read from the Shared fields of the
    ''' outer control.
    ''' </summary>
    Private Class cCell
      Public _Index As Int32
      Public _rect As New Rectangle
      ''' <summary>
      ''' Built on the first repaint at the label size and cleared whenever that size changes, so
      ''' the next Repaint rebuilds it.
      ''' </summary>
      Private _KeyFont As Font = Nothing
      Private _Font As Font = Nothing
      Private _CharacterValueFontSize As Int32 = 8

      Public Sub New()

      End Sub
      Public Property CharacterValueFontSize() As Int32
        Get
          Return _CharacterValueFontSize
        End Get
        Set(ByVal value As Int32)
          _CharacterValueFontSize = value
          _KeyFont = Nothing
        End Set
      End Property

      ''' <summary>
      ''' Paints in this order: the background (in highlight colors when selected), then, for cells
      ''' inside _CP, the code label when the cell is wide enough, and finally the glyph through
      ''' GDI.
      ''' </summary>
      Public Sub Repaint(ByVal g As Graphics)

        Dim sf As New StringFormat
        Dim c As String = ""
        Dim iX As Int32, iY As Int32
        Dim iReturn As Long = 0

        Dim iSavedDC As Int32 = 0
        Dim str As String = ""


        Dim b As New SolidBrush(Color.White)
        Dim Kb As New SolidBrush(Color.Silver)

        Dim sAnsi As String = ""
        Dim sUnicode As String = ""


        ' With no font name in _LogFont there is no glyph to draw, so the cell is only cleared to
        ' the back color inside its own clip.
        If IsNothing(_LogFont.elfFullName) Then


          g.Clip = New Region(_rect)
          g.Clear(_BackColor)

        Else
          ' The clip keeps the fill inside this cell. It is reset right after, so later drawing on
          ' the same Graphics is not held to this cell.
          g.Clip = New Region(_rect)

          ' The selected cell uses the system highlight colors for its fill and its label, and
          ' DrawTextOnControl makes the same test to pick the glyph color.
          If _Index = _SelPos Then
            b.Color = SystemColors.Highlight
            Kb.Color = SystemColors.HighlightText
          Else
            b.Color = _BackColor
            Kb.Color = Color.Silver
          End If
          g.FillRectangle(b, _rect)
          g.ResetClip()

          ' Cells past the last loaded entry keep only their background fill; for example, index
          ' 256 stays blank when _CP ends at 255.
          If _Index > UBound(_CP) Then Exit Sub

          ' Labels are drawn only when cells are wider than 30 pixels, so small grids show only
          ' glyphs. _CellWidth is set by pnlChart_Paint.
          If _CellWidth > 30 Then
            If IsNothing(_KeyFont) Then _KeyFont = New Font("fixedsys", _CharacterValueFontSize, FontStyle.Regular, GraphicsUnit.Pixel)

            ' For the Unicode map the label shows the decimal code point; for other maps it shows
            ' the index within the set.
            If _DrawAnsiCode Then
              If _MapID = eCharacterMap.unicode Then
                sAnsi = CStr(_CP(_Index).pDecimal)
              Else
                sAnsi = CStr(_CP(_Index).pIndex)
              End If
            End If

            If _DrawUnicodeCode Then
              If Not IsNothing(_LogFont.elfLogFont.lfCharSet) Then
                ' For symbol fonts the hex text comes from _CpAnsi at the same index instead of
                ' from _CP.
                If _LogFont.elfLogFont.lfCharSet = eCharacterSet.SYMBOL_CHARSET Then
                  sUnicode = _CpAnsi(_Index).pIndexHexString
                Else
                  sUnicode = _CP(_Index).pLongHexString
                End If
              End If
            Else
              sUnicode = ""
            End If

            ' The separator is added only when both parts are non-empty: "65" plus a hex text
            ' gives "65 | " followed by the hex, and either part alone is used unchanged.
            sAnsi = sAnsi & (IIf(((sAnsi.Length > 0) And (sUnicode.Length > 0)), " | ", "") & sUnicode)

            ' Far alignment, with x at the right edge minus 2 pixels, places the label against the
            ' cell's top-right corner.
            sf.Alignment = StringAlignment.Far

            iX = _rect.Right - 2
            iY = _rect.Top + 2
            g.DrawString(sAnsi, _KeyFont, Kb, iX, iY, sf)
          End If

          If _Index <= UBound(_CP) Then
            c = _CP(_Index).sCharacter
            DrawTextOnControl(g, _rect, c)
          End If
          sf.Dispose()


        End If
      End Sub
      ''' <summary>
      ''' Draws one glyph centered in pRect with raw GDI on the Graphics' HDC, using a font built
      ''' from the shared _LogFont at the current point size. GDI+ calls must not use the Graphics
      ''' between GetHdc and ReleaseHdc.
      ''' </summary>
      Private Sub DrawTextOnControl(ByVal pG As Graphics, ByVal pRect As Rectangle, ByRef pSampleText As String)


        Dim iFontHandle As Int32
        Dim iOldFontHandle As Int32

        Dim iBoundRect As RECT = New RECT

        Dim str As String = pSampleText

        Dim iHR As Int32
        Dim iResult As Long
        Dim iSavedDC As Int32

        Dim yDPI As Int32 = pG.DpiY
        Dim hdc As IntPtr = pG.GetHdc

        ' Converts points to device pixels: 30 points at 96 DPI gives a height of 40.
        _LogFont.elfLogFont.lfHeight = _PointSize * yDPI / 72

        ' lfWidth 0 lets GDI pick the width from the height. The lines below write quality into
        ' the shared _LogFont. The character set is changed only while the font is created and is
        ' put back afterwards, so later tests of lfCharSet in this class read the font's own value.
        _LogFont.elfLogFont.lfWidth = 0

        '' NONANTIALIASED_QUALITY = 3
        '' ANTIALIASED_QUALITY = 4
        _LogFont.elfLogFont.lfQuality = 5


        '' ANSI_CHARSET = 0
        '' SYMBOL_CHARSET = 2
        Dim bSavedCharSet As Byte = _LogFont.elfLogFont.lfCharSet
        _LogFont.elfLogFont.lfCharSet = eCharacterSet.DEFAULT_CHARSET

        iHR = SetTextAlign(hdc, TA_CENTER Or TA_TOP)
        ' TEXT_TRANSPARENT keeps the glyph from painting a background box over the highlight
        ' fill.
        iHR = SetBkMode(hdc, TEXT_TRANSPARENT)


        iFontHandle = 0
        iFontHandle = CreateFontIndirect(_LogFont)
        _LogFont.elfLogFont.lfCharSet = bSavedCharSet
        ' The previous font is kept so it can be selected back before the new font is deleted.
        iOldFontHandle = SelectObject(hdc, iFontHandle)


        ' x is the cell's horizontal center, which matches TA_CENTER. y centers a line lfHeight
        ' pixels tall: a cell at top 2 and height 47 with lfHeight 40 gives 2 + 23.5 - 20 = 5.5,
        ' stored as 6.
        Dim x As Integer = pRect.Left + (pRect.Width / 2)
        Dim y As Integer = pRect.Top + ((pRect.Height / 2) - _LogFont.elfLogFont.lfHeight / 2)

        ' Saving the DC state before the clip region is selected lets RestoreDC drop that clip
        ' afterwards, so the next drawing on the same HDC is not limited to this cell.
        iSavedDC = SaveDC(hdc)

        ' The clip sits one pixel inside the cell, so large glyphs and their shadows cannot spill
        ' over grid lines or into neighboring cells.
        Dim hRegionA As IntPtr = CreateRectRgn(pRect.X + 1, pRect.Y + 1, pRect.X + pRect.Width - 2, pRect.Y + pRect.Height - 2)
        iResult = SelectClipRgn(hdc, hRegionA)

        If _DrawDropShadow Then
          iHR = SetTextColor(hdc, RGB(Color.Silver.R, Color.Silver.G, Color.Silver.B))
          ' The shadow goes first so the main glyph is drawn over it.
          iHR = TextOut(hdc, x + 3, y + 3, pSampleText, pSampleText.Length)
        End If
        If _Index = _SelPos Then
          iHR = SetTextColor(hdc, RGB(SystemColors.HighlightText.R, SystemColors.HighlightText.G, SystemColors.HighlightText.B))
        Else
          iHR = SetTextColor(hdc, RGB(_ForeColor.R, _ForeColor.G, _ForeColor.B))
        End If
        iHR = TextOut(hdc, x, y, pSampleText, pSampleText.Length)

        ' The old font is put back before the new font and the region are deleted. Exceptions here
        ' are swallowed so RestoreDC and ReleaseHdc still run.
        Try
          iHR = SelectObject(hdc, iOldFontHandle)
          iHR = DeleteObject(iFontHandle)
          iHR = DeleteObject(hRegionA)
        Catch ex As Exception

        End Try

        iHR = RestoreDC(hdc, iSavedDC)
        iFontHandle = False

        ' The HDC has to be released before the caller draws with the Graphics again.
        pG.ReleaseHdc(hdc)
      End Sub
    End Class


#End Region


#Region " Public Shared Properties & Methods "
#Region "Properties and methods for class properties"


#Region " Instance Variables "


    ''' <summary>
    ''' Shared fields hold one value for every ctlCharMap instance, so setting a property on one
    ''' control changes how the others draw.
    ''' </summary>
    Private Shared _ForeColor As Color = SystemColors.WindowText
    Private Shared _BackColor As Color = SystemColors.Window
    Private _AutoRedraw As Boolean = True

    Private Shared _DrawDropShadow As Boolean = False
    Private Shared _DrawAnsiCode As Boolean = True
    Private Shared _DrawUnicodeCode As Boolean = False
    Private Shared _CharacterValueFontSize As Int32 = 8
#End Region


#Region " Font Properties "
    ''' <summary>
    ''' The font description is used both to build glyph fonts and to decide symbol-font handling.
    ''' It is replaced through pLogfont.
    ''' </summary>
    Private Shared _LogFont As ENUMLOGFONT = Nothing
    Private Shared _Margin As Int32 = 0
    ''' <summary>
    ''' _CP holds the active map. _CpAnsi is loaded with the western 1252 map for symbol-font
    ''' lookups. Both start with 256 slots.
    ''' </summary>
    Private Shared _CP(255) As cUnicodeMap
    Private Shared _CpAnsi(255) As cUnicodeMap

    Private Shared _MapID As eCharacterMap = eCharacterMap.western_1252
    Private Shared _CharacterSet As Byte = 0
    Private Shared _UnicodeSubrange As Int32 = 0
    ''' <summary>
    ''' Index of the cell last under the mouse, -1 until the pointer first moves over a cell. It
    ''' lets the tooltip change only when the pointer enters a different cell.
    ''' </summary>
    Private _MouseCellIndex As Int32 = -1
    Private Shared _UnicodeLookup As cUnicodeLookup = Nothing

#End Region
#End Region

    ''' <summary>
    ''' The grid stays square: Load, pGridSize and each Paint set both _Rows and _Cols from
    ''' _GridSize.
    ''' </summary>
    Private Shared _GridSize As Int32 = 4
    Private Shared _CellWidth As Int32
    Private Shared _Cellheight As Int32
    Private Shared _Cols As Int32 = 4
    Private Shared _Rows As Int32 = 4

    Private Shared _ScrollRows As Int32 = 0

    Private Shared _DisplayValue As eDisplayValue = eDisplayValue.ShowCharSetIndex
    ''' <summary>
    ''' Holds the last value set through pCharPosition. SetCharPosition reads the scroll bar value
    ''' itself, not this field.
    ''' </summary>
    Private Shared _CharPos As Int32 = &H41
    ''' <summary>
    ''' Index of the selected character, or -1 when nothing is selected.
    ''' </summary>
    Private Shared _SelPos As Int32 = -1
    Private Shared _RightMousePos As Int32 = -1

    Private Shared _PointSize As Int32 = 30

    Private _GridForeColor As Color
    Private _GridBackColor As Color

    Private Shared _GlyphCount As Int32

#End Region

#Region " Events Exposed by this Class "
    Public Event ePanelClick As ePanelClickEventHandler
    Public Event ePanelDoubleClick As ePanelDoubleClickEventHandler
    Public Event ePanelRightClick As ePanelRightClickEventHandler
    Public Event eControlLoading As eControlLoadingEventHandler
#End Region

#Region " Private Instance Declarations - Variables "

    Private _MouseLocation As New Point(0, 0)

    ''' <summary>
    ''' Cells in row-major order, indexed as [row, column], replaced by BuildCellArray.
    ''' </summary>
    Private aCells(,) As cCell = New cCell(1, 1) {}

#End Region

#Region "Constructor"
    ''' <summary>
    ''' Builds the cells and loads both character arrays before any paint: the western 1252 map goes
    ''' to _CpAnsi and the current map to _CP.
    ''' </summary>
    Sub New()
      InitializeComponent()
      ReDim aCells(_Rows - 1, _Cols - 1)
      LoadCharacterMap(eCharacterMap.western_1252, _CharacterSet, 0, _CpAnsi, _LogFont, False)
      LoadCharacterMap(_MapID, _CharacterSet, 0, _CP, _LogFont, False)

      BuildCellArray()
      scrChar.Width = SystemInformation.VerticalScrollBarWidth
      _UnicodeLookup = New cUnicodeLookup

    End Sub
#End Region

#Region "Events handling in this class"
    ''' <summary>
    ''' Rebuilding the cells resets every index to 0, so SetCharPosition has to run before the panel
    ''' is invalidated.
    ''' </summary>
    Private Sub ctlCharMap_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
      oTooltip.SetToolTip(pnlChart, "")
      oTooltip.Active = True
      oTooltip.ShowAlways = True
      oTooltip.AutomaticDelay = 1
      oTooltip.AutoPopDelay = 9999

      _Rows = _GridSize
      _Cols = _GridSize
      BuildCellArray()

      SetCharPosition()
      pnlChart.Invalidate()

      Me.DoubleBuffered = True
    End Sub

#End Region

#Region "Properties"


    ''' <summary>
    ''' Like most setters here, this one repaints at once through RepaintCellContents, which does
    ''' nothing while pAutoRedraw is False.
    ''' </summary>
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
      Get
        Return _DrawAnsiCode
      End Get
      Set(ByVal value As Boolean)
        _DrawAnsiCode = value
        RepaintCellContents()
      End Set
    End Property

    ''' <summary>
    ''' Pushes the new size into every existing cell, and each cell drops its cached label font.
    ''' BuildCellArray applies the same size to cells it creates later.
    ''' </summary>
    Public Property pCharacterValueSize() As Int32
      Get
        Return _CharacterValueFontSize
      End Get
      Set(ByVal value As Int32)
        Dim i, j As Int32
        _CharacterValueFontSize = value
        For i = 0 To _Rows - 1
          For j = 0 To _Cols - 1
            aCells(i, j).CharacterValueFontSize() = _CharacterValueFontSize
          Next
        Next
        RepaintCellContents()
      End Set
    End Property

    ''' <summary>
    ''' Only stored. The value is used the next time pCharacterMapID loads a map.
    ''' </summary>
    Public Property pCharacterSet() As Byte
      Get
        Return _CharacterSet
      End Get
      Set(ByVal value As Byte)
        _CharacterSet = value
      End Set
    End Property

    ''' <summary>
    ''' Only stored. The value is passed as the subrange when pCharacterMapID loads a map.
    ''' </summary>
    Public Property pUnidcodeSubRange() As Int32
      Get
        Return _UnicodeSubrange
      End Get
      Set(ByVal value As Int32)
        _UnicodeSubrange = value
      End Set
    End Property

    ''' <summary>
    ''' A new map can have a different number of entries, so the scroll range and _GlyphCount are
    ''' recomputed. A selection past the new last index resets to 1 and the scroll bar moves to the
    ''' top; if that changes its value, scrChar_ValueChanged reassigns the cell indexes.
    ''' </summary>
    Public Property pCharacterMapID() As eCharacterMap
      Get
        Return _MapID
      End Get
      Set(ByVal value As eCharacterMap)
        _MapID = value

        LoadCharacterMap(_MapID, _CharacterSet, _UnicodeSubrange, _CP, _LogFont, False)
        SetupScrollBar()
        _GlyphCount = UBound(_CP)
        If _SelPos > _GlyphCount Then
          _SelPos = &H1
          scrChar.Value = 1
        End If

        RepaintCellContents()
      End Set
    End Property

    ''' <summary>
    ''' A new font reloads the map and reassigns cell indexes only for the Unicode map or a symbol
    ''' font. For other fonts the loaded arrays stay, and no repaint is requested here.
    ''' </summary>
    Public Property pLogfont() As ENUMLOGFONT
      Get
        Return _LogFont
      End Get
      Set(ByVal value As ENUMLOGFONT)
        Dim cm As eCharacterMap
        cm = _MapID
        _LogFont = value
        If ((pCharacterMapID = eCharacterMap.unicode) Or (_LogFont.elfLogFont.lfCharSet = eCharacterSet.SYMBOL_CHARSET)) Then
          pCharacterMapID = _MapID
          SetCharPosition()
        End If
      End Set
    End Property

    Public ReadOnly Property pSelectedCharVal() As Int32
      Get
        Return _SelPos
      End Get
    End Property

    ''' <summary>
    ''' Order matters: the cells are rebuilt for the new size first, then the scroll range and the
    ''' indexes are computed from the new _Rows and _Cols, and finally the panel is invalidated so
    ''' Paint lays out the cells.
    ''' </summary>
    Public Property pGridSize() As Int32
      Get
        Return _GridSize
      End Get
      Set(ByVal value As Int32)
        _GridSize = value
        _Rows = value
        _Cols = value
        BuildCellArray()
        SetupScrollBar()
        SetCharPosition()
        pnlChart.Invalidate()


      End Set
    End Property

#Region "char pos"
    ''' <summary>
    ''' Called from scrChar_ValueChanged with the scroll value. It reassigns the visible indexes and
    ''' repaints.
    ''' </summary>
    Public Property pCharPosition() As Int32
      Get
        Return _CharPos
      End Get
      Set(ByVal value As Int32)
        _CharPos = value
        SetCharPosition()
        RepaintCellContents()

      End Set
    End Property
    ''' <summary>
    ''' Scrolls so that the row holding the new selection comes first where the range allows, then
    ''' repaints.
    ''' </summary>
    Public Property pSelectedCharPosition() As Int32
      Get
        Return _SelPos
      End Get
      Set(ByVal value As Int32)
        _SelPos = value
        ScrollToSelection()

        RepaintCellContents()

      End Set
    End Property
#End Region

    ''' <summary>
    ''' Finds the 1-based row that holds _SelPos. With 4 columns, 20 gives 20 / 4 = 5 and 21 gives
    ''' 21 \ 4 + 1 = 6. Setting the scroll value fires scrChar_ValueChanged, which reassigns the
    ''' indexes. A value outside the scroll bar range throws, the exception is swallowed, and the
    ''' view stays where it is.
    ''' </summary>
    Public Sub ScrollToSelection()
      Dim p As Int32 = 0
      If (_SelPos Mod _Cols) = 0 Then
        p = CInt(_SelPos / _Cols)
      Else
        p = _SelPos \ _Cols + 1
      End If
      Try
        scrChar.Value = p
      Catch ex As Exception

      End Try
    End Sub
    Public Property pPointSize() As Int32
      Get
        Return _PointSize
      End Get
      Set(ByVal value As Int32)
        _PointSize = value
        RepaintCellContents()
      End Set
    End Property

    ''' <summary>
    ''' Last index of _CP as recorded by the pCharacterMapID setter, and 0 before that setter has
    ''' run.
    ''' </summary>
    Public ReadOnly Property pGlyphCount() As Int32
      Get

        Return _GlyphCount
      End Get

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
    ''' While False, RepaintCellContents does nothing, so property changes appear only when the
    ''' panel is next painted.
    ''' </summary>
    Public Property pAutoRedraw() As Boolean
      Get
        Return _AutoRedraw
      End Get
      Set(ByVal value As Boolean)
        _AutoRedraw = value
      End Set
    End Property


    ''' <summary>
    ''' When nothing is selected, the first visible cell becomes the selection as a side effect.
    ''' Symbol fonts read from _CpAnsi and other fonts from _CP; an index past the end returns "".
    ''' </summary>
    Public ReadOnly Property pSelectedCharString() As String
      Get
        Dim strCh As String = ""

        If _SelPos = -1 Then _SelPos = aCells(0, 0)._Index
        If _LogFont.elfLogFont.lfCharSet = eCharacterSet.SYMBOL_CHARSET Then
          If _SelPos <= UBound(_CpAnsi) Then
            strCh = _CpAnsi(_SelPos).sCharacter
          End If
        Else
          If _SelPos <= UBound(_CP) Then
            strCh = _CP(_SelPos).sCharacter
          End If
        End If
        Return strCh
      End Get
    End Property

    ''' <summary>
    ''' Uses the same selection fallback and the same choice of array as pSelectedCharString, but
    ''' returns the entry's description.
    ''' </summary>
    Public ReadOnly Property pSelectedCharDescription() As String
      Get
        Dim strCh As String = ""
        If _SelPos = -1 Then _SelPos = aCells(0, 0)._Index
        If _LogFont.elfLogFont.lfCharSet = eCharacterSet.SYMBOL_CHARSET Then
          If _SelPos <= UBound(_CpAnsi) Then
            strCh = _CpAnsi(_SelPos).pDesc
          End If
        Else
          If _SelPos <= UBound(_CP) Then
            strCh = _CP(_SelPos).pDesc
          End If
        End If
        Return strCh
      End Get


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

#End Region

#Region "Event Handlers"
    Private Sub scrChar_Scroll(ByVal sender As Object, ByVal e As System.Windows.Forms.ScrollEventArgs) Handles scrChar.Scroll

    End Sub

    ''' <summary>
    ''' The only shown path by which scrolling changes which characters are visible.
    ''' </summary>
    Private Sub scrChar_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles scrChar.ValueChanged
      pCharPosition = scrChar.Value
    End Sub

#End Region

#Region "pnlChart mouse events"
    ''' <summary>
    ''' GetCurrentCell runs before _SelPos changes, so the old cell is found and repainted without
    ''' highlight and the clicked cell is repainted with it. A click on a grid line finds no cell
    ''' and does nothing.
    ''' </summary>
    Private Sub pnlChart_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles pnlChart.Click
      Dim mp As Point = pnlChart.PointToClient(MousePosition)
      Dim g As Graphics = pnlChart.CreateGraphics

      Dim oCurrentCell As cCell = GetCurrentCell()
      Dim oClickedCell As cCell = GetClickedCell(mp)

      If IsNothing(oClickedCell) Then g.Dispose() : Exit Sub
      _SelPos = oClickedCell._Index

      If Not IsNothing(oCurrentCell) Then
        oCurrentCell.Repaint(g)

      End If
      oClickedCell.Repaint(g)

      g.Dispose()
      RaiseEvent ePanelClick(oClickedCell._Index)
    End Sub

    ''' <summary>
    ''' Selects and repaints the same way as a single click, then raises ePanelDoubleClick instead.
    ''' </summary>
    Private Sub pnlChart_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles pnlChart.DoubleClick
      Dim mp As Point = pnlChart.PointToClient(MousePosition)
      Dim g As Graphics = pnlChart.CreateGraphics

      Dim oCurrentCell As cCell = GetCurrentCell()
      Dim oClickedCell As cCell = GetClickedCell(mp)

      If IsNothing(oClickedCell) Then g.Dispose() : Exit Sub
      _SelPos = oClickedCell._Index

      If Not IsNothing(oCurrentCell) Then
        oCurrentCell.Repaint(g)

      End If
      oClickedCell.Repaint(g)

      g.Dispose()
      RaiseEvent ePanelDoubleClick(oClickedCell._Index)

    End Sub

    ''' <summary>
    ''' The left button selects like a click but raises no event. The right button raises
    ''' ePanelRightClick with the panel-relative point and leaves the selection unchanged.
    ''' </summary>
    Private Sub pnlChart_MouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles pnlChart.MouseUp
      Dim x As Int32 = e.X
      Dim y As Int32 = e.Y
      Dim mp As Point = e.Location
      Dim g As Graphics = pnlChart.CreateGraphics

      Dim oCurrentCell As cCell = GetCurrentCell()

      Dim oClickedCell As cCell = GetClickedCell(mp)

      If IsNothing(oClickedCell) Then
        g.Dispose()
        Exit Sub
      End If

      Select Case e.Button

        Case MouseButtons.Left
          _SelPos = oClickedCell._Index

          If Not IsNothing(oCurrentCell) Then
            oCurrentCell.Repaint(g)

          End If
          oClickedCell.Repaint(g)


        Case MouseButtons.Right
          RaiseEvent ePanelRightClick(oClickedCell._Index, mp)
      End Select
      g.Dispose()
    End Sub

    ''' <summary>
    ''' The tooltip is shown only when the pointer enters a different cell. The first cell entered
    ''' shows empty text; later changes hide the tip and show the character's text for the font's
    ''' character set. Moving inside the same cell shows nothing.
    ''' </summary>
    Private Sub pnlChart_MouseMove(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles pnlChart.MouseMove
      Dim oCell As cCell = Nothing
      Dim b As Boolean = False
      Dim sX As String = ""
      Dim bHasGlyph As Boolean = False
      _MouseLocation = e.Location
      oCell = GetClickedCell(_MouseLocation)


      If oCell Is Nothing Then Exit Sub

      If _MouseCellIndex = -1 Then
        _MouseCellIndex = oCell._Index
        b = True
      Else

        If _MouseCellIndex <> oCell._Index Then
          oTooltip.Hide(pnlChart)
          _MouseCellIndex = oCell._Index

          If _MouseCellIndex <= UBound(_CP) Then
            sX = _CP(_MouseCellIndex).pTooltip(CType(_LogFont.elfLogFont.lfCharSet, eCharacterSet))
            b = True

          End If

        Else
          sX = CStr(oCell._Index)

        End If

      End If

      If b Then
        oTooltip.Show(sX, pnlChart)
      End If
    End Sub

    Private Sub pnlChart_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles pnlChart.MouseDown

    End Sub

    Private Sub pnlChart_MouseHover(ByVal sender As Object, ByVal e As System.EventArgs) Handles pnlChart.MouseHover

    End Sub

    ''' <summary>
    ''' Layout and drawing happen in one pass. Cell size is the panel size divided by the grid size
    ''' with integer division, so a panel 200 pixels wide with grid 4 gets 50-pixel columns.
    ''' </summary>
    Private Sub pnlChart_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles pnlChart.Paint
      Dim g As Graphics = e.Graphics
      Dim iHeight = pnlChart.Height
      Dim iWidth = pnlChart.Width
      Dim y As Int32
      Dim x As Int32
      Dim i As Int32
      Dim iR As Int32
      Dim iC As Int32


      _Cols = _GridSize
      _Rows = _GridSize

      _CellWidth = pnlChart.Width \ _GridSize
      _Cellheight = pnlChart.Height \ _GridSize

      For iR = 1 To _Rows
        y = iR * _Cellheight
        g.DrawLine(Pens.Silver, 0, y, _Cols * _CellWidth, y)
      Next
      For iC = 1 To _Cols
        x = iC * _CellWidth
        g.DrawLine(Pens.Silver, x, 0, x, _Rows * _Cellheight)
      Next

      i = 0
      For iR = 0 To _Rows - 1
        For iC = 0 To _Cols - 1
          ' Each cell rectangle starts 2 pixels past a grid line and is 3 pixels smaller, so it
          ' lies between lines; with 50-pixel columns, column 1 spans x 52 to 98.
          aCells(iR, iC)._rect.X = iC * _CellWidth + 2
          aCells(iR, iC)._rect.Y = iR * _Cellheight + 2
          aCells(iR, iC)._rect.Height = _Cellheight - 3
          aCells(iR, iC)._rect.Width = _CellWidth - 3
        Next
      Next

      For iR = 0 To _Rows - 1
        For iC = 0 To _Cols - 1

          aCells(iR, iC).Repaint(g)
        Next
      Next

    End Sub

    Private Sub oTooltip_Popup(ByVal sender As Object, ByVal e As System.Windows.Forms.PopupEventArgs) Handles oTooltip.Popup

    End Sub

#End Region

#Region "Private Procedures"
    ''' <summary>
    ''' If the map fits in the grid, the bar is disabled at value 1. Otherwise, with UBound 255 on a
    ''' 4x4 grid, 255 \ 4 + 1 = 64 rows are needed, so Maximum is 64 - 4 + 1 = 61.
    ''' </summary>
    Private Sub SetupScrollBar()

      Dim iScrollMaxValue As Int32 = UBound(_CP)

      If (iScrollMaxValue <= (_Rows * _Cols)) Then
        scrChar.Minimum = 1
        scrChar.Maximum = 2
        scrChar.Value = 1
        scrChar.Enabled = False
      Else
        If ((iScrollMaxValue) Mod _Rows) = 0 Then
          _ScrollRows = CInt(iScrollMaxValue / _Cols)
        Else
          _ScrollRows = iScrollMaxValue \ _Cols + 1
        End If
        scrChar.Minimum = 1
        scrChar.Maximum = (_ScrollRows - _Rows) + 1
        scrChar.Enabled = True
      End If
    End Sub

    ''' <summary>
    ''' The first index is _Rows * (value - 1) + 1, so value 1 starts at 1, and value 3 on a 4x4
    ''' grid starts at 9, giving indexes 9 to 24 row by row. Index 0 is never shown, and indexes
    ''' past UBound(_CP) become blank cells.
    ''' </summary>
    Private Sub SetCharPosition()
      Dim x, iMaxCells As Int32
      Dim y As Int32
      Dim i As Int32
      Dim iSingleMapGlyphCount As Int32

      iMaxCells = CInt(_GridSize ^ 2)

      iSingleMapGlyphCount = UBound(_CP)
      y = _Rows * (scrChar.Value - 1) + 1

      If y < 1 Then y = 1

      For i = 0 To _Rows - 1
        For x = 0 To _Cols - 1
          aCells(i, x)._Index = y
          y += 1

        Next
      Next
    End Sub

    ''' <summary>
    ''' Draws through CreateGraphics outside the Paint event, so changes show at once without
    ''' waiting for an invalidate.
    ''' </summary>
    Public Sub RepaintCellContents()
      If Not _AutoRedraw Then Exit Sub
      Dim g As Graphics = pnlChart.CreateGraphics

      For iREnum As Int32 = 0 To _Rows - 1
        For iCEnum = 0 To _Cols - 1
          aCells(iREnum, iCEnum).Repaint(g)
        Next
      Next

      g.Dispose()

    End Sub

    ''' <summary>
    ''' Returns the visible cell showing _SelPos, or Nothing when the selection is scrolled out of
    ''' view. If several cells match, the last one wins.
    ''' </summary>
    Private Function GetCurrentCell() As cCell

      Dim oCurrentCell As cCell = Nothing
      For iREnum As Int32 = 0 To _Rows - 1
        For iCEnum = 0 To _Cols - 1
          If aCells(iREnum, iCEnum)._Index = _SelPos Then
            oCurrentCell = aCells(iREnum, iCEnum)

          End If
        Next
      Next
      Return oCurrentCell
    End Function

    ''' <summary>
    ''' Cell rectangles are inset from the grid lines, so points on a line or in the 2-pixel gap
    ''' return Nothing, and callers then do nothing.
    ''' </summary>
    Private Function GetClickedCell(ByVal pLoc As Point) As cCell

      Dim oCurrentCell As cCell = Nothing
      For iREnum As Int32 = 0 To _Rows - 1
        For iCEnum = 0 To _Cols - 1
          If aCells(iREnum, iCEnum)._rect.Contains(pLoc) Then
            oCurrentCell = aCells(iREnum, iCEnum)


          End If
        Next
      Next
      Return oCurrentCell
    End Function

    ''' <summary>
    ''' pnlChart_Paint fills in the cell rectangles and SetCharPosition fills in the indexes, so
    ''' both must run before the cells show characters.
    ''' </summary>
    Private Sub BuildCellArray()
      ' New cells start with _Index 0 and an empty rect. The value font size set through
      ' pCharacterValueSize is applied to each new cell.
      ReDim aCells(_Rows - 1, _Cols - 1)
      For iREnum As Int32 = 0 To _Rows - 1
        For iCEnum = 0 To _Cols - 1
          aCells(iREnum, iCEnum) = New cCell
          aCells(iREnum, iCEnum).CharacterValueFontSize() = _CharacterValueFontSize

        Next
      Next
    End Sub

#End Region


  End Class
End Namespace
