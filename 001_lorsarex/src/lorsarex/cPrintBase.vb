' Base class for print jobs: it owns one PrintDocument, gives it the shared printer settings and a
' cPrintController, and requires each subclass to supply the QueryPageSettings, BeginPrint,
' PrintPage and EndPrint handlers. Subclasses read the option properties (grid, text bounds,
' watermark, page options, fonts to print, character set, keyboard layout, host form) and track
' progress in pCurrentPage and pPageCount. While drawing a page they can call mPrintGrid and
' mPrintWatermark, and they can draw text through DrawPageString, which corrects how Mono scales
' printer text. Dispose releases the PrintDocument.
Imports System.Drawing.Printing

Namespace lorsarex
Public MustInherit Class cPrintBase
    Implements IDisposable
 
#Region "Win32"
    ''' <summary>
    ''' Twenty twips make one point. In this class the value is used only as the 20-unit padding
    ''' added to the watermark box.
    ''' </summary>
    Friend Const TWIPS_PER_POINT As Integer = 20
    ''' <summary>
    ''' These GDI entry points are declared without a charset keyword, so Visual Basic marshals
    ''' strings as ANSI, which matches the A-suffixed aliases used below.
    ''' </summary>
    Friend Declare Function SetTextAlign Lib "gdi32" (ByVal hdc As IntPtr, ByVal wFlags As Integer) As Integer
    Friend Declare Function SetTextColor Lib "gdi32" (ByVal hdc As IntPtr, ByVal crColor As Integer) As Integer
    Friend Declare Function SetBkColor Lib "gdi32" (ByVal hDC As IntPtr, ByVal crColor As Integer) As Integer
    Friend Declare Function SetBkMode Lib "gdi32" (ByVal hDC As IntPtr, ByVal nBkMode As Integer) As Integer
    Friend Declare Function CreateFontIndirect Lib "gdi32" Alias "CreateFontIndirectA" (ByRef pLogfont As ENUMLOGFONT) As Integer
    Friend Declare Function SelectObject Lib "gdi32" (ByVal hdc As IntPtr, ByVal hObject As Integer) As Integer
    Friend Declare Function DeleteObject Lib "gdi32" (ByVal hObject As Integer) As Integer
    Friend Declare Function TextOut Lib "gdi32" Alias "TextOutA" (ByVal hdc As IntPtr, ByVal x As Integer, ByVal y As Integer, ByVal lpString As String, ByVal nCount As Integer) As Integer
    Friend Declare Function GetWindowDC Lib "user32" (ByVal hWnd As IntPtr) As IntPtr
    Friend Const LF_FACESIZE As Byte = 32
    Friend Const LF_FULLFACESIZE As Byte = 64
    Friend Declare Function SetMapMode Lib "gdi32" (ByVal hdc As IntPtr, ByVal nMode As Integer) As Integer
    Friend Declare Function GetMapMode Lib "gdi32" (ByVal hdc As IntPtr) As Integer
    ''' <summary>
    ''' Text alignment flags for SetTextAlign. TA_TOP and TA_LEFT are both 0, so one horizontal and
    ''' one vertical flag are combined with Or; for example, TA_CENTER Or TA_BASELINE gives 30.
    ''' </summary>
    Friend Const TA_BASELINE As Integer = 24
    Friend Const TA_TOP As Integer = 0
    Friend Const TA_CENTER As Integer = 6
    Friend Const TA_LEFT As Integer = 0
    Friend Const TA_RIGHT As Integer = 2
    Friend Const TA_BOTTOM As Integer = 8

    ''' <summary>
    ''' Values for SetBkMode: TEXT_TRANSPARENT leaves the background under text untouched, and
    ''' TEXT_OPAQUE fills it with the colour set by SetBkColor.
    ''' </summary>
    Friend Const TEXT_TRANSPARENT As Integer = 1
    Friend Const TEXT_OPAQUE As Integer = 2

    ''' <summary>
    ''' GDI mapping modes for SetMapMode. Under MM_TWIPS one logical unit is 1/1440 inch, the unit
    ''' that TWIPS_PER_POINT converts to.
    ''' </summary>
    Friend Const MM_ANISOTROPIC As Integer = 8
    Friend Const MM_ISOTROPIC As Integer = 7
    Friend Const MM_TWIPS As Integer = 6
    Friend Const MM_HIENGLISH As Integer = 5
    Friend Const MM_HIMETRIC As Integer = 3
    Friend Const MM_LOENGLISH As Integer = 4
    Friend Const MM_LOMETRIC As Integer = 2
    Friend Const MM_TEXT As Integer = 1


#End Region

#Region "Print Methods"

    ''' <summary>
    ''' Declared WithEvents so that the Handles clause on myDoc_OriginAtMargins can subscribe to it.
    ''' It is created by field initialization, before the constructor body runs, so the constructor
    ''' can already configure it through Document.
    ''' </summary>
    Protected WithEvents myDoc As New PrintDocument
    Private _Printing As Boolean
    Private _FontsToPrint As New cFontFamilyCollection
    Private _PrintGrid As Boolean = False
    Private _PrintTextBounds As Boolean = False
    Private _PrintWatermark As Boolean = False
    Private _PageCount As Integer = 0
    Private _CurrentPage As Integer = 0
    Private _CharacterSet As eCharacterSet = eCharacterSet.ANSI_CHARSET
    Private _PageOptions As New cPageOptions
    Private _HostForm As frmPrint
    ''' <summary>
    ''' Captured once, when the object is created, so it keeps the input language that was active at
    ''' that moment until pHKL replaces it.
    ''' </summary>
    Private _HKL As IntPtr = InputLanguage.CurrentInputLanguage.Handle

    Public Property pCharacterSet As eCharacterSet
        Get
            Return _CharacterSet
        End Get
        Set(ByVal value As eCharacterSet)
            _CharacterSet = value
        End Set
    End Property

    Public Property pHostForm As frmPrint
        Get
            Return _HostForm
        End Get
        Set(ByVal value As frmPrint)
            _HostForm = value
        End Set
    End Property

    Public Property pHKL As IntPtr
        Get
            Return _HKL
        End Get
        Set(ByVal value As IntPtr)
            _HKL = value
        End Set
    End Property

    Public Property pPrintGrid As Boolean
        Get
            Return _PrintGrid
        End Get
        Set(ByVal value As Boolean)
            _PrintGrid = value
        End Set
    End Property

    Public Property pPrintTextBounds As Boolean
        Get
            Return _PrintTextBounds
        End Get
        Set(ByVal value As Boolean)
            _PrintTextBounds = value
        End Set
    End Property

    Public Property pPrintWatermark As Boolean
        Get
            Return _PrintWatermark
        End Get
        Set(ByVal value As Boolean)
            _PrintWatermark = value
        End Set
    End Property

    Public Property pPageOptions As cPageOptions
        Get
            Return _PageOptions
        End Get
        Set(ByVal value As cPageOptions)
            _PageOptions = value
        End Set
    End Property

    Protected MustOverride Sub myDoc_QueryPageSettings(ByVal sender As Object, ByVal e As QueryPageSettingsEventArgs)

    Protected MustOverride Sub myDoc_BeginPrint(ByVal sender As Object, ByVal e As PrintEventArgs)

    Protected MustOverride Sub myDoc_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs)

    ''' <summary>
    ''' Mono's PrintDocument ignores OriginAtMargins, so the page origin is moved to the margins
    ''' here, as .NET does, before a subclass draws the page. Mono hands every page of a job the
    ''' same Graphics, so the last page's shift is undone first.
    ''' </summary>
    Private Sub myDoc_OriginAtMargins(ByVal sender As Object, ByVal e As PrintPageEventArgs) Handles myDoc.PrintPage
        ' The shift is the margin minus the hard margin because the printer Graphics already
        ' starts at the printable edge. For example, a 100-unit margin with a 25-unit hard margin
        ' moves the origin by 75.
        If myDoc.OriginAtMargins AndAlso Type.GetType("Mono.Runtime") IsNot Nothing Then
            e.Graphics.ResetTransform()
            e.Graphics.TranslateTransform(e.MarginBounds.Left - e.PageSettings.HardMarginX, e.MarginBounds.Top - e.PageSettings.HardMarginY)
        End If
    End Sub


    Protected MustOverride Sub myDoc_EndPrint(ByVal sender As Object, ByVal e As PrintEventArgs)

    Public Property pFontsToPrint As cFontFamilyCollection
        Get
            Return _FontsToPrint
        End Get
        Set(ByVal value As cFontFamilyCollection)
            _FontsToPrint = value
        End Set
    End Property

    Public Property pPrinting As Boolean
        Get
            Return _Printing
        End Get
        Set(ByVal value As Boolean)
            _Printing = value
            ' Mono's preview leaves its own controller on the document, so a print puts ours back.
            If value Then myDoc.PrintController = New cPrintController()
        End Set
    End Property

    Public Property pCurrentPage As Integer
        Get
            Return _CurrentPage
        End Get
        Set(ByVal value As Integer)
            _CurrentPage = value
        End Set
    End Property

    Public Property pPageCount As Integer
        Get
            Return _PageCount
        End Get
        Set(ByVal value As Integer)
            _PageCount = value
        End Set
    End Property

    Friend ReadOnly Property Document As System.Drawing.Printing.PrintDocument
        Get
            Return myDoc
        End Get
    End Property

    Public Sub New()
        Document.PrinterSettings = oGlobal.PrinterSettings
        Document.PrintController = New cPrintController()
    End Sub

    ''' <summary>
    ''' Draws text in its box as the preview does. A printer page of Mono (a dpi above the screen's)
    ''' draws text 100/72 too large and too far from the origin, its 1/100-inch units taken as
    ''' points, while lines go right, and clips the text to where its box would be. There the text
    ''' is scaled back and clipped to its box here.
    ''' </summary>
    Friend Shared Sub DrawPageString(ByVal g As Graphics, ByVal s As String, ByVal f As Font, ByVal b As Brush, ByVal r As RectangleF, ByVal sf As StringFormat)
        ' Outside Mono, or on a Graphics of 96 dpi or less, the text needs no correction and is
        ' drawn directly.
        If Type.GetType("Mono.Runtime") Is Nothing OrElse g.DpiX <= 96 Then
            g.DrawString(s, f, b, r, sf)
            Return
        End If
        ' The saved state is restored at the end. This removes both the clip and the scale, so the
        ' caller's Graphics is left as it was.
        Dim oState As Drawing2D.GraphicsState = g.Save()
        ' A box with zero width or zero height, such as the one mPrintWatermark passes, is not
        ' clipped, because clipping to it would hide all of the text.
        If (sf.FormatFlags And StringFormatFlags.NoClip) = 0 AndAlso r.Width > 0 AndAlso r.Height > 0 Then g.IntersectClip(r)
        ' 0.72 is 72/100, the inverse of the 100/72 error. A box at X = 100 would otherwise land
        ' at about 138.9; scaling brings it back to 100.
        g.ScaleTransform(0.72F, 0.72F)
        ' Copying keeps the caller's StringFormat unchanged. Setting NoClip on the copy stops
        ' Mono's own clip, which falls where the unscaled box would be, so only the clip set above
        ' applies.
        Dim sfNoClip As New StringFormat(sf)
        sfNoClip.FormatFlags = sf.FormatFlags Or StringFormatFlags.NoClip
        g.DrawString(s, f, b, r, sfNoClip)
        g.Restore(oState)
    End Sub

    ''' <summary>
    ''' Draws a ruling over a margin-sized area starting at the Graphics origin: a line every 25
    ''' units, blue where the position is a multiple of 100 and aqua elsewhere, then blue centre
    ''' lines and a blue border. For a margin width of 650, the verticals fall at 0, 25 ... 650,
    ''' with blue at 0, 100 ... 600. Centre positions use CInt, which rounds half to even, so a
    ''' width of 651 puts the vertical centre at 326.
    ''' </summary>
    Sub mPrintGrid(ByVal e As System.Drawing.Printing.PrintPageEventArgs)

        Dim g As System.Drawing.Graphics = e.Graphics
        Dim gpSm As New System.Drawing.Pen(System.Drawing.Color.Aqua, 1)
        Dim gpLg As New System.Drawing.Pen(System.Drawing.Color.Blue, 1)
        Const SHEET_OFFSET_X As Integer = 0
        Const SHEET_OFFSET_Y As Integer = 0
        ' _ptx and _pty stay 0, so every line is placed relative to the current origin, which is
        ' the margin corner when OriginAtMargins applies.
        Dim _ptx As Integer = 0
        Dim _pty As Integer = 0
        Dim iMeSheet As Rectangle

        'get the bounds of the label
        iMeSheet = New Rectangle(SHEET_OFFSET_X + _ptx, SHEET_OFFSET_Y + _pty, e.MarginBounds.Width, e.MarginBounds.Height)

        Dim i As Integer = 0
        Dim j As Integer = 0

        'DRAW VERTICAL LINES
        For i = 0 To e.MarginBounds.Width Step 25
            If ((i Mod 100) = 0) Then
                g.DrawLine(gpLg, i + _ptx, 0 + _pty, i + _ptx, iMeSheet.Height + _pty)
            Else
                g.DrawLine(gpSm, i + _ptx, 0 + _pty, i + _ptx, iMeSheet.Height + _pty)
            End If
        Next


        'DRAW HORIZONTAL LINES
        For j = 0 To e.MarginBounds.Height Step 25
            If ((j Mod 100) = 0) Then
                g.DrawLine(gpLg, iMeSheet.Left, j + _pty, iMeSheet.Right, j + _pty)
            Else
                g.DrawLine(gpSm, iMeSheet.Left, j + _pty, iMeSheet.Right, j + _pty)
            End If

        Next

        g.DrawLine(gpLg, CInt(iMeSheet.Width / 2) + _ptx, iMeSheet.Top, CInt(iMeSheet.Width / 2) + _ptx, iMeSheet.Bottom)
        g.DrawLine(gpLg, iMeSheet.Left, CInt(iMeSheet.Height / 2) + _pty, iMeSheet.Right, CInt(iMeSheet.Height / 2) + _pty)

        g.DrawRectangle(gpLg, iMeSheet)
        gpLg.Dispose()
        gpSm.Dispose()

    End Sub

    ''' <summary>
    ''' Returns at once when oGlobal.IsRegistered is True. Otherwise it draws a fixed multi-line
    ''' notice in 12-point Tahoma, in red inside a white box with a two-band red border, centred on
    ''' the middle of the margin area.
    ''' </summary>
    Sub mPrintWatermark(ByVal e As System.Drawing.Printing.PrintPageEventArgs, ByVal pText As String)

        If oGlobal.IsRegistered = True Then Exit Sub

        Dim sf As New StringFormat
        'Default font for watermark, but this can be customized if you want.
        Dim DrawFont As Font = New Font("Tahoma", 12, FontStyle.Regular)
        Dim _ptx As Integer = 0
        Dim _pty As Integer = 0

        Dim imgBtnWidth_StringSize As Integer
        Dim imgBtnHeight_StringSize As Integer
        Dim centerImgBtn_PointX As Single
        Dim centerImgBtn_PointY As Single
        Dim imgButtonX As Single
        Dim imgButtonY As Single


        Dim myString As String = ""
        myString = "This copy of " & vbCrLf
        myString &= "Printer's Apprentice " & vbCrLf
        myString &= "is for evaluation use only." & vbCrLf
        myString &= "Please visit " & vbCrLf
        myString &= "http://www.vendor.example " & vbCrLf
        myString &= "to purchase a license." & vbCrLf
        myString &= "Purchasing a license will remove this message."

        centerImgBtn_PointX = (e.MarginBounds.Width / 2) + _ptx
        centerImgBtn_PointY = (e.MarginBounds.Height / 2) + _pty


        ' MeasureString returns Single sizes, and storing them in Integer rounds each to the
        ' nearest whole unit.
        imgBtnHeight_StringSize = e.Graphics.MeasureString(myString, DrawFont).Height
        imgBtnWidth_StringSize = e.Graphics.MeasureString(myString, DrawFont).Width

        imgButtonX = centerImgBtn_PointX
        imgButtonY = centerImgBtn_PointY

        sf.Alignment = StringAlignment.Center

        Dim _MyRect As New Rectangle

        ' The box is the text size plus 20 units (TWIPS_PER_POINT), 10 on each side, centred on
        ' the same point. Text 200 wide with a centre of 325 gives X = 215 and width 220.
        _MyRect.X = imgButtonX - ((imgBtnWidth_StringSize / 2) + 10)
        _MyRect.Y = imgButtonY - ((imgBtnHeight_StringSize / 2) + 10)
        _MyRect.Width = imgBtnWidth_StringSize + (TWIPS_PER_POINT)
        _MyRect.Height = imgBtnHeight_StringSize + (TWIPS_PER_POINT)

        Dim _MyPen As New Pen(Color.Red, 4)
        ' The compound array splits the 4-unit stroke into two bands, 0.8 and 2.8 units wide, with
        ' a 0.4-unit gap between them.
        _MyPen.CompoundArray = New Single() {0.0F, 0.2F, 0.3F, 1.0F}
        ' The white fill is painted after the border, so it covers the inner part of the stroke
        ' that overlaps the box.
        e.Graphics.DrawRectangle(_MyPen, _MyRect)
        e.Graphics.FillRectangle(Brushes.White, _MyRect)
        ' With a zero-size box and centred alignment, the text's horizontal centre sits on X and
        ' its top sits half the text height above the centre point. DrawPageString skips clipping
        ' for such a box.
        DrawPageString(e.Graphics, myString, DrawFont, Brushes.Red, New RectangleF(imgButtonX, imgButtonY - (imgBtnHeight_StringSize / 2), 0, 0), sf)

        'Clean things up
        _MyPen.Dispose()
        DrawFont.Dispose()

    End Sub

#End Region

#Region "IDisposable Support"
    Private disposedValue As Boolean ' To detect redundant calls

    ' IDisposable
    Protected Overridable Sub Dispose(ByVal disposing As Boolean)
        ' The owned PrintDocument is released here; the flag records that Dispose ran.
        If Not Me.disposedValue Then
            If disposing Then
                myDoc.Dispose()
            End If
        End If
        Me.disposedValue = True
    End Sub

    ' This code added by Visual Basic to correctly implement the disposable pattern.
    Public Sub Dispose() Implements IDisposable.Dispose
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub
#End Region
End Class
End Namespace
