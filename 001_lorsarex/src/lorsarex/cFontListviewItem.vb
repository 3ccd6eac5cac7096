' Copies one font's summary and detail attributes from a cFontFamily, and the index row it
' carries, into a flat object that a list view can read without touching the source again. All
' copying happens once in the constructor. Afterwards only pIcon, pInstalledStatus and pFileName
' can change. Detail strings are normalized on the way in: the version word is stripped and the
' PANOSE placeholder words are removed. The getters turn stored flags into display values: fixed
' icon numbers, a bullet for set style flags, and blank file names or zero sizes for items whose
' _IsTypeKit is set.
Namespace lorsarex
''' LOGIC-INDEPENDENT INFORMATION ABOUT A FONT; USED TO POPULATE WINDOWS LISTVIEW BUT NOT A PART OF IT
Public Class cFontListviewItem

#Region "PRIVATE FIELDS/PROPERTIES"

#Region "SUMMARY-VIEW ROW PROPERTIES"

    ''' <summary>
    ''' Position supplied by the caller at construction; nothing here checks it or uses it beyond
    ''' returning it through pFontListIndex.
    ''' </summary>
    Private _FontListIndex As Integer

    ''' <summary>
    ''' Copied from the family's pIsValid; stays False if the constructor fails before that
    ''' assignment.
    ''' </summary>
    Private _IsValid As Boolean = False

    ''' <summary>
    ''' Starts as TVB_BLANK and is replaced by the family's original icon; pIcon lets callers swap
    ''' it later.
    ''' </summary>
    Private _Icon As eFontDocumentIcon = eFontDocumentIcon.TVB_BLANK
    Private _FullName As String = ""                        'Adobe Plantin Light Italic
    Private _FaceName As String = ""                        'Adobe Plantin Light Italic
    ''' <summary>
    ''' Nothing until the constructor copies the family's status; pInstalledIcon reads it without a
    ''' null check, so it must be set before that getter is used.
    ''' </summary>
    Private _InstalledStatus As cFontInstallStatus = Nothing
    Private _FontFamily As String = ""                      '    modern, roman, swiss, script, decorative, don't care/unknown
    Private _FileName As String = ""
    ''' <summary>
    ''' Size reported by the family for _FileName; forced to zero at the end of the constructor for
    ''' _IsTypeKit items.
    ''' </summary>
    Private _FileNameSize As Long = 0
    Private _ResourceFileName As String = ""
    Private _ResourceFileNameSize As Long = 0
    Private _IsHidden As Boolean = False
    Private _IsSystem As Boolean = False
    Private _FontType As eFontType = eFontType.Unknown
    Private _FontWeight As Integer = 0
    Private _FontItalic As Boolean = False
    Private _FontOutlineType As fontindex.eFontOutlineType = fontindex.eFontOutlineType.Undefined
    Private _IsTypeKit As Boolean = False
    Private _IsMicrosoftStore As Boolean = False
    Private _IsUserSpecific As Boolean = False
#End Region

#Region "DETAIL-VIEW ROW PROPERTIES"
    ''' <summary>
    ''' Detail-view values come from the family's pFontIndexRow rather than the family itself, so
    ''' they keep these defaults whenever the copy stops before reaching them.
    ''' </summary>
    Private _Vendor As String = ""
    Private _Author As String = ""
    Private _Version As String = ""
    Private _WeightString As String = ""
    Private _EmbeddingString As String = ""
    Private _IsRegular As Boolean = False
    Private _IsBold As Boolean = False
    Private _IsItalic As Boolean = False
    Private _IsStrikethrough As Boolean = False
    Private _IsUnderline As Boolean = False
    ''' <summary>
    ''' PANOSE descriptions, stored after the words Any and No Fit are removed, so an attribute
    ''' described only by those words shows as blank.
    ''' </summary>
    Private _PanoseFamily As String = ""
    Private _PanoseSerif As String = ""
    Private _PanoseWeight As String = ""
    Private _PanoseProportion As String = ""
    Private _PanoseContrast As String = ""
    Private _PanoseStroke As String = ""
    Private _PanoseArmStyle As String = ""
    Private _PanoseLetterForm As String = ""
    Private _PanoseMidline As String = ""
    Private _PanoseXHeight As String = ""
#End Region

#End Region

#Region "CONSTRUCTOR"

    ''' <summary>
    ''' IMPORTANT! -- Only constructed from Fonts_View
    ''' </summary>
    ''' <param name="pFontFamily"></param>
    ''' <param name="pFontListIndex"></param>
    ''' <remarks></remarks>
    Public Sub New(pFontFamily As cFontFamily, pFontListIndex As Integer)
        Dim SSTATE As Integer = 0
        ' Everything below runs in one Try block. The first exception ends the copy, every later
        ' field keeps its declared default, and the object is still constructed without the
        ' exception reaching the caller.
        Try

            _FontListIndex = pFontListIndex

            _IsValid = pFontFamily.pIsValid

            ' nOriginalIcon is copied here; pIcon can overwrite it afterwards without affecting
            ' the family.
            _Icon = pFontFamily.nOriginalIcon
            _FullName = pFontFamily.pFullName
            _FaceName = pFontFamily.sFaceName
            _InstalledStatus = pFontFamily.pInstallStatus
            _FontFamily = pFontFamily.pPitchAndFamily            'Modern, Roman, Swiss, etc...
            _IsTypeKit = pFontFamily.pIsTypeKit
            _IsMicrosoftStore = pFontFamily.pIsMicrosoftStore
            _IsUserSpecific = pFontFamily.pIsCurrentUser
            _FileName = pFontFamily.pFontFile
            ' These sizes are copied here but zeroed again at the end for _IsTypeKit items,
            ' provided no exception stops the constructor first.
            _FileNameSize = pFontFamily.lFontFileSize
            _ResourceFileName = pFontFamily.sMetricFile
            _ResourceFileNameSize = pFontFamily.lMetricFileSize
            _IsHidden = pFontFamily.pIsHidden
            _IsSystem = pFontFamily.pIsSystem
            _FontType = pFontFamily.nFontType           'True Type, PostScript, OpenType...
            _FontWeight = pFontFamily.nFontWeight
            _FontItalic = pFontFamily.bFontItalic
            _FontOutlineType = pFontFamily.nOutlineType
            ' If pFontIndexRow is Nothing, the read on the next assignment throws. Vendor and all
            ' detail-view values then stay at their defaults.
            If pFontFamily.pFontIndexRow Is Nothing AndAlso Debugger.IsAttached Then Debugger.Break()
            ' Pauses only under a debugger when the row exists but Vendor is Nothing; without a
            ' debugger execution continues and _Vendor becomes Nothing instead of the empty
            ' default.
            If pFontFamily.pFontIndexRow IsNot Nothing AndAlso pFontFamily.pFontIndexRow.Vendor Is Nothing AndAlso Debugger.IsAttached Then Debugger.Break() ' CURRENTLY TEST DUE TO APPRARENT PROGRAM INTERNAL ISSUES. IF HERE, NEED TO TEST FOR NOTHING
            _Vendor = pFontFamily.pFontIndexRow.Vendor


            _Vendor = pFontFamily.pFontIndexRow.Vendor
            _Author = pFontFamily.pFontIndexRow.Author
            _Version = pFontFamily.pFontIndexRow.Version        'pFontIndexRow = nothing when updating fontlist
            ' The two case-sensitive replacements plus Trim turn, for example, "Version 2.001"
            ' into " 2.001" and then "2.001"; other casings such as VERSION are left in place. A
            ' Nothing Version throws at this line and stops the copy.
            _Version = _Version.Replace("Version", "")
            _Version = _Version.Replace("version", "")
            _Version = _Version.Trim
            _WeightString = pFontFamily.pFontIndexRow.WeightString
            _EmbeddingString = pFontFamily.pFontIndexRow.EmbeddingString
            ' The row exposes nullable Booleans; a value with HasValue False is shown as not set,
            ' exactly like an explicit False.
            If pFontFamily.pFontIndexRow.IsRegular.HasValue Then _IsRegular = pFontFamily.pFontIndexRow.IsRegular.Value Else _IsRegular = False
            If pFontFamily.pFontIndexRow.IsBold.HasValue Then _IsBold = pFontFamily.pFontIndexRow.IsBold.Value Else _IsBold = False
            If pFontFamily.pFontIndexRow.IsItalic.HasValue Then _IsItalic = pFontFamily.pFontIndexRow.IsItalic.Value Else _IsItalic = False
            If pFontFamily.pFontIndexRow.IsStrikeout.HasValue Then _IsStrikethrough = pFontFamily.pFontIndexRow.IsStrikeout.Value Else _IsStrikethrough = False
            If pFontFamily.pFontIndexRow.IsUnderline.HasValue Then _IsUnderline = pFontFamily.pFontIndexRow.IsUnderline.Value Else _IsUnderline = False
            ' Each PANOSE string has every occurrence of Any and No Fit removed, wherever it
            ' appears, so a value of exactly "No Fit" ends up as an empty string. The same two
            ' steps repeat for the nine attributes that follow.
            _PanoseFamily = pFontFamily.pFontIndexRow.PanoseFamilyString
            _PanoseFamily = _PanoseFamily.Replace("Any", "")
            _PanoseFamily = _PanoseFamily.Replace("No Fit", "")

            _PanoseSerif = pFontFamily.pFontIndexRow.PanoseSerifString
            _PanoseSerif = _PanoseSerif.Replace("Any", "")
            _PanoseSerif = _PanoseSerif.Replace("No Fit", "")

            _PanoseWeight = pFontFamily.pFontIndexRow.PanoseWeightString
            _PanoseWeight = _PanoseWeight.Replace("Any", "")
            _PanoseWeight = _PanoseWeight.Replace("No Fit", "")

            _PanoseProportion = pFontFamily.pFontIndexRow.PanoseProportionString
            _PanoseProportion = _PanoseProportion.Replace("Any", "")
            _PanoseProportion = _PanoseProportion.Replace("No Fit", "")

            _PanoseContrast = pFontFamily.pFontIndexRow.PanoseContrastString
            _PanoseContrast = _PanoseContrast.Replace("Any", "")
            _PanoseContrast = _PanoseContrast.Replace("No Fit", "")

            _PanoseStroke = pFontFamily.pFontIndexRow.PanoseStrokeString
            _PanoseStroke = _PanoseStroke.Replace("Any", "")
            _PanoseStroke = _PanoseStroke.Replace("No Fit", "")

            _PanoseArmStyle = pFontFamily.pFontIndexRow.PanoseArmStyleString
            _PanoseArmStyle = _PanoseArmStyle.Replace("Any", "")
            _PanoseArmStyle = _PanoseArmStyle.Replace("No Fit", "")

            _PanoseLetterForm = pFontFamily.pFontIndexRow.PanoseLetterFormString
            _PanoseLetterForm = _PanoseLetterForm.Replace("Any", "")
            _PanoseLetterForm = _PanoseLetterForm.Replace("No Fit", "")

            _PanoseMidline = pFontFamily.pFontIndexRow.PanoseMidlineString
            _PanoseMidline = _PanoseMidline.Replace("Any", "")
            _PanoseMidline = _PanoseMidline.Replace("No Fit", "")

            _PanoseXHeight = pFontFamily.pFontIndexRow.PanoseXHeightString
            _PanoseXHeight = _PanoseXHeight.Replace("Any", "")
            _PanoseXHeight = _PanoseXHeight.Replace("No Fit", "")

            ' Runs last so it overrides the sizes copied above; an exception anywhere earlier
            ' skips it, leaving the family's sizes in place.
            If _IsTypeKit Then
                _FileNameSize = 0
                _ResourceFileNameSize = 0
            End If

        Catch ex As Exception
            Dim tst As String = ""
        End Try

    End Sub

#End Region

#Region "PUBLIC INTERFACE"

    Public ReadOnly Property pFontListIndex As Integer
        Get
            Return _FontListIndex
        End Get
    End Property

    ''' <summary>
    ''' Document icon based on type
    ''' </summary>
    Public Property pIcon As eFontDocumentIcon
        Get
            Return _Icon
        End Get
        Set(value As eFontDocumentIcon)
            _Icon = value
        End Set
    End Property

    Public ReadOnly Property pFullName As String
        Get
            Return _FullName
        End Get
    End Property

    Public ReadOnly Property pFaceName As String
        Get
            Return _FaceName
        End Get
    End Property

    Public ReadOnly Property pFontType As eFontType
        Get
            Return _FontType
        End Get
    End Property

    Public ReadOnly Property pFontOutLineType As fontindex.eFontOutlineType
        Get
            Return _FontOutlineType
        End Get
    End Property

    Public ReadOnly Property pFontWeight As Integer
        Get
            Return _FontWeight
        End Get
    End Property

    Public ReadOnly Property pFontItalic As Boolean
        Get
            Return _FontItalic
        End Get
    End Property

    ''' <summary>
    ''' Maps the install status to an image number. The three installed-like statuses all give 5 and
    ''' NotInstalled gives 11; any other status value falls through to -1. Throws if
    ''' _InstalledStatus is Nothing, because NumericValue is read without a check.
    ''' </summary>
    Public ReadOnly Property pInstalledIcon As Integer
        Get
            Dim result As Integer = -1
            Select Case _InstalledStatus.NumericValue
                Case cFontInstallStatus.StatusValue.Installed
                    result = 5
                Case cFontInstallStatus.StatusValue.InstalledSourceFileUnknown
                    result = 5
                Case cFontInstallStatus.StatusValue.SameNameInstalled
                    result = 5
                Case cFontInstallStatus.StatusValue.NotInstalled
                    result = 11
            End Select

            '5=Installed
            '11=NotInstalled

            Return result
        End Get
    End Property

    ''' <summary>
    ''' Returns 9 when hidden and 900 otherwise; both branches overwrite the -1 start value, so
    ''' callers never receive -1 from this getter.
    ''' </summary>
    Public ReadOnly Property pHiddenIcon As Integer
        Get
            Dim result As Integer = -1
            If _IsHidden Then
                'HIDDEN
                result = 9
            Else
                'VISIBLE
                result = 900
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Same pattern as pHiddenIcon: 8 for system fonts, 900 otherwise.
    ''' </summary>
    Public ReadOnly Property pSystemIcon As Integer
        Get
            Dim result As Integer = -1
            If _IsSystem Then
                result = 8
            Else
                result = 900
            End If
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Settable, so the install state can be replaced after construction; pInstalledIcon reads
    ''' whatever was last assigned.
    ''' </summary>
    Public Property pInstalledStatus As cFontInstallStatus
        Get
            Return _InstalledStatus
        End Get
        Set(value As cFontInstallStatus)
            _InstalledStatus = value
        End Set
    End Property

    ''' <summary>
    ''' modern, roman, swiss, script, decorative, don't care/unknown
    ''' </summary>
    Public ReadOnly Property pFontFamily As String
        Get
            Return _FontFamily
        End Get
    End Property

    ''' <summary>
    ''' Writable, unlike the other name properties; the _FileName-based getters below read the
    ''' current value, so a change here shows up in all of them.
    ''' </summary>
    Public Property pFileName As String
        Get
            Return _FileName
        End Get
        Set(value As String)
            _FileName = value
        End Set
    End Property

    ''' <summary>
    ''' For _IsTypeKit items the stored path is replaced by a fixed label; otherwise the full path
    ''' is returned as stored.
    ''' </summary>
    Public ReadOnly Property pFileNameForDisplay As String
        Get
            Dim result As String = ""
            Select Case _IsTypeKit
                Case True
                    result = "Adobe TypeKit"
                Case Else
                    result = _FileName
            End Select
            Return result
        End Get
    End Property

    ''' <summary>
    ''' Path.GetFileName keeps only the part after the last directory separator, e.g.
    ''' C:\Windows\Fonts\arial.ttf gives arial.ttf. Unlike the ForDisplay variant, this getter
    ''' ignores _IsTypeKit.
    ''' </summary>
    Public ReadOnly Property pFileNameShort As String
        Get
            Return IO.Path.GetFileName(_FileName)
        End Get
    End Property
    Public ReadOnly Property pFileNameShortForDisplay As String
        Get
            Dim result As String = ""
            Select Case _IsTypeKit
                Case True
                    result = "Adobe TypeKit"
                Case Else
                    result = IO.Path.GetFileName(_FileName)
            End Select
            Return result
        End Get
    End Property
    Public ReadOnly Property pFileNameSize As Long
        Get
            Return _FileNameSize
        End Get
    End Property

    ''' <summary>
    ''' Short name of the companion file; no substitution is made here, so _IsTypeKit items still
    ''' return whatever name was copied.
    ''' </summary>
    Public ReadOnly Property pResourceFileNameShort As String
        Get
            Return IO.Path.GetFileName(_ResourceFileName)
        End Get
    End Property
    ''' <summary>
    ''' Blank for _IsTypeKit items only; an _IsMicrosoftStore item still shows its short name here,
    ''' while pResourceFileNameForDisplay blanks it.
    ''' </summary>
    Public ReadOnly Property pResourceFileNameShortForDisplay As String
        Get
            Dim result As String = ""
            Select Case _IsTypeKit
                Case True
                    result = ""
                Case Else
                    result = IO.Path.GetFileName(_ResourceFileName)
            End Select
            Return result
        End Get
    End Property
    Public ReadOnly Property pResourceFileName As String
        Get
            Return _ResourceFileName
        End Get
    End Property
    ''' <summary>
    ''' Blank when either _IsTypeKit or _IsMicrosoftStore is set, with _IsTypeKit checked first; the
    ''' full stored path is returned only when both are False.
    ''' </summary>
    Public ReadOnly Property pResourceFileNameForDisplay As String
        Get
            Dim result As String = ""
            Select Case _IsTypeKit
                Case True
                    result = ""
                Case Else
                    Select Case _IsMicrosoftStore
                        Case True
                            result = ""
                        Case Else
                            result = _ResourceFileName
                    End Select
            End Select
            Return result
        End Get
    End Property
    ''' <summary>
    ''' Zero for _IsTypeKit items once the constructor has finished normally.
    ''' </summary>
    Public ReadOnly Property pResourceFileNameSize As Long
        Get
            Return _ResourceFileNameSize
        End Get
    End Property

    Public ReadOnly Property pIsHidden As Boolean
        Get
            Return _IsHidden
        End Get
    End Property

    Public ReadOnly Property pIsSystem As Boolean
        Get
            Return _IsSystem
        End Get
    End Property

    Public ReadOnly Property pIsTypeKit As Boolean
        Get
            Return _IsTypeKit
        End Get
    End Property

    Public ReadOnly Property pIsMicrosoftStore As Boolean
        Get
            Return _IsMicrosoftStore
        End Get
    End Property

    Public ReadOnly Property pIsUserSpecific As Boolean
        Get
            Return _IsUserSpecific
        End Get
    End Property

    Public ReadOnly Property pIsValid As Boolean
        Get
            Return _IsValid
        End Get
    End Property

    ''' <summary>
    ''' May return Nothing rather than an empty string when the row had no vendor, since the
    ''' constructor copies the value without substitution.
    ''' </summary>
    Public ReadOnly Property pVendor As String
        Get
            Return _Vendor
        End Get
    End Property

    Public ReadOnly Property pAuthor As String
        Get
            Return _Author
        End Get
    End Property

    ''' <summary>
    ''' Returns the version text as cleaned by the constructor: the version word removed and
    ''' surrounding spaces trimmed.
    ''' </summary>
    Public ReadOnly Property pVersion As String
        Get
            Return _Version
        End Get
    End Property

    Public ReadOnly Property pWeightString As String
        Get
            Return _WeightString
        End Get
    End Property

    Public ReadOnly Property pEmbeddingString As String
        Get
            Return _EmbeddingString
        End Get
    End Property

    ''' <summary>
    ''' The style-flag getters below show this character for a set flag.
    ''' </summary>
    Private Const STYLE_FLAG_CHAR As String = "•"
    ''' <summary>
    ''' Exposes the bullet so callers can test a string getter's result against it instead of
    ''' repeating the literal.
    ''' </summary>
    Public ReadOnly Property pStyleFlagCharacter As String
        Get
            Return STYLE_FLAG_CHAR
        End Get
    End Property
    ''' <summary>
    ''' Each style property comes in two forms: this String one returns the bullet or an empty
    ''' string for display, and the matching Flag property returns the stored Boolean. IIf evaluates
    ''' both branches and returns Object, which is converted back to String on return.
    ''' </summary>
    Public ReadOnly Property pIsRegular As String
        Get
            Return IIf(_IsRegular, STYLE_FLAG_CHAR, "")
        End Get
    End Property
    Public ReadOnly Property pIsRegularFlag As Boolean
        Get
            Return _IsRegular
        End Get
    End Property
    Public ReadOnly Property pIsBold As String
        Get
            Return IIf(_IsBold, STYLE_FLAG_CHAR, "")
        End Get
    End Property
    Public ReadOnly Property pIsBoldFlag As Boolean
        Get
            Return _IsBold
        End Get
    End Property
    Public ReadOnly Property pIsItalic As String
        Get
            Return IIf(_IsItalic, STYLE_FLAG_CHAR, "")
        End Get
    End Property
    Public ReadOnly Property pIsItalicFlag As Boolean
        Get
            Return _IsItalic
        End Get
    End Property
    Public ReadOnly Property pIsStrikeThrough As String
        Get
            Return IIf(_IsStrikethrough, STYLE_FLAG_CHAR, "")
        End Get
    End Property
    Public ReadOnly Property pIsStrikeThroughFlag As Boolean
        Get
            Return _IsStrikethrough
        End Get
    End Property
    Public ReadOnly Property pIsUnderline As String
        Get
            Return IIf(_IsUnderline, STYLE_FLAG_CHAR, "")
        End Get
    End Property
    Public ReadOnly Property pIsUnderlineFlag As Boolean
        Get
            Return _IsUnderline
        End Get
    End Property
    ''' <summary>
    ''' The PANOSE getters return the already-cleaned strings; none of them re-filters at read time.
    ''' </summary>
    Public ReadOnly Property pPanoseFamily As String
        Get
            Return _PanoseFamily
        End Get
    End Property
    Public ReadOnly Property pPanoseSerif As String
        Get
            Return _PanoseSerif
        End Get
    End Property
    Public ReadOnly Property pPanoseWeight As String
        Get
            Return _PanoseWeight
        End Get
    End Property
    Public ReadOnly Property pPanoseProportion As String
        Get
            Return _PanoseProportion
        End Get
    End Property
    Public ReadOnly Property pPanoseContrast As String
        Get
            Return _PanoseContrast
        End Get
    End Property
    Public ReadOnly Property pPanoseStroke As String
        Get
            Return _PanoseStroke
        End Get
    End Property
    Public ReadOnly Property pPanoseArmStyle As String
        Get
            Return _PanoseArmStyle
        End Get
    End Property
    Public ReadOnly Property pPanoseLetterForm As String
        Get
            Return _PanoseLetterForm
        End Get
    End Property
    Public ReadOnly Property pPanoseMidline As String
        Get
            Return _PanoseMidline
        End Get
    End Property
    Public ReadOnly Property pPanoseXHeight As String
        Get
            Return _PanoseXHeight
        End Get
    End Property


#End Region

End Class
End Namespace
