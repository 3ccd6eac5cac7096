' Translates a virtual key into the character it produces under a given keyboard layout, using
' user32 calls and a synthetic 256-byte key state in which only Shift can be set down.
' TranslateCharacter calls ToAsciiEx directly. xTranslateCharacter first looks up the key's scan
' code under HKL_USA, maps that scan code to the target layout's virtual key, and then asks
' ToUnicodeEx for the text. cKey holds one key's lower and upper labels, rectangle, width, key
' code and state.
Imports System.Runtime.InteropServices

Namespace lorsarex
Module modKeyboard
    <DllImport("User32.dll", EntryPoint:="ToAscii")>
    Private Function ToAscii(ByVal uVirtKey As Integer, ByVal uScanCode As Integer, ByVal lpbKeyState As Byte(), ByVal lpChar As Byte(), ByVal uFlags As Integer) As Integer
    End Function
    <DllImport("User32.dll", EntryPoint:="ToAsciiEx")>
    Private Function ToAsciiEx(ByVal uVirtKey As Integer, ByVal uScanCode As Integer, ByVal lpbKeyState As Byte(), ByVal lpChar As Byte(), ByVal uFlags As Integer, ByVal dwhkl As Integer) As Integer
    End Function
    <DllImport("User32.dll", EntryPoint:="MapVirtualKeyEx")>
    Private Function MapVirtualKeyEx(ByVal uCode As Integer, ByVal uMapType As Integer, ByVal dwhkl As Integer) As Integer
    End Function
    <DllImport("User32.dll", EntryPoint:="ToUnicodeEx", CharSet:=CharSet.Unicode)>
    Private Function ToUnicodeEx(ByVal wVirtKey As Integer, ByVal wScanCode As Integer, ByVal lpKeyState As Byte(), ByVal pwszBuff As String, ByVal cchBuff As Integer, ByVal wFlags As Integer, ByVal dwhkl As Integer) As Integer
    End Function
    <DllImport("User32.dll", EntryPoint:="GetKeyboardState")>
    Private Function GetKeyboardState(ByVal pbKeyState As Byte()) As Integer
    End Function
    ''' <summary>
    ''' The layout under which xTranslateCharacter looks up a key's scan code.
    ''' </summary>
    Private Const HKL_USA As Integer = &H4090409
    Private Const HKL_FRANCE As Integer = &H40C040C

   Public Function TranslateCharacter(ByVal pChar As Keys, ByVal pShift As Boolean, ByVal pTargetHKL As IntPtr) As String
      Dim sChar As String = ""
      Dim res As Integer = 0
      ' One byte per virtual key. All zero means no key, Caps Lock or modifier counts as down.
      Dim KeyState As Byte() = New Byte(255) {}
      ' ToAsciiEx can write up to two characters, hence two bytes.
      Dim Retv As Byte() = New Byte(1) {} '' Return value of ToAsciiEx

      Dim unicodeKeyState As String = New String(ControlChars.NullChar, 256) ' Used in unicode variant
      Dim stateLength As Integer = unicodeKeyState.Length

      ' The high bit marks the Shift virtual key as down, so the shifted character is returned.
      If (pShift) Then ' If shift is pressed, set up Key State correctly
         KeyState(Keys.ShiftKey) = &HFF
      End If

      ' Scan code 0 is passed, and the result counts the characters written: 1 is a single
      ' character, 2 is two, 0 is none, and a negative value marks a dead key.
      res = ToAsciiEx(pChar, 0, KeyState, Retv, 0, pTargetHKL)

      ' Only a single character is used; every other result returns "". Convert.ToChar maps the
      ' byte value straight to that character code.
      If (res = 1) Then sChar = System.Convert.ToChar(Retv(0))

      Return sChar
   End Function


  ''' <summary>
  ''' No return type is declared, so the string is returned as Object.
  ''' </summary>
  Public Function xTranslateCharacter(ByVal pChar As Keys, ByVal pShift As Boolean, ByVal pTargetHKL As IntPtr)
    Dim sChar As String = ""
    Dim res As Integer = 0
    Dim nScanCode As Integer
        Dim nVirtualKey As Integer
        Dim KeyState As Byte() = New Byte(255) {}

    Dim unicodeKeyState As String = New String(ControlChars.NullChar, 256) ' Used in unicode variant
    Dim stateLength As Integer = unicodeKeyState.Length

    If (pShift) Then ' If shift is pressed, set up Key State correctly
      KeyState(Keys.ShiftKey) = &HFF
    End If

    ' The key is translated by physical position: its scan code comes from HKL_USA, and that same
    ' scan code is then mapped to whatever virtual key the target layout puts there.
    nScanCode = MapVirtualKeyEx(pChar, eMapVirtualKeyMapTypes.MAPVK_VK_TO_VSC, HKL_USA)
    nVirtualKey = MapVirtualKeyEx(nScanCode, eMapVirtualKeyMapTypes.MAPVK_VSC_TO_VK, pTargetHKL)
    res = ToUnicodeEx(nVirtualKey, nScanCode, KeyState, unicodeKeyState, stateLength, 0, pTargetHKL)

    If (res > 1) Then res = ToUnicodeEx(nVirtualKey, nScanCode, KeyState, unicodeKeyState, stateLength, 0, pTargetHKL) 'To clear out keyboardstate

    ' res is the number of UTF-16 characters written into the buffer. Zero or a negative result
    ' returns "".
    If res > 0 Then sChar = unicodeKeyState.Substring(0, res)

    Return sChar
  End Function

  ''' <summary>
  ''' Layout data for one key: its two labels, the rectangle and relative width it occupies, the key
  ''' code it stands for, and a display state. The pLower and pUpper properties wrap the public
  ''' sLower and sUpper fields.
  ''' </summary>
  Public Class cKey
        Public sLower As String = ""
        Public sUpper As String = ""
        Public Rect As New Rectangle
        Public nKeyWidth As Single = 1
        ''' <summary>
        ''' A key built without a key code defaults to Oemtilde.
        ''' </summary>
        Public nKeyCode As Keys = Keys.Oemtilde

        Public Sub New()
        End Sub
        Public Sub New(ByVal pKeycode As Keys)
            nKeyCode = pKeycode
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


        Public Property pLower() As String
            Get
                Return sLower
            End Get
            Set(ByVal value As String)
                sLower = value
            End Set
        End Property

        Public Property pUpper() As String
            Get
                Return sUpper
            End Get
            Set(ByVal value As String)
                sUpper = value
            End Set
        End Property

        ''' <summary>
        ''' Labels longer than one character, such as "Tab" against "a", count as special keys. The
        ''' property has no declared type, so it returns Object.
        ''' </summary>
        Public ReadOnly Property IsSpecialKey
            Get
                Return sLower.Length > 1
            End Get
        End Property

        Private _Keystate As eKeyState = eKeyState.Normal
        Public Property Keystate() As eKeyState
            Get
                Return _Keystate
            End Get
            Set(ByVal value As eKeyState)
                _Keystate = value
            End Set
        End Property
    End Class
End Module
End Namespace
