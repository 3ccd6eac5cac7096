Imports Microsoft.Win32

Namespace lorsarex
Module modFonts
	' These utility functions are used to create a canvas to be painted
	' using Windows
	' API functions. They do not actually paint anything. The canvas
	' comprises Logfont, Enumlogfont, and Newtextmetric items.
	' It is the calling window that actually paints the font sample using
	' ExtTextOut.

	Public Function CreateFont(ByVal pNames As String(), ByVal pFontSize As Integer, ByVal pStyle As FontStyle, ByVal pUnit As GraphicsUnit) As Font
		' 8/31/2017
		Dim pResult As Font = Nothing, sSelectedFace As String = ""
		Dim sDefaultFont As String = ""

		' The caption font is the fallback, used only when no entry in pNames produces a Font.
		sDefaultFont = SystemFonts.CaptionFont.Name

		' Names are tried in order and the first Font created wins. A name that throws is skipped
		' silently. A Nothing pNames throws here, before any name is tried.
		For nFontNameItem As Integer = 0 To pNames.Length
			Try
				sSelectedFace = pNames(nFontNameItem)
				pResult = New Font(sSelectedFace, pFontSize, pStyle, pUnit)
				If Not IsNothing(pResult) Then
					Exit For
				End If
			Catch ex As Exception
			End Try
		Next

		' An empty pNames array also ends here, with the caption font.
		If IsNothing(pResult) Then
			pResult = New Font(sDefaultFont, pFontSize, pStyle, pUnit)
		End If

		Return pResult
	End Function

	' obtain the registry key to installed font, which is different from the
	' key for some font API functions
	Public Function GetFontRegistrySection() As RegistryKey
		Dim pKey As String = ""

		' Only the Win32Windows and Win32NT platforms choose a key. Any other platform leaves pKey
		' empty.
		Select Case Environment.OSVersion.Platform
			Case PlatformID.Win32Windows
				' May not exist for SW, because it is created by Internet Explorer installer.
				pKey = "software\microsoft\windows\currentversion\fonts"

			Case PlatformID.Win32NT
				pKey = "SOFTWARE\Microsoft\Windows NT\CurrentVersion\Fonts"
			Case Else


		End Select

		' The key is opened read-only and is Nothing when absent. The caller owns the returned key
		' and must close it.
		Return Registry.LocalMachine.OpenSubKey(pKey)
	End Function

	''' <summary>
	''' This is the Type 1 counterpart of GetFontRegistrySection. The same ownership and platform
	''' rules apply.
	''' </summary>
	Public Function GetFontRegistrySectionType1() As RegistryKey
		Dim pKey As String = ""

		Select Case Environment.OSVersion.Platform
			Case PlatformID.Win32Windows
				' May not exist for SW, because it is created by Internet Explorer installer.
				pKey = "SOFTWARE\Microsoft\Windows\CurrentVersion\Type 1 Installer\Type 1 Fonts"

			Case PlatformID.Win32NT
				pKey = "SOFTWARE\Microsoft\Windows NT\CurrentVersion\Type 1 Installer\Type 1 Fonts"
			Case Else


		End Select

		Return Registry.LocalMachine.OpenSubKey(pKey)
	End Function

	''' <summary>
	''' Returns the registry value name whose data is the given font file name, or "unknown". Files
	''' listed in the table below are answered without reading the registry.
	''' </summary>
	Public Function GetFontRegistryKeyByFileName(ByVal pFontFile As String, ByVal pFontType As eFontType, ByVal pRegistryKey As RegistryKey) As String
		' 9/5/2017
		' this method is used for files with more than one font
		' such as fonts in a TrueType collection or multiple fonts in Type 1
		Dim pResult As String = "unknown"
		Dim pValueName As String
		Dim pFileValue As String
		Dim pFontRegistry As RegistryKey

		' Only the file name part is compared, lower-cased, so a full path or mixed case still
		' matches.
		pFontFile = System.IO.Path.GetFileName(pFontFile).ToLower()

		Select Case pFontFile

			Case "batang.ttc"
				pResult = "Batang & BatangChe & Gungsuh & GungsuhChe (TrueType)"
			Case "gulim.ttc"
				pResult = "Gulim & GulimChe & Dotum & DotumChe (TrueType)"
			Case "meiryo.ttc"
				pResult = "Meiryo & Meiryo Italic & Meiryo UI & Meiryo UI Italic (TrueType)"
			Case "meiryob.ttc"
				pResult = "Meiryo Bold & Meiryo Bold Italic & Meiryo UI Bold & Meiryo UI Bold Italic (TrueType)"
			Case "mingliu.ttc"
				pResult = "MingLiU & PMingLiU & MingLiU_HKSCS (TrueType)"
			Case "mingliub.ttc"
				pResult = "MingLiU-ExtB & PMingLiU-ExtB & MingLiU_HKSCS-ExtB (TrueType)"
			Case "msgothic.ttc"
				pResult = "MS Gothic & MS PGothic & MS UI Gothic (TrueType)"
			Case "msmincho.ttc"
				pResult = "MS Mincho & MS PMincho (TrueType)"
			Case "simsun.ttc"
				pResult = "SimSun & NSimSun (TrueType)"
			Case "cambria.ttc"
				pResult = "Cambria & Cambria Math (TrueType)"
			Case Else

		End Select

		If pResult <> "unknown" Then
			Return pResult
		End If

		' A key passed in is borrowed and left open. A key opened here is closed before the
		' function returns.
		If IsNothing(pRegistryKey) Then
			pFontRegistry = GetFontRegistrySection()
		Else
			pFontRegistry = pRegistryKey
		End If

		For Each pValueName In pFontRegistry.GetValueNames
			pFileValue = CStr(pFontRegistry.GetValue(pValueName))
			' Registry data is lower-cased too. An entry holding a full path rather than a bare
			' file name does not match.
			pFileValue = pFileValue.ToLower
			If (pFileValue = pFontFile) Then
				pResult = pValueName
				Exit For
			End If
		Next

		If IsNothing(pRegistryKey) Then pFontRegistry.Close()

		Return pResult
	End Function

	Public Function GetEmptyLogFont() As LOGFONT
		' In GDI, lfPitchAndFamily 0 means default pitch with no family preference.
		Return New LOGFONT() With {.lfPitchAndFamily = 0, .lfCharSet = eCharacterSet.DEFAULT_CHARSET, .lfFaceName = Nothing}
	End Function

	Public Function GetEmptyEnumLogFont() As ENUMLOGFONT
		Return New ENUMLOGFONT()
	End Function

	''' <summary>
	''' Copies field by field into the caller's structure, since d is ByRef. The quality setting
	''' never comes from s.
	''' </summary>
	Public Sub CopyLogFont(ByVal s As ENUMLOGFONT, ByRef d As ENUMLOGFONT, ByVal pEnableFontSmoothing As Boolean)
		' Essential for font preview

		d.elfFullName = s.elfFullName
		d.elfStyle = s.elfStyle

		d.elfLogFont.lfHeight = s.elfLogFont.lfHeight
		d.elfLogFont.lfWidth = s.elfLogFont.lfWidth
		d.elfLogFont.lfEscapement = s.elfLogFont.lfEscapement
		d.elfLogFont.lfOrientation = s.elfLogFont.lfOrientation
		d.elfLogFont.lfWeight = s.elfLogFont.lfWeight
		d.elfLogFont.lfItalic = s.elfLogFont.lfItalic
		d.elfLogFont.lfUnderline = s.elfLogFont.lfUnderline
		d.elfLogFont.lfStrikeOut = s.elfLogFont.lfStrikeOut
		d.elfLogFont.lfCharSet = s.elfLogFont.lfCharSet
		d.elfLogFont.lfOutPrecision = s.elfLogFont.lfOutPrecision
		d.elfLogFont.lfClipPrecision = s.elfLogFont.lfClipPrecision
		d.elfLogFont.lfQuality = s.elfLogFont.lfQuality
		If pEnableFontSmoothing Then
			' In GDI, 5 is CLEARTYPE_QUALITY and 2 is PROOF_QUALITY. Either value replaces the
			' quality copied on the line above.
			d.elfLogFont.lfQuality = 5
		Else
			d.elfLogFont.lfQuality = 2
		End If

		d.elfLogFont.lfPitchAndFamily = s.elfLogFont.lfPitchAndFamily
		d.elfLogFont.lfFaceName = s.elfLogFont.lfFaceName
	End Sub

	''' <summary>
	''' Copies field by field into the caller's structure, since d is ByRef.
	''' </summary>
	Public Sub CopyNewTextMetric(s As NEWTEXTMETRIC, ByRef d As NEWTEXTMETRIC)
		d.tmHeight = s.tmHeight
		d.tmAscent = s.tmAscent
		d.tmDescent = s.tmDescent
		d.tmDefaultChar = s.tmDefaultChar
		d.tmInternalLeading = s.tmInternalLeading
		d.tmExternalLeading = s.tmExternalLeading
		d.tmAveCharWidth = s.tmAveCharWidth
		d.tmMaxCharWidth = s.tmMaxCharWidth
		d.tmWeight = s.tmWeight
		d.tmOverhang = s.tmOverhang
		d.tmDigitizedAspectX = s.tmDigitizedAspectX
		d.tmDigitizedAspectY = s.tmDigitizedAspectY
		d.tmFirstChar = s.tmFirstChar
		d.tmLastChar = s.tmLastChar
		d.tmDefaultChar = s.tmDefaultChar
		d.tmBreakChar = s.tmBreakChar
		d.tmItalic = s.tmItalic
		d.tmUnderlined = s.tmUnderlined
		d.tmStruckOut = s.tmStruckOut
		d.tmPitchAndFamily = s.tmPitchAndFamily
		d.tmCharSet = s.tmCharSet
		d.ntmFlags = s.ntmFlags
		d.ntmSizeEM = s.ntmSizeEM
		d.ntmCellHeight = s.ntmCellHeight
		d.ntmAveWidth = s.ntmAveWidth
	End Sub

End Module
End Namespace
