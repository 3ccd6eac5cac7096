' Prints a multi-page font catalog from one style sheet. BeginPrint resets the counters, builds a
' fresh cSampleSheetPDL from the sheet's file, and loads its XML layout. Each PrintPage call goes
' through DrawCatalog, which renders the layout and a run of fonts starting at _StartIndex. It
' keeps requesting pages while _FontIndex is still below the font count. Style must be set before
' printing starts, because BeginPrint reads its Path and Name. Progress is reported through
' StatusMessage whenever the PDL announces a font change, and EndPrint reports the final page
' count.
Option Strict Off
Option Explicit On

Imports System.Windows.Forms
Imports System.Timers
Imports System.Drawing
Imports System.Drawing.Drawing2D
Imports System.Drawing.Printing
Imports System.Runtime.InteropServices
Imports System.IO


Imports System.Threading.Thread
Namespace WelteRia
Public Class cPrintCatalog : Inherits cPrintBase

#Region "   Constructors"
    Public Sub New()
        MyBase.New()
        Document.DocumentName = "Printer's Apprentice - Font Catalog"
    End Sub
#End Region

#Region "   Declarations"
    Public Event EndPrint(ByVal pPageCount As Integer)
    Public Event StatusMessage(ByVal pMessage As String, ByVal pPercentComplete As Integer)

    ''' <summary>
    ''' Declared WithEvents so that its CurrentFontChange event reaches _PDL_CurrentFontChange. It
    ''' is replaced on every print run and released in Dispose.
    ''' </summary>
    Private WithEvents _PDL As cSampleSheetPDL

    Private _Style As cFontSheet
    ''' <summary>
    ''' Position in pFontsToPrint reached so far. DrawCatalog compares it with the font count after
    ''' rendering, and the status handler uses it to compute progress.
    ''' </summary>
    Private _FontIndex As Integer = 0
    ''' <summary>
    ''' First font index for the current page; after each page it is set to the _FontIndex that the
    ''' page reached.
    ''' </summary>
    Private _StartIndex As Integer = 0
    Private _WaterMark As String = ""
    Private _Title As String = ""

#End Region

#Region "   Document Events"
    Protected Overrides Sub myDoc_BeginPrint(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintEventArgs) Handles myDoc.BeginPrint
        _FontIndex = 0
        _StartIndex = 0
        pPageCount = 0
        pCurrentPage = 0
        myDoc.OriginAtMargins = True

        ' A previous run's PDL is disposed before being replaced, so printing the same object
        ' again does not leave the old one alive.
        If Not _PDL Is Nothing Then _PDL.Dispose()
        _PDL = New cSampleSheetPDL
        _PDL.HostForm = pHostForm
        With pPageOptions
            .PrintedOutputType = PrintedOutputType.Catalog
            .IncludeFontNameInInfoString = False
            .DrawTextBounds = pPrintTextBounds
            .Title = _Title
            .IncludeFontNameInInfoString = True
        End With
        _PDL.PageOptions = pPageOptions
        _PDL.FileName = _Style.Path
        _WaterMark = _Style.Name

        ' Must come after PageOptions and FileName are assigned, since the layout is read from
        ' that file with those options in place.
        _PDL.ReadXML()
    End Sub

    Protected Overrides Sub myDoc_EndPrint(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintEventArgs) Handles myDoc.EndPrint
        RaiseEvent EndPrint(pPageCount)
    End Sub

    Protected Overrides Sub myDoc_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs) Handles myDoc.PrintPage
        Dim mMoreToPrint As Boolean = False

        mMoreToPrint = DrawCatalog(_Style, e)
        ' pPageCount counts pages handed to the printer, while pCurrentPage is advanced inside
        ' DrawCatalog and passed to the PDL.
        pPageCount += 1

        e.HasMorePages = mMoreToPrint
    End Sub

    Protected Overrides Sub myDoc_QueryPageSettings(ByVal sender As Object, ByVal e As System.Drawing.Printing.QueryPageSettingsEventArgs) Handles myDoc.QueryPageSettings

    End Sub

    ''' <summary>
    ''' Renders one catalog page and returns True when fonts remain. For example, with 30 fonts, if
    ''' a page ends with _FontIndex at 12, it returns True and the next page starts at 12; once
    ''' _FontIndex reaches 30 it returns False and the job ends.
    ''' </summary>
    Private Function DrawCatalog(ByVal pStyle As cFontSheet, ByVal e As System.Drawing.Printing.PrintPageEventArgs) As Boolean
        Dim r As Boolean = False
        Dim g As Graphics = e.Graphics
        pCurrentPage += 1
        _PDL.CurrentPage = pCurrentPage
        If pPrintGrid Then mPrintGrid(e)

        ' The page options set in BeginPrint ask for Catalog output. The branch followed, and the
        ' render engine chosen within it, depend on what the PDL reports after reading its XML.
        Select Case _PDL.PrintedOutputType
            Case PrintedOutputType.Catalog
                _PDL.RenderPDL(e.Graphics)
                Select Case _PDL.CalalogRenderEngine
                    Case eCatalogRenderEngine.Original
                        _PDL.RenderCatalogElements(e, pFontsToPrint, _StartIndex, _FontIndex)
                    Case eCatalogRenderEngine.NewEngine
                        _PDL.RenderCatalogElementsNew(e, pFontsToPrint, _StartIndex, _FontIndex)
                End Select
            Case PrintedOutputType.FixedCatalog
                _PDL.RenderFixedCatalogElements(e, pFontsToPrint, _StartIndex, _FontIndex)
        End Select

        If _FontIndex < pFontsToPrint.Count Then
            r = True
            _StartIndex = _FontIndex
        End If


        ' The watermark is drawn last, so it lands on top of the rendered fonts; its text is the
        ' style sheet name captured in BeginPrint.
        If pPrintWatermark Then mPrintWatermark(e, _WaterMark)
        Return r

    End Function

    Private Function PrintDummyPage(ByVal pStyle As CatalogStyles, _
                             ByVal e As System.Drawing.Printing.PrintPageEventArgs) As Boolean

        Dim r As Boolean = False
        Dim mPageText As String = ""
        Dim mFont As Font
        Dim g As Graphics

        Dim x As Single
        Dim y As Single
        Dim Draw_x As Single
        Dim Draw_y As Single
        Dim mPageOffsetX As Integer
        Dim mPageOffsetY As Integer
        Dim mDrawStringFormat As StringFormat


        g = e.Graphics
        mFont = New Font("Tahoma", 36, FontStyle.Regular)
        mPageOffsetX = 0
        mPageOffsetY = 0
        mDrawStringFormat = New StringFormat()

        If pPrintGrid Then mPrintGrid(e)

        mDrawStringFormat.Alignment = StringAlignment.Center

        x = CSng(e.MarginBounds.Width / 2 + mPageOffsetX)
        y = CSng(e.MarginBounds.Height / 2 + mPageOffsetY)

        Draw_x = x
        Draw_y = y - g.MeasureString(mPageText, mFont).Height / 2
        g.DrawString(mPageText, mFont, Brushes.Black, Draw_x, Draw_y, mDrawStringFormat)

        Return r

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

    ''' <summary>
    ''' Builds the progress message each time the PDL moves to a new font. With Option Strict Off
    ''' the division yields a Double that is rounded into the Integer; for example, _FontIndex 0 of
    ''' 3 fonts gives (1/3)*100 = 33.33, reported as 33.
    ''' </summary>
    Private Sub _PDL_CurrentFontChange(ByVal pFontName As String) Handles _PDL.CurrentFontChange
        Dim mPercentDone As Integer = 0
        Dim mStatusMessage As String = "Catalog: page {0}, {1}"

        mStatusMessage = String.Format(mStatusMessage, pCurrentPage, pFontName)
        mPercentDone = ((_FontIndex + 1) / (pFontsToPrint.Count)) * 100

        RaiseEvent StatusMessage(mStatusMessage, mPercentDone)
    End Sub

#End Region

#Region "IDisposable Support"
    Private disposedValue As Boolean = False        ' To detect redundant calls

    ' IDisposable
    Protected Overloads Overrides Sub Dispose(ByVal disposing As Boolean)
        ' disposedValue makes repeated calls harmless. The PDL is released whether or not
        ' disposing is True, and then cleared so a later check sees Nothing.
        If Not Me.disposedValue Then
            If disposing Then
            End If
            Debug.Print("cPrintCatalog() = Dispose")
            If Not _PDL Is Nothing Then _PDL.Dispose()
            _PDL = Nothing

        End If
        Me.disposedValue = True
    End Sub

    Public Overloads Sub Dispose()
        ' Put cleanup code in Dispose(ByVal disposing As Boolean) above.
        Dispose(True)
        ' Finalization is suppressed because the explicit call has already released the PDL.
        GC.SuppressFinalize(Me)
    End Sub
#End Region

End Class
End Namespace
