' An owner-drawn list box that shows one row per font: a sample string drawn through GDI in that
' font, with a small font-type icon and an info line below it. Each row holds a
' CompareFontsListEntry, whose FontIndex looks up the file path, font type and logical font in the
' assigned cFontFamilyCollection. When pUsingUninstalledFonts is on, pEnumFontFolder temporarily
' installs each row's font just while that row is drawn. Selection, double-click and add/remove
' calls report the font file path or the new item count through the control's own events.
' pFontSize sets both the sample size and the row height that MeasureItem hands back.
Imports System.Drawing.Text
Imports System.Runtime.InteropServices

Namespace lorsarex
Public Class ctlCompareFonts
    Inherits System.Windows.Forms.ListBox


    ''' <summary>
    ''' Carries the current item count. It is raised by mRefreshFontCounts, by both remove methods,
    ''' and by AddEntry only when it scrolls to the new row.
    ''' </summary>
    Public Delegate Sub mFontListCountChangedEventHandler(ByVal pListCount As Integer)
    Public Event mFontListCountChanged As mFontListCountChangedEventHandler

    ''' <summary>
    ''' Passes the font file path taken from the family collection, not the list text.
    ''' </summary>
    Public Delegate Sub mFontDoubleClickEventHandler(ByVal pFontFile As String)
    Public Event mFontDoubleClick As mFontDoubleClickEventHandler

    Public Delegate Sub mFontClickEventHandler(ByVal pFontFile As String)
    Public Event mFontClick As mFontClickEventHandler


    ''' <summary>
    ''' Unlike the base SelectedIndexChanged, this passes the selected row's font file path, or is
    ''' not raised when nothing is selected.
    ''' </summary>
    Public Delegate Sub mSelectedIndexChangedEventHandler(ByVal pFontFile As String)
    Public Event mSelectedIndexChanged As mSelectedIndexChangedEventHandler


    ''' <summary>
    ''' The object stored in each list row. FontIndex points into the shared cFontFamilyCollection,
    ''' so list order can differ from collection order.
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
                FontName = _FontName
            End Get
            Set(ByVal Value As String)
                _FontName = Value
            End Set
        End Property
        Public Property FontIndex() As Integer
            Get
                FontIndex = _FontIndex
            End Get
            Set(ByVal Value As Integer)
                _FontIndex = Value
            End Set
        End Property
        Public Property FontFile() As String
            Get
                FontFile = _FontFile
            End Get
            Set(ByVal Value As String)
                _FontFile = Value
            End Set
        End Property
    End Class

    '====================================================
    'Windows API Declarations
    Private Declare Function SetTextAlign Lib "gdi32" (ByVal hdc As IntPtr, ByVal wFlags As Integer) As Integer
    Private Declare Function SetTextColor Lib "gdi32" (ByVal hdc As IntPtr, ByVal crColor As Integer) As Integer
    Private Declare Function SetBkColor Lib "gdi32" (ByVal hDC As IntPtr, ByVal crColor As Integer) As Integer
    Private Declare Function SetBkMode Lib "gdi32" (ByVal hDC As IntPtr, ByVal nBkMode As Integer) As Integer
    ''' <summary>
    ''' Returns a GDI font handle as an Integer; DrawTextOnControl selects it into the DC and
    ''' deletes it after use.
    ''' </summary>
    Private Declare Function CreateFontIndirect Lib "gdi32" Alias "CreateFontIndirectA" (ByRef pLogfont As ENUMLOGFONT) As Integer
    Private Declare Function GetClientRect Lib "user32" (ByVal hWnd As IntPtr, ByVal lpRect As RECT) As Integer
    Private Declare Function SelectObject Lib "gdi32" (ByVal hdc As IntPtr, ByVal hObject As Integer) As Integer
    Private Declare Function DeleteObject Lib "gdi32" (ByVal hObject As Integer) As Integer
    ''' <summary>
    ''' The Unicode entry point lets the sample text hold any characters; nCount is the number of
    ''' UTF-16 characters to draw.
    ''' </summary>
    Private Declare Unicode Function TextOut Lib "gdi32" Alias "TextOutW" (ByVal hdc As IntPtr, ByVal x As Integer, _
                                            ByVal y As Integer, ByVal lpString As String, ByVal nCount As Integer) As Integer
    Private Declare Function GetWindowDC Lib "user32" (ByVal hWnd As IntPtr) As IntPtr
    '====================================================
    Public Structure RECT
        ''' <summary>
        ''' Width and Height count both edges, e.g. Left 0 and Right 9 give Width 10.
        ''' </summary>
        Public Left, Top, Right, Bottom As Integer
        Public Sub New(ByVal pLeft As Integer, ByVal pTop As Integer, ByVal pRight As Integer, ByVal pBottom As Integer)
            Left = pLeft
            Top = pTop
            Right = pRight
            Bottom = pBottom
        End Sub
        Public ReadOnly Property Height() As Integer
            Get
                Height = Bottom - Top + 1
            End Get
        End Property
        Public ReadOnly Property Width() As Integer
            Get
                Width = Right - Left + 1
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
            Return Rectangle.FromLTRB(sourceRect.Left, sourceRect.Top, _
                                      sourceRect.Right, sourceRect.Bottom)
        End Function
        Public Shared Function FromRectangle(ByVal r As Rectangle) As RECT
            Return New RECT(r.Left, r.Top, r.Right, r.Bottom)
        End Function
    End Structure
    '--------------------------------------------------------------------------------------------

    Private Const LF_FACESIZE As Byte = 32
    Private Const LF_FULLFACESIZE As Byte = 64
    '===================
    'text alignment opts
    Const TA_BASELINE As Integer = 24
    Const TA_TOP As Integer = 0
    Const TA_CENTER As Integer = 6
    Const TA_LEFT As Integer = 0
    Const TA_RIGHT As Integer = 2
    Const TA_BOTTOM As Integer = 8
    '==================================
    'SetBkMode
    Public Const TEXT_TRANSPARENT As Integer = 1
    Public Const TEXT_OPAQUE As Integer = 2
    '=============================
    Private _FontListView As ListView
    Private _FontFamilyCollection As cFontFamilyCollection
    ''' <summary>
    ''' Sample text size in points. It also drives _ItemHeight and the LOGFONT height.
    ''' </summary>
    Private _FontSize As Int32 = 8
    Private _InfoFontSize As Int32 = 8
    Private _SampleText As String = "ABC"
    Private _UsingUninstalledFonts As Boolean = False
    ''' <summary>
    ''' Screen DPI, cached by the first DrawItem call and read by DrawTextOnControl to turn points
    ''' into pixels.
    ''' </summary>
    Private nDpiY As Integer = 0
    Private _EnumFontFolder As cEnumFontFolder

    Public Property pSampleText() As String
        Get
            Return _SampleText
        End Get
        Set(ByVal value As String)
            _SampleText = value
            Refresh()
        End Set
    End Property
    Public Property pUsingUninstalledFonts() As Boolean
        Get
            pUsingUninstalledFonts = _UsingUninstalledFonts
        End Get
        Set(ByVal Value As Boolean)
            ' There is no refresh here; the new mode applies from the next row drawn.
            _UsingUninstalledFonts = Value
        End Set
    End Property

    ''' <summary>
    ''' Row height in pixels for every item, computed in the pFontSize setter.
    ''' </summary>
    Private _ItemHeight As Integer
    Public Property pEnumFontFolder() As cEnumFontFolder
        Get
            Return _EnumFontFolder
        End Get
        Set(ByVal value As cEnumFontFolder)
            _EnumFontFolder = value
        End Set
    End Property
    Public Property pFontFamilyCollection() As cFontFamilyCollection
        Get
            pFontFamilyCollection = _FontFamilyCollection
        End Get
        Set(ByVal Value As cFontFamilyCollection)
            _FontFamilyCollection = Value
        End Set
    End Property

    Public Property pFontSize() As Int32
        Get
            pFontSize = _FontSize
        End Get
        Set(ByVal Value As Int32)
            _FontSize = Value
            Dim pG As System.Drawing.Graphics = Me.CreateGraphics
            ' This local shadows the nDpiY field, so the cached field is not updated here.
            Dim nDpiY As Integer = pG.DpiY
            ' Worked example at 96 DPI with size 24: 24*96/72 = 32 px for the sample. The info
            ' font adds 8*96/72 = 10.67, and storing into the Integer rounds 42.67 to 43. The 6 px
            ' of padding makes the row 49.
            _ItemHeight = Value * pG.DpiY / 72.0!
            _ItemHeight = _ItemHeight + _InfoFontSize * pG.DpiY / 72.0!
            _ItemHeight = _ItemHeight + 6
            pG.Dispose()

            ' Recreating the handle makes the list box rebuild its items, so existing rows are
            ' measured again at the new height.
            RecreateHandle()
            Refresh()
        End Set
    End Property

    Private oInfoFont As Font = Nothing
    Public Sub New()
        InitializeComponent()
        ' With double buffering and Opaque set, the control paints each row's full background
        ' itself in DrawItem.
        Me.SetStyle(ControlStyles.OptimizedDoubleBuffer, True)
        Me.SetStyle(ControlStyles.Opaque, True)
        UpdateStyles()
        ' Samples start at 24 points. Going through the property also sets the row height.
        pFontSize = 24
    End Sub
    Private Sub ctlCompareFonts_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.DoubleClick

        If IsNothing(Me.SelectedIndex) Then Exit Sub
        ' -1 means no selection, so no event is raised.
        If Me.SelectedIndex = -1 Then Exit Sub
        Dim pEntry As CompareFontsListEntry = DirectCast(Me.Items.Item(Me.SelectedIndex), CompareFontsListEntry)
        Dim pFontIndex As Int32 = pEntry.FontIndex
        Dim pFontName As String = pEntry.FontName

        ' The file comes from the collection entry at FontIndex, not from the row position.
        Dim pFontFile As String = _FontFamilyCollection.Item(pFontIndex).pFontFile
        RaiseEvent mFontDoubleClick(pFontFile)

    End Sub
    Private Sub ctlCompareFonts_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Click

    End Sub
    Private Sub ctlCompareFonts_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) _
        Handles Me.SelectedIndexChanged
        If IsNothing(Me.SelectedIndex) Then Exit Sub
        If Me.SelectedIndex = -1 Then Exit Sub
        Dim pEntry As CompareFontsListEntry = DirectCast(Me.Items.Item(Me.SelectedIndex), CompareFontsListEntry)
        Dim pFontIndex As Int32 = pEntry.FontIndex
        Dim pFontName As String = pEntry.FontName
        Dim pFontFile As String = _FontFamilyCollection.Item(pFontIndex).pFontFile
        RaiseEvent mSelectedIndexChanged(pFontFile)
    End Sub

    ''' <summary>
    ''' Draw order: background, the GDI sample at the top of the row, the type icon and info line
    ''' along the bottom, a separator, then the focus rectangle.
    ''' </summary>
    Private Sub ctlCompareFonts_DrawItem(ByVal sender As Object, ByVal e As System.Windows.Forms.DrawItemEventArgs) Handles Me.DrawItem

        If Me.Items.Count = 0 Then Exit Sub
        If e.Index = -1 Then Exit Sub
        Dim pEntry As CompareFontsListEntry = DirectCast(Me.Items.Item(e.Index), CompareFontsListEntry)
        Dim pFontIndex As Int32 = pEntry.FontIndex
        Dim pFontName As String = pEntry.FontName
        Dim pEnumLogFont As ENUMLOGFONT
        Dim pFontFile As String = ""
        Dim pFontType As eFontType = eFontType.TrueType
        Try
            ' If the collection lookup throws, for example for an index out of range, the row is
            ' left undrawn.
            pFontFile = _FontFamilyCollection.Item(pFontIndex).pFontFile
            pFontType = _FontFamilyCollection.Item(pFontIndex).nFontType
        Catch ex As Exception
            Exit Sub
        End Try
        Dim pG As Graphics = e.Graphics
        Dim pRect As New Rectangle(e.Bounds.X, e.Bounds.Y, e.Bounds.Width, e.Bounds.Height)
        Dim pForeColor As Color = Color.Black
        Dim pPen As New Pen(System.Drawing.SystemColors.Control)
        Dim lTempInstalled As Boolean = False
        Dim lUnInstalled As Boolean = False
        Dim pToolStripImage As Image = Nothing
        Dim pString As String = _SampleText
        Dim pInfoString As String = pFontFile
        If nDpiY = 0 Then nDpiY = pG.DpiY

        If _UsingUninstalledFonts Then
            ' The font must be installed before DrawTextOnControl creates the GDI font, so its
            ' face name resolves. It is removed again once drawing ends.
            lTempInstalled = _EnumFontFolder.TempInstall(pFontIndex)

        End If
        pEnumLogFont = _FontFamilyCollection.Item(pFontIndex).tEnumLogFont
        ' Example: sample "@fontname 123" for font Arial gives "Arial 123", and the info line
        ' shows only the file. Without the placeholder, the info line shows name, two spaces, then
        ' file.
        If pString.IndexOf("@fontname") > -1 Then
            pString = pString.Replace("@fontname", pFontName)
            pInfoString = pFontFile
        Else
            pString = _SampleText
            pInfoString = pFontName + "  " + pFontFile
        End If

        ' Built once on first draw and reused for every row; it is not disposed here.
        If oInfoFont Is Nothing Then oInfoFont = New System.Drawing.Font(SystemFonts.DialogFont.Name, _InfoFontSize, FontStyle.Regular, GraphicsUnit.Point)

        Dim pSolidBrush As SolidBrush

        ' Selected rows use the highlight text colour, to contrast with the highlight background
        ' DrawBackground paints for them.
        If (e.State And DrawItemState.Selected) = DrawItemState.Selected Then
            pSolidBrush = New SolidBrush(SystemColors.HighlightText)
            pForeColor = SystemColors.HighlightText
        Else
            pSolidBrush = New SolidBrush(Color.Black)
            pForeColor = Color.Black
        End If

        e.DrawBackground()

        DrawTextOnControl(pG, pRect, pForeColor, pEnumLogFont, pString)

        ' Picks a 16 px document icon by font type. Any other type gets the blank icon.
        Select Case pFontType
            Case eFontType.TrueType
                pToolStripImage = GetDocumentIcon(eFontDocumentIcon.TVB_TRUETYPE, IconSize.Small16)
            Case eFontType.OpenType
                pToolStripImage = GetDocumentIcon(eFontDocumentIcon.TVB_OPENTYPEO, IconSize.Small16)
            Case eFontType.Type1
                pToolStripImage = GetDocumentIcon(eFontDocumentIcon.TVB_TYPE1, IconSize.Small16)
            Case Else
                pToolStripImage = GetDocumentIcon(eFontDocumentIcon.TVB_BLANK, IconSize.Small16)
        End Select
        ' The icon sits 4 px from the left edge and 18 px above the row bottom. For a 49 px row
        ' that is 31 px down, below the 32 px sample.
        e.Graphics.DrawImage(pToolStripImage, New PointF(e.Bounds.X + 4, e.Bounds.Y + e.Bounds.Height - 18))

        ' The info text starts at x+22, just right of the 16 px icon, and 16 px above the row
        ' bottom.
        e.Graphics.DrawString(pInfoString, oInfoFont, pSolidBrush, New RectangleF( _
                                        e.Bounds.X + 22, e.Bounds.Y + e.Bounds.Height - 16, e.Bounds.Width, e.Bounds.Height))

        ' A one-pixel separator on the row's last line, drawn in the Control colour from x 0 to
        ' the row width.
        e.Graphics.DrawLine(pPen, 0, e.Bounds.Y + e.Bounds.Height - 1, e.Bounds.Width, e.Bounds.Y + e.Bounds.Height - 1)

        e.DrawFocusRectangle()

        ' Runs only after all drawing, since the sample font must stay installed while TextOut
        ' uses it.
        If _UsingUninstalledFonts Then
            lUnInstalled = _EnumFontFolder.TempUninstall(pFontIndex)
        End If
        ' The pen, icon image and brush are made fresh for each row, so they are disposed here.
        ' oInfoFont is kept.
        pPen.Dispose()
        pPen = Nothing
        pToolStripImage.Dispose()
        pToolStripImage = Nothing
        pSolidBrush.Dispose()
        pSolidBrush = Nothing


        pRect = Nothing
        pEnumLogFont = Nothing

    End Sub
    Private Sub ctlCompareFonts_MeasureItem(ByVal sender As Object, ByVal e As System.Windows.Forms.MeasureItemEventArgs) Handles Me.MeasureItem
        ' Every row gets the same height, whatever its font.
        e.ItemHeight = _ItemHeight

    End Sub

    Public Sub mRefreshFontCounts()
        ' Lets callers publish the count after adding rows with pScrollToNew False, since that
        ' path raises no count event.
        RaiseEvent mFontListCountChanged(Me.Items.Count)
    End Sub

    Public Sub AddEntry(ByVal pFontName As String, ByVal pFontIndex As Integer, ByVal pScrollToNew As Boolean)


        ' Items.Add returns the new row's index. Selecting it scrolls it into view and also
        ' triggers mSelectedIndexChanged through the handler above.
        Dim pItemNo As Integer = Me.Items.Add(New CompareFontsListEntry(pFontName, pFontIndex))
        If pScrollToNew Then
            Me.SelectedIndex = pItemNo
        End If
        If pScrollToNew Then
            RaiseEvent mFontListCountChanged(Me.Items.Count)
        End If


    End Sub
    ''' <summary>
    ''' Compares full paths case-insensitively and selects the first match. A failed collection
    ''' lookup ends the search and returns False.
    ''' </summary>
    Public Function ScrollToEntryByFileName(ByVal pFileName As String) As Boolean

        Dim pEntry As CompareFontsListEntry
        Dim pItemNo As Integer = -1
        Dim pFontFile As String = ""
        Dim lFound As Boolean = False
        Dim pFontIndex As Integer = -1

        For x As Integer = 0 To Me.Items.Count - 1
            pEntry = DirectCast(Me.Items.Item(x), CompareFontsListEntry)
            pFontIndex = pEntry.FontIndex

            Try
                pFontFile = _FontFamilyCollection.Item(pFontIndex).pFontFile
            Catch ex As Exception
                lFound = False
                Exit For
            End Try

            If pFontFile.ToLower = pFileName.ToLower Then
                Me.SelectedIndex = x
                lFound = True
                Exit For
            End If

        Next
        Return lFound
    End Function


    ''' <summary>
    ''' Matches on file name only, so a file in another folder with the same name also matches. The
    ''' count event fires even when nothing was removed.
    ''' </summary>
    Public Function RemoveEntryByFileName(ByVal pFileName As String) As Boolean

        Dim pEntry As CompareFontsListEntry
        Dim pItemNo As Integer = -1
        Dim pFontFile As String = ""
        Dim lFound As Boolean = False
        Dim pFontIndex As Integer = -1

        For x As Integer = 0 To Me.Items.Count - 1
            pEntry = DirectCast(Me.Items.Item(x), CompareFontsListEntry)
            pFontIndex = pEntry.FontIndex

            pFontFile = _FontFamilyCollection.Item(pFontIndex).pFontFile
            If System.IO.Path.GetFileName(pFontFile).ToLower = System.IO.Path.GetFileName(pFileName).ToLower Then
                pItemNo = x
                Exit For
            End If
        Next
        If pItemNo > -1 Then

            Me.Items.RemoveAt(pItemNo)
            lFound = True
        End If
        RaiseEvent mFontListCountChanged(Me.Items.Count)
        Return lFound
    End Function
    ''' <summary>
    ''' A row is removed only when both the name and the index match; the first such row goes.
    ''' </summary>
    Public Sub RemoveEntry(ByVal pFontName As String, ByVal pFontIndex As Integer)
        Dim pEntry As CompareFontsListEntry
        Dim pItemNo As Integer = -1


        For x As Integer = 0 To Me.Items.Count - 1
            pEntry = DirectCast(Me.Items.Item(x), CompareFontsListEntry)
            If pEntry.FontName = pFontName And pEntry.FontIndex = pFontIndex Then
                pItemNo = x
                Exit For
            End If
        Next
        If pItemNo > -1 Then

            Me.Items.RemoveAt(pItemNo)
        End If
        RaiseEvent mFontListCountChanged(Me.Items.Count)

    End Sub

    ''' <summary>
    ''' Draws pString at the row's top-left in the given font and colour, using raw GDI on the
    ''' Graphics' device context.
    ''' </summary>
    Private Sub DrawTextOnControl(ByVal pG As Graphics, _
                                ByVal pRect As Rectangle, _
                                ByVal pForeColor As Color, _
                                ByVal pLogFont As ENUMLOGFONT, _
                                ByVal pString As String)
        '===========================================
        Dim pfont As Integer
        Dim pOldFont As Integer
        Dim pTextToDisplay As String = pString
        Dim retval As Integer
        Dim nTextOutX As Integer
        Dim nTextOutY As Integer
        '============================================
        Dim pFaceName As String = pLogFont.elfLogFont.lfFaceName
        Dim pFullName As String = pLogFont.elfFullName
        '=============================================
        'TEXT_TRANSPARENT = 1 & TEXT_OPAQUE = 2
        Dim pHDC As IntPtr = pG.GetHdc()

        pFaceName = pLogFont.elfLogFont.lfFaceName
        pFullName = pLogFont.elfFullName
        ' Points to pixels with the DPI cached by DrawItem, e.g. 24 * 96 / 72 = 32. Only this
        ' local copy's height is set, so every row's sample shares one size.
        pLogFont.elfLogFont.lfHeight = _FontSize * nDpiY / 72
        ' A width of 0 lets GDI choose the width that matches the height.
        pLogFont.elfLogFont.lfWidth = 0
        pLogFont.elfLogFont.lfQuality = 5
        ' Only for the font whose full name is exactly that string and that reports the symbol
        ' charset, the charset is switched to default before the font is created.
        If pLogFont.elfFullName = "Witched" And pLogFont.elfLogFont.lfCharSet = eCharacterSet.SYMBOL_CHARSET Then pLogFont.elfLogFont.lfCharSet = eCharacterSet.DEFAULT_CHARSET
        pfont = CreateFontIndirect(pLogFont)
        ' The previous font is kept so it can be reselected before the new one is deleted; a font
        ' still selected into a DC should not be deleted.
        pOldFont = SelectObject(pHDC, pfont)

        retval = SetBkMode(pHDC, TEXT_TRANSPARENT)
        ' 4 px inset from the left. No alignment is set, so y is the top of the text cell, at the
        ' row's top.
        nTextOutX = pRect.X + 4
        nTextOutY = pRect.Y

        ' RGB packs red, green and blue into the COLORREF integer that SetTextColor expects.
        retval = SetTextColor(pHDC, RGB(pForeColor.R, pForeColor.G, pForeColor.B))
        retval = TextOut(pHDC, nTextOutX, nTextOutY, pTextToDisplay, pTextToDisplay.Length)
        retval = SelectObject(pHDC, pOldFont)

        'cleanup
        retval = DeleteObject(pfont)
        pfont = 0

        pG.ReleaseHdc(pHDC)
    End Sub
End Class
End Namespace
