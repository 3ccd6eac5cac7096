' Draws an on-screen keyboard as a user control made of five rows of cKey objects. InitArrays
' builds the rows from key codes and label tables, running single-character labels through
' TranslateCharacter for the input layout in _HKL. The Paint handler sizes every key from the
' control width and passes it to DrawKey, which fills, outlines and labels it according to the
' _RedrawKeys, _RedrawLabels and _RedrawBorders flags. RedrawKey lets a caller mirror a real key
' event: it locates the key with FindKey and redraws its outline, or flips the case for Shift and
' Caps Lock. The scheme, font and layout properties either swap drawing tools or rebuild labels,
' and then invalidate the control.
Option Explicit On

Imports System.Runtime.InteropServices
Imports System.Drawing.Drawing2D
Imports System.Security.Permissions


Namespace lorsarex
Partial Public Class ctlKeyboard


    ''' <summary>
    ''' Raw GDI declarations used by DrawTextOnControl, which draws letter keys straight onto the
    ''' device context instead of through GDI+.
    ''' </summary>
    Private Declare Function SetTextAlign Lib "gdi32" _
    (ByVal hdc As IntPtr, ByVal wFlags As Int32) As Int32
    ''' <summary>
    ''' The TA_* values are GDI alignment flags that combine by Or. TA_TOP and TA_LEFT are zero, so
    ''' passing TA_CENTER alone gives a top-centered reference point.
    ''' </summary>
    Private Const TA_BASELINE As Int32 = 24
    Private Const TA_TOP As Int32 = 0
    Private Const TA_CENTER As Int32 = 6
    Private Const TA_LEFT As Int32 = 0
    Private Const TA_RIGHT As Int32 = 2
    Private Const TA_BOTTOM As Int32 = 8

    Private Declare Function SetTextColor Lib "gdi32" (ByVal hdc As IntPtr, ByVal crColor As Int32) As Int32
    ''' <summary>
    ''' Passed to SetBkMode. A transparent background lets the key fill show through behind the
    ''' glyph drawn by TextOut.
    ''' </summary>
    Public Const TEXT_TRANSPARENT As Integer = 1
    Public Const TEXT_OPAQUE As Integer = 2
    Private Declare Function SetBkMode Lib "gdi32" (ByVal hDC As IntPtr, ByVal nBkMode As Int32) As Int32

    ''' <summary>
    ''' Returns a GDI font handle as Int32. The handle is selected with SelectObject and released
    ''' with DeleteObject.
    ''' </summary>
    Private Declare Function CreateFontIndirect Lib "gdi32" Alias "CreateFontIndirectA" (ByRef pLogfont As ENUMLOGFONT) As Int32
    Private Declare Function SelectObject Lib "gdi32" (ByVal hdc As IntPtr, ByVal hObject As Int32) As Int32
    Private Declare Function DeleteObject Lib "gdi32" (ByVal hObject As Int32) As Int32
    ''' <summary>
    ''' The Unicode entry point is bound here, so the nCount argument counts UTF-16 characters.
    ''' </summary>
    Private Declare Unicode Function TextOut Lib "gdi32" Alias "TextOutW" _
    (ByVal hdc As IntPtr, ByVal x As Int32, ByVal y As Int32, ByVal lpString As String, _
    ByVal nCount As Int32) As Int32

    Private Const LF_FACESIZE As Byte = 32
    Private Const LF_FULLFACESIZE As Byte = 64

    ''' <summary>
    ''' Drawing tools for the current color scheme. pColorScheme disposes and replaces them. The
    ''' initial values are the same as the WorkstationBlack case.
    ''' </summary>
    Private nKeyFill As SolidBrush = New SolidBrush(Color.FromArgb(225, 225, 225))
    Private nKeyBorder As Pen = New Pen(Color.DimGray)
    Private nBackFill As SolidBrush = New SolidBrush(Color.LightGray)
    Private nBackBorder As Pen = New Pen(Color.Black)
    Private nBackStartColor As Color = Color.WhiteSmoke
    Private nBackEndColor As Color = Color.DimGray
    ''' <summary>
    ''' Treated as a Boolean by Paint, where any nonzero value selects the gradient background.
    ''' Every scheme in pColorScheme sets it to -1.
    ''' </summary>
    Private bUseGradient As Integer = -1
    ''' <summary>
    ''' Pixels trimmed from each side of a key before it is drawn. Paint resets it from the keyboard
    ''' height on every paint, to 0, 1 or 2.
    ''' </summary>
    Private nKeySpacing As Integer = 2
    ''' <summary>
    ''' Remembers the last Shift state seen by RedrawKey, so repeated events with the same state do
    ''' not toggle the case again.
    ''' </summary>
    Private bLastShiftKeyState As eKeyState = eKeyState.Normal
    ''' <summary>
    ''' Each array holds one extra element. Index 0 is an empty placeholder, and the rows use
    ''' indices 1 to 14, 1 to 14, 1 to 13, 1 to 12 and 1 to 8.
    ''' </summary>
    Private aKeys1(15) As cKey
    Private aKeys2(15) As cKey
    Private aKeys3(14) As cKey
    Private aKeys4(13) As cKey
    Private aKeys5(9) As cKey
    ''' <summary>
    ''' Label tables, unshifted and shifted, indexed like the aKeys arrays. Entries of exactly one
    ''' character are replaced by layout translation in InitArrays. Longer entries and empty entries
    ''' are used as given.
    ''' </summary>
    Private aRow1() As String = {"", "`", "1", "2", "3", "4", "5", "6", "7", "8", "9", "0", "-", "=", "Bksp"}
    Private aRow1u() As String = {"", "~", "!", "@", "#", "$", "%", "^", "&", "*", "(", ")", "_", "+", "Bksp"}
    Private aRow2() As String = {"", "Tab", "q", "w", "e", "r", "t", "y", "u", "i", "o", "p", "[", "]", "\"}
    Private aRow2u() As String = {"", "Tab", "Q", "W", "E", "R", "T", "Y", "U", "I", "O", "P", "{", "}", "|"}
    Private aRow3() As String = {"", "Caps", "a", "s", "d", "f", "g", "h", "j", "k", "l", ";", "'", "Enter"}
    Private aRow3u() As String = {"", "Caps", "A", "S", "D", "F", "G", "H", "J", "K", "L", ":", ControlChars.Quote, "Enter"}
    Private aRow4() As String = {"", "Shift", "z", "x", "c", "v", "b", "n", "m", ",", ".", "/", "Shift"}
    Private aRow4u() As String = {"", "Shift", "Z", "X", "C", "V", "B", "N", "M", "<", ">", "?", "Shift"}
    ''' <summary>
    ''' Row 5 uses one table for both cases. The empty entries at indices 4 and 7 are the space bar
    ''' and the key coded Apps, which show no label.
    ''' </summary>
    Private aRow5() As String = {"", "Ctrl", "Win", "Alt", "", "Alt", "Win", "", "Ctrl"}
    Private nFontHandle As Integer = 0
    ''' <summary>
    ''' Seeded from the real Caps Lock state. Every label choice in Paint reads this flag.
    ''' </summary>
    Private _UpperCase As Boolean = Control.IsKeyLocked(Keys.CapsLock)
    Private _ColorScheme As eKeyboardColorScheme = eKeyboardColorScheme.WorkstationBlack
    ''' <summary>
    ''' Face used for the display font in Paint. If creating that font throws, Paint falls back to
    ''' the dialog font.
    ''' </summary>
    Private _FontName As String = SystemFonts.DialogFont.Name
    ''' <summary>
    ''' LOGFONT data for DrawTextOnControl. That method overwrites the height, width and character
    ''' set on each call, so those fields do not survive between draws.
    ''' </summary>
    Private _EnumLogFont As ENUMLOGFONT
    Private _FontFamily As cFontFamily

    ''' <summary>
    ''' Flags that gate the fill, label and border stages of DrawKey. The _Save copies hold one
    ''' snapshot for SaveState and RestoreState.
    ''' </summary>
    Private _RedrawKeys As Boolean = True
    Private _RedrawLabels As Boolean = True
    Private _RedrawBorders As Boolean = True
    Private _SaveRedrawKeys As Boolean = True
    Private _SaveRedrawLabels As Boolean = True
    Private _SaveRedrawBorders As Boolean = True
    ''' <summary>
    ''' Outer rectangle of the keyboard as laid out by the last Paint, read by pBitmap. It stays
    ''' empty until the first paint.
    ''' </summary>
    Private _KeyboardRect As Rectangle = New Rectangle
    ''' <summary>
    ''' Input locale handle passed to TranslateCharacter, so the labels follow this layout rather
    ''' than a fixed one.
    ''' </summary>
    Private _HKL As IntPtr = InputLanguage.CurrentInputLanguage.Handle

    ''' <summary>
    ''' Returns a new bitmap cropped to the drawn keyboard. The whole control is rendered first, and
    ''' then only the keyboard area is copied. The caller owns the result.
    ''' </summary>
    Public ReadOnly Property pBitmap() As Bitmap
        Get
            Dim bitMapWidth As Integer = Me.Width
            Dim bitMapHeight As Integer = Me.Height
            Dim bmp As New Bitmap(bitMapWidth, bitMapHeight)
            Dim offset As Integer = 100
            ' The keyboard rectangle is grown by one pixel on each side so the outline pixels are
            ' kept. With an unpainted control, _KeyboardRect is empty and the result is 2 by 2
            ' pixels.
            Dim ctlBounds As Rectangle = New Rectangle(_KeyboardRect.Left - 1, _
                                                       _KeyboardRect.Top - 1, _
                                                       _KeyboardRect.Width + 2, _
                                                       _KeyboardRect.Height + 2)

            ' Draw the control onto the bitmap.
            Me.DrawToBitmap(bmp, New Rectangle(0, 0, Me.Width, Me.Height))


            ' The second bitmap is sized to the crop, so DrawImage maps the source rectangle
            ' one-to-one onto it.
            bitMapWidth = ctlBounds.Width
            bitMapHeight = ctlBounds.Height
            Dim src As Bitmap = New Bitmap(bitMapWidth, bitMapHeight)
            Dim grph As Graphics = Graphics.FromImage(src)

            ' Draw the bitmap onto a separate bitmap (which excludes whitespace, and is specifically sized)
            grph.DrawImage(bmp, New Rectangle(0, 0, ctlBounds.Width, ctlBounds.Height), ctlBounds, GraphicsUnit.Pixel)

            ' The full-size intermediate bitmap is released here. Only src leaves the property.
            grph.Dispose()
            bmp.Dispose()

            ' Return this new, trimmed bitmap
            Return src
        End Get
    End Property

    ''' <summary>
    ''' Changing the layout rebuilds every key through InitArrays, so labels are translated again
    ''' for the new locale before the repaint.
    ''' </summary>
    Public Property pHKL() As IntPtr
        Get
            Return _HKL
        End Get
        Set(ByVal value As IntPtr)
            _HKL = value
            Call InitArrays()
            Call Invalidate()
        End Set
    End Property
    ''' <summary>
    ''' Stores the LOGFONT used for letter keys.
    ''' </summary>
    Public Property pApiFont() As ENUMLOGFONT
        Get
            Return _EnumLogFont
        End Get
        Set(ByVal value As ENUMLOGFONT)
            _EnumLogFont = value
            ' Forces quality 5, the GDI CLEARTYPE_QUALITY value, whatever the caller supplied.
            _EnumLogFont.elfLogFont.lfQuality = 5
        End Set
    End Property
    Public Property pFontFamily() As cFontFamily
        Get
            Return _FontFamily
        End Get
        Set(ByVal value As cFontFamily)
            _FontFamily = value

        End Set
    End Property
    ''' <summary>
    ''' Sets the case used for labels.
    ''' </summary>
    Public Property pUpperCase() As Boolean
        Get
            Return _UpperCase
        End Get
        Set(ByVal value As Boolean)
            _UpperCase = value
            ' The Caps key's pressed look follows the real Caps Lock state, not the value assigned
            ' here.
            aKeys3(1).Keystate = CType(IIf(Control.IsKeyLocked(Keys.CapsLock), eKeyState.Pressed, eKeyState.Normal), eKeyState)
            Invalidate()
        End Set
    End Property
    ''' <summary>
    ''' The new face takes effect on the next Paint, because the display font is created there.
    ''' </summary>
    Public Property pFontName() As String
        Get
            Return _FontName
        End Get
        Set(ByVal value As String)
            _FontName = value
            ' SaveState and RestoreState put the three redraw flags back to their previous values
            ' after the Invalidate request.
            SaveState()

            _RedrawLabels = True
            _RedrawKeys = False

            Invalidate()
            RestoreState()

        End Set
    End Property
    ''' <summary>
    ''' Untyped properties. CBool converts whatever is assigned, so a value that cannot convert to
    ''' Boolean throws.
    ''' </summary>
    Public Property pRedrawKeys()
        Get
            Return _RedrawKeys
        End Get
        Set(ByVal value)
            _RedrawKeys = CBool(value)
        End Set
    End Property
    Public Property pRedrawLabels()
        Get
            Return _RedrawLabels
        End Get
        Set(ByVal value)
            _RedrawLabels = CBool(value)
        End Set
    End Property
    Public Property pRedrawBorders()
        Get
            Return _RedrawBorders
        End Get
        Set(ByVal value)
            _RedrawBorders = CBool(value)
        End Set
    End Property
    ''' <summary>
    ''' Replaces the brushes, pens and gradient colors used by Paint and DrawKey.
    ''' </summary>
    Public Property pColorScheme() As eKeyboardColorScheme
        Get
            Return _ColorScheme
        End Get
        Set(ByVal value As eKeyboardColorScheme)
            ' Each named case disposes the old tools before creating new ones. Case Else keeps the
            ' current tools but still stores the value.
            Select Case value
                Case eKeyboardColorScheme.Blue
                    DisposeSchemeTools()
                    nKeyFill = New SolidBrush(Color.FromArgb(131, 169, 199))
                    nKeyBorder = New Pen(Color.FromArgb(5, 40, 68))
                    nBackFill = New SolidBrush(Color.White)
                    nBackBorder = New Pen(Color.FromArgb(5, 40, 68))
                    nBackStartColor = Color.SkyBlue
                    nBackEndColor = Color.FromArgb(49, 97, 135)
                    bUseGradient = -1
                Case eKeyboardColorScheme.BlackWhite
                    DisposeSchemeTools()
                    nKeyFill = New SolidBrush(Color.White)
                    nKeyBorder = New Pen(Color.Black)
                    nBackFill = New SolidBrush(Color.White)
                    nBackBorder = New Pen(Color.Black)
                    nBackStartColor = Color.White
                    nBackEndColor = Color.WhiteSmoke
                    bUseGradient = -1
                Case eKeyboardColorScheme.OfficeBeige
                    DisposeSchemeTools()
                    nKeyFill = New SolidBrush(Color.GhostWhite)
                    nKeyBorder = New Pen(Color.DarkGray)
                    nBackFill = New SolidBrush(Color.Cornsilk)
                    nBackBorder = New Pen(Color.DarkGray)
                    nBackStartColor = Color.GhostWhite
                    nBackEndColor = Color.LightGray
                    bUseGradient = -1
                Case eKeyboardColorScheme.WorkstationBlack
                    DisposeSchemeTools()
                    nKeyFill = New SolidBrush(Color.FromArgb(225, 225, 225))
                    nKeyBorder = New Pen(Color.DimGray)
                    nBackFill = New SolidBrush(Color.LightGray)
                    nBackBorder = New Pen(Color.Black)
                    nBackStartColor = Color.WhiteSmoke
                    nBackEndColor = Color.DimGray
                    bUseGradient = -1
                Case Else
            End Select
            ' Invalidate only queues a repaint, so storing _ColorScheme after it still happens
            ' before Paint runs.
            Invalidate()
            _ColorScheme = value
        End Set
    End Property
    ''' <summary>
    ''' Disposes the four tools owned by the current scheme. Callers must assign fresh tools right
    ''' after, since Paint and DrawKey use these fields.
    ''' </summary>
    Private Sub DisposeSchemeTools()
        nKeyFill.Dispose()
        nKeyBorder.Dispose()
        nBackFill.Dispose()
        nBackBorder.Dispose()
    End Sub
    ''' <summary>
    ''' The key arrays are built in the constructor because Paint indexes them on the very first
    ''' paint.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
        InitArrays()
    End Sub
    Private Sub ctlKeyboard_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' Reads the Caps Lock state again at load time, in case it changed after the field was
        ' initialized.
        _UpperCase = Control.IsKeyLocked(Keys.CapsLock)

    End Sub
    ''' <summary>
    ''' Lays out and draws the whole keyboard. The size is derived from the control width, the
    ''' background is drawn, fonts are sized from one key unit, and each row is drawn left to right.
    ''' Key rectangles are written back into the cKey objects, so RedrawKey can draw a single key
    ''' later in the same place.
    ''' </summary>
    Private Sub ctlKeyboard_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles MyBase.Paint
        Dim pG As Graphics = e.Graphics
        Dim nWidth As Integer = Me.Width
        Dim nHeight As Integer = Me.Height
        Dim nCenterX As Integer = CInt(Me.Width / 2)
        Dim nCenterY As Integer = CInt(Me.Height / 2)
        Dim nMargin As Integer = 20
        Dim nText As String = ""
        Dim nUnitWidth As Integer
        Dim nDisplayFont As Font = Nothing
        Dim nLabelFont As Font = Nothing
        Dim nWingDings As Font = Nothing
        Dim nKeyFont As Font = Nothing
        Dim nReturnValue As Integer

        ' Example: a control 640 pixels wide gives a keyboard width of 600, a centering height of
        ' 200 and a key unit of 40 pixels.
        Dim nKeyboardWidth As Integer = nWidth - (nMargin * 2)
        Dim nKeyboardHeight As Integer = CInt(nKeyboardWidth / 3)
        Dim nKeyboardRect As New Rectangle

        ' One key unit is a fifteenth of the keyboard width. It serves as both key height and
        ' standard key width.
        Dim nUnitHeight As Integer = CInt(nKeyboardWidth / 15)
        Dim nKeyRect As New Rectangle

        Dim nLeft, nTop, nX, nY, nRight1 As Integer
        Dim ckey As cKey = Nothing
        Dim ctl As ctlTabKeyboard = Nothing
        Dim nValue As Integer
        Dim nDisplayFontSize, nLabelFontSize As Integer

        ' If the parent is not a ctlTabKeyboard, the cast throws and ctl stays Nothing, so the
        ' overlap check below is skipped.
        Try
            If Not IsNothing(Me.Parent) Then
                ctl = CType(Me.Parent, ctlTabKeyboard)
            End If
        Catch ex As Exception
            ctl = Nothing
        End Try
        With pG
            .SmoothingMode = SmoothingMode.HighQuality
            .TextRenderingHint = Drawing.Text.TextRenderingHint.ClearTypeGridFit

            ' The keyboard is centered in the control, using width / 3 as the height at this
            ' stage.
            nKeyboardRect.X = CInt(nCenterX - (nKeyboardWidth / 2))
            nKeyboardRect.Y = CInt(nCenterY - (nKeyboardHeight / 2))
            nKeyboardRect.Width = nKeyboardWidth
            nKeyboardRect.Height = nKeyboardHeight

            nLeft = nKeyboardRect.Left
            nTop = nKeyboardRect.Top
            ' Keeps the keyboard top at least 10 pixels below the parent's cboKeyboard combo. The
            ' parent's coordinates are converted by subtracting this control's Top.
            If Not IsNothing(ctl) Then
                nValue = ctl.cboKeyboard.Top - Me.Top
                If nKeyboardRect.Y + Me.Top < ctl.cboKeyboard.Bottom + 10 Then
                    nKeyboardRect.Y = ctl.cboKeyboard.Bottom + 10 - Me.Top
                    nTop = nKeyboardRect.Top
                End If
            End If


            ' The rectangle is enlarged by 6 pixels on each side and resized to exactly 15 by 5
            ' units. With a 40 pixel unit it becomes 612 by 212.
            nKeyboardRect.X -= 6
            nKeyboardRect.Y -= 6
            nKeyboardRect.Width = (nUnitHeight * 15) + 12
            nKeyboardRect.Height = (nUnitHeight * 5) + 12
            ' The layout is saved here for pBitmap.
            _KeyboardRect = nKeyboardRect
            If bUseGradient Then
                Dim grLinear As LinearGradientBrush = New LinearGradientBrush(nKeyboardRect, nBackStartColor, nBackEndColor, LinearGradientMode.Vertical)
                DrawRect(pG, nKeyboardRect, grLinear, nBackBorder)
                grLinear.Dispose()
                grLinear = Nothing
            Else
                DrawRect(pG, nKeyboardRect, nBackFill, nBackBorder)
            End If

            ' The gap between keys shrinks on small keyboards. A height of 212 gives a spacing of
            ' 2, and a height of 100 or less gives no gap.
            Select Case True
                Case nKeyboardRect.Height > 0 And nKeyboardRect.Height <= 100
                    nKeySpacing = 0
                Case nKeyboardRect.Height > 100 And nKeyboardRect.Height <= 150
                    nKeySpacing = 1
                Case nKeyboardRect.Height > 150
                    nKeySpacing = 2
            End Select
            ' The display font is 12 pixels smaller than a key unit, with a floor of 6. A 40 pixel
            ' unit gives 28.
            nDisplayFontSize = nUnitHeight - 12
            nDisplayFontSize = CInt(IIf(nDisplayFontSize < 6, 6, nDisplayFontSize))

            Try
                nDisplayFont = New Font(_FontName, nDisplayFontSize, FontStyle.Regular, GraphicsUnit.Pixel)
            Catch ex As Exception
                nDisplayFont = New Font(SystemFonts.DialogFont.Name, nDisplayFontSize, FontStyle.Regular, GraphicsUnit.Pixel)

            End Try

            ' Labels for special keys use 40 percent of the display size, with a floor of 6. A
            ' size of 28 gives CInt(11.2) = 11.
            nLabelFontSize = CInt(nDisplayFontSize * 0.4)
            nLabelFontSize = CInt(IIf(nLabelFontSize < 6, 6, nLabelFontSize))
            nLabelFont = New Font(SystemFonts.DialogFont.Name, nLabelFontSize, FontStyle.Regular, GraphicsUnit.Pixel)
            ' If the Wingdings font cannot be created, the dialog font is used, so the Win keys
            ' still get a font.
            Try
                nWingDings = New Font("Wingdings", nLabelFontSize, FontStyle.Regular, GraphicsUnit.Pixel)
            Catch ex As Exception
                nWingDings = New Font(SystemFonts.DialogFont.Name, nLabelFontSize, FontStyle.Regular, GraphicsUnit.Pixel)

            End Try
            'Draw Keyboard
            For X As Integer = 1 To 14
                ckey = aKeys1(X)
                ' Row 1 steps a fixed unit per key. Only the last key, Backspace, is 2 units wide,
                ' so this row ends at exactly 15 units, and that edge becomes nRight1.
                ckey.Rect.X = nLeft + ((X - 1) * nUnitHeight)
                ckey.Rect.Y = nTop
                ckey.Rect.Width = CInt(nUnitHeight * ckey.nKeyWidth)
                ckey.Rect.Height = nUnitHeight
                ' Each key shows its upper or lower label according to _UpperCase. Caps Lock and
                ' Shift both act only through this flag.
                nText = CStr(IIf(_UpperCase, ckey.sUpper, ckey.sLower))
                DrawKey(pG, ckey, nDisplayFont, nLabelFont, nWingDings, nText)
            Next
            ' nRight1 is the right edge of Backspace. The later rows stretch their last key to end
            ' on it.
            nRight1 = ckey.Rect.Right
            nX = nLeft
            nY = nTop + nUnitHeight
            ' Rows 2 to 5 place keys by adding up the actual widths, because their keys vary in
            ' width.
            For X As Integer = 1 To 14
                ckey = aKeys2(X)
                ckey.Rect.X = nX
                ckey.Rect.Y = nY
                ckey.Rect.Width = CInt(nUnitHeight * ckey.nKeyWidth)
                ckey.Rect.Height = nUnitHeight
                ' The last key absorbs any shortfall. For row 3 with a 40 pixel unit, Caps (72)
                ' and 11 keys (440) put Enter at 512, and its 76 pixel width is widened to 88,
                ' ending at 600.
                If X = 14 Then
                    If ckey.Rect.Right = nRight1 Then
                    Else
                        ckey.Rect.Width = nRight1 - ckey.Rect.Left
                    End If
                End If
                nText = CStr(IIf(_UpperCase, ckey.sUpper, ckey.sLower))
                DrawKey(pG, ckey, nDisplayFont, nLabelFont, nWingDings, nText)
                nX += ckey.Rect.Width
            Next
            nX = nLeft
            nY = nTop + (nUnitHeight * 2)
            For X As Integer = 1 To 13
                ckey = aKeys3(X)
                ckey.Rect.X = nX
                ckey.Rect.Y = nY
                ckey.Rect.Width = CInt(nUnitHeight * ckey.nKeyWidth)
                ckey.Rect.Height = nUnitHeight
                If X = 13 Then
                    If ckey.Rect.Right = nRight1 Then
                    Else
                        ckey.Rect.Width = nRight1 - ckey.Rect.Left
                    End If
                End If
                nText = CStr(IIf(_UpperCase, ckey.sUpper, ckey.sLower))

                nKeyFont = CType(IIf(Not ckey.IsSpecialKey, nDisplayFont, nLabelFont), Font)
                DrawKey(pG, ckey, nDisplayFont, nLabelFont, nWingDings, nText)

                nX += ckey.Rect.Width
            Next
            nX = nLeft
            nY = nTop + (nUnitHeight * 3)
            For X As Integer = 1 To 12
                ckey = aKeys4(X)
                ckey.Rect.X = nX
                ckey.Rect.Y = nY
                ckey.Rect.Width = CInt(nUnitHeight * ckey.nKeyWidth)
                ckey.Rect.Height = nUnitHeight
                If X = 12 Then
                    If ckey.Rect.Right = nRight1 Then
                    Else
                        ckey.Rect.Width = nRight1 - ckey.Rect.Left
                    End If
                End If
                nText = CStr(IIf(_UpperCase, ckey.sUpper, ckey.sLower))
                nKeyFont = CType(IIf(Not ckey.IsSpecialKey, nDisplayFont, nLabelFont), Font)

                DrawKey(pG, ckey, nDisplayFont, nLabelFont, nWingDings, nText)
                nX += ckey.Rect.Width
            Next
            nX = nLeft
            nY = nTop + (nUnitHeight * 4)
            ' Row 5 widths add up to 14.8 units, so the right Ctrl key is stretched to meet
            ' nRight1 in the same way.
            For X As Integer = 1 To 8
                ckey = aKeys5(X)
                ckey.Rect.X = nX
                ckey.Rect.Y = nY
                ckey.Rect.Width = CInt(nUnitHeight * ckey.nKeyWidth)
                ckey.Rect.Height = nUnitHeight
                If X = 8 Then
                    If ckey.Rect.Right = nRight1 Then
                    Else
                        ckey.Rect.Width = nRight1 - ckey.Rect.Left
                    End If
                End If
                nText = CStr(IIf(_UpperCase, ckey.sUpper, ckey.sLower))
                nKeyFont = CType(IIf(Not ckey.IsSpecialKey, nDisplayFont, nLabelFont), Font)

                DrawKey(pG, ckey, nDisplayFont, nLabelFont, nWingDings, nText)

                nX += ckey.Rect.Width
            Next

            nKeyboardRect = New Rectangle

            ' Fonts are created on each paint and released here.
            nKeyFont.Dispose()
            nKeyFont = Nothing

            nLabelFont.Dispose()
            nLabelFont = Nothing

            nWingDings.Dispose()
            nWingDings = Nothing

            nDisplayFont.Dispose()
            nDisplayFont = Nothing


            If Not IsNothing(nFontHandle) Then
                nReturnValue = DeleteObject(nFontHandle)
                nFontHandle = 0
            End If


        End With

     End Sub
    Public Sub ProcessKeys()



    End Sub
    ''' <summary>
    ''' The layout depends on the control width, so any resize needs a full repaint.
    ''' </summary>
    Private Sub ctlKeyboard_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Resize

        Invalidate()

    End Sub
    ''' <summary>
    ''' Saves a single snapshot of the redraw flags. A second SaveState before RestoreState
    ''' overwrites the first.
    ''' </summary>
    Private Sub SaveState()

        _SaveRedrawKeys = _RedrawKeys
        _SaveRedrawLabels = _RedrawLabels
        _SaveRedrawBorders = _RedrawBorders

    End Sub
    ''' <summary>
    ''' Restores the flags from the last SaveState.
    ''' </summary>
    Private Sub RestoreState()

        _RedrawKeys = _SaveRedrawKeys
        _RedrawLabels = _SaveRedrawLabels
        _RedrawBorders = _SaveRedrawBorders

    End Sub
    ''' <summary>
    ''' Builds all five rows: it assigns key codes and width multipliers, and sets each key's upper
    ''' and lower label. Single-character keys get labels translated for _HKL, so the same table
    ''' works for any layout.
    ''' </summary>
    Private Sub InitArrays()
        Dim nIndex As Integer
        Dim sU As String = ""
        Dim sL As String = ""
        Dim st As String = ""

        ' Index 0 is also created for each row, so every element in the label loops below exists.
        For nIndex = 0 To 14
            aKeys1(nIndex) = New cKey
        Next
        aKeys1(1).nKeyCode = Keys.Oemtilde
        aKeys1(2).nKeyCode = Keys.D1
        aKeys1(3).nKeyCode = Keys.D2
        aKeys1(4).nKeyCode = Keys.D3
        aKeys1(5).nKeyCode = Keys.D4
        aKeys1(6).nKeyCode = Keys.D5
        aKeys1(7).nKeyCode = Keys.D6
        aKeys1(8).nKeyCode = Keys.D7
        aKeys1(9).nKeyCode = Keys.D8
        aKeys1(10).nKeyCode = Keys.D9
        aKeys1(11).nKeyCode = Keys.D0
        aKeys1(12).nKeyCode = Keys.OemMinus
        aKeys1(13).nKeyCode = Keys.Oemplus
        aKeys1(14).nKeyCode = Keys.Back
        ' Widths are in key units. A width of 1.0 is assumed for keys not set here.
        aKeys1(14).nKeyWidth = 2.0

        For nIndex = 0 To 14
            ' A label of one character marks a printable key. It is translated twice, unshifted
            ' and shifted, through the layout. Names such as Tab or Bksp, and the empty
            ' placeholder, come straight from the tables.
            If aRow1(nIndex).Length = 1 Then
                sL = TranslateCharacter(aKeys1(nIndex).nKeyCode, False, _HKL)
                sU = TranslateCharacter(aKeys1(nIndex).nKeyCode, True, _HKL)

            Else
                sL = aRow1(nIndex)
                sU = aRow1u(nIndex)
            End If
            aKeys1(nIndex).pUpper = sU
            aKeys1(nIndex).pLower = sL
        Next

        For nIndex = 0 To 14
            aKeys2(nIndex) = New cKey
        Next
        aKeys2(1).nKeyCode = Keys.Tab
        aKeys2(2).nKeyCode = Keys.Q
        aKeys2(3).nKeyCode = Keys.W
        aKeys2(4).nKeyCode = Keys.E
        aKeys2(5).nKeyCode = Keys.R
        aKeys2(6).nKeyCode = Keys.T
        aKeys2(7).nKeyCode = Keys.Y
        aKeys2(8).nKeyCode = Keys.U
        aKeys2(9).nKeyCode = Keys.I
        aKeys2(10).nKeyCode = Keys.O
        aKeys2(11).nKeyCode = Keys.P
        aKeys2(12).nKeyCode = Keys.OemOpenBrackets
        aKeys2(13).nKeyCode = Keys.OemCloseBrackets
        aKeys2(14).nKeyCode = Keys.OemPipe
        ' Tab and the backslash key are 1.5 units each, so row 2 sums to 15 units.
        aKeys2(1).nKeyWidth = 1.5
        aKeys2(14).nKeyWidth = 1.5

        For nIndex = 0 To 14
            If aRow2(nIndex).Length = 1 Then
                sL = TranslateCharacter(aKeys2(nIndex).nKeyCode, False, _HKL)
                sU = TranslateCharacter(aKeys2(nIndex).nKeyCode, True, _HKL)

            Else
                sL = aRow2(nIndex)
                sU = aRow2u(nIndex)
            End If

            aKeys2(nIndex).pUpper = sU
            aKeys2(nIndex).pLower = sL
        Next


        For nIndex = 0 To 13
            aKeys3(nIndex) = New cKey
        Next
        aKeys3(1).nKeyCode = Keys.CapsLock
        aKeys3(2).nKeyCode = Keys.A
        aKeys3(3).nKeyCode = Keys.S
        aKeys3(4).nKeyCode = Keys.D
        aKeys3(5).nKeyCode = Keys.F
        aKeys3(6).nKeyCode = Keys.G
        aKeys3(7).nKeyCode = Keys.H
        aKeys3(8).nKeyCode = Keys.J
        aKeys3(9).nKeyCode = Keys.K
        aKeys3(10).nKeyCode = Keys.L
        aKeys3(11).nKeyCode = Keys.OemSemicolon
        aKeys3(12).nKeyCode = Keys.OemQuotes
        aKeys3(13).nKeyCode = Keys.Return
        ' Caps 1.8 and Enter 1.9 give 14.7 units in total. Paint stretches Enter to close the gap.
        aKeys3(1).nKeyWidth = 1.8
        ' The Caps key starts out pressed when upper case is active.
        aKeys3(1).Keystate = CType(IIf(_UpperCase, eKeyState.Pressed, eKeyState.Normal), eKeyState)
        aKeys3(13).nKeyWidth = 1.9

        For nIndex = 0 To 13
            If aRow3(nIndex).Length = 1 Then
                sL = TranslateCharacter(aKeys3(nIndex).nKeyCode, False, _HKL)
                sU = TranslateCharacter(aKeys3(nIndex).nKeyCode, True, _HKL)

            Else
                sL = aRow3(nIndex)
                sU = aRow3u(nIndex)
            End If

            aKeys3(nIndex).pUpper = sU
            aKeys3(nIndex).pLower = sL
        Next

        For nIndex = 0 To 12
            aKeys4(nIndex) = New cKey
        Next
        ' Both Shift keys share Keys.ShiftKey, so FindKey always returns the left one.
        aKeys4(1).nKeyCode = Keys.ShiftKey
        aKeys4(2).nKeyCode = Keys.Z
        aKeys4(3).nKeyCode = Keys.X
        aKeys4(4).nKeyCode = Keys.C
        aKeys4(5).nKeyCode = Keys.V
        aKeys4(6).nKeyCode = Keys.B
        aKeys4(7).nKeyCode = Keys.N
        aKeys4(8).nKeyCode = Keys.M
        aKeys4(9).nKeyCode = Keys.Oemcomma
        aKeys4(10).nKeyCode = Keys.OemPeriod
        aKeys4(11).nKeyCode = Keys.OemQuestion
        aKeys4(12).nKeyCode = Keys.ShiftKey
        aKeys4(1).nKeyWidth = 2.5
        aKeys4(12).nKeyWidth = 2.5

        For nIndex = 0 To 12
            If aRow4(nIndex).Length = 1 Then
                sL = TranslateCharacter(aKeys4(nIndex).nKeyCode, False, _HKL)
                sU = TranslateCharacter(aKeys4(nIndex).nKeyCode, True, _HKL)

            Else
                sL = aRow4(nIndex)
                sU = aRow4u(nIndex)
            End If

            aKeys4(nIndex).pUpper = sU
            aKeys4(nIndex).pLower = sL
        Next

        ' Row 5 labels are fixed names and are never translated.
        For nIndex = 0 To 8
            aKeys5(nIndex) = New cKey(aRow5(nIndex), aRow5(nIndex))
        Next
        aKeys5(1).nKeyWidth = 1.4
        aKeys5(2).nKeyWidth = 1.1
        aKeys5(3).nKeyWidth = 1.1
        aKeys5(4).nKeyWidth = 6.5
        aKeys5(5).nKeyWidth = 1.1
        aKeys5(6).nKeyWidth = 1.1
        aKeys5(7).nKeyWidth = 1.1
        aKeys5(8).nKeyWidth = 1.4
        ' Keys.Menu is the Alt virtual key, so both Alt keys, like both Ctrl keys, match only
        ' their left copy in FindKey.
        aKeys5(1).nKeyCode = Keys.ControlKey
        aKeys5(2).nKeyCode = Keys.LWin
        aKeys5(3).nKeyCode = Keys.Menu
        aKeys5(4).nKeyCode = Keys.Space
        aKeys5(5).nKeyCode = Keys.Menu
        aKeys5(6).nKeyCode = Keys.RWin
        aKeys5(7).nKeyCode = Keys.Apps
        aKeys5(8).nKeyCode = Keys.ControlKey

    End Sub
    ''' <summary>
    ''' Builds the same rows, but takes every label directly from the tables without layout
    ''' translation, and uses different Ctrl, Alt and Apps codes in row 5.
    ''' </summary>
    Private Sub InitArraysOld()
        Dim nIndex As Integer

        For nIndex = 0 To 14
            aKeys1(nIndex) = New cKey(aRow1(nIndex), aRow1u(nIndex))
        Next
        aKeys1(1).nKeyCode = Keys.Oemtilde
        aKeys1(2).nKeyCode = Keys.D1
        aKeys1(3).nKeyCode = Keys.D2
        aKeys1(4).nKeyCode = Keys.D3
        aKeys1(5).nKeyCode = Keys.D4
        aKeys1(6).nKeyCode = Keys.D5
        aKeys1(7).nKeyCode = Keys.D6
        aKeys1(8).nKeyCode = Keys.D7
        aKeys1(9).nKeyCode = Keys.D8
        aKeys1(10).nKeyCode = Keys.D9
        aKeys1(11).nKeyCode = Keys.D0
        aKeys1(12).nKeyCode = Keys.OemMinus
        aKeys1(13).nKeyCode = Keys.Oemplus
        aKeys1(14).nKeyCode = Keys.Back
        aKeys1(14).nKeyWidth = 2.0

        For nIndex = 0 To 14
            aKeys2(nIndex) = New cKey(aRow2(nIndex), aRow2u(nIndex))
        Next
        aKeys2(1).nKeyCode = Keys.Tab
        aKeys2(2).nKeyCode = Keys.Q
        aKeys2(3).nKeyCode = Keys.W
        aKeys2(4).nKeyCode = Keys.E
        aKeys2(5).nKeyCode = Keys.R
        aKeys2(6).nKeyCode = Keys.T
        aKeys2(7).nKeyCode = Keys.Y
        aKeys2(8).nKeyCode = Keys.U
        aKeys2(9).nKeyCode = Keys.I
        aKeys2(10).nKeyCode = Keys.O
        aKeys2(11).nKeyCode = Keys.P
        aKeys2(12).nKeyCode = Keys.OemOpenBrackets
        aKeys2(13).nKeyCode = Keys.OemCloseBrackets
        aKeys2(14).nKeyCode = Keys.OemPipe
        aKeys2(1).nKeyWidth = 1.5
        aKeys2(14).nKeyWidth = 1.5

        For nIndex = 0 To 13
            aKeys3(nIndex) = New cKey(aRow3(nIndex), aRow3u(nIndex))
        Next
        aKeys3(1).nKeyCode = Keys.CapsLock
        aKeys3(2).nKeyCode = Keys.A
        aKeys3(3).nKeyCode = Keys.S
        aKeys3(4).nKeyCode = Keys.D
        aKeys3(5).nKeyCode = Keys.F
        aKeys3(6).nKeyCode = Keys.G
        aKeys3(7).nKeyCode = Keys.H
        aKeys3(8).nKeyCode = Keys.J
        aKeys3(9).nKeyCode = Keys.K
        aKeys3(10).nKeyCode = Keys.L
        aKeys3(11).nKeyCode = Keys.OemSemicolon
        aKeys3(12).nKeyCode = Keys.OemQuotes
        aKeys3(13).nKeyCode = Keys.Return
        aKeys3(1).nKeyWidth = 1.8
        aKeys3(1).Keystate = CType(IIf(_UpperCase, eKeyState.Pressed, eKeyState.Normal), eKeyState)
        aKeys3(13).nKeyWidth = 1.9

        For nIndex = 0 To 12
            aKeys4(nIndex) = New cKey(aRow4(nIndex), aRow4u(nIndex))
        Next
        aKeys4(1).nKeyCode = Keys.ShiftKey
        aKeys4(2).nKeyCode = Keys.Z
        aKeys4(3).nKeyCode = Keys.X
        aKeys4(4).nKeyCode = Keys.C
        aKeys4(5).nKeyCode = Keys.V
        aKeys4(6).nKeyCode = Keys.B
        aKeys4(7).nKeyCode = Keys.N
        aKeys4(8).nKeyCode = Keys.M
        aKeys4(9).nKeyCode = Keys.Oemcomma
        aKeys4(10).nKeyCode = Keys.OemPeriod
        aKeys4(11).nKeyCode = Keys.OemQuestion
        aKeys4(12).nKeyCode = Keys.ShiftKey
        aKeys4(1).nKeyWidth = 2.5
        aKeys4(12).nKeyWidth = 2.5

        For nIndex = 0 To 8
            aKeys5(nIndex) = New cKey(aRow5(nIndex), aRow5(nIndex))
        Next
        aKeys5(1).nKeyWidth = 1.4
        aKeys5(2).nKeyWidth = 1.1
        aKeys5(3).nKeyWidth = 1.1
        aKeys5(4).nKeyWidth = 6.5
        aKeys5(5).nKeyWidth = 1.1
        aKeys5(6).nKeyWidth = 1.1
        aKeys5(7).nKeyWidth = 1.1
        aKeys5(8).nKeyWidth = 1.4
        aKeys5(1).nKeyCode = Keys.LControlKey
        aKeys5(2).nKeyCode = Keys.LWin
        aKeys5(3).nKeyCode = Keys.Alt
        aKeys5(4).nKeyCode = Keys.Space
        aKeys5(5).nKeyCode = Keys.Alt
        aKeys5(6).nKeyCode = Keys.RWin
        aKeys5(7).nKeyCode = Keys.Menu
        aKeys5(8).nKeyCode = Keys.ControlKey

    End Sub
    ''' <summary>
    ''' Draws one key in three optional stages: the fill when _RedrawKeys is set, the outline when
    ''' _RedrawBorders is set, and the label when _RedrawLabels is set. Passing an empty pChar skips
    ''' label drawing even when labels are enabled, which is why RedrawKey can pass Nothing for the
    ''' fonts.
    ''' </summary>
    Private Sub DrawKey(ByVal g As Graphics, ByVal pKey As cKey, ByVal pDisplayFont As Font, _
                        ByVal pLabelFont As Font, ByVal pWingdings As Font, ByVal pChar As String)
        Dim nKeyRect As Rectangle = New Rectangle
        Dim nSelectionFontShell As Font = Nothing
        Dim nCustomFont As Boolean = False

        ' The fill and outline are inset by nKeySpacing on every side. The label is centered on
        ' the full pKey.Rect.
        nKeyRect.X = pKey.Rect.X + nKeySpacing
        nKeyRect.Width = pKey.Rect.Width - (nKeySpacing * 2)
        nKeyRect.Y = pKey.Rect.Y + nKeySpacing
        nKeyRect.Height = pKey.Rect.Height - (nKeySpacing * 2)

        If _RedrawKeys Then
            FillRoundedRect(g, nKeyRect, 6, nKeyFill)
        End If
        If _RedrawBorders Then
            ' A normal key gets the scheme's border pen and a pressed key gets black. Any other
            ' state draws no outline.
            Select Case pKey.Keystate
                Case eKeyState.Normal
                    DrawRoundedRect(g, nKeyRect, 6, nKeyBorder)
                Case eKeyState.Pressed
                    DrawRoundedRect(g, nKeyRect, 6, Pens.Black)
            End Select
        End If

        If _RedrawLabels Then
            ' Special keys use the small label font. Other keys are drawn by DrawTextOnControl at
            ' the display font's height.
            nSelectionFontShell = CType(IIf(Not pKey.IsSpecialKey, pDisplayFont, pLabelFont), Font)
            ' The Win keys are drawn with the Wingdings font and character 255 instead of their
            ' text label.
            If pKey.nKeyCode = Keys.RWin Or pKey.nKeyCode = Keys.LWin Then
                nSelectionFontShell = pWingdings
                pChar = Chr(255)
            End If
            nCustomFont = Not IsNothing(_EnumLogFont.elfFullName)

            Dim nSF As New StringFormat
            nSF.Alignment = StringAlignment.Center
            nSF.LineAlignment = StringAlignment.Center

            If pChar.Length > 0 Then
                If pKey.IsSpecialKey Then
                    ' GDI+ text for special keys is drawn with the system default rendering hint.
                    g.TextRenderingHint = Drawing.Text.TextRenderingHint.SystemDefault

                    g.DrawString(pChar, _
                                nSelectionFontShell, _
                                Brushes.Black, _
                                pKey.Rect, _
                                nSF)
                Else
                    ' Letter keys go through GDI with the LOGFONT in _EnumLogFont, sized to the
                    ' display font's line height.
                    DrawTextOnControl(g, pKey.Rect, pChar, pDisplayFont.Height)
                End If
            End If


            nSF.Dispose()
            nSF = Nothing
        End If

        nKeyRect = New Rectangle
    End Sub
    ''' <summary>
    ''' Mirrors a physical key event on the control. Shift toggles the case, Caps Lock follows the
    ''' real lock state, and any other key gets only its outline redrawn to show the pressed or
    ''' released state. Key codes not on the keyboard are ignored.
    ''' </summary>
    Public Sub RedrawKey(ByVal e As KeyEventArgs, ByVal pKeyState As eKeyState)
        Dim ckey As cKey = FindKey(e.KeyCode)

        If ckey Is Nothing Then Exit Sub
        ' Draws directly on a new Graphics rather than waiting for Paint, so the key outline
        ' changes at once. Key rectangles come from the last Paint.
        Dim g As Graphics = CreateGraphics()
        Dim bCapsLocked As Boolean = Control.IsKeyLocked(Keys.CapsLock)
        ' The flags are changed only for this event and are restored before returning.
        SaveState()
        Select Case True
            Case e.KeyCode = Keys.ShiftKey
                ' A held key repeats events with the same state. Comparing with the last state
                ' makes one press flip the case once, and one release flip it back.
                If pKeyState <> bLastShiftKeyState Then
                    _UpperCase = Not _UpperCase
                    _RedrawKeys = False
                    _RedrawLabels = True
                    _RedrawBorders = True
                    ckey.Keystate = pKeyState
                    Invalidate()
                End If
                bLastShiftKeyState = pKeyState
            Case e.KeyCode = Keys.CapsLock
                ' The case changes only when the key comes up, using the lock state read at the
                ' start of this method.
                If pKeyState = eKeyState.Normal Then
                    _UpperCase = bCapsLocked
                    _RedrawKeys = False
                    _RedrawLabels = True
                    _RedrawBorders = True

                    Invalidate()
                End If
                ' The Caps key outline shows the lock itself, so it stays pressed while Caps Lock
                ' is on, even after the key is released.
                ckey.Keystate = CType(IIf(bCapsLocked = True, eKeyState.Pressed, eKeyState.Normal), eKeyState)
                DrawKey(g, ckey, Nothing, Nothing, Nothing, "")
            ' Other keys redraw only the border, leaving the fill and label untouched.
            Case Else
                _RedrawKeys = False
                _RedrawLabels = False
                _RedrawBorders = True
                ckey.Keystate = pKeyState
                DrawKey(g, ckey, Nothing, Nothing, Nothing, "")
        End Select

        RestoreState()
        g.Dispose()
        g = Nothing
    End Sub
    ''' <summary>
    ''' Requests a repaint of the labels, for example after the font data changes. The previous
    ''' flags are restored afterward.
    ''' </summary>
    Public Sub mRefreshFontDisplay()
        SaveState()

        _RedrawLabels = True
        _RedrawKeys = False
        _RedrawBorders = False

        Invalidate()
        RestoreState()
    End Sub
    ''' <summary>
    ''' Searches the rows in order, starting at index 1, and returns the first key with a matching
    ''' code. When a code appears twice (Shift, Ctrl, Alt), the left key is returned. Returns
    ''' Nothing when no key matches.
    ''' </summary>
    Private Function FindKey(ByVal pKeycode As Keys) As cKey
        Dim nIndex As Integer
        Dim rtn As cKey = Nothing

        For nIndex = 1 To 14
            If aKeys1(nIndex).nKeyCode = pKeycode Then
                Return aKeys1(nIndex)
            End If
        Next
        For nIndex = 1 To 14
            If aKeys2(nIndex).nKeyCode = pKeycode Then
                Return aKeys2(nIndex)
            End If
        Next
        For nIndex = 1 To 13
            If aKeys3(nIndex).nKeyCode = pKeycode Then
                Return aKeys3(nIndex)
            End If
        Next
        For nIndex = 1 To 12
            If aKeys4(nIndex).nKeyCode = pKeycode Then
                Return aKeys4(nIndex)
            End If
        Next
        For nIndex = 1 To 8
            If aKeys5(nIndex).nKeyCode = pKeycode Then
                Return aKeys5(nIndex)
            End If
        Next

        Return rtn

    End Function
    ''' <summary>
    ''' Fills and outlines a rectangle with 10 by 10 rounded corners. It is used for the keyboard
    ''' background.
    ''' </summary>
    Private Sub DrawRect(ByVal g As Graphics, ByVal oRect As Rectangle, ByVal pFillBrush As Brush, ByVal pOutline As Pen)
        Dim nCornerSize As Size = New Size(10, 10)
        Dim nLeft As Integer = oRect.X
        Dim nTop As Integer = oRect.Y
        Dim nWidth As Integer = oRect.Width
        Dim nHeight As Integer = oRect.Height
        ' The top-left corner of the bottom-right corner box. Example: a rectangle at x 14 with
        ' width 612 puts the right corner boxes at x 616.
        Dim nCornerX As Integer = nLeft + nWidth - nCornerSize.Width
        Dim nCornerY As Integer = nTop + nHeight - nCornerSize.Height
        Dim nRightMargin As Integer = nWidth - nCornerX
        Dim nBottomMargin As Integer = nHeight - nCornerY
        Dim nSweepAngle As Single = 90

        g.SmoothingMode = System.Drawing.Drawing2D.SmoothingMode.HighQuality

        Dim topleftCorner As Rectangle = New Rectangle(nLeft, nTop, nCornerSize.Width, nCornerSize.Height)
        Dim topRightCorner As Rectangle = New Rectangle(nCornerX, nTop, nCornerSize.Width, nCornerSize.Height)
        Dim bottomLeftCorner As Rectangle = New Rectangle(nLeft, nCornerY, nCornerSize.Width, nCornerSize.Height)
        Dim bottomRightCorner As Rectangle = New Rectangle(nCornerX, nCornerY, nCornerSize.Width, nCornerSize.Height)
        Dim innerRect As Rectangle = New Rectangle(nLeft + nCornerSize.Width, nTop, nWidth - nCornerSize.Width, nHeight - nCornerSize.Height)

        ' Begin drawing the path
        g.SmoothingMode = Drawing2D.SmoothingMode.HighSpeed
        'Draw the outer rectangle and fill it
        Dim roundedPath As New System.Drawing.Drawing2D.GraphicsPath()
        ' Each corner arc sweeps 90 degrees from 180, 90, 360 and 270. The straight edges run
        ' between corner midpoints, and the path links each segment to the next.
        roundedPath.AddArc(topleftCorner, 180, nSweepAngle)
        roundedPath.AddLine(nLeft, oRect.Top + CInt(nCornerSize.Height / 2), nLeft, oRect.Bottom - CInt(nCornerSize.Height / 2))
        roundedPath.AddArc(bottomLeftCorner, 90, nSweepAngle)
        roundedPath.AddLine(nLeft + CInt(nCornerSize.Width / 2), oRect.Bottom, oRect.Right - CInt(nCornerSize.Width / 2), oRect.Bottom)
        roundedPath.AddArc(bottomRightCorner, 360, nSweepAngle)
        roundedPath.AddLine(oRect.Right, oRect.Bottom - CInt(nCornerSize.Height / 2), oRect.Right, oRect.Top + CInt(nCornerSize.Height / 2))
        roundedPath.AddArc(topRightCorner, 270, nSweepAngle)
        roundedPath.AddLine(oRect.Right - CInt(nCornerSize.Width / 2), nTop, nLeft + CInt(nCornerSize.Width / 2), nTop)
        roundedPath.CloseFigure()
        ' The fill is done with HighSpeed smoothing. The outline below is redrawn piece by piece
        ' at HighQuality for a smoother edge.
        g.FillPath(pFillBrush, roundedPath)

        Dim useSmoothing As Boolean = True
        g.SmoothingMode = Drawing2D.SmoothingMode.HighQuality

        ' Draw the outline
        g.DrawArc(pOutline, topleftCorner, 180, nSweepAngle)
        g.DrawLine(pOutline, nLeft, oRect.Top + CInt(nCornerSize.Height / 2), nLeft, oRect.Bottom - CInt(nCornerSize.Height / 2))

        g.DrawArc(pOutline, bottomLeftCorner, 90, nSweepAngle)
        g.DrawLine(pOutline, nLeft + CInt(nCornerSize.Width / 2), oRect.Bottom, oRect.Right - CInt(nCornerSize.Width / 2), oRect.Bottom)

        g.DrawArc(pOutline, bottomRightCorner, 360, nSweepAngle)
        g.DrawLine(pOutline, oRect.Right, oRect.Bottom - CInt(nCornerSize.Height / 2), oRect.Right, oRect.Top + CInt(nCornerSize.Height / 2))

        g.DrawArc(pOutline, topRightCorner, 270, nSweepAngle)
        g.DrawLine(pOutline, oRect.Right - CInt(nCornerSize.Width / 2), nTop, nLeft + CInt(nCornerSize.Width / 2), nTop)

    End Sub
    ''' <summary>
    ''' Outlines a rounded rectangle whose corners are arcs of diameter d. The straight edges are
    ''' shortened by d / 2 at each end to meet the arcs.
    ''' </summary>
    Private Sub DrawRoundedRect(ByVal g As Graphics, ByVal r As Rectangle, ByVal d As Integer, ByVal p As Pen)
        g.DrawArc(p, r.X, r.Y, d, d, 180, 90)
        g.DrawLine(p, CInt(r.X + (d / 2)), r.Y, CInt(r.X + r.Width - (d / 2)), r.Y)
        g.DrawArc(p, r.X + r.Width - d, r.Y, d, d, 270, 90)
        g.DrawLine(p, r.X, CInt(r.Y + (d / 2)), r.X, CInt(r.Y + r.Height - (d / 2)))
        g.DrawLine(p, r.X + r.Width, CInt(r.Y + (d / 2)), r.X + r.Width, CInt(r.Y + r.Height - (d / 2)))
        g.DrawLine(p, CInt(r.X + (d / 2)), r.Y + r.Height, CInt(r.X + r.Width - (d / 2)), r.Y + r.Height)
        g.DrawArc(p, r.X, r.Y + r.Height - d, d, d, 90, 90)
        g.DrawArc(p, r.X + r.Width - d, r.Y + r.Height - d, d, d, 0, 90)
    End Sub
    ''' <summary>
    ''' Fills a rounded rectangle using quarter pies at the corners and three rectangles: a top
    ''' strip, a full-width middle band and a bottom strip. With d = 6, the strips are 3 pixels tall
    ''' and inset 3 pixels horizontally, and the middle band covers the height minus 6.
    ''' </summary>
    Private Sub FillRoundedRect(ByVal g As Graphics, ByVal r As Rectangle, ByVal d As Integer, ByVal b As Brush)
        ' The caller's smoothing mode is restored at the end, so Paint's HighQuality setting still
        ' applies to later drawing.
        Dim m As SmoothingMode = g.SmoothingMode

        g.SmoothingMode = Drawing2D.SmoothingMode.HighSpeed
        g.FillPie(b, r.X, r.Y, d, d, 180, 90)
        g.FillPie(b, r.X + r.Width - d, r.Y, d, d, 270, 90)
        g.FillPie(b, r.X, r.Y + r.Height - d, d, d, 90, 90)
        g.FillPie(b, r.X + r.Width - d, r.Y + r.Height - d, d, d, 0, 90)
        g.FillRectangle(b, CInt(r.X + (d / 2)), r.Y, r.Width - d, CInt(d / 2))
        g.FillRectangle(b, r.X, CInt(r.Y + (d / 2)), r.Width, r.Height - d)
        g.FillRectangle(b, CInt(r.X + (d / 2)), CInt(r.Y + r.Height - (d / 2)), r.Width - d, CInt(d / 2))
        g.SmoothingMode = m

    End Sub
    ''' <summary>
    ''' Draws the first character of pString centered in pRect with a GDI font built from
    ''' _EnumLogFont. GDI+ calls must not run on pG between GetHdc and ReleaseHdc.
    ''' </summary>
    Private Sub DrawTextOnControl(ByVal pG As Graphics, ByVal pRect As Rectangle, ByVal pString As String, ByVal pHeight As Integer)
        Dim nFontHandle As Integer
        Dim nReturnValue As Integer
        Dim nOldFontHandle As Integer
        Dim nHDC As IntPtr
        Dim nDPIXHW As Integer = CInt(pG.DpiY)
        Dim nX As Integer
        Dim nY As Integer

        nHDC = pG.GetHdc

        ' A positive lfHeight asks GDI for a font of that cell height. A width of 0 lets GDI
        ' choose a width to match the face.
        _EnumLogFont.elfLogFont.lfHeight = pHeight
        _EnumLogFont.elfLogFont.lfWidth = 0
        _EnumLogFont.elfLogFont.lfCharSet = eCharacterSet.DEFAULT_CHARSET
        nFontHandle = CreateFontIndirect(_EnumLogFont)

        ' TA_CENTER makes nX the horizontal center of the text, while the top of the text sits at
        ' nY.
        nReturnValue = SetTextAlign(nHDC, TA_CENTER)
        nReturnValue = SetBkMode(nHDC, TEXT_TRANSPARENT)

        ' The previous font is kept so it can be selected back before the new one is deleted,
        ' because a font still selected into a device context should not be deleted.
        nOldFontHandle = SelectObject(nHDC, nFontHandle)
        nX = CInt(pRect.Left + (pRect.Width / 2))
        ' Centers vertically by moving the top up half the font height. Example: a rect at y 200
        ' with height 40 and lfHeight 33 gives CInt(203.5) = 204.
        nY = CInt(pRect.Top + ((pRect.Height / 2) - (_EnumLogFont.elfLogFont.lfHeight / 2)))
        ' The count is 1, so only the first character of pString is drawn.
        nReturnValue = TextOut(nHDC, nX, nY, pString, 1)

        nReturnValue = SelectObject(nHDC, nOldFontHandle)
        nReturnValue = DeleteObject(nFontHandle)

        nFontHandle = 0
        ' Hands the device context back to GDI+. Until this call, pG cannot be used for drawing.
        pG.ReleaseHdc(nHDC)
    End Sub
End Class
End Namespace
