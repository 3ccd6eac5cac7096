' Shows an owner-drawn list of fonts for comparison. Each row renders a sample string in its own
' font, with a type icon and an info line of name and file beneath it. Rows store only a name and
' an index into the shared font family collection. Drawing, double-click and the file-name lookups
' therefore resolve file, type and LOGFONT data through that collection when they run. With
' uninstalled fonts, each row's font is temporarily installed only while that row is drawn. Row
' height is computed by the pFontSize setter and handed out by MeasureItem.
Option Strict On
Option Explicit On

Imports VB = Microsoft.VisualBasic
Imports System.Drawing.Drawing2D
Imports System.Drawing.Imaging
Imports System.Runtime.InteropServices
Imports System.IO

Namespace WelteRia
Public Class ctlCompareFonts

    Private Const LF_FACESIZE As Byte = 32
    Private Const LF_FULLFACESIZE As Byte = 64

    Private Declare Function SetTextAlign Lib "gdi32" (ByVal hdc As IntPtr, ByVal wFlags As Int32) As Int32
    Private Const TA_BASELINE As Integer = 24
    Private Const TA_TOP As Integer = 0
    Private Const TA_CENTER As Integer = 6
    Private Const TA_LEFT As Integer = 0
    Private Const TA_RIGHT As Integer = 2
    Private Const TA_BOTTOM As Integer = 8

    Public Structure RECT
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
        ''' Width and Height count both edges, so Left 0 and Right 9 give a width of 10.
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

        ''' <summary>
        ''' FromLTRB treats Right and Bottom as exclusive, so this width is one less than Width.
        ''' FromRectangle round-trips exactly because Rectangle.Right is X plus Width.
        ''' </summary>
        Public Function ToRectangle() As System.Drawing.Rectangle
            Return Rectangle.FromLTRB(Left, Top, Right, Bottom)
        End Function

        Public Shared Function ToRectangle(ByVal sourceRect As RECT) As Rectangle
            Return Rectangle.FromLTRB( _
            sourceRect.Left, sourceRect.Top, sourceRect.Right, sourceRect.Bottom)
        End Function

        Public Shared Function FromRectangle(ByVal r As Rectangle) As RECT
            Return New RECT(r.Left, r.Top, r.Right, r.Bottom)
        End Function
    End Structure

    ''' <summary>
    ''' A row keeps only its display name and the index of its font in _FontFamilyCollection. That
    ''' index must stay valid, since every draw and lookup dereferences it. FontFile is not set by
    ''' the constructor; the file is read from the collection instead.
    ''' </summary>
    Public Class CompareFontsListEntry
        Private _FontName As String
        Private _FontIndex As Integer
        Private _FontFile As String

        Public Sub New(ByVal pFontName As String, ByVal pFontIndex As Integer)

            _FontName = pFontName
            _FontIndex = pFontIndex

        End Sub

        Public Property FontName() As String
            Get
                Return _FontName
            End Get
            Set(ByVal Value As String)
                _FontName = Value
            End Set
        End Property

        Public Property FontIndex() As Integer
            Get
                Return _FontIndex
            End Get
            Set(ByVal Value As Integer)
                _FontIndex = Value
            End Set
        End Property

        Public Property FontFile() As String
            Get
                Return _FontFile
            End Get
            Set(ByVal Value As String)
                _FontFile = Value
            End Set
        End Property
    End Class

    Private Declare Function SetTextColor Lib "gdi32" (ByVal hdc As IntPtr, ByVal crColor As Int32) As Int32
    Private Declare Function SetBkColor Lib "gdi32" (ByVal hDC As IntPtr, ByVal crColor As Int32) As Int32
    Private Declare Function SetBkMode Lib "gdi32" (ByVal hDC As IntPtr, ByVal nBkMode As Int32) As Int32
    Private Declare Function CreateFontIndirect Lib "gdi32" Alias "CreateFontIndirectA" (ByRef pLogfont As ENUMLOGFONT) As Int32
    Private Declare Function GetClientRect Lib "user32" (ByVal hWnd As IntPtr, ByVal lpRect As RECT) As Int32
    Private Declare Function SelectObject Lib "gdi32" (ByVal hdc As IntPtr, ByVal hObject As Int32) As Int32
    Private Declare Function DeleteObject Lib "gdi32" (ByVal hObject As Int32) As Int32
    Private Declare Unicode Function TextOut Lib "gdi32" Alias "TextOutW" (ByVal hdc As IntPtr, ByVal x As Int32, ByVal y As Int32, ByVal lpString As String, ByVal nCount As Int32) As Int32
    Private Declare Function GetWindowDC Lib "user32" (ByVal hWnd As IntPtr) As IntPtr
    Public Const TEXT_TRANSPARENT As Int32 = 1
    Public Const TEXT_OPAQUE As Int32 = 2
    Private _FontListView As ListView
    Private _FontFamilyCollection As cFontFamilyCollection
    Private _FontSize As Integer = 8
    Private _InfoFontSize As Integer = 8
    Private _SampleText As String = "ABC"
    Private _UsingUninstalledFonts As Boolean = False
    Private _EnumFontFolder As cEnumFontFolder
    ''' <summary>
    ''' Pixel height shared by every row, derived in the pFontSize setter and returned by
    ''' MeasureItem.
    ''' </summary>
    Private _ItemHeight As Integer
    ''' <summary>
    ''' Vertical DPI cached on the first DrawItem call and used by DrawTextOnControl to turn points
    ''' into pixels, so it is 0 until a row has been drawn.
    ''' </summary>
    Private nDpiY As Integer = 0

    Public Property pSampleText() As String
        Get
            Return _SampleText
        End Get
        Set(ByVal Value As String)
            _SampleText = Value
            ' Repaints the visible rows with the new sample.
            Refresh()
        End Set
    End Property

    Public Property pUsingUninstalledFonts() As Boolean
        Get
            Return _UsingUninstalledFonts
        End Get
        Set(ByVal Value As Boolean)
            _UsingUninstalledFonts = Value
        End Set
    End Property

    Public Property pEnumFontFolder() As cEnumFontFolder
        Get
            Return _EnumFontFolder
        End Get
        Set(ByVal Value As cEnumFontFolder)
            _EnumFontFolder = Value
        End Set
    End Property

    Public Property pFontFamilyCollection() As cFontFamilyCollection
        Get
            Return _FontFamilyCollection
        End Get
        Set(ByVal Value As cFontFamilyCollection)
            _FontFamilyCollection = Value
        End Set
    End Property

    Public Property pFontSize() As Integer
        Get
            Return _FontSize
        End Get
        Set(ByVal Value As Integer)
            _FontSize = Value
            Dim pG As Graphics = CreateGraphics()
            Dim nDpiY As Integer = CInt(pG.DpiY)
            ' The row holds the sample line plus the info line in pixels, plus 6 of padding. At 96
            ' DPI with size 24 and info size 8: CInt(24*96/72)=32, then CInt(32+10.67)=43, then
            ' 49.
            _ItemHeight = CInt(_FontSize * pG.DpiY / 72!)
            _ItemHeight = CInt(_ItemHeight + _InfoFontSize * pG.DpiY / 72!)
            _ItemHeight += 6
            pG.Dispose()

            ' The handle is rebuilt so the list asks MeasureItem for the new height again.
            RecreateHandle()
            Refresh()
        End Set
    End Property

    Public Event mFontListCountChanged(ByVal pListCount As Integer)
    Public Event mFontDoubleClick(ByVal pFontFile As String)

    Public Sub New()

        MyBase.New()

        'This call is required by the Windows Form Designer.
        InitializeComponent()
        SetStyle(ControlStyles.OptimizedDoubleBuffer, True)
        SetStyle(ControlStyles.Opaque, True)
        UpdateStyles()

        ' Starts the sample size at 24 points, the value of TA_BASELINE. Going through the
        ' property also computes _ItemHeight and recreates the handle.
        pFontSize = TA_BASELINE

    End Sub

    Private Sub ctlCompareFonts_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.DoubleClick
        If IsNothing(Me.SelectedIndex) OrElse Me.SelectedIndex < 0 Then Exit Sub

        Dim mCListItem As CompareFontsListEntry = CType(Items(SelectedIndex), CompareFontsListEntry)
        Dim sFontFile, sFontName As String
        Dim nFontIndex As Integer = mCListItem.FontIndex
        sFontName = mCListItem.FontName
        ' The file comes from the collection through the entry's index, not from the entry itself.
        sFontFile = _FontFamilyCollection.Item(nFontIndex).sFontFile

        RaiseEvent mFontDoubleClick(sFontFile)

    End Sub

    Private Sub ctlCompareFonts_DrawItem(ByVal sender As Object, ByVal e As System.Windows.Forms.DrawItemEventArgs) Handles Me.DrawItem
        If Items.Count = 0 Then Exit Sub
        If e.Index = -1 Then Return
        Dim mCFListItem As CompareFontsListEntry = CType(Items(e.Index), CompareFontsListEntry)

        Dim nFontIndex As Integer = mCFListItem.FontIndex
        Dim sFontName As String = mCFListItem.FontName
        Dim sFontFile As String = ""
        Dim nFontType As FontType = FontType.TrueType

        ' Created before the lookup so that the failure path below can dispose it too.
        Dim mF1 As System.Drawing.Font = New System.Drawing.Font("Tahoma", _InfoFontSize, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point)

        ' If the index no longer resolves, the row is left undrawn instead of throwing inside the
        ' paint handler.
        Try
            sFontFile = _FontFamilyCollection.Item(nFontIndex).sFontFile
            nFontType = _FontFamilyCollection.Item(nFontIndex).nFontType
        Catch ex As Exception
            mF1.Dispose()
            Exit Sub
        End Try

        Dim pGraphics As Graphics = e.Graphics
        Dim mItemSize As Rectangle = New Rectangle(e.Bounds.X, e.Bounds.Y, e.Bounds.Width, e.Bounds.Height)

        Dim mForeColor As Color = Color.Black
        Dim mPen As Pen = New Pen(System.Drawing.SystemColors.Control)

        Dim bUnTemped As Boolean = False
        Dim bDeTemped As Boolean = False
        ' Fallback icon for any font type that the Select below does not match.
        Dim mImg As Image = My.Resources.opentype16

        Dim mScanString, mPrintString As String
        mScanString = _SampleText
        mPrintString = sFontFile

        If nDpiY = 0 Then
            nDpiY = CInt(pGraphics.DpiY)
        End If
        ' The font must be installed before its LOGFONT is turned into a GDI font, and it is
        ' uninstalled after all drawing of the row.
        If _UsingUninstalledFonts Then
            bUnTemped = _EnumFontFolder.TempInstall(nFontIndex)
        End If

        Dim mLogFont As ENUMLOGFONT = _FontFamilyCollection.Item(nFontIndex).tENUMLOGFONT()

        ' With "@fontname" the sample is the font's name and the info line is just the file.
        ' Otherwise the info line is the name, two spaces, then the file.
        If mScanString = "@fontname" Then
            mScanString = sFontName
            mPrintString = sFontFile
        Else
            mScanString = _SampleText
            mPrintString = sFontName & "  " & sFontFile
        End If
        Dim mForeColorBrush As Brush
        If (e.State And DrawItemState.Selected) = DrawItemState.Selected Then
            mForeColorBrush = SystemBrushes.HighlightText
            mForeColor = SystemColors.HighlightText
        Else
            mForeColorBrush = Brushes.Black
            mForeColor = Color.Black
        End If

        ' When the row is selected, the background is filled with the highlight colour, which is
        ' why the foreground was switched to HighlightText above.
        e.DrawBackground()

        ' Runs first and releases its device context before the GDI+ calls below draw on the same
        ' Graphics.
        DrawTextOnControl(pGraphics, mItemSize, mForeColor, mLogFont, mScanString)

        Select Case nFontType
            Case FontType.TrueType
                mImg = modImageList.GetDocumentIcon(FontDocumentIcon.TVB_TRUETYPE, IconSize.Small16)
            Case FontType.OpenType
                mImg = modImageList.GetDocumentIcon(FontDocumentIcon.TVB_OPENTYPEO, IconSize.Small16)
            Case FontType.Type1
                mImg = modImageList.GetDocumentIcon(FontDocumentIcon.TVB_TYPE1, IconSize.Small16)
        End Select

        ' The 16-pixel icon sits 4 in and 18 above the row bottom, and the info text starts at 22,
        ' just right of it. For a row at Y=100 with height 49, the icon is at y 131 and the text
        ' at y 133.
        e.Graphics.DrawImage(mImg, New PointF(e.Bounds.X + 4, e.Bounds.Y + e.Bounds.Height - 18))
        e.Graphics.DrawString(mPrintString, mF1, mForeColorBrush, New RectangleF(e.Bounds.X + 22, e.Bounds.Y + e.Bounds.Height - 16, e.Bounds.Width, e.Bounds.Height))

        ' Separator on the row's last pixel line, in the Control colour.
        e.Graphics.DrawLine(mPen, 0, e.Bounds.Y + e.Bounds.Height - 1, e.Bounds.Width, e.Bounds.Y + e.Bounds.Height - 1)
        e.DrawFocusRectangle()

        ' Pairs with the TempInstall above, so the font stays installed only while this row is
        ' drawn.
        If _UsingUninstalledFonts Then
            bDeTemped = _EnumFontFolder.TempUninstall(nFontIndex)
        End If

        mPen.Dispose()
        mPen = Nothing
        mF1.Dispose()
        mF1 = Nothing
        mItemSize = Nothing
        mLogFont = Nothing
    End Sub

    Private Sub ctlCompareFonts_MeasureItem(ByVal sender As Object, ByVal e As System.Windows.Forms.MeasureItemEventArgs) Handles Me.MeasureItem
        e.ItemHeight = _ItemHeight
    End Sub

    Public Sub AddEntry(ByVal pFontName As String, ByVal pFontIndex As Integer, ByVal pScrollToNew As Boolean)
        ' Items.Add returns the new row's index; selecting it brings the row into view.
        Dim nIndex As Integer = Items.Add(New CompareFontsListEntry(pFontName, pFontIndex))
        If pScrollToNew Then
            SelectedIndex = nIndex
        End If
        RaiseEvent mFontListCountChanged(Items.Count)
    End Sub

    ''' <summary>
    ''' Compares full paths case-insensitively and sets TopIndex, which scrolls without selecting.
    ''' If any entry's index fails to resolve, the search stops there and returns False.
    ''' </summary>
    Public Function ScrollToEntryByFileName(ByVal pFileName As String) As Boolean
        Dim mCFListItem As CompareFontsListEntry
        Dim nIndex As Integer = -1
        Dim sFontFile As String = ""

        ScrollToEntryByFileName = False

        Dim nFontIndex As Integer = -1

        For nIndex = 0 To Items.Count - 1
            mCFListItem = CType(Items(nIndex), CompareFontsListEntry)
            nFontIndex = mCFListItem.FontIndex
            Try
                sFontFile = _FontFamilyCollection.Item(nFontIndex).sFontFile
            Catch
                ScrollToEntryByFileName = False
                Exit For
            End Try
            If sFontFile.ToLower = pFileName.ToLower Then
                Me.TopIndex = nIndex
                ScrollToEntryByFileName = True
                Exit For
            End If
        Next
        Return ScrollToEntryByFileName

    End Function

    ''' <summary>
    ''' Only the file-name parts are compared, case-insensitively, so C:\a\x.ttf matches D:\b\X.TTF.
    ''' Only the first match is removed, and the count event is raised even when nothing was
    ''' removed.
    ''' </summary>
    Public Function RemoveEntryByFileName(ByVal pFileName As String) As Boolean
        Dim mCFListItem As CompareFontsListEntry
        Dim nIndex As Integer = -1, sFontFile As String = ""

        RemoveEntryByFileName = False

        Dim nFontIndex As Integer = -1

        For nLoop As Integer = 0 To Items.Count - 1
            mCFListItem = CType(Items(nLoop), CompareFontsListEntry)
            nFontIndex = mCFListItem.FontIndex
            sFontFile = _FontFamilyCollection.Item(nFontIndex).sFontFile
            If System.IO.Path.GetFileName(sFontFile).ToLower = System.IO.Path.GetFileName(pFileName).ToLower Then
                nIndex = nLoop
                Exit For
            End If
        Next
        If nIndex > -1 Then
            Items.RemoveAt(nIndex)
            RemoveEntryByFileName = True
        End If
        RaiseEvent mFontListCountChanged(Items.Count)
        Return RemoveEntryByFileName

    End Function

    ''' <summary>
    ''' Both name and index must match, so other entries sharing the name are kept. The count event
    ''' is raised whether or not a row was removed.
    ''' </summary>
    Public Sub RemoveEntry(ByVal pFontName As String, ByVal pFontIndex As Integer)
        Dim mCFListItem As CompareFontsListEntry
        Dim nIndex As Integer = -1

        For nLoop As Integer = 0 To Items.Count - 1
            mCFListItem = CType(Items(nLoop), CompareFontsListEntry)
            If mCFListItem.FontName = pFontName And mCFListItem.FontIndex = pFontIndex Then
                nIndex = nLoop
                Exit For
            End If
        Next
        If nIndex > -1 Then Items.RemoveAt(nIndex)
        RaiseEvent mFontListCountChanged(Items.Count)
    End Sub

    ''' <summary>
    ''' Draws the sample with GDI from the font's LOGFONT, overriding only height, width and
    ''' quality.
    ''' </summary>
    Private Sub DrawTextOnControl(ByVal pG As Graphics, ByVal pRect As Rectangle, ByVal pForeColor As Color, ByVal pLogFont As ENUMLOGFONT, ByVal pString As String)
        Dim sOutString As String = pString
        Dim hdc As IntPtr = pG.GetHdc()
        ' Converts points to pixels: 24 points at 96 DPI gives 32. A positive lfHeight asks GDI to
        ' match the cell height, and lfWidth 0 lets GDI choose the matching width.
        pLogFont.elfLogFont.lfHeight = CInt((_FontSize * nDpiY / 72))
        pLogFont.elfLogFont.lfWidth = 0
        pLogFont.elfLogFont.lfQuality = 4

        ' A font with this full name that reports the symbol charset is requested with the default
        ' charset instead.
        If pLogFont.elfFullName = "Witched" And pLogFont.elfLogFont.lfCharSet = ENUMLOGFONT.CharSet.SYMBOL_CHARSET Then
            pLogFont.elfLogFont.lfCharSet = ENUMLOGFONT.CharSet.DEFAULT_CHARSET
        End If

        ' Transparent mode keeps the background already painted by DrawBackground, including the
        ' highlight, behind the text.
        Dim x As Integer = SetBkMode(hdc, TEXT_TRANSPARENT)
        Dim hFont As Integer = CreateFontIndirect(pLogFont)
        Dim hPrevFont As Integer = SelectObject(hdc, hFont)
        ' Text starts 4 pixels in from the row's top-left corner. No alignment is set, so y is the
        ' top of the text cell.
        Dim iX As Integer = pRect.X + 4
        Dim iY As Integer = pRect.Y
        Dim orAnd As Integer = SetTextColor(hdc, RGB(pForeColor.R, pForeColor.G, pForeColor.B))

        Dim nLen As Integer = TextOut(hdc, iX, iY, sOutString, sOutString.Length)

        ' The previous font is selected back before the created one is deleted, so the device
        ' context never holds a deleted font.
        nLen = SelectObject(hdc, hPrevFont)
        nLen = DeleteObject(hFont)
        hFont = 0

        ' The device context must be released before GDI+ drawing resumes on pG in DrawItem.
        pG.ReleaseHdc(hdc)

    End Sub

End Class
End Namespace
