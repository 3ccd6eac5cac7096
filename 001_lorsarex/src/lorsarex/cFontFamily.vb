' Holds the metadata for one font entry (names, style, font and metric file paths and sizes,
' install and registry flags, list-view and icon state), mostly as plain properties over private
' fields, and derives display values from them. pPitchAndFamily reads tEnumLogFont, which
' EnumSingleFont fills. That method takes a window DC and asks GDI's EnumFontFamiliesA to
' enumerate first by full name and then by face name. EnumFontUninstalled copies each reported
' ENUMLOGFONT into tEnumLogFont through CopyLogFont, and the DC is released afterwards. mSetIcon
' maps the font and outline types to an icon once those are set. Clone gives each copy its own
' install status, and nested IComparer classes order instances by file path, file name, face name
' or full name for the collection's sorts.
Imports System.Runtime.InteropServices
Imports lorsarex.uemanager
Imports lorsarex.fontindex


Namespace lorsarex
    Public Class cFontFamily
        Implements ICloneable

        ''' <summary>
        ''' Read by CopyLogFont to choose the lfQuality value written into tEnumLogFont; nothing in
        ''' this class changes it from True.
        ''' </summary>
        Private mbEnableFontSmoothing As Boolean = True
        ''' <summary>
        ''' Device context obtained in EnumSingleFont from GetWindowDC and handed back with
        ''' ReleaseDC at the end of that method.
        ''' </summary>
        Private mnHdc As IntPtr
        ''' <summary>
        ''' Window handle passed to both GetWindowDC and ReleaseDC; both calls must use the same
        ''' handle for the DC to be released.
        ''' </summary>
        Private mnHwnd As IntPtr
        Private Const FR_PRIVATE As Integer = &H10
        ''' <summary>
        ''' Checked first by mSetIcon: when False the icon is the question mark whatever the font
        ''' type.
        ''' </summary>
        Private _IsValid As Boolean = True
        Private _FullName As String = ""
        Private _FaceName As String = ""
        ''' <summary>
        ''' Starts as Unknown, which mSetIcon maps to the question-mark icon until a real type is
        ''' assigned.
        ''' </summary>
        Private _FontType As eFontType = eFontType.Unknown
        Private _OutlineType As fontindex.eFontOutlineType
        Private _IniEntry As String = ""
        Private _IniValue As String = ""
        Private _StyleName As String = ""
        Private _FontItalic As Boolean = False
        Private _FontBold As Boolean = False
        Private _FontWeight As Integer = 400
        Private _FontFile As String = ""
        Private _FontFileSize As Long = 0
        Private _FontFileSizeS As String = ""
        Private _CharacterSet As eCharacterSet = eCharacterSet.ANSI_CHARSET
        Private _MetricFile As String = ""
        Private _MetricFileSize As Long = 0
        Private _MetricFileSizeS As String = ""
        Private _Continue As Boolean = False
        Private _Target As String = ""
        Private _CanDelete As Boolean = False
        Private _CopyFile As Boolean = False
        Private _DestFile As String = ""
        Private _DestFile2 As String = ""
        Private _Success As Integer = 0
        Private _FontManagerResult As New FontManagerResult()
        ''' <summary>
        ''' Starts at -1 until a list position is assigned through nListViewIndex.
        ''' </summary>
        Private _nListViewIndex As Integer = -1
        Private _Installed As Boolean
        Private _RecentlyInstalled As Boolean = False
        Private _FileUsed As Boolean = False
        Private _Icon As eFontDocumentIcon
        Private _OriginalIcon As eFontDocumentIcon
        Private _LvIndex As Integer
        Private _Note As String
        Private _TempInstallOK As Boolean
        Private _EnumType As eFontType
        Private _GdiFont As Drawing.Font
        Private _PfcIndex As Integer
        Private _RefreshInfo As Boolean = True
        Private _HasLogFont As Boolean = False
        ''' <summary>
        ''' Each instance starts with its own NotInstalled status object; Clone rebuilds this object
        ''' for the copy rather than sharing it.
        ''' </summary>
        Private _InstallStatus As New cFontInstallStatus(cFontInstallStatus.StatusValue.NotInstalled)

        Private _bIsHidden As Boolean = False
        Private _bIsTypeKit As Boolean = False
        Private _bIsMicrosoftStore As Boolean = False
        Private _bIsSystem As Boolean = False
        Private _RegistrySection As eRegistrySection = eRegistrySection.Undefined

        ''' <summary>
        ''' Receives the LOGFONT data copied by EnumFontUninstalled; pPitchAndFamily reads its
        ''' lfPitchAndFamily.
        ''' </summary>
        Public tEnumLogFont As ENUMLOGFONT
        Public tNewTextMetric As NEWTEXTMETRIC
        ''' <summary>
        ''' 256 slots (indices 0 to 255), all Nothing until a caller fills them through
        ''' pCharacterMap.
        ''' </summary>
        Private _CharacterMap(255) As cUnicodeMap
        Private _FontIndexRow As New cFontIndexRow()


        Public Sub SetFontDocumentIcon()

        End Sub

        ''' <summary>
        ''' Window DC acquisition used by GetHdc; every handle it returns must be given back with
        ''' ReleaseDC for the same window.
        ''' </summary>
        <System.Runtime.InteropServices.DllImport("user32", CharSet:=CharSet.Ansi, _
            SetLastError:=True, ExactSpelling:=True)> _
        Private Shared Function GetWindowDC(ByVal hwnd As IntPtr) As IntPtr
        End Function
        <System.Runtime.InteropServices.DllImport("gdi32", CharSet:=CharSet.Ansi, _
            SetLastError:=True, ExactSpelling:=True)> _
        Private Shared Function DeleteDC( _
        ByVal hdc As Integer _
        ) As Boolean
        End Function
        <System.Runtime.InteropServices.DllImport("user32", SetLastError:=True, ExactSpelling:=True)> _
        Private Shared Function ReleaseDC(ByVal hwnd As IntPtr, ByVal hdc As IntPtr) As Integer
        End Function
        ''' <summary>
        ''' The Alias selects the ANSI entry points, so lpFileName is marshaled as an ANSI string.
        ''' </summary>
        Private Declare Ansi Function AddFontResourceEx Lib "gdi32.dll" Alias "AddFontResourceExA" (ByVal lpFileName As String, ByVal fl As Integer, ByVal pdv As IntPtr) As Integer
        Private Declare Ansi Function RemoveFontResourceEx Lib "gdi32.dll" Alias "RemoveFontResourceExA" (ByVal lpFileName As String, ByVal fl As Integer, ByVal pdv As IntPtr) As Integer
        ''' <summary>
        ''' Managed signature for the EnumFontFamilies callback; GDI calls it once for each matching
        ''' font and keeps enumerating while it returns nonzero.
        ''' </summary>
        Public Delegate Function CallBack(ByRef lpNLF As ENUMLOGFONT, ByRef lpNTM As NEWTEXTMETRIC, _
            ByVal lpFontType As Integer, ByRef lpParam As eFontType) As Integer

        ''' <summary>
        ''' Bound to the ANSI entry point, so the family name is marshaled as ANSI and the callback
        ''' receives ANSI structures; the function returns the last value the callback returned.
        ''' </summary>
        <DllImport("gdi32.dll", EntryPoint:="EnumFontFamiliesA", CharSet:=CharSet.Ansi, SetLastError:=True, ExactSpelling:=True, CallingConvention:=CallingConvention.StdCall)> _
        Public Shared Function EnumFontFamilies(ByVal hDC As IntPtr, ByVal lpszFamily As String, _
            ByVal lpEnumFontFamProc As CallBack, ByVal LParam As Integer) As Integer

        End Function

        Public Property pIsValid As Boolean
            Get
                Return _IsValid
            End Get
            Set(value As Boolean)
                _IsValid = value
            End Set
        End Property


        ''' <summary>
        ''' Typed as Array. The getter hands out the internal array itself, so changes to its
        ''' elements affect this instance. The setter's CType throws InvalidCastException unless the
        ''' value really is a cUnicodeMap array.
        ''' </summary>
        Public Property pCharacterMap As Array
            Get
                Return _CharacterMap
            End Get
            Set(value As Array)
                _CharacterMap = CType(value, cUnicodeMap())
            End Set
        End Property
        <CLSCompliant(False)> _
        Public Property pFontIndexRow As cFontIndexRow
            Get
                Return _FontIndexRow
            End Get
            Set(value As cFontIndexRow)
                _FontIndexRow = value
            End Set
        End Property

        ''' <summary>
        ''' Classifies the family from lfPitchAndFamily in tEnumLogFont, so the result only means
        ''' something after EnumFontUninstalled has filled that structure.
        ''' </summary>
        Public ReadOnly Property pPitchAndFamily As String
            Get
                Dim sResult As String = ""
                Dim famgIndex As FontPitchAndFamily = tEnumLogFont.elfLogFont.lfPitchAndFamily
                ' The symbol character set overrides the pitch-and-family bits entirely.
                If _CharacterSet = eCharacterSet.SYMBOL_CHARSET Then Return "Symbol"
                ' Each case masks famgIndex and compares the result with the mask itself. Cases
                ' are tried top to bottom and the first match wins, so a value whose bits satisfy
                ' several masks gets the earliest label. When none matches, or the default-pitch
                ' case matches, the result is an empty string.
                Select Case True
                    Case (famgIndex And FontPitchAndFamily.FF_DECORATIVE) = FontPitchAndFamily.FF_DECORATIVE
                        sResult = "Decorative"
                    Case (famgIndex And FontPitchAndFamily.FF_MODERN) = FontPitchAndFamily.FF_MODERN
                        sResult = "Monospaced"
                    Case (famgIndex And FontPitchAndFamily.FF_ROMAN) = FontPitchAndFamily.FF_ROMAN
                        sResult = "Serif"
                    Case (famgIndex And FontPitchAndFamily.FF_SWISS) = FontPitchAndFamily.FF_SWISS
                        sResult = "Sans Serif"
                    Case (famgIndex And FontPitchAndFamily.FF_SCRIPT) = FontPitchAndFamily.FF_SCRIPT
                        sResult = "Script"
                    Case (famgIndex And FontPitchAndFamily.DEFAULT_PITCH) = FontPitchAndFamily.DEFAULT_PITCH
                        sResult = ""
                End Select
                Return sResult

            End Get
        End Property


        Public Property pIsHidden As Boolean
            Get
                Return _bIsHidden
            End Get
            Set(value As Boolean)
                _bIsHidden = value
            End Set
        End Property
        Public Property pIsSystem As Boolean
            Get
                Return _bIsSystem
            End Get
            Set(value As Boolean)
                _bIsSystem = value
            End Set
        End Property
        Public Property pIsTypeKit As Boolean
            Get
                Return _bIsTypeKit
            End Get
            Set(value As Boolean)
                _bIsTypeKit = value
            End Set
        End Property

        ''' <summary>
        ''' True only for LocalMachine; Undefined and any other section give False both here and in
        ''' pIsCurrentUser.
        ''' </summary>
        Public ReadOnly Property pIsLocalMachine As Boolean
            Get
                Return _RegistrySection = eRegistrySection.LocalMachine
            End Get
        End Property
        Public ReadOnly Property pIsCurrentUser As Boolean
            Get
                Return _RegistrySection = eRegistrySection.CurrentUser
            End Get
        End Property
        ''' <summary>
        ''' Evaluates exactly the same test as pIsCurrentUser.
        ''' </summary>
        Public ReadOnly Property pIsUserSpecific As Boolean
            Get
                Return _RegistrySection = eRegistrySection.CurrentUser
            End Get
        End Property


        Public Property pRegistrySection As eRegistrySection
            Get
                Return _RegistrySection
            End Get
            Set(value As eRegistrySection)
                _RegistrySection = value
            End Set
        End Property

        Public Property pIsMicrosoftStore As Boolean
            Get
                Return _bIsMicrosoftStore
            End Get
            Set(value As Boolean)
                _bIsMicrosoftStore = value
            End Set
        End Property

        ''' <summary>
        ''' And binds tighter than Or. The result is True for any Type1 font, or for an OpenType
        ''' font whose outline type is Postscript; a TrueType-outlined OpenType font gives False.
        ''' </summary>
        Public ReadOnly Property bDrawWin32 As Boolean
            Get
                Return nFontType = eFontType.Type1 Or (nFontType = eFontType.OpenType) And (nOutlineType = fontindex.eFontOutlineType.Postscript)
            End Get
        End Property

        Public Property nCharacterSet() As eCharacterSet
            Get
                Return _CharacterSet
            End Get
            Set(ByVal Value As eCharacterSet)
                _CharacterSet = Value
            End Set
        End Property

        Public Property nListViewIndex() As Integer
            Get
                Return _nListViewIndex
            End Get
            Set(ByVal Value As Integer)
                _nListViewIndex = Value
            End Set
        End Property

        ''' <summary>
        ''' Clone copies this reference, so the original and its clone share one result object.
        ''' </summary>
        Public Property FontManagerResult() As FontManagerResult
            Get
                Return _FontManagerResult
            End Get
            Set(ByVal Value As FontManagerResult)
                _FontManagerResult = Value
            End Set
        End Property

        ''' <summary>
        ''' Set by cFontFamilyCollection.PrintDialog_PrepForPrinting to the family's position in
        ''' oPFC.Families.
        ''' </summary>
        Public Property nPfcIndex As Integer
            Get
                Return _PfcIndex
            End Get
            Set(value As Integer)
                _PfcIndex = value
            End Set
        End Property


        ''' <summary>
        ''' First name tried by EnumSingleFont; together with pFontFile it identifies an entry in
        ''' the collection's FontExists.
        ''' </summary>
        Public Property pFullName As String
            Get
                Return _FullName
            End Get
            Set(ByVal Value As String)
                _FullName = Value

            End Set
        End Property
        ''' <summary>
        ''' Second name tried by EnumSingleFont, and the key PrintDialog_PrepForPrinting uses to
        ''' find the private-collection index.
        ''' </summary>
        Public Property sFaceName() As String
            Get
                Return _FaceName
            End Get
            Set(ByVal Value As String)
                _FaceName = Value
            End Set
        End Property
        Public Property nFontType() As eFontType
            Get
                Return Me._FontType
            End Get
            Set(ByVal Value As eFontType)
                Me._FontType = Value
            End Set
        End Property
        Public Property pInstallStatus() As cFontInstallStatus
            Get
                Return _InstallStatus
            End Get
            Set(ByVal Value As cFontInstallStatus)
                _InstallStatus = Value
            End Set
        End Property
        ''' <summary>
        ''' Read by bDrawWin32 and mSetIcon; PrintDialog_PrepForPrinting only loads files whose
        ''' outline type is TrueType.
        ''' </summary>
        Public Property nOutlineType() As fontindex.eFontOutlineType
            Get
                Return Me._OutlineType
            End Get
            Set(ByVal Value As fontindex.eFontOutlineType)
                Me._OutlineType = Value
            End Set
        End Property
        Public Property sIniEntry() As String
            Get
                Return _IniEntry
            End Get
            Set(ByVal Value As String)
                _IniEntry = Value
            End Set
        End Property
        Public Property sIniValue() As String
            Get
                Return _IniValue
            End Get
            Set(ByVal Value As String)
                _IniValue = Value
            End Set
        End Property
        Public Property sStyleName() As String
            Get
                Return _StyleName
            End Get
            Set(ByVal Value As String)
                _StyleName = Value
            End Set
        End Property
        Public Property bFontItalic() As Boolean
            Get
                Return _FontItalic
            End Get
            Set(ByVal Value As Boolean)
                _FontItalic = Value
            End Set
        End Property
        Public Property bFontBold() As Boolean
            Get
                Return _FontBold
            End Get
            Set(ByVal Value As Boolean)
                _FontBold = Value
            End Set
        End Property
        Public Property nFontWeight() As Integer
            Get
                Return _FontWeight
            End Get
            Set(ByVal Value As Integer)
                _FontWeight = Value
            End Set
        End Property

        ''' <summary>
        ''' Flags are checked in order, so an entry marked as both TypeKit and Store shows "Adobe
        ''' TypeKit"; otherwise the stored path is returned unchanged.
        ''' </summary>
        ReadOnly Property pFontFileForDisplay As String
            Get
                Dim sResult As String = ""
                Select Case True
                    Case _bIsTypeKit = True
                        sResult = "Adobe TypeKit"
                    Case _bIsMicrosoftStore = True
                        sResult = "Windows Store"
                    Case Else
                        sResult = _FontFile
                End Select
                Return sResult
            End Get
        End Property

        ''' <summary>
        ''' Same precedence as pFontFileForDisplay, but the path is reduced to its last segment:
        ''' "C:\Fonts\arial.ttf" becomes "arial.ttf", and the default empty path yields an empty
        ''' string.
        ''' </summary>
        ReadOnly Property pFontFileShortForDisplay As String
            Get
                Dim sResult As String = ""
                Select Case True
                    Case _bIsTypeKit = True
                        sResult = "Adobe TypeKit"
                    Case _bIsMicrosoftStore = True
                        sResult = "Windows Store"
                    Case Else
                        sResult = System.IO.Path.GetFileName(_FontFile)
                End Select
                Return sResult
            End Get
        End Property

        Public Property pFontFile() As String
            Get
                Return _FontFile
            End Get
            Set(ByVal Value As String)
                _FontFile = Value
            End Set
        End Property
        Public Property lFontFileSize() As Long
            Get
                Return _FontFileSize
            End Get
            Set(ByVal Value As Long)
                _FontFileSize = Value
            End Set
        End Property
        ''' <summary>
        ''' Text form kept apart from lFontFileSize; neither setter updates the other, so callers
        ''' must keep the two in step.
        ''' </summary>
        Public Property sFontFileSize() As String
            Get
                Return _FontFileSizeS
            End Get
            Set(ByVal Value As String)
                _FontFileSizeS = Value
            End Set
        End Property
        Public Property sMetricFile() As String
            Get
                Return _MetricFile
            End Get
            Set(ByVal Value As String)
                _MetricFile = Value
            End Set
        End Property
        Public Property lMetricFileSize() As Long
            Get
                Return _MetricFileSize
            End Get
            Set(ByVal Value As Long)
                _MetricFileSize = Value
            End Set
        End Property
        Public Property sMetricFileSize() As String
            Get
                Return _MetricFileSizeS
            End Get
            Set(ByVal Value As String)
                _MetricFileSizeS = Value
            End Set
        End Property
        Public Property bContinue() As Boolean
            Get
                Return _Continue
            End Get
            Set(ByVal Value As Boolean)
                _Continue = Value
            End Set
        End Property
        Public Property sTarget() As String
            Get
                Return _Target
            End Get
            Set(ByVal Value As String)
                _Target = Value
            End Set
        End Property
        Public Property bCanDelete() As Boolean
            Get
                Return _CanDelete
            End Get
            Set(ByVal Value As Boolean)
                _CanDelete = Value
            End Set
        End Property
        Public Property bCopyFile() As Boolean
            Get
                Return _CopyFile
            End Get
            Set(ByVal Value As Boolean)
                _CopyFile = Value
            End Set
        End Property
        Public Property sDestFile() As String
            Get
                Return _DestFile
            End Get
            Set(ByVal Value As String)
                _DestFile = Value
            End Set
        End Property
        Public Property sDestFile2() As String
            Get
                Return _DestFile2
            End Get
            Set(ByVal Value As String)
                _DestFile2 = Value
            End Set
        End Property
        Public Property nSuccess() As Integer
            Get
                Return _Success
            End Get
            Set(ByVal Value As Integer)
                _Success = Value
            End Set
        End Property

        ''' <summary>
        ''' Together with bRecentlyInstalled, decides whether PrintDialog_PrepForPrinting loads the
        ''' file into the private font collection.
        ''' </summary>
        Public Property bInstalled() As Boolean
            Get
                Return _Installed
            End Get
            Set(ByVal Value As Boolean)
                _Installed = Value
            End Set
        End Property
        ''' <summary>
        ''' Overwritten by PrintDialog_PrepForPrinting from oRecentlyInstalled before it is used
        ''' there.
        ''' </summary>
        Public Property bRecentlyInstalled() As Boolean
            Get
                Return _RecentlyInstalled
            End Get
            Set(ByVal Value As Boolean)
                _RecentlyInstalled = Value
            End Set
        End Property
        Public Property bFileUsed() As Boolean
            Get
                Return _FileUsed
            End Get
            Set(ByVal Value As Boolean)
                _FileUsed = Value
            End Set
        End Property
        ''' <summary>
        ''' Set by mSetIcon; PrintDialog_GetListItemArray uses its numeric value as the list item's
        ''' image index.
        ''' </summary>
        Public Property nIcon() As eFontDocumentIcon
            Get
                Return _Icon
            End Get
            Set(ByVal Value As eFontDocumentIcon)
                _Icon = Value
            End Set
        End Property
        Public Property nOriginalIcon() As eFontDocumentIcon
            Get
                Return _OriginalIcon
            End Get
            Set(ByVal Value As eFontDocumentIcon)
                _OriginalIcon = Value
            End Set
        End Property
        Public Property sNote As String
            Get
                Return _Note
            End Get
            Set(value As String)
                _Note = value
            End Set
        End Property
        Public Property bTempInstallOK() As Boolean
            Get
                Return _TempInstallOK
            End Get
            Set(ByVal Value As Boolean)
                _TempInstallOK = Value
            End Set
        End Property
        Public Property lEnumType() As eFontType
            Get
                Return _EnumType
            End Get
            Set(ByVal Value As eFontType)
                _EnumType = Value
            End Set
        End Property
        Public Property GdiFont() As Drawing.Font
            Get
                Return _GdiFont
            End Get
            Set(ByVal Value As Drawing.Font)
                _GdiFont = Value
            End Set
        End Property

        Public Property bRefreshInfo As Boolean
            Get
                Return _RefreshInfo
            End Get
            Set(ByVal Value As Boolean)
                _RefreshInfo = Value
            End Set
        End Property


        Public Property bHasLogFont As Boolean
            Get
                Return _HasLogFont
            End Get
            Set(ByVal Value As Boolean)
                _HasLogFont = Value
            End Set
        End Property

        ''' <summary>
        ''' Derives _Icon only from _IsValid, _FontType and _OutlineType, so call it after those
        ''' have been set.
        ''' </summary>
        Public Sub mSetIcon()
            If Not _IsValid Then
                _Icon = eFontDocumentIcon.TVB_QUESTION
            Else
                ' A TrueType collection maps to TVB_OPENTYPETT; any font type not listed here
                ' leaves _Icon as it was.
                Select Case _FontType
                    Case eFontType.Type1
                        _Icon = eFontDocumentIcon.TVB_TYPE1
                    Case eFontType.Unknown
                        _Icon = eFontDocumentIcon.TVB_QUESTION
                    Case eFontType.TrueTypeCollection
                        _Icon = eFontDocumentIcon.TVB_OPENTYPETT
                    Case eFontType.TrueType
                        _Icon = eFontDocumentIcon.TVB_TRUETYPE
                    Case eFontType.OpenType
                        ' Both outline types map to the same icon; an OpenType font with any other
                        ' outline type keeps its previous _Icon.
                        Select Case _OutlineType
                            Case fontindex.eFontOutlineType.Postscript
                                _Icon = eFontDocumentIcon.TVB_OPENTYPEO
                            Case fontindex.eFontOutlineType.TrueType
                                _Icon = eFontDocumentIcon.TVB_OPENTYPEO
                        End Select
                End Select
            End If
        End Sub

        ''' <summary>
        ''' Fills tEnumLogFont on this instance, not on pFontFamily, from the font GDI finds for
        ''' pFontFamily's names; only the names and type are read from the argument.
        ''' </summary>
        Private Function EnumSingleFont(ByVal pFontFamily As cFontFamily) As Integer
            mnHdc = GetHdc()
            Dim sFullName As String = pFontFamily.pFullName
            Dim sFace As String = pFontFamily.sFaceName
            Dim nType As eFontType = pFontFamily.nFontType
            Dim nResult As Integer = 0
            ' Tries the full name first; a result of 0 triggers a second attempt with the face
            ' name and the same callback.
            nResult = EnumFontFamilies(mnHdc, sFullName, New CallBack(AddressOf EnumFontUninstalled), CInt(nType))
            If nResult = 0 Then
                nResult = EnumFontFamilies(mnHdc, sFace, New CallBack(AddressOf EnumFontUninstalled), CInt(nType))
            End If
            ' Runs after both enumeration attempts, so the DC from GetHdc is handed back once per
            ' call.
            ReleaseDC(mnHwnd, mnHdc)
            Return nResult
        End Function

        Private Function EnumFontUninstalled(ByRef lpNLF As ENUMLOGFONT, ByRef lpNTM As NEWTEXTMETRIC, _
            ByVal lpFontType As Integer, ByRef lpLParam As eFontType) As Integer
            Dim sFace As String = modUtility.StripNull(lpNLF.elfLogFont.lfFaceName)
            Dim sFullName As String = modUtility.StripNull(lpNLF.elfFullName)
            ' Font types 0 and 1 are skipped without touching tEnumLogFont. Both branches return
            ' 1, so enumeration always continues and each later font of another type overwrites
            ' the copy; the last one reported is what remains.
            If lpFontType = 1 Or lpFontType = 0 Then
                Return 1
            Else
                Dim bIsType1 As Boolean = (lpNTM.ntmFlags And &H100000) = &H100000
                Dim bIsOpenType As Boolean = (lpNTM.ntmFlags And &H20000) = &H20000 Or (lpNTM.ntmFlags And &H40000) = &H40000
                CopyLogFont(lpNLF, tEnumLogFont)
                Return 1
            End If
        End Function

        ''' <summary>
        ''' Copies field by field rather than assigning the whole structure, so that lfQuality can
        ''' be replaced: the source value is copied and then overwritten with 5 when
        ''' mbEnableFontSmoothing is True, and 2 otherwise.
        ''' </summary>
        Private Sub CopyLogFont(ByVal s As ENUMLOGFONT, ByRef d As ENUMLOGFONT)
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
            If mbEnableFontSmoothing Then
                d.elfLogFont.lfQuality = 5
            Else
                d.elfLogFont.lfQuality = 2
            End If
            d.elfLogFont.lfPitchAndFamily = s.elfLogFont.lfPitchAndFamily
            d.elfLogFont.lfFaceName = s.elfLogFont.lfFaceName
        End Sub

        ''' <summary>
        ''' Window DC for mnHwnd; pair every call with ReleaseDC(mnHwnd, handle), as EnumSingleFont
        ''' does.
        ''' </summary>
        Private Function GetHdc() As IntPtr
            Return GetWindowDC(mnHwnd)
        End Function

        ''' <summary>
        ''' Returns a new comparer on each call, giving the same ordering that
        ''' cFontFamilyCollection.Sort() uses by default.
        ''' </summary>
        Public Shared Function xSortFaceNameAscending() As IComparer
            Return New SortFaceNameAscendingHelper()
        End Function

        Public Shared Function SortFaceNameDescending() As IComparer
            Return New SortFaceNameDescendingHelper()
        End Function

        ''' <summary>
        ''' Plain MemberwiseClone: every reference field, including the install status object, is
        ''' shared with the original.
        ''' </summary>
        Public Function Shallowcopy() As Object
            Return MemberwiseClone()
        End Function

        ''' <summary>
        ''' Starts from a memberwise copy, then gives the copy a fresh cFontInstallStatus built from
        ''' the numeric value, so status changes on either object stay separate. The character map
        ''' array remains shared.
        ''' </summary>
        Public Function Clone() As Object Implements ICloneable.Clone
            Dim oClone As cFontFamily = CType(MemberwiseClone(), cFontFamily)
            oClone._InstallStatus = New cFontInstallStatus(_InstallStatus.NumericValue)
            ' These reassign the references MemberwiseClone already copied, so the result and
            ' index row stay shared between the two objects.
            oClone._FontManagerResult = _FontManagerResult
            oClone._FontIndexRow = _FontIndexRow
            Return oClone
        End Function


        ''' <summary>
        ''' Orders by containing folder followed directly by the full name, ignoring case. For
        ''' example, "C:\Fonts\a.ttf" with full name "Arial" gives the key "C:\FontsArial".
        ''' </summary>
        Public Class SortFilePathAscendingHelper
            Implements IComparer
            Public Function Compare(ByVal a As Object, ByVal b As Object) As Integer Implements IComparer.Compare
                Dim p1 As cFontFamily = CType(a, cFontFamily)
                Dim n1 As String = p1.pFullName
                Dim p2 As cFontFamily = CType(b, cFontFamily)
                Dim n2 As String = p2.pFullName
                Dim s1 As String = System.IO.Path.GetDirectoryName(p1.pFontFile) + n1
                Dim s2 As String = System.IO.Path.GetDirectoryName(p2.pFontFile) + n2
                Return String.Compare(s1, s2, True)
            End Function
        End Class

        ''' <summary>
        ''' Descending order over the whole file path, ignoring case; unlike the ascending path
        ''' comparer, it does not append the full name. Negating keeps equal paths at 0.
        ''' </summary>
        Public Class SortFilePathDecendingHelper
            Implements IComparer
            Public Function Compare(ByVal a As Object, ByVal b As Object) As Integer Implements IComparer.Compare
                Dim p1 As cFontFamily = CType(a, cFontFamily)
                Dim p2 As cFontFamily = CType(b, cFontFamily)
                Dim s1 As String = p1.pFontFile
                Dim s2 As String = p2.pFontFile
                Return 0 - String.Compare(s1, s2, True)
            End Function
        End Class

        ''' <summary>
        ''' Compares only the file-name part, ignoring case, so files with the same name in
        ''' different folders compare equal.
        ''' </summary>
        Public Class SortFileNameAscendingHelper
            Implements IComparer
            Public Function Compare(ByVal a As Object, ByVal b As Object) As Integer Implements IComparer.Compare
                Dim p1 As cFontFamily = CType(a, cFontFamily)
                Dim p2 As cFontFamily = CType(b, cFontFamily)
                Dim s1 As String = System.IO.Path.GetFileName(p1.pFontFile)
                Dim s2 As String = System.IO.Path.GetFileName(p2.pFontFile)
                Return String.Compare(s1, s2, True)
            End Function
        End Class

        Public Class SortFileNameDescendingHelper
            Implements IComparer
            Public Function Compare(ByVal a As Object, ByVal b As Object) As Integer Implements IComparer.Compare
                Dim p1 As cFontFamily = CType(a, cFontFamily)
                Dim p2 As cFontFamily = CType(b, cFontFamily)
                Dim s1 As String = System.IO.Path.GetFileName(p1.pFontFile)
                Dim s2 As String = System.IO.Path.GetFileName(p2.pFontFile)
                Return 0 - String.Compare(s1, s2, True)
            End Function
        End Class


        ''' <summary>
        ''' Case-insensitive comparison of sFaceName; cFontFamilyCollection.Sort() uses this when
        ''' called with no arguments.
        ''' </summary>
        Public Class SortFaceNameAscendingHelper
            Implements IComparer
            Public Function Compare(ByVal A As Object, ByVal B As Object) As Integer Implements IComparer.Compare
                Dim oa As cFontFamily = CType(A, cFontFamily)
                Dim ob As cFontFamily = CType(B, cFontFamily)


                Return String.Compare(oa.sFaceName, ob.sFaceName, True)
            End Function
        End Class

        ''' <summary>
        ''' Reverses the ascending face-name order by negating the comparison result.
        ''' </summary>
        Public Class SortFaceNameDescendingHelper
            Implements IComparer
            Public Function Compare(ByVal A As Object, ByVal B As Object) As Integer Implements IComparer.Compare
                Dim oa As cFontFamily = CType(A, cFontFamily)
                Dim ob As cFontFamily = CType(B, cFontFamily)


                Return 0 - String.Compare(oa.sFaceName, ob.sFaceName, True)
            End Function
        End Class

        ''' <summary>
        ''' Case-insensitive ascending order on pFullName; the descending helper below negates the
        ''' same comparison.
        ''' </summary>
        Public Class SortFullNameAscendingHelper
            Implements IComparer
            Public Function Compare(ByVal a As Object, ByVal b As Object) As Integer Implements IComparer.Compare
                Dim oa As cFontFamily = CType(a, cFontFamily)
                Dim ob As cFontFamily = CType(b, cFontFamily)

                Return String.Compare(oa.pFullName, ob.pFullName, True)
            End Function
        End Class

        Public Class SortFullNameDescendingHelper
            Implements IComparer
            Public Function Compare(ByVal a As Object, ByVal b As Object) As Integer Implements IComparer.Compare
                Dim oa As cFontFamily = CType(a, cFontFamily)
                Dim ob As cFontFamily = CType(b, cFontFamily)

                Return 0 - String.Compare(oa.pFullName, ob.pFullName, True)
            End Function
        End Class

    End Class

End Namespace
