' Draws a five-row simulated PC keyboard onto a Graphics surface, normally a printer page. The
' constructors fill lowercase and uppercase label tables, and InitArrays turns them into cKey
' records with key codes and relative widths. The pColorScheme setter swaps the brushes and pens
' that are used later. DrawKeyboard sizes everything from pRectangle, paints the background with
' DrawRect, lays out each row and hands every key to DrawKey, which fills and outlines the key and
' writes its label. Labels go through Graphics.DrawString, or through GDI in DrawTextOnControl
' when pFontFamily is set, using the resolution and hard margins that DrawKeyboard stores first.
Imports System.Drawing.Drawing2D
Imports System.Runtime.InteropServices
Imports system.Math

Namespace WelteRia
''' <summary>
''' Will draw a simulation of a keyboard to a printer
''' </summary>
Public Class cPrintKeyboard


    ''' <summary>
    ''' Win32 GDI and user32 entry points. DrawTextOnControl calls CreateFontIndirect, SelectObject,
    ''' SetBkMode, DrawText and DeleteObject from these, passing font handles as Integer.
    ''' </summary>
    Private Declare Function SetTextAlign Lib "gdi32" (ByVal hdc As IntPtr, ByVal wFlags As Integer) As Integer
    Private Declare Function SetTextColor Lib "gdi32" (ByVal hdc As IntPtr, ByVal crColor As Integer) As Integer
    Private Declare Function SetBkColor Lib "gdi32" (ByVal hDC As IntPtr, ByVal crColor As Integer) As Integer
    Private Declare Function SetBkMode Lib "gdi32" (ByVal hDC As IntPtr, ByVal nBkMode As Integer) As Integer
    Private Declare Function CreateFontIndirect Lib "gdi32" Alias "CreateFontIndirectA" (ByRef pLogfont As ENUMLOGFONT) As Integer
    Private Declare Function GetClientRect Lib "user32" (ByVal hWnd As IntPtr, ByVal lpRect As RECT) As Integer
    Private Declare Function SelectObject Lib "gdi32" (ByVal hdc As IntPtr, ByVal hObject As Integer) As Integer
    Private Declare Function DeleteObject Lib "gdi32" (ByVal hObject As Integer) As Integer
    Private Declare Unicode Function TextOut Lib "gdi32" Alias "TextOutW" (ByVal hdc As IntPtr, ByVal x As Integer, ByVal y As Integer, ByVal lpString As String, ByVal nCount As Integer) As Integer
    Private Declare Function GetMapMode Lib "gdi32" (ByVal hdc As IntPtr) As Integer
    Private Declare Function GetWindowDC Lib "user32" (ByVal hWnd As IntPtr) As IntPtr
    Private Declare Function ExtTextOut Lib "gdi32" Alias "ExtTextOutW" (ByVal hdc As IntPtr, ByVal x As Integer, ByVal y As Integer, _
                                                                        ByVal wOptions As Integer, ByRef lpRect As RECT, ByVal lpString As String, _
                                                                        ByVal nCount As Integer, ByRef lpDx As Integer) As Integer
    Private Declare Unicode Function DrawText Lib "user32" Alias "DrawTextW" (ByVal hdc As IntPtr, ByVal lpString As String, ByVal nCount As Integer, ByRef rc As RECT, ByVal uFormat As Integer) As Integer


    ''' <summary>
    ''' DT_ values are DrawText format bits, TA_ values are SetTextAlign bits and ETO_ values are
    ''' ExtTextOut options. DrawTextOnControl passes only DT_CENTER, which centres text horizontally
    ''' but keeps it at the top of the rectangle.
    ''' </summary>
    Private Const DT_CALCRECT As Integer = &H400
    Private Const DT_WORDBREAK As Integer = &H10
    Private Const DT_NOCLIP As Integer = &H100
    Private Const DT_CENTER As Integer = &H1
    Private Const DT_RIGHT As Integer = &H2
    Private Const DT_LEFT As Integer = &H0
    Private Const LF_FACESIZE As Byte = 32
    Private Const LF_FULLFACESIZE As Byte = 64
    Private Const TA_BASELINE As Integer = &H18
    Private Const TA_TOP As Integer = &H0
    Private Const TA_CENTER As Integer = &H6
    Private Const TA_LEFT As Integer = &H0
    Private Const TA_RIGHT As Integer = &H2
    Private Const TA_BOTTOM As Integer = &H8
    ''' <summary>
    ''' TEXT_TRANSPARENT is the SetBkMode value that leaves the background behind glyphs unpainted,
    ''' so the key fill shows through GDI-drawn labels.
    ''' </summary>
    Public Const TEXT_TRANSPARENT As Integer = &H1
    Public Const TEXT_OPAQUE As Integer = &H2
    Private Const ETO_GRAYED As Integer = &H1
    Private Const ETO_OPAQUE As Integer = &H2
    Private Const ETO_CLIPPED As Integer = &H4

    ''' <summary>
    ''' The values are not contiguous. A value the pColorScheme setter does not list leaves the
    ''' current brushes unchanged, but it is still stored.
    ''' </summary>
    Public Enum ColorScheme
        WorkstationBlack = 0
        OfficeBeige = 1
        BlackWhite = 2
        Blue = 4
    End Enum
    ''' <summary>
    ''' Pressed only changes the border pen in DrawKey, which uses black instead of nKeyBorder.
    ''' </summary>
    Public Enum KeyState
        Normal = 0
        Pressed = 1
    End Enum
    ' Properties
    Public Property pPrintKeyLabel() As Boolean
        Get
            Return _PrintKeyLabel
        End Get
        Set(ByVal value As Boolean)
            _PrintKeyLabel = value
        End Set
    End Property

    ''' <summary>
    ''' DrawKeyboard copies this font's Name and Style at a pixel size derived from the row height.
    ''' If the font is Nothing or cannot be built, Tahoma Regular is used instead.
    ''' </summary>
    Public Property pFontPrototype() As Font
        Get
            Return _FontPrototype
        End Get
        Set(ByVal Value As Font)
            _FontPrototype = Value
        End Set
    End Property

    Public Property pColorScheme() As ColorScheme
        Get
            Return _ColorScheme
        End Get
        Set(ByVal value As ColorScheme)
            ' Each listed case replaces the key fill and border, the background fill and border
            ' and both gradient colours, and it enables the gradient, so the background is painted
            ' from nBackStartColor to nBackEndColor rather than with nBackFill.
            Select Case value
                Case Is = ColorScheme.Blue
                    nKeyFill = New SolidBrush(Color.FromArgb(131, 169, 199))
                    nKeyBorder = New Pen(Color.FromArgb(5, 40, 68))
                    nBackFill = New SolidBrush(Color.White)
                    nBackBorder = New Pen(Color.FromArgb(5, 40, 68))
                    nBackStartColor = Color.SkyBlue
                    nBackEndColor = Color.FromArgb(49, 97, 135)
                    bUseGradient = True
                Case Is = ColorScheme.BlackWhite
                    nKeyFill = New SolidBrush(Color.White)
                    nKeyBorder = New Pen(Color.Black)
                    nBackFill = New SolidBrush(Color.White)
                    nBackBorder = New Pen(Color.Black)
                    nBackStartColor = Color.White
                    nBackEndColor = Color.WhiteSmoke
                    bUseGradient = True
                Case Is = ColorScheme.OfficeBeige
                    nKeyFill = New SolidBrush(Color.GhostWhite)
                    nKeyBorder = New Pen(Color.DarkGray)
                    nBackFill = New SolidBrush(Color.Cornsilk)
                    nBackBorder = New Pen(Color.DarkGray)
                    nBackStartColor = Color.GhostWhite
                    nBackEndColor = Color.LightGray
                    bUseGradient = True
                Case Is = ColorScheme.WorkstationBlack ' Workstation black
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

    ''' <summary>
    ''' This is the printing area. Its Width alone drives the unit key size, and its X and Y place
    ''' the keyboard; its Height plays no part in the layout.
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
    ''' Chooses sUpper over sLower for every label. Changing it after construction does not change
    ''' the Caps key's pressed outline, which InitArrays sets once.
    ''' </summary>
    Public Property pUpperCase() As Boolean
        Get
            Return _UpperCase
        End Get
        Set(ByVal value As Boolean)
            _UpperCase = value
        End Set
    End Property

    ''' <summary>
    ''' A family's tENUMLOGFONT becomes the LOGFONT template that DrawTextOnControl edits and
    ''' selects. Any non-Nothing family also makes DrawKey draw ordinary keys through GDI; Nothing
    ''' clears the template and restores Graphics.DrawString.
    ''' </summary>
    Public Property pFontFamily() As cFontFamily
        Get
            Return _FontFamily
        End Get
        Set(ByVal Value As cFontFamily)
            _FontFamily = Value
            If Not IsNothing(Value) Then
                _EnumLogFont = Value.tENUMLOGFONT
            Else
                _EnumLogFont = Nothing
            End If
        End Set
    End Property

    ''' <summary>
    ''' Offsets are scaled by DPI/100 and added only to the GDI rectangle in DrawTextOnControl.
    ''' DrawString labels and key shapes ignore them.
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

    ' Methods
    Public Sub New()
        ' These defaults match the WorkstationBlack scheme, so a keyboard built here is drawn in
        ' that scheme without calling the setter.
        nKeyFill = New SolidBrush(Color.FromArgb(225, 225, 225))
        nKeyBorder = New Pen(Color.DimGray)
        nBackFill = New SolidBrush(Color.LightGray)
        nBackBorder = New Pen(Color.Black)
        nBackStartColor = Color.WhiteSmoke
        nBackEndColor = Color.DimGray
        bUseGradient = True
        nKeySpacing = 2
        bLastShiftKeyState = KeyState.Normal
        ' Each key array has one slot more than its label table. Slot 0 holds the empty leading
        ' label and, like the top slot, is never drawn because DrawKeyboard loops from 1.
        aKeys1 = New cKey(15) {}
        aKeys2 = New cKey(15) {}
        aKeys3 = New cKey(14) {}
        aKeys4 = New cKey(13) {}
        aKeys5 = New cKey(9) {}
        ' The lowercase and shifted label tables are index-aligned with the key arrays. An entry
        ' longer than one character marks a special key, and an empty entry draws no text.
        aRow1 = New String() {"", "`", "1", "2", "3", "4", "5", "6", "7", "8", _
         "9", "0", "-", "=", "Bksp"}
        aRow1u = New String() {"", "~", "!", "@", "#", "$", "%", "^", "&", "*", _
         "(", ")", "_", "+", "Bksp"}
        aRow2 = New String() {"", "Tab", "q", "w", "e", "r", "t", "y", "u", "i", _
         "o", "p", "[", "]", "\"}
        aRow2u = New String() {"", "Tab", "Q", "W", "E", "R", "T", "Y", "U", "I", _
         "O", "P", "{", "}", "|"}
        aRow3 = New String() {"", "Caps", "a", "s", "d", "f", "g", "h", "j", "k", _
         "l", ";", "'", "Enter"}
        aRow3u = New String() {"", "Caps", "A", "S", "D", "F", "G", "H", "J", "K", _
         "L", ":", """", "Enter"}
        aRow4 = New String() {"", "Shift", "z", "x", "c", "v", "b", "n", "m", ",", _
         ".", "/", "Shift"}
        aRow4u = New String() {"", "Shift", "Z", "X", "C", "V", "B", "N", "M", "<", _
         ">", "?", "Shift"}
        ' Row 5 uses one table for both cases. Its empty entries at index 4 and 7 become the space
        ' bar and the Apps key.
        aRow5 = New String() {"", "Ctrl", "Win", "Alt", "", "Alt", "Win", "", "Ctrl"}
        nFontHandle = 0
        ' Reads the live Caps Lock state, so labels start in the case that Caps Lock currently
        ' gives.
        _UpperCase = Control.IsKeyLocked(Keys.CapsLock)
        _ColorScheme = ColorScheme.WorkstationBlack
        _FontName = "Tahoma"
        _FontFamily = Nothing
        ' All three redraw switches start True and nothing shown changes them, so DrawKey fills,
        ' outlines and labels each key. The _Save copies are only initialised.
        _RedrawKeys = True
        _RedrawLabels = True
        _RedrawBorders = True
        _SaveRedrawKeys = True
        _SaveRedrawLabels = True
        _SaveRedrawBorders = True
        _PrintKeyLabel = True
        ' DrawKeyboard fills in the resolution and hard margins before any key is drawn, and
        ' DrawTextOnControl depends on them being set.
        _nHMx = 0
        _nHMy = 0
        _nDpiX = 0
        _nDpiY = 0
        _MarginLeft = 0
        _MarginTop = 0

        ' Builds the cKey objects. It must come after _UpperCase is set, because the Caps key's
        ' pressed state is taken from it.
        InitArrays()
    End Sub

    ''' <summary>
    ''' Repeats the parameterless defaults, then applies the caller's rectangle, case and scheme.
    ''' </summary>
    Public Sub New(ByVal pRectangle As Rectangle, ByVal pColorScheme As ColorScheme, ByVal pUpperCase As Boolean)
        nKeyFill = New SolidBrush(Color.FromArgb(225, 225, 225))
        nKeyBorder = New Pen(Color.DimGray)
        nBackFill = New SolidBrush(Color.LightGray)
        nBackBorder = New Pen(Color.Black)
        nBackStartColor = Color.WhiteSmoke
        nBackEndColor = Color.DimGray
        bUseGradient = True
        nKeySpacing = 2
        bLastShiftKeyState = KeyState.Normal
        aKeys1 = New cKey(15) {}
        aKeys2 = New cKey(15) {}
        aKeys3 = New cKey(14) {}
        aKeys4 = New cKey(13) {}
        aKeys5 = New cKey(9) {}
        aRow1 = New String() {"", "`", "1", "2", "3", "4", "5", "6", "7", "8", _
         "9", "0", "-", "=", "Bksp"}
        aRow1u = New String() {"", "~", "!", "@", "#", "$", "%", "^", "&", "*", _
         "(", ")", "_", "+", "Bksp"}
        aRow2 = New String() {"", "Tab", "q", "w", "e", "r", "t", "y", "u", "i", _
         "o", "p", "[", "]", "\"}
        aRow2u = New String() {"", "Tab", "Q", "W", "E", "R", "T", "Y", "U", "I", _
         "O", "P", "{", "}", "|"}
        aRow3 = New String() {"", "Caps", "a", "s", "d", "f", "g", "h", "j", "k", _
         "l", ";", "'", "Enter"}
        aRow3u = New String() {"", "Caps", "A", "S", "D", "F", "G", "H", "J", "K", _
         "L", ":", """", "Enter"}
        aRow4 = New String() {"", "Shift", "z", "x", "c", "v", "b", "n", "m", ",", _
         ".", "/", "Shift"}
        aRow4u = New String() {"", "Shift", "Z", "X", "C", "V", "B", "N", "M", "<", _
         ">", "?", "Shift"}
        aRow5 = New String() {"", "Ctrl", "Win", "Alt", "", "Alt", "Win", "", "Ctrl"}
        nFontHandle = 0
        _UpperCase = Control.IsKeyLocked(Keys.CapsLock)
        _ColorScheme = ColorScheme.WorkstationBlack
        _FontName = "Tahoma"
        _FontFamily = Nothing
        _RedrawKeys = True
        _RedrawLabels = True
        _RedrawBorders = True
        _SaveRedrawKeys = True
        _SaveRedrawLabels = True
        _SaveRedrawBorders = True
        _PrintKeyLabel = True
        _nHMx = 0
        _nHMy = 0
        _nDpiX = 0
        _nDpiY = 0
        _MarginLeft = 0
        _MarginTop = 0

        ' These are assigned after the defaults so the caller's values win. The pUpperCase
        ' argument replaces the Caps Lock reading made just above.
        _Rectangle = pRectangle
        _UpperCase = pUpperCase
        ' Me. is required because the parameter pColorScheme hides the property. Going through the
        ' setter builds that scheme's brushes and pens.
        Me.pColorScheme = pColorScheme
        ' Called last so the Caps key's Keystate reflects the pUpperCase argument rather than the
        ' Caps Lock reading.
        InitArrays()
    End Sub

    ''' <summary>
    ''' Turns the label tables into cKey records. Each row first gets one-unit keys from the paired
    ''' lowercase and uppercase labels, then the key codes and any widths that differ from one.
    ''' Widths are multiples of the row height that DrawKeyboard computes, and the last key of rows
    ''' 2 to 5 is stretched or shrunk at draw time to line up with the end of row 1.
    ''' </summary>
    Private Sub InitArrays()
        Dim index As Integer
        'Row 1
        For index = 0 To 14
            aKeys1(index) = New cKey(aRow1(index), aRow1u(index))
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
        ' Backspace is two units wide, so row 1 spans 13 + 2 = 15 units. Its right edge is the one
        ' every other row is aligned to.
        aKeys1(14).nKeyWidth = 2

        'Row 2
        For index = 0 To 14
            aKeys2(index) = New cKey(aRow2(index), aRow2u(index))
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
        ' Tab and the backslash key take 1.5 units each, so the row totals 1.5 + 12 + 1.5 = 15
        ' units like row 1. DrawKeyboard still corrects the last key for rounding.
        aKeys2(1).nKeyWidth = 1.5
        aKeys2(14).nKeyWidth = 1.5

        'Row 3 buttons
        For index = 0 To 13
            aKeys3(index) = New cKey(aRow3(index), aRow3u(index))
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
        aKeys3(13).nKeyCode = Keys.Enter
        ' Caps at 1.8, eleven keys and Enter at 1.9 total 14.7 units, so the Enter key is widened
        ' at draw time to reach row 1's edge. The Caps key is marked Pressed when uppercase is on,
        ' which gives it a black outline.
        aKeys3(1).nKeyWidth = 1.8
        aKeys3(1).Keystate = IIf(_UpperCase, KeyState.Pressed, KeyState.Normal)
        aKeys3(13).nKeyWidth = 1.9
        'Row 4
        For index = 0 To 12
            aKeys4(index) = New cKey(aRow4(index), aRow4u(index))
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
        ' Both Shift keys are 2.5 units, so the row totals 2.5 + 10 + 2.5 = 15 units.
        aKeys4(1).nKeyWidth = 2.5
        aKeys4(12).nKeyWidth = 2.5


        'Row 5
        For index = 0 To 8
            aKeys5(index) = New cKey(aRow5(index), aRow5(index))
        Next
        ' The eight bottom-row widths sum to 14.8 units, so the right Ctrl key is stretched when
        ' drawn.
        aKeys5(1).nKeyWidth = 1.4
        aKeys5(2).nKeyWidth = 1.1
        aKeys5(3).nKeyWidth = 1.1
        aKeys5(4).nKeyWidth = 6.5
        aKeys5(5).nKeyWidth = 1.1
        aKeys5(6).nKeyWidth = 1.1
        aKeys5(7).nKeyWidth = 1.1
        aKeys5(8).nKeyWidth = 1.4
        ' DrawKey consults key codes only to recognise the two Win keys.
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
    ''' Drawing resources chosen by the colour scheme. The gradient colours paint the background
    ''' when bUseGradient is set; otherwise nBackFill is used.
    ''' </summary>
    Private nKeyFill As SolidBrush
    Private nKeyBorder As Pen
    Private nBackFill As SolidBrush
    Private nBackBorder As Pen
    Private nBackStartColor As Color
    Private nBackEndColor As Color
    Private bUseGradient As Integer
    ''' <summary>
    ''' The inset between a key's layout cell and its drawn shape. DrawKeyboard picks 0, 1 or 2 from
    ''' the background height.
    ''' </summary>
    Private nKeySpacing As Integer
    Private bLastShiftKeyState As KeyState

    Private aKeys1() As cKey
    Private aKeys2() As cKey
    Private aKeys3() As cKey
    Private aKeys4() As cKey
    Private aKeys5() As cKey
    Private aRow1() As String
    Private aRow1u() As String
    Private aRow2() As String
    Private aRow2u() As String
    Private aRow3() As String
    Private aRow3u() As String
    Private aRow4() As String
    Private aRow4u() As String
    Private aRow5() As String
    Private nFontHandle As Integer
    Private _UpperCase As Boolean

    Private _ColorScheme As ColorScheme
    Private _FontName As String
    '''' <summary>
    ''''  Template for Font
    '''' </summary>
    Private _EnumLogFont As ENUMLOGFONT
    Private _FontFamily As cFontFamily
    Private _FontPrototype As Font

    ''' <summary>
    ''' DrawKey checks these three before filling, outlining and labelling a key.
    ''' </summary>
    Private _RedrawKeys As Boolean
    Private _RedrawLabels As Boolean
    Private _RedrawBorders As Boolean
    Private _SaveRedrawKeys As Boolean
    Private _SaveRedrawLabels As Boolean
    Private _SaveRedrawBorders As Boolean
    Private _PrintKeyLabel As Boolean
    Private _Rectangle As Rectangle
    ''' <summary>
    ''' Printer hard margins and device resolution, captured at the start of DrawKeyboard for the
    ''' GDI coordinate conversion.
    ''' </summary>
    Private _nHMx As Integer
    Private _nHMy As Integer
    Private _nDpiX As Integer
    Private _nDpiY As Integer
    Private _MarginLeft As Integer
    Private _MarginTop As Integer

    ''' <summary>
    ''' Returns the background rectangle that DrawKeyboard computes, except that this one is never
    ''' narrower than pRectangle; g is not used. For a pRectangle 640 wide at (0,0), nFullWidth is
    ''' 620 and nLineHeight is 41. The width is 41*15+12 = 627 and the height is 41*5+12 = 217.
    ''' Because 627 is below 640, the result is (0,0,640,217).
    ''' </summary>
    Public Function CalculateDimensions(ByVal g As Graphics) As Rectangle
        Dim nGraphWidth As Integer
        Dim nTrim As Integer
        Dim nLineHeight As Integer
        Dim nKeyWidth As Integer
        Dim nFullWidth As Integer
        ' Despite the names, nGraphHeight holds the width, and it drives every size.
        Dim nGraphHeight As Integer = pRectangle.Width
        nGraphWidth = pRectangle.Height

        'Margin from left, right and top for keyboard
        nTrim = 10

        'Entire width of printing area
        nFullWidth = nGraphHeight - (nTrim * 2)
        nKeyWidth = nFullWidth / 3

        'Size of keyboard
        Dim rKeyboard As Rectangle
        rKeyboard = New Rectangle
        ' nLineHeight is the side of one key unit, a fifteenth of the usable width. The / operator
        ' yields a Double that is rounded when stored, so 620/15 = 41.33 becomes 41.
        nLineHeight = nFullWidth / 15

        'Measurement for keyboard
        rKeyboard.X = pRectangle.X + 6
        rKeyboard.Y = pRectangle.Y + 6
        rKeyboard.Width = nFullWidth
        rKeyboard.Height = nKeyWidth

        ' The +6 and -6 cancel, so the rectangle starts at pRectangle's corner. The earlier width
        ' and height are replaced by 15 and 5 key units plus 6 units of padding on each side.
        rKeyboard.X = rKeyboard.X - 6
        rKeyboard.Y = rKeyboard.Y - 6
        rKeyboard.Width = (nLineHeight * 15) + 12
        rKeyboard.Height = (nLineHeight * 5) + 12

        'Never narrower than the printing area
        If rKeyboard.Width < pRectangle.Width Then
            rKeyboard.Width = pRectangle.Width
        End If
        Return rKeyboard
    End Function

    ''' <summary>
    ''' Draws the whole keyboard in one pass. It captures resolution and hard margins, builds the
    ''' fonts, paints the background, then positions every key of rows 1 to 5 and draws it through
    ''' DrawKey. Key rectangles are written back into the cKey objects on each call.
    ''' </summary>
    Public Sub DrawKeyboard(ByVal g As Graphics)
        Dim i As Integer
        Dim barLeft, barTop As Integer
        Dim nCentreX As Integer
        Dim nCentreY As Integer
        Dim nTrim As Integer
        Dim nFontHeight As Integer
        Dim nLabelSmallFont As Integer
        Dim nSmallFontHeight As Integer
        Dim nGraphHeight As Integer
        Dim nGraphWidth As Integer
        Dim nLineHeight As Integer
        Dim rKeyboard As Rectangle
        Dim nColumnWidth As Integer
        Dim nKeyWidth As Integer
        Dim rText As Rectangle
        Dim pDisplayFont As Font
        Dim pRowFont As Font
        Dim tKey As cKey
        Dim pKeyLabelFont As Font
        Dim pSmallFont As Font
        Dim pWingdings As Font
        Dim pChar As String = ""
        pDisplayFont = Nothing
        pKeyLabelFont = Nothing
        pWingdings = Nothing
        pSmallFont = Nothing
        pRowFont = Nothing

        'Remember the defined margin for keyboard
        _nDpiX = g.DpiX
        _nDpiY = g.DpiY
        ' The hard margins come from oGlobal's default page settings, not from g.
        ' DrawTextOnControl subtracts them from GDI label positions.
        _nHMx = oGlobal.PrinterSettings.DefaultPageSettings.HardMarginX
        _nHMy = oGlobal.PrinterSettings.DefaultPageSettings.HardMarginY

        'Printing quality
        g.SmoothingMode = SmoothingMode.HighQuality

        'Margin 
        nGraphHeight = _Rectangle.Width
        nGraphWidth = _Rectangle.Height

        'Centre position plus margin
        nCentreX = _Rectangle.Width / 2
        nCentreY = _Rectangle.Height / 2

        'Saved top and left margin position
        Dim nOffsetX As Integer
        Dim nOffsetY As Integer

        'Margin from left, right and top for keyboard
        nTrim = 10

        'Entire width of printing area
        Dim nFullWidth As Integer = nGraphHeight - (nTrim * 2)

        'Total width available for keyboard
        nKeyWidth = nFullWidth / 3

        'Size of keyboard
        rKeyboard = New Rectangle

        ' Uses the same unit as CalculateDimensions, so a 640-wide area gives rows 41 units tall.
        nLineHeight = nFullWidth / 15

        'Measurement for keyboard
        rKeyboard.X = _Rectangle.X + 6
        rKeyboard.Y = _Rectangle.Y + 6
        rKeyboard.Width = nFullWidth
        rKeyboard.Height = nKeyWidth

        '2nd Position of keyboard
        nOffsetX = rKeyboard.Left
        nOffsetY = rKeyboard.Top

        'Print as many keys as possible
        rKeyboard.X = rKeyboard.X - 6
        rKeyboard.Y = rKeyboard.Y - 6
        rKeyboard.Width = (nLineHeight * 15) + 12
        rKeyboard.Height = (nLineHeight * 5) + 12

        'Print keyboard in reference of 'nKeyWidth'
        Select Case True
            Case bUseGradient
                Dim oBrush As New LinearGradientBrush(rKeyboard, nBackStartColor, nBackEndColor, LinearGradientMode.Vertical)
                DrawRect(g, rKeyboard, oBrush, nBackBorder)
                oBrush.Dispose()
                oBrush = Nothing

            Case Else
                DrawRect(g, rKeyboard, nBackFill, nBackBorder)
        End Select

        'This will scale the button spacing to the window size.  
        'Can experiment with the values to get the desired effect.
        Select Case True
            Case rKeyboard.Height > 0 And rKeyboard.Height <= 100
                nKeySpacing = 0
            Case rKeyboard.Height > 100 And rKeyboard.Height <= 150
                nKeySpacing = 1
            Case rKeyboard.Height > 150
                nKeySpacing = 2
        End Select

        ' Labels are 12 units shorter than the row and never below 6, so a row of 41 gives 29.
        nFontHeight = nLineHeight - 12

        'Font Height 
        nFontHeight = IIf(nFontHeight < 6, 6, nFontHeight)

        Try
            ' If pFontPrototype is Nothing, reading its Name throws and the Catch falls back to
            ' Tahoma, so a prototype is not required.
            pDisplayFont = New Font(pFontPrototype.Name, nFontHeight, pFontPrototype.Style, GraphicsUnit.Pixel)


        Catch ex As System.Exception
            pDisplayFont = New Font("Tahoma", nFontHeight, FontStyle.Regular, GraphicsUnit.Pixel)
        End Try

        ' The label font is 40% of the display height with a minimum of 6: 29 gives 11.6, stored
        ' as 12. The corner font is 20% with no minimum: 29 gives 6, and the smallest display
        ' height of 6 gives 1.
        nLabelSmallFont = nFontHeight * 0.4
        nLabelSmallFont = IIf(nLabelSmallFont < 6, 6, nLabelSmallFont)
        pKeyLabelFont = New Font("Tahoma", nLabelSmallFont, FontStyle.Regular, GraphicsUnit.Pixel)

        nSmallFontHeight = nFontHeight * 0.2

        'Default keyfont 
        pSmallFont = New Font("Tahoma", nSmallFontHeight, FontStyle.Regular, GraphicsUnit.Pixel)

        Try
            pWingdings = New Font("Wingdings", nLabelSmallFont, FontStyle.Regular, GraphicsUnit.Pixel)
        Catch ex As System.Exception
            pWingdings = New Font("Tahoma", nLabelSmallFont, FontStyle.Regular, GraphicsUnit.Pixel)
        End Try

        'Print the keys
        For i = 1 To 14

            tKey = aKeys1(i)
            tKey.Rect.X = nOffsetX + (i - 1) * nLineHeight
            tKey.Rect.Y = nOffsetY
            tKey.Rect.Width = nLineHeight * tKey.nKeyWidth
            tKey.Rect.Height = nLineHeight
            pChar = IIf(_UpperCase, tKey.sUpper, tKey.sLower)
            'Print key text
            DrawKey(g, tKey, pDisplayFont, pKeyLabelFont, pSmallFont, pWingdings, pChar)
        Next

        ' tKey still refers to Backspace, so nColumnWidth is row 1's right edge. With nOffsetX 6
        ' and a unit of 41, that edge is 6 + 13*41 + 82 = 621.
        nColumnWidth = tKey.Rect.Right

        ' Row 2
        barLeft = nOffsetX
        barTop = nOffsetY + nLineHeight
        For i = 1 To 14
            tKey = aKeys2(i)
            tKey.Rect.X = barLeft
            tKey.Rect.Y = barTop
            tKey.Rect.Width = nLineHeight * tKey.nKeyWidth
            tKey.Rect.Height = nLineHeight
            ' Only the last key's width is forced, so its right edge equals nColumnWidth. With a
            ' unit of 41, Tab is 61.5 stored as 62 and twelve keys add 492. The backslash key
            ' therefore starts at 6 + 554 = 560 and is set to 621 - 560 = 61 wide.
            If Not i <> 14 Then
                If tKey.Rect.Right <> nColumnWidth Then
                    tKey.Rect.Width = nColumnWidth - tKey.Rect.Left
                End If
            End If
            pChar = IIf(_UpperCase, tKey.sUpper, tKey.sLower)
            DrawKey(g, tKey, pDisplayFont, pKeyLabelFont, pSmallFont, pWingdings, pChar)
            barLeft = (barLeft + tKey.Rect.Width)
        Next

        ' Row 3
        barLeft = nOffsetX
        barTop = nOffsetY + (nLineHeight * 2)
        For i = 1 To 13
            tKey = aKeys3(i)
            tKey.Rect.X = barLeft
            tKey.Rect.Y = barTop
            tKey.Rect.Width = nLineHeight * tKey.nKeyWidth
            tKey.Rect.Height = nLineHeight
            ' Enter gets the remainder of the row. Caps at 1.8*41 = 73.8 is stored as 74, and
            ' eleven keys of 41 place Enter's left edge at 6 + 74 + 451 = 531. Its width becomes
            ' 621 - 531 = 90 instead of 1.9*41 = 78.
            If Not i <> 13 Then
                If tKey.Rect.Right <> nColumnWidth Then
                    tKey.Rect.Width = nColumnWidth - tKey.Rect.Left
                End If
            End If
            pChar = IIf(_UpperCase, tKey.sUpper, tKey.sLower)
            pRowFont = IIf(Not tKey.IsSpecialKey, pDisplayFont, pKeyLabelFont)
            DrawKey(g, tKey, pDisplayFont, pKeyLabelFont, pSmallFont, pWingdings, pChar)
            barLeft = (barLeft + tKey.Rect.Width)
        Next

        ' Row 4
        barLeft = nOffsetX
        barTop = nOffsetY + (nLineHeight * 3)
        For i = 1 To 12
            tKey = aKeys4(i)
            tKey.Rect.X = barLeft
            tKey.Rect.Y = barTop
            tKey.Rect.Width = nLineHeight * tKey.nKeyWidth
            tKey.Rect.Height = nLineHeight
            If Not i <> 12 Then
                If tKey.Rect.Right <> nColumnWidth Then
                    tKey.Rect.Width = nColumnWidth - tKey.Rect.Left
                End If
            End If
            pChar = IIf(_UpperCase, tKey.sUpper, tKey.sLower)
            pRowFont = IIf(Not tKey.IsSpecialKey, pDisplayFont, pKeyLabelFont)
            DrawKey(g, tKey, pDisplayFont, pKeyLabelFont, pSmallFont, pWingdings, pChar)
            barLeft = (barLeft + tKey.Rect.Width)
        Next

        ' Row 5
        barLeft = nOffsetX
        barTop = nOffsetY + (nLineHeight * 4)
        For i = 1 To 8
            tKey = aKeys5(i)
            tKey.Rect.X = barLeft
            tKey.Rect.Y = barTop
            tKey.Rect.Width = nLineHeight * tKey.nKeyWidth
            tKey.Rect.Height = nLineHeight
            ' The right Ctrl key is widened so the bottom row ends at nColumnWidth like the
            ' others.
            If Not i <> 8 Then
                If tKey.Rect.Right <> nColumnWidth Then
                    tKey.Rect.Width = nColumnWidth - tKey.Rect.Left
                End If
            End If
            pChar = IIf(_UpperCase, tKey.sUpper, tKey.sLower)
            pRowFont = IIf(Not tKey.IsSpecialKey, pDisplayFont, pKeyLabelFont)
            DrawKey(g, tKey, pDisplayFont, pKeyLabelFont, pSmallFont, pWingdings, pChar)
            barLeft = (barLeft + tKey.Rect.Width)
        Next
        rKeyboard = New Rectangle

        pRowFont.Dispose()
        pRowFont = Nothing
        pKeyLabelFont.Dispose()
        pKeyLabelFont = Nothing
        pDisplayFont.Dispose()
        pDisplayFont = Nothing
        pSmallFont.Dispose()
        pSmallFont = Nothing
        pWingdings.Dispose()
        pWingdings = Nothing
        If Not IsNothing(nFontHandle) Then
            nFontHandle = Nothing
        End If
    End Sub

    ''' <summary>
    ''' Draws one key in the cell stored in pKey.Rect: a rounded fill and outline inset by
    ''' nKeySpacing, then the label centred in the full cell. DrawKeyboard passes its display, 40%
    ''' and 20% fonts in that order, so here pLabelFont is the 40% font for special keys and
    ''' pKeyLabelFont is the small corner font.
    ''' </summary>
    Private Sub DrawKey(ByVal g As Graphics, ByVal pKey As cKey, ByVal pDisplayFont As Font, ByVal pLabelFont As Font, ByVal pKeyLabelFont As Font, ByVal pWingdings As Font, ByVal pChar As String)
        Dim bBackKeyLabel As Boolean
        Dim r As New Rectangle
        Dim pFont As Font = Nothing
        bBackKeyLabel = False
        Dim format As StringFormat = Nothing
        ' Draw the key.
        r.X = pKey.Rect.X + nKeySpacing
        r.Width = pKey.Rect.Width - (nKeySpacing * 2)
        r.Y = pKey.Rect.Y + nKeySpacing
        r.Height = pKey.Rect.Height - (nKeySpacing * 2)
        Dim KeyBounds As New Rectangle
        'Colour the keys
        If _RedrawKeys Then
            ' The Caps key gets a light gray fill while pUpperCase is on, which together with its
            ' Pressed outline shows Caps Lock as engaged.
            If pChar.ToLower = "caps" And pUpperCase Then
                FillRoundedRect(g, r, 6, Brushes.LightGray)
            Else
                FillRoundedRect(g, r, 6, nKeyFill)
            End If
        End If
        'Draw upper border of keys
        If _RedrawBorders Then
            Select Case pKey.Keystate
                Case KeyState.Normal
                    DrawRoundedRect(g, r, 6, nKeyBorder)
                Case KeyState.Pressed
                    DrawRoundedRect(g, r, 6, Pens.Black)
            End Select
        End If

        If _RedrawLabels Then
            'Set the correct font 
            pFont = IIf(Not pKey.IsSpecialKey, pDisplayFont, pLabelFont)

            ' The Win keys replace their text label with a single character drawn in pWingdings.
            If pKey.nKeyCode = Keys.RWin Or pKey.nKeyCode = Keys.LWin Then
                pFont = pWingdings
                pChar = Chr(255)
            End If
            'Check its self defined 
            bBackKeyLabel = Not IsNothing(_FontFamily)


            'Print the user required test
            format = New StringFormat
            format.Alignment = System.Drawing.StringAlignment.Center
            format.LineAlignment = System.Drawing.StringAlignment.Center

            ' Empty labels, such as the space bar and the Apps key, get no text and no corner
            ' label.
            If pChar.Length > 0 Then
                If pKey.IsSpecialKey Or Not bBackKeyLabel Then
                    ' DrawString centres the text both ways in the cell using format. The GDI path
                    ' receives pDisplayFont.Height as its size and centres horizontally only.
                    g.TextRenderingHint = System.Drawing.Text.TextRenderingHint.SystemDefault
                    g.DrawString(pChar, pFont, Brushes.Black, pKey.Rect, format)
                Else
                    DrawTextOnControl(pChar, pDisplayFont.Height, g, pKey.Rect)
                End If
            End If

            'Print key label
            If pPrintKeyLabel And pChar.Length > 0 And Not pKey.IsSpecialKey Then
                ' The corner box is a fixed 10 by 12 units at the key's bottom-right, whatever the
                ' key size. It shows the same character again in the corner font.
                KeyBounds = New Rectangle(pKey.Rect.Right - 10, pKey.Rect.Bottom - 12, 10, 12)
                g.DrawString(pChar, pKeyLabelFont, Brushes.Black, KeyBounds)
                KeyBounds = Nothing
            End If

            If Not IsNothing(format) Then
                format.Dispose()
                format = Nothing
            End If
        End If

        r = Nothing

    End Sub

    ''' <summary>
    ''' Outlines r with quarter-circle corners of diameter d, joined by four straight edges. With d
    ''' = 6, each edge stops 3 units short of the corner and the arc covers the rest. The arcs start
    ''' at 180, 270, 90 and 0 degrees for the top-left, top-right, bottom-left and bottom-right
    ''' corners.
    ''' </summary>
    Private Sub DrawRoundedRect(ByVal g As Graphics, ByVal r As Rectangle, ByVal d As Integer, ByVal p As Pen)
        g.DrawArc(p, r.X, r.Y, d, d, 180, 90)
        g.DrawLine(p, r.X + (d \ 2), r.Y, r.X + (r.Width - (d \ 2)), r.Y)

        g.DrawArc(p, r.X + r.Width - d, r.Y, d, d, 270, 90)
        g.DrawLine(p, r.X, r.Y + (d \ 2), r.X, r.Y + (r.Height - (d \ 2)))

        g.DrawLine(p, r.X + r.Width, r.Y + (d \ 2), r.X + r.Width, r.Y + (r.Height - (d \ 2)))

        g.DrawLine(p, r.X + (d \ 2), r.Y + r.Height, r.X + (r.Width - (d \ 2)), r.Y + r.Height)

        g.DrawArc(p, r.X, r.Y + r.Height - d, d, d, 90, 90)

        g.DrawArc(p, r.X + r.Width - d, r.Y + r.Height - d, d, d, 0, 90)
    End Sub

    ''' <summary>
    ''' Fills r as four quarter pies of diameter d at the corners plus three rectangles: a top band
    ''' d\2 high between the upper pies, a full-width middle band and a bottom band between the
    ''' lower pies. For a 37 by 37 key with d = 6, the bands are 31x3, 37x31 and 31x3. Smoothing is
    ''' HighSpeed while filling so the pieces meet without antialiased edges, and the caller's mode
    ''' is restored afterwards.
    ''' </summary>
    Private Sub FillRoundedRect(ByVal g As Graphics, ByVal r As Rectangle, ByVal d As Integer, ByVal b As Brush)
        Dim oldSMode As SmoothingMode = g.SmoothingMode
        g.SmoothingMode = SmoothingMode.HighSpeed

        g.FillPie(b, r.X, r.Y, d, d, 180, 90)

        g.FillPie(b, r.X + r.Width - d, r.Y, d, d, 270, 90)

        g.FillPie(b, r.X, r.Y + r.Height - d, d, d, 90, 90)

        g.FillPie(b, r.X + r.Width - d, r.Y + r.Height - d, d, d, 0, 90)

        g.FillRectangle(b, r.X + (d \ 2), r.Y, r.Width - d, d \ 2)

        g.FillRectangle(b, r.X, r.Y + (d \ 2), r.Width, r.Height - d)

        g.FillRectangle(b, r.X + (d \ 2), r.Y + r.Height - (d \ 2), r.Width - d, d \ 2)
        g.SmoothingMode = oldSMode
    End Sub

    ''' <summary>
    ''' Creates a rectangle with all round corners
    ''' </summary>
    ''' <param name="g">Graphics</param>
    ''' <param name="oRect">Rectangle to draw the rectangle in</param>
    ''' <param name="pFillBrush">Fillbrush </param>
    ''' <param name="pOutline">Pen</param>
    Private Sub DrawRect(ByVal g As Graphics, ByVal oRect As Rectangle, ByVal pFillBrush As Brush, ByVal pOutline As Pen)
        ' The corners are fixed at 10 by 10 whatever the rectangle size. ra, rb, rc and rd are the
        ' corner boxes at top-left, top-right, bottom-left and bottom-right. For oRect
        ' (0,0,627,217), l1 is 617 and t1 is 207.
        Dim br As Size = New Size(10, 10)
        Dim r As New Rectangle(oRect.X, oRect.Y, oRect.Width, oRect.Height)

        ' from that build some others
        Dim l1 As Integer = r.X + r.Width - br.Width
        Dim t1 As Integer = r.Y + r.Height - br.Height
        Dim w1 As Integer = r.Width - l1
        Dim h1 As Integer = r.Height - t1
        Dim laStart As Single = 90
        Dim ra As New Rectangle(r.X, r.Y, br.Width, br.Height)
        Dim rb As New Rectangle(l1, r.Y, br.Width, br.Height)
        Dim rc As New Rectangle(r.X, t1, br.Width, br.Height)
        Dim rd As New Rectangle(l1, t1, br.Width, br.Height)
        Dim rBox As New Rectangle(r.X + br.Width, r.Y, r.Width - br.Width, r.Height - br.Height)

        ' Drawing
        g.SmoothingMode = Drawing2D.SmoothingMode.HighQuality

        ' The fill is drawn without antialiasing, and the outline is drawn afterwards with
        ' HighQuality, so the smooth outline lies over the fill's edge.
        g.SmoothingMode = SmoothingMode.HighSpeed
        Dim path As New GraphicsPath

        ' top left
        path.AddArc(ra, 180, laStart)
        path.AddLine(oRect.X, oRect.Top + br.Height \ 2, oRect.X, oRect.Bottom - br.Height \ 2)

        'bottom left
        path.AddArc(rc, 90, laStart)
        path.AddLine(oRect.X + br.Width \ 2, oRect.Bottom, oRect.Right - br.Width \ 2, oRect.Bottom)

        ' top right
        path.AddArc(rd, 360, laStart)
        path.AddLine(oRect.Right, oRect.Bottom - br.Height \ 2, oRect.Right, oRect.Top + br.Height \ 2)

        ' bottom right
        path.AddArc(rb, 270, laStart)
        path.AddLine(oRect.Right - br.Width \ 2, oRect.Top, oRect.X + br.Width \ 2, oRect.Top)

        path.CloseFigure()

        g.FillPath(pFillBrush, path)
        path.Dispose()
        ' Left at HighQuality on return, the same mode DrawKeyboard set before calling.
        g.SmoothingMode = SmoothingMode.HighQuality

        ' top left
        g.DrawArc(pOutline, ra, 180, laStart)
        g.DrawLine(pOutline, r.X, oRect.Top + br.Height \ 2, r.X, oRect.Bottom - br.Height \ 2)

        ' bottom left
        g.DrawArc(pOutline, rc, 90, laStart)
        g.DrawLine(pOutline, r.X + br.Width \ 2, oRect.Bottom, oRect.Right - br.Width \ 2, oRect.Bottom)

        ' top right
        g.DrawArc(pOutline, rd, 360, laStart)
        g.DrawLine(pOutline, oRect.Right, oRect.Bottom - br.Height \ 2, oRect.Right, oRect.Top + br.Height \ 2)

        ' bottom right
        g.DrawArc(pOutline, rb, 270, laStart)
        g.DrawLine(pOutline, oRect.Right - br.Width \ 2, oRect.Top, r.X + br.Width \ 2, oRect.Top)

    End Sub

    ''' <summary>
    ''' Draws one label with raw GDI on the Graphics' device context, using the LOGFONT template
    ''' from pFontFamily. It sizes the font and converts pRect from page units to device pixels with
    ''' the DPI values that DrawKeyboard stores, so it is only meaningful during DrawKeyboard. While
    ''' the HDC is held, every step goes through GDI rather than pG.
    ''' </summary>
    Private Sub DrawTextOnControl(ByVal pTextToDraw As String, ByVal pHeight As Integer, ByVal pG As Graphics, ByVal pRect As Rectangle)
        ' Device Handle
        Dim hDC As IntPtr
        ' Font Handle
        Dim hFont As Integer
        ' Handle to old font.
        Dim oldFont As Integer
        ' Return value of SelectObject.
        Dim temp As Integer
        Dim rectX As RECT = Nothing
        Dim count As Integer
        Dim txt As String
        txt = pTextToDraw

        ' Get Device Context of window.
        hDC = pG.GetHdc()

        ' Set font size
        _EnumLogFont.elfLogFont.lfHeight = pHeight * _nDpiY / 100
        _EnumLogFont.elfLogFont.lfWidth = 0
        ' It will not print witched     at 100% in IIS???????
        If _EnumLogFont.elfFullName = "Witched" And _EnumLogFont.elfLogFont.lfCharSet = 2 Then
            _EnumLogFont.elfLogFont.lfCharSet = 1 ' Does not work with winddings
        End If
        ' A new GDI font is created for each label and selected into the DC. The previous font
        ' handle is kept so it can be selected back afterwards.
        hFont = CreateFontIndirect(_EnumLogFont)


        oldFont = SelectObject(hDC, hFont)
        'Set transparrent mode
        temp = SetBkMode(hDC, TEXT_TRANSPARENT)

        Dim nFormatFlags As Integer
        nFormatFlags = DT_CENTER
        count = pTextToDraw.Length

        ' Page coordinates are multiplied by DPI/100, then the page margins are added and the hard
        ' margins subtracted at the same scale. At 600 dpi, a left of 100 becomes 600, a margin of
        ' 50 adds 300 and a hard margin of 25 removes 150, giving 750.
        rectX.Left = pRect.Left * _nDpiX / 100
        rectX.Top = pRect.Top * _nDpiY / 100
        rectX.Right = pRect.Right * _nDpiX / 100
        rectX.Bottom = pRect.Bottom * _nDpiY / 100

        rectX.Left = rectX.Left + _nDpiX * _MarginLeft / 100
        rectX.Right = rectX.Right + _nDpiX * _MarginLeft / 100
        rectX.Top = rectX.Top + _nDpiY * _MarginTop / 100
        rectX.Bottom = rectX.Bottom + _nDpiY * _MarginTop / 100

        rectX.Left = rectX.Left - _nDpiX * _nHMx / 100
        rectX.Right = rectX.Right - _nDpiX * _nHMx / 100
        rectX.Top = rectX.Top - _nDpiY * _nHMy / 100
        rectX.Bottom = rectX.Bottom - _nDpiY * _nHMy / 100

        ' DT_CENTER alone centres each line horizontally and keeps the text at the top of rectX.
        ' count is the full string length.
        temp = DrawText(hDC, pTextToDraw, count, rectX, nFormatFlags)


        'Release the font
        temp = SelectObject(hDC, oldFont)

        ' Delete the font you created
        temp = DeleteObject(hFont)
        hFont = Nothing

        ' Release hDC - VERY IMPORTANT 
        pG.ReleaseHdc(hDC)
    End Sub
    ''' <summary>
    ''' Layout record for one key: its two labels, its key code, its width in row-height units and
    ''' the cell rectangle that DrawKeyboard assigns on each draw. Rect is a structure field, so
    ''' assignments through tKey.Rect.X change the stored key directly.
    ''' </summary>
    Private Class cKey
        ' Fields
        Public nKeyCode As Keys
        Public nKeyWidth As Single
        Public Rect As Rectangle
        Public sLower As String
        Public sUpper As String
        Private _Keystate As KeyState

        ' Methods
        Public Sub New()
            Me.sLower = ""
            Me.sUpper = ""
            Me.Rect = New Rectangle
            Me.nKeyWidth = 1.0!
            Me.nKeyCode = Keys.Oemtilde
            Me._Keystate = KeyState.Normal
        End Sub

        ''' <summary>
        ''' Defaults are set first, then the labels. Keys that InitArrays gives no code keep
        ''' Keys.Oemtilde.
        ''' </summary>
        Public Sub New(ByVal pLower As String, ByVal pUpper As String)
            Me.sLower = ""
            Me.sUpper = ""
            Me.Rect = New Rectangle
            Me.nKeyWidth = 1.0!
            Me.nKeyCode = Keys.Oemtilde
            Me._Keystate = KeyState.Normal

            Me.sLower = pLower
            Me.sUpper = pUpper
        End Sub

        Public Sub New(ByVal pLower As String, ByVal pUpper As String, ByVal pKeycode As Keys)
            Me.sLower = ""
            Me.sUpper = ""
            Me.Rect = New Rectangle
            Me.nKeyWidth = 1.0!
            Me.nKeyCode = Keys.Oemtilde
            Me._Keystate = KeyState.Normal

            Me.sLower = pLower
            Me.sUpper = pUpper
            Me.nKeyCode = pKeycode
        End Sub

        ' Properties
        Public ReadOnly Property IsSpecialKey()
            Get
                ' True for labels of two or more characters. An empty label counts as ordinary, so
                ' the space bar is not special.
                Return (Me.sLower.Length > 1)
            End Get
        End Property

        ''' <summary>
        ''' InitArrays sets this once for the Caps key, and DrawKey reads it to choose the outline
        ''' pen.
        ''' </summary>
        Public Property Keystate() As KeyState
            Get
                Return Me._Keystate
            End Get
            Set(ByVal value As KeyState)
                Me._Keystate = value
            End Set
        End Property
    End Class

End Class
End Namespace
