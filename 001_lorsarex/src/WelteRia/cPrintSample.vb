' Prints font sample sheets, producing one page for each selected sheet layout for each font in
' pFontsToPrint. Before each page, QueryPageSettings builds a new oPDL for the font at _FontIndex,
' lazily loads that font's string data, takes the next sheet from the selection, reads its XML,
' and applies its margins to the page. PrintPage then draws that prepared PDL. Once the selection
' reports all sheets printed, it moves _FontIndex to the next font, and it stops after the last
' font. The two handlers share _FontIndex, _CurrentFont, _FontSheet and pCurrentPage, so
' QueryPageSettings must run before each PrintPage. With nothing selected, a single message page
' is printed instead.
Option Strict Off
Option Explicit On


Imports ueManager
Imports System.Drawing
Imports System.Drawing.Drawing2D
Imports System.Drawing.Printing
Imports System.ComponentModel


Imports System.IO
Imports System.Web
Imports System.Xml.XPath
Imports System.Xml.Serialization
Imports System.Threading.Thread
Namespace WelteRia
Public Class cPrintSample : Inherits cPrintBase

#Region "   Declarations"
    Public Event EndPrint(ByVal PageCount As Integer)
    Public Event StatusMessage(ByVal pMessage As String, ByVal pPercentComplete As Integer)

    ''' <summary>
    ''' Sheet currently being printed, replaced from the selection before every page and used for
    ''' the watermark text.
    ''' </summary>
    Private _FontSheet As cFontSheet
    Private _PrintSelection As cFontSheetCollection

    Private _FontIndex As Integer = 0
    ''' <summary>
    ''' Font for the current page, set in QueryPageSettings and read by DrawPage for the status
    ''' message.
    ''' </summary>
    Private _CurrentFont As cFontFamily

#End Region

#Region "   Constructors"
    Public Sub New()
        MyBase.New()
        Document.DocumentName = "Printer's Apprentice - Font Sample Sheet"
    End Sub
#End Region

#Region "   Properties"
    Public Property pFontSheet() As cFontSheet
        Get
            Return _FontSheet
        End Get
        Set(ByVal Value As cFontSheet)
            _FontSheet = Value
        End Set
    End Property

    Public Property pPrintSelection() As cFontSheetCollection
        Get
            Return _PrintSelection
        End Get
        Set(ByVal Value As cFontSheetCollection)
            _PrintSelection = Value
        End Set
    End Property

    ''' <summary>
    ''' Every font gets every selected sheet, so 5 fonts with 3 selected sheets give 5 × 3 = 15
    ''' pages.
    ''' </summary>
    Public ReadOnly Property pPageCountEstimate() As Integer
        Get
            Return (pFontsToPrint.Count * pPrintSelection.SelectedCount)
        End Get
    End Property

#End Region

#Region "   DocumentEvents"

    Protected Overrides Sub myDoc_QueryPageSettings(ByVal sender As Object, ByVal e As System.Drawing.Printing.QueryPageSettingsEventArgs) Handles myDoc.QueryPageSettings
        Dim mPageOptions As cPageOptions
        Dim mFontFile As cTrueTypeInfo = Nothing
        Dim mInfoString As String
        ' Without a selection, no PDL is built and pFontsToPrint is not touched; PrintPage then
        ' draws the message page and ends the job.
        If Not _PrintSelection.HasSelection Then Exit Sub

        If Not oPDL Is Nothing Then oPDL.Dispose()
        oPDL = New cSampleSheetPDL
        _CurrentFont = pFontsToPrint.Item(_FontIndex)

        ' String data is loaded once per font and cached on the font family object, so later
        ' sheets for the same font reuse it. TrueType and OpenType data is read from the font
        ' file, an Amiga system font gets a new empty data object, and any other type is left as
        ' Nothing.
        If _CurrentFont.oFontStringData Is Nothing Then
            Select Case _CurrentFont.nFontType
                Case WelteRia.FontType.TrueType, WelteRia.FontType.OpenType
                    mFontFile = New cTrueTypeInfo
                    mFontFile.TrueTypeFile = _CurrentFont.sFontFile
                    mFontFile.RefreshFontInfo()
                    _CurrentFont.oFontStringData = mFontFile.FontStringData
                    mFontFile = Nothing
                Case WelteRia.FontType.AmigaSystem
                    _CurrentFont.oFontStringData = New cFontStringData
            End Select
        End If


        ' Incremented here rather than in PrintPage, so the page number given to the PDL and shown
        ' in the status message is that of the page about to be drawn.
        pCurrentPage += 1
        mPageOptions = New cPageOptions
        With mPageOptions
            .PrintedOutputType = PrintedOutputType.SampleSheet
            .IncludeFontNameInInfoString = False
            .DrawTextBounds = pPrintTextBounds
            .CharacterSet = pCharacterSet
        End With
        mInfoString = _CurrentFont.sFullName


        oPDL.PageOptions = mPageOptions
        oPDL.CurrentPage = pCurrentPage
        oPDL.oFontFamily = _CurrentFont
        ' The selection hands out sheets in turn; PrintPage checks AllSheetsBeenPrinted to know
        ' when the current font has received every selected sheet.
        _FontSheet = _PrintSelection.GetNextSampleSheet
        oPDL.FileName = _FontSheet.Path
        oPDL.ReadXML()
        ' The PDL's margins are applied to this page's settings and to the document defaults, so
        ' each sheet can carry its own margins, and OriginAtMargins places the drawing origin at
        ' the top-left margin corner.
        e.PageSettings.Margins = New Margins(oPDL.Margins.Left, oPDL.Margins.Right, oPDL.Margins.Top, oPDL.Margins.Bottom)
        myDoc.DefaultPageSettings.Margins = New Margins(oPDL.Margins.Left, oPDL.Margins.Right, oPDL.Margins.Top, oPDL.Margins.Bottom)
        myDoc.OriginAtMargins = True

    End Sub

    ''' <summary>
    ''' Only counters are reset here; the PDL is created per page in QueryPageSettings, because
    ''' every page can use a different font and sheet.
    ''' </summary>
    Protected Overrides Sub myDoc_BeginPrint(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintEventArgs) Handles myDoc.BeginPrint
        pCurrentPage = 0
        pPageCount = 0
        _FontIndex = 0
        myDoc.OriginAtMargins = True

    End Sub

    Protected Overrides Sub myDoc_PrintPage(ByVal sender As Object, ByVal e As PrintPageEventArgs) Handles myDoc.PrintPage

        If Not _PrintSelection.HasSelection Then
            NoSelectionDrawPage(e)
            e.HasMorePages = False
            Exit Sub
        End If

        DrawPage(e)
        ' For example, with 2 fonts and 3 selected sheets, pages 1–3 use font 0. After page 3 all
        ' sheets are printed, so _FontIndex becomes 1 and the flags are cleared. After page 6,
        ' _FontIndex becomes 2, which equals the count, so no more pages are requested.
        If _PrintSelection.AllSheetsBeenPrinted Then
            _FontIndex += 1
            _PrintSelection.ResetPrintFlags()
        End If
        pPageCount += 1
        If _FontIndex = pFontsToPrint.Count Then
            e.HasMorePages = False
        Else
            e.HasMorePages = True
        End If

    End Sub

    Protected Overrides Sub myDoc_EndPrint(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintEventArgs) Handles myDoc.EndPrint
        RaiseEvent EndPrint(pPageCount)
    End Sub

    Private Sub NoSelectionDrawPage(ByVal e As PrintPageEventArgs)

        Dim g As Graphics = e.Graphics
        Dim dummyFont As Font = New Font("Tahoma", 36, FontStyle.Regular)
        Dim mPageOffsetX As Integer = 0
        Dim mPageOffsetY As Integer = 0

        Dim mDrawStringFormat As StringFormat = New StringFormat
        If pPrintGrid Then mPrintGrid(e)

        Dim x As Single
        Dim y As Single
        Dim Draw_x As Single
        Dim Draw_y As Single
        Dim mPageText As String = "Printer's Apprentice" + vbCrLf + "Please select something to print"

        mDrawStringFormat.Alignment = StringAlignment.Center

        ' x is the horizontal middle of the margin area, and centre alignment centres each line of
        ' the two-line text on it; y is moved up by half the measured height of both lines so the
        ' block is centred vertically.
        x = CSng(e.MarginBounds.Width / 2 + mPageOffsetX)
        y = CSng(e.MarginBounds.Height / 2 + mPageOffsetY)

        Draw_x = x
        Draw_y = y - g.MeasureString(mPageText, dummyFont).Height / 2
        g.DrawString(mPageText, dummyFont, Brushes.Black, Draw_x, Draw_y, mDrawStringFormat)
        ' The font and format are created on each call, so they are disposed here rather than left
        ' to the garbage collector.
        mDrawStringFormat.Dispose()
        dummyFont.Dispose()

    End Sub

    Private Sub DrawPage(ByVal e As PrintPageEventArgs)
        Dim g As Graphics = e.Graphics
        Dim mDoublesided As Boolean = False
        Dim mPercentDone As Integer = 0
        Dim mEstimatedCount As Integer
        Dim mStatusMessage As String = ""
        mEstimatedCount = pPageCountEstimate
        mStatusMessage = "Sample sheet: page {0}, {1}"
        mStatusMessage = String.Format(mStatusMessage, pCurrentPage, _CurrentFont.sFullName)

        ' Progress follows fonts, not pages, so it stays the same across all sheets of one font;
        ' for example, _FontIndex 1 of 4 fonts gives (2/4)*100 = 50.
        mPercentDone = ((_FontIndex + 1) / (pFontsToPrint.Count)) * 100
        Debug.Print(mPercentDone)
        RaiseEvent StatusMessage(mStatusMessage, mPercentDone)

        ' Set to True just above, so the PDL layout is rendered on every page drawn here.
        mDoublesided = True

        If pPrintGrid Then mPrintGrid(e)
        If mDoublesided Then
            oPDL.RenderPDL(e.Graphics)
        End If

        If pPrintWatermark Then mPrintWatermark(e, _FontSheet.Name)

    End Sub

    Private Function PointSizeToDpiSize(ByVal pPointSize As Integer, ByVal pDocument As PrintDocument) As Integer
        Dim mYRes As Integer = pDocument.PrinterSettings.DefaultPageSettings.PrinterResolution.Y
        Dim r As Integer = 0

        r = pPointSize / 72 * mYRes
        Return r
    End Function
    Private Function pX(ByVal pPointX As Integer, ByVal pDocument As PrintDocument) As Integer
        Dim mXRes As Integer = pDocument.PrinterSettings.DefaultPageSettings.PrinterResolution.X
        Dim r As Integer = 0

        r = pPointX / 100 * mXRes
        Return r
    End Function
    Private Function pY(ByVal pPointy As Integer, ByVal pDocument As PrintDocument) As Integer
        Dim mYRes As Integer = pDocument.PrinterSettings.DefaultPageSettings.PrinterResolution.Y
        Dim r As Integer = 0

        r = pPointy / 100 * mYRes
        Return r
    End Function


#End Region    '  document events


#Region "IDisposable Support"
    Private disposedValue As Boolean = False        ' To detect redundant calls

    ' IDisposable
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        ' disposedValue guards against repeated calls; the PDL is released and cleared regardless
        ' of the disposing flag.
        If Not Me.disposedValue Then
            If disposing Then
            End If
            Debug.Print("cPrintSample() = Dispose")
            If Not oPDL Is Nothing Then
                oPDL.Dispose()
                oPDL = Nothing
            End If
        End If
        Me.disposedValue = True
    End Sub

    Public Overloads Sub Dispose()
        ' Put cleanup code in Dispose(ByVal disposing As Boolean) above.
        Dispose(True)
        ' Finalization is suppressed since the explicit call has already freed the PDL.
        GC.SuppressFinalize(Me)
    End Sub
#End Region

End Class
End Namespace
