' Draws a five-row keyboard picture onto a Graphics surface, with key captions taken from the
' active keyboard layout. InitArrays fills one cKey array per row with key codes, relative widths
' and lower/upper captions. DrawKeyboard derives a key size from pRectangle's width, paints the
' rounded background and places each key row by row, storing the result in each cKey's Rect and
' passing it to DrawKey to fill, outline and label. Captions go through GDI+ text, or through
' DrawTextOnControl when a font family is set. DrawTextOnControl builds a native GDI font and
' converts hundredths of an inch to device pixels, using the DPI and hard margins that
' DrawKeyboard records first, so DrawTextOnControl depends on DrawKeyboard having run in the same
' pass.
Imports lorsarex.modKeyboard
Imports System.Drawing.Drawing2D

Namespace lorsarex
Public Class cPrintKeyboard

    ''' <summary>
    ''' Native GDI and user32 entry points; DrawTextOnControl calls SetBkMode, CreateFontIndirect,
    ''' SelectObject, DeleteObject and DrawText from this set.
    ''' </summary>
    Private Declare Function SetTextAlign Lib "gdi32" (ByVal hdc As IntPtr, ByVal wFlags As Integer) As Integer
    Private Declare Function SetTextColor Lib "gdi32" (ByVal hdc As IntPtr, ByVal crColor As Integer) As Integer
    Private Declare Function SetBkColor Lib "gdi32" (ByVal hDC As IntPtr, ByVal crColor As Integer) As Integer
    Private Declare Function SetBkMode Lib "gdi32" (ByVal hDC As IntPtr, ByVal nBkMode As Integer) As Integer

    Private Declare Function CreateFontIndirect Lib "gdi32" Alias "CreateFontIndirectA" (ByRef pLogfont As ENUMLOGFONT) As Integer
    Private Declare Function GetClientRect Lib "user32" (ByVal hWnd As IntPtr, ByVal lpRect As RECT) As Integer
    Private Declare Function SelectObject Lib "gdi32" (ByVal hdc As IntPtr, ByVal hObject As Integer) As Integer
    Private Declare Function DeleteObject Lib "gdi32" (ByVal hObject As Integer) As Integer

    Private Declare Function GetMapMode Lib "gdi32" (ByVal hdc As IntPtr) As Integer
    Private Declare Function GetWindowDC Lib "user32" (ByVal hWnd As IntPtr) As IntPtr
    Private Declare Unicode Function ExtTextOut Lib "gdi32" Alias "ExtTextOutW" (ByVal hdc As IntPtr, ByVal x As Integer, ByVal y As Integer, ByVal wOptions As Integer, ByRef lpRect As RECT, ByVal lpString As String, ByVal nCount As Integer, ByRef lpDx As Integer) As Integer
    Private Declare Unicode Function TextOut Lib "gdi32" Alias "TextOutW" (ByVal hdc As IntPtr, ByVal x As Integer, ByVal y As Integer, ByVal lpString As String, ByVal nCount As Integer) As Integer
    Private Declare Unicode Function DrawText Lib "user32" Alias "DrawTextW" (ByVal hdc As IntPtr, ByVal lpString As String, ByVal nCount As Integer, ByRef rc As RECT, ByVal uFormat As Integer) As Integer

    ''' <summary>
    ''' DrawText format flags; DrawTextOnControl passes DT_CENTER alone, so text is centred
    ''' horizontally and starts at the top of its rectangle.
    ''' </summary>
    Private Const DT_CALCRECT As Integer = &H400
    Private Const DT_WORDBREAK As Integer = &H10
    Private Const DT_NOCLIP As Integer = &H100
    Private Const DT_CENTER As Integer = &H1
    Private Const DT_RIGHT As Integer = &H2
    Private Const DT_LEFT As Integer = &H0

    Private Const LF_FACESIZE As Byte = 32
    Private Const LF_FULLFACESIZE As Byte = 64

    Private Const TA_BASELINE As Integer = 24
    Private Const TA_TOP As Integer = 0
    Private Const TA_CENTER As Integer = 6
    Private Const TA_LEFT As Integer = 0
    Private Const TA_RIGHT As Integer = 2
    Private Const TA_BOTTOM As Integer = 8
    ''' <summary>
    ''' Background mode for SetBkMode; transparent mode stops GDI from painting a box behind each
    ''' glyph over the key fill.
    ''' </summary>
    Public Const TEXT_TRANSPARENT As Integer = 1
    Public Const TEXT_OPAQUE As Integer = 2

    Private Const ETO_GRAYED As Integer = 1
    Private Const ETO_OPAQUE As Integer = 2
    Private Const ETO_CLIPPED As Integer = 4

    ''' <summary>
    ''' These starting brushes, pens and colours are the same values that the WorkstationBlack
    ''' scheme sets, matching _ColorScheme's default, so an instance looks consistent even before
    ''' pColorScheme is assigned.
    ''' </summary>
    Private nKeyFill As SolidBrush = New SolidBrush(Color.FromArgb(225, 225, 225))
    Private nKeyBorder As Pen = New Pen(Color.DimGray)
    Private nBackFill As SolidBrush = New SolidBrush(Color.LightGray)
    Private nBackBorder As Pen = New Pen(Color.Black)
    Private nBackStartColor As Color = Color.WhiteSmoke
    Private nBackEndColor As Color = Color.DimGray
    ''' <summary>
    ''' Read by DrawKeyboard: a nonzero value paints the background with a vertical gradient from
    ''' nBackStartColor to nBackEndColor, and zero uses nBackFill. Every scheme in pColorScheme sets
    ''' it to True.
    ''' </summary>
    Private bUseGradient As Integer = True

    ''' <summary>
    ''' Pixels trimmed from each side of a key's cell before it is filled and outlined. DrawKeyboard
    ''' recomputes it on every call from the background height.
    ''' </summary>
    Private nKeySpacing As Integer = 2
    Private bLastShiftKeyState As eKeyState = eKeyState.Normal
    ''' <summary>
    ''' One array per keyboard row, indexed in step with the matching aRow arrays. Slot 0 is created
    ''' but the draw loops start at 1, so it is never placed or drawn.
    ''' </summary>
    Private aKeys1(15) As cKey

    Private aKeys2(15) As cKey
    Private aKeys3(14) As cKey
    Private aKeys4(13) As cKey
    Private aKeys5(9) As cKey

    ''' <summary>
    ''' Caption tables, lower-case and shifted, aligned index for index with the key arrays.
    ''' InitArrays uses a one-character entry only as a sign to ask the layout for the real
    ''' character, while longer names such as Tab or Enter are used as written. Empty entries give
    ''' the key an empty caption.
    ''' </summary>
    Private aRow1() As String = {"", "`", "1", "2", "3", "4", "5", "6", "7", "8", "9", "0", "-", "=", "Bksp"}
    Private aRow1u() As String = {"", "~", "!", "@", "#", "$", "%", "^", "&", "*", "(", ")", "_", "+", "Bksp"}
    Private aRow2() As String = {"", "Tab", "q", "w", "e", "r", "t", "y", "u", "i", "o", "p", "[", "]", "\"}
    Private aRow2u() As String = {"", "Tab", "Q", "W", "E", "R", "T", "Y", "U", "I", "O", "P", "{", "}", "|"}
    Private aRow3() As String = {"", "Caps", "a", "s", "d", "f", "g", "h", "j", "k", "l", ";", "'", "Enter"}
    Private aRow3u() As String = {"", "Caps", "A", "S", "D", "F", "G", "H", "J", "K", "L", ":", """", "Enter"}
    Private aRow4() As String = {"", "Shift", "z", "x", "c", "v", "b", "n", "m", ",", ".", "/", "Shift"}
    Private aRow4u() As String = {"", "Shift", "Z", "X", "C", "V", "B", "N", "M", "<", ">", "?", "Shift"}
    Private aRow5() As String = {"", "Ctrl", "Win", "Alt", "", "Alt", "Win", "", "Ctrl"}

    Private nFontHandle As Integer = 0

    ''' <summary>
    ''' Captured once, when the object is created, from the current Caps Lock state. It chooses
    ''' upper or lower captions at draw time and sets the Caps key's pressed state in InitArrays.
    ''' </summary>
    Private _UpperCase As Boolean = Control.IsKeyLocked(Keys.CapsLock)
    Private _ColorScheme As eKeyboardColorScheme = eKeyboardColorScheme.WorkstationBlack
    Private _FontName As String = "Tahoma"
    ''' <summary>
    ''' Font description copied from pFontFamily. DrawTextOnControl overwrites its height and width
    ''' on every call and passes it to CreateFontIndirect.
    ''' </summary>
    Private _EnumLogFont As ENUMLOGFONT
    Private _FontFamily As cFontFamily = Nothing
    Private _FontPrototype As Font
    ''' <summary>
    ''' Gate the fill, caption and outline passes inside DrawKey.
    ''' </summary>
    Private _RedrawKeys As Boolean = True
    Private _RedrawLabels As Boolean = True
    Private _RedrawBorders As Boolean = True
    Private _SaveRedrawKeys As Boolean = True
    Private _SaveRedrawLabels As Boolean = True
    Private _SaveRedrawBorders As Boolean = True

    ''' <summary>
    ''' When True, DrawKey also prints each non-special key's caption a second time, in a small font
    ''' at the key's lower-right corner.
    ''' </summary>
    Private _PrintKeyLabel As Boolean = True
    Public Property pPrintKeyLabel() As Boolean
        Get
            Return _PrintKeyLabel
        End Get
        Set(ByVal value As Boolean)
            _PrintKeyLabel = value
        End Set
    End Property

    ''' <summary>
    ''' Supplies the name and style of the main caption font. If building that font fails, including
    ''' when this is Nothing, DrawKeyboard falls back to Tahoma.
    ''' </summary>
    Public Property pFontPrototype() As Font
        Get
            Return _FontPrototype
        End Get
        Set(ByVal value As Font)
            _FontPrototype = value

        End Set
    End Property

    Public Property pColorScheme() As eKeyboardColorScheme
        Get
            Return _ColorScheme
        End Get
        Set(ByVal value As eKeyboardColorScheme)
            ' Each assignment builds new brush and pen objects for the chosen scheme. A value not
            ' listed leaves the current brushes in place, but it is still stored in _ColorScheme.
            Select Case value
                Case eKeyboardColorScheme.Blue
                    nKeyFill = New SolidBrush(Color.FromArgb(131, 169, 199))
                    nKeyBorder = New Pen(Color.FromArgb(5, 40, 68))
                    nBackFill = New SolidBrush(Color.White)
                    nBackBorder = New Pen(Color.FromArgb(5, 40, 68))
                    nBackStartColor = Color.SkyBlue
                    nBackEndColor = Color.FromArgb(49, 97, 135)
                    bUseGradient = True
                Case eKeyboardColorScheme.BlackWhite
                    nKeyFill = New SolidBrush(Color.White)
                    nKeyBorder = New Pen(Color.Black)
                    nBackFill = New SolidBrush(Color.White)
                    nBackBorder = New Pen(Color.Black)
                    nBackStartColor = Color.White
                    nBackEndColor = Color.WhiteSmoke
                    bUseGradient = True
                Case eKeyboardColorScheme.OfficeBeige
                    nKeyFill = New SolidBrush(Color.GhostWhite)
                    nKeyBorder = New Pen(Color.DarkGray)
                    nBackFill = New SolidBrush(Color.Cornsilk)
                    nBackBorder = New Pen(Color.DarkGray)

                    nBackStartColor = Color.GhostWhite
                    nBackEndColor = Color.LightGray
                    bUseGradient = True
                Case eKeyboardColorScheme.WorkstationBlack
                    nKeyFill = New SolidBrush(Color.FromArgb(225, 225, 225))
                    nKeyBorder = New Pen(Color.DimGray)
                    nBackFill = New SolidBrush(Color.LightGray)
                    nBackBorder = New Pen(Color.Black)
                    nBackStartColor = Color.WhiteSmoke
                    nBackEndColor = Color.DimGray
                    bUseGradient = True
            End Select
            _ColorScheme = value

        End Set
    End Property

    Private _Rectangle As Rectangle
    ''' <summary>
    ''' Area the keyboard is laid out in; its X and Y anchor the background and its width alone
    ''' fixes the key size.
    ''' </summary>
    Public Property pRectangle() As Rectangle
        Get
            Return _Rectangle
        End Get
        Set(ByVal value As Rectangle)
            _Rectangle = value
        End Set
    End Property

    ''' <summary>
    ''' Changing this does not rebuild the keys. Captions switch at the next draw, but the Caps
    ''' key's pressed outline keeps the state from the last InitArrays.
    ''' </summary>
    Public Property pUpperCase() As Boolean
        Get
            Return _UpperCase
        End Get
        Set(ByVal value As Boolean)
            _UpperCase = value
        End Set
    End Property

    Public Property pFontFamily() As cFontFamily
        Get
            Return _FontFamily
        End Get

        Set(ByVal value As cFontFamily)
            ' Copies the family's font description for the native text path. Nothing gives an
            ' empty description, and DrawKey then treats the family as absent and uses GDI+ text
            ' for every caption.
            _FontFamily = value
            If Not IsNothing(value) Then
                _EnumLogFont = value.tEnumLogFont
            Else
                _EnumLogFont = New ENUMLOGFONT
            End If
        End Set
    End Property

    ''' <summary>
    ''' Printer hard margins and device DPI, recorded by DrawKeyboard and read by DrawTextOnControl
    ''' for coordinate conversion.
    ''' </summary>
    Private _nHMx As Integer = 0
    Private _nHMy As Integer = 0
    Private _nDpiX As Integer = 0
    Private _nDpiY As Integer = 0
    Private _MarginLeft As Integer = 0
    Private _MarginTop As Integer = 0

    ''' <summary>
    ''' Offsets in hundredths of an inch. Only DrawTextOnControl adds them, so captions drawn with
    ''' GDI+ are not moved by them.
    ''' </summary>
    Public Property pMarginLeft() As Integer
        Get
            Return _MarginLeft
        End Get
        Set(ByVal value As Integer)
            _MarginLeft = value
        End Set
    End Property

    Public Property pMarginTop() As Integer
        Get
            Return _MarginTop
        End Get
        Set(ByVal value As Integer)
            _MarginTop = value
        End Set
    End Property

    ''' <summary>
    ''' Defaults to the input language active when the object is created; TranslateCharacter
    ''' receives it for every one-character caption.
    ''' </summary>
    Private _HKL As IntPtr = System.Windows.Forms.InputLanguage.CurrentInputLanguage.Handle
    Public Property pHKL() As IntPtr
        Get
            Return _HKL
        End Get
        Set(ByVal value As IntPtr)
            ' Setting a new layout rebuilds all key arrays at once, so the captions follow the new
            ' layout without any other call.
            _HKL = value
            InitArrays()
        End Set
    End Property

    ''' <summary>
    ''' Rebuilds the key arrays from the current layout handle and Caps state.
    ''' </summary>
    Public Sub xNew()
        InitArrays()
    End Sub

    ''' <summary>
    ''' The fields are set before InitArrays because the Caps key's state and every translated
    ''' caption read _UpperCase and _HKL. The scheme goes through the property so that its brushes
    ''' and pens are actually built.
    ''' </summary>
    Public Sub New(ByVal pRectangle As Rectangle, ByVal pColorScheme As eKeyboardColorScheme, ByVal pUpperCase As Boolean, ByVal pHKL As IntPtr)
        _Rectangle = pRectangle
        _UpperCase = pUpperCase
        _HKL = pHKL
        Me.pColorScheme = pColorScheme
        InitArrays()
    End Sub

    ''' <summary>
    ''' Rows are rebuilt from scratch on each call, so any earlier key rectangles and states are
    ''' discarded. Each row follows the same steps: create the keys, assign key codes and
    ''' non-default widths, then set the captions.
    ''' </summary>
    Private Sub InitArrays()

        Dim sUpper As String = ""
        Dim sLower As String = ""
        Dim x As Integer
        ' Slot 0 is filled as well, so caption assignment for index 0, with its empty aRow entry,
        ' has an object to write to.
        For x = 0 To 14
            aKeys1(x) = New cKey()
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
        aKeys1(14).nKeyWidth = 2

        For x = 0 To 14
            ' A one-character table entry means a layout-dependent key: TranslateCharacter is
            ' called for its key code with shift off and then on, under _HKL. Named keys and the
            ' empty slot keep the table text.
            If aRow1(x).Length = 1 Then
                sLower = TranslateCharacter(aKeys1(x).nKeyCode, False, _HKL)
                sUpper = TranslateCharacter(aKeys1(x).nKeyCode, True, _HKL)
            Else
                sLower = aRow1(x)
                sUpper = aRow1u(x)
            End If
            aKeys1(x).pUpper = sUpper
            aKeys1(x).pLower = sLower
        Next

        For x = 0 To 14
            aKeys2(x) = New cKey()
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
        ' Widths are multiples of the base key size and are multiplied by lKeySize in
        ' DrawKeyboard.
        aKeys2(1).nKeyWidth = 1.5
        aKeys2(14).nKeyWidth = 1.5

        For x = 0 To 14
            If aRow2(x).Length = 1 Then
                sLower = TranslateCharacter(aKeys2(x).nKeyCode, False, _HKL)
                sUpper = TranslateCharacter(aKeys2(x).nKeyCode, True, _HKL)
            Else
                sLower = aRow2(x)
                sUpper = aRow2u(x)
            End If
            aKeys2(x).pUpper = sUpper
            aKeys2(x).pLower = sLower
        Next

        For x = 0 To 13
            aKeys3(x) = New cKey()
        Next x
        aKeys3(1).nKeyCode = Keys.Capital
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
        ' The Caps key starts out drawn as pressed when upper case is active, which gives it the
        ' black outline in DrawKey.
        aKeys3(1).Keystate = IIf(_UpperCase = True, eKeyState.Pressed, eKeyState.Normal)
        aKeys3(13).nKeyWidth = 1.9

        For x = 0 To 13
            If aRow3(x).Length = 1 Then
                sLower = TranslateCharacter(aKeys3(x).nKeyCode, False, _HKL)
                sUpper = TranslateCharacter(aKeys3(x).nKeyCode, True, _HKL)
            Else
                sLower = aRow3(x)
                sUpper = aRow3u(x)
            End If
            aKeys3(x).pUpper = sUpper
            aKeys3(x).pLower = sLower
        Next

        For x = 0 To 12
            aKeys4(x) = New cKey()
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

        For x = 0 To 12
            If aRow4(x).Length = 1 Then
                sLower = TranslateCharacter(aKeys4(x).nKeyCode, False, _HKL)
                sUpper = TranslateCharacter(aKeys4(x).nKeyCode, True, _HKL)
            Else
                sLower = aRow4(x)
                sUpper = aRow4u(x)
            End If
            aKeys4(x).pUpper = sUpper
            aKeys4(x).pLower = sLower
        Next
        ' Bottom-row captions are taken as written for both cases and are never translated. The
        ' empty entries, such as the space bar, get no caption.
        For x = 0 To 8
            aKeys5(x) = New cKey(aRow5(x), aRow5(x))
        Next x
        aKeys5(1).nKeyWidth = 1.4
        aKeys5(2).nKeyWidth = 1.1
        aKeys5(3).nKeyWidth = 1.1
        ' The space bar is six and a half keys wide; the row's explicit widths add up to 14.8, and
        ' DrawKeyboard stretches the last key to the common right edge.
        aKeys5(4).nKeyWidth = 6.5
        aKeys5(5).nKeyWidth = 1.1
        aKeys5(6).nKeyWidth = 1.1
        aKeys5(7).nKeyWidth = 1.1
        aKeys5(8).nKeyWidth = 1.4
        aKeys5(1).nKeyCode = Keys.LControlKey
        aKeys5(2).nKeyCode = Keys.LWin
        aKeys5(3).nKeyCode = Keys.LMenu
        aKeys5(4).nKeyCode = Keys.Space
        aKeys5(5).nKeyCode = Keys.RMenu
        aKeys5(6).nKeyCode = Keys.RWin
        aKeys5(7).nKeyCode = Keys.Apps
        aKeys5(8).nKeyCode = Keys.ControlKey
    End Sub

    ''' <summary>
    ''' Builds the same rows with captions taken straight from the tables, with no layout
    ''' translation. The bottom row uses Keys.Alt and Keys.Menu in place of the left, right and
    ''' application key codes.
    ''' </summary>
    Private Sub InitArraysOld()

        Dim x As Integer
        For x = 0 To 14
            aKeys1(x) = New cKey(aRow1(x), aRow1u(x))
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
        aKeys1(14).nKeyWidth = 2

        For x = 0 To 14
            aKeys2(x) = New cKey(aRow2(x), aRow2u(x))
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

        For x = 0 To 13
            aKeys3(x) = New cKey(aRow3(x), aRow3u(x))
        Next x
        aKeys3(1).nKeyCode = Keys.Capital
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
        aKeys3(1).Keystate = IIf(_UpperCase = True, eKeyState.Pressed, eKeyState.Normal)
        aKeys3(13).nKeyWidth = 1.9

        For x = 0 To 12
            aKeys4(x) = New cKey(aRow4(x), aRow4u(x))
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

        For x = 0 To 8
            aKeys5(x) = New cKey(aRow5(x), aRow5(x))
        Next x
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
    ''' Returns the background rectangle DrawKeyboard would paint, without drawing anything. For
    ''' example, a width of 800 gives nw = 780 and a key size of 52, so the result is 792 by 272,
    ''' then widened to 800.
    ''' </summary>
    Public Function CalculateDimensions(g As Graphics) As Rectangle

        Dim w As Integer = pRectangle.Width
        Dim h As Integer = pRectangle.Height
        Dim m As Integer = 10
        Dim nw As Integer = 0
        Dim nwe As Integer = 0

        Dim lKeySize As Integer = 0

        Dim lBackground As Rectangle
        lBackground = New Rectangle

        nw = w - m * 2
        ' VB's / yields a Double, and assigning it to an Integer rounds to the nearest value, ties
        ' to even. A width of 300 gives nw = 280 and a key size of 280 / 15 = 18.67, rounded to
        ' 19.
        nwe = nw / 3
        lKeySize = nw / 15

        lBackground.X = pRectangle.X + 6
        lBackground.Y = pRectangle.Y + 6
        lBackground.Width = nw
        lBackground.Height = nwe

        ' Undoes the six-pixel inset so the result starts at pRectangle's corner; in DrawKeyboard
        ' the inset point is kept as the origin of the first key.
        lBackground.X = lBackground.X - 6
        lBackground.Y = lBackground.Y - 6
        ' Fifteen key widths across and five rows down, plus six pixels of border on each side.
        lBackground.Width = lKeySize * 15 + 12
        lBackground.Height = lKeySize * 5 + 12

        ' The rectangle is never narrower than pRectangle, although its height comes only from the
        ' key size.
        If lBackground.Width < pRectangle.Width Then lBackground.Width = pRectangle.Width

        Return lBackground
    End Function

    ''' <summary>
    ''' Paints the whole keyboard in one pass. The layout arithmetic matches CalculateDimensions, so
    ''' both report the same background.
    ''' </summary>
    Public Sub DrawKeyboard(g As Graphics)
        Dim w As Integer = pRectangle.Width
        Dim h As Integer = pRectangle.Height
        Dim xMidWidth As Integer = pRectangle.Width / 2
        Dim xMidHeight As Integer = pRectangle.Height / 2
        Dim m As Integer = 10
        Dim x As Integer
        Dim xSmallFont As Font = Nothing
        Dim xLabelFont As Font = Nothing
        Dim xSmallestFont As Font = Nothing
        Dim xWingdings As Font = Nothing
        Dim xKeyLabelFont As Font = Nothing
        Dim sKey As String = ""

        Dim nw As Integer = 0
        Dim nwe As Integer = 0

        Dim lKeySize As Integer = 0

        Dim lBackground As Rectangle
        lBackground = New Rectangle
        Dim lFullKeySize As Rectangle
        lFullKeySize = New Rectangle
        Dim lZeroPointX As Integer
        Dim lZeroPointY As Integer

        Dim lxFinal As Integer = 0
        Dim lyFinal As Integer = 0
        Dim lxFinalRight As Integer = 0

        Dim keyCurrent As cKey = Nothing

        ' Stored for DrawTextOnControl, which runs inside this method through DrawKey and needs
        ' the device DPI to convert hundredths of an inch into pixels.
        _nDpiX = g.DpiX
        _nDpiY = g.DpiY

        ' Hard margins of the shared printer settings' default page; DrawTextOnControl subtracts
        ' them so native text lines up with the GDI+ drawing.
        _nHMx = oGlobal.PrinterSettings.DefaultPageSettings.HardMarginX
        _nHMy = oGlobal.PrinterSettings.DefaultPageSettings.HardMarginY

        g.SmoothingMode = SmoothingMode.HighQuality

        nw = w - m * 2
        nwe = nw / 3
        lKeySize = nw / 15

        lBackground.X = pRectangle.X + 6
        lBackground.Y = pRectangle.Y + 6
        lBackground.Width = nw
        lBackground.Height = nwe

        ' The first key's top-left corner sits six pixels inside pRectangle, inside the background
        ' border.
        lZeroPointX = lBackground.Left
        lZeroPointY = lBackground.Top

        lBackground.X = lBackground.X - 6
        lBackground.Y = lBackground.Y - 6
        lBackground.Width = lKeySize * 15 + 12
        lBackground.Height = lKeySize * 5 + 12

        ' Gradient brushes are built per call for the exact background rectangle and disposed
        ' right after use, while the solid brush belongs to the scheme.
        If Not bUseGradient = False Then
            Dim br As LinearGradientBrush = New LinearGradientBrush(lBackground, nBackStartColor, nBackEndColor, LinearGradientMode.Vertical)
            DrawRect(g, lBackground, br, nBackBorder)
            br.Dispose()
            br = Nothing
        Else

            DrawRect(g, lBackground, nBackFill, nBackBorder)
        End If

        ' Key inset grows with the keyboard size: up to 100 px high gives 0, up to 150 gives 1,
        ' larger gives 2. A height of 0 or less matches no case and keeps the previous value.
        Select Case True
            Case lBackground.Height > 0 And lBackground.Height <= 100
                nKeySpacing = 0

            Case lBackground.Height > 100 And lBackground.Height <= 150
                nKeySpacing = 1

            Case lBackground.Height > 150
                nKeySpacing = 2

        End Select

        ' Caption font sizes in pixels follow the key size. A key size of 52 gives 40 for
        ' captions, 16 for named keys and 8 for corner labels. A key size of 19 gives 7, then 2.8
        ' rounded to 3 and raised to the floor of 6.
        Dim lSmallFontSize As Integer = lKeySize - 12

        lSmallFontSize = IIf(lSmallFontSize < 6, 6, lSmallFontSize)

        Try
            xSmallFont = New Font(pFontPrototype.Name, lSmallFontSize, pFontPrototype.Style, GraphicsUnit.Pixel)
        Catch ex As Exception
            xSmallFont = New Font("Tahoma", lSmallFontSize, FontStyle.Regular, GraphicsUnit.Pixel)
        End Try

        Dim lLabelFontSize As Integer = lSmallFontSize * 0.4

        lLabelFontSize = IIf(lLabelFontSize < 6, 6, lLabelFontSize)


        xLabelFont = New Font("Tahoma", lLabelFontSize, FontStyle.Regular, GraphicsUnit.Pixel)

        ' This size has no floor; since the main size is at least 6, it comes out at least 1 (6 ×
        ' 0.2 = 1.2, rounded to 1).
        Dim lSmallestFontSize As Integer = lSmallFontSize * 0.2

        xSmallestFont = New Font("Tahoma", lSmallestFontSize, FontStyle.Regular, GraphicsUnit.Pixel)

        Try
            xWingdings = New Font("Wingdings", lLabelFontSize, FontStyle.Regular, GraphicsUnit.Pixel)
        Catch ex As Exception
            xWingdings = New Font("Tahoma", lLabelFontSize, FontStyle.Regular, GraphicsUnit.Pixel)
        End Try

        ' Top-row keys sit at fixed multiples of the key size, so Backspace, two keys wide, ends
        ' at 13 + 2 = 15 key widths from the origin.
        For x = 1 To 14
            keyCurrent = aKeys1(x)
            keyCurrent.Rect.X = lZeroPointX + (x - 1) * lKeySize
            keyCurrent.Rect.Y = lZeroPointY

            keyCurrent.Rect.Width = lKeySize * keyCurrent.nKeyWidth
            keyCurrent.Rect.Height = lKeySize
            sKey = IIf(_UpperCase, keyCurrent.sUpper, keyCurrent.sLower)
            DrawKey(g, keyCurrent, xSmallFont, xLabelFont, xSmallestFont,
                    xWingdings, sKey)
        Next

        ' Right edge of the top row; each later row stretches or shrinks its last key to end
        ' exactly here.
        lxFinalRight = keyCurrent.Rect.Right
        lxFinal = lZeroPointX
        lyFinal = lZeroPointY + lKeySize

        For x = 1 To 14
            keyCurrent = aKeys2(x)
            keyCurrent.Rect.X = lxFinal
            keyCurrent.Rect.Y = lyFinal
            keyCurrent.Rect.Width = lKeySize * keyCurrent.nKeyWidth
            keyCurrent.Rect.Height = lKeySize
            ' Rounding of fractional widths makes rows drift. With a key size of 19, Tab is 28.5,
            ' stored as 28, so the last key's width is reset to end on the shared right edge.
            If x = 14 Then If Not keyCurrent.Rect.Right = lxFinalRight Then keyCurrent.Rect.Width = lxFinalRight - keyCurrent.Rect.Left
            sKey = IIf(_UpperCase, keyCurrent.sUpper, keyCurrent.sLower)
            DrawKey(g, keyCurrent, xSmallFont, xLabelFont, xSmallestFont, _
                    xWingdings, sKey)
            lxFinal = lxFinal + keyCurrent.Rect.Width
        Next

        lxFinal = lZeroPointX
        lyFinal = lZeroPointY + lKeySize * 2
        For x = 1 To 13
            keyCurrent = aKeys3(x)
            keyCurrent.Rect.X = lxFinal
            keyCurrent.Rect.Y = lyFinal
            keyCurrent.Rect.Width = lKeySize * keyCurrent.nKeyWidth
            keyCurrent.Rect.Height = lKeySize
            If x = 13 Then If Not keyCurrent.Rect.Right = lxFinalRight Then keyCurrent.Rect.Width = lxFinalRight - keyCurrent.Rect.Left
            sKey = IIf(_UpperCase, keyCurrent.sUpper, keyCurrent.sLower)
            xKeyLabelFont = IIf(Not keyCurrent.IsSpecialKey, xSmallFont, xLabelFont)
            DrawKey(g, keyCurrent, xSmallFont, xLabelFont, xSmallestFont, _
                    xWingdings, sKey)
            lxFinal = lxFinal + keyCurrent.Rect.Width
        Next

        lxFinal = lZeroPointX
        lyFinal = lZeroPointY + lKeySize * 3
        For x = 1 To 12
            keyCurrent = aKeys4(x)
            keyCurrent.Rect.X = lxFinal
            keyCurrent.Rect.Y = lyFinal
            keyCurrent.Rect.Width = lKeySize * keyCurrent.nKeyWidth
            keyCurrent.Rect.Height = lKeySize
            If x = 12 Then If Not keyCurrent.Rect.Right = lxFinalRight Then keyCurrent.Rect.Width = lxFinalRight - keyCurrent.Rect.Left
            sKey = IIf(_UpperCase, keyCurrent.sUpper, keyCurrent.sLower)
            xKeyLabelFont = IIf(Not keyCurrent.IsSpecialKey, xSmallFont, xLabelFont)
            DrawKey(g, keyCurrent, xSmallFont, xLabelFont, xSmallestFont, _
                    xWingdings, sKey)
            lxFinal = lxFinal + keyCurrent.Rect.Width
        Next

        lxFinal = lZeroPointX
        lyFinal = lZeroPointY + lKeySize * 4
        ' The bottom row's last key absorbs both the 0.2-key shortfall of the listed widths and
        ' any rounding.
        For x = 1 To 8
            keyCurrent = aKeys5(x)
            keyCurrent.Rect.X = lxFinal
            keyCurrent.Rect.Y = lyFinal
            keyCurrent.Rect.Width = lKeySize * keyCurrent.nKeyWidth
            keyCurrent.Rect.Height = lKeySize
            If x = 8 Then If Not keyCurrent.Rect.Right = lxFinalRight Then keyCurrent.Rect.Width = lxFinalRight - keyCurrent.Rect.Left
            sKey = IIf(_UpperCase, keyCurrent.sUpper, keyCurrent.sLower)
            xKeyLabelFont = IIf(Not keyCurrent.IsSpecialKey, xSmallFont, xLabelFont)
            DrawKey(g, keyCurrent, xSmallFont, xLabelFont, xSmallestFont, _
                    xWingdings, sKey)
            lxFinal = lxFinal + keyCurrent.Rect.Width
        Next

        lBackground = Nothing

        ' The four fonts built for this call are released before returning; the key rectangles
        ' computed above stay on the cKey objects.
        xKeyLabelFont.Dispose()
        xKeyLabelFont = Nothing
        xLabelFont.Dispose()
        xLabelFont = Nothing
        xSmallFont.Dispose()
        xSmallFont = Nothing
        xSmallestFont.Dispose()
        xSmallestFont = Nothing
        xWingdings.Dispose()
        xWingdings = Nothing
        If Not IsNothing(nFontHandle) Then nFontHandle = 0
    End Sub

    ''' <summary>
    ''' Draws one key in up to three passes: fill, outline and caption. pKeyLabelFont receives the
    ''' smallest font and is used only for the corner label.
    ''' </summary>
    Private Sub DrawKey(g As Graphics, pKey As cKey, pDisplayFont As Font, pLabelFont As Font, pKeyLabelFont As Font, pWingdings As Font, _
        pChar As String)
        Dim lKey As Rectangle
        lKey = New Rectangle
        Dim lLabelFont As Font = Nothing
        Dim bHasFontFamily As Boolean = False
        Dim sf As StringFormat = Nothing

        ' Fill and outline use the cell inset by nKeySpacing on every side, but captions are
        ' centred on the full cell.
        lKey.X = pKey.Rect.X + nKeySpacing
        lKey.Width = pKey.Rect.Width - nKeySpacing * 2
        lKey.Y = pKey.Rect.Y + nKeySpacing
        lKey.Height = pKey.Rect.Height - nKeySpacing * 2

        If _RedrawKeys Then
            ' The Caps key's fill turns light grey while upper case is active; the caption is
            ' compared in lower case, so Caps and CAPS both match.
            If pChar.ToLower = "caps" And pUpperCase Then
                FillRoundedRect(g, lKey, 6, Brushes.LightGray)
            Else
                FillRoundedRect(g, lKey, 6, nKeyFill)
            End If
        End If

        If _RedrawBorders Then
            ' Normal keys use the scheme's border pen, and pressed keys use a one-pixel black pen
            ' created and disposed per key. Any other state gets no outline.
            Select Case pKey.Keystate
                Case eKeyState.Normal
                    DrawRoundedRect(g, lKey, 6, nKeyBorder)
                Case eKeyState.Pressed
                    Using oPressedPen As New Pen(Color.Black, 1)
                        DrawRoundedRect(g, lKey, 6, oPressedPen)
                    End Using
            End Select
        End If

        If _RedrawLabels Then
            ' Named keys get the smaller label font and character keys the large one; both Windows
            ' keys are switched to Wingdings with a single fixed character, so they are never
            ' empty.
            lLabelFont = IIf(Not pKey.IsSpecialKey, pDisplayFont, pLabelFont)
            If pKey.nKeyCode = Keys.RWin Or pKey.nKeyCode = Keys.LWin Then
                lLabelFont = pWingdings
                pChar = Chr(255)
            End If
            bHasFontFamily = Not IsNothing(_FontFamily)
            sf = New StringFormat
            sf.Alignment = StringAlignment.Center
            sf.LineAlignment = StringAlignment.Center

            ' An empty caption, such as the space bar's, draws nothing. Named keys, and every key
            ' when no font family is set, use GDI+; other keys go through native GDI with the
            ' chosen family at the caption font's height.
            If pChar.Length > 0 Then
                If pKey.IsSpecialKey Or bHasFontFamily = False Then
                    g.TextRenderingHint = System.Drawing.Text.TextRenderingHint.SystemDefault
                    cPrintBase.DrawPageString(g, pChar, lLabelFont, Brushes.Black, pKey.Rect, sf)
                Else
                    DrawTextOnControl(pChar, pDisplayFont.Height, g, pKey.Rect)
                End If

            End If

            ' The corner label is a 10-by-12 pixel box tucked into the key's lower-right corner.
            If pPrintKeyLabel And pChar.Length > 0 And Not pKey.IsSpecialKey Then
                Dim lRect As Rectangle
                lRect = New Rectangle(pKey.Rect.Right - 10, pKey.Rect.Bottom - 12, 10, 12)
                cPrintBase.DrawPageString(g, pChar, pKeyLabelFont, Brushes.Black, lRect, New StringFormat)
                lRect = Nothing
            End If

            If Not IsNothing(sf) Then
                sf.Dispose()
                sf = Nothing
            End If
        End If


        lKey = Nothing
    End Sub


    ''' <summary>
    ''' With d = 6, the straight edges start and stop three pixels from each corner, where the
    ''' quarter-circle arcs of diameter 6 meet them.
    ''' </summary>
    Private Sub DrawRoundedRect(g As Graphics, r As Rectangle, d As Integer, p As Pen)
        'draw the rounded rectangle at requested position, using the specified pen
        'and diameter.


        g.DrawArc(p, r.X, r.Y, d, d, 180, 90) 'corner top/left 
        g.DrawLine(p, r.X + d \ 2, r.Y, r.X + r.Width - d \ 2, r.Y) 'line top
        g.DrawArc(p, r.X + r.Width - d, r.Y, d, d, 270, 90) 'corner top/right
        g.DrawLine(p, r.X, r.Y + d \ 2, r.X, r.Y + r.Height - d \ 2) 'line left
        g.DrawLine(p, r.X + r.Width, r.Y + d \ 2, r.X + r.Width, _
        r.Y + r.Height - d \ 2) 'line right
        g.DrawLine(p, r.X + d \ 2, r.Y + r.Height, r.X + r.Width - d \ 2, _
        r.Y + r.Height) 'line bottom
        g.DrawArc(p, r.X, r.Y + r.Height - d, d, d, 90, 90) 'corner bottom/left
        g.DrawArc(p, r.X + r.Width - d, r.Y + r.Height - d, d, d, 0, 90) 'corner bottom/right
    End Sub

    Private Sub FillRoundedRect(g As Graphics, r As Rectangle, d As Integer, b As Brush)
        'fill the rounded rectangle at requested position, using the specified brush
        'and diameter. we draw pies and rectangles so we don't use any pens and we don't
        'have offsets along the way. The dimensions of the resulting rectangle are 
        'therefore, identical to those provided as arguments, which is ok.
        Dim origSmooth As Drawing2D.SmoothingMode = g.SmoothingMode


        ' Pies and rectangles tile the shape without overlapping edges; the caller's smoothing
        ' mode is restored afterwards. With d = 6 the top and bottom strips are 3 pixels tall and
        ' inset 3 pixels, and the centre band covers the full width.
        g.SmoothingMode = Drawing2D.SmoothingMode.HighSpeed
        g.FillPie(b, r.X, r.Y, d, d, 180, 90) 'paint corner top/left       


        g.FillPie(b, r.X + r.Width - d, r.Y, d, d, 270, 90) 'paint corner top/right
        g.FillPie(b, r.X, r.Y + r.Height - d, d, d, 90, 90) 'paint corner bottom/left
        g.FillPie(b, r.X + r.Width - d, r.Y + r.Height - d, d, d, 0, 90) 'paint corner bottom/right
        g.FillRectangle(b, r.X + d \ 2, r.Y, r.Width - d, d \ 2) 'fill top
        g.FillRectangle(b, r.X, r.Y + d \ 2, r.Width, r.Height - d) 'fill center
        g.FillRectangle(b, r.X + d \ 2, r.Y + r.Height - d \ 2, r.Width - d, _
        d \ 2) 'fill bottom
        g.SmoothingMode = origSmooth
    End Sub

    ''' <summary>
    ''' Fills and outlines a rectangle with 10-pixel corner arcs, first as one closed path for the
    ''' fill, then as separate arcs and lines for the border. It leaves the Graphics in high-quality
    ''' smoothing.
    ''' </summary>
    Private Sub DrawRect(g As Graphics, oRect As Rectangle, pFillBrush As Brush, pOutline As Pen)

        ' Locals
        Dim oCornerSize As New Size(10, 10)
        Dim nX As Integer = oRect.X
        Dim nY As Integer = oRect.Y
        Dim nWidth As Integer = oRect.Width
        Dim nHeight As Integer = oRect.Height
        Dim nRightCornerX As Integer = nX + nWidth - oCornerSize.Width
        Dim nBottomCornerY As Integer = nY + nHeight - oCornerSize.Height
        Dim nRightCornerWidth As Integer = nWidth - nRightCornerX
        Dim nBottomCornerHeight As Integer = nHeight - nBottomCornerY
        Dim nAngle As Single = 90.0F

        ' Set the smoothing mode for high quality
        g.SmoothingMode = SmoothingMode.HighQuality

        ' Define rectangles for the arc corners and sides of the rectangle
        Dim oTopLeft As New Rectangle(nX, nY, oCornerSize.Width, oCornerSize.Height)
        Dim oTopRight As New Rectangle(nRightCornerX, nY, oCornerSize.Width, oCornerSize.Height)
        Dim oBottomLeft As New Rectangle(nX, nBottomCornerY, oCornerSize.Width, oCornerSize.Height)
        Dim oBottomRight As New Rectangle(nRightCornerX, nBottomCornerY, oCornerSize.Width, oCornerSize.Height)
        Dim oCenter As New Rectangle(nX + oCornerSize.Width, nY, nWidth - oCornerSize.Width, nHeight - oCornerSize.Height)

        g.SmoothingMode = SmoothingMode.HighSpeed

        ' Arcs and edges are added in sequence around the rectangle; the path links consecutive
        ' segments, and CloseFigure joins the last edge back to the first arc, so the fill has no
        ' gaps.
        Dim oPath As New GraphicsPath

        ' Add arcs and lines
        ' Top left corner
        oPath.AddArc(oTopLeft, 180, nAngle)
        oPath.AddLine(nX, oRect.Top + CInt(oCornerSize.Height / 2), nX, oRect.Bottom - CInt(oCornerSize.Height / 2))
        oPath.AddArc(oBottomLeft, 90, nAngle)
        oPath.AddLine(nX + CInt(oCornerSize.Width / 2), oRect.Bottom, oRect.Right - CInt(oCornerSize.Width / 2), oRect.Bottom)
        ' Bottom right corner
        oPath.AddArc(oBottomRight, 360, nAngle)
        oPath.AddLine(oRect.Right, oRect.Bottom - CInt(oCornerSize.Height / 2), oRect.Right, oRect.Top + CInt(oCornerSize.Height / 2))
        oPath.AddArc(oTopRight, 270, nAngle)
        oPath.AddLine(oRect.Right - CInt(oCornerSize.Width / 2), nY, nX + CInt(oCornerSize.Width / 2), nY)
        oPath.CloseFigure()

        ' Fill path with a solid color
        g.FillPath(pFillBrush, oPath)
        ' The path is needed only for the fill, so it is released before the outline is drawn.
        oPath.Dispose()

        Dim bDrawOutline As Boolean = True

        ' The outline is drawn segment by segment over the fill with smoothing on, using the same
        ' corner rectangles and half-corner offsets as the path.
        g.SmoothingMode = SmoothingMode.HighQuality
        ' Draw outline with a solid color
        ' Top left corner
        g.DrawArc(pOutline, oTopLeft, 180, nAngle)
        g.DrawLine(pOutline, nX, oRect.Top + CInt(oCornerSize.Height / 2), nX, oRect.Bottom - CInt(oCornerSize.Height / 2))
        ' Bottom left corner
        g.DrawArc(pOutline, oBottomLeft, 90, nAngle)
        g.DrawLine(pOutline, nX + CInt(oCornerSize.Width / 2), oRect.Bottom, oRect.Right - CInt(oCornerSize.Width / 2), oRect.Bottom)
        ' Bottom right corner
        g.DrawArc(pOutline, oBottomRight, 360, nAngle)
        g.DrawLine(pOutline, oRect.Right, oRect.Bottom - CInt(oCornerSize.Height / 2), oRect.Right, oRect.Top + CInt(oCornerSize.Height / 2))
        ' Top right corner
        g.DrawArc(pOutline, oTopRight, 270, nAngle)
        g.DrawLine(pOutline, oRect.Right - CInt(oCornerSize.Width / 2), nY, nX + CInt(oCornerSize.Width / 2), nY)


    End Sub

    ''' <summary>
    ''' Draws a caption with a native GDI font built from _EnumLogFont, converting pRect and pHeight
    ''' from hundredths of an inch to device pixels. It relies on _nDpiX, _nDpiY, _nHMx and _nHMy
    ''' having been set by DrawKeyboard.
    ''' </summary>
    Private Sub DrawTextOnControl(pTextToDraw As String, pHeight As Integer, pG As Graphics, pRect As Rectangle)
        Dim hFont As Integer
        Dim hOldFont As Integer
        Dim oRect As New RECT

        Dim x As Integer
        Dim lFromLength As Integer


        ' While the device context is held, the Graphics object must not be used for drawing; it
        ' is released at the end of the method.
        Dim hDC As IntPtr = pG.GetHdc

        ' pHeight is in hundredths of an inch, as the rectangle below, and scaled to printer
        ' pixels. For example, a 27 high display font at 600 dpi gives an lfHeight of 27 * 600 / 100 = 162.
        _EnumLogFont.elfLogFont.lfHeight = pHeight * _nDpiY / 100
        _EnumLogFont.elfLogFont.lfWidth = 0
        ' For the face named Witched with a symbol character set, the copy is switched to the
        ' default character set before the font is created; the change stays in _EnumLogFont for
        ' later calls.
        If _EnumLogFont.elfFullName = "Witched" And _EnumLogFont.elfLogFont.lfCharSet = eCharacterSet.SYMBOL_CHARSET Then _EnumLogFont.elfLogFont.lfCharSet = eCharacterSet.DEFAULT_CHARSET
        hFont = CreateFontIndirect(_EnumLogFont)
        ' The previous font handle is kept so it can be put back before the new one is deleted.
        hOldFont = SelectObject(hDC, hFont)

        x = SetBkMode(hDC, TEXT_TRANSPARENT)

        Dim iFormat As Integer = DT_CENTER

        lFromLength = pTextToDraw.Length

        ' For example, a key left edge of 150 at 600 dpi becomes 150 × 600 / 100 = 900 device
        ' pixels.
        oRect.Left = pRect.Left * _nDpiX / 100
        oRect.Top = pRect.Top * _nDpiY / 100
        oRect.Right = pRect.Right * _nDpiX / 100

        oRect.Bottom = pRect.Bottom * _nDpiY / 100

        ' The page margins, in hundredths of an inch, move the rectangle right and down; a left
        ' margin of 50 at 600 dpi adds 300 pixels.
        oRect.Left = oRect.Left + _nDpiX * _MarginLeft / 100
        oRect.Right = oRect.Right + _nDpiX * _MarginLeft / 100
        oRect.Top = oRect.Top + _nDpiY * _MarginTop / 100
        oRect.Bottom = oRect.Bottom + _nDpiY * _MarginTop / 100

        ' Device coordinates start at the printable area, so the hard margins are subtracted; a
        ' hard margin of 25 at 600 dpi removes 150 pixels.
        oRect.Left = oRect.Left - _nDpiX * _nHMx / 100
        oRect.Right = oRect.Right - _nDpiX * _nHMx / 100
        oRect.Top = oRect.Top - _nDpiY * _nHMy / 100
        oRect.Bottom = oRect.Bottom - _nDpiY * _nHMy / 100

        ' DT_CENTER without a single-line flag centres the caption horizontally but places it at
        ' the top of the rectangle.
        x = DrawText(hDC, pTextToDraw, lFromLength, oRect, iFormat)

        ' A font cannot be deleted while it is still selected into the device context, so the
        ' original font is restored first.
        x = SelectObject(hDC, hOldFont)
        x = DeleteObject(hFont)
        hFont = 0

        pG.ReleaseHdc(hDC)

    End Sub

End Class
End Namespace
