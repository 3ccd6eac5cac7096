' Prints a font catalog, with the fonts in the inherited pFontsToPrint list laid out over as many
' pages as they need, following one template sheet. BeginPrint resets the counters, builds a fresh
' cSampleSheetPDL from the Style sheet's file and copies its margins to the document. Each
' PrintPage then calls DrawCatalog, which renders the template and the next run of fonts and
' reports whether fonts remain. _StartIndex and _FontIndex carry the position from page to page
' within one job. Style must be set before printing starts, and the renderer's font changes are
' passed on as StatusMessage.
Namespace lorsarex
    Public Class cPrintCatalog
        Inherits cPrintBase
        Implements IDisposable

#Region " Event "

        Public Event EndPrint(ByVal pPageCount As Integer)
        Public Event StatusMessage(ByVal pMsg As String, ByVal pPercent As Integer)

#End Region

#Region " Variables and Constants "

        ''' <summary>
        ''' Template sheet chosen by the caller; its Path is the layout file read in BeginPrint and
        ''' its Name becomes the watermark text.
        ''' </summary>
        Private _Style As cFontSheet
        ''' <summary>
        ''' Rebuilt at the start of each print job; WithEvents lets its CurrentFontChange event
        ''' drive the StatusMessage event.
        ''' </summary>
        Private WithEvents _PDL As cSampleSheetPDL
        ''' <summary>
        ''' After each page _FontIndex is compared with pFontsToPrint.Count, and _StartIndex is
        ''' where the next page's fonts begin.
        ''' </summary>
        Private _FontIndex As Integer = 0
        Private _StartIndex As Integer = 0
        Private _WaterMark As String = ""
        Private _Title As String = ""

#End Region

        ''' <summary>
        ''' Sets the name the print spooler shows for the job.
        ''' </summary>
        Public Sub New()
            With myDoc
                .DocumentName = "Printer's Apprentice - Font Catalog"
            End With
        End Sub

#Region "Printing Routines"

        Protected Overrides Sub myDoc_BeginPrint(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintEventArgs) Handles myDoc.BeginPrint
            ' Counters are reset here because the same object can print more than once; without
            ' this a second job would start past the last font.
            _FontIndex = 0
            _StartIndex = 0
            pPageCount = 0
            pCurrentPage = 0

            myDoc.OriginAtMargins = True

            ' A renderer left over from an earlier job is disposed before a new one takes its
            ' place.
            If _PDL IsNot Nothing Then _PDL.Dispose()
            _PDL = New cSampleSheetPDL
            _PDL.HostForm = pHostForm

            pPageOptions.PrintedOutputType = ePrintedOutputType.Catalog
            pPageOptions.IncludeFontNameInInfoString = False
            pPageOptions.DrawTextBounds = pPrintTextBounds
            pPageOptions.Title = _Title
            ' Only this later assignment takes effect, so catalog pages include the font name in
            ' their info string.
            pPageOptions.IncludeFontNameInInfoString = True

            _PDL.PageOptions = pPageOptions
            _PDL.pHKL = pHKL
            _PDL.FileName = _Style.Path
            _WaterMark = _Style.Name
            ' The template is loaded once per print job and reused for every page. Its margins
            ' are the page's, as DrawTextOnControl places text from them.
            _PDL.ReadXML()
            ' Margins are set once on the default page settings, which every page of the job uses
            ' because QueryPageSettings changes nothing.
            myDoc.DefaultPageSettings.Margins = New Printing.Margins(_PDL.Margins.Left, _PDL.Margins.Right, _PDL.Margins.Top, _PDL.Margins.Bottom)

        End Sub

        Protected Overrides Sub myDoc_EndPrint(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintEventArgs) Handles myDoc.EndPrint
            ' Reports the number of pages PrintPage produced in this job.
            RaiseEvent EndPrint(pPageCount)
        End Sub
        Protected Overrides Sub myDoc_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles myDoc.PrintPage

            Dim r As Boolean = False

            r = DrawCatalog(_Style, e)
            pPageCount += 1
            ' DrawCatalog's answer decides whether the print system asks for another page.
            e.HasMorePages = r

        End Sub
        ''' <summary>
        ''' Left empty, so each page keeps the margins BeginPrint placed on the default page
        ''' settings.
        ''' </summary>
        Protected Overrides Sub myDoc_QueryPageSettings(ByVal sender As Object, ByVal e As System.Drawing.Printing.QueryPageSettingsEventArgs) Handles myDoc.QueryPageSettings
        End Sub


        Private Function DrawCatalog(ByVal pStyle As cFontSheet, ByVal e As System.Drawing.Printing.PrintPageEventArgs) As Boolean

            Dim showAgainMe As Boolean = False
            Dim g As Graphics = e.Graphics

            ' The page number advances before rendering, so the renderer is given this page's
            ' number.
            pCurrentPage += 1
            _PDL.CurrentPage = pCurrentPage

            If pPrintGrid = True Then mPrintGrid(e)

            ' Chooses by the renderer's output type as it stands after ReadXML; the Catalog case
            ' draws the template and then the font entries with the engine the template names,
            ' while FixedCatalog draws only its own elements.
            Select Case _PDL.PrintedOutputType
                Case ePrintedOutputType.Catalog
                    _PDL.RenderPDL(e.Graphics)
                    Select Case _PDL.CalalogRenderEngine
                        Case eCatalogRenderEngine.Standard
                            _PDL.RenderCatalogElements(e, pFontsToPrint, _StartIndex, _FontIndex)
                        Case eCatalogRenderEngine.Simplified
                            _PDL.RenderCatalogElementsNew(e, pFontsToPrint, _StartIndex, _FontIndex)
                    End Select
                Case ePrintedOutputType.FixedCatalog
                    _PDL.RenderFixedCatalogElements(e, pFontsToPrint, _StartIndex, _FontIndex)
            End Select
            ' Example: with 40 fonts, if _FontIndex stands at 24 after rendering, the next page
            ' starts at 24; once it reaches 40 no page follows.
            If _FontIndex < pFontsToPrint.Count Then
                showAgainMe = True
                _StartIndex = _FontIndex
            End If

            ' The watermark is drawn last, over everything else on the page.
            If pPrintWatermark = True Then mPrintWatermark(e, _WaterMark)

            Return showAgainMe


        End Function

        Private Function PrintDummyPage(ByVal pStyle As CatalogStyles, _
                                        ByVal e As System.Drawing.Printing.PrintPageEventArgs) _
                                        As Boolean

            Dim showAgainMe As Boolean = False
            Dim s As String = ""
            Dim g As Graphics = e.Graphics
            Dim f As New Font("Tahoma", 36, FontStyle.Regular)
            Dim WMWidth As Single
            Dim WMHeight As Single
            Dim WMLeft As Single
            Dim WMTop As Single
            Dim x1 As Integer = 0
            Dim y1 As Integer = 0

            If pPrintGrid = True Then mPrintGrid(e)
            Dim wmstringformat As StringFormat = New StringFormat
            wmstringformat.Alignment = StringAlignment.Center

            WMWidth = e.MarginBounds.Width / 2 + x1
            WMHeight = e.MarginBounds.Height / 2 + y1
            WMLeft = WMWidth
            WMTop = WMHeight - g.MeasureString(s, f).Height / 2

            g.DrawString(s, f, Brushes.Black, WMLeft, WMTop, wmstringformat)
            f.Dispose()

            Return showAgainMe

        End Function

        Public Property Style() As cFontSheet
            Get
                Return _Style
            End Get
            Set(ByVal Value As cFontSheet)
                _Style = Value
            End Set
        End Property

        Public Property Title() As String
            Get
                Return _Title
            End Get
            Set(ByVal value As String)
                _Title = value
            End Set
        End Property

#End Region

        Private Sub _PDL_CurrentFontChange(ByVal pFontName As String) Handles _PDL.CurrentFontChange
            Dim Percent As Integer = 0
            Dim msg As String
            msg = "Catalog: page {0}, {1}"
            msg = String.Format(msg, pCurrentPage, pFontName)
            ' VB's / divides in floating point and the Integer assignment rounds: _FontIndex 2
            ' with 8 fonts gives 3 / 8 * 100 = 37.5, stored as 38.
            Percent = (_FontIndex + 1) / pFontsToPrint.Count * 100
            RaiseEvent StatusMessage(msg, Percent)
        End Sub

#Region " IDisposable Support "

        Private disposedValue As Boolean = False        ' To detect redundant calls

        ''' <summary>
        ''' The renderer is released whether or not disposing is True; disposedValue makes any later
        ''' call do nothing.
        ''' </summary>
        Protected Overrides Overloads Sub Dispose(ByVal disposing As Boolean)
            If Not Me.disposedValue Then
                If disposing Then
                End If

                Debug.Print("cPrintCatalog() = Dispose")
                If _PDL IsNot Nothing Then
                    _PDL.Dispose()
                End If
                _PDL = Nothing
            End If
            Me.disposedValue = True
        End Sub

        ' This code added by Visual Basic to correctly implement the disposable pattern.
        Public Overloads Sub Dispose() Implements IDisposable.Dispose
            ' Do not change this code.  Put cleanup code in Dispose(ByVal disposing As Boolean) above.
            Dispose(True)
            ' Finalization is suppressed once cleanup has run.
            GC.SuppressFinalize(Me)
        End Sub

#End Region

    End Class
End Namespace
