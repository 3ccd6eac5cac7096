' Loads a page layout from an XML file into keyed element, font and catalog-element collections,
' then draws it on a GDI+ Graphics. It can draw a single-font sample sheet (RenderPDL), a page
' with a fixed number of font slots (RenderFixedCatalogElements), or a grid of catalog sections
' that flows one section per font (the two RenderCatalogElements methods). ReadXML resolves many
' text macros while loading from PageOptions and the current oFontFamily, so both must be set
' before it runs. Each render method first stores the device DPI and printer hard margins in
' shared fields, and DrawTextOnControl reads those later when it maps layout coordinates to device
' pixels for GDI text. The catalog renderers return their position in the font list through a
' ByRef index, so the caller can continue on the next page.
Option Explicit On
Imports System.Drawing.Printing

Namespace WelteRia

    ''' <summary>
    ''' Holds one parsed page description and the state used to render it for the current font.
    ''' Dispose releases the font elements in FontCollection.
    ''' </summary>
    Public Class cSampleSheetPDL
        Implements IDisposable

        Private _Name As String
        ''' <summary>
        ''' Set from the pdl PageType attribute. RenderElement checks it only to decide whether
        ''' sample-sheet relative placement applies. Catalog macro expansion reads
        ''' PageOptions.PrintedOutputType instead.
        ''' </summary>
        Private _PrintedOutputType As PrintedOutputType
        Private _PageType As String
        ''' <summary>
        ''' Stays Nothing until ReadXML meets a catalogsection element. Both catalog renderers read
        ''' its columns, rows, start point and size without a check, so a catalog layout needs that
        ''' element.
        ''' </summary>
        Private _CatalogSection As cCatalogSection
        Private _FileName As String

        ''' <summary>
        ''' Sample-sheet elements keyed by their Key attribute. RenderElement resolves RelativeToKey
        ''' through this collection. Collection.Add throws on a repeated key, so keys in a file must
        ''' be distinct.
        ''' </summary>
        Private _Elements As Collection 'As cSampleSheetElement
        Private _ElementBackup As Collection 'As cSampleSheetElement
        ''' <summary>
        ''' Font entries keyed by their Key attribute. Text, text-block and keyboard elements fetch
        ''' theirs by FontKey, and indexing a Collection with a key it lacks throws instead of
        ''' returning Nothing.
        ''' </summary>
        Private _Fonts As Collection   ' As cSampleSheetFontElement
        ''' <summary>
        ''' Per-font template elements that the catalog renderers reposition for every section.
        ''' ReadXML recreates _Elements and _Fonts but not this collection; it is created only in
        ''' New.
        ''' </summary>
        Private _CatalogElements As Collection ' As cSampleSheetElement

        ''' <summary>
        ''' The font currently being rendered. The catalog renderers overwrite it once per font.
        ''' FontInformationString, macro expansion and the FontSample font lookups all read it.
        ''' </summary>
        Private _oFontFamily As cFontFamily
        ''' <summary>
        ''' Must be assigned before ReadXML or any render call. Both read it without a null check,
        ''' for sizes, sample texts, print flags and the info font name.
        ''' </summary>
        Private _PageOptions As cPageOptions
        Private _CurrentPage As Integer
        ''' <summary>
        ''' Margins in hundredths of an inch. ReadXML writes into this object, and each side
        ''' defaults to 100 (one inch) when a margins element leaves that attribute out.
        ''' DrawTextOnControl and keyboards add the left and top values.
        ''' </summary>
        Private _Margins As New Printing.Margins
        ''' <summary>
        ''' Only the Simplified value changes behavior: RenderElement then raises the stored y1 and
        ''' y2 of baseline-aligned relative elements by the font ascent.
        ''' </summary>
        Private _CatalogRenderEngine As eCatalogRenderEngine = eCatalogRenderEngine.Standard
        ''' <summary>
        ''' Number of font slots on a fixed-catalog page. ReadXML reads it only for FixedCatalog,
        ''' with 0 as the default, and a value of 0 leaves every slot without a font.
        ''' </summary>
        Private _FontsPerPage As Integer
        'Screen resolution and hardmargins
        Private _nDpiX As Integer = 0
        ''' <summary>
        ''' The DPI fields start at 0 and are overwritten by whichever render method ran last.
        ''' DrawTextOnControl multiplies by them, so before any render call its font height and
        ''' rectangle would all come out as 0.
        ''' </summary>
        Private _nDpiY As Integer = 0
        ''' <summary>
        ''' Printer hard margins from the global printer settings, in hundredths of an inch.
        ''' DrawTextOnControl subtracts them from the device rectangle after adding the sheet
        ''' margins.
        ''' </summary>
        Private _nHMx As Integer = 0
        Private _nHMy As Integer = 0
        Private _HostForm As frmPrint


        ' Gdi32 DrawText flags
        Private Const DT_CALCRECT = &H400
        Private Const DT_WORDBREAK = &H10
        Private Const DT_NOCLIP = &H100

        ''' <summary>
        ''' DrawText alignment bits. DrawTextOnControl picks one of these from the element's Align
        ''' value and adds DT_WORDBREAK, so GDI-drawn text wraps inside its rectangle.
        ''' </summary>
        Private Const DT_CENTER = &H1
        Private Const DT_RIGHT = &H2
        Private Const DT_LEFT = &H0

        ' Size of a device name string
        Private Const LF_FACESIZE As Byte = 32
        Private Const LF_FULLFACESIZE As Byte = 64

        ' GDI text format alignment constants
        Private Const TA_BASELINE As Integer = 24
        Private Const TA_TOP As Integer = 0
        Private Const TA_CENTER As Integer = 6
        Private Const TA_LEFT As Integer = 0
        Private Const TA_RIGHT As Integer = 2
        Private Const TA_BOTTOM As Integer = 8

        ' GDI window text drawing color constants
        Public Const TEXT_TRANSPARENT As Integer = 1
        ''' <summary>
        ''' TEXT_TRANSPARENT is the value passed to SetBkMode so GDI text does not paint a
        ''' background box over lines and rectangles drawn before it.
        ''' </summary>
        Public Const TEXT_OPAQUE As Integer = 2

        ' GDI text drawing options
        Private Const ETO_GRAYED As Integer = &H1
        Private Const ETO_OPAQUE As Integer = &H2
        Private Const ETO_CLIPPED As Integer = &H4

        Private Declare Function SetTextAlign Lib "gdi32" (ByVal hdc As IntPtr, ByVal wFlags As Integer) As Integer
        Private Declare Function SetTextColor Lib "gdi32" (ByVal hdc As IntPtr, ByVal crColor As Integer) As Integer
        Private Declare Function SetBkColor Lib "gdi32" (ByVal hDC As IntPtr, ByVal crColor As Integer) As Integer
        Private Declare Function SetBkMode Lib "gdi32" (ByVal hDC As IntPtr, ByVal nBkMode As Integer) As Integer
        ''' <summary>
        ''' Returns a GDI font handle built from the ENUMLOGFONT. The caller owns that handle and
        ''' must deselect it and pass it to DeleteObject, which DrawTextOnControl does once drawing
        ''' is done.
        ''' </summary>
        Private Declare Function CreateFontIndirect Lib "gdi32" Alias "CreateFontIndirectA" (ByRef pLogfont As ENUMLOGFONT) As Integer
        Private Declare Function GetClientRect Lib "user32" (ByVal hWnd As IntPtr, ByVal lpRect As RECT) As Integer
        Private Declare Function SelectObject Lib "gdi32" (ByVal hdc As IntPtr, ByVal hObject As Integer) As Integer
        Private Declare Function DeleteObject Lib "gdi32" (ByVal hObject As Integer) As Integer
        Private Declare Unicode Function TextOut Lib "gdi32" Alias "TextOutW" (ByVal hdc As IntPtr, ByVal x As Integer, ByVal y As Integer, ByVal lpString As String, ByVal nCount As Integer) As Integer
        Private Declare Function GetMapMode Lib "gdi32" (ByVal hdc As IntPtr) As Integer
        Private Declare Function GetWindowDC Lib "user32" (ByVal hWnd As IntPtr) As IntPtr
        Private Declare Function ExtTextOut Lib "gdi32" Alias "ExtTextOutW" (ByVal hdc As IntPtr, ByVal x As Integer, ByVal y As Integer, ByVal wOptions As Integer, ByRef lpRect As RECT, ByVal lpString As String, ByVal nCount As Integer, ByRef lpDx As Integer) As Integer
        ''' <summary>
        ''' Unicode entry point, so sample text in any script reaches the selected font as UTF-16
        ''' without an ANSI code-page conversion.
        ''' </summary>
        Private Declare Unicode Function DrawText Lib "user32" Alias "DrawTextW" (ByVal hdc As IntPtr, ByVal lpString As String, ByVal nCount As Integer, ByRef rc As RECT, ByVal uFormat As Integer) As Integer

        ''' <summary>
        ''' Raised by both catalog renderers once per font with its full name, before the font is
        ''' known to fit on the page. A listener may therefore see a name that goes onto the next
        ''' page.
        ''' </summary>
        Public Event CurrentFontChange As CurrentFontChangeEventHandler
        Public Delegate Sub CurrentFontChangeEventHandler(ByVal pFontName As String)

        ''' <summary>
        ''' Starts with empty element, font and catalog-element collections and no catalog section.
        ''' PageOptions, oFontFamily and FileName still have to be set before ReadXML.
        ''' </summary>
        Public Sub New()
            _Elements = New Collection
            _Fonts = New Collection
            _CatalogElements = New Collection
            _CatalogSection = Nothing
        End Sub

        ''' <summary>
        ''' Asks each element in _Elements (not the catalog elements) to keep a copy of its text.
        ''' RenderFixedCatalogElements calls this before writing one font's values over the macros,
        ''' and RestoreElementText brings the macro templates back afterwards so the next page can
        ''' expand them again.
        ''' </summary>
        Public Sub SaveElementText() ' As cSampleSheetElement
            Dim lElement As cSampleSheetElement
            For Each lElement In _Elements
                lElement.BackupText()
            Next

        End Sub

        ''' <summary>
        ''' Puts back the text saved by SaveElementText for every element in _Elements. Calling it
        ''' without a prior save depends on cSampleSheetElement's own behavior.
        ''' </summary>
        Public Sub RestoreElementText() ' As cSampleSheetElement
            Dim lElement As cSampleSheetElement
            For Each lElement In _Elements
                lElement.RestoreText()
            Next

        End Sub

        ''' <summary>
        ''' Read by RenderElement during baseline alignment. ReadXML sets it from the RenderEngine
        ''' attribute only for the two catalog page types.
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

        ''' <summary>
        ''' The object is shared by reference. Replacing it changes the margins that
        ''' DrawTextOnControl and cPrintKeyboard receive, and ReadXML writes into whichever object
        ''' is held at the time it runs.
        ''' </summary>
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

        Public Property PrintedOutputType() As PrintedOutputType
            Get
                Return _PrintedOutputType
            End Get
            Set(ByVal Value As PrintedOutputType)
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
        ''' Returns the live collection, so changes made by a caller are visible to rendering, and
        ''' RenderElement's relative lookups read from it.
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
        ''' Read-only; only ReadXML assigns it, from the catalogsection element.
        ''' </summary>
        Public ReadOnly Property CatalogSection() As cCatalogSection
            Get
                Return _CatalogSection
            End Get

        End Property
        ''' <summary>
        ''' Current font for rendering and macro expansion. RenderFixedCatalogElements and both
        ''' catalog renderers set it for each font they lay out.
        ''' </summary>
        Public Property oFontFamily() As cFontFamily
            Get
                Return _oFontFamily
            End Get
            Set(ByVal value As cFontFamily)
                _oFontFamily = value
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
        ''' Joins the enabled font details in a fixed order: full name, type label, file name or
        ''' path, then file size. Each part is followed by three spaces and the result is trimmed. A
        ''' TrueType font named Sample with the name and type options on gives "Sample   TrueType".
        ''' If the type matches none of the four labels while the type option is on, only the three
        ''' spaces are added.
        ''' </summary>
        Public ReadOnly Property FontInformationString As String
            Get
                Dim lString As String = ""
                Dim lType As FontType
                ' The name needs both PrintFontName and IncludeFontNameInInfoString. VB And
                ' evaluates both sides, so _PageOptions is read for both flags each time.
                If _PageOptions.PrintFontName And _PageOptions.IncludeFontNameInInfoString Then
                    lString = lString & _oFontFamily.sFullName & "   "
                End If
                If _PageOptions.PrintFontType Then
                    lType = _oFontFamily.nFontType
                    If lType = FontType.Type1 Then
                        lString = lString & "Adobe Type 1"
                    ElseIf lType = FontType.TrueType Then
                        lString = lString & "TrueType"
                    ElseIf lType = FontType.OpenType Then
                        lString = lString & "OpenType"
                    ElseIf lType = FontType.PrinterDevice Then
                        lString = lString & "Printer font"
                    End If
                    lString = lString & "   "
                End If
                If _PageOptions.PrintFileName Then
                    ' PrintFullPath chooses between the whole stored path and the file name alone,
                    ' which is taken with Path.GetFileName.
                    If _PageOptions.PrintFullPath Then
                        lString = lString & _oFontFamily.sFontFile & "   "
                    Else
                        lString = lString & System.IO.Path.GetFileName(_oFontFamily.sFontFile) & "   "
                    End If
                End If
                If _PageOptions.PrintFileSize Then
                    ' The size comes last and gets no trailing spaces. FileSizeString formats it.
                    lString = lString & FileSizeString(_oFontFamily.lFontFileSize)
                End If
                Return lString.Trim
            End Get
        End Property

        Function BuildFontInformationStringFromMacro(ByVal pMacro As String) As String
            Dim lString As String = pMacro
            Dim lType As FontType
            If pMacro.IndexOf("@fontname") > -1 Then
                ' As in FontInformationString, the name needs both option flags; with either one
                ' off the token is removed.
                If _PageOptions.PrintFontName And _PageOptions.IncludeFontNameInInfoString Then
                    lString = lString.Replace("@fontname", _oFontFamily.sFullName)
                Else
                    lString = lString.Replace("@fontname", "")
                End If
            End If
            If pMacro.IndexOf("@fonttype") > -1 Then
                If _PageOptions.PrintFontType Then
                    lType = _oFontFamily.nFontType
                    If lType = FontType.Type1 Then
                        lString = lString.Replace("@fonttype", "Adobe Type 1")
                    ElseIf lType = FontType.TrueType Then
                        lString = lString.Replace("@fonttype", "TrueType")
                    ElseIf lType = FontType.OpenType Then
                        lString = lString.Replace("@fonttype", "OpenType")
                    ElseIf lType = FontType.PrinterDevice Then
                        lString = lString.Replace("@fonttype", "Printer font")
                    End If
                Else
                    lString = lString.Replace("@fonttype", "")
                End If
            End If
            If pMacro.IndexOf("@filepath") > -1 Then
                If _PageOptions.PrintFileName Then
                    ' PrintFullPath picks the stored path or just the file name for @filepath.
                    If _PageOptions.PrintFullPath Then
                        lString = lString.Replace("@filepath", _oFontFamily.sFontFile)
                    Else
                        lString = lString.Replace("@filepath", System.IO.Path.GetFileName(_oFontFamily.sFontFile))
                    End If
                Else
                    lString = lString.Replace("@filepath", "")
                End If
            End If

            If pMacro.IndexOf("@filesize") > -1 Then
                If _PageOptions.PrintFileSize Then
                    lString = lString.Replace("@filesize", FileSizeString(_oFontFamily.lFontFileSize))
                Else
                    lString = lString.Replace("@filesize", "")
                End If
            End If
            Return lString.Trim

        End Function

        ''' <summary>
        ''' Draws one element onto g according to its type. Text and text blocks choose a font,
        ''' adjust the layout box for vertical alignment, expand macros and draw through GDI+
        ''' DrawString or DrawTextOnControl. Lines and rectangles use the element's pen, and
        ''' keyboards are handed to cPrintKeyboard. The element is passed ByRef and its coordinates
        ''' can be rewritten here (relative placement, baseline sizing, Simplified shifts), which
        ''' elements drawn later read through their RelativeToKey.
        ''' </summary>
        Public Sub RenderElement(ByRef el As cSampleSheetElement, ByVal g As Drawing.Graphics)

            Dim bSuccess As Boolean = True
            Dim oFont As Drawing.Font

            Dim nLineMaxHeight As Integer
            Dim nLineMaxAscent As Integer
            Dim nLineMaxDescent As Integer
            Dim oFontStyle As FontStyle
            ' Both page offsets and both rectangle offsets stay 0 in this method, so stored
            ' coordinates are drawn as they are.
            Dim nPageOffsetX As Integer = 0
            Dim nPageOffsetY As Integer = 0
            Dim nRectOffsetX As Integer = 0
            Dim nRectOffsetY As Integer = 0

            Dim nAscent As Integer = 0
            Dim nDescent As Integer = 0
            Dim oTTInfo As cTrueTypeInfo = Nothing
            Dim bNewWin32Handler As Boolean = False
            Dim oTextFontFamily As cFontFamily = Nothing

            Dim oSolid As Drawing.SolidBrush
            Dim oElement As cSampleSheetElement = Nothing
            Dim oSF As Drawing.StringFormat 'for text elements
            Dim oRect As New Drawing.RectangleF
            Dim nText As Integer = 0

            ' A hidden element draws nothing, and its coordinates keep whatever values were last
            ' assigned.
            If Not el.Visible Then Exit Sub
            Dim lText As String = el.Text
            ' Font-metadata macros are replaced only when they form the entire text, ignoring
            ' case, and on every page type. "Version @fontversion" is not a whole-text match and
            ' is left unchanged here.
            If el.Type = cSampleSheetElement.EnumType.Text Or el.Type = cSampleSheetElement.EnumType.TextBlock Then
                Select Case lText.ToLower
                    Case "@fontversion"
                        lText = oFontFamily.oFontStringData.Version
                    Case "@fontvendor"
                        lText = oFontFamily.oFontStringData.Vendor
                    Case "@fontvendorurl"
                        lText = oFontFamily.oFontStringData.VendorURL
                    Case "@fontdesigner"
                        lText = oFontFamily.oFontStringData.Designer
                    Case "@fontdesignerurl"
                        lText = oFontFamily.oFontStringData.DesignerURL
                    Case "@fontdesc"
                        lText = oFontFamily.oFontStringData.Description
                    Case "@fontcopyright"
                        lText = oFontFamily.oFontStringData.Copyright
                    Case "@fonttrademark"
                        lText = oFontFamily.oFontStringData.Trademark
                    Case "@fontcopyrighttrademark"
                        lText = oFontFamily.oFontStringData.CopyrightandTrademark
                    Case "@fontlicense"
                        lText = oFontFamily.oFontStringData.LicenseText
                    Case "@embedding"
                        lText = oFontFamily.oFontStringData.Embedding
                End Select
            End If
            Select Case el.Type
                Case cSampleSheetElement.EnumType.Text, cSampleSheetElement.EnumType.TextBlock

                    ' A FontKey containing "FontSample" (case-sensitive) always draws in the
                    ' current family at the font entry's size. Any other key uses the font entry's
                    ' own prepared font, or the current family at the catalog size when the entry
                    ' has none.
                    If el.FontKey.IndexOf("FontSample") > -1 Then
                        Dim lSender As cSampleSheetFontElement = _Fonts(el.FontKey)
                        oFont = GetGdiPlusFont(_oFontFamily, lSender.FontSize)
                        bSuccess = Not (oFont Is Nothing)
                        ' When no GDI+ font could be built, a regular fallback font at the catalog
                        ' size is used and bSuccess stays False. The text is then drawn with a red
                        ' brush so the failure shows on the page.
                        If Not bSuccess Then
                            oFont = New Drawing.Font("Arial", PageOptions.CatalogFontSize, FontStyle.Regular, GraphicsUnit.Point)
                        End If
                        ' GDI drawing is chosen only when the font is not the info font and the
                        ' family has bDrawWin32 set. Text in the info font always goes through
                        ' DrawString.
                        If oFont.Name <> PageOptions.InfoFontName Then
                            bNewWin32Handler = oFontFamily.bDrawWin32
                        End If
                        If bNewWin32Handler Then
                            oTextFontFamily = _oFontFamily
                        End If
                    Else
                        Dim osender As cSampleSheetFontElement = _Fonts(el.FontKey)
                        If Not (osender.Font Is Nothing) Then
                            oFont = osender.Font
                        Else
                            oFont = GetGdiPlusFont(_oFontFamily, _PageOptions.CatalogFontSize)
                        End If
                        bSuccess = Not (oFont Is Nothing)
                        If Not bSuccess Then
                            oFont = New Drawing.Font("Arial", PageOptions.CatalogFontSize, FontStyle.Regular, GraphicsUnit.Point)
                        End If

                        If oFont.Name <> PageOptions.InfoFontName Then
                            ' For other keys, the Win32 decision and the family come from the font
                            ' entry's own family, not from the current one.
                            bNewWin32Handler = osender.oFontFamily.bDrawWin32
                        End If
                        If bNewWin32Handler Then
                            oTextFontFamily = osender.oFontFamily
                        End If
                    End If

                    ' The ascent and descent are measured on g. The baseline and center alignment
                    ' cases below move the box by these values.
                    nAscent = GetAscentHeight(oFont, g)
                    nDescent = GetDescentHeight(oFont, g)

                    ' On sample sheets a relative element is placed after its anchor in _Elements,
                    ' using the anchor's current coordinates. A positive OffSetX sets x1 to the
                    ' anchor's right edge plus the offset. A positive OffSetY sets the baseline
                    ' below the anchor's bottom, less this font's ascent: an anchor with y1 100,
                    ' Height 40, OffSetY 10 and ascent 17 gives y1 = 133. Zero or negative offsets
                    ' keep the stored value.
                    If Not IsNothing(el.RelativeToKey) And Me.PrintedOutputType = WelteRia.PrintedOutputType.SampleSheet Then
                        oElement = ElementCollection(el.RelativeToKey)
                        If el.OffSetX > 0 Then
                            el.x1 = oElement.x1 + oElement.Width + el.OffSetX
                        End If
                        If el.OffSetY > 0 Then
                            el.y1 = oElement.y1 + oElement.Height + el.OffSetY - nAscent
                        End If

                    End If
                    ' The layout box starts as the element's stored box. A Height of 0 is treated
                    ' by the alignment cases below as "size to the text".
                    oRect.X = el.x1
                    oRect.Y = el.y1
                    oRect.Width = el.Width
                    oRect.Height = el.Height

                    'Handle vertical and horizontal alignment
                    oSF = New StringFormat

                    ' Align values other than left, right or center keep StringFormat's default
                    ' Near alignment.
                    Select Case el.Align.ToLower
                        Case "left"
                            oSF.Alignment = StringAlignment.Near
                        Case "right"
                            oSF.Alignment = StringAlignment.Far
                        Case "center"
                            oSF.Alignment = StringAlignment.Center
                    End Select
                    ' Text stays on one line. Text blocks wrap, and LineLimit lays out only whole
                    ' lines that fit the box.
                    Select Case el.Type
                        Case cSampleSheetElement.EnumType.Text
                            oSF.FormatFlags = StringFormatFlags.NoWrap
                        Case cSampleSheetElement.EnumType.TextBlock
                            oSF.FormatFlags = StringFormatFlags.LineLimit
                    End Select

                    ' For baseline alignment y1 is the baseline, so the box is raised by the
                    ' ascent. With no height, the text is measured: y1 200 and ascent 17 give box
                    ' Y 183 and a height limit of 1000 - 183 = 817, and el.y2 becomes y1 plus the
                    ' measured height. A box that already has a height only gains the descent.
                    Select Case el.Valign.ToLower
                        Case "baseline"
                            If oRect.Height = 0 Then
                                nText = oRect.Y
                                oRect.Y -= nAscent
                                oRect.Height = g.MeasureString(lText, oFont, New Drawing.SizeF(oRect.Width, 1000 - oRect.Top), New StringFormat(oSF.FormatFlags)).Height
                                el.y2 = el.y1 + oRect.Height
                            Else
                                oRect.Y -= nAscent
                                oRect.Height = oRect.Height + nDescent
                            End If
                            ' With the Simplified engine, a relative element also has its stored
                            ' y1 and y2 raised by the ascent. Elements anchored to it then see the
                            ' top of its text rather than its baseline.
                            If (CalalogRenderEngine = eCatalogRenderEngine.Simplified) And Not IsNothing(el.RelativeToKey) Then
                                el.y1 -= nAscent
                                el.y2 -= nAscent
                            End If
                        ' Center alignment raises the box by half the ascent, without rounding.
                        ' With no height it sizes the box to ascent plus descent: ascent 17 and
                        ' descent 4 give Y - 8.5 and a height of 21.
                        Case "center"
                            If oRect.Height = 0 Then
                                nText = oRect.Y
                                oRect.Y -= nAscent / 2
                                oRect.Height = nAscent + nDescent
                            Else
                                oRect.Y -= nAscent / 2
                                oRect.Height = oRect.Height + nDescent
                            End If
                        ' Any other Valign, including ReadXML's default "top", uses the box as
                        ' stored.
                        Case Else

                    End Select
                    oRect.X += nRectOffsetX
                    oRect.Y += nRectOffsetY

                    oSolid = New Drawing.SolidBrush(el.PenColor)
                    ' The requested font failed, so the fallback text is drawn in red instead of
                    ' the element's pen color.
                    If Not bSuccess Then
                        oSolid.Dispose()
                        oSolid = New Drawing.SolidBrush(Color.Red)
                    End If

                    ' Page macros are resolved only when PageOptions says Catalog. @pagenumber
                    ' becomes the page number, or empty text when page numbers are off. Whole-text
                    ' @fontinformation, @fontname and @fontpath take the current font's values.
                    ' Any other text that contains "@" goes through
                    ' BuildFontInformationStringFromMacro.
                    If _PageOptions.PrintedOutputType = PrintedOutputType.Catalog Then
                        Select Case lText.ToLower
                            Case "@pagenumber"
                                If _PageOptions.PrintPageNumber Then
                                    ' The page number is implicitly converted to its decimal
                                    ' string, so page 3 prints "3".
                                    lText = _CurrentPage
                                Else
                                    lText = ""
                                End If
                            Case "@fontinformation"
                                lText = Me.FontInformationString

                            Case "@fontname"
                                lText = _oFontFamily.sFullName
                            Case "@fontpath"
                                lText = _oFontFamily.sFontFile
                            Case Else
                                If lText.IndexOf("@") > -1 Then
                                    lText = BuildFontInformationStringFromMacro(lText)
                                End If

                        End Select
                    End If

                    ' Any exception while drawing is caught and ignored, so one element cannot
                    ' stop the rest of the page; the bounds drawing and disposal below still run.
                    Try
                        If bNewWin32Handler Then
                            ' SizeInPoints goes into an Integer parameter, so 10.5 pt becomes 10
                            ' and 11.5 pt becomes 12 (VB rounds halves to even) before
                            ' DrawTextOnControl scales it. The RectangleF is rounded to whole
                            ' units.
                            DrawTextOnControl(lText, oTextFontFamily, oFont.SizeInPoints, g, Rectangle.Round(oRect), el)


                        Else
                            g.DrawString(lText, oFont, oSolid, oRect, oSF)

                        End If
                    Catch ex As System.Exception
                    End Try
                    ' Layout debugging: a red line from x1 to x2 along y1 (the baseline for
                    ' baseline text), and below, a green outline of the adjusted layout box.
                    If _PageOptions.DrawTextBounds Then
                        Using oBoundsPen As New Pen(Color.Red, 1)
                            g.DrawLine(oBoundsPen, el.x1 + nPageOffsetX, el.y1 + nPageOffsetY, el.x2 + nPageOffsetX, el.y1 + nPageOffsetY)
                        End Using
                    End If
                    If _PageOptions.DrawTextBounds Then
                        Using oBoundsPen As New Pen(Color.Green)
                            g.DrawRectangle(oBoundsPen, New Rectangle(oRect.X, oRect.Y, oRect.Width, oRect.Height))
                        End Using
                    End If
                    oSolid.Dispose()
                    oSF.Dispose()
                    ' A FontSample font was created by this call for this element and is released
                    ' here. For other keys the font may be the font entry's own, which must stay
                    ' alive for later pages.
                    If el.FontKey.IndexOf("FontSample") > -1 Then
                        oFont.Dispose()
                    End If

                ' Lines run from (x1, y1) to (x2, y2) with the element's pen color and width.
                Case cSampleSheetElement.EnumType.Line
                    Dim oLinePen As New Pen(el.PenColor, el.PenWidth)
                    g.DrawLine(oLinePen, el.x1 + nPageOffsetX, el.y1 + nPageOffsetY, el.x2 + nPageOffsetX, el.y2 + nPageOffsetY)
                    oLinePen.Dispose()

                Case cSampleSheetElement.EnumType.Rect
                    Dim oRectPen As New Pen(el.PenColor, el.PenWidth)
                    ' For rectangles, x2 and y2 are passed as the width and height, not as the far
                    ' corner. The catalog renderers rely on this when they store a rectangle's
                    ' original size in them.
                    Dim lRect As New Rectangle(el.x1 + nPageOffsetX, el.y1 + nPageOffsetY, el.x2, el.y2)
                    If Not IsNothing(el.FillColor) Then
                        Dim oFill As New Drawing.SolidBrush(el.FillColor)
                        g.FillRectangle(oFill, lRect)
                        oFill.Dispose()
                    End If
                    g.DrawRectangle(oRectPen, lRect)
                    oRectPen.Dispose()

                ' The keyboard uses the font entry's font when there is one, otherwise the current
                ' family at the catalog size. A family is passed for Win32 drawing only when that
                ' family's bDrawWin32 is set; otherwise Nothing is passed.
                Case cSampleSheetElement.EnumType.Keyboard

                    Dim lSender As cSampleSheetFontElement = _Fonts(el.FontKey)
                    If Not IsNothing(lSender.Font) Then
                        oFont = lSender.Font
                        If lSender.oFontFamily.bDrawWin32 Then
                            oTextFontFamily = lSender.oFontFamily
                        Else
                            oTextFontFamily = Nothing
                        End If
                    Else
                        oFont = GetGdiPlusFont(_oFontFamily, _PageOptions.CatalogFontSize)
                        If _oFontFamily.bDrawWin32 Then
                            oTextFontFamily = _oFontFamily
                        Else
                            oTextFontFamily = Nothing
                        End If
                    End If
                    bSuccess = Not (oFont Is Nothing)
                    If Not bSuccess Then
                        oFont = New Drawing.Font("Arial", PageOptions.CatalogFontSize, FontStyle.Regular, GraphicsUnit.Point)
                    End If

                    Dim lPen As New Pen(el.PenColor, el.PenWidth)
                    ' As with rectangles, x2 and y2 are used as the keyboard box's width and
                    ' height.
                    Dim lRect As New Rectangle(el.x1 + nPageOffsetX, el.y1 + nPageOffsetY, CInt(el.x2), CInt(el.y2))
                    With New cPrintKeyboard(lRect, cPrintKeyboard.ColorScheme.BlackWhite, el.UpperCase)
                        .pFontPrototype = oFont
                        .pFontFamily = oTextFontFamily
                        ' Key labels are requested when the current family uses the symbol
                        ' character set. The sheet's left and top margins are handed to
                        ' cPrintKeyboard as well.
                        .pPrintKeyLabel = _oFontFamily.nCharacterSet = CharacterSet.SYMBOL_CHARSET
                        .pMarginLeft = _Margins.Left
                        .pMarginTop = _Margins.Top
                        .DrawKeyboard(g)
                    End With
            End Select
        End Sub


        ''' <summary>
        ''' Draws text with GDI instead of GDI+. It borrows pG's HDC, builds a GDI font from the
        ''' family's ENUMLOGFONT with a height scaled from pSize, and maps pRect from hundredths of
        ''' an inch to device pixels. It then adds the sheet margins, subtracts the hard margins and
        ''' calls DrawText with word wrapping. Afterwards the old font is reselected, the new one
        ''' deleted and the HDC released. No GDI+ call may be made on pG between GetHdc and
        ''' ReleaseHdc.
        ''' </summary>
        Private Sub DrawTextOnControl(ByVal pTextToDraw As String, ByVal pFontFamily As cFontFamily, ByVal pSize As Integer, ByVal pG As Drawing.Graphics, ByVal pRect As Rectangle, ByVal pSheetElement As cSampleSheetElement)
            Dim pDC As IntPtr 'Handle to a device context
            Dim pFont As Integer 'Handle to the GDI+ custom font object
            Dim pFontPrevious As Integer
            Dim pLen As Integer
            Dim oRect As New RECT
            Dim pEnumFont As ENUMLOGFONT
            Dim pRetVal As Integer
            Dim pFormat As Integer

            Dim pTextData As String


            pTextData = pTextToDraw

            'Get the device context to draw on
            pDC = pG.GetHdc

            pEnumFont = pFontFamily.tENUMLOGFONT

            ' A positive lfHeight asks GDI for that cell height in device units, computed as
            ' points times DPI over 72: 12 pt at 600 dpi gives 100. An lfWidth of 0 lets GDI pick
            ' the width that keeps the face's proportions.
            pEnumFont.elfLogFont.lfHeight = pSize * _nDpiY / 72
            pEnumFont.elfLogFont.lfWidth = 0


            'If these fonts are used... substitute Marlett linecharset
            If pEnumFont.elfFullName = "Witched" And pEnumFont.elfLogFont.lfCharSet = CharacterSet.SYMBOL_CHARSET Then
                pEnumFont.elfLogFont.lfCharSet = 1
            End If

            ' An Align value outside left, center and right leaves pFormat at 0, which means
            ' top-left placement without DT_WORDBREAK, so that text does not wrap.
            Select Case pSheetElement.Align.ToLower
                Case "left"
                    pFormat = DT_LEFT + DT_WORDBREAK
                Case "center"
                    pFormat = DT_CENTER + DT_WORDBREAK
                Case "right"
                    pFormat = DT_RIGHT + DT_WORDBREAK
            End Select


            'Enable transparent text background
            pRetVal = SetBkMode(pDC, TEXT_TRANSPARENT)

            'Create the new font
            pFont = CreateFontIndirect(pEnumFont)

            'Assign the new font to the device context
            pFontPrevious = SelectObject(pDC, pFont)

            'Get length of string
            pLen = CInt(pTextToDraw.Length)

            ' pRect is treated as hundredths of an inch, the unit the margins also use.
            ' Multiplying by DPI and dividing by 100 gives device pixels, so at 600 dpi a left
            ' edge of 150 becomes 900.
            oRect.Left = pRect.Left * _nDpiX / 100
            oRect.Top = pRect.Top * _nDpiY / 100
            oRect.Right = pRect.Right * _nDpiX / 100
            oRect.Bottom = pRect.Bottom * _nDpiY / 100

            'Handle Margins
            oRect.Left += _nDpiX * _Margins.Left / 100
            ' The same margin is added to both edges, which moves the box without resizing it. A
            ' left margin of 100 at 600 dpi shifts every x by 600 pixels.
            oRect.Right += _nDpiX * _Margins.Left / 100
            oRect.Top += _nDpiY * _Margins.Top / 100
            oRect.Bottom += _nDpiY * _Margins.Top / 100

            'Handle hardmargins
            oRect.Left -= _nDpiX * _nHMx / 100
            ' The hard margins are subtracted in the same way: a HardMarginX of 25 at 600 dpi
            ' moves the box 150 pixels left.
            oRect.Right -= _nDpiX * _nHMx / 100
            oRect.Top -= _nDpiY * _nHMy / 100
            oRect.Bottom -= _nDpiY * _nHMy / 100

            'Handle CatalogSection.Align bug;
            '-sometimes width of element is zeroed during measuring of element aligned center and nothing gets printed
            If pSheetElement.Align.ToLower = "center" And oRect.Left = oRect.Right Then
                ' The collapsed box is widened by 4 inches (four times the DPI in pixels) on each
                ' side around the same point, so DT_CENTER centers the text on that point.
                oRect.Left -= _nDpiX * 4
                oRect.Right += _nDpiX * 4
            End If
            'Draw the text
            pRetVal = DrawText(pDC, pTextToDraw, pLen, oRect, pFormat)

            'Restore the previous font object to the device context
            pRetVal = SelectObject(pDC, pFontPrevious)

            'Delete the new font object to free up resources
            pRetVal = DeleteObject(pFont)
            pFont = 0

            'Release the device handle
            pG.ReleaseHdc(pDC)

        End Sub
        ''' <summary>
        ''' Renders a sample sheet. It first stores g's DPI and the printer's hard margins for
        ''' DrawTextOnControl, then draws every element of _Elements in collection order. Relative
        ''' elements therefore see anchors listed earlier in their updated positions.
        ''' </summary>
        Public Sub RenderPDL(ByVal g As Drawing.Graphics)
            _nDpiY = g.DpiY
            _nDpiX = g.DpiX
            _nHMx = modGlobals.oGlobal.PrinterSettings.DefaultPageSettings.HardMarginX
            _nHMy = modGlobals.oGlobal.PrinterSettings.DefaultPageSettings.HardMarginY

            Dim lEl As cSampleSheetElement
            For Each lEl In _Elements
                RenderElement(lEl, g)
            Next
        End Sub
        Public Sub RenderFixedCatalogElements(ByVal e As System.Drawing.Printing.PrintPageEventArgs, ByRef pFontsToPrint As cFontFamilyCollection, ByRef pStartIndex As Integer, ByRef pFontIndex As Integer)
            Dim g As Drawing.Graphics = e.Graphics
            Dim nIndex As Integer
            Dim oFontFamily As cFontFamily
            Dim oFontString As String
            Dim i As Integer

            Dim oElement As cSampleSheetElement
            Dim lValue As String
            lValue = ""
            _nDpiY = CInt(g.DpiY)
            _nDpiX = CInt(g.DpiX)
            _nHMx = modGlobals.oGlobal.PrinterSettings.DefaultPageSettings.HardMarginX
            _nHMy = modGlobals.oGlobal.PrinterSettings.DefaultPageSettings.HardMarginY
            'Save text values from elements containing macros as templates in Backup collection.
            'Backup is restored at the end of this procedure.
            SaveElementText()
            ' Each pass sets the current font, so FontInformationString and the replacements below
            ' describe this slot's font.
            For i = 0 To FontsPerPage - 1
                pFontIndex = pStartIndex + i
                ' Running out of fonts ends the slot loop early; i then names the first slot with
                ' no font, counting from 0.
                If pFontIndex > pFontsToPrint.Count - 1 Then
                    Exit For
                Else
                    oFontFamily = pFontsToPrint(pFontIndex)
                    Me.oFontFamily = oFontFamily
                    ' Font entries are matched by a FontName equal to "@fontname" plus the 1-based
                    ' slot, so "@fontname2" for i = 1. Each gets the family and a GDI+ font at its
                    ' own size, which RenderElement uses instead of the current family.
                    oFontString = "@fontname" & (i + 1)
                    nIndex = i + 1
                    Dim fe As cSampleSheetFontElement
                    For Each fe In FontCollection
                        If fe.FontName = oFontString Then
                            fe.Font = GetGdiPlusFont(oFontFamily, fe.FontSize)
                            fe.oFontFamily = oFontFamily
                        End If
                    Next fe
                    ' Only Text elements of this slot's group are expanded, not text blocks. A
                    ' whole-text @fontinformation (any case) becomes FontInformationString.
                    ' Otherwise the tokens are replaced case-sensitively: @fontname always, and
                    ' @fontpath, @filesize and @fonttype according to their options. Unlike
                    ' BuildFontInformationStringFromMacro, @fontpath always gives the full path.
                    For Each oElement In _Elements
                        If oElement.Type = cSampleSheetElement.EnumType.Text And oElement.ElementGroupID = i + 1 Then
                            If oElement.Text.ToLower = "@fontinformation" Then
                                oElement.Text = FontInformationString
                            Else
                                oElement.Text = oElement.Text.Replace("@fontname", _oFontFamily.sFullName)
                                If _PageOptions.PrintFileName Then
                                    oElement.Text = oElement.Text.Replace("@fontpath", _oFontFamily.sFontFile)
                                Else
                                    oElement.Text = oElement.Text.Replace("@fontpath", "")
                                End If
                                If _PageOptions.PrintFileSize Then
                                    oElement.Text = oElement.Text.Replace("@filesize", FileSizeString(_oFontFamily.lFontFileSize))
                                Else
                                    oElement.Text = oElement.Text.Replace("@filesize", "")
                                End If
                                If _PageOptions.PrintFontType Then
                                    Dim lType As FontType = _oFontFamily.nFontType
                                    If lType = FontType.Type1 Then
                                        oElement.Text = oElement.Text.Replace("@fonttype", "Adobe Type 1")
                                    ElseIf lType = FontType.TrueType Then
                                        oElement.Text = oElement.Text.Replace("@fonttype", "TrueType")
                                    ElseIf lType = FontType.OpenType Then
                                        oElement.Text = oElement.Text.Replace("@fonttype", "OpenType")
                                    ElseIf lType = FontType.PrinterDevice Then
                                        oElement.Text = oElement.Text.Replace("@fonttype", "Printer font")
                                    End If
                                Else
                                    oElement.Text = oElement.Text.Replace("@fonttype", "")
                                End If
                            End If
                        End If
                    Next

                End If

            Next
            Dim j As Integer
            ' After a full page i equals FontsPerPage and this loop does nothing. After an early
            ' exit it hides group IDs from the first empty slot up to FontsPerPage.
            ' RestoreElementText does not restore visibility, so those groups stay hidden
            ' afterwards.
            For j = i + 1 To FontsPerPage
                Dim oTempElement As cSampleSheetElement
                nIndex = j
                For Each oTempElement In _Elements
                    If oTempElement.ElementGroupID = nIndex Then
                        oTempElement.Visible = False
                    End If
                Next
            Next
            ' Elements with ElementGroupID -1 (ReadXML's default) belong to no slot and are drawn
            ' on every page.
            For Each oElement In _Elements
                RenderElement(oElement, g)
            Next
            ' With start 8 and 4 slots on a full page, pFontIndex leaves the loop as 11 and
            ' becomes 12, the next start. If only 2 fonts remain (count 10), the loop exits with
            ' 10, which becomes 11.
            pFontIndex += 1

            ' Must follow rendering: RenderElement reads the expanded text, and the restore puts
            ' back the macro templates for the next page.
            RestoreElementText()
        End Sub

        ''' <summary>
        ''' Lays out one catalog page, one section per font from pStartIndex, down and across the
        ''' page. Each font becomes current and may get a break heading. The section height is fixed
        ''' or summed from visible elements, and the section is placed in the grid. Every catalog
        ''' element is then positioned relative to the section or to another catalog element and
        ''' drawn. pFontIndex ends at the first font that did not fit, or at Count when all were
        ''' drawn.
        ''' </summary>
        Public Sub RenderCatalogElements(ByVal e As System.Drawing.Printing.PrintPageEventArgs, ByRef pFontsToPrint As cFontFamilyCollection, ByRef pStartIndex As Integer, ByRef pFontIndex As Integer)
            Dim g As Drawing.Graphics = e.Graphics
            Dim nBreaks As CatalogBreakType
            Dim nSectionHeight As Double
            Dim nSectionColumn As Integer
            Dim nColumnCount As Integer
            Dim nRowCount As Integer

            Dim nSectionColumnWidth As Double
            Dim nLineMaxHeight As Integer
            Dim nSectionX As Integer
            Dim nSectionY As Integer
            Dim nElementHeight As Integer
            Dim nFontSize As Integer
            Dim nInfoFontSize As Integer
            Dim sInfoFontName As String
            Dim oFontFamily As cFontFamily
            Dim oFontString As String
            Dim sFontName As String
            Dim oElement As cSampleSheetElement
            Dim bElementHeight As Boolean
            Dim oFont As Drawing.Font
            Dim oInfoFont As Drawing.Font
            Dim bSkipFont As Boolean
            Dim nCatalogFontSize As Integer
            Dim sFontFace As String

            Dim oFontElement As cSampleSheetFontElement = Nothing
            Dim nColumn As Integer
            Dim nRow As Integer
            Dim oSF As New Drawing.StringFormat
            Dim nBreakIndex As Integer
            Dim nTextHeight As Double
            Dim oControlRect As Rectangle
            Dim oPrintKeyboardRect As New Rectangle
            Dim nHeight As Integer
            Dim oFonts As String()
            Dim sFontDir As String
            Dim oBreakElement As cSampleSheetElement = Nothing
            Dim oTextBlockHeight As New Drawing.SizeF
            Dim sFontDirTemp As String = ""
            Dim sFontFaceTemp As String = ""
            Dim sFontLastPath As String = ""

            nCatalogFontSize = PageOptions.CatalogFontSize
            nSectionColumnWidth = 0
            nElementHeight = 0
            nInfoFontSize = PageOptions.CatalogInfoFontSize
            sInfoFontName = PageOptions.InfoFontName
            nSectionColumn = 0
            sFontName = ""
            nSectionHeight = 0
            nColumnCount = CInt(CatalogSection.ColumnCount)
            nRowCount = CInt(CatalogSection.RowCount)
            nColumn = 1
            nRow = 1
            sFontDir = ""
            sFontFace = ""
            sFontLastPath = ""
            _nDpiY = CInt(e.Graphics.DpiY)
            _nDpiX = CInt(e.Graphics.DpiX)
            _nHMx = modGlobals.oGlobal.PrinterSettings.DefaultPageSettings.HardMarginX
            _nHMy = modGlobals.oGlobal.PrinterSettings.DefaultPageSettings.HardMarginY
            ' Candidate names for the info font, the configured one first. modFonts.CreateFont
            ' receives them in this order.
            oFonts = New String() {sInfoFontName, "Verdana", "Tahoma", "Arial", "Microsoft Sans Serif"}
            oInfoFont = modFonts.CreateFont(oFonts, nInfoFontSize, FontStyle.Regular, GraphicsUnit.Point)
            nSectionY = CInt(CatalogSection.StartY)
            nSectionX = CInt(CatalogSection.StartX)
            'Resort to get break element and clear previous break elements.
            For Each oElement In CatalogElements
                ' The first catalog element whose text is exactly "@break" becomes the break
                ' heading. Under NoBreak every such element is hidden instead; otherwise the
                ' search stops at the first one.
                If oElement.Text = "@break" Then
                    If PageOptions.CatalogBreak = CatalogBreakType.NoBreak Then
                        oElement.Visible = False
                    Else
                        oBreakElement = oElement
                        Exit For

                    End If
                End If
            Next
            ' With a fixed row count, column 0 means "before the first column". The first
            ' placement then moves to column 1 without adding a section width.
            If nRowCount > 0 Then
                nColumn = 0

            End If
            ' Without a break element the mode is set to NoBreak in the shared PageOptions, so it
            ' also stays off for later calls.
            If oBreakElement Is Nothing Then
                PageOptions.CatalogBreak = CatalogBreakType.NoBreak
            End If
            nBreaks = PageOptions.CatalogBreak
            ' pFontIndex is both the loop variable and ByRef, so the caller sees where the loop
            ' stopped after Exit For or after the last font.
            For pFontIndex = pStartIndex To pFontsToPrint.Count - 1
                oFontFamily = pFontsToPrint(pFontIndex)
                Me.oFontFamily = oFontFamily


                sFontDir = System.IO.Path.GetDirectoryName(oFontFamily.sFontFile)
                sFontFace = oFontFamily.sFaceName
                RaiseEvent CurrentFontChange(oFontFamily.sFullName)
                Select Case nBreaks
                    Case CatalogBreakType.NoBreak
                    Case CatalogBreakType.BreakOnFontFile
                        ' Folder breaks compare the lowercased folder with the last one seen on
                        ' this page. A change shows the heading with the path in its original case
                        ' and moves the section down 10 units; a repeat hides the heading.
                        ' sFontLastPath starts empty on each call, so every page opens with a
                        ' heading.
                        If sFontLastPath <> sFontDir.ToLower Then
                            oBreakElement.Visible = True
                            oBreakElement.Text = sFontDir
                            sFontLastPath = sFontDir.ToLower
                            nSectionY += 10
                        Else
                            oBreakElement.Visible = False
                        End If

                    Case CatalogBreakType.BreakOnFontName
                        ' Face-name breaks work the same way, keyed on the face name instead of
                        ' the folder.
                        If sFontLastPath <> sFontFace.ToLower Then
                            oBreakElement.Visible = True
                            oBreakElement.Text = sFontFace
                            sFontLastPath = sFontFace.ToLower
                            nSectionY += 10
                        Else
                            oBreakElement.Visible = False
                        End If
                End Select

                nSectionColumnWidth = CatalogSection.Width
                ' Without a fixed height, the height is summed over visible elements with a
                ' positive OffSetY. Text adds its font size in hundredths of an inch plus the
                ' offset (12 pt with offset 5 adds 16.67 + 5), text blocks add their wrapped
                ' height, keyboards their measured height plus offset, and rectangles their
                ' Height. Lines, and elements with OffSetY of 0 or less, add nothing.
                If CatalogSection.Height = 0 Then
                    nSectionHeight = 0
                    For Each oElement In CatalogElements
                        If oElement.Visible And oElement.OffSetY > 0 Then
                            Select Case oElement.Type
                                Case cSampleSheetElement.EnumType.Text
                                    nSectionHeight += (CType(_Fonts(oElement.FontKey), cSampleSheetFontElement).FontSize / 72 * 100) + oElement.OffSetY
                                Case cSampleSheetElement.EnumType.TextBlock
                                    ' Text blocks are measured in the current family at their
                                    ' entry's size, wrapped to their width, with a height cap of
                                    ' 1000. The measuring font is disposed at once.
                                    oFont = GetGdiPlusFont(Me.oFontFamily, CType(_Fonts(oElement.FontKey), cSampleSheetFontElement).FontSize)
                                    oTextBlockHeight = g.MeasureString(oElement.Text, oFont, New Drawing.SizeF(oElement.Width, 1000), New StringFormat(StringFormatFlags.LineLimit))
                                    nTextHeight = oTextBlockHeight.Height
                                    nSectionHeight += nTextHeight
                                    oFont.Dispose()
                                    oFont = Nothing
                                Case cSampleSheetElement.EnumType.Keyboard
                                    ' The keyboard is only measured here. oControlRect is kept and
                                    ' reused below to place keyboards and the elements anchored to
                                    ' them. When CatalogSection.Height is fixed no measurement
                                    ' happens, so it keeps its previous value, which is empty for
                                    ' the first font.
                                    oPrintKeyboardRect = New Rectangle(CInt(oElement.x1), CInt(oElement.y1), CInt(oElement.x2), CInt(oElement.y2))
                                    With New cPrintKeyboard(oPrintKeyboardRect, cPrintKeyboard.ColorScheme.BlackWhite, oElement.UpperCase)
                                        oControlRect = .CalculateDimensions(g)
                                        nSectionHeight += oControlRect.Height + oElement.OffSetY
                                    End With
                                Case cSampleSheetElement.EnumType.Rect

                                    nSectionHeight += oElement.Height

                            End Select
                        End If
                    Next
                Else
                    nSectionHeight = CatalogSection.Height

                End If

                ' With no row count, sections stack down a column until the next one would pass
                ' the margin-bounds height, then start at the top of the next column. With StartY
                ' 50, height 200 and bounds 1000, sections sit at 50, 250, 450 and 650; the fifth
                ' needs 850 + 200 = 1050 and moves over. When the last column is full, this font
                ' is left for the next page.
                If nRowCount = 0 Then
                    If (nSectionY + nSectionHeight > e.MarginBounds.Height) Then
                        If (nColumn < nColumnCount) Then
                            nColumn += 1
                            nSectionX = CInt(nSectionX + CatalogSection.Width + CatalogSection.OffsetX)
                            nSectionY = CInt(CatalogSection.StartY)
                        Else
                            If Not IsNothing(oBreakElement) Then
                                ' The heading text goes back to the marker so the next call finds
                                ' it again.
                                oBreakElement.Text = "@break"
                            End If
                            Exit For

                        End If
                    End If
                Else
                    ' With a row count, fonts fill cells left to right. After the last column, the
                    ' row advances and y becomes StartY plus height times (row - 1): with StartY
                    ' 50, height 200 and 3 columns, the fourth font lands at StartX, y 250. Past
                    ' the last row the font waits for the next page. The 10-unit break shift is
                    ' overwritten here.
                    If nColumn < nColumnCount Then
                        nColumn += 1
                        nSectionX = nSectionX + IIf(nColumn > 1, CatalogSection.Width, 0) + IIf(nColumn > 1, CatalogSection.OffsetX, 0)
                        nSectionY = CInt(CatalogSection.StartY + nSectionHeight * (nRow - 1))
                    Else
                        nRow = nRow + 1
                        If nRow > nRowCount Then
                            Exit For
                        End If
                        nColumn = 1
                        nSectionX = CInt(CatalogSection.StartX)
                        nSectionY = CInt(CatalogSection.StartY + nSectionHeight * (nRow - 1))
                    End If
                End If
                If _PageOptions.DrawTextBounds Then
                    ' Layout debugging: the section box, widened by 5 units on each side.
                    g.DrawRectangle(New Pen(Color.DarkRed), New Rectangle(nSectionX - 5, nSectionY, CInt(nSectionColumnWidth + 10), CInt(nSectionHeight)))
                End If
                For Each oElement In CatalogElements
                    'Catalog Elements are relative to something.
                    Select Case oElement.Type
                        Case cSampleSheetElement.EnumType.Text, cSampleSheetElement.EnumType.TextBlock, cSampleSheetElement.EnumType.Keyboard
                            ' nElementHeight is the font size in hundredths of an inch for text,
                            ' text blocks and keyboards (CInt(12 / 72 * 100) = 17), or the
                            ' rectangle's Height. Lines keep the previous element's value.
                            oFontElement = _Fonts(oElement.FontKey)
                            nElementHeight = CInt((oFontElement.FontSize / 72 * 100))
                        Case cSampleSheetElement.EnumType.Rect
                            nElementHeight = oElement.Height
                    End Select

                    ' An element tied to the section starts at the section's left edge plus
                    ' OffSetX and ends at its right edge plus OffSetX. Both y1 and y2 sit one font
                    ' height plus OffSetY below the section top, which is where baseline text is
                    ' drawn.
                    If oElement.RelativeToKey = "CatalogSection" Then
                        'this relates element to the upper left corner of the catalog section
                        oElement.x1 = nSectionX + oElement.OffSetX
                        oElement.x2 = nSectionX + nSectionColumnWidth + oElement.OffSetX
                        oElement.y1 = nSectionY + nElementHeight + oElement.OffSetY
                        oElement.y2 = nSectionY + nElementHeight + oElement.OffSetY
                        RenderElement(oElement, g)
                    Else
                        ' The anchor is looked up in CatalogElements by key. Only anchors earlier
                        ' in the collection have already been placed for this section.
                        Dim oRelativeElement As cSampleSheetElement = CatalogElements.Item(oElement.RelativeToKey)
                        If oRelativeElement.Visible Then
                            Select Case oElement.Type
                                ' A positive OffSetX puts the keyboard one keyboard width plus the
                                ' offset to the right of the anchor's x1; otherwise it shares that
                                ' x1. Vertically it starts at the anchor's y1, plus OffSetY when
                                ' that is positive.
                                Case cSampleSheetElement.EnumType.Keyboard

                                    If oElement.OffSetX > 0 Then
                                        oElement.x1 = oRelativeElement.x1 + oControlRect.Width + oElement.OffSetX
                                        oElement.x2 = oRelativeElement.x1 + oControlRect.Width
                                    Else
                                        oElement.x1 = oRelativeElement.x1
                                        oElement.x2 = oRelativeElement.x1 + oControlRect.Width
                                    End If
                                    If oElement.OffSetY > 0 Then
                                        oElement.y1 = oRelativeElement.y1 + oElement.OffSetY
                                        oElement.y2 = oRelativeElement.y1 + oControlRect.Height
                                    Else
                                        oElement.y1 = oRelativeElement.y1
                                        oElement.y2 = oRelativeElement.y1 + oControlRect.Height

                                    End If

                                ' Rectangles follow the same pattern using their own Width, with
                                ' y2 set from OriginalHeight.
                                Case cSampleSheetElement.EnumType.Rect
                                    If oElement.OffSetX > 0 Then
                                        oElement.x1 = oRelativeElement.x1 + oElement.Width + oElement.OffSetX
                                        oElement.x2 = oRelativeElement.x1 + oElement.Width
                                    Else
                                        oElement.x1 = oRelativeElement.x1
                                        oElement.x2 = oRelativeElement.x1 + oElement.Width
                                    End If
                                    If oElement.OffSetY > 0 Then
                                        oElement.y1 = oRelativeElement.y1 + oElement.OffSetY
                                        oElement.y2 = oElement.y1 + oElement.OriginalHeight
                                    Else
                                        oElement.y1 = oRelativeElement.y1
                                        oElement.y2 = oRelativeElement.y1 + oElement.OriginalHeight
                                    End If

                                ' Lines use their original size both as the gap from the anchor
                                ' and as their length. With anchor x1 100, OriginalWidth 300 and
                                ' OffSetX 10, x1 is 410 and x2 is 710.
                                Case cSampleSheetElement.EnumType.Line
                                    oElement.x1 = oRelativeElement.x1 + oElement.OriginalWidth + oElement.OffSetX
                                    oElement.x2 = oElement.x1 + oElement.OriginalWidth
                                    oElement.y1 = oRelativeElement.y1 + oElement.OriginalHeight + oElement.OffSetY
                                    oElement.y2 = oElement.y1 + oElement.OriginalHeight

                                Case Else
                                    Select Case oRelativeElement.Type
                                        ' Below a keyboard, a positive OffSetY puts the text
                                        ' baseline at the anchor's y1 plus the keyboard height,
                                        ' one font height and the offset.
                                        Case cSampleSheetElement.EnumType.Keyboard
                                            If oElement.OffSetX > 0 Then
                                                oElement.x1 = oRelativeElement.x1 + oControlRect.Width + oElement.OffSetX
                                                oElement.x2 = oRelativeElement.x1 + oControlRect.Width
                                            Else
                                                oElement.x1 = oRelativeElement.x1
                                                oElement.x2 = oRelativeElement.x1 + oControlRect.Width
                                            End If
                                            If oElement.OffSetY > 0 Then
                                                oElement.y1 = oRelativeElement.y1 + oControlRect.Height + nElementHeight + oElement.OffSetY
                                                oElement.y2 = oRelativeElement.y1 + oControlRect.Height + nElementHeight + oElement.OffSetY
                                            Else
                                                oElement.y1 = oRelativeElement.y1
                                                oElement.y2 = oRelativeElement.y1 + oControlRect.Height
                                            End If
                                        ' After a text block, a positive OffSetY starts below the
                                        ' block's Height plus the offset, and y2 adds this
                                        ' element's OriginalHeight.
                                        Case cSampleSheetElement.EnumType.TextBlock
                                            If oElement.OffSetX > 0 Then
                                                oElement.x1 = oRelativeElement.x1 + oRelativeElement.Width + oElement.OffSetX
                                                oElement.x2 = oElement.x1 + oElement.OriginalWidth
                                            Else
                                                oElement.x1 = oRelativeElement.x1
                                                oElement.x2 = oRelativeElement.x1 + oElement.OriginalWidth
                                            End If
                                            If oElement.OffSetY > 0 Then
                                                oElement.y1 = oRelativeElement.y1 + oRelativeElement.Height + oElement.OffSetY
                                                oElement.y2 = oElement.y1 + oElement.OriginalHeight
                                            Else
                                                oElement.y1 = oRelativeElement.y1
                                                oElement.y2 = oRelativeElement.y1 + oRelativeElement.Height
                                            End If

                                        ' Otherwise x starts at the anchor's x1 plus OffSetX and
                                        ' runs to the section's right edge. A positive OffSetY
                                        ' puts the baseline one font height plus the offset under
                                        ' the anchor's y1: anchor y1 167, 10 pt text (14) and
                                        ' offset 5 give 186.
                                        Case Else
                                            oElement.x1 = oRelativeElement.x1 + oElement.OffSetX
                                            oElement.x2 = nSectionX + nSectionColumnWidth + oElement.OffSetX
                                            If oElement.OffSetY > 0 Then
                                                oElement.y1 = oRelativeElement.y1 + nElementHeight + oElement.OffSetY
                                                oElement.y2 = oRelativeElement.y1 + nElementHeight + oElement.OffSetY
                                            Else
                                                oElement.y1 = oRelativeElement.y1
                                                oElement.y2 = oRelativeElement.y2
                                            End If

                                    End Select
                            End Select
                        Else
                            ' With a hidden anchor, the element takes the anchor's box shifted by
                            ' its own offsets. If its font is larger than the anchor's, it is
                            ' reset to one font height plus OffSetY below the section top. Both
                            ' the anchor and the element are looked up in _Fonts here, so both
                            ' need a FontKey entry.
                            oElement.x1 = oRelativeElement.x1 + oElement.OffSetX
                            oElement.x2 = oRelativeElement.x2 + oElement.OffSetX
                            oElement.y1 = oRelativeElement.y1 + oElement.OffSetY
                            oElement.y2 = oRelativeElement.y2 + oElement.OffSetY

                            oFontElement = _Fonts(oRelativeElement.FontKey)

                            Dim nRelativeFontHeigth As Integer = CInt((oFontElement.FontSize / 72 * 100))
                            oFontElement = _Fonts(oElement.FontKey)
                            Dim nTempFontHeigth As Integer = CInt((oFontElement.FontSize / 72 * 100))
                            If nTempFontHeigth > nRelativeFontHeigth Then
                                oElement.y1 = nSectionY + nElementHeight + oElement.OffSetY
                                oElement.y2 = nSectionY + nElementHeight + oElement.OffSetY
                            End If
                        End If
                        RenderElement(oElement, g)
                    End If
                Next
                ' The next section starts right below this one; in row mode the next placement
                ' replaces this value.
                nSectionY = CInt(nSectionY + nSectionHeight)
                If Not IsNothing(oBreakElement) Then
                    oBreakElement.Text = "@break"
                End If

            Next 'pFontIndex

            If Not oBreakElement Is Nothing Then
                oBreakElement.Dispose()
                oBreakElement = Nothing
            End If
            oFontElement = Nothing
            ' Exit For only leaves the loop, so the info font is released on every path through
            ' the method.
            oInfoFont.Dispose()
            oInfoFont = Nothing
            oFontFamily = Nothing

        End Sub

        ''' <summary>
        ''' Same page flow as RenderCatalogElements, with whole-unit section heights and these
        ''' differences. Each text block's measured height is stored in OriginalHeight before
        ''' placement. Section-tied rectangles keep their original size in x2 and y2. Text is placed
        ''' beside its anchor using its own Width, and line anchors are treated like text blocks. A
        ''' relatively placed element that would reach past the section bottom is skipped.
        ''' </summary>
        Public Sub RenderCatalogElementsNew(ByVal e As System.Drawing.Printing.PrintPageEventArgs, ByRef pFontsToPrint As cFontFamilyCollection, ByRef pStartIndex As Integer, ByRef pFontIndex As Integer)
            Dim g As Drawing.Graphics = e.Graphics
            Dim nBreaks As CatalogBreakType
            Dim nSectionHeight As Integer
            Dim nSectionColumn As Integer
            Dim nColumnCount As Integer
            Dim nRowCount As Integer

            Dim nSectionColumnWidth As Double
            Dim nLineMaxHeight As Integer
            Dim nSectionX As Integer
            Dim nSectionY As Integer
            Dim nElementHeight As Integer
            Dim nFontSize As Integer
            Dim nInfoFontSize As Integer
            Dim sInfoFontName As String
            Dim oFontFamily As cFontFamily
            Dim oFontString As String
            Dim sFontName As String
            Dim oElement As cSampleSheetElement
            Dim bElementHeight As Boolean
            Dim oFont As Drawing.Font
            Dim oInfoFont As Drawing.Font
            Dim bSkipFont As Boolean
            Dim nCatalogFontSize As Integer
            Dim sFontFace As String
            Dim oFontElement As cSampleSheetFontElement = Nothing
            Dim nColumn As Integer
            Dim nRow As Integer
            Dim oSF As New Drawing.StringFormat
            Dim nBreakIndex As Integer
            Dim nTextHeight As Integer
            Dim oControlRect As Rectangle
            Dim oPrintKeyboardRect As New Rectangle
            Dim nHeight As Integer
            Dim oFonts As String()
            Dim sFontDir As String
            Dim oBreakElement As cSampleSheetElement = Nothing
            Dim oTextBlockHeight As New Drawing.SizeF
            Dim sFontDirTemp As String = ""
            Dim sFontFaceTemp As String = ""
            Dim sFontLastPath As String = ""

            nCatalogFontSize = PageOptions.CatalogFontSize
            nSectionColumnWidth = 0
            nElementHeight = 0
            nInfoFontSize = PageOptions.CatalogInfoFontSize
            sInfoFontName = PageOptions.InfoFontName
            nSectionColumn = 0
            sFontName = ""
            nSectionHeight = 0
            nColumnCount = CInt(CatalogSection.ColumnCount)
            nRowCount = CInt(CatalogSection.RowCount)
            nColumn = 1
            nRow = 1
            sFontDir = ""
            sFontFace = ""
            sFontLastPath = ""
            _nDpiY = CInt(e.Graphics.DpiY)
            _nDpiX = CInt(e.Graphics.DpiX)
            _nHMx = modGlobals.oGlobal.PrinterSettings.DefaultPageSettings.HardMarginX
            _nHMy = modGlobals.oGlobal.PrinterSettings.DefaultPageSettings.HardMarginY
            nSectionY = CInt(CatalogSection.StartY)
            nSectionX = CInt(CatalogSection.StartX)
            'Resort to get break element and clear previous break elements.
            For Each oElement In CatalogElements
                If oElement.Text = "@break" Then
                    If PageOptions.CatalogBreak = CatalogBreakType.NoBreak Then
                        oElement.Visible = False
                    Else
                        oBreakElement = oElement
                        Exit For

                    End If
                End If
            Next
            If nRowCount > 0 Then
                nColumn = 0

            End If
            If oBreakElement Is Nothing Then
                PageOptions.CatalogBreak = CatalogBreakType.NoBreak
            End If
            nBreaks = PageOptions.CatalogBreak
            ' The info font is created after the break search here and released after the font
            ' loop.
            oInfoFont = modFonts.CreateFont(New String() {sInfoFontName, "Verdana", "Tahoma", "Arial", "Microsoft Sans Serif"}, nInfoFontSize, FontStyle.Regular, GraphicsUnit.Point)
            For pFontIndex = pStartIndex To pFontsToPrint.Count - 1
                oFontFamily = pFontsToPrint(pFontIndex)
                Me.oFontFamily = oFontFamily


                sFontDir = System.IO.Path.GetDirectoryName(oFontFamily.sFontFile)
                sFontFace = oFontFamily.sFaceName
                RaiseEvent CurrentFontChange(oFontFamily.sFullName)
                Select Case nBreaks
                    Case CatalogBreakType.NoBreak
                    Case CatalogBreakType.BreakOnFontFile
                        If sFontLastPath <> sFontDir.ToLower Then
                            oBreakElement.Visible = True
                            oBreakElement.Text = sFontDir
                            sFontLastPath = sFontDir.ToLower
                            nSectionY += 10
                        Else
                            oBreakElement.Visible = False
                        End If

                    Case CatalogBreakType.BreakOnFontName
                        If sFontLastPath <> sFontFace.ToLower Then
                            oBreakElement.Visible = True
                            oBreakElement.Text = sFontFace
                            sFontLastPath = sFontFace.ToLower
                            nSectionY += 10
                        Else
                            oBreakElement.Visible = False
                        End If
                End Select
                nSectionColumnWidth = CatalogSection.Width
                ' nSectionHeight is an Integer, so each addition is rounded: 12 pt text with
                ' offset 5 adds CInt(21.67) = 22.
                nSectionHeight = CatalogSection.Height
                If nSectionHeight = 0 Then
                    nSectionHeight = 0
                    For Each oElement In CatalogElements
                        If oElement.Visible And oElement.OffSetY > 0 Then
                            Select Case oElement.Type
                                Case cSampleSheetElement.EnumType.Text
                                    nSectionHeight += (CType(_Fonts(oElement.FontKey), cSampleSheetFontElement).FontSize / 72 * 100) + oElement.OffSetY
                                Case cSampleSheetElement.EnumType.TextBlock
                                    Dim lSender As cSampleSheetFontElement = _Fonts(oElement.FontKey)
                                    oFont = GetGdiPlusFont(_oFontFamily, lSender.FontSize)
                                    oTextBlockHeight = g.MeasureString(oElement.Text, oFont, New Drawing.SizeF(oElement.Width, 1000), New StringFormat(StringFormatFlags.LineLimit))
                                    nTextHeight = oTextBlockHeight.Height
                                    ' Storing the measured height lets placement and the overflow
                                    ' check below use the text's real height for this font.
                                    oElement.OriginalHeight = nTextHeight
                                    nSectionHeight += nTextHeight
                                    oFont = Nothing
                                Case cSampleSheetElement.EnumType.Keyboard
                                    oPrintKeyboardRect = New Rectangle(CInt(oElement.x1), CInt(oElement.y1), CInt(oElement.x2), CInt(oElement.y2))
                                    With New cPrintKeyboard(oPrintKeyboardRect, cPrintKeyboard.ColorScheme.BlackWhite, oElement.UpperCase)
                                        oControlRect = .CalculateDimensions(g)
                                        nSectionHeight += oControlRect.Height + oElement.OffSetY
                                    End With
                                Case cSampleSheetElement.EnumType.Rect

                                    nSectionHeight += oElement.Height

                            End Select
                        End If
                    Next
                Else
                    nSectionHeight = CInt(CatalogSection.Height)

                End If
                ' Every text block is measured again, visible or not and whatever its offset, so
                ' OriginalHeight matches this font even when the section height is fixed.
                For Each oElement In CatalogElements
                    Select Case oElement.Type
                        Case cSampleSheetElement.EnumType.TextBlock
                            Dim lSender As cSampleSheetFontElement = _Fonts(oElement.FontKey)
                            oFont = GetGdiPlusFont(_oFontFamily, lSender.FontSize)
                            oTextBlockHeight = g.MeasureString(oElement.Text, oFont, New Drawing.SizeF(oElement.Width, 1000), New StringFormat(StringFormatFlags.LineLimit))
                            nTextHeight = oTextBlockHeight.Height
                            oElement.OriginalHeight = nTextHeight
                            oFont = Nothing
                    End Select
                Next

                ' Placement uses the same column and row rules as RenderCatalogElements.
                If nRowCount = 0 Then
                    If (nSectionY + nSectionHeight > e.MarginBounds.Height) Then
                        If (nColumn < nColumnCount) Then
                            nColumn += 1
                            nSectionX += CInt(CatalogSection.Width + CatalogSection.OffsetX)
                            nSectionY = CatalogSection.StartY
                        Else
                            If Not IsNothing(oBreakElement) Then
                                oBreakElement.Text = "@break"
                            End If
                            Exit For

                        End If
                    End If
                Else
                    If nColumn < nColumnCount Then
                        nColumn += 1
                        nSectionX += CInt(IIf(nColumn > 1, CatalogSection.Width, 0) + IIf(nColumn > 1, CatalogSection.OffsetX, 0))
                        nSectionY = CInt(CatalogSection.StartY + nSectionHeight * (nRow - 1))
                    Else
                        nRow = nRow + 1
                        If nRow > nRowCount Then
                            Exit For
                        End If
                        nColumn = 1
                        nSectionX = CInt(CatalogSection.StartX)
                        nSectionY = CInt(CatalogSection.StartY + nSectionHeight * (nRow - 1))
                    End If
                End If
                If _PageOptions.DrawTextBounds Then
                    g.DrawRectangle(New Pen(Color.DarkRed), New Rectangle(nSectionX - 5, nSectionY, CInt(nSectionColumnWidth + 10), nSectionHeight))
                End If
                For Each oElement In CatalogElements
                    'Catalog Elements are relative to something.
                    Select Case oElement.Type
                        Case cSampleSheetElement.EnumType.Text, cSampleSheetElement.EnumType.TextBlock, cSampleSheetElement.EnumType.Keyboard
                            oFontElement = _Fonts(oElement.FontKey)
                            nElementHeight = CInt((oFontElement.FontSize / 72 * 100))
                        Case cSampleSheetElement.EnumType.Rect
                            nElementHeight = oElement.Height
                        Case cSampleSheetElement.EnumType.Line
                            ' Lines use their original height here, not the previous element's
                            ' value.
                            nElementHeight = oElement.OriginalHeight
                    End Select
                    Select Case oElement.RelativeToKey
                        Case "CatalogSection"
                            Select Case oElement.Type
                                ' A section-tied rectangle is moved by its offsets. x2 and y2 take
                                ' its original width and height, which RenderElement draws as the
                                ' rectangle's size.
                                Case cSampleSheetElement.EnumType.Rect
                                    oElement.x1 = nSectionX + oElement.OffSetX
                                    oElement.x2 = oElement.OriginalWidth
                                    oElement.y1 = nSectionY + oElement.OffSetY
                                    oElement.y2 = oElement.OriginalHeight
                                Case Else
                                    'this relates element to the upper left corner of the catalog section
                                    oElement.x1 = nSectionX + oElement.OffSetX
                                    oElement.x2 = CInt(nSectionX + nSectionColumnWidth + oElement.OffSetX)
                                    oElement.y1 = nSectionY + nElementHeight + oElement.OffSetY
                                    oElement.y2 = CInt(nSectionY + nElementHeight + oElement.OffSetY)
                            End Select

                            RenderElement(oElement, g)
                        Case Else
                            ' The anchor must be in CatalogElements under this key and earlier in
                            ' the collection to have been placed for this section.
                            Dim oRelativeElement As cSampleSheetElement = CatalogElements.Item(oElement.RelativeToKey)
                            If oRelativeElement.Visible Then
                                Select Case oElement.Type
                                    Case cSampleSheetElement.EnumType.Keyboard
                                        If oElement.OffSetX > 0 Then
                                            oElement.x1 = oRelativeElement.x1 + oControlRect.Width + oElement.OffSetX
                                            oElement.x2 = oRelativeElement.x1 + oControlRect.Width
                                        Else
                                            oElement.x1 = oRelativeElement.x1
                                            oElement.x2 = oRelativeElement.x1 + oControlRect.Width
                                        End If
                                        If oElement.OffSetY > 0 Then
                                            oElement.y1 = oRelativeElement.y1 + oControlRect.Height + nElementHeight + oElement.OffSetY
                                            oElement.y2 = oRelativeElement.y1 + oControlRect.Height + nElementHeight + oElement.OffSetY
                                        Else
                                            oElement.y1 = oRelativeElement.y1
                                            oElement.y2 = oRelativeElement.y1 + oControlRect.Height
                                        End If
                                    ' Text beside an anchor moves right by its own Width plus
                                    ' OffSetX. Vertically it starts at the anchor's y1, plus
                                    ' OffSetY when positive, and spans OriginalHeight.
                                    Case cSampleSheetElement.EnumType.Text
                                        If oElement.OffSetX > 0 Then
                                            oElement.x1 = oRelativeElement.x1 + oElement.Width + oElement.OffSetX
                                            oElement.x2 = oRelativeElement.x1 + oElement.Width
                                        Else
                                            oElement.x1 = oRelativeElement.x1
                                            oElement.x2 = oRelativeElement.x1 + oElement.Width
                                        End If
                                        If oElement.OffSetY > 0 Then
                                            oElement.y1 = oRelativeElement.y1 + oElement.OffSetY
                                            oElement.y2 = oElement.y1 + oElement.OriginalHeight
                                        Else
                                            oElement.y1 = oRelativeElement.y1
                                            oElement.y2 = oRelativeElement.y1 + oElement.OriginalHeight
                                        End If

                                    ' Text blocks are offset from the anchor by their original
                                    ' width and height plus the offsets, whatever the sign of the
                                    ' offsets.
                                    Case cSampleSheetElement.EnumType.TextBlock
                                        oElement.x1 = oRelativeElement.x1 + oElement.OriginalWidth + oElement.OffSetX
                                        oElement.x2 = oElement.x1 + oElement.OriginalWidth
                                        oElement.y1 = oRelativeElement.y1 + oElement.OriginalHeight + oElement.OffSetY
                                        oElement.y2 = oElement.y1 + oElement.OriginalHeight

                                    Case Else
                                        Select Case oRelativeElement.Type
                                            Case cSampleSheetElement.EnumType.Keyboard
                                                If oElement.OffSetX > 0 Then
                                                    oElement.x1 = oRelativeElement.x1 + oControlRect.Width + oElement.OffSetX
                                                    oElement.x2 = oRelativeElement.x1 + oControlRect.Width
                                                Else
                                                    oElement.x1 = oRelativeElement.x1
                                                    oElement.x2 = oRelativeElement.x1 + oControlRect.Width
                                                End If
                                                If oElement.OffSetY > 0 Then
                                                    oElement.y1 = oRelativeElement.y1 + oControlRect.Height + nElementHeight + oElement.OffSetY
                                                    oElement.y2 = oRelativeElement.y1 + oControlRect.Height + nElementHeight + oElement.OffSetY
                                                Else
                                                    oElement.y1 = oRelativeElement.y1
                                                    oElement.y2 = oRelativeElement.y1 + oControlRect.Height
                                                End If
                                            ' After a text block or a line, a positive OffSetY
                                            ' starts below the larger of the anchor's Height and
                                            ' OriginalHeight. A block measured taller than its
                                            ' stored box therefore still pushes this element down:
                                            ' anchor y1 300, Height 40, OriginalHeight 90 and
                                            ' offset 6 give y1 396.
                                            Case cSampleSheetElement.EnumType.TextBlock, cSampleSheetElement.EnumType.Line
                                                If oElement.OffSetX > 0 Then
                                                    oElement.x1 = oRelativeElement.x1 + oRelativeElement.Width + oElement.OffSetX
                                                    oElement.x2 = oElement.x1 + oElement.OriginalWidth
                                                Else
                                                    oElement.x1 = oRelativeElement.x1
                                                    oElement.x2 = oRelativeElement.x1 + oElement.OriginalWidth
                                                End If
                                                If oElement.OffSetY > 0 Then
                                                    oElement.y1 = oRelativeElement.y1 + System.Math.Max(oRelativeElement.Height, oRelativeElement.OriginalHeight) + oElement.OffSetY
                                                    oElement.y2 = oElement.y1 + oElement.OriginalHeight
                                                Else
                                                    oElement.y1 = oRelativeElement.y1
                                                    oElement.y2 = oRelativeElement.y1 + oRelativeElement.Height
                                                End If

                                            Case Else
                                                oElement.x1 = oRelativeElement.x1 + oElement.OffSetX
                                                oElement.x2 = CInt(nSectionX + nSectionColumnWidth + oElement.OffSetX)
                                                If oElement.OffSetY > 0 Then
                                                    oElement.y1 = oRelativeElement.y1 + nElementHeight + oElement.OffSetY
                                                    oElement.y2 = oRelativeElement.y1 + nElementHeight + oElement.OffSetY
                                                Else
                                                    oElement.y1 = oRelativeElement.y1
                                                    oElement.y2 = oRelativeElement.y2
                                                End If

                                        End Select
                                End Select
                            Else
                                oElement.x1 = oRelativeElement.x1 + oElement.OffSetX
                                oElement.x2 = oRelativeElement.x2 + oElement.OffSetX
                                oElement.y1 = oRelativeElement.y1 + oElement.OffSetY
                                oElement.y2 = oRelativeElement.y2 + oElement.OffSetY

                                Dim lSheetSampleFontElement As cSampleSheetFontElement = _Fonts(oRelativeElement.FontKey)

                                Dim nRelativeFontHeigth As Integer = CInt((lSheetSampleFontElement.FontSize / 72 * 100))
                                lSheetSampleFontElement = _Fonts(oElement.FontKey)
                                Dim nTempFontHeigth As Integer = CInt((lSheetSampleFontElement.FontSize / 72 * 100))
                                If nTempFontHeigth > nRelativeFontHeigth Then
                                    oElement.y1 = nSectionY + nElementHeight + oElement.OffSetY
                                    oElement.y2 = nSectionY + nElementHeight + oElement.OffSetY
                                End If
                            End If
                            ' A relatively placed element is skipped for this font when its y1
                            ' plus OriginalHeight passes the section bottom. With section top 400,
                            ' height 120, y1 480 and OriginalHeight 50, 530 > 520, so it is not
                            ' drawn. Section-tied elements are never skipped.
                            If oElement.OriginalHeight + oElement.y1 > nSectionY + nSectionHeight Then
                                Continue For
                            End If
                            RenderElement(oElement, g)

                    End Select

                Next
                nSectionY = CInt(nSectionY + nSectionHeight)
                If Not IsNothing(oBreakElement) Then
                    oBreakElement.Text = "@break"
                End If

            Next 'pFontIndex

            If Not oBreakElement Is Nothing Then
                oBreakElement.Dispose()
                oBreakElement = Nothing
            End If
            oFontElement = Nothing
            oInfoFont.Dispose()
            oInfoFont = Nothing
            oFontFamily = Nothing

        End Sub
        ''' <summary>
        ''' Reloads the layout from FileName. _Elements and _Fonts are replaced with new
        ''' collections, then each start tag is handled by name: pdl, catalogsection, margins, font,
        ''' element and catalogelement. Macros that depend on page options, or on sample sheets the
        ''' current font, are resolved once here. PageOptions and oFontFamily must therefore be set
        ''' first. A missing file leaves both collections empty without raising an error.
        ''' </summary>
        Public Sub ReadXML()
            Dim nColumns As Integer = 1
            Dim nRows As Integer = 0
            Dim nStartX As Integer = 0
            Dim nStartY As Integer = 0
            Dim _X1 As Integer = 0
            Dim _Y1 As Integer = 0
            Dim _X2 As Integer = 0
            Dim _Y2 As Integer = 0
            Dim nOffsetX As Integer = 0
            Dim nOffsetY As Integer = 0
            Dim sAlign As String
            Dim sValign As String
            Dim sType As String
            Dim nFontSize As Integer
            Dim bFontBold As Boolean
            Dim bFontItalic As Boolean
            Dim bFontUnderline As Boolean
            Dim oPenColor As Color = Color.Black
            Dim oFillColor As Color
            Dim nPenWidth As Integer = 1
            Dim nElementGroupID As Integer
            Dim bVisible As Boolean = True
            Dim bUpperCase As Boolean = False

            _Elements = New Collection
            _Fonts = New Collection
            If IO.File.Exists(FileName) Then

                Dim lSampleSheetElementType As cSampleSheetElement.EnumType
                Dim sTag As String
                Dim sValue As String
                Dim sFontKey As String
                Dim sElementFontKey As String
                Dim sFontName As String
                Dim sElementText As String
                Dim sElementType As String
                Dim sRelativeToKey As String

                Dim lReader As New Xml.XmlTextReader(FileName)
                ' With no resolver, external DTDs and entities referenced by the file are not
                ' fetched.
                lReader.XmlResolver = Nothing
                ' Finally closes the reader even when an attribute conversion below throws; the
                ' exception still reaches the caller.
                Try


                Do While lReader.Read
                    sFontKey = ""
                    If lReader.NodeType = Xml.XmlNodeType.Element Then
                        ' Tag names are matched case-sensitively in lowercase, while attribute
                        ' names keep their mixed case.
                        Select Case lReader.Name
                            Case "pdl"
                                _Name = ReadXmlString(lReader, "Name", "")

                                ' PageType is matched ignoring case and defaults to Catalog. An
                                ' unrecognized value leaves _PrintedOutputType as it was.
                                sValue = ReadXmlString(lReader, "PageType", "Catalog")
                                Select Case sValue.ToLower
                                    Case "Catalog".ToLower
                                        _PrintedOutputType = PrintedOutputType.Catalog
                                    Case "SampleSheet".ToLower
                                        _PrintedOutputType = PrintedOutputType.SampleSheet
                                    Case "FixedCatalog".ToLower
                                        _PrintedOutputType = PrintedOutputType.FixedCatalog
                                End Select
                                ' The render engine is read only for the two catalog types. A
                                ' missing or empty value means Standard, and an unknown one keeps
                                ' the previous engine.
                                If _PrintedOutputType = PrintedOutputType.Catalog Or _PrintedOutputType = PrintedOutputType.FixedCatalog Then
                                    sValue = ReadXmlString(lReader, "RenderEngine", "")
                                    Select Case sValue.ToLower
                                        Case "standard", ""
                                            _CatalogRenderEngine = eCatalogRenderEngine.Standard
                                        Case "simplified"
                                            _CatalogRenderEngine = eCatalogRenderEngine.Simplified
                                    End Select
                                End If
                                If _PrintedOutputType = PrintedOutputType.FixedCatalog Then
                                    ' With the default of 0, RenderFixedCatalogElements assigns no
                                    ' font to any slot.
                                    _FontsPerPage = ReadXmlInteger(lReader, "FontsPerPage", 0)
                                End If
                            Case "catalogsection"
                                ' Columns default to 1 and Rows to 0. A row count of 0 selects the
                                ' flowing, column-by-column layout in the catalog renderers.
                                nColumns = ReadXmlInteger(lReader, "Columns", 1)
                                nRows = ReadXmlInteger(lReader, "Rows", 0)
                                nStartX = ReadXmlInteger(lReader, "StartX", 0)
                                nStartY = ReadXmlInteger(lReader, "StartY", 0)
                                _X1 = ReadXmlInteger(lReader, "x1", 0)
                                _Y1 = ReadXmlInteger(lReader, "y1", 0)
                                _X2 = ReadXmlInteger(lReader, "x2", 0)
                                _Y2 = ReadXmlInteger(lReader, "y2", 0)
                                sAlign = ReadXmlString(lReader, "Align", "left")
                                nOffsetX = ReadXmlInteger(lReader, "OffsetX", 0)
                                nOffsetY = ReadXmlInteger(lReader, "OffsetY", 0)
                                _CatalogSection = New cCatalogSection(nColumns, nRows, nStartX, nStartY, nOffsetX, nOffsetY, _X1, _Y1, _X2, _Y2, sAlign)
                            Case "margins"
                                ' Each margin is in hundredths of an inch and defaults to 100, one
                                ' inch.
                                _Margins.Left = ReadXmlInteger(lReader, "Left", 100)
                                _Margins.Top = ReadXmlInteger(lReader, "Top", 100)
                                _Margins.Right = ReadXmlInteger(lReader, "Right", 100)
                                _Margins.Bottom = ReadXmlInteger(lReader, "Bottom", 100)

                            ' Key names the entry in _Fonts. FontName may be a slot marker such as
                            ' @fontname1 for fixed catalogs. FontSize is @fontsize or
                            ' @infofontsize for the catalog sizes, or a number.
                            Case "font"
                                sFontKey = lReader.GetAttribute("Key")
                                sFontName = lReader.GetAttribute("FontName")
                                sValue = lReader.GetAttribute("FontSize")
                                Select Case sValue
                                    Case "@fontsize"
                                        nFontSize = _PageOptions.CatalogFontSize
                                    Case "@infofontsize"
                                        nFontSize = _PageOptions.CatalogInfoFontSize
                                    Case Else
                                        ' A numeric size is converted from the attribute text, and
                                        ' non-numeric text throws, which ends the load.
                                        nFontSize = lReader.GetAttribute("FontSize")
                                End Select

                                sValue = ReadXmlString(lReader, "FontBold", "False")
                                ' The style flags use VB string-to-Boolean conversion: "True" or
                                ' "False" in any case, or a number where nonzero is True. Other
                                ' text throws.
                                bFontBold = sValue

                                sValue = ReadXmlString(lReader, "FontItalic", "False")
                                bFontItalic = sValue

                                sValue = ReadXmlString(lReader, "FontUnderline", "False")
                                bFontUnderline = sValue

                                sValue = ReadXmlString(lReader, "PenColor", "Black")
                                ' Color.FromName gives a color with zero alpha for an unknown
                                ' name, so that pen color draws nothing visible.
                                oPenColor = Drawing.Color.FromName(sValue)

                                ' Every font entry is created with the current _oFontFamily and
                                ' the info font name. Fixed catalogs later replace the family and
                                ' font per slot.
                                _Fonts.Add(New cSampleSheetFontElement(sFontName, nFontSize, bFontBold, bFontItalic, bFontUnderline, oPenColor, _oFontFamily, _PageOptions.InfoFontName), sFontKey)
                            Case "element", "catalogelement"

                                ' Key becomes the element's key in its collection. RelativeToKey
                                ' names another element there, or CatalogSection for catalog
                                ' elements tied to the section.
                                sFontKey = lReader.GetAttribute("Key")
                                sElementType = lReader.GetAttribute("Type")
                                Select Case sElementType.ToLower
                                    Case "text"
                                        lSampleSheetElementType = cSampleSheetElement.EnumType.Text
                                    Case "rect"
                                        lSampleSheetElementType = cSampleSheetElement.EnumType.Rect
                                    Case "line"
                                        lSampleSheetElementType = cSampleSheetElement.EnumType.Line
                                    Case "textblock"
                                        lSampleSheetElementType = cSampleSheetElement.EnumType.TextBlock
                                    Case "keyboard"
                                        lSampleSheetElementType = cSampleSheetElement.EnumType.Keyboard
                                End Select

                                sElementFontKey = lReader.GetAttribute("FontKey")
                                sRelativeToKey = lReader.GetAttribute("RelativeToKey")

                                sElementText = lReader.GetAttribute("Text")


                                ' Whole-text macros, ignoring case, are resolved once at load.
                                ' Sample texts, paragraphs and the title come from PageOptions,
                                ' and footers also get @date replaced. The font macros apply only
                                ' on sample sheets, and @catalogpointsize only in catalogs, where
                                ' size 12 gives "12 Points". The font-metadata macros are stored
                                ' in lowercase so RenderElement fills them per font.
                                If Not IsNothing(sElementText) Then
                                    Select Case sElementText.ToLower
                                        Case "@catalogsampletext1"

                                            sElementText = _PageOptions.CatalogSampleText1
                                        Case "@catalogsampletext2"
                                            sElementText = _PageOptions.CatalogSampleText2
                                        Case "@catalogsampletext3"
                                            sElementText = _PageOptions.CatalogSampleText3
                                        Case "@catalogsampletext4"
                                            sElementText = _PageOptions.CatalogSampleText4
                                        Case "@catalogsampletext5"
                                            sElementText = _PageOptions.CatalogSampleText5
                                        Case "@catalogsampletext6"
                                            sElementText = _PageOptions.CatalogSampleText6
                                        Case "@catalogsampletext7"
                                            sElementText = _PageOptions.CatalogSampleText7
                                        Case "@catalogsampletext8"
                                            sElementText = _PageOptions.CatalogSampleText8
                                        Case "@catalogsampletext9"
                                            sElementText = _PageOptions.CatalogSampleText9
                                        Case "@catalogsampletext10"
                                            sElementText = _PageOptions.CatalogSampleText10
                                        Case "@sampletext1"
                                            sElementText = _PageOptions.SampleText1
                                        Case "@sampletext2"
                                            sElementText = _PageOptions.SampleText2
                                        Case "@sampletext3"
                                            sElementText = _PageOptions.SampleText3
                                        Case "@sampletext4"
                                            sElementText = _PageOptions.SampleText4
                                        Case "@sampletext5"
                                            sElementText = _PageOptions.SampleText5
                                        Case "@sampletext6"
                                            sElementText = _PageOptions.SampleText6
                                        Case "@sampletext7"
                                            sElementText = _PageOptions.SampleText7
                                        Case "@sampletext8"
                                            sElementText = _PageOptions.SampleText8
                                        Case "@sampletext9"
                                            sElementText = _PageOptions.SampleText9
                                        Case "@sampletext10"
                                            sElementText = _PageOptions.SampleText10
                                        Case "@paragraph1"
                                            sElementText = _PageOptions.SampleParagraph1
                                        Case "@paragraph2"
                                            sElementText = _PageOptions.SampleParagraph2

                                        Case "@fontname"
                                            ' In catalogs @fontname stays in the text, and
                                            ' RenderElement fills in each font's name while
                                            ' drawing.
                                            If _PrintedOutputType = PrintedOutputType.SampleSheet Then
                                                sElementText = _oFontFamily.sFullName
                                            End If
                                        Case "@filepath"
                                            If _PrintedOutputType = PrintedOutputType.SampleSheet Then
                                                sElementText = _oFontFamily.sFontFile
                                            End If
                                        Case "@fontinformation"
                                            If _PrintedOutputType = PrintedOutputType.SampleSheet Then
                                                sElementText = Me.FontInformationString
                                            End If

                                        Case "@catalogpointsize"
                                            If Me.PrintedOutputType = PrintedOutputType.Catalog Then
                                                sElementText = PageOptions.CatalogFontSize & " Points"

                                            End If

                                        Case "@leftfooter"
                                            sElementText = _PageOptions.LeftFooter
                                            sElementText = ExpandTextMacros(sElementText)
                                        Case "@rightfooter"
                                            sElementText = _PageOptions.RightFooter
                                            sElementText = ExpandTextMacros(sElementText)
                                        ' On sample sheets the page number is filled in now. In
                                        ' catalogs the macro stays for RenderElement. When page
                                        ' numbers are off it is cleared on either page type.
                                        Case "@pagenumber"
                                            If PageOptions.PrintPageNumber Then
                                                If PageOptions.PrintedOutputType = PrintedOutputType.SampleSheet Then
                                                    sElementText = CurrentPage.ToString
                                                End If
                                            Else
                                                sElementText = ""
                                            End If
                                        Case "@title"
                                            sElementText = _PageOptions.Title
                                        Case "@fontversion"
                                            sElementText = "@fontversion"
                                        Case "@fontvendor"
                                            sElementText = "@fontvendor"
                                        Case "@fontvendorurl"
                                            sElementText = "@fontvendorurl"
                                        Case "@fontdesigner"
                                            sElementText = "@fontdesigner"
                                        Case "@fontdesignerurl"
                                            sElementText = "@fontdesignerurl"
                                        Case "@fontdesc"
                                            sElementText = "@fontdesc"
                                        Case "@fontcopyright"
                                            sElementText = "@fontcopyright"
                                        Case "@fontlicense"
                                            sElementText = "@fontlicense"
                                        Case "@charset"
                                            ' The page options' character set name followed by "
                                            ' Character Set".
                                            sElementText = mCharacterMap.CharacterSetToString(_PageOptions.CharacterSet) & " Character Set"
                                    End Select
                                    ' This check reads PageOptions.PrintedOutputType, not the type
                                    ' just loaded from the pdl element.
                                    If PageOptions.PrintedOutputType = PrintedOutputType.SampleSheet Then
                                        ' Any @ in the text, including at the first character,
                                        ' triggers this.
                                        If sElementText.IndexOf("@") > -1 Then
                                            sElementText = BuildFontInformationStringFromMacro(sElementText)
                                        End If
                                    End If
                                    ' The whole text is replaced by the one character between
                                    ' "@chr(" and the first ")" after it. With "@chr(65)", "65" is looked
                                    ' up in the font's character map, and the result is empty text
                                    ' when the font has no glyph for it. Any text around the macro
                                    ' is dropped.
                                    If sElementText.IndexOf("@chr(") > -1 Then
                                        Dim nIndex As Integer = sElementText.IndexOf("@chr(")
                                        Dim nIndexEnd As Integer = sElementText.IndexOf(")", nIndex)
                                        If nIndex > -1 And nIndexEnd > -1 Then
                                            nIndex += "@chr(".Length
                                            sElementText = sElementText.Substring(nIndex, nIndexEnd - nIndex)
                                            Dim lUnicodeMap As cUnicodeMap = _oFontFamily.pCharacterMap(sElementText)
                                            If lUnicodeMap.pHasGlyph Then
                                                sElementText = lUnicodeMap.sCharacter
                                            Else
                                                sElementText = ""
                                            End If

                                        End If
                                    End If

                                End If

                                ' Coordinates and offsets default to 0, Align to left, Valign to
                                ' top, pen width to 1 and pen color to Black. Integer attributes
                                ' that are not numbers throw during conversion.
                                _X1 = ReadXmlInteger(lReader, "x1", 0)
                                _Y1 = ReadXmlInteger(lReader, "y1", 0)
                                _X2 = ReadXmlInteger(lReader, "x2", 0)
                                _Y2 = ReadXmlInteger(lReader, "y2", 0)
                                nOffsetX = ReadXmlInteger(lReader, "OffsetX", 0)
                                nOffsetY = ReadXmlInteger(lReader, "OffsetY", 0)
                                sAlign = ReadXmlString(lReader, "Align", "left")
                                sValign = ReadXmlString(lReader, "Valign", "top")
                                nPenWidth = ReadXmlInteger(lReader, "PenWidth", 1)
                                sValue = ReadXmlString(lReader, "PenColor", "Black")
                                oPenColor = Drawing.Color.FromName(sValue)
                                sValue = ReadXmlString(lReader, "FillColor", "")

                                ' An empty or missing FillColor stores Nothing, which for a Color
                                ' structure is the empty color.
                                If sValue.Length > 0 Then
                                    oFillColor = Drawing.Color.FromName(sValue)
                                Else
                                    oFillColor = Nothing
                                End If
                                sValue = ReadXmlString(lReader, "Visible", "True")
                                ' Visible and UpperCase are true only for the text "true" in any
                                ' case; anything else, including "1", counts as false.
                                bVisible = sValue.ToUpper = "TRUE"
                                sValue = ReadXmlString(lReader, "UpperCase", "False")
                                bUpperCase = sValue.ToUpper = "TRUE"
                                ' ElementGroupID defaults to -1, which matches no fixed-catalog
                                ' slot because slots start at 1.
                                nElementGroupID = ReadXmlInteger(lReader, "ElementGroupID", -1)

                                ' The tag name picks the target collection. Both collections key
                                ' by the element's Key, and Collection.Add throws on a repeated
                                ' key.
                                sTag = lReader.Name
                                If sTag = "element" Then
                                    _Elements.Add(New cSampleSheetElement(lSampleSheetElementType, sFontKey, sElementText, sElementFontKey, _X1, _Y1, _X2, _Y2, nOffsetX, nOffsetY, sAlign, sValign, oPenColor, oFillColor, nPenWidth, sRelativeToKey, bVisible, bUpperCase, nElementGroupID), sFontKey)
                                ElseIf sTag = "catalogelement" Then

                                    _CatalogElements.Add(New cSampleSheetElement(lSampleSheetElementType, sFontKey, sElementText, sElementFontKey, _X1, _Y1, _X2, _Y2, nOffsetX, nOffsetY, sAlign, sValign, oPenColor, oFillColor, nPenWidth, sRelativeToKey, bVisible, bUpperCase, nElementGroupID), sFontKey)
                                End If
                        End Select
                    End If
                Loop
                Finally
                    lReader.Close()
                End Try
            End If
        End Sub

        ''' <summary>
        ''' Returns the attribute converted to Integer, or pDefault when the attribute is absent.
        ''' Conversion goes through VB's string rules, so "12.6" gives 13, while an empty or
        ''' non-numeric value throws.
        ''' </summary>
        Private Function ReadXmlInteger(ByVal pReader As System.Xml.XmlReader, ByVal pAttribute As String, ByVal pDefault As Integer) As Integer
            Dim lReturnValue As Integer = pDefault
            Dim lValue As String = pReader.GetAttribute(pAttribute)
            If Not IsNothing(lValue) Then
                lReturnValue = lValue
            End If
            Return lReturnValue
        End Function
        ''' <summary>
        ''' An absent attribute yields pDefault, but an empty attribute stays empty. That is why an
        ''' empty FillColor is treated like a missing one.
        ''' </summary>
        Private Function ReadXmlString(ByVal pReader As System.Xml.XmlReader, ByVal pAttribute As String, ByVal pDefault As String) As String
            Dim lReturnValue As String = pDefault
            Dim lValue As String = pReader.GetAttribute(pAttribute)
            If Not IsNothing(lValue) Then
                lReturnValue = lValue
            End If
            Return lReturnValue
        End Function
        Private Function ExpandTextMacros(ByVal pText As String) As String
            pText = pText.Replace("@date", Now.ToShortDateString)
            Return pText
        End Function


#Region " IDisposable Support "
        Private disposedValue As Boolean = False        ' To detect redundant calls

        ' IDisposable
        Protected Overridable Sub Dispose(ByVal disposing As Boolean)
            ' The first call disposes each font entry in FontCollection, which also releases the
            ' fonts RenderElement took from them. Later calls do nothing because disposedValue is
            ' then True.
            If Not Me.disposedValue Then
                Dim oFE As cSampleSheetFontElement
                For Each oFE In FontCollection
                    oFE.Dispose()
                    oFE = Nothing
                Next

                Dim oEl As cSampleSheetElement
                For Each oEl In _Elements
                    oEl = Nothing
                Next
                For Each oEl In _CatalogElements
                    oEl = Nothing
                Next
            End If
            Me.disposedValue = True
        End Sub

        ' This code added by Visual Basic to correctly implement the disposable pattern.
        Public Sub Dispose() Implements IDisposable.Dispose
            ' Do not change this code.  Put cleanup code in Dispose(ByVal disposing As Boolean) above.
            Dispose(True)
            GC.SuppressFinalize(Me)
        End Sub
#End Region

    End Class

End Namespace
