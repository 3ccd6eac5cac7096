' Abstract base for a printable document: it owns a PrintDocument, gives it the printer settings
' held by oGlobal and a cPrintController in the constructor, and leaves the four print stages
' (page-settings query, begin, each page, end) to derived classes. Job state such as page
' counters, page options, the fonts to print and the grid, text-bound and watermark flags sits in
' plain properties that derived code reads and writes. mPrintGrid and mPrintWatermark draw onto
' the Graphics of a page's PrintPageEventArgs, and the GDI declarations let derived code draw text
' on a device context directly.
Option Strict On
Imports System.Runtime.InteropServices
Imports System.Windows.Forms
Imports System
Imports System.Drawing.Printing
Imports System.Drawing

Namespace WelteRia
Public MustInherit Class cPrintBase
    Implements IDisposable

#Region "Vars"
    ''' <summary>
    ''' The field initializer runs before the constructor body, so Document is already non-null when
    ''' New assigns its settings; WithEvents lets Handles clauses bind to its events.
    ''' </summary>
    Protected WithEvents myDoc As New Printing.PrintDocument
#End Region

#Region "Class_Events"

    'This class represents the high level printing pub sub class.
    '2013/11/05 - hiding the phc delegates, these should be auto set by the cPrintJobs object..
    Protected MustOverride Sub myDoc_QueryPageSettings(ByVal sender As Object, ByVal e As System.Drawing.Printing.QueryPageSettingsEventArgs)
    ''' <summary>
    ''' Together with the page-settings handler above, derived classes must supply begin, per-page
    ''' and end handlers; in .NET printing, PrintPage sets e.HasMorePages to request another page,
    ''' and EndPrint follows the last page.
    ''' </summary>
    Protected MustOverride Sub myDoc_BeginPrint(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintEventArgs)
    Protected MustOverride Sub myDoc_PrintPage(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintPageEventArgs)
    Protected MustOverride Sub myDoc_EndPrint(ByVal sender As Object, ByVal e As System.Drawing.Printing.PrintEventArgs)

#End Region

#Region "Constants"
    ''' <summary>
    ''' A point is 20 twips, so a 12-point size is 240 twips, the logical unit under MM_TWIPS below.
    ''' </summary>
    Friend Const TWIPS_PER_POINT As Integer = 20
#End Region

#Region "Class_Properties"
    Private _Printing As Boolean
    Private _FontsToPrint As New cFontFamilyCollection
    Private _PrintGrid As Boolean = False
    Private _PrintTextBounds As Boolean = False
    Private _PrintWatermark As Boolean = False
    Public Property pPrintGrid() As Boolean
        Get
            Return _PrintGrid
        End Get
        Set(ByVal value As Boolean)
            _PrintGrid = value
        End Set
    End Property
    Public Property pPrintTextBounds() As Boolean
        Get
            Return _PrintTextBounds
        End Get
        Set(ByVal value As Boolean)
            _PrintTextBounds = value
        End Set
    End Property
    Public Property pPrintWatermark() As Boolean
        Get
            Return _PrintWatermark
        End Get
        Set(ByVal value As Boolean)
            _PrintWatermark = value
        End Set
    End Property

#End Region
#Region "Class_Properties_Public"
    Private _PageCount As Integer = 0
    Private _CurrentPage As Integer = 0
    ''' <summary>
    ''' Page counters start at 0 and the character set defaults to ANSI_CHARSET; nothing in this
    ''' class advances the counters, so they hold whatever derived code writes.
    ''' </summary>
    Private _CharacterSet As eCharacterSet = eCharacterSet.ANSI_CHARSET
    Private _PageOptions As New cPageOptions
    ''' <summary>
    ''' Inheriting classes should have a pageoption object.
    ''' </summary>
    ''' <value>cPageOptions object that the inheriting class keeps</value>
    ''' <returns>the cPageOptions object the inheriting class is keeping</returns>
    ''' <remarks></remarks>
    Public Property pPageOptions() As cPageOptions
        Get
            Return _PageOptions
        End Get
        Set(value As cPageOptions)
            _PageOptions = value
        End Set
    End Property
    ''' <summary>
    ''' for creating any PFC objects needed for printout.
    ''' </summary>
    ''' <value></value>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Public Property pFontsToPrint() As cFontFamilyCollection
        Get
            Return _FontsToPrint
        End Get
        Set(ByVal value As cFontFamilyCollection)
            _FontsToPrint = value
        End Set
    End Property
    Public Property pPrinting() As Boolean
        Get
            Return _Printing
        End Get
        Set(ByVal Value As Boolean)
            _Printing = Value
        End Set
    End Property
    Public Property pCurrentPage() As Integer
        Get
            Return _CurrentPage
        End Get
        Set(ByVal Value As Integer)
            _CurrentPage = Value
        End Set
    End Property
    Public Property pPageCount() As Integer
        Get
            Return _PageCount
        End Get
        Set(ByVal Value As Integer)
            _PageCount = Value
        End Set
    End Property
#End Region
#Region "Properties_Private"

    Private _HostForm As frmPrint
    Public Property pCharacterSet() As eCharacterSet
        Get
            Return _CharacterSet
        End Get
        Set(ByVal value As eCharacterSet)
            _CharacterSet = value
        End Set
    End Property
    Public Property pHostForm() As frmPrint
        Get
            Return _HostForm
        End Get
        Set(ByVal Value As frmPrint)
            _HostForm = Value
        End Set
    End Property

    Friend ReadOnly Property Document() As System.Drawing.Printing.PrintDocument
        Get
            Document = myDoc
        End Get
    End Property

#End Region
 

#Region "Win32API"


#Region "System APIs"

    ''' <summary>
    ''' These are the sizes of the face-name buffers in the GDI LOGFONT and ENUMLOGFONT structures,
    ''' counted in characters including the terminator.
    ''' </summary>
    Friend Const LF_FACESIZE As Byte = 32 ' typedef
    Friend Const LF_FULLFACESIZE As Byte = 64 ' typedef

    ''' <summary>
    ''' Flags for SetTextAlign, combined with Or: TA_TOP and TA_LEFT are 0 and act as the defaults,
    ''' so TA_BASELINE Or TA_CENTER gives 30, which anchors TextOut's point on the baseline at the
    ''' string's horizontal centre.
    ''' </summary>
    Friend Const TA_BASELINE As Integer = 24
    Friend Const TA_TOP As Integer = 0
    Friend Const TA_CENTER As Integer = 6
    Friend Const TA_LEFT As Integer = 0
    Friend Const TA_RIGHT As Integer = 2
    Friend Const TA_BOTTOM As Integer = 8

    Friend Declare Function SetTextAlign Lib "gdi32" (ByVal hdc As IntPtr, ByVal wFlags As Integer) As Integer
    Friend Declare Function SetTextColor Lib "gdi32" (ByVal hdc As IntPtr, ByVal crColor As Integer) As Integer
    Friend Declare Function SetBkColor Lib "gdi32" (ByVal hDC As IntPtr, ByVal crColor As Integer) As Integer
    Friend Const TEXT_TRANSPARENT As Integer = 1
    Friend Const TEXT_OPAQUE As Integer = 2
    Friend Declare Function SetBkMode Lib "gdi32" (ByVal hDC As IntPtr, ByVal nBkMode As Integer) As Integer


    ''' <summary>
    ''' Declare statements without Ansi or Unicode marshal strings as Ansi, which matches the A
    ''' aliases; the font handle returns as Integer, and GDI requires it to be selected out and
    ''' passed to DeleteObject to be released.
    ''' </summary>
    Friend Declare Function CreateFontIndirect Lib "gdi32" Alias "CreateFontIndirectA" (ByRef pLogfont As ENUMLOGFONT) As Integer
    Friend Declare Function SelectObject Lib "gdi32" (ByVal hdc As IntPtr, ByVal hObject As Integer) As Integer
    Friend Declare Function DeleteObject Lib "gdi32" (ByVal hObject As Integer) As Integer

    Friend Declare Function TextOut Lib "gdi32" Alias "TextOutA" (ByVal hdc As IntPtr, ByVal x As Integer, ByVal y As Integer, ByVal lpString As String, ByVal nCount As Integer) As Integer

    Friend Declare Function GetWindowDC Lib "user32" (ByVal hWnd As IntPtr) As IntPtr

    ''' <summary>
    ''' Map-mode values for SetMapMode; under MM_TWIPS one logical unit is one twip and y grows
    ''' upward, so a point one inch down the page is y = -1440.
    ''' </summary>
    Friend Const MM_ANISOTROPIC As Integer = 8 'mapmode is user-defined and can be set to any arbitrary scaling.
    Friend Const MM_ISOTROPIC As Integer = 7
    Friend Const MM_TWIPS As Integer = 6
    Friend Const MM_HIENGLISH As Integer = 5
    Friend Const MM_HIMETRIC As Integer = 3
    Friend Const MM_LOENGLISH As Integer = 4
    Friend Const MM_LOMETRIC As Integer = 2
    Friend Const MM_TEXT As Integer = 1

    Friend Declare Function SetMapMode Lib "gdi32" (ByVal hdc As IntPtr, ByVal nMode As Integer) As Integer
    Friend Declare Function GetMapMode Lib "gdi32" (ByVal hdc As IntPtr) As Integer

#End Region
#End Region

#Region "Public Methods"


    'This draws the odd inch lines that is helpful for gauging certain things.
    Public Sub mPrintGrid(ByVal e As System.Drawing.Printing.PrintPageEventArgs)
        ' The page's Graphics belongs to the print controller and is not disposed here; only the
        ' two pens created below are disposed.
        Dim g As Graphics = e.Graphics
        Dim i As Integer
        Dim j As Integer
        Dim defPen As New Pen(Color.Aqua, 1)
        Dim blkPen As New Pen(Color.Blue, 1)
        i = 0
        j = 0
        ' The grid starts at the graphics origin, not at MarginBounds.Left or Top, and takes the
        ' margin rectangle's size; i and j are zero offsets added to every coordinate.
        Dim gridRect As New Rectangle(0 + i, 0 + j, e.MarginBounds.Width, e.MarginBounds.Height)
        ' Draws a line every 25 units from 0 through the width inclusive, blue at multiples of 100
        ' and aqua otherwise; with MarginBounds in hundredths of an inch that gives quarter-inch
        ' lines, for example a width of 650 gives lines at 0, 25 … 650 with blue at 0 through 600.
        For X As Integer = 0 To e.MarginBounds.Width Step 25
            If X Mod 100 = 0 Then
                g.DrawLine(blkPen, X + i, 0 + j, X + i, gridRect.Height + j)
            Else
                g.DrawLine(defPen, X + i, 0 + j, X + i, gridRect.Height + j)
            End If
        Next X
        For y As Integer = 0 To e.MarginBounds.Height Step 25
            If y Mod 100 = 0 Then
                g.DrawLine(blkPen, gridRect.Left, y + j, gridRect.Right, y + j)
            Else
                g.DrawLine(defPen, gridRect.Left, y + j, gridRect.Right, y + j)
            End If

        Next y
        ' The centre lines use CInt, which rounds halves to even: a width of 651 gives 325.5 and a
        ' line at 326.
        g.DrawLine(blkPen, CInt(gridRect.Width / 2) + i, gridRect.Top, CInt(gridRect.Width / 2) + i, gridRect.Bottom)
        g.DrawLine(blkPen, gridRect.Left, CInt(gridRect.Height / 2) + j, gridRect.Right, CInt(gridRect.Height / 2) + j)
        g.DrawRectangle(blkPen, gridRect)
        blkPen.Dispose()
        defPen.Dispose()
    End Sub
    Public Sub mPrintWatermark(ByVal e As System.Drawing.Printing.PrintPageEventArgs, ByVal pText As String)
        ' When oGlobal.IsRegistered is True, nothing is drawn and nothing is allocated.
        If oGlobal.IsRegistered Then Exit Sub
        Dim s As New StringFormat
        Dim i As Integer
        Dim j As Integer
        Dim x As Single, y As Single
        Dim z As Integer, w As Integer
        Dim x1 As Single, y1 As Single
        Dim wmFont As New Font("Tahoma", 12, FontStyle.Regular)
        i = 0
        j = 0
        Dim r As Rectangle
        Dim myText As String
        Dim wmPen As Pen
        myText = ""
        myText = "This copy of " & vbCrLf
        myText &= "Printer's Apprentice " & vbCrLf
        myText &= "is for evaluation use only." & vbCrLf
        myText &= "Please visit " & vbCrLf
        myText &= "http://www.vendor.example " & vbCrLf
        myText &= "to purchase a license." & vbCrLf
        myText &= "Purchasing a license will remove this message."
        x = CSng((e.MarginBounds.Width / 2) + i)
        y = CSng((e.MarginBounds.Height / 2) + j)
        z = CInt(e.Graphics.MeasureString(myText, wmFont).Height)
        w = CInt(e.Graphics.MeasureString(myText, wmFont).Width)
        x1 = x
        y1 = y
        ' Centre alignment makes DrawString treat x1 as the middle of each line, and subtracting
        ' half the measured height from y1 centres the block vertically on the margin rectangle.
        s.Alignment = StringAlignment.Center
        e.Graphics.DrawString(myText, wmFont, Brushes.DarkGray, x1, CSng(y1 - (z / 2)), s)

        ' The frame pads the measured text by 10 units on every side: with w = 300, z = 120 and an
        ' anchor of (400, 500), the rectangle is X 240, Y 430, width 320, height 140.
        r = New Rectangle
        r.X = CInt((x1 - ((w / 2) + 10)))
        r.Y = CInt((y1 - ((z / 2) + 10)))
        r.Width = CInt(w + 20)
        r.Height = CInt(z + 20)
        wmPen = New Pen(Color.DarkGray, 4)
        ' The compound array splits the 4-wide pen into bands from 0 to 0.2 and from 0.3 to 1 of
        ' its width, so the frame draws as a thin line beside a thick one.
        wmPen.CompoundArray = New Single() {0, 0.2F, 0.3F, 1}
        e.Graphics.DrawRectangle(wmPen, r)
        ' The pen and font made here are disposed; Brushes.DarkGray is a shared stock brush and is
        ' left alone.
        wmPen.Dispose()
        wmFont.Dispose()
    End Sub
#End Region

    Public Sub New()
        MyBase.New()
        ' Every derived instance takes its printer settings from oGlobal and prints through
        ' cPrintController, so oGlobal has to be ready before any print object is constructed.
        Document.PrinterSettings = oGlobal.PrinterSettings
        Document.PrintController = New cPrintController
    End Sub


#Region "IDisposable Support "
    Private disposedValue As Boolean = False        ' To detect redundant calls

    ' IDisposable
    Protected Overridable Overloads Sub Dispose(ByVal disposing As Boolean)
        ' Disposes myDoc on the first explicit Dispose only; later calls do nothing.
        If Not Me.disposedValue Then
            If disposing Then
                myDoc.Dispose()
            End If
        End If
        Me.disposedValue = True
    End Sub

#Region " IDisposable Support "
    ' Do not change or add Overridable to these methods.
    ' Put cleanup code in Dispose(ByVal disposing As Boolean).
    Public Overloads Sub Dispose() Implements IDisposable.Dispose
        ' Do not change this code.  Put cleanup code in Dispose(ByVal disposing As Boolean) above.
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub
#End Region
#End Region
End Class
End Namespace
