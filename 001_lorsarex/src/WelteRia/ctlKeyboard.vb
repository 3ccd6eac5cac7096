' Draws a five-row on-screen keyboard inside a user control and marks keys as real key events
' arrive. InitArrays builds five cKey arrays from parallel lower and upper label arrays, giving
' each key a Keys code and a width in key units. Slot 0 of every array is an empty placeholder
' that layout and lookup skip. The Paint handler lays out each key's Rect from the control width
' and draws it through DrawKey, which obeys the shared _RedrawKeys, _RedrawLabels and
' _RedrawBorders flags. RedrawKey and the property setters change those flags and the case state
' between SaveState and RestoreState, then draw directly on a CreateGraphics surface or call
' Invalidate.
Namespace WelteRia
''' <summary>
''' Key rectangles are written only during Paint, so pBitmap and the direct redraws in RedrawKey use
''' the layout from the most recent paint.
''' </summary>
Public Class ctlKeyboard

    ''' <summary>
    ''' Holds one key's two labels, its layout cell and its Keys code. Rect is a structure field, so
    ''' Paint changes it in place through the object reference. nKeyWidth is a multiple of the base
    ''' key size; 2 makes Backspace two key sizes wide.
    ''' </summary>
    Private Class cKey
        Public sLower As String = ""
        Public sUpper As String = ""
        Public Rect As Rectangle = Nothing
        Public nKeyWidth As Single = 1

        ''' <summary>
        ''' Every key starts as Keys.Oemtilde until InitArrays replaces the code; the slot-0
        ''' placeholders keep this default, but FindKey never examines slot 0.
        ''' </summary>
        Public nKeyCode As Keys = Keys.Oemtilde

        Public Sub New()

        End Sub

        Public Sub New(ByVal pLower As String, ByVal pUpper As String)
            sLower = pLower
            sUpper = pUpper
        End Sub

        Public Sub New(ByVal pLower As String, ByVal pUpper As String, ByVal pKeycode As Keys)
            sLower = pLower
            sUpper = pUpper
            nKeyCode = pKeycode
        End Sub

        ''' <summary>
        ''' Labels longer than one character, such as Tab, Shift or Ctrl, count as special: DrawKey
        ''' gives them the smaller font and always draws them with DrawString. An empty label, as in
        ''' the slot-0 keys and two row-5 keys, is not special.
        ''' </summary>
        Public ReadOnly Property IsSpecialKey()
            Get
                Return sLower.Length > 1
            End Get
        End Property

        ''' <summary>
        ''' Pressed makes DrawKey outline the key with a black pen instead of the scheme's border
        ''' pen.
        ''' </summary>
        Private _Keystate As ctlKeyboard.KeyState = ctlKeyboard.KeyState.Normal
        Public Property Keystate() As ctlKeyboard.KeyState
            Get
                Return _Keystate
            End Get
            Set(ByVal value As ctlKeyboard.KeyState)
                _Keystate = value
            End Set
        End Property

    End Class
    Public Enum KeyState
        Normal
        Pressed
    End Enum

#Region " API and constant values used for drawing text to the control"
    ''' <summary>
    ''' GDI entry points that DrawTextOnControl uses to draw a label with a font built from an
    ''' ENUMLOGFONT description instead of a managed Font; object handles are passed as Integer.
    ''' </summary>
    Private Declare Function SetTextAlign Lib "gdi32" _
       (ByVal hdc As IntPtr, ByVal wFlags As Integer) As Integer

    Private Declare Function SetTextColor Lib "gdi32" _
       (ByVal hdc As IntPtr, ByVal crColor As Integer) As Integer

    Private Declare Function SetBkMode Lib "gdi32" _
          (ByVal hDC As IntPtr, ByVal nBkMode As Integer) As Integer

    Private Declare Function CreateFontIndirect Lib "gdi32" Alias _
        "CreateFontIndirectA" (ByRef pLogfont As ENUMLOGFONT) As Integer

    Private Declare Function SelectObject Lib "gdi32" _
       (ByVal hdc As IntPtr, ByVal hObject As Integer) As Integer

    Private Declare Function DeleteObject Lib "gdi32" _
     (ByVal hObject As Integer) As Integer

    Private Declare Function TextOut Lib "gdi32" Alias "TextOutA" _
       (ByVal hdc As IntPtr, ByVal x As Integer, ByVal y As Integer, ByVal lpString As String, ByVal nCount As Integer) As Integer

    ''' <summary>
    ''' Only TA_CENTER is used. It centres the output horizontally on the x given to TextOut and
    ''' keeps top alignment, so the y passed in is the top of the character cell.
    ''' </summary>
    Private Const TA_BASELINE = 24
    Private Const TA_TOP = 0
    Private Const TA_CENTER = 6
    Private Const TA_LEFT = 0
    Private Const TA_RIGHT = 2
    Private Const TA_BOTTOM = 8

    Private Const LF_FACESIZE As Byte = 32
    Private Const LF_FULLFACESIZE As Byte = 64 'Full size of the face name buffer

    ''' <summary>
    ''' TEXT_TRANSPARENT is passed to SetBkMode so the key fill stays visible behind text drawn
    ''' through GDI.
    ''' </summary>
    Public Const TEXT_TRANSPARENT = 1  'TRANSPARENT
    Public Const TEXT_OPAQUE = 2       'OPAQUE
#End Region

#Region " Color Schemes"
    ''' <summary>
    ''' The values are not consecutive; the pColorScheme setter matches by name, so code that stores
    ''' or casts these values must use the listed numbers.
    ''' </summary>
    Public Enum ColorScheme
        WorkstationBlack = 0
        OfficeBeige = 1
        BlackWhite = 2
        Blue = 4
    End Enum
    ''' <summary>
    ''' The starting brushes, pens and colours equal the WorkstationBlack scheme, which is also the
    ''' starting _ColorScheme. The pColorScheme setter replaces these objects and disposes the old
    ''' ones.
    ''' </summary>
    Private nKeyFill As New SolidBrush(Color.FromArgb(225, 225, 225))
    Private nKeyBorder As New Pen(Color.DimGray)
    Private nBackFill As New SolidBrush(Color.LightGray)
    Private nBackBorder As New Pen(Color.Black)
    Private nBackStartColor As Color = Color.WhiteSmoke
    Private nBackEndColor As Color = Color.DimGray
    ''' <summary>
    ''' Every scheme in the setter sets this to True, so Paint takes the gradient branch; nBackFill
    ''' is used only when this is false.
    ''' </summary>
    Private bUseGradient As Integer = True
#End Region

#Region " Private properties/vars: Form design"
    ''' <summary>
    ''' Gap in pixels between a key's cell and its drawn body. Paint sets it from the frame height
    ''' on each paint, before any key is drawn.
    ''' </summary>
    Private nKeySpacing As Integer = 2
    ''' <summary>
    ''' Remembers the Shift state from the previous event, so repeated key-down events while Shift
    ''' is held do not flip the case again.
    ''' </summary>
    Private bLastShiftKeyState As KeyState = KeyState.Normal
#End Region

#Region "Initialize all the keys/buttons"
    ''' <summary>
    ''' Each array has one slot per key plus slot 0, and its last slot is never filled: rows 1 and 2
    ''' use slots 0 to 14, row 3 slots 0 to 13, row 4 slots 0 to 12 and row 5 slots 0 to 8. Paint
    ''' and FindKey loop from 1 up to the last filled slot.
    ''' </summary>
    Dim aKeys1(15) As cKey
    Dim aKeys2(15) As cKey
    Dim aKeys3(14) As cKey
    Dim aKeys4(13) As cKey
    Dim aKeys5(9) As cKey

    ''' <summary>
    ''' InitArrays pairs element i of each aRowN array with element i of its aRowNu partner, so the
    ''' two arrays must keep the same length and the order that the Keys codes there assume.
    ''' </summary>
    Dim aRow1() As String = New String() {"", _
       "`", _
       "1", _
       "2", _
       "3", _
       "4", _
       "5", _
       "6", _
       "7", _
       "8", _
       "9", _
       "0", _
       "-", _
       "=", _
       "Bksp"}

    Dim aRow1u() As String = New String() {"", _
       "~", _
       "!", _
       "@", _
       "#", _
       "$", _
       "%", _
       "^", _
       "&", _
       "*", _
       "(", _
       ")", _
       "_", _
       "+", _
       "Bksp"}

    Dim aRow2() As String = New String() {"", _
       "Tab", _
       "q", _
       "w", _
       "e", _
       "r", _
       "t", _
       "y", _
       "u", _
       "i", _
       "o", _
       "p", _
       "[", _
       "]", _
       "\"}

    Dim aRow2u() As String = New String() {"", _
       "Tab", _
       "Q", _
       "W", _
       "E", _
       "R", _
       "T", _
       "Y", _
       "U", _
       "I", _
       "O", _
       "P", _
       "{", _
       "}", _
       "|"}

    Dim aRow3() As String = New String() {"", _
       "Caps", _
       "a", _
       "s", _
       "d", _
       "f", _
       "g", _
       "h", _
       "j", _
       "k", _
       "l", _
       ";", _
       "'", _
       "Enter"}

    Dim aRow3u() As String = New String() {"", _
       "Caps", _
       "A", _
       "S", _
       "D", _
       "F", _
       "G", _
       "H", _
       "J", _
       "K", _
       "L", _
       ":", _
       """", _
       "Enter"}

    Dim aRow4() As String = New String() {"", _
       "Shift", _
       "z", _
       "x", _
       "c", _
       "v", _
       "b", _
       "n", _
       "m", _
       ",", _
       ".", _
       "/", _
       "Shift"}

    Dim aRow4u() As String = New String() {"", _
       "Shift", _
       "Z", _
       "X", _
       "C", _
       "V", _
       "B", _
       "N", _
       "M", _
       "<", _
       ">", _
       "?", _
       "Shift"}

    ''' <summary>
    ''' Row 5 has no shifted partner; InitArrays passes this array as both labels. The empty entries
    ''' at positions 4 and 7 are the space bar and the key coded Keys.Apps, so neither draws any
    ''' text.
    ''' </summary>
    Dim aRow5() As String = New String() {"", _
       "Ctrl", _
    "Win", _
       "Alt", _
       "", _
       "Alt", _
    "Win", _
       "", _
    "Ctrl"}

#End Region

#Region " Property NOTES"
    'Please note that I have coded public properties in a certain way to allow both public access and private access within the control.

#Region " Public Properties"

    ''' <summary>
    ''' Renders the whole control to a bitmap and crops it to the frame recorded by the last Paint,
    ''' widened by one pixel on each side so the outer border is kept. Before the first Paint,
    ''' _KeyboardRect is empty and the crop is 2 by 2 at (-1,-1). The caller receives a new Bitmap
    ''' and must dispose it.
    ''' </summary>
    Public ReadOnly Property pBitmap() As Bitmap
        Get
            'Return the bitmap of the control
            Dim w As Integer = Me.Width
            Dim h As Integer = Me.Height

            Dim bmp As Bitmap
            Dim bmpFull As New Bitmap(w, h)

            Dim bmpWidth As Integer
            Dim bmpHeight As Integer
            Dim nDiam As Integer = 100

            Dim g2 As Graphics

            'Use _KeyboardRect
            Dim controlRect As Rectangle
            controlRect = New Rectangle(_KeyboardRect.Left - 1, _KeyboardRect.Top - 1, _KeyboardRect.Width + 2, _KeyboardRect.Height + 2)

            Me.DrawToBitmap(bmpFull, New Rectangle(0, 0, Me.Width, Me.Height))

            bmpWidth = controlRect.Width
            bmpHeight = controlRect.Height
            bmp = New Bitmap(bmpWidth, bmpHeight)
            g2 = Graphics.FromImage(bmp)
            ' Copies only the controlRect region of the full image to the origin of the smaller
            ' bitmap.
            g2.DrawImage(bmpFull, New Rectangle(0, 0, controlRect.Width, controlRect.Height), controlRect, GraphicsUnit.Pixel)
            g2.Dispose()
            bmpFull.Dispose()
            Return bmp

        End Get
    End Property

    ''' <summary>
    ''' The font description used by DrawTextOnControl. Once it carries a full name, DrawKey draws
    ''' single-character labels through GDI instead of DrawString.
    ''' </summary>
    Private _EnumLogFont As ENUMLOGFONT
    Public Property pApiFont() As ENUMLOGFONT
        Get
            Return _EnumLogFont
        End Get
        Set(ByVal value As ENUMLOGFONT)
            _EnumLogFont = value
        End Set
    End Property

    Private _FontFamily As cFontFamily
    Public Property pFontFamily() As cFontFamily
        Get
            Return _FontFamily
        End Get
        Set(ByVal value As cFontFamily)
            _FontFamily = value
        End Set
    End Property

    ''' <summary>
    ''' Starts from the live Caps Lock state and is read again in Load; while true, every key shows
    ''' its sUpper label.
    ''' </summary>
    Private _UpperCase As Boolean = IsKeyLocked(Keys.CapsLock)
    Public Property pUpperCase() As Boolean
        Get
            Return _UpperCase
        End Get
        Set(ByVal Value As Boolean)
            _UpperCase = Value

            ' The Caps key's look follows the real Caps Lock toggle, not the value assigned.
            ' Setting True while Caps Lock is off shows upper-case labels next to an unpressed
            ' Caps key.
            aKeys3(1).Keystate = IIf(Control.IsKeyLocked(Keys.CapsLock), KeyState.Pressed, KeyState.Normal)
            Invalidate()

        End Set
    End Property

    Private _ColorScheme As ColorScheme = WelteRia.ctlKeyboard.ColorScheme.WorkstationBlack
    Public Property pColorScheme() As ColorScheme
        Get
            Return _ColorScheme
        End Get
        Set(ByVal Value As ColorScheme)
            ' The old objects are kept so they can be disposed after the new set exists. Each
            ' listed scheme creates new objects, so the identity check below disposes the old set;
            ' a value outside the enum leaves the references unchanged and nothing is disposed.
            Dim oKeyFill As SolidBrush = nKeyFill
            Dim oKeyBorder As Pen = nKeyBorder
            Dim oBackFill As SolidBrush = nBackFill
            Dim oBackBorder As Pen = nBackBorder
            Select Case Value
                Case ColorScheme.Blue
                    nKeyFill = New SolidBrush(Color.FromArgb(131, 169, 199))
                    nKeyBorder = New Pen(Color.FromArgb(5, 40, 68))
                    nBackFill = New SolidBrush(Color.White)
                    nBackBorder = New Pen(Color.FromArgb(5, 40, 68))
                    nBackStartColor = Color.SkyBlue
                    nBackEndColor = Color.FromArgb(49, 97, 135)
                    bUseGradient = True
                Case ColorScheme.BlackWhite
                    nKeyFill = New SolidBrush(Color.White)
                    nKeyBorder = New Pen(Color.Black)
                    nBackFill = New SolidBrush(Color.White)
                    nBackBorder = New Pen(Color.Black)
                    nBackStartColor = Color.White
                    nBackEndColor = Color.WhiteSmoke
                    bUseGradient = True
                Case ColorScheme.OfficeBeige
                    nKeyFill = New SolidBrush(Color.GhostWhite)
                    nKeyBorder = New Pen(Color.DarkGray)
                    nBackFill = New SolidBrush(Color.Cornsilk)
                    nBackBorder = New Pen(Color.DarkGray)
                    nBackStartColor = Color.GhostWhite
                    nBackEndColor = Color.LightGray
                    bUseGradient = True
                Case ColorScheme.WorkstationBlack
                    nKeyFill = New SolidBrush(Color.FromArgb(225, 225, 225))
                    nKeyBorder = New Pen(Color.DimGray)
                    nBackFill = New SolidBrush(Color.LightGray)
                    nBackBorder = New Pen(Color.Black)
                    nBackStartColor = Color.WhiteSmoke
                    nBackEndColor = Color.DimGray
                    bUseGradient = True

            End Select
            If oKeyFill IsNot nKeyFill Then
                oKeyFill.Dispose()
                oKeyBorder.Dispose()
                oBackFill.Dispose()
                oBackBorder.Dispose()
            End If
            Invalidate()

            _ColorScheme = Value
        End Set
    End Property

    Private _FontName As String = "Tahoma"
    Public Property pFontName() As String
        Get
            Return Me._FontName
        End Get
        Set(ByVal Value As String)
            ' Paint builds the label font from this name and uses Tahoma if creating the font
            ' raises an exception.
            _FontName = Value

            SaveState()

            _RedrawLabels = True
            _RedrawKeys = False
            Me.Invalidate()

            RestoreState()

        End Set
    End Property

    ''' <summary>
    ''' The three redraw flags are read by DrawKey: fill, outline and label are drawn only while the
    ''' matching flag is true. Paint and RedrawKey share them, so code that changes them should wrap
    ''' the change in SaveState and RestoreState.
    ''' </summary>
    Private _RedrawKeys As Boolean = True
    Public Property pRedrawKeys()
        Get
            Return _RedrawKeys
        End Get
        Set(ByVal Value)
            _RedrawKeys = Value
        End Set
    End Property

    Private _RedrawLabels As Boolean = True
    Public Property pRedrawLabels()
        Get
            Return _RedrawLabels
        End Get
        Set(ByVal Value)
            _RedrawLabels = Value
        End Set
    End Property

    Private _RedrawBorders As Boolean = True
    Public Property pRedrawBorders()
        Get
            Return _RedrawBorders
        End Get
        Set(ByVal Value)
            _RedrawBorders = Value
        End Set
    End Property

    ''' <summary>
    ''' There is one snapshot slot per flag, so a second SaveState before RestoreState overwrites
    ''' the first snapshot.
    ''' </summary>
    Dim _SaveRedrawKeys As Boolean = True
    Dim _SaveRedrawLabels As Boolean = True
    Dim _SaveRedrawBorders As Boolean = True

    ''' <summary>
    ''' Set by Paint to the outer frame around the key grid; pBitmap crops to it.
    ''' </summary>
    Private _KeyboardRect As Rectangle = Nothing

#End Region
#End Region

#Region " Form Events"
    ''' <summary>
    ''' InitArrays must run before any Paint or FindKey, because both read the key objects it
    ''' creates.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
        InitArrays()
    End Sub

    Private Sub ctlKeyboard_Load(sender As Object, e As System.EventArgs) Handles Me.Load
        ' Reads Caps Lock again after construction so the labels match the keyboard on first
        ' display; the Caps key's Keystate keeps the value InitArrays gave it.
        _UpperCase = IsKeyLocked(Keys.CapsLock)
    End Sub

    ''' <summary>
    ''' Lays out and draws every key from the control's size. The key size kDiam is one fifteenth of
    ''' the width inside a 20-pixel margin: a 640-pixel control gives kbWidth 600, kbHeight 200 and
    ''' kDiam 40. Fonts are created and disposed on each paint.
    ''' </summary>
    Private Sub ctlKeyboard_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
        Dim g As Graphics = e.Graphics
        Dim intWidth As Integer
        Dim intHeight As Integer
        intWidth = Width
        intHeight = Height
        Dim x As Integer 'centerpoint
        Dim y As Integer 'centerpoint
        x = Me.Width / 2
        y = Me.Height / 2

        Dim nMargin As Integer = 20

        Dim i As Integer
        Dim kbHeight As Integer
        Dim kbWidth As Integer
        kbWidth = Me.Width - (nMargin * 2)
        ' Assigning the Double result of / to an Integer rounds it, so kbHeight and kDiam are
        ' rounded rather than truncated.
        kbHeight = kbWidth / 3 'this is an extended keyboard

        Dim kl As Integer
        Dim kt As Integer
        Dim rowLeft As Integer
        Dim rowTop As Integer
        Dim d As Integer
        Dim kRect As New Rectangle()
        Dim kDiam As Integer = kbWidth / 15
        Dim kr As New Rectangle()
        Dim ke As cKey = Nothing 'f or the main keyboard
        Dim r As Rectangle

        Dim fLabel As Font = Nothing
        Dim fTiny As Font = Nothing
        Dim fWing As Font = Nothing
        Dim fSM As Font = Nothing
        Dim ws As Integer

        Dim sThis As String = ""

        g.SmoothingMode = Drawing2D.SmoothingMode.HighQuality

#Region "Keyboard calculations - visible and lightgrey backgound"
        '--------------------------------------------------------------------------------------------------

        'Define the actual keyboard - the area onscreen
        r.X = x - kbWidth / 2
        ' kl and kt, saved just below, are the top-left corner of the key grid centred in the
        ' control.
        r.Y = y - kbHeight / 2
        r.Width = kbWidth
        r.Height = kbHeight

        'save these values for later reference
        kl = r.Left
        kt = r.Top

        ' The frame reaches 6 pixels outside the grid on each side and is sized from kDiam, not
        ' kbWidth, so it fits the 15 by 5 key grid exactly: kDiam 40 gives a 612 by 212 frame.
        r.X = r.X - 6
        r.Y = r.Y - 6
        r.Width = kDiam * 15 + 12
        r.Height = kDiam * 5 + 12

        ' Saved for pBitmap.
        _KeyboardRect = r

        If bUseGradient Then
            Dim pFillBrush As Drawing2D.LinearGradientBrush = _
                New Drawing2D.LinearGradientBrush(r, nBackStartColor, nBackEndColor, Drawing2D.LinearGradientMode.Vertical)
            Me.DrawRect(g, r, pFillBrush, nBackBorder)
            pFillBrush.Dispose()
            pFillBrush = Nothing
        Else
            Me.DrawRect(g, r, nBackFill, nBackBorder)
        End If

        ' Smaller frames get tighter spacing: height 212 gives 2, height 130 gives 1, and heights
        ' of 100 or less give 0. A zero or negative height matches no case and keeps the previous
        ' value.
        Select Case True
            Case r.Height > 0 And r.Height <= 100
                nKeySpacing = 0
            Case r.Height > 100 And r.Height <= 150
                nKeySpacing = 1
            Case r.Height > 150
                nKeySpacing = 2
        End Select

#End Region

#Region "Define fonts to draw labels with"
        'Labels: regular TAHOMA

        ws = kDiam - 12
        ' The label font size in pixels is the key size less 12, but never below 6; kDiam 40 gives
        ' 28.
        ws = IIf(ws < 6, 6, ws)
        Try
            fLabel = New Font(_FontName, ws, FontStyle.Regular, GraphicsUnit.Pixel)
        Catch ex As Exception
            fLabel = New Font("Tahoma", ws, FontStyle.Regular, GraphicsUnit.Pixel)
        End Try

        'Keys: special characters
        ws = ws * 0.4
        ' The small font is 40% of the label size, again at least 6: 28 * 0.4 = 11.2, stored as 11
        ' in the Integer.
        ws = IIf(ws < 6, 6, ws)
        fTiny = New Font("Tahoma", ws, FontStyle.Regular, GraphicsUnit.Pixel)

        ' The Wingdings font supplies the symbol drawn on the two Win keys; Tahoma is used if
        ' creating it raises an exception.
        Try
            fWing = New Font("Wingdings", ws, FontStyle.Regular, GraphicsUnit.Pixel)
        Catch ex As Exception
            fWing = New Font("Tahoma", ws, FontStyle.Regular, GraphicsUnit.Pixel)
        End Try

#End Region

#Region "ROW 1"
        '--------------------------------------------------------------------------------------------------
        For i = 1 To 14
            ' Row 1 places each key at a fixed grid step from kl instead of a running left edge.
            ' Only Backspace at index 14 is wider than one unit.
            ke = aKeys1(i)
            ke.Rect.X = kl + ((i - 1) * kDiam)
            ke.Rect.Y = kt
            ke.Rect.Width = kDiam * ke.nKeyWidth
            ke.Rect.Height = kDiam

            ' The case flag applies to every row, including Tab, Caps and Shift, whose upper
            ' labels equal their lower ones.
            sThis = IIf(_UpperCase, ke.sUpper, ke.sLower)
            Me.DrawKey(g, ke, fLabel, fTiny, fWing, sThis)


        Next

#End Region

#Region "ROW 2"
        '--------------------------------------------------------------------------------------------------
        d = ke.Rect.Right
        ' d holds the right edge of row 1's Backspace, kl + 15 * kDiam, and is the right margin
        ' that rows 2 to 5 stretch their last key to.
        rowLeft = kl
        rowTop = kt + kDiam
        For i = 1 To 14
            ke = aKeys2(i)
            ke.Rect.X = rowLeft
            ke.Rect.Y = rowTop
            ke.Rect.Width = kDiam * ke.nKeyWidth
            ke.Rect.Height = kDiam

            ' The row totals 15 units, so this only corrects rounding. With kDiam 41, Tab rounds
            ' 61.5 to 62 and the 12 single keys add 492; a 62-pixel backslash key would end one
            ' pixel past d, so its width becomes 61.
            If i = 14 Then
                If ke.Rect.Right <> d Then
                    ke.Rect.Width = d - ke.Rect.Left
                End If
            End If

            sThis = IIf(_UpperCase, ke.sUpper, ke.sLower)
            DrawKey(g, ke, fLabel, fTiny, fWing, sThis)

            rowLeft = rowLeft + ke.Rect.Width
        Next

#End Region


#Region "ROW 3"
        '--------------------------------------------------------------------------------------------------
        rowLeft = kl
        rowTop = kt + kDiam * 2

        For i = 1 To 13
            ke = aKeys3(i)
            ke.Rect.X = rowLeft
            ke.Rect.Y = rowTop
            ke.Rect.Width = kDiam * ke.nKeyWidth
            ke.Rect.Height = kDiam
            ' Row 3 totals only 14.7 units. With kDiam 40, Caps (72) and ten keys (440) end at
            ' 512, and Enter's 76 pixels would end at 588, so Enter is widened to 88 to reach d at
            ' 600.
            If i = 13 Then 'Reintegrate that "ersatzrectangle!
                If ke.Rect.Right <> d Then
                    ke.Rect.Width = d - ke.Rect.Left
                End If
            End If

            sThis = IIf(_UpperCase, ke.sUpper, ke.sLower)
            fSM = IIf(Not ke.IsSpecialKey, fLabel, fTiny)

            DrawKey(g, ke, fLabel, fTiny, fWing, sThis)

            rowLeft += ke.Rect.Width
        Next
#End Region

#Region "ROW 4"
        '--------------------------------------------------------------------------------------------------
        rowLeft = kl
        rowTop = kt + kDiam * 3

        For i = 1 To 12
            ke = aKeys4(i)
            ke.Rect.X = rowLeft
            ke.Rect.Y = rowTop
            ke.Rect.Width = kDiam * ke.nKeyWidth
            ke.Rect.Height = kDiam
            ' Row 4 totals 15 units, so the right Shift only absorbs rounding, as in row 2.
            If i = 12 Then 'Reintegrate that "ersatzrectangle!
                If ke.Rect.Right <> d Then
                    ke.Rect.Width = d - ke.Rect.Left
                End If
            End If

            sThis = IIf(_UpperCase, ke.sUpper, ke.sLower)
            fSM = IIf(Not ke.IsSpecialKey, fLabel, fTiny)

            DrawKey(g, ke, fLabel, fTiny, fWing, sThis)

            rowLeft += ke.Rect.Width
        Next

#End Region

#Region "ROW 5"
        '--------------------------------------------------------------------------------------------------
        rowLeft = kl
        rowTop = kt + kDiam * 4

        For i = 1 To 8
            ke = aKeys5(i)
            ke.Rect.X = rowLeft
            ke.Rect.Y = rowTop
            ke.Rect.Width = kDiam * ke.nKeyWidth
            ke.Rect.Height = kDiam
            ' Row 5 totals 14.8 units. With kDiam 40 the first seven keys end at 536 and the
            ' 56-pixel right Ctrl would end at 592, so it is widened to 64.
            If i = 8 Then 'Reintegrate that "ersatzrectangle!
                If ke.Rect.Right <> d Then
                    ke.Rect.Width = d - ke.Rect.Left
                End If
            End If

            sThis = IIf(_UpperCase, ke.sUpper, ke.sLower)
            fSM = IIf(Not ke.IsSpecialKey, fLabel, fTiny)

            DrawKey(g, ke, fLabel, fTiny, fWing, sThis)

            rowLeft += ke.Rect.Width
        Next

#End Region

        r = Nothing
        fSM.Dispose()
        fSM = Nothing
        fTiny.Dispose()
        fTiny = Nothing
        fLabel.Dispose()
        fLabel = Nothing
        fWing.Dispose()
        fWing = Nothing

        If Not IsNothing(nFontHandle) Then

            Dim nResult As Integer
            nResult = DeleteObject(nFontHandle)
            nFontHandle = 0

        End If

    End Sub

    Public Sub ProcessKeys()

    End Sub

    ''' <summary>
    ''' The layout depends entirely on Width and Height, so every resize needs a full repaint.
    ''' </summary>
    Private Sub ctlKeyboard_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize
        Me.Invalidate()
    End Sub
#End Region

#Region " Methods"

    ''' <summary>
    ''' Saves the three redraw flags so a caller can change them for a while; each call must be
    ''' paired with RestoreState.
    ''' </summary>
    Private Sub SaveState()
        'Redraw state
        _SaveRedrawKeys = _RedrawKeys
        _SaveRedrawLabels = _RedrawLabels
        _SaveRedrawBorders = _RedrawBorders

    End Sub

    Private Sub RestoreState()
        'Redraw state
        _RedrawKeys = _SaveRedrawKeys
        _RedrawLabels = _SaveRedrawLabels
        _RedrawBorders = _SaveRedrawBorders

    End Sub

    ''' <summary>
    ''' Builds each row from its label arrays, then sets Keys codes and widths by index. Widths are
    ''' in key units: rows 1, 2 and 4 total 15, rows 3 and 5 total 14.7 and 14.8, and Paint
    ''' stretches the last key of rows 2 to 5 to row 1's right edge.
    ''' </summary>
    Private Sub InitArrays()
        Dim i As Integer
        For i = 0 To 14
            aKeys1(i) = New cKey(aRow1(i), aRow1u(i))
        Next
        'assign keycodes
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

        For i = 0 To 14
            aKeys2(i) = New cKey(aRow2(i), aRow2u(i))
        Next
        'assign keycodes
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

        For i = 0 To 13
            aKeys3(i) = New cKey(aRow3(i), aRow3u(i))
        Next
        'assign keycodes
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
        ' Field initializers run before the constructor body, so _UpperCase already holds the Caps
        ' Lock state and Caps starts pressed when it is on.
        aKeys3(1).Keystate = IIf(_UpperCase, KeyState.Pressed, KeyState.Normal)

        aKeys3(13).nKeyWidth = 1.9

        For i = 0 To 12
            aKeys4(i) = New cKey(aRow4(i), aRow4u(i))
        Next
        'assign keycodes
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
        ' Two Shift keys of 2.5 units and ten single keys make 15 units.
        aKeys4(12).nKeyWidth = 2.5

        For i = 0 To 8
            aKeys5(i) = New cKey(aRow5(i), aRow5(i))
        Next
        'assign keycodes
        aKeys5(1).nKeyWidth = 1.4
        aKeys5(2).nKeyWidth = 1.1
        aKeys5(3).nKeyWidth = 1.1
        aKeys5(4).nKeyWidth = 6.5
        aKeys5(5).nKeyWidth = 1.1
        aKeys5(6).nKeyWidth = 1.1
        aKeys5(7).nKeyWidth = 1.1
        aKeys5(8).nKeyWidth = 1.4

        ' Keys.Menu is the Alt key code, and both Alt keys use it. The seventh key, which has an
        ' empty label, gets Keys.Apps.
        aKeys5(1).nKeyCode = Keys.ControlKey
        aKeys5(2).nKeyCode = Keys.LWin
        aKeys5(3).nKeyCode = Keys.Menu
        aKeys5(4).nKeyCode = Keys.Space
        aKeys5(5).nKeyCode = Keys.Menu
        aKeys5(6).nKeyCode = Keys.RWin
        aKeys5(7).nKeyCode = Keys.Apps
        aKeys5(8).nKeyCode = Keys.ControlKey


    End Sub

    ' Declaration Section
    Private nFontHandle As Integer = 0

    ''' <summary>
    ''' Draws one key in up to three layers controlled by the redraw flags: the rounded fill, the
    ''' outline (black when pressed), then the label. The body is inset by nKeySpacing on each side,
    ''' while the label is centred in the full cell pKey.Rect. RedrawKey passes Nothing fonts with
    ''' an empty label; with an empty label no text call is made, so those fonts are never used.
    ''' </summary>
    Private Sub DrawKey(ByVal g As Graphics, _
                        ByVal pKey As cKey, _
                        ByVal pDisplayFont As Font, ByVal pLabelFont As Font, _
                        ByVal pWingdings As Font, ByVal pChar As String)

        Dim bUseApiFont As Boolean = False
        Dim kRect As New Rectangle
        Dim f As Font = Nothing

        kRect.X = pKey.Rect.X + nKeySpacing
        ' With spacing 2 and a 40-pixel cell, the body is 36 by 36 and starts 2 pixels inside the
        ' cell.
        kRect.Width = pKey.Rect.Width - (nKeySpacing * 2)
        kRect.Y = pKey.Rect.Y + nKeySpacing
        kRect.Height = pKey.Rect.Height - (nKeySpacing * 2)

        If _RedrawKeys Then
            FillRoundedRect(g, kRect, 6, nKeyFill)
        End If
        If _RedrawBorders Then

            Select Case pKey.Keystate
                Case KeyState.Normal
                    DrawRoundedRect(g, kRect, 6, nKeyBorder)
                Case KeyState.Pressed
                    DrawRoundedRect(g, kRect, 6, Pens.Black)
            End Select

        End If
        If _RedrawLabels Then
            f = IIf(Not pKey.IsSpecialKey, pDisplayFont, pLabelFont)
            'With Wingdings use single font

            If pKey.nKeyCode = Keys.RWin Or pKey.nKeyCode = Keys.LWin Then
                f = pWingdings
                pChar = Chr(255) 'the windowsflag symbol
            End If

            ' The GDI path is enabled as soon as pApiFont supplies a structure whose elfFullName
            ' is not Nothing.
            bUseApiFont = Not (IsNothing(_EnumLogFont.elfFullName))

            Dim nF As New Drawing.StringFormat
            nF.Alignment = StringAlignment.Center
            nF.LineAlignment = StringAlignment.Center

            If pChar.Length > 0 Then
                ' Special keys always use DrawString, so multi-character labels never reach
                ' DrawTextOnControl, which draws only one character.
                If pKey.IsSpecialKey Or bUseApiFont = False Then

                    g.TextRenderingHint = Drawing.Text.TextRenderingHint.SystemDefault
                    g.DrawString(pChar, f, Brushes.Black, pKey.Rect, nF)
                Else

                    ' The GDI font height comes from the managed label font's height, so both text
                    ' paths scale with kDiam.
                    DrawTextOnControl(g, pKey.Rect, pChar, pDisplayFont.Height)

                End If
            End If

            nF.Dispose()
            nF = Nothing

        End If

        kRect = Nothing

    End Sub

    ''' <summary>
    ''' Shows a real key event on the matching key without a full repaint, drawing straight onto a
    ''' CreateGraphics surface. Codes with no key return early. Shift flips the case only when its
    ''' state changes, and Caps Lock reads the toggle state when released; both then call
    ''' Invalidate. Every other key gets only its outline redrawn in the new state.
    ''' </summary>
    Public Sub RedrawKey(ByVal e As KeyEventArgs, ByVal pKeyState As KeyState)
        Dim g As Graphics
        Dim kb As cKey
        Dim hasFocus As Boolean = False

        kb = FindKey(e.KeyCode)
        If kb Is Nothing Then
            'keycode not supported
            Exit Sub
        End If

        g = CreateGraphics()

        ' hasFocus receives the Caps Lock toggle state.
        hasFocus = Control.IsKeyLocked(Keys.CapsLock)

        SaveState()

        Select Case e.KeyCode
            Case Keys.ShiftKey
                ' Holding Shift repeats key-down events as Pressed. Comparing with the last state
                ' lets only the first key-down and the key-up flip _UpperCase, so pressing and
                ' releasing Shift leaves the case as it was.
                If pKeyState <> bLastShiftKeyState Then
                    _UpperCase = Not _UpperCase

                    _RedrawKeys = False
                    _RedrawLabels = True
                    _RedrawBorders = True
                    kb.Keystate = pKeyState

                    Invalidate()
                End If
                bLastShiftKeyState = pKeyState

            Case Keys.CapsLock

                'when capslock is turned off. and then on again - it works
                If pKeyState = KeyState.Normal Then
                    ' On release the case is set from the toggle state read above instead of being
                    ' flipped, so the labels match Caps Lock even if an earlier event was missed.
                    _UpperCase = hasFocus

                    _RedrawKeys = False
                    _RedrawLabels = True
                    _RedrawBorders = True

                    Invalidate()

                End If
                ' The Caps key looks pressed while Caps Lock is on, not while the key is
                ' physically held.
                kb.Keystate = IIf(hasFocus, KeyState.Pressed, KeyState.Normal)

                Me.DrawKey(g, kb, Nothing, Nothing, Nothing, "")

            Case Else
                ' Only the outline is redrawn, so a pressed key gets a black border while its fill
                ' and label stay as they are; on release the scheme's border is drawn over it
                ' again.
                _RedrawKeys = False
                _RedrawLabels = False
                _RedrawBorders = True

                kb.Keystate = pKeyState

                Me.DrawKey(g, kb, Nothing, Nothing, Nothing, "")

        End Select

        RestoreState()

        g.Dispose()
        g = Nothing

    End Sub

    ''' <summary>
    ''' Uses the same flag pattern as the pFontName setter but also turns off borders.
    ''' </summary>
    Public Sub mRefreshFontDisplay()
        ' Useful but currently not used
        SaveState()

        _RedrawLabels = True
        _RedrawKeys = False
        _RedrawBorders = False
        Me.Invalidate()

        RestoreState()

    End Sub

    ''' <summary>
    ''' Returns the first match in row order, or Nothing. Index 0 is skipped. Both Shift keys share
    ''' Keys.ShiftKey and both Alt keys share Keys.Menu, so only the left one of each is ever found.
    ''' </summary>
    Private Function FindKey(ByVal pKeycode As Keys) As cKey
        Dim i As Integer
        Dim ke As cKey = Nothing

        For i = 1 To 14
            If aKeys1(i).nKeyCode = pKeycode Then
                ke = aKeys1(i)
                Return ke
            End If
        Next

        For i = 1 To 14
            If aKeys2(i).nKeyCode = pKeycode Then
                ke = aKeys2(i)
                Return ke
            End If
        Next

        For i = 1 To 13
            If aKeys3(i).nKeyCode = pKeycode Then
                ke = aKeys3(i)
                Return ke
            End If
        Next

        For i = 1 To 12
            If aKeys4(i).nKeyCode = pKeycode Then
                ke = aKeys4(i)
                Return ke
            End If
        Next

        For i = 1 To 8
            If aKeys5(i).nKeyCode = pKeycode Then
                ke = aKeys5(i)
                Return ke
            End If
        Next

        ' Reached only when no row matches, so ke is still Nothing.
        Return ke

    End Function

    ''' <summary>
    ''' Fills and outlines a rectangle whose corners are quarter arcs of a fixed 10 by 10 box,
    ''' whatever the size of oRect. The arcs start at 180, 90, 0 and 270 degrees for the top-left,
    ''' bottom-left, bottom-right and top-right corners. The fill path uses HighSpeed smoothing and
    ''' the outline HighQuality, and the Graphics is left in HighQuality.
    ''' </summary>
    Private Sub DrawRect(ByVal g As Graphics, ByVal oRect As Rectangle, ByVal pFillBrush As Brush, ByVal pOutline As Pen)
        Dim nBound As New Size(10, 10)

        Const nStartAngle As Single = 90

        Dim ll As Integer = oRect.X
        Dim tt As Integer = oRect.Y
        Dim nWidth As Integer = oRect.Width
        Dim nHeight As Integer = oRect.Height

        ' rr and bb are the origins of the right and bottom corner boxes: a 612 by 212 frame at
        ' (14,44) gives rr = 616 and bb = 246.
        Dim rr As Integer = Convert.ToInt32(ll + nWidth - nBound.Width)
        Dim bb As Integer = Convert.ToInt32(tt + nHeight - nBound.Height)
        Dim nMarginRight As Integer = Convert.ToInt32(nWidth - rr)
        Dim nMarginBottom As Integer = Convert.ToInt32(nHeight - bb)
        Dim nSweepAngle As Single = 90
        g.SmoothingMode = Drawing2D.SmoothingMode.HighQuality

        Dim A As New Rectangle(ll, tt, nBound.Width, nBound.Height)
        Dim B As New Rectangle(rr, tt, nBound.Width, nBound.Height)
        Dim C As New Rectangle(ll, bb, nBound.Width, nBound.Height)
        Dim D As New Rectangle(rr, bb, nBound.Width, nBound.Height)

        Dim E As New Rectangle(ll + nBound.Width, tt, nWidth - nBound.Width, nHeight - nBound.Height)

        g.SmoothingMode = Drawing2D.SmoothingMode.HighSpeed

        Dim GP As New Drawing2D.GraphicsPath
        'G line drawing ops
        GP.AddArc(A, 180, nSweepAngle)
        GP.AddLine(ll, oRect.Top + CInt(nBound.Height / 2), ll, oRect.Bottom - CInt(nBound.Height / 2))

        GP.AddArc(C, nStartAngle, nSweepAngle)
        GP.AddLine(ll + CInt(nBound.Width / 2), oRect.Bottom, oRect.Right - CInt(nBound.Width / 2), oRect.Bottom)

        GP.AddArc(D, 360, nSweepAngle)
        GP.AddLine(oRect.Right, oRect.Bottom - CInt(nBound.Height / 2), oRect.Right, oRect.Top + CInt(nBound.Height / 2))

        GP.AddArc(B, 270, nSweepAngle)
        GP.AddLine(oRect.Right - CInt(nBound.Width / 2), tt, ll + CInt(nBound.Width / 2), tt)

        GP.CloseFigure()

        g.FillPath(pFillBrush, GP)

        g.SmoothingMode = Drawing2D.SmoothingMode.HighQuality

        'G line drawing ops
        g.DrawArc(pOutline, A, 180, nSweepAngle)
        g.DrawLine(pOutline, ll, oRect.Top + CInt(nBound.Height / 2), ll, oRect.Bottom - CInt(nBound.Height / 2))

        g.DrawArc(pOutline, C, nStartAngle, nSweepAngle)
        g.DrawLine(pOutline, ll + CInt(nBound.Width / 2), oRect.Bottom, oRect.Right - CInt(nBound.Width / 2), oRect.Bottom)

        g.DrawArc(pOutline, D, 360, nSweepAngle)
        g.DrawLine(pOutline, oRect.Right, oRect.Bottom - CInt(nBound.Height / 2), oRect.Right, oRect.Top + CInt(nBound.Height / 2))

        g.DrawArc(pOutline, B, 270, nSweepAngle)
        g.DrawLine(pOutline, oRect.Right - CInt(nBound.Width / 2), tt, ll + CInt(nBound.Width / 2), tt)

    End Sub

    ''' <summary>
    ''' Outlines r with corner arcs of diameter d and straight edges between the arc ends; r.X +
    ''' r.Width is the right edge and r.Y + r.Height the bottom edge.
    ''' </summary>
    Private Sub DrawRoundedRect(ByVal g As Graphics, _
                                     ByVal r As Rectangle, ByVal d As Integer, _
                                     ByVal p As Pen)
        g.DrawArc(p, r.X, r.Y, d, d, 180, 90)
        g.DrawLine(p, CInt(r.X + d / 2), r.Y, CInt(r.X + r.Width - d / 2), r.Y)

        g.DrawArc(p, r.X + r.Width - d, r.Y, d, d, 270, 90)
        g.DrawLine(p, r.X, CInt(r.Y + d / 2), r.X, CInt(r.Y + r.Height - d / 2))

        g.DrawLine(p, r.X + r.Width, CInt(r.Y + d / 2), r.X + r.Width, CInt(r.Y + r.Height - d / 2))
        g.DrawLine(p, CInt(r.X + d / 2), r.Y + r.Height, CInt(r.X + r.Width - d / 2), r.Y + r.Height)

        g.DrawArc(p, r.X, r.Y + r.Height - d, d, d, 90, 90)
        g.DrawArc(p, r.X + r.Width - d, r.Y + r.Height - d, d, d, 0, 90)

    End Sub

    ''' <summary>
    ''' Fills four corner pies plus three rectangles: top and bottom strips between the corners and
    ''' a full-width middle band. With d = 6 on a 36 by 36 body, the middle band is 36 by 30 and
    ''' each strip is 30 by 3. The caller's smoothing mode is restored at the end.
    ''' </summary>
    Private Sub FillRoundedRect(ByVal g As Graphics, _
        ByVal r As Rectangle, ByVal d As Integer, _
        ByVal b As Brush)

        'Supply the rectangle, the diameter of the corners, 
        'use the pen color -- uses thin line and smoothing

        Dim SaveMode As Drawing2D.SmoothingMode

        SaveMode = g.SmoothingMode
        g.SmoothingMode = Drawing2D.SmoothingMode.HighSpeed

        'top left
        g.FillPie(b, r.X, r.Y, d, d, 180, 90)

        'top right
        g.FillPie(b, r.X + r.Width - d, r.Y, d, d, 270, 90)

        'bottom left
        g.FillPie(b, r.X, r.Y + r.Height - d, d, d, 90, 90)

        'bottom right
        g.FillPie(b, r.X + r.Width - d, r.Y + r.Height - d, d, d, 0, 90)

        'sides
        g.FillRectangle(b, CInt(r.X + d / 2), r.Y, r.Width - d, CInt(d / 2))    'top
        g.FillRectangle(b, r.X, CInt(r.Y + d / 2), r.Width, r.Height - d) 'middle
        g.FillRectangle(b, CInt(r.X + d / 2), CInt(r.Y + r.Height - d / 2), r.Width - d, CInt(d / 2)) 'bottom

        g.SmoothingMode = SaveMode

    End Sub

    ''' <summary>
    ''' Draws the first character of pString centred in pRect with a GDI font created from
    ''' _EnumLogFont at height pHeight. It then selects the previous font back and deletes the new
    ''' one before releasing the device context. GetHdc locks the Graphics, so no managed drawing on
    ''' pG may happen until ReleaseHdc.
    ''' </summary>
    Private Sub DrawTextOnControl(ByVal pG As Graphics, _
                                  ByVal pRect As Rectangle, ByVal pString As String, ByVal pHeight As Integer)
        If IsNothing(_EnumLogFont) Or IsNothing(nFontHandle) Then
            Exit Sub
        End If

        'Declaration Section
        Dim FontHandle As Integer
        Dim FontResult As Integer
        Dim res As Integer

        ' Paint Event Handler
        Dim Y As Integer
        Dim x As Integer
        Dim dpiY As Integer
        Dim hDC As IntPtr

        ' Scale pixels/inch using dpiY: you don't have to do this in this specific routine, but if you store or save the pixel value elsewhere,
        ' make sure to scale from inch AFTER converting to pixels.   dpiY = 1440 / 20
        dpiY = pG.DpiY

        hDC = pG.GetHdc()

        ' Set Font Height
        _EnumLogFont.elfLogFont.lfHeight = pHeight
        ' The height is written into the shared _EnumLogFont and stays there after the call. A
        ' width of 0 lets GDI choose a width that matches the height.
        _EnumLogFont.elfLogFont.lfWidth = 0
        If (_EnumLogFont.elfFullName = "Witched" And _EnumLogFont.elfLogFont.lfCharSet = 2) Then
            _EnumLogFont.elfLogFont.lfCharSet = 1
        End If

        ' Create Font Object
        FontHandle = CreateFontIndirect(_EnumLogFont)

        'Set Text alignment
        res = SetTextAlign(hDC, TA_CENTER)
        res = SetBkMode(hDC, TEXT_TRANSPARENT)

        ' Select font
        FontResult = SelectObject(hDC, FontHandle)

        ' TA_CENTER centres on x, and Y puts the top of the cell half the font height above the
        ' middle: a 40-pixel cell at top 100 with height 28 gives Y = 106.
        x = pRect.Left + pRect.Width / 2
        Y = pRect.Top + (pRect.Height / 2 - _EnumLogFont.elfLogFont.lfHeight / 2)

        ' Draw text to control
        res = TextOut(hDC, x, Y, pString, 1)

        ' Restore original font    
        res = SelectObject(hDC, FontResult)

        ' Delete intermediary font
        res = DeleteObject(FontHandle)

        FontHandle = 0
        pG.ReleaseHdc(hDC)

    End Sub

#End Region

End Class
End Namespace
