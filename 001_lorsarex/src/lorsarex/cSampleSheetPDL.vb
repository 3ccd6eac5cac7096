Imports System.Runtime.InteropServices
Imports System.Xml

Namespace lorsarex
''' <summary>
''' Implements IDisposable so the GDI+ fonts held by the font elements in FontCollection can be
''' released once printing is finished; RenderFixedCatalogElements assigns new fonts to those
''' elements on every page it renders.
''' </summary>
Public Class cSampleSheetPDL
    Implements IDisposable

    ''' <summary>
    ''' Creates empty collections so the collection properties are usable before ReadXML runs.
    ''' CatalogSection stays Nothing until ReadXML meets a catalogsection node, and both catalog
    ''' render methods read its columns, rows and start point without a check, so they need a layout
    ''' that defines one.
    ''' </summary>
    Public Sub New()
        _Elements = New Collection
        _Fonts = New Collection
        _CatalogElements = New Collection
        _CatalogSection = Nothing
    End Sub

    ''' <summary>
    ''' Backs up the Text of every page element (catalog elements are not included) so
    ''' RenderFixedCatalogElements can overwrite macros in place with one font's details and put
    ''' them back afterwards with RestoreElementText. The two calls belong together around any
    ''' in-place expansion; without the restore, the next page would find the macros already
    ''' replaced and could not fill in its own fonts.
    ''' </summary>
    Public Sub SaveElementText()
        For Each el As cSampleSheetElement In _Elements
            el.BackupText()
        Next
    End Sub

    Public Sub RestoreElementText()
        For Each el As cSampleSheetElement In _Elements
            el.RestoreText()
        Next
    End Sub

#Region "Private Members"

    Private _Name As String
    Private _PrintedOutputType As ePrintedOutputType
    Private _PageType As String
    Private _CatalogSection As cCatalogSection
    Private _FileName As String
    Private _Elements As Collection
    Private _ElementBackup As Collection
    Private _Fonts As Collection
    Private _CatalogElements As Collection
    Private _oFontFamily As cFontFamily
    Private _PageOptions As cPageOptions
    Private _CurrentPage As Integer
    ''' <summary>
    ''' Kept in hundredths of an inch, as all System.Drawing.Printing margins are. ReadXML
    ''' overwrites each side from a margins node (100 when an attribute is absent).
    ''' DrawTextOnControl and cPrintKeyboard offset their output by Left and Top only.
    ''' </summary>
    Private _Margins As New Printing.Margins
    ''' <summary>
    ''' With Simplified, RenderElement moves a baseline-aligned text element that has a
    ''' RelativeToKey up by the font ascent after drawing, and that change stays in the element's y1
    ''' and y2.
    ''' </summary>
    Private _CatalogRenderEngine As eCatalogRenderEngine = eCatalogRenderEngine.Standard
    ''' <summary>
    ''' Read from XML only for FixedCatalog layouts. It bounds both the font loop and the
    ''' group-hiding loop in RenderFixedCatalogElements, whose element groups are numbered 1 up to
    ''' this value.
    ''' </summary>
    Private _FontsPerPage As Integer
    Private _IsPreviewWindow As Boolean = False
    ''' <summary>
    ''' Device resolution, cached by each page-level render method before anything is drawn.
    ''' DrawTextOnControl turns hundredths of an inch into device pixels with these values and sizes
    ''' its logfont from _nDpiY, so before any of those methods runs they are 0 and DrawText gets an
    ''' empty rectangle.
    ''' </summary>
    Private _nDpiX As Integer = 0
    Private _nDpiY As Integer = 0
    ''' <summary>
    ''' Printer hard margins in hundredths of an inch, read from the global printer settings by each
    ''' page-level render method. DrawTextOnControl subtracts them from every DrawText rectangle
    ''' after the page margins have been added.
    ''' </summary>
    Private _nHMx As Integer = 0
    Private _nHMy As Integer = 0
    ''' <summary>
    ''' Keyboard layout handle given to every cPrintKeyboard this class builds, both for drawing and
    ''' for measuring. It starts as the current input language's layout, and pHKL can replace it
    ''' before rendering.
    ''' </summary>
    Private _HKL As IntPtr = Windows.Forms.InputLanguage.CurrentInputLanguage.Handle
    Private _HostForm As frmPrint
#End Region

#Region "Public Properties"

    Public Property pHKL() As IntPtr
        Get
            Return _HKL
        End Get
        Set(ByVal Value As IntPtr)
            _HKL = Value
        End Set
    End Property

    ''' <summary>
    ''' Set by ReadXML from the RenderEngine attribute of catalog layouts and read by RenderElement
    ''' after baseline alignment; sample sheets keep the Standard default unless a caller changes
    ''' it.
    ''' </summary>
    Public Property CalalogRenderEngine() As eCatalogRenderEngine
        Get
            Return _CatalogRenderEngine
        End Get
        Set(ByVal Value As eCatalogRenderEngine)
            _CatalogRenderEngine = Value
        End Set
    End Property

    Public Property HostForm() As frmPrint
        Get
            Return _HostForm
        End Get
        Set(ByVal Value As frmPrint)
            _HostForm = Value
        End Set
    End Property
    Public Property Margins() As Printing.Margins
        Get
            Return _Margins
        End Get
        Set(ByVal Value As Printing.Margins)
            _Margins = Value
        End Set
    End Property
    Public Property FontsPerPage() As Integer
        Get
            Return _FontsPerPage
        End Get
        Set(ByVal Value As Integer)
            _FontsPerPage = Value
        End Set
    End Property

    Public Property Name() As String
        Get
            Return _Name
        End Get
        Set(ByVal Value As String)
            _Name = Value
        End Set
    End Property
    Public Property PrintedOutputType() As ePrintedOutputType
        Get
            Return _PrintedOutputType
        End Get
        Set(ByVal Value As ePrintedOutputType)
            _PrintedOutputType = Value
        End Set
    End Property
    Public Property FileName() As String
        Get
            Return _FileName
        End Get
        Set(ByVal Value As String)
            _FileName = Value
        End Set
    End Property
    Public Property CurrentPage() As Integer
        Get
            Return _CurrentPage
        End Get
        Set(ByVal Value As Integer)
            _CurrentPage = Value
        End Set
    End Property
    ''' <summary>
    ''' These getters return the live collections, so callers that add or change items change what
    ''' is rendered. ReadXML replaces _Elements and _Fonts with new collections, so references
    ''' obtained before a load no longer match what gets drawn.
    ''' </summary>
    Public ReadOnly Property ElementCollection() As Collection
        Get
            Return _Elements
        End Get
    End Property
    Public ReadOnly Property FontCollection() As Collection
        Get
            Return _Fonts
        End Get
    End Property
    Public ReadOnly Property CatalogElements() As Collection
        Get
            Return _CatalogElements
        End Get
    End Property
    ''' <summary>
    ''' Stays Nothing until ReadXML reads a catalogsection node. Because the field is assigned on
    ''' every such node, the last catalogsection in the file wins.
    ''' </summary>
    Public ReadOnly Property CatalogSection() As cCatalogSection
        Get
            Return _CatalogSection
        End Get
    End Property
    Public Property oFontFamily() As cFontFamily
        Get
            Return _oFontFamily
        End Get
        Set(ByVal Value As cFontFamily)
            _oFontFamily = Value
        End Set
    End Property
    Public Property PageOptions() As cPageOptions
        Get
            Return _PageOptions
        End Get
        Set(ByVal Value As cPageOptions)
            _PageOptions = Value
        End Set
    End Property
    ''' <summary>
    ''' Joins the enabled parts of the current family's details, each followed by three spaces, then
    ''' trims the ends. For example, with name, type and short file name enabled and size disabled,
    ''' a TrueType family named Sample Bold in sample.ttf gives "Sample Bold   TrueType
    ''' sample.ttf". A font type outside the four listed still adds the separator, so it leaves
    ''' extra spaces in the middle, and only the ends are trimmed. The font name needs both
    ''' PrintFontName and IncludeFontNameInInfoString. Reading this property requires PageOptions
    ''' and oFontFamily to be set.
    ''' </summary>
    Public ReadOnly Property FontInformationString() As String
        Get
            Dim sInfoString As String = ""
            With _PageOptions
                If .PrintFontName And .IncludeFontNameInInfoString Then
                    sInfoString = sInfoString & _oFontFamily.pFullName & "   "
                End If
                If .PrintFontType Then
                    Select Case _oFontFamily.nFontType
                        Case eFontType.Type1 : sInfoString = sInfoString & "Adobe Type 1"
                        Case eFontType.TrueType : sInfoString = sInfoString & "TrueType"
                        Case eFontType.OpenType : sInfoString = sInfoString & "OpenType"
                        Case eFontType.PrinterDevice : sInfoString = sInfoString & "Printer font"
                    End Select
                    sInfoString = sInfoString & "   "
                End If
                If .PrintFileName Then
                    If .PrintFullPath Then
                        sInfoString = sInfoString & _oFontFamily.pFontFileForDisplay & "   "
                    Else
                        sInfoString = sInfoString & _oFontFamily.pFontFileShortForDisplay & "   "
                    End If
                End If
                If .PrintFileSize Then
                    sInfoString = sInfoString & modUtility.FileSizeString(_oFontFamily.lFontFileSize)
                End If
            End With
            Return sInfoString.Trim
        End Get
    End Property
    Public Function BuildFontInformationStringFromMacro(ByVal pMacro As String) As String
        Dim sRequestedText As String = pMacro
        Try
            ' Presence is tested on the original pMacro but the replacement is made on the running
            ' result. String.Replace matches case exactly, so only lowercase tokens are expanded.
            If pMacro.IndexOf("@fontname") > -1 Then
                If _PageOptions.PrintFontName And _PageOptions.IncludeFontNameInInfoString Then
                    sRequestedText = sRequestedText.Replace("@fontname", _oFontFamily.pFullName)
                Else
                    sRequestedText = sRequestedText.Replace("@fontname", "")
                End If
            End If
            If pMacro.IndexOf("@fonttype") > -1 Then
                If _PageOptions.PrintFontType Then
                    ' A family whose type is none of these four leaves the literal @fonttype in
                    ' the text.
                    Select Case _oFontFamily.nFontType
                        Case eFontType.Type1 : sRequestedText = sRequestedText.Replace("@fonttype", "Adobe Type 1")
                        Case eFontType.TrueType : sRequestedText = sRequestedText.Replace("@fonttype", "TrueType")
                        Case eFontType.OpenType : sRequestedText = sRequestedText.Replace("@fonttype", "OpenType")
                        Case eFontType.PrinterDevice : sRequestedText = sRequestedText.Replace("@fonttype", "Printer font")
                    End Select
                Else
                    sRequestedText = sRequestedText.Replace("@fonttype", "")
                End If
            End If
            If pMacro.IndexOf("@filepath") > -1 Then
                If _PageOptions.PrintFileName Then
                    If _PageOptions.PrintFullPath Then
                        sRequestedText = sRequestedText.Replace("@filepath", _oFontFamily.pFontFileForDisplay)
                    Else
                        sRequestedText = sRequestedText.Replace("@filepath", _oFontFamily.pFontFileShortForDisplay)
                    End If
                Else
                    sRequestedText = sRequestedText.Replace("@filepath", "")
                End If
            End If
            If pMacro.IndexOf("@filesize") > -1 Then
                If _PageOptions.PrintFileSize Then
                    sRequestedText = sRequestedText.Replace("@filesize", modUtility.FileSizeString(_oFontFamily.lFontFileSize))
                Else
                    sRequestedText = sRequestedText.Replace("@filesize", "")
                End If
            End If
        Catch ex As Exception
            sRequestedText = pMacro
        End Try
        Return sRequestedText.Trim
    End Function

#End Region

#Region "Public INstance METHODS"
    ''' <summary>
    ''' Draws one element and works out its font and final rectangle along the way. el is a
    ''' reference, and this method writes back into it: x1 and y1 for relative sample-sheet text, y2
    ''' for measured baseline text blocks, and y1 and y2 under the Simplified engine. A second
    ''' render of the same element therefore starts from the moved values, which is why
    ''' RenderCatalogElementsNew saves and restores y1 and y2 around this call. Hidden elements
    ''' return at once.
    ''' </summary>
    Public Sub RenderElement(ByRef el As cSampleSheetElement, ByVal g As Graphics)
        Dim r As RectangleF
        Dim sFontElement As cSampleSheetFontElement
        Dim fFont As Font = Nothing
        Dim bFontFound As Boolean = True
        Dim sText As String
        Dim brush As SolidBrush = Nothing
        Dim pen As Pen = Nothing
        Dim nXOffset As Integer = 0
        Dim nYOffset As Integer = 0
        Dim nCurrentFontAscentHeight As Integer = 0
        Dim nCurrentFontDescentHeight As Integer = 0
        Dim nY As Integer = el.y1
        Dim nX As Integer = 0
        Dim nGDIPointSize As Integer = 0
        Dim _relEl As cSampleSheetElement
        Dim bDrawWin32 As Boolean = False
        Dim oDrawFontFamily As cFontFamily = Nothing
        ' Hidden elements are skipped entirely, so their coordinates keep whatever layout values
        ' were last assigned; elements positioned relative to them read those values.
        If Not el.Visible Then
            Exit Sub
        End If
        sText = el.Text
        ' These macros must be the whole text (compared in lowercase) and are read from the
        ' current family's index row at draw time, so every font drawn with the same layout shows
        ' its own version, vendor, licence and so on. Text that only contains one of them is not
        ' changed here.
        If el.Type = cSampleSheetElement.EnumType.Text Or el.Type = cSampleSheetElement.EnumType.TextBlock Then
            Select Case sText.ToLower
                Case "@fontversion" : sText = Me.oFontFamily.pFontIndexRow.Version
                Case "@fontvendor" : sText = Me.oFontFamily.pFontIndexRow.Vendor
                Case "@fontvendorurl" : sText = Me.oFontFamily.pFontIndexRow.VendorURL
                Case "@fontdesigner" : sText = Me.oFontFamily.pFontIndexRow.Designer
                Case "@fontdesignerurl" : sText = Me.oFontFamily.pFontIndexRow.DesignerURL
                Case "@fontdesc" : sText = Me.oFontFamily.pFontIndexRow.Description
                Case "@fontcopyright" : sText = Me.oFontFamily.pFontIndexRow.Copyright
                Case "@fonttrademark" : sText = Me.oFontFamily.pFontIndexRow.Trademark
                Case "@fontcopyrighttrademark" : sText = Me.oFontFamily.pFontIndexRow.CopyrightTrademark(vbCrLf & vbCrLf)
                Case "@fontlicense" : sText = Me.oFontFamily.pFontIndexRow.License
                Case "@embedding" : sText = Me.oFontFamily.pFontIndexRow.EmbeddingString
            End Select
        End If
        ' set the font
        Select Case el.Type
            Case cSampleSheetElement.EnumType.Text, cSampleSheetElement.EnumType.TextBlock
                ' Font keys containing FontSample draw in the current font family at the font
                ' element's size. Other keys use the Font prepared on the font element, and fall
                ' back to the current family at the catalog font size when that Font is Nothing.
                If el.FontKey.IndexOf("FontSample") > -1 Then
                    sFontElement = _Fonts.Item(el.FontKey)
                    fFont = modUtility.GetGdiPlusFont(oFontFamily, sFontElement.FontSize)
                    bFontFound = Not fFont Is Nothing
                    ' When the family cannot give a GDI+ font, Arial at the catalog size stands in
                    ' and bFontFound stays False, which later switches the brush to red so a
                    ' missing font is visible on the page.
                    If Not bFontFound Then
                        fFont = New System.Drawing.Font("Arial", PageOptions.CatalogFontSize, FontStyle.Regular, GraphicsUnit.Point)
                    End If
                    If fFont.Name <> PageOptions.InfoFontName Then
                        bDrawWin32 = oFontFamily.bDrawWin32
                    End If
                    ' bDrawWin32 is then set to True whatever the check above found, so FontSample
                    ' text always goes through DrawTextOnControl using the current family's
                    ' logfont.
                    bDrawWin32 = True
                    If bDrawWin32 Then
                        oDrawFontFamily = oFontFamily
                    End If
                Else
                    sFontElement = _Fonts.Item(el.FontKey)
                    If sFontElement.Font IsNot Nothing Then
                        fFont = sFontElement.Font
                    Else
                        fFont = modUtility.GetGdiPlusFont(oFontFamily, PageOptions.CatalogFontSize)
                    End If
                    bFontFound = Not fFont Is Nothing
                    If Not bFontFound Then
                        fFont = New System.Drawing.Font("Arial", PageOptions.CatalogFontSize, FontStyle.Regular, GraphicsUnit.Point)
                    End If
                    ' Text whose resolved face is the info font is never sent to raw GDI. Other
                    ' faces use raw GDI only when their font element carries a family whose
                    ' bDrawWin32 is set; a font element without a family always draws through
                    ' GDI+.
                    If fFont.Name <> PageOptions.InfoFontName Then
                        If Not sFontElement.oFontFamily Is Nothing Then
                            bDrawWin32 = sFontElement.oFontFamily.bDrawWin32
                        Else
                            bDrawWin32 = False
                        End If
                    End If
                    If bDrawWin32 Then
                        oDrawFontFamily = sFontElement.oFontFamily
                    End If

                End If
                ' Ascent and descent from modUtility drive the baseline and centre alignment
                ' below, and the ascent also corrects the relative y placement, so they are
                ' measured before any position is computed.
                nCurrentFontAscentHeight = modUtility.GetAscentHeight(fFont, g)
                nCurrentFontDescentHeight = modUtility.GetDescentHeight(fFont, g)
                ' Relative placement here applies only to sample sheets. A positive OffSetX puts
                ' the element to the right of the related element's right edge, and a positive
                ' OffSetY puts it below that element's bottom. Zero or negative offsets leave that
                ' axis as loaded. The related element must already be in _Elements under that key,
                ' or Item throws.
                If Not IsNothing(el.RelativeToKey) And _PrintedOutputType = ePrintedOutputType.SampleSheet Then
                    _relEl = _Elements.Item(el.RelativeToKey)
                    If el.OffSetX > 0 Then
                        el.x1 = _relEl.x1 + _relEl.Width + el.OffSetX
                    End If
                    If el.OffSetY > 0 Then
                        ' y1 is treated as a baseline, so the ascent is subtracted to keep the gap
                        ' measured from the related bottom to this element's text top. For
                        ' example, with related y1 200, height 40, offset 10 and ascent 15, y1
                        ' becomes 235.
                        el.y1 = _relEl.y1 + _relEl.Height + el.OffSetY - nCurrentFontAscentHeight ' adjust for the ascent height
                    End If
                End If
                r.X = el.x1
                r.Y = el.y1
                r.Width = el.Width
                r.Height = el.Height
                ' if the bounds for the text element are set y2 = 0 then this is a variable height RectangleF
                Dim oStringFormat As New StringFormat
                ' An alignment other than these three keeps StringFormat's default Near alignment.
                Select Case el.Align.ToLower
                    Case "left" : oStringFormat.Alignment = StringAlignment.Near
                    Case "right" : oStringFormat.Alignment = StringAlignment.Far
                    Case "center" : oStringFormat.Alignment = StringAlignment.Center
                End Select
                ' Text is kept to one unwrapped line. TextBlock wraps, and LineLimit shows only
                ' whole lines that fit the rectangle.
                Select Case el.Type
                    Case cSampleSheetElement.EnumType.Text : oStringFormat.FormatFlags = StringFormatFlags.NoWrap
                    Case cSampleSheetElement.EnumType.TextBlock : oStringFormat.FormatFlags = StringFormatFlags.LineLimit
                End Select
                If el.Text = "Description" Then
                End If
                Select Case el.Valign.ToLower
                    ' For baseline alignment y1 is the baseline, so the box starts one ascent
                    ' higher. For example, y1 300 with ascent 15 gives r.Y 285, and a fixed-height
                    ' box gains the descent so descenders are not cut off.
                    Case "baseline"
                        If r.Height = 0 Then ' so y2=0 so this is a TextBlock
                            Dim nY0 As Integer = r.Y
                            r.Y = r.Y - nCurrentFontAscentHeight
                            ' A variable-height block is measured against a layout height of 1000
                            ' minus its top, which for r.Top 285 allows up to 715 units. The
                            ' measured height is then written back as el.y2 so elements placed
                            ' after it can see how far the block reaches.
                            r.Height = g.MeasureString(sText, fFont, New SizeF(r.Width, 1000 - r.Top), New StringFormat(oStringFormat.FormatFlags)).Height
                            el.y2 = el.y1 + r.Height
                        Else
                            r.Y = r.Y - nCurrentFontAscentHeight
                            r.Height = r.Height + nCurrentFontDescentHeight
                        End If
                        ' This shift is stored in the element, not just in r, so each further
                        ' render of the same element moves it up by another ascent unless the
                        ' caller resets y1 and y2.
                        If Me.CalalogRenderEngine = eCatalogRenderEngine.Simplified And Not IsNothing(el.RelativeToKey) Then
                            el.y1 = el.y1 - nCurrentFontAscentHeight
                            el.y2 = el.y2 - nCurrentFontAscentHeight
                        End If
                    ' Centre alignment moves the box up by half the ascent, so an ascent of 15
                    ' raises it by 7.5 units; a zero-height box becomes exactly one line tall
                    ' (ascent plus descent).
                    Case "center"
                        If r.Height = 0 Then ' so y2=0 so this is a TextBlock
                            Dim nY0 As Integer = r.Y
                            r.Y = r.Y - (nCurrentFontAscentHeight / 2)
                            r.Height = nCurrentFontAscentHeight + nCurrentFontDescentHeight
                        Else
                            r.Y = r.Y - (nCurrentFontAscentHeight / 2)
                            r.Height = r.Height + nCurrentFontDescentHeight
                        End If
                    Case "top"
                End Select
                r.X = r.X + nXOffset
                r.Y = r.Y + nYOffset
                If Not bFontFound Then
                    brush = New SolidBrush(Color.Red)
                Else
                    brush = New SolidBrush(el.PenColor)
                End If
                ' These draw-time macros apply only when the page options' output type is Catalog,
                ' because a catalog reuses the same elements for many fonts and must resolve them
                ' once per font. Sample sheets had theirs expanded in ReadXML.
                If _PageOptions.PrintedOutputType = ePrintedOutputType.Catalog Then
                    Select Case sText.ToLower
                        ' With page numbering off, the number element prints nothing rather than
                        ' the macro text.
                        Case "@pagenumber" : If _PageOptions.PrintPageNumber Then sText = CStr(_CurrentPage) Else sText = ""
                        Case "@fontinformation" : sText = Me.FontInformationString
                        Case "@fontname" : sText = _oFontFamily.pFullName
                        Case "@fontpath" : sText = Me.oFontFamily.pFontFileForDisplay
                        Case "@filename" : sText = System.IO.Path.GetFileName(Me.oFontFamily.pFontFile)
                        Case "@filesize" : sText = System.IO.Path.GetFileName(Me.oFontFamily.sFontFileSize)
                        Case Else
                            ' Any other text containing @ goes through
                            ' BuildFontInformationStringFromMacro, so tokens embedded in longer
                            ' text are also filled per font.
                            If sText.IndexOf("@") > -1 Then
                                sText = BuildFontInformationStringFromMacro(sText)
                            End If
                    End Select
                End If
                ' A failure in either drawing path is swallowed, so one bad element does not stop
                ' the rest of the page, and the brush is still disposed below.
                Try
                    If bDrawWin32 Then
                        ' The GDI path takes whole points from the resolved GDI+ font and a
                        ' rectangle rounded to integers, so fractional positions from baseline or
                        ' centre alignment are rounded before DrawTextOnControl scales them.
                        Me.DrawTextOnControl(sText, oDrawFontFamily, CInt(fFont.SizeInPoints), g, Rectangle.Round(r), el)
                    Else
                        cPrintBase.DrawPageString(g, sText, fFont, brush, r, oStringFormat)
                    End If
                Catch ex As Exception
                End Try
                ' Debug aid: a red line is drawn along the element's y1 from x1 to x2 (its layout
                ' baseline), and a green rectangle shows the box actually used for drawing.
                If _PageOptions.DrawTextBounds Then
                    Using boundsPen As New Pen(Color.Red, 1)
                        g.DrawLine(boundsPen, el.x1 + nXOffset, el.y1 + nYOffset, el.x2 + nXOffset, el.y1 + nYOffset)
                    End Using
                End If
                If _PageOptions.DrawTextBounds Then
                    Using boundsPen As New Pen(Color.Green)
                        g.DrawRectangle(boundsPen, New Rectangle(CInt(r.X), CInt(r.Y), CInt(r.Width), CInt(r.Height)))
                    End Using
                End If
                brush.Dispose()
                brush = Nothing

            ' Lines use x1,y1 and x2,y2 as the two endpoints, unlike Rect and Keyboard, which use
            ' x2 and y2 as width and height.
            Case cSampleSheetElement.EnumType.Line
                pen = New Pen(el.PenColor, el.PenWidth)
                g.DrawLine(pen, el.x1 + nXOffset, el.y1 + nYOffset, el.x2 + nXOffset, el.y2 + nYOffset)
            Case cSampleSheetElement.EnumType.Rect
                pen = New Pen(el.PenColor, el.PenWidth)
                ' For rectangles, x2 and y2 are the width and height rather than a far corner;
                ' RenderCatalogElementsNew fills them from OriginalWidth and OriginalHeight to
                ' match.
                Dim rRect As Rectangle = New Rectangle(el.x1 + nXOffset, el.y1 + nYOffset, el.x2, el.y2)
                If Not IsNothing(el.FillColor) Then
                    Dim solidBrush As New SolidBrush(el.FillColor)
                    g.FillRectangle(solidBrush, rRect)
                    solidBrush.Dispose()
                End If
                g.DrawRectangle(pen, rRect)
                pen.Dispose()
                pen = Nothing
            Case cSampleSheetElement.EnumType.Keyboard
                ' The keyboard resolves its font the same way as ordinary text: a prepared Font on
                ' the font element, or the current family at the catalog size. The raw GDI family
                ' is passed on only when the chosen family asks for it.
                sFontElement = _Fonts.Item(el.FontKey)
                If sFontElement.Font IsNot Nothing Then
                    fFont = sFontElement.Font
                    If sFontElement.oFontFamily.bDrawWin32 Then
                        oDrawFontFamily = sFontElement.oFontFamily
                    Else
                        oDrawFontFamily = Nothing
                    End If
                Else
                    fFont = modUtility.GetGdiPlusFont(oFontFamily, PageOptions.CatalogFontSize)
                    If Me.oFontFamily.bDrawWin32 Then
                        oDrawFontFamily = Me.oFontFamily
                    Else
                        oDrawFontFamily = Nothing
                    End If
                End If
                bFontFound = Not fFont Is Nothing
                If Not bFontFound Then
                    fFont = New System.Drawing.Font("Arial", PageOptions.CatalogFontSize, FontStyle.Regular, GraphicsUnit.Point)
                End If
                pen = New Pen(el.PenColor, el.PenWidth)
                Dim rRect As Rectangle = New Rectangle(el.x1 + nXOffset, el.y1 + nYOffset, el.x2, el.y2)
                ' The rectangle's x2 and y2 act as the keyboard's width and height; the colour
                ' scheme is always black and white, and key caps follow the element's UpperCase
                ' flag and the shared layout handle.
                Dim oKeyboard As New cPrintKeyboard(rRect, eKeyboardColorScheme.BlackWhite, el.UpperCase, _HKL)
                oKeyboard.pFontPrototype = fFont
                oKeyboard.pFontFamily = oDrawFontFamily
                ' Key labels are printed when the current family uses the symbol character set.
                oKeyboard.pPrintKeyLabel = Me.oFontFamily.nCharacterSet = eCharacterSet.SYMBOL_CHARSET
                ' The keyboard gets the page margins because it positions itself with them, the
                ' same way DrawTextOnControl adds them to its own rectangles.
                oKeyboard.pMarginLeft = _Margins.Left
                oKeyboard.pMarginTop = _Margins.Top
                oKeyboard.DrawKeyboard(g)
                oKeyboard = Nothing
                pen.Dispose()
                pen = Nothing
        End Select
        Try
        Catch ex As Exception
        End Try


    End Sub
    ''' <summary>
    ''' Draws one string with GDI DrawText through the Graphics' device context, using a logfont
    ''' copied from the given family and sized for the cached resolution. It depends on _nDpiX,
    ''' _nDpiY, _nHMx and _nHMy having been set by a page-level render method, and converts pRect
    ''' from hundredths of an inch into device pixels, shifted by the page margins and back by the
    ''' hard margins.
    ''' </summary>
    Private Sub DrawTextOnControl(ByVal pTextToDraw As String, ByVal pFontFamily As cFontFamily, ByVal pSize As Integer, ByVal pG As System.Drawing.Graphics, ByVal pRect As Rectangle, ByVal pSheetElement As cSampleSheetElement)
        ' DrawText clips to its box, which a printer page of Mono does not (see DrawPageString),
        ' so on a printer the Graphics clips it.
        Dim oState As Drawing2D.GraphicsState = pG.Save()
        ' A resolution above 96 dpi is taken to mean a printer. The clip has to be set before
        ' GetHdc, because the Graphics cannot be used again until ReleaseHdc, and the saved state
        ' lets Restore remove the clip afterwards.
        If pRect.Width > 0 AndAlso pRect.Height > 0 AndAlso pG.DpiX > 96 Then pG.IntersectClip(pRect)
        ' While this handle is out, no Graphics method may be called; everything up to ReleaseHdc
        ' works on the raw device context only.
        Dim hDC As IntPtr = pG.GetHdc()
        Dim lf As ENUMLOGFONT = pFontFamily.tEnumLogFont
        Dim hOldFont As Integer, hFont As Integer, nRet As Integer
        Dim r As RECT = New RECT
        Dim uFormat As Integer
        Dim nCount As Integer

        ' Converts points to device pixels: 12 points at 600 dpi gives a logfont height of 100.
        ' lfWidth 0 lets GDI choose the width that matches the face's own proportions.
        lf.elfLogFont.lfHeight = (pSize * _nDpiY) / 72
        lf.elfLogFont.lfWidth = 0

        ' Only this face name with the symbol character set has its charset forced to
        ' DEFAULT_CHARSET. Every other font keeps its own lfCharSet.
        If lf.elfFullName = "Witched" And lf.elfLogFont.lfCharSet = eCharacterSet.SYMBOL_CHARSET Then
            lf.elfLogFont.lfCharSet = eCharacterSet.DEFAULT_CHARSET
        End If
        ' Text blocks wrap at word breaks inside the rectangle, while single-line text does not
        ' wrap. An alignment other than left, center or right leaves uFormat at 0, which is left
        ' aligned without wrapping.
        If pSheetElement.Type = cSampleSheetElement.EnumType.TextBlock Then
            Select Case pSheetElement.Align.ToLower
                Case "left" : uFormat = DT_WORDBREAK
                ' DT_WORDBREAK makes text blocks wrap inside the rectangle.
                Case "center" : uFormat = DT_CENTER Or DT_WORDBREAK
                Case "right" : uFormat = DT_RIGHT Or DT_WORDBREAK
            End Select
        Else
            Select Case pSheetElement.Align.ToLower
                Case "left" : uFormat = DT_LEFT
                Case "center" : uFormat = DT_CENTER
                Case "right" : uFormat = DT_RIGHT
            End Select
        End If

        ' A transparent background, so the text does not paint a background box over lines or
        ' fills already drawn.
        nRet = SetBkMode(hDC, TEXT_TRANSPARENT)
        ' A new GDI font is created on every call and deleted before returning, so no font handle
        ' outlives the call.
        hFont = CreateFontIndirect(lf)

        ' SelectObject returns the font that was previously selected; it is kept so it can be
        ' selected back before the new font is deleted.
        hOldFont = SelectObject(hDC, hFont)

        ' Ensure that the entire string is printed. 
        nCount = pTextToDraw.Length

        ' The formatted text area that we work with may expand as the text expands
        r.Left = CInt((pRect.Left * _nDpiX) / 100)
        ' Each edge is converted from hundredths of an inch to device pixels. For example, a left
        ' edge of 150 at 600 dpi becomes 900.
        r.Top = CInt((pRect.Top * _nDpiY) / 100)
        r.Right = CInt((pRect.Right * _nDpiX) / 100)
        r.Bottom = CInt((pRect.Bottom * _nDpiY) / 100)

        ' add selected margins to rect
        r.Left = CInt(r.Left + (_nDpiX * _Margins.Left / 100))
        ' The right edge is also shifted by the left margin (and the bottom by the top margin), so
        ' the box moves without changing size. With Left 100 at 600 dpi, both edges move 600
        ' pixels.
        r.Right = CInt(r.Right + (_nDpiX * _Margins.Left / 100))
        r.Top = CInt(r.Top + ((_nDpiY * _Margins.Top) / 100))
        r.Bottom = CInt(r.Bottom + ((_nDpiY * _Margins.Top) / 100))


        ' if we are adjusting the size for soft values then do that.
        r.Left = CInt(r.Left - (_nDpiX * _nHMx / 100))
        ' The hard margins are then subtracted. Continuing the example, HardMarginX 25 at 600 dpi
        ' removes 150, leaving a left edge of 900 + 600 - 150 = 1350.
        r.Right = CInt(r.Right - (_nDpiX * _nHMx / 100))
        r.Top = CInt(r.Top - ((_nDpiY * _nHMy / 100)))
        r.Bottom = CInt(r.Bottom - ((_nDpiY * _nHMy / 100)))

        ' A centred element with no width would give DrawText nothing to centre in, so the box is
        ' widened by four inches' worth of pixels on each side: 2400 pixels at 600 dpi.
        If pSheetElement.Align.ToLower = "center" And r.Left = r.Right Then
            r.Left = r.Left - (_nDpiX * 4)
            r.Right = r.Right + (_nDpiX * 4)
        End If

        ' Output a text string using the DrawText GDI function. (Format tab16.23A)
        nRet = DrawText(hDC, pTextToDraw, nCount, r, uFormat)

        ' Clean up by selecting the original font into the device context
        ' and deleting the font.
        nRet = SelectObject(hDC, hOldFont)
        ' The font is deleted only after the original font is selected back, so the device context
        ' never keeps a deleted font selected.
        nRet = DeleteObject(hFont)
        ' The handle is released before Restore because the Graphics cannot be used while its
        ' device context is out; Restore then removes the clip set above.
        pG.ReleaseHdc(hDC)
        pG.Restore(oState)
        hFont = 0

        ' We can control the output of text by using the value of the format
        ' variable (uFormat in Format tab16.23A). 
    End Sub
    ''' <summary>
    ''' Renders a sample sheet or any page made only of page elements. It caches resolution and hard
    ''' margins first, then draws every element in collection order.
    ''' </summary>
    Public Sub RenderPDL(ByVal g As Graphics)
        _nDpiY = CInt(g.DpiY)
        _nDpiX = CInt(g.DpiX)
        ' Hard margins come from the global printer's default page settings rather than from the
        ' Graphics being drawn, so a preview Graphics also uses them.
        _nHMx = CInt(modGlobals.oGlobal.PrinterSettings.DefaultPageSettings.HardMarginX)
        _nHMy = CInt(modGlobals.oGlobal.PrinterSettings.DefaultPageSettings.HardMarginY)
        ' Collection order matters: an element placed relative to another reads that element's x1
        ' and y1 as they are at that moment, so an element listed earlier has already been moved
        ' by its own render.
        For Each el As cSampleSheetElement In _Elements
            RenderElement(el, g)
        Next
    End Sub
    Public Sub RenderFixedCatalogElements(ByVal e As Printing.PrintPageEventArgs, ByRef pFontsToPrint As cFontFamilyCollection, ByRef pStartIndex As Integer, ByRef pFontIndex As Integer)
        Dim g As Graphics = e.Graphics
        Dim sFontNameRef As String = ""
        Dim oFontFamily As cFontFamily
        Dim cnt As Integer
        Dim nFontNumberToPrint As Integer
        _nDpiY = CInt(g.DpiY)
        _nDpiX = CInt(g.DpiX)
        _nHMx = CInt(modGlobals.oGlobal.PrinterSettings.DefaultPageSettings.HardMarginX)
        _nHMy = CInt(modGlobals.oGlobal.PrinterSettings.DefaultPageSettings.HardMarginY)

        ' Macros are replaced directly in el.Text below, so the text is backed up first and
        ' restored at the end; otherwise later pages would have nothing left to expand.
        Me.SaveElementText()
        ' get the font family associated with this element
        For cnt = 0 To Me.FontsPerPage - 1
            ' The font for group cnt+1 is pStartIndex + cnt. When the list runs out, Exit For
            ' leaves cnt at the first group that has no font. For example, with FontsPerPage 4,
            ' start 10 and 12 fonts, cnt stops at 2, so group 3 is the first empty one.
            pFontIndex = pStartIndex + cnt
            If pFontIndex > pFontsToPrint.Count - 1 Then Exit For
            oFontFamily = pFontsToPrint.Item(pFontIndex)
            Me.oFontFamily = oFontFamily
            sFontNameRef = "@fontname" & (cnt + 1)
            nFontNumberToPrint = cnt + 1
            ' Every font element whose FontName is this group's @fontnameN gets a new GDI+ font at
            ' its own size and the family itself, which RenderElement then uses for both the GDI+
            ' and the raw GDI paths.
            For Each el As cSampleSheetFontElement In FontCollection
                If el.FontName = sFontNameRef Then
                    el.Font = modUtility.GetGdiPlusFont(oFontFamily, el.FontSize)
                    el.oFontFamily = oFontFamily
                End If
            Next
            ' Only Text elements are expanded here; TextBlock elements of the group keep their
            ' macros, which RenderElement resolves only for Catalog output.
            For Each el As cSampleSheetElement In _Elements
                If el.Type = cSampleSheetElement.EnumType.Text And el.ElementGroupID = cnt + 1 Then
                    If el.Text.ToLower = "@fontinformation" Then
                        el.Text = Me.FontInformationString
                    Else
                        el.Text = el.Text.Replace("@fontname", _oFontFamily.pFullName)
                        If _PageOptions.PrintFileName Then
                            el.Text = el.Text.Replace("@fontpath", _oFontFamily.pFontFileForDisplay)
                        Else
                            el.Text = el.Text.Replace("@fontpath", "")
                        End If
                        If _PageOptions.PrintFileSize Then
                            el.Text = el.Text.Replace("@filesize", modUtility.FileSizeString(_oFontFamily.lFontFileSize))
                        Else
                            el.Text = el.Text.Replace("@filesize", "")
                        End If
                        If _PageOptions.PrintFontType Then
                            Select Case _oFontFamily.nFontType
                                Case eFontType.Type1 : el.Text = el.Text.Replace("@fonttype", "Adobe Type 1")
                                Case eFontType.TrueType : el.Text = el.Text.Replace("@fonttype", "TrueType")
                                Case eFontType.OpenType : el.Text = el.Text.Replace("@fonttype", "OpenType")
                                Case eFontType.PrinterDevice : el.Text = el.Text.Replace("@fonttype", "Printer font")
                            End Select
                        Else
                            el.Text = el.Text.Replace("@fonttype", "")
                        End If
                    End If
                End If
            Next
        Next
        ' This loop hides every group from the first empty one to FontsPerPage. In the example
        ' above, cnt 2 becomes 3 and groups 3 and 4 are hidden. After a full page, cnt is already
        ' FontsPerPage, so the loop does not run. These Visible flags are not reset by this
        ' method.
        For cnt = cnt + 1 To Me.FontsPerPage
            nFontNumberToPrint = cnt
            For Each el As cSampleSheetElement In _Elements
                If el.ElementGroupID = nFontNumberToPrint Then
                    el.Visible = False
                End If
            Next
        Next
        ' All page elements are drawn, including elements with no group (ElementGroupID -1 by
        ' default), such as headers and footers.
        For Each el As cSampleSheetElement In _Elements
            RenderElement(el, g)
        Next
        ' After a full page, pFontIndex is pStartIndex + FontsPerPage - 1, so adding one gives the
        ' next page's start: start 0 with 4 per page returns 4. When FontsPerPage is 0, no font is
        ' assigned and pFontIndex just comes back one higher than it came in.
        pFontIndex = pFontIndex + 1
        RestoreElementText()
    End Sub

    ''' <summary>
    ''' Flows fonts from pStartIndex onto one catalog page. For each font it predicts the block
    ''' height, picks a position in either flowing columns or a fixed grid, and then lays out and
    ''' draws every catalog element for that font. pFontIndex is the loop variable, so when the page
    ''' fills up it is left on the first font not printed, and after the last font it equals the
    ''' list count.
    ''' </summary>
    Public Sub RenderCatalogElements(ByVal e As Printing.PrintPageEventArgs, ByRef pFontsToPrint As cFontFamilyCollection, ByRef pStartIndex As Integer, ByRef pFontIndex As Integer)
        Dim g As Graphics = e.Graphics
        Dim nY As Integer, nX As Integer, nSectionWidth As Double, nTextHeight As Double, nTemp As Double
        Dim oFontFamily As cFontFamily
        Dim sFontNameRef As String = ""
        Dim stringFormat As New StringFormat
        Dim nFontHeightSingleLine As Integer
        Dim nFontPointSize As Integer = PageOptions.CatalogFontSize
        Dim nRelX = 0
        Dim nRelY = 0
        Dim fTextFont As Font, fInfoFont As Font
        Dim nInfoFontSize As Integer = PageOptions.CatalogInfoFontSize
        Dim sInfoFontName As String = PageOptions.InfoFontName
        Dim nCurrentFontID As Integer = 0
        Dim sCurrentFontKey As String = ""
        Dim nCalcPointSize As Integer = 0
        Dim el As cSampleSheetElement
        Dim _relEl As cSampleSheetElement
        ' A RowCount of 0 selects flowing columns filled by height; a positive RowCount selects a
        ' grid of ColumnCount by RowCount cells.
        Dim nColumnsToPrint As Integer = CatalogSection.ColumnCount
        Dim nLinesToPrint As Integer = CatalogSection.RowCount
        Dim nColumnsPrinted As Integer = 1
        Dim nLinesPrinted As Integer = 1
        Dim sCurrentPath As String = ""
        Dim sCurrentFontFamily As String = ""
        Dim sLastPath As String = ""
        Dim eBreakType As eCatalogBreakType
        Dim elBreak As cSampleSheetElement = Nothing
        Dim cfsamp As cSampleSheetFontElement = Nothing

        Dim rTestRect As Rectangle = Nothing
        Dim bTextFontFound As Boolean = True
        Dim bDrawWin32 As Boolean = False

        Dim nY0 As Double
        _nDpiY = CInt(e.Graphics.DpiY)
        _nDpiX = CInt(e.Graphics.DpiX)
        _nHMx = CInt(modGlobals.oGlobal.PrinterSettings.DefaultPageSettings.HardMarginX)
        _nHMy = CInt(modGlobals.oGlobal.PrinterSettings.DefaultPageSettings.HardMarginY)
        Dim sFNArray(4) As String
        sFNArray(0) = sInfoFontName
        sFNArray(1) = "Verdana"
        sFNArray(2) = "Tahoma"
        sFNArray(3) = "Arial"
        sFNArray(4) = "Microsoft Sans Serif"
        fInfoFont = modFonts.CreateFont(sFNArray, nInfoFontSize, FontStyle.Regular, GraphicsUnit.Point)
        nY = CatalogSection.StartY
        nX = CatalogSection.StartX
        ' Break elements are found by their text being exactly @break. With breaks off, every such
        ' element is hidden; otherwise the first one becomes the header that is shown whenever the
        ' path or family changes.
        For Each catalogElement As cSampleSheetElement In CatalogElements
            If catalogElement.Text = "@break" Then
                If PageOptions.CatalogBreak = eCatalogBreakType.NoBreak Then
                    catalogElement.Visible = False
                Else
                    elBreak = catalogElement
                    Exit For
                End If
            End If
        Next
        ' In grid mode the column count starts at 0 so the first font's increment places it in
        ' column 1 at StartX.
        If nLinesToPrint > 0 Then nColumnsPrinted = 0

        ' Without a break element, the shared page options are switched to NoBreak, so the break
        ' handling below never touches a Nothing elBreak; this change stays in PageOptions after
        ' the call.
        If elBreak Is Nothing Then PageOptions.CatalogBreak = eCatalogBreakType.NoBreak
        eBreakType = PageOptions.CatalogBreak
        For pFontIndex = pStartIndex To pFontsToPrint.Count - 1
            oFontFamily = pFontsToPrint.Item(pFontIndex)
            Me.oFontFamily = oFontFamily
            sCurrentPath = System.IO.Path.GetDirectoryName(oFontFamily.pFontFile)
            sCurrentFontFamily = oFontFamily.sFaceName
            Debug.Print(sCurrentFontFamily)
            ' The event is raised before the fit check, so a font that turns out not to fit is
            ' announced here and again on the next page.
            RaiseEvent CurrentFontChange(oFontFamily.pFullName)
            ' sLastPath starts empty on every call, so the first font on each page always shows
            ' its break header. Paths are compared in lowercase, while the header shows the path
            ' as it is.
            Select Case eBreakType
                Case eCatalogBreakType.NoBreak
                Case eCatalogBreakType.BreakOnPath
                    If sLastPath <> sCurrentPath.ToLower Then
                        elBreak.Visible = True
                        elBreak.Text = sCurrentPath
                        sLastPath = sCurrentPath.ToLower
                        ' A header adds 10 units of space above the block whenever the path or
                        ' family changes.
                        nY = nY + 10
                    Else
                        elBreak.Visible = False
                    End If
                Case eCatalogBreakType.BreakOnFontFamily
                    If sLastPath <> sCurrentFontFamily.ToLower Then
                        elBreak.Visible = True
                        elBreak.Text = sCurrentFontFamily
                        sLastPath = sCurrentFontFamily.ToLower
                        nY = nY + 10
                    Else
                        elBreak.Visible = False
                    End If
            End Select
            ' we have to predict how high the block of text is going to be
            ' so that we can choose to allow it to start at this Y pos on the catalog page.
            nSectionWidth = CatalogSection.Width
            ' With no fixed section height, the block height is predicted from the visible
            ' elements that have a positive OffSetY: text adds its font size in hundredths of an
            ' inch plus the offset, text blocks add their measured wrapped height, keyboards add
            ' their calculated height plus the offset, and lines add their own height.
            If CatalogSection.Height = 0 Then
                nTextHeight = 0
                For Each el In CatalogElements
                    If el.Visible And el.OffSetY > 0 Then
                        Select Case el.Type
                            Case cSampleSheetElement.EnumType.Text
                                ' Points become hundredths of an inch by dividing by 72 and
                                ' multiplying by 100; a 12-point font with offset 5 adds 16.67 + 5
                                ' = 21.67.
                                nTextHeight = nTextHeight + ((DirectCast(_Fonts.Item(el.FontKey), cSampleSheetFontElement).FontSize / 72) * 100) + el.OffSetY
                            Case cSampleSheetElement.EnumType.TextBlock
                                fTextFont = modUtility.GetGdiPlusFont(Me.oFontFamily, DirectCast(_Fonts.Item(el.FontKey), cSampleSheetFontElement).FontSize)
                                ' Measured with the current family at the font element's size,
                                ' within the element's width and 1000 units of height, and with
                                ' only whole lines counted, as RenderElement draws them.
                                nTemp = g.MeasureString(el.Text, fTextFont, New SizeF(el.Width, 1000), New StringFormat(StringFormatFlags.LineLimit)).Height
                                nTextHeight = nTextHeight + nTemp
                                fTextFont = Nothing
                            Case cSampleSheetElement.EnumType.Keyboard
                                Dim rRect As Rectangle = New Rectangle(el.x1, el.y1, el.x2, el.y2)
                                Dim oKeyboard As New cPrintKeyboard(rRect, eKeyboardColorScheme.BlackWhite, el.UpperCase, _HKL)
                                ' rTestRect keeps the last keyboard's measured size, and the
                                ' placement code below reuses it for elements positioned relative
                                ' to a keyboard.
                                rTestRect = oKeyboard.CalculateDimensions(g)
                                nTextHeight = nTextHeight + rTestRect.Height + el.OffSetY
                                oKeyboard = Nothing
                            Case cSampleSheetElement.EnumType.Line
                                nTextHeight = nTextHeight + el.Height
                        End Select
                    End If
                Next
            Else
                nTextHeight = CatalogSection.Height
            End If
            ' In flow mode a block that would pass MarginBounds.Height starts a new column at
            ' StartY. For example, nY 850 plus height 80 exceeds 900, so with StartX 50, width 300
            ' and OffsetX 20 the second column starts at x 370. With no column left, the font is
            ' left for the next page.
            If nLinesToPrint = 0 Then
                If nY + nTextHeight > e.MarginBounds.Height Then
                    If nColumnsPrinted < nColumnsToPrint Then
                        nColumnsPrinted = nColumnsPrinted + 1
                        nX = nX + CatalogSection.Width + CatalogSection.OffsetX
                        nY = CatalogSection.StartY
                    Else
                        If Not IsNothing(elBreak) Then
                            elBreak.Text = "@break"
                        End If
                        Exit For
                    End If
                End If
            Else
                ' In grid mode each font takes the next cell. With 3 columns, 2 rows, StartX 50,
                ' width 200, OffsetX 10, StartY 100 and height 150, fonts land at x 50, 260 and
                ' 470 on y 100, then at x 50 on y 250. The seventh font ends the page.
                If nColumnsPrinted < nColumnsToPrint Then
                    nColumnsPrinted = nColumnsPrinted + 1
                    nX = nX + IIf(nColumnsPrinted > 1, CatalogSection.Width, 0) + IIf(nColumnsPrinted > 1, CatalogSection.OffsetX, 0)
                    nY = CatalogSection.StartY + (nTextHeight * (nLinesPrinted - 1))
                Else
                    nLinesPrinted = nLinesPrinted + 1
                    If nLinesPrinted > nLinesToPrint Then
                        Exit For
                    End If
                    nColumnsPrinted = 1
                    nX = CatalogSection.StartX
                    nY = CatalogSection.StartY + (nTextHeight * (nLinesPrinted - 1))
                End If
            End If
            ' Debug aid: the predicted block is outlined in dark red, 5 units wider on each side
            ' than the section.
            If _PageOptions.DrawTextBounds Then
                g.DrawRectangle(New Pen(Color.DarkRed), New Rectangle(nX - 5, nY, CInt(nSectionWidth + 10), CInt(nTextHeight)))
            End If
            For Each el In CatalogElements
                Select Case el.Type
                    Case cSampleSheetElement.EnumType.Text, cSampleSheetElement.EnumType.TextBlock, cSampleSheetElement.EnumType.Keyboard
                        cfsamp = DirectCast(_Fonts.Item(el.FontKey), cSampleSheetFontElement)
                        ' Font size in hundredths of an inch, rounded to an integer (12 points
                        ' gives 17). Lines use their own height. Other element types keep the
                        ' value left by the previous element.
                        nCalcPointSize = (cfsamp.FontSize / 72) * 100
                    Case cSampleSheetElement.EnumType.Line
                        nCalcPointSize = el.Height
                End Select
                Select Case el.RelativeToKey
                    ' Section-relative elements are placed at x plus their offset and span the
                    ' section width. Their y is a baseline one font size plus offset below the
                    ' running nY, and each visible one moves nY down to its own baseline. For
                    ' example, nY 100, 12 points and offset 5 give y1 122, and the next such
                    ' element starts from 122.
                    Case "CatalogSection"
                        el.x1 = nX + el.OffSetX
                        el.x2 = nX + nSectionWidth + el.OffSetX
                        el.y1 = nY + nCalcPointSize + el.OffSetY
                        el.y2 = nY + nCalcPointSize + el.OffSetY
                        If el.Visible Then nY = nY + nCalcPointSize + el.OffSetY
                        Debug.Print("BREAK nY=" & nY)
                        Debug.Print("el.Text=" & el.Text & ", el.Key=" & el.Key)
                        Debug.Print("el.y1=" & el.y1 & " el.y2=" & el.y2 & ", nCalcPointSize=" & nCalcPointSize)
                        Me.RenderElement(el, g)
                    Case Else
                        ' Other elements follow the catalog element named by RelativeToKey, which
                        ' must exist in CatalogElements or Item throws; it should appear earlier
                        ' in the collection so that its coordinates are already set for this font.
                        _relEl = CType(Me.CatalogElements.Item(el.RelativeToKey), cSampleSheetElement)
                        If _relEl.Visible Then
                            Select Case el.Type
                                Case cSampleSheetElement.EnumType.Keyboard
                                    If el.OffSetX > 0 Then
                                        ' A keyboard to the right of its related element starts
                                        ' one measured keyboard width, plus the offset, past the
                                        ' related element's x1; one below it starts the offset
                                        ' below the related element's y1.
                                        el.x1 = _relEl.x1 + rTestRect.Width + el.OffSetX
                                        el.x2 = _relEl.x1 + rTestRect.Width
                                    Else
                                        el.x1 = _relEl.x1
                                        el.x2 = _relEl.x1 + rTestRect.Width
                                    End If
                                    If el.OffSetY > 0 Then
                                        el.y1 = _relEl.y1 + el.OffSetY
                                        el.y2 = _relEl.y1 + rTestRect.Height
                                    Else
                                        el.y1 = _relEl.y1
                                        el.y2 = _relEl.y1 + rTestRect.Height
                                    End If
                                Case cSampleSheetElement.EnumType.Line
                                    If el.OffSetX > 0 Then
                                        el.x1 = _relEl.x1 + el.Width + el.OffSetX
                                        el.x2 = _relEl.x1 + el.Width
                                    Else
                                        el.x1 = _relEl.x1
                                        el.x2 = _relEl.x1 + el.Width
                                    End If
                                    If el.OffSetY > 0 Then
                                        el.y1 = _relEl.y1 + el.OffSetY
                                        el.y2 = el.y1 + el.OriginalHeight
                                    Else
                                        el.y1 = _relEl.y1
                                        el.y2 = _relEl.y1 + el.OriginalHeight
                                    End If
                                Case cSampleSheetElement.EnumType.Rect
                                    el.x1 = _relEl.x1 + el.OriginalWidth + el.OffSetX
                                    el.x2 = el.x1 + el.OriginalWidth
                                    el.y1 = _relEl.y1 + el.OriginalHeight + el.OffSetY
                                    el.y2 = el.y1 + el.OriginalHeight
                                Case Else
                                    Select Case _relEl.Type
                                        Case cSampleSheetElement.EnumType.Keyboard
                                            If el.OffSetX > 0 Then
                                                el.x1 = _relEl.x1 + rTestRect.Width + el.OffSetX
                                                el.x2 = _relEl.x1 + rTestRect.Width
                                            Else
                                                el.x1 = _relEl.x1
                                                el.x2 = _relEl.x1 + rTestRect.Width
                                            End If
                                            If el.OffSetY > 0 Then
                                                el.y1 = _relEl.y1 + rTestRect.Height + nCalcPointSize + el.OffSetY
                                                el.y2 = _relEl.y1 + rTestRect.Height + nCalcPointSize + el.OffSetY
                                            Else
                                                el.y1 = _relEl.y1
                                                el.y2 = _relEl.y1 + rTestRect.Height
                                            End If
                                        Case cSampleSheetElement.EnumType.TextBlock
                                            If el.OffSetX > 0 Then
                                                el.x1 = _relEl.x1 + _relEl.Width + el.OffSetX
                                                el.x2 = el.x1 + el.OriginalWidth
                                            Else
                                                el.x1 = _relEl.x1
                                                el.x2 = _relEl.x1 + el.OriginalWidth
                                            End If
                                            If el.OffSetY > 0 Then
                                                el.y1 = _relEl.y1 + _relEl.Height + el.OffSetY
                                                el.y2 = el.y1 + el.OriginalHeight
                                            Else
                                                el.y1 = _relEl.y1
                                                el.y2 = _relEl.y1 + _relEl.Height
                                            End If
                                        Case Else
                                            el.x1 = _relEl.x1 + el.OffSetX
                                            el.x2 = nX + nSectionWidth + el.OffSetX
                                            If el.OffSetY > 0 Then
                                                el.y1 = _relEl.y1 + nCalcPointSize + el.OffSetY
                                                el.y2 = _relEl.y1 + nCalcPointSize + el.OffSetY
                                            Else
                                                el.y1 = _relEl.y1
                                                el.y2 = _relEl.y2
                                            End If
                                            Debug.Print("nY=" & nY)
                                            Debug.Print("el.Text=" & el.Text & ", el.Key=" & el.Key)
                                            Debug.Print("el.y1=" & el.y1 & "el.y2=" & el.y2 & ", nCalcPointSize=" & nCalcPointSize)
                                    End Select
                            End Select
                        Else
                            ' if the relative element is NOT visible calculate these using the old method...
                            el.x1 = _relEl.x1 + el.OffSetX
                            ' When the related element is hidden, this element inherits its box
                            ' shifted by the offsets. If this element's font is larger than the
                            ' related one's, it falls back to the running nY, so the bigger text
                            ' does not overlap what was drawn above. Both elements need a FontKey
                            ' present in the font collection.
                            el.x2 = (_relEl.x2) + el.OffSetX
                            el.y1 = _relEl.y1 + el.OffSetY
                            el.y2 = _relEl.y2 + el.OffSetY
                            cfsamp = _Fonts.Item(_relEl.FontKey)
                            Dim nRelFontHeight As Integer = CInt(cfsamp.FontSize / 72 * 100)
                            cfsamp = _Fonts.Item(el.FontKey)
                            Dim nFontHeight As Integer = CInt(cfsamp.FontSize / 72 * 100)
                            If nFontHeight > nRelFontHeight Then
                                el.y1 = nY + nCalcPointSize + el.OffSetY
                                el.y2 = nY + nCalcPointSize + el.OffSetY
                            End If
                            Debug.Print("nY=" & nY)
                            Debug.Print("el.Text=" & el.Text & ", el.Key=" & el.Key)
                            Debug.Print("el.y1=" & el.y1 & "el.y2=" & el.y2 & ", nCalcPointSize=" & nCalcPointSize)
                        End If
                        Me.RenderElement(el, g)
                End Select
            Next
            ' nY has already been moved by the section-relative elements, and the predicted block
            ' height is added on top of that to start the next font's block.
            nY = CInt(nY + nTextHeight)
            ' Putting the text back to @break lets the break search at the top of the next page
            ' find the same element again.
            If Not IsNothing(elBreak) Then
                elBreak.Text = "@break"
            End If
        Next
        If elBreak IsNot Nothing Then
            elBreak = Nothing
        End If
        cfsamp = Nothing
        ' The info font is created at the start of the call and disposed here so its GDI+ handle
        ' does not outlive the page.
        fInfoFont.Dispose()
        fInfoFont = Nothing
        oFontFamily = Nothing
    End Sub
    ''' <summary>
    ''' A second catalog layout with the same page flow as RenderCatalogElements but different
    ''' placement. Section-relative elements all anchor to the same nY rather than moving it, text
    ''' block heights are measured for every font and stored in OriginalHeight, and layout y values
    ''' are restored after drawing. A visible CatalogBreak element takes up one whole block height.
    ''' </summary>
    Public Sub RenderCatalogElementsNew(ByVal e As Printing.PrintPageEventArgs, ByRef pFontsToPrint As cFontFamilyCollection, ByRef pStartIndex As Integer, ByRef pFontIndex As Integer)
        Dim g As Graphics = e.Graphics
        Dim nY As Integer, nX As Integer, dblSectionWidth As Double, dblRelHeight As Double, dblTemp As Double
        Dim oFontFamily As cFontFamily
        Dim sFontNameRef As String = ""
        Dim stringFormat As New StringFormat
        Dim nFontHeightSingleLine As Integer
        Dim nFontPointSize As Integer = PageOptions.CatalogFontSize
        Dim nRelX = 0
        Dim nRelY = 0
        Dim fTextFont As Font, fInfoFont As Font
        Dim nInfoFontSize As Integer = PageOptions.CatalogInfoFontSize
        Dim sInfoFontName As String = PageOptions.InfoFontName
        Dim nCurrentFontID As Integer = 0
        Dim sCurrentFontKey As String = ""
        Dim nCalcPointSize As Integer = 0
        Dim el As cSampleSheetElement
        Dim _relEl As cSampleSheetElement
        Dim nColumnsToPrint As Integer = CatalogSection.ColumnCount
        Dim nLinesToPrint As Integer = CatalogSection.RowCount
        Dim nColumnsPrinted As Integer = 1
        Dim nLinesPrinted As Integer = 1
        Dim sCurrentPath As String = ""
        Dim sCurrentFontFamily As String = ""
        Dim sLastPath As String = ""
        Dim eBreakType As eCatalogBreakType
        Dim elBreak As cSampleSheetElement = Nothing
        Dim cfsamp As cSampleSheetFontElement = Nothing

        Dim rTestRect As Rectangle = Nothing
        Dim bTextFontFound As Boolean = True
        Dim bDrawWin32 As Boolean = False

        Dim nY0 As Double
        _nDpiY = CInt(e.Graphics.DpiY)
        _nDpiX = CInt(e.Graphics.DpiX)
        _nHMx = CInt(modGlobals.oGlobal.PrinterSettings.DefaultPageSettings.HardMarginX)
        _nHMy = CInt(modGlobals.oGlobal.PrinterSettings.DefaultPageSettings.HardMarginY)
        Dim sFNArray(4) As String
        sFNArray(0) = sInfoFontName
        sFNArray(1) = "Verdana"
        sFNArray(2) = "Tahoma"
        sFNArray(3) = "Arial"
        sFNArray(4) = "Microsoft Sans Serif"
        fInfoFont = modFonts.CreateFont(sFNArray, nInfoFontSize, FontStyle.Regular, GraphicsUnit.Point)
        nY = CatalogSection.StartY
        nX = CatalogSection.StartX
        For Each catalogElement As cSampleSheetElement In CatalogElements
            If catalogElement.Text = "@break" Then
                If PageOptions.CatalogBreak = eCatalogBreakType.NoBreak Then
                    catalogElement.Visible = False
                Else
                    elBreak = catalogElement
                    Exit For
                End If
            End If
        Next
        If nLinesToPrint > 0 Then nColumnsPrinted = 0

        If elBreak Is Nothing Then PageOptions.CatalogBreak = eCatalogBreakType.NoBreak
        eBreakType = PageOptions.CatalogBreak
        For pFontIndex = pStartIndex To pFontsToPrint.Count - 1
            oFontFamily = pFontsToPrint.Item(pFontIndex)
            Me.oFontFamily = oFontFamily
            sCurrentPath = System.IO.Path.GetDirectoryName(oFontFamily.pFontFile)
            sCurrentFontFamily = oFontFamily.sFaceName
            RaiseEvent CurrentFontChange(oFontFamily.pFullName)
            Select Case eBreakType
                Case eCatalogBreakType.NoBreak
                Case eCatalogBreakType.BreakOnPath
                    If sLastPath <> sCurrentPath.ToLower Then
                        elBreak.Visible = True
                        elBreak.Text = sCurrentPath
                        sLastPath = sCurrentPath.ToLower
                        ' A path header adds the 10-unit gap only when the page does not begin at
                        ' the first font, while a family header always adds it.
                        If pStartIndex > 0 Then
                            nY = nY + 10
                        End If
                    Else
                        elBreak.Visible = False
                    End If
                Case eCatalogBreakType.BreakOnFontFamily
                    If sLastPath <> sCurrentFontFamily.ToLower Then
                        elBreak.Visible = True
                        elBreak.Text = sCurrentFontFamily
                        sLastPath = sCurrentFontFamily.ToLower
                        nY = nY + 10
                    Else
                        elBreak.Visible = False
                    End If
            End Select
            ' we have to predict how high the block of text is going to be
            ' so that we can choose to allow it to start at this Y pos on the catalog page.
            dblSectionWidth = CatalogSection.Width
            If CatalogSection.Height = 0 Then
                dblRelHeight = 0
                For Each el In CatalogElements
                    If el.Visible And el.OffSetY > 0 Then
                        Select Case el.Type
                            Case cSampleSheetElement.EnumType.Text
                                dblRelHeight = dblRelHeight + ((DirectCast(_Fonts.Item(el.FontKey), cSampleSheetFontElement).FontSize / 72) * 100) + el.OffSetY
                            Case cSampleSheetElement.EnumType.TextBlock
                                fTextFont = modUtility.GetGdiPlusFont(Me.oFontFamily, DirectCast(_Fonts.Item(el.FontKey), cSampleSheetFontElement).FontSize)
                                dblTemp = g.MeasureString(el.Text, fTextFont, New SizeF(el.Width, 1000), New StringFormat(StringFormatFlags.LineLimit)).Height
                                ' The measured height is stored so relative elements below the
                                ' text block can allow for text that is longer than the block's
                                ' height in the XML.
                                el.OriginalHeight = CInt(dblTemp)
                                dblRelHeight = dblRelHeight + dblTemp
                                fTextFont = Nothing
                            Case cSampleSheetElement.EnumType.Keyboard
                                Dim rRect As Rectangle = New Rectangle(el.x1, el.y1, el.x2, el.y2)
                                Dim oKeyboard As New cPrintKeyboard(rRect, eKeyboardColorScheme.BlackWhite, el.UpperCase, _HKL)
                                rTestRect = oKeyboard.CalculateDimensions(g)
                                dblRelHeight = dblRelHeight + rTestRect.Height + el.OffSetY
                                oKeyboard = Nothing
                            Case cSampleSheetElement.EnumType.Line
                                dblRelHeight = dblRelHeight + el.Height
                        End Select
                    End If
                Next
            Else
                ' if we use the defined height (by user) then the TextBlocks that change height due to text length dont work right
                dblRelHeight = CatalogSection.Height
            End If
            ' prepare textblocks
            For Each el In CatalogElements
                ' Text block heights are measured for every font, even when the section has a
                ' fixed height, so the placement below always sees the current font's wrapped
                ' height.
                Select Case el.Type
                    Case cSampleSheetElement.EnumType.TextBlock
                        fTextFont = modUtility.GetGdiPlusFont(Me.oFontFamily, DirectCast(_Fonts.Item(el.FontKey), cSampleSheetFontElement).FontSize)
                        dblTemp = g.MeasureString(el.Text, fTextFont, New SizeF(el.Width, 1000), New StringFormat(StringFormatFlags.LineLimit)).Height
                        el.OriginalHeight = CInt(dblTemp)
                        fTextFont = Nothing
                End Select
            Next

            If nLinesToPrint = 0 Then
                If nY + dblRelHeight > e.MarginBounds.Height Then
                    If nColumnsPrinted < nColumnsToPrint Then
                        nColumnsPrinted = nColumnsPrinted + 1
                        nX = nX + CatalogSection.Width + CatalogSection.OffsetX
                        nY = CatalogSection.StartY
                    Else
                        If Not IsNothing(elBreak) Then
                            elBreak.Text = "@break"
                        End If
                        Exit For
                    End If
                End If
            Else
                If nColumnsPrinted < nColumnsToPrint Then
                    nColumnsPrinted = nColumnsPrinted + 1
                    nX = nX + IIf(nColumnsPrinted > 1, CatalogSection.Width, 0) + IIf(nColumnsPrinted > 1, CatalogSection.OffsetX, 0)
                    nY = CatalogSection.StartY + (dblRelHeight * (nLinesPrinted - 1))
                Else
                    nLinesPrinted = nLinesPrinted + 1
                    If nLinesPrinted > nLinesToPrint Then
                        Exit For
                    End If
                    nColumnsPrinted = 1
                    nX = CatalogSection.StartX
                    nY = CatalogSection.StartY + (dblRelHeight * (nLinesPrinted - 1))
                End If
            End If
            If _PageOptions.DrawTextBounds Then
                g.DrawRectangle(New Pen(Color.DarkRed), New Rectangle(nX - 5, nY, CInt(dblSectionWidth + 10), CInt(dblRelHeight)))
            End If
            For Each el In CatalogElements
                Select Case el.Type
                    Case cSampleSheetElement.EnumType.Text, cSampleSheetElement.EnumType.TextBlock, cSampleSheetElement.EnumType.Keyboard
                        cfsamp = DirectCast(_Fonts.Item(el.FontKey), cSampleSheetFontElement)
                        nCalcPointSize = CInt((cfsamp.FontSize / 72) * 100)
                    Case cSampleSheetElement.EnumType.Line
                        nCalcPointSize = el.Height
                    ' A rectangle's size source is its OriginalHeight.
                    Case cSampleSheetElement.EnumType.Rect
                        nCalcPointSize = el.OriginalHeight
                End Select
                Select Case el.RelativeToKey
                    Case "CatalogSection"
                        Select Case el.Type
                            ' A section-relative rectangle gets its offset position and its
                            ' original width and height in x2 and y2, which RenderElement uses as
                            ' a size.
                            Case cSampleSheetElement.EnumType.Rect
                                el.x1 = nX + el.OffSetX
                                el.x2 = el.OriginalWidth
                                el.y1 = nY + el.OffSetY
                                el.y2 = el.OriginalHeight
                            Case Else
                                el.x1 = nX + el.OffSetX
                                el.x2 = nX + dblSectionWidth + el.OffSetX
                                el.y1 = nY + nCalcPointSize
                                el.y2 = nY + nCalcPointSize
                                ' Other section-relative elements sit one font size below nY; the
                                ' offset is added only when they are visible, so hidden ones keep
                                ' the bare position for elements that follow them.
                                If el.Visible Then
                                    el.y1 = el.y1 + el.OffSetY
                                    el.y2 = el.y2 + el.OffSetY
                                End If
                        End Select
                        ' RenderElement can move y1 and y2 (baseline measurement, Simplified
                        ' shift). Restoring the layout values means elements placed relative to
                        ' this one use the computed layout, not the adjusted values left by
                        ' drawing.
                        Dim nLayoutY1 As Integer = CInt(el.y1)
                        Dim nLayoutY2 As Integer = CInt(el.y2)
                        Me.RenderElement(el, g)
                        el.y1 = nLayoutY1
                        el.y2 = nLayoutY2
                        ' A visible break header takes up one predicted block height, and elements
                        ' of the same font placed after it in the collection start from the
                        ' lowered nY.
                        If el.Key = "CatalogBreak" And el.Visible Then
                            nY = CInt(nY + dblRelHeight)
                        End If
                    Case Else
                        _relEl = CType(Me.CatalogElements.Item(el.RelativeToKey), cSampleSheetElement)
                        If _relEl.Visible Then
                            Select Case el.Type
                                Case cSampleSheetElement.EnumType.Keyboard
                                    If el.OffSetX > 0 Then
                                        el.x1 = _relEl.x1 + rTestRect.Width + el.OffSetX
                                        el.x2 = _relEl.x1 + rTestRect.Width
                                    Else
                                        el.x1 = _relEl.x1
                                        el.x2 = _relEl.x1 + rTestRect.Width
                                    End If
                                    If el.OffSetY > 0 Then
                                        el.y1 = _relEl.y1 + el.OffSetY
                                        el.y2 = _relEl.y1 + rTestRect.Height
                                    Else
                                        el.y1 = _relEl.y1
                                        el.y2 = _relEl.y1 + rTestRect.Height
                                    End If
                                Case cSampleSheetElement.EnumType.Line
                                    If el.OffSetX > 0 Then
                                        el.x1 = _relEl.x1 + el.Width + el.OffSetX
                                        el.x2 = _relEl.x1 + el.Width
                                    Else
                                        el.x1 = _relEl.x1
                                        el.x2 = _relEl.x1 + el.Width
                                    End If
                                    If el.OffSetY > 0 Then
                                        el.y1 = _relEl.y1 + el.OffSetY
                                        el.y2 = el.y1 + el.OriginalHeight
                                    Else
                                        el.y1 = _relEl.y1
                                        el.y2 = _relEl.y1 + el.OriginalHeight
                                    End If
                                Case cSampleSheetElement.EnumType.Rect
                                    el.x1 = _relEl.x1 + el.OriginalWidth + el.OffSetX
                                    el.x2 = el.x1 + el.OriginalWidth
                                    el.y1 = _relEl.y1 + el.OriginalHeight + el.OffSetY
                                    el.y2 = el.y1 + el.OriginalHeight
                                Case Else
                                    Select Case _relEl.Type
                                        Case cSampleSheetElement.EnumType.Keyboard
                                            If el.OffSetX > 0 Then
                                                el.x1 = _relEl.x1 + rTestRect.Width + el.OffSetX
                                                el.x2 = _relEl.x1 + rTestRect.Width
                                            Else
                                                el.x1 = _relEl.x1
                                                el.x2 = _relEl.x1 + rTestRect.Width
                                            End If
                                            If el.OffSetY > 0 Then
                                                el.y1 = _relEl.y1 + rTestRect.Height + nCalcPointSize + el.OffSetY
                                                el.y2 = _relEl.y1 + rTestRect.Height + nCalcPointSize + el.OffSetY
                                            Else
                                                el.y1 = _relEl.y1
                                                el.y2 = _relEl.y1 + rTestRect.Height
                                            End If
                                        ' Below a line or text block, the larger of its current
                                        ' and measured heights is used. A block loaded 40 units
                                        ' high that measures 90 puts the next element at its y1 +
                                        ' 90 + offset.
                                        Case cSampleSheetElement.EnumType.Line, cSampleSheetElement.EnumType.TextBlock
                                            If el.OffSetX > 0 Then
                                                el.x1 = _relEl.x1 + _relEl.Width + el.OffSetX
                                                el.x2 = el.x1 + el.OriginalWidth
                                            Else
                                                el.x1 = _relEl.x1
                                                el.x2 = _relEl.x1 + el.OriginalWidth
                                            End If
                                            If el.OffSetY > 0 Then
                                                el.y1 = _relEl.y1 + System.Math.Max(_relEl.Height, _relEl.OriginalHeight) + el.OffSetY
                                                el.y2 = el.y1 + el.OriginalHeight
                                            Else
                                                el.y1 = _relEl.y1
                                                el.y2 = _relEl.y1 + _relEl.Height
                                            End If
                                        Case Else
                                            If el.OffSetX > 0 Then
                                                el.x1 = _relEl.x1 + el.OffSetX
                                                el.x2 = nX + dblSectionWidth + el.OffSetX
                                            Else
                                                el.x1 = _relEl.x1
                                                el.x2 = nX + dblSectionWidth
                                            End If
                                            If el.OffSetY > 0 Then
                                                el.y1 = _relEl.y1 + nCalcPointSize + el.OffSetY
                                                el.y2 = _relEl.y2 + nCalcPointSize + el.OffSetY
                                                ' These two assignments replace the pair above, so
                                                ' the element ends one predicted block height below
                                                ' the related element's y values.
                                                el.y1 = _relEl.y1 + dblRelHeight
                                                el.y2 = _relEl.y2 + dblRelHeight
                                            Else
                                                el.y1 = _relEl.y1
                                                el.y2 = _relEl.y2
                                            End If
                                    End Select
                            End Select
                        Else
                            ' if the relative element is NOT visible calculate these using the old method...
                            If el.OffSetX > 0 Then
                                ' With a hidden related element, x moves only for a positive
                                ' OffSetX, otherwise keeping its previous x1 and x2, while y
                                ' always follows the related element plus the offset, with the
                                ' same larger-font fallback to nY as in RenderCatalogElements.
                                el.x1 = _relEl.x1 + el.OffSetX
                                el.x2 = _relEl.x2 + el.OffSetX
                            End If
                            el.y1 = _relEl.y1 + el.OffSetY
                            el.y2 = _relEl.y2 + el.OffSetY
                            cfsamp = _Fonts.Item(_relEl.FontKey)
                            Dim nRelFontHeight As Integer = CInt(cfsamp.FontSize / 72 * 100)
                            cfsamp = _Fonts.Item(el.FontKey)
                            Dim nFontHeight As Integer = CInt(cfsamp.FontSize / 72 * 100)
                            If nFontHeight > nRelFontHeight Then
                                el.y1 = nY + nCalcPointSize + el.OffSetY
                                el.y2 = nY + nCalcPointSize + el.OffSetY
                            End If
                        End If
                        Me.RenderElement(el, g)
                End Select
            Next
            ' Section-relative elements do not move nY in this method, so the block height alone
            ' advances it, apart from the break header's extra block.
            nY = CInt(nY + dblRelHeight)
            If Not IsNothing(elBreak) Then
                elBreak.Text = "@break"
            End If
        Next

        If elBreak IsNot Nothing Then
            elBreak = Nothing
        End If
        cfsamp = Nothing
        fInfoFont.Dispose()
        fInfoFont = Nothing
        oFontFamily = Nothing
    End Sub

    ''' <summary>
    ''' Builds the layout from _FileName with a forward-only reader that acts on each start element
    ''' by name. Values are read with GetAttribute, which leaves the reader on the element, so the
    ''' element name is still available for the final dispatch. Nodes are processed in file order,
    ''' so the pdl node must come before any elements whose macros depend on the output type.
    ''' </summary>
    Public Sub ReadXML()
        Dim reader As XmlTextReader
        Dim eType As cSampleSheetElement.EnumType
        Dim sAttributeValue As String, sKey As String, sFontName As String
        Dim nFontSize As Integer
        Dim bFontBold As Boolean, bFontItalic As Boolean, bFontUnderline As Boolean
        Dim sType As String, sFontKey As String
        Dim sText As String
        Dim nColumns As Integer = 1
        Dim nRows As Integer = 0
        Dim nStartX As Integer = 0
        Dim nStartY As Integer = 0
        Dim nX1 As Integer = 0
        Dim nY1 As Integer = 0
        Dim nX2 As Integer = 0
        Dim nY2 As Integer = 0
        Dim nOffsetX As Integer = 0
        Dim nOffsetY As Integer = 0
        Dim sAlign As String, sValign As String
        Dim color As Color = Color.Black
        Dim nPenWidth As Integer = 1
        Dim sRelativeToKey As String
        Dim bVisible As Boolean = True
        Dim bUppercase As Boolean = False
        Dim nElementGroupID As Integer

        ' Page elements and fonts start empty for each load, but catalog elements are appended to
        ' the collection from the constructor, so a second load into the same instance adds to
        ' earlier catalog elements, and a repeated key throws.
        _Elements = New Collection
        _Fonts = New Collection
        ' A missing file loads nothing, leaving empty element and font collections and the earlier
        ' settings.
        If System.IO.File.Exists(_FileName) Then
            reader = New XmlTextReader(_FileName)
            ' With no resolver, external resources referenced by the document are not fetched.
            reader.XmlResolver = Nothing
            Try
            While reader.Read()
                sKey = ""
                If reader.NodeType = XmlNodeType.Element Then
                    Select Case reader.Name
                        Case "pdl"
                            _Name = ReadXmlString(reader, "Name", "")
                            sAttributeValue = ReadXmlString(reader, "PageType", "Catalog")
                            ' An unrecognised PageType leaves the output type unchanged.
                            Select Case sAttributeValue.ToLower
                                Case "Catalog".ToLower : _PrintedOutputType = ePrintedOutputType.Catalog
                                Case "SampleSheet".ToLower : _PrintedOutputType = ePrintedOutputType.SampleSheet
                                Case "FixedCatalog".ToLower : _PrintedOutputType = ePrintedOutputType.FixedCatalog
                            End Select
                            ' The render engine is read only for catalog layouts, and an
                            ' unrecognised value keeps the current engine.
                            If _PrintedOutputType = ePrintedOutputType.Catalog Or _PrintedOutputType = ePrintedOutputType.FixedCatalog Then
                                sAttributeValue = ReadXmlString(reader, "RenderEngine", "")
                                Select Case sAttributeValue.ToLower
                                    Case "standard", ""
                                        _CatalogRenderEngine = eCatalogRenderEngine.Standard
                                    Case "simplified"
                                        _CatalogRenderEngine = eCatalogRenderEngine.Simplified
                                End Select
                            End If
                            If _PrintedOutputType = ePrintedOutputType.FixedCatalog Then
                                _FontsPerPage = ReadXmlInteger(reader, "FontsPerPage", 0)
                            End If
                        ' Each catalogsection node replaces the section; columns default to 1 and
                        ' rows to 0, which selects the flowing layout.
                        Case "catalogsection"
                            nColumns = ReadXmlInteger(reader, "Columns", 1)
                            nRows = ReadXmlInteger(reader, "Rows", 0)
                            nStartX = ReadXmlInteger(reader, "StartX", 0)
                            nStartY = ReadXmlInteger(reader, "StartY", 0)
                            nX1 = ReadXmlInteger(reader, "x1", 0)
                            nY1 = ReadXmlInteger(reader, "y1", 0)
                            nX2 = ReadXmlInteger(reader, "x2", 0)
                            nY2 = ReadXmlInteger(reader, "y2", 0)
                            sAlign = ReadXmlString(reader, "Align", "left")
                            nOffsetX = ReadXmlInteger(reader, "OffsetX", 0)
                            nOffsetY = ReadXmlInteger(reader, "OffsetY", 0)
                            _CatalogSection = New cCatalogSection(nColumns, nRows, nStartX, nStartY, nOffsetX, nOffsetY, nX1, nY1, nX2, nY2, sAlign)
                        Case "margins"
                            ' Margins are in hundredths of an inch, so the default of 100 on each
                            ' side is one inch.
                            _Margins.Left = ReadXmlInteger(reader, "Left", 100)
                            _Margins.Top = ReadXmlInteger(reader, "Top", 100)
                            _Margins.Right = ReadXmlInteger(reader, "Right", 100)
                            _Margins.Bottom = ReadXmlInteger(reader, "Bottom", 100)
                        Case "font"
                            sKey = reader.GetAttribute("Key")
                            sFontName = reader.GetAttribute("FontName")
                            sAttributeValue = reader.GetAttribute("FontSize")
                            ' The size may refer to the catalog or info font size from the page
                            ' options; any other value goes through CInt, so non-numeric text
                            ' throws and ends the load.
                            Select Case sAttributeValue
                                Case "@fontsize" : nFontSize = Me._PageOptions.CatalogFontSize
                                Case "@infofontsize" : nFontSize = Me._PageOptions.CatalogInfoFontSize
                                Case Else : nFontSize = CInt(reader.GetAttribute("FontSize"))
                            End Select
                            sAttributeValue = ReadXmlString(reader, "FontBold", "False")
                            bFontBold = CBool(sAttributeValue)
                            sAttributeValue = ReadXmlString(reader, "FontItalic", "False")
                            bFontItalic = CBool(sAttributeValue)
                            sAttributeValue = ReadXmlString(reader, "FontUnderline", "False")
                            bFontUnderline = CBool(sAttributeValue)
                            sAttributeValue = ReadXmlString(reader, "PenColor", "Black")
                            color = Color.FromName(sAttributeValue)
                            ' Each font element captures the current family and info face at load
                            ' time. RenderFixedCatalogElements later replaces the family and Font
                            ' on @fontnameN entries. A repeated Key makes Collection.Add throw,
                            ' which leaves the collections half filled.
                            _Fonts.Add(New cSampleSheetFontElement(sFontName, nFontSize, bFontBold, bFontItalic, bFontUnderline, color, _oFontFamily, _PageOptions.InfoFontName), sKey)
                        Case "element", "catalogelement"
                            sKey = reader.GetAttribute("Key")
                            sType = reader.GetAttribute("Type")
                            ' The Type attribute is required, because a missing one throws on
                            ' ToLower. An unknown type keeps the type of the previous element,
                            ' since eType is declared outside the loop.
                            Select Case sType.ToLower
                                Case "text" : eType = cSampleSheetElement.EnumType.Text
                                Case "rect" : eType = cSampleSheetElement.EnumType.Rect
                                Case "line" : eType = cSampleSheetElement.EnumType.Line
                                Case "textblock" : eType = cSampleSheetElement.EnumType.TextBlock
                                Case "keyboard" : eType = cSampleSheetElement.EnumType.Keyboard
                            End Select
                            sFontKey = reader.GetAttribute("FontKey")
                            sRelativeToKey = reader.GetAttribute("RelativeToKey")
                            sText = reader.GetAttribute("Text")
                            ' Whole-text macros are matched in lowercase and swapped for values
                            ' from the page options. Font-dependent macros either resolve now
                            ' (sample sheets) or stay as text for RenderElement to resolve for
                            ' each font.
                            If Not IsNothing(sText) Then
                                Select Case sText.ToLower
                                    Case "@catalogsampletext1" : sText = Me._PageOptions.CatalogSampleText1
                                    Case "@catalogsampletext2" : sText = Me._PageOptions.CatalogSampleText2
                                    Case "@catalogsampletext3" : sText = Me._PageOptions.CatalogSampleText3
                                    Case "@catalogsampletext4" : sText = Me._PageOptions.CatalogSampleText4
                                    Case "@catalogsampletext5" : sText = Me._PageOptions.CatalogSampleText5
                                    Case "@catalogsampletext6" : sText = Me._PageOptions.CatalogSampleText6
                                    Case "@catalogsampletext7" : sText = Me._PageOptions.CatalogSampleText7
                                    Case "@catalogsampletext8" : sText = Me._PageOptions.CatalogSampleText8
                                    Case "@catalogsampletext9" : sText = Me._PageOptions.CatalogSampleText9
                                    Case "@catalogsampletext10" : sText = Me._PageOptions.CatalogSampleText10
                                    Case "@sampletext1" : sText = Me._PageOptions.SampleText1
                                    Case "@sampletext2" : sText = Me._PageOptions.SampleText2
                                    Case "@sampletext3" : sText = Me._PageOptions.SampleText3
                                    Case "@sampletext4" : sText = Me._PageOptions.SampleText4
                                    Case "@sampletext5" : sText = Me._PageOptions.SampleText5
                                    Case "@sampletext6" : sText = Me._PageOptions.SampleText6
                                    Case "@sampletext7" : sText = Me._PageOptions.SampleText7
                                    Case "@sampletext8" : sText = Me._PageOptions.SampleText8
                                    Case "@sampletext9" : sText = Me._PageOptions.SampleText9
                                    Case "@sampletext10" : sText = Me._PageOptions.SampleText10
                                    Case "@paragraph1" : sText = Me._PageOptions.SampleParagraph1
                                    Case "@paragraph2" : sText = Me._PageOptions.SampleParagraph2
                                    ' Only sample sheets resolve the font name and information
                                    ' now, using the family set before loading. Catalogs keep the
                                    ' macro for RenderElement to resolve.
                                    Case "@fontname" : If _PrintedOutputType = ePrintedOutputType.SampleSheet Then sText = _oFontFamily.pFullName
                                    Case "@fontinformation" : If _PrintedOutputType = ePrintedOutputType.SampleSheet Then sText = Me.FontInformationString
                                    Case "@catalogpointsize" : If Me.PrintedOutputType = ePrintedOutputType.Catalog Then sText = Me.PageOptions.CatalogFontSize.ToString & " Points"
                                    ' Footers come from the page options, and within them only
                                    ' @date is expanded.
                                    Case "@leftfooter" : sText = Me._PageOptions.LeftFooter : sText = Me.ExpandTextMacros(sText)
                                    Case "@rightfooter" : sText = Me._PageOptions.RightFooter : sText = Me.ExpandTextMacros(sText)
                                    ' Sample sheets get the current page number now. Other output
                                    ' types keep @pagenumber for RenderElement, and with numbering
                                    ' off the text becomes empty.
                                    Case "@pagenumber" : If PageOptions.PrintPageNumber Then
                                            If PageOptions.PrintedOutputType = ePrintedOutputType.SampleSheet Then
                                                sText = Me.CurrentPage.ToString
                                            Else
                                            End If
                                        Else
                                            sText = ""
                                        End If
                                    Case "@title" : sText = Me._PageOptions.Title
                                    ' These macros map to themselves so they survive loading and
                                    ' RenderElement can fill them from each font's index row at
                                    ' draw time.
                                    Case "@fontversion" : sText = "@fontversion"
                                    Case "@fontvendor" : sText = "@fontvendor"
                                    Case "@fontvendorurl" : sText = "@fontvendorurl"
                                    Case "@fontdesigner" : sText = "@fontdesigner"
                                    Case "@fontdesignerurl" : sText = "@fontdesignerurl"
                                    Case "@fontdesc" : sText = "@fontdesc"
                                    Case "@fontcopyright" : sText = "@fontcopyright"
                                    Case "@fontlicense" : sText = "@fontlicense"
                                    ' The character set name comes from mCharacterMap, followed by
                                    ' " Character Set".
                                    Case "@charset" : sText = mCharacterMap.CharacterSetToString(_PageOptions.CharacterSet) & " Character Set"
                                End Select
                                ' The test uses the page options' output type, not the one read
                                ' from the pdl node.
                                If Me.PageOptions.PrintedOutputType = ePrintedOutputType.SampleSheet Then
                                    ' Any text with an "@", including at its first character, is
                                    ' expanded here. Whole-text font-index macros are left as they
                                    ' are and matched in RenderElement.
                                    If sText.IndexOf("@") > -1 Then
                                        sText = BuildFontInformationStringFromMacro(sText)

                                    End If
                                End If
                                ' Only the first @chr( is used, and it ends at the first ")" after
                                ' it. The whole text becomes that single glyph, or empty
                                ' when the font has no glyph for the key between the parentheses.
                                If sText.IndexOf("@chr(") > -1 Then
                                    Dim nStart As Integer, nEnd As Integer
                                    nStart = sText.IndexOf("@chr(")
                                    nEnd = sText.IndexOf(")", nStart)
                                    If nStart > -1 And nEnd > -1 Then
                                        nStart = nStart + "@chr(".Length
                                        sText = sText.Substring(nStart, nEnd - nStart)
                                        Dim oMap As cUnicodeMap = _oFontFamily.pCharacterMap(sText)
                                        If oMap.pHasGlyph Then
                                            sText = oMap.sCharacter
                                        Else
                                            sText = ""
                                        End If
                                    End If
                                End If
                            End If
                            ' Absent coordinates and offsets default to 0; an element with no
                            ' Align is left aligned and one with no Valign is top aligned.
                            nX1 = ReadXmlInteger(reader, "x1", 0)
                            nY1 = ReadXmlInteger(reader, "y1", 0)
                            nX2 = ReadXmlInteger(reader, "x2", 0)
                            nY2 = ReadXmlInteger(reader, "y2", 0)
                            nOffsetX = ReadXmlInteger(reader, "OffsetX", 0)
                            nOffsetY = ReadXmlInteger(reader, "OffsetY", 0)
                            sAlign = ReadXmlString(reader, "Align", "left")
                            sValign = ReadXmlString(reader, "Valign", "top")
                            nPenWidth = ReadXmlInteger(reader, "PenWidth", 1)
                            sAttributeValue = ReadXmlString(reader, "PenColor", "Black")
                            color = Color.FromName(sAttributeValue)
                            Dim fillColor As Color
                            ' An empty or missing FillColor leaves the Color at its default value,
                            ' Color.Empty.
                            sAttributeValue = ReadXmlString(reader, "FillColor", "")
                            If sAttributeValue.Length > 0 Then
                                fillColor = Color.FromName(sAttributeValue)
                            Else
                                fillColor = Nothing
                            End If
                            ' Only "true", in any letter case, makes an element visible or upper
                            ' case; any other text counts as false.
                            sAttributeValue = ReadXmlString(reader, "Visible", "True")
                            bVisible = sAttributeValue.ToUpper = "TRUE"
                            sAttributeValue = ReadXmlString(reader, "UpperCase", "False")
                            bUppercase = sAttributeValue.ToUpper = "TRUE"
                            ' Elements without a group get -1, which never matches a fixed-catalog
                            ' group, so they are neither filled nor hidden there.
                            nElementGroupID = ReadXmlInteger(reader, "ElementGroupID", -1)
                            ' The node name still identifies the element, because GetAttribute
                            ' does not move the reader: element nodes go to the page collection,
                            ' catalogelement nodes to the catalog collection, both keyed by Key.
                            Select Case reader.Name
                                Case "element" : _Elements.Add(New cSampleSheetElement(eType, sKey, sText, sFontKey, nX1, nY1, nX2, nY2, nOffsetX, nOffsetY, sAlign, sValign, color, fillColor, nPenWidth, sRelativeToKey, bVisible, bUppercase, nElementGroupID), sKey)
                                Case "catalogelement" : _CatalogElements.Add(New cSampleSheetElement(eType, sKey, sText, sFontKey, nX1, nY1, nX2, nY2, nOffsetX, nOffsetY, sAlign, sValign, color, fillColor, nPenWidth, sRelativeToKey, bVisible, bUppercase, nElementGroupID), sKey)
                            End Select
                    End Select
                End If
            End While
            Finally
                ' The reader is closed even when a bad attribute throws, but the exception still
                ' reaches the caller with whatever had been loaded so far.
                reader.Close()
            End Try
        End If
    End Sub
    ''' <summary>
    ''' Returns the default only when the attribute is absent. Present text goes through CInt, so
    ''' "7.6" becomes 8 and non-numeric text throws.
    ''' </summary>
    Private Function ReadXmlInteger(ByVal pReader As XmlReader, ByVal pAttribute As String, ByVal pDefault As Integer) As Integer
        Dim nResult As Integer = pDefault
        Dim sAttributeValue As String = pReader.GetAttribute(pAttribute)
        If Not IsNothing(sAttributeValue) Then nResult = CInt(sAttributeValue)
        Return nResult
    End Function
    ''' <summary>
    ''' An attribute that is present but empty returns "", not the default.
    ''' </summary>
    Private Function ReadXmlString(ByVal pReader As XmlReader, ByVal pAttribute As String, ByVal pDefault As String) As String
        Dim sResult As String = pDefault
        Dim sAttributeValue As String = pReader.GetAttribute(pAttribute)
        If Not IsNothing(sAttributeValue) Then sResult = sAttributeValue
        Return sResult
    End Function

    Private Function ExpandTextMacros(ByVal pText As String) As String
        pText = pText.Replace("@date", Now.ToShortDateString)
        Return pText
    End Function

    ''' <summary>
    ''' Runs the cleanup once and stops the finaliser from running it again.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub
    Private disposedValue As Boolean = False        ' To detect redundant calls

    ''' <summary>
    ''' The disposing flag changes nothing here: font elements are disposed on the first call either
    ''' way, and disposedValue turns any later call into a no-op.
    ''' </summary>
    Protected Overridable Sub Dispose(ByVal disposing As Boolean)
        If Not Me.disposedValue Then
            If disposing Then
            End If

            ' Releases each font element's resources; the element collections are left in place.
            For Each fel As cSampleSheetFontElement In Me.FontCollection
                fel.Dispose()
                fel = Nothing
            Next

            For Each el As cSampleSheetElement In _Elements
                el = Nothing
            Next
            For Each el As cSampleSheetElement In _CatalogElements
                el = Nothing
            Next

        End If
        Me.disposedValue = True
    End Sub
#End Region

#Region "Internal Types"
    ''' <summary>
    ''' DrawText format flags are combined with Or; DT_LEFT is zero, so left alignment just means
    ''' neither centre nor right is set.
    ''' </summary>
    Private Const DT_CALCRECT As Integer = &H400
    Private Const DT_WORDBREAK As Integer = &H10
    Private Const DT_NOCLIP As Integer = &H100

    Private Const DT_CENTER As Integer = &H1
    Private Const DT_RIGHT As Integer = &H2
    Private Const DT_LEFT As Integer = &H0

    Private Const LF_FACESIZE As Byte = 32
    Private Const LF_FULLFACESIZE As Byte = 64
    Private Declare Function SetTextAlign Lib "gdi32" (ByVal hdc As IntPtr, ByVal wFlags As Integer) As Integer
    Private Declare Function SetTextColor Lib "gdi32" _
      (ByVal hdc As IntPtr, _
      ByVal crColor As Integer) As Integer
    Private Declare Function SetBkColor Lib "gdi32" _
      (ByVal hDC As IntPtr, _
      ByVal crColor As Integer) As Integer
    Private Declare Function SetBkMode Lib "gdi32" _
     (ByVal hDC As IntPtr, _
     ByVal nBkMode As Integer) As Integer
    ''' <summary>
    ''' The ANSI entry point takes the family's logfont by reference; its Integer handle is passed
    ''' to SelectObject and DeleteObject as declared below.
    ''' </summary>
    Private Declare Function CreateFontIndirect Lib "gdi32" Alias "CreateFontIndirectA" _
    (ByRef pLogfont As ENUMLOGFONT) As Integer
    Private Declare Function GetClientRect Lib "user32" (ByVal hWnd As IntPtr, ByVal lpRect As RECT) As Integer
    ' handle to window 
    ' window dimensions 
    Private Declare Function SelectObject Lib "gdi32" (ByVal hdc As IntPtr, ByVal hObject As Integer) As Integer
    Private Declare Function DeleteObject Lib "gdi32" (ByVal hObject As Integer) As Integer
    Private Declare Unicode Function TextOut Lib "gdi32" Alias "TextOutW" (ByVal hdc As IntPtr, ByVal x As Integer, ByVal y As Integer, ByVal lpString As String, ByVal nCount As Integer) As Integer
    Private Declare Function GetMapMode Lib "gdi32" (ByVal hdc As IntPtr) As Integer
    Private Declare Function GetWindowDC Lib "user32" (ByVal hWnd As IntPtr) As System.IntPtr
    'device context for window 
    Private Declare Function ExtTextOut Lib "gdi32" Alias "ExtTextOutW" (ByVal hdc As IntPtr, _
                ByVal x As Integer, ByVal y As Integer, _
                ByVal wOptions As Integer, _
                ByRef lpRect As RECT, _
                ByVal lpString As String, _
                ByVal nCount As Integer, _
                ByRef lpDx As Integer) As Integer
    ' Draws text using the specified Windows GDI font
    Private Declare Unicode Function DrawText Lib "user32" Alias "DrawTextW" _
        (ByVal hdc As IntPtr, _
         ByVal lpString As String, _
         ByVal nCount As Integer, _
         ByRef rc As RECT, _
         ByVal uFormat As Integer) As Integer
    ' handle to DC
    ' text to draw
    ' length of text
    '         
    '       To change the background color using SetBkColor, you must specify 
    '       the DT_EXTERNALLEADING format flag. For an example, see Using Fonts. 

    Private Const ETO_GRAYED As Integer = &H1

    Private Const ETO_OPAQUE As Integer = &H2

    Private Const ETO_CLIPPED As Integer = &H4
    ''' <summary>
    ''' Passed to SetBkMode: 1 is GDI's transparent background mode and 2 its opaque mode.
    ''' </summary>
    Public Const TEXT_TRANSPARENT As Integer = 1

    Public Const TEXT_OPAQUE As Integer = 2

    Private Const TA_BASELINE As Integer = 24
    Private Const TA_TOP As Integer = 0
    Private Const TA_CENTER As Integer = 6
    Private Const TA_LEFT As Integer = 0
    Private Const TA_RIGHT As Integer = 2
    Private Const TA_BOTTOM As Integer = 8
#End Region

#Region "Events"
    ''' <summary>
    ''' Raised with the full font name each time a catalog method starts handling a font, including
    ''' a font that then moves to the next page.
    ''' </summary>
    Public Event CurrentFontChange(ByVal pFontName As String)
#End Region

End Class

End Namespace
