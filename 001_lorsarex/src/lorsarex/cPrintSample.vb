' Prints font sample sheets, printing each font in pFontsToPrint once on every sheet selected in
' pPrintSelection. Before each page, QueryPageSettings builds a fresh cSampleSheetPDL for the
' current font and the selection's next sheet, loads its layout and applies its margins. PrintPage
' then renders that page and, once every selected sheet has been printed for the font, moves to
' the next font and clears the selection's print flags. _FontIndex and pCurrentPage are the state
' these handlers share, and BeginPrint resets them for each job. With nothing selected, a single
' notice page is printed instead.
Imports System.IO
Imports System.Drawing.Drawing2D
Imports System.Drawing.Printing
Imports System.Drawing.Text
Imports System.Drawing.Imaging

Namespace lorsarex
    Public Class cPrintSample
        Inherits cPrintBase
        Implements IDisposable

#Region "Declaration"

        Private Declare Function DrawText Lib "user32" Alias "DrawTextA" (ByVal hdc As IntPtr, ByVal lpString As String, ByVal nCount As Int32, ByRef rc As RECT, ByVal uFormat As Int32) As Integer
        Private Const DT_WORDBREAK As Int32 = 16

#End Region

#Region "Events"

        Public Event EndPrint(ByVal pPageCount As Integer)
        Public Event StatusMessage(ByVal pMsg As String, ByVal pPercentage As Integer)

#End Region

#Region "Variables and Constants"

        ''' <summary>
        ''' Sheet chosen for the current page; its Name is the watermark text.
        ''' </summary>
        Private _FontSheet As cFontSheet
        Private _FontIndex As Integer = 0
        ''' <summary>
        ''' Font printed on the current page, taken from pFontsToPrint at _FontIndex.
        ''' </summary>
        Private _CurrentFont As cFontFamily
        Private _PrintSelection As cFontSheetCollection

        ''' <summary>
        ''' Renderer for the current page only; QueryPageSettings replaces it before each page, and
        ''' Dispose releases the last one.
        ''' </summary>
        Private oPDL As cSampleSheetPDL

#End Region

#Region "Constructors/Destructors"

        Public Sub New()
            With myDoc
                .DocumentName = "Printer's Apprentice - Font Sample Sheet"
            End With
        End Sub

#End Region

#Region "Properties"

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
        ''' Pages a full job produces: 3 fonts with 2 selected sheets give 6 pages, matching how
        ''' PrintPage advances through fonts and sheets.
        ''' </summary>
        Public ReadOnly Property pPageCountEstimate() As Integer
            Get
                Return pFontsToPrint.Count * pPrintSelection.SelectedCount
            End Get
        End Property

#End Region

#Region "Printing Routines"

        ''' <summary>
        ''' PrintDocument raises this before every PrintPage, so all per-page setup happens here and
        ''' PrintPage only draws.
        ''' </summary>
        Protected Overrides Sub myDoc_QueryPageSettings(ByVal sender As Object, ByVal e As System.Drawing.Printing.QueryPageSettingsEventArgs) Handles myDoc.QueryPageSettings
            Dim oPageOptions As cPageOptions
            Dim sFullName As String

            ' With no selection no renderer is built, and PrintPage prints the notice page
            ' instead.
            If Not _PrintSelection.HasSelection() Then Exit Sub

            ' The previous page's renderer is disposed before the next one is made.
            If Not oPDL Is Nothing Then oPDL.Dispose()
            oPDL = New cSampleSheetPDL

            _CurrentFont = pFontsToPrint(_FontIndex)

            ' The page number advances here rather than in PrintPage, so the renderer is given it
            ' before drawing.
            pCurrentPage += 1

            oPageOptions = New cPageOptions
            oPageOptions.PrintedOutputType = ePrintedOutputType.SampleSheet
            oPageOptions.IncludeFontNameInInfoString = False
            oPageOptions.DrawTextBounds = pPrintTextBounds
            oPageOptions.CharacterSet = pCharacterSet

            sFullName = _CurrentFont.pFullName

            oPDL.PageOptions = oPageOptions
            oPDL.CurrentPage = pCurrentPage
            oPDL.oFontFamily = _CurrentFont
            oPDL.pHKL = pHKL

            ' The sheet is picked after the font, so every selected sheet is printed for one font
            ' before _FontIndex moves on.
            _FontSheet = _PrintSelection.GetNextSampleSheet()

            oPDL.FileName = _FontSheet.Path
            oPDL.ReadXML()

            ' Margins go on this page's settings, which the page about to print uses, and on the
            ' defaults as well.
            e.PageSettings.Margins = New Margins(oPDL.Margins.Left, oPDL.Margins.Right, oPDL.Margins.Top, oPDL.Margins.Bottom)
            Me.myDoc.DefaultPageSettings.Margins = New Margins(oPDL.Margins.Left, oPDL.Margins.Right, oPDL.Margins.Top, oPDL.Margins.Bottom)

            myDoc.OriginAtMargins = True
        End Sub
        Protected Overrides Sub myDoc_BeginPrint(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintEventArgs) Handles myDoc.BeginPrint
            pCurrentPage = 0
            pPageCount = 0
            _FontIndex = 0
            myDoc.OriginAtMargins = True
        End Sub
        Protected Overrides Sub myDoc_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles myDoc.PrintPage

            If Not _PrintSelection.HasSelection() Then
                NoSelectionDrawPage(e)
                e.HasMorePages = False
                Exit Sub
            End If

            DrawPage(e)
            ' When every selected sheet has been printed for this font, the next font begins and
            ' the flags are cleared so every sheet prints again for it.
            If _PrintSelection.AllSheetsBeenPrinted Then
                _FontIndex += 1
                _PrintSelection.ResetPrintFlags()
            End If
            pPageCount += 1

            ' The job ends exactly when _FontIndex has passed the last font; with 2 fonts it stops
            ' after the second font's last sheet.
            If _FontIndex = pFontsToPrint.Count Then
                e.HasMorePages = False
            Else
                e.HasMorePages = True
            End If

        End Sub
        Protected Overrides Sub myDoc_EndPrint(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintEventArgs) Handles myDoc.EndPrint
            RaiseEvent EndPrint(pPageCount)
        End Sub
        Private Sub NoSelectionDrawPage(ByVal e As System.Drawing.Printing.PrintPageEventArgs)

            Dim s As String
            Dim g As Graphics = e.Graphics
            Dim f As New Font("Tahoma", 36, FontStyle.Regular)
            Dim WMWidth As Single
            Dim WMHeight As Single
            Dim WMLeft As Single
            Dim WMTop As Single
            Dim x1 As Integer = 0
            Dim y1 As Integer = 0

            If pPrintGrid = True Then mPrintGrid(e)
            s = "Printer's Apprentice" & vbCrLf & _
                "Please select something to print"
            Dim wmstringformat As StringFormat = New StringFormat
            wmstringformat.Alignment = StringAlignment.Center

            ' Centers the notice in the margin area: with MarginBounds 650 by 900 and a measured
            ' text height of 110, x is 325 (center-aligned on that point) and the top is 450 - 55
            ' = 395, measured from the margin origin.
            WMWidth = e.MarginBounds.Width / 2 + x1
            WMHeight = e.MarginBounds.Height / 2 + y1
            WMLeft = WMWidth
            WMTop = WMHeight - g.MeasureString(s, f).Height / 2

            g.DrawString(s, f, Brushes.Black, WMLeft, WMTop, wmstringformat)
            wmstringformat.Dispose()
            f.Dispose()

        End Sub
        Private Sub DrawPage(ByVal e As System.Drawing.Printing.PrintPageEventArgs)

            Dim g As Graphics = e.Graphics
            Dim showAgainMe As Boolean = False
            Dim msg As String = ""
            Dim Percent As Integer

            msg = "Sample sheet: page {0}, {1}"
            msg = String.Format(msg, pCurrentPage, _CurrentFont.pFullName)

            ' Same rounding as floating-point division: the second of 4 fonts gives 2 / 4 * 100 =
            ' 50.
            Percent = (_FontIndex + 1) / pFontsToPrint.Count * 100
            Debug.Print(CStr(Percent))
            RaiseEvent StatusMessage(msg, Percent)

            showAgainMe = True
            If pPrintGrid = True Then mPrintGrid(e)
            If showAgainMe = True Then
                ' Draws the template that QueryPageSettings loaded for this page's font and sheet.
                oPDL.RenderPDL(e.Graphics)
            End If
            ' The watermark text is the current sheet's name, drawn over the rendered page.
            If pPrintWatermark = True Then mPrintWatermark(e, _FontSheet.Name)


        End Sub

        Private Function PointSizeToDpiSize(ByVal pPointSize As Integer, ByVal pDocument As System.Drawing.Printing.PrintDocument) As Integer
            Dim nDpiY As Integer = pDocument.PrinterSettings.DefaultPageSettings.PrinterResolution.Y

            ' Points are 1/72 inch: 12 points at 600 dpi give 12 / 72 * 600 = 100 device units,
            ' rounded on the Integer return.
            Return (pPointSize / 72) * nDpiY

        End Function
        Private Function pX(ByVal pPointX As Integer, ByVal pDocument As System.Drawing.Printing.PrintDocument) As Integer
            Dim nDpiX As Integer = pDocument.PrinterSettings.DefaultPageSettings.PrinterResolution.X

            ' Takes hundredths of an inch: 250 at 300 dpi gives 2.5 * 300 = 750.
            Return (pPointX / 100) * nDpiX
        End Function
        Private Function pY(ByVal pPointy As Integer, ByVal pDocument As System.Drawing.Printing.PrintDocument) As Integer
            Dim nDpiY As Integer = pDocument.PrinterSettings.DefaultPageSettings.PrinterResolution.Y

            ' The same conversion on the vertical resolution.
            Return (pPointy / 100) * nDpiY
        End Function

#End Region

#Region " IDisposable Support "
        Private disposedValue As Boolean = False        ' To detect redundant calls

        'IDisposable
        Protected Overrides Overloads Sub Dispose(ByVal disposing As Boolean)
            If Not Me.disposedValue Then
                If disposing Then
                End If

                Debug.Print("cPrintSample() = Dispose")
                ' The last page's renderer is released and cleared here.
                If Not oPDL Is Nothing Then
                    oPDL.Dispose()
                    oPDL = Nothing
                End If
            End If
            Me.disposedValue = True
        End Sub

        ' This code added by Visual Basic to correctly implement the disposable pattern.
        Public Overloads Sub Dispose() Implements IDisposable.Dispose
            ' Do not change this code.  Put cleanup code in Dispose(ByVal disposing As Boolean) above.
            Dispose(True)
            GC.SuppressFinalize(Me)
        End Sub
#End Region

    End Class
End Namespace
