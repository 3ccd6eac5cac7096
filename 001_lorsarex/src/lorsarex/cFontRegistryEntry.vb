Option Explicit On


Imports System.IO
Imports System.Runtime.InteropServices

Namespace lorsarex


    ''' <summary>
    ''' class to manage information about a font given a row from the System Font Registry
    ''' </summary>
    Public Class cFontRegistryEntry

        ''' <summary>
        ''' the name of the font specified in the registry for a installed font
        ''' </summary>
        ''' <remarks>
        ''' e.g. Arial (TrueType); Times New Roman (TrueType)
        ''' </remarks>
        Dim _KeyName As String = ""
        ''' <summary>
        ''' the file name or relative path-file name in the registry where the font resides
        ''' </summary>
        Dim _Value As String = ""

        ''' <summary>
        ''' the face name as specified by the actual font file
        ''' </summary>
        ''' <remarks>
        ''' e.g. Arial; Times New Roman; etc.
        ''' </remarks>
        Dim _FaceName As String = ""

        ''' <summary>
        ''' the family name as specified by the actual font file
        ''' </summary>
        ''' <remarks>
        ''' e.g. Arial; Times New Roman; etc.
        ''' </remarks>
        Dim _FullName As String = ""

        ''' <summary>
        ''' flag to see which registry branch location in which the font resides
        ''' </summary>
        Dim _RegistrySection As eRegistrySection = eRegistrySection.Undefined
        ''' <summary>
        ''' flag to indicate that the function was matched to a file on disk
        ''' </summary>
        Dim _IsMatched As Boolean = False
        ''' <summary>
        ''' indicates whether this font was installed by the Windows Font Store
        ''' </summary>
        ''' <remarks>
        ''' will usually only be set for Windows 8 suported fonts with WOFF file extensions
        ''' only set if _Value has a WOFF file extension
        ''' </remarks>
        Dim _IsMicrosoftStore As Boolean = False

        ''' <summary>
        ''' the type outline of the font
        ''' </summary>
        Dim _OutlineType As fontindex.eFontOutlineType = fontindex.eFontOutlineType.TrueType

        ''' <summary>
        ''' the actual FontFileFormat per our ENUM
        ''' </summary>
        ''' <remarks>
        ''' most often, FontFileFormat will agree with fontindex.eFontOutlineType, but
        ''' this is not always the case...
        ''' </remarks>
        Dim _FontFileFormat As FontFileFormat = FontFileFormat.fmtTrueType

        ''' <summary>
        ''' our version of 'FontType'
        ''' </summary>
        Dim _FontType As eFontType
        ''' <summary>
        ''' our version of 'icon'
        ''' </summary>
        Dim _Icon As eFontDocumentIcon

        Public Sub New()
            MyBase.New()
        End Sub

        ''' <summary>
        ''' Sets only the key and value, leaving the matched, section and store flags as they are.
        ''' It can be called again to reassign an existing instance.
        ''' </summary>
        Public Sub xNew(ByVal pKeyName As String, pValue As String)
            _KeyName = pKeyName
            _Value = pValue
        End Sub

        ''' <summary>
        ''' Face name, full name, font type and icon keep their defaults until ReadFontNames fills
        ''' them.
        ''' </summary>
        Public Sub New(ByVal pKeyName As String, pValue As String, pIsMatched As Boolean, _
                       pRegistrySection As eRegistrySection, pIsMicrosoftStore As Boolean)
            MyBase.New()

            _KeyName = pKeyName
            _Value = pValue
            _IsMatched = pIsMatched
            _RegistrySection = pRegistrySection
            _IsMicrosoftStore = pIsMicrosoftStore
        End Sub


        Public Property pKeyName As String
            Get
                Return _KeyName
            End Get
            Set(ByVal Value As String)
                _KeyName = Value
            End Set
        End Property

        Public Property pValue As String
            Get
                Return _Value
            End Get
            Set(ByVal Value As String)
                _Value = Value
            End Set
        End Property

        Public Property pIsMatched As Boolean
            Get
                Return _IsMatched
            End Get
            Set(ByVal value As Boolean)
                _IsMatched = value
            End Set
        End Property

        Public Property pFaceName As String
            Get
                Return _FaceName
            End Get
            Set(ByVal Value As String)
                _FaceName = Value
            End Set
        End Property
        Public Property pFullName As String
            Get
                Return _FullName
            End Get
            Set(ByVal Value As String)
                _FullName = Value
            End Set
        End Property

        Public Property nFontType As eFontType
            Get
                Return _FontType
            End Get
            Set(ByVal Value As eFontType)
                _FontType = Value
            End Set
        End Property

        Public Property nIcon As eFontDocumentIcon
            Get
                Return _Icon
            End Get
            Set(ByVal Value As eFontDocumentIcon)
                _Icon = Value
            End Set
        End Property

        ''' <summary>
        ''' indicates whether the font resides in the Local Machine registry section
        ''' </summary>
        Public ReadOnly Property pIsLocalMachine As Boolean
            Get
                ' An Undefined section makes both pIsLocalMachine and pIsCurrentUser False.
                Return _RegistrySection = eRegistrySection.LocalMachine
            End Get
        End Property

        ''' <summary>
        ''' indicates whether the font resides in the Current User registry section
        ''' </summary>
        Public ReadOnly Property pIsCurrentUser As Boolean
            Get
                Return _RegistrySection = eRegistrySection.CurrentUser
            End Get
        End Property
        ''' <summary>
        ''' identifies the location of where the font resides in the registry
        ''' </summary>
        Public ReadOnly Property pRegistrySection As eRegistrySection
            Get
                Return _RegistrySection
            End Get
        End Property

        ''' <summary>
        ''' indicates whether the font resides in the Microsoft Font Store
        ''' </summary>
        Public ReadOnly Property pIsMicrosoftStore As Boolean
            Get
                Return _IsMicrosoftStore
            End Get
        End Property

        '******************************************************************

        ''' <summary>
        ''' indicates whether a file extension is either 'OTF' or 'TTF'
        ''' </summary>
        Public ReadOnly Property pExtensionIsOpenTypeOrTrueType As Boolean
            Get
                Dim bOK As Boolean = False

                ' _Value must not be Nothing, because ToLower runs outside the Try. Lower-casing
                ' lets "ARIAL.TTF" count.
                Dim lValue As String = _Value.ToLower
                Dim fileExtension As String = ""

                ' GetExtension throws on invalid path characters. That case is treated as having
                ' no extension, so the property gives False.
                Try
                    fileExtension = IO.Path.GetExtension(lValue)
                Catch ex As Exception
                    fileExtension = ""
                End Try

                ' Only .ttf and .otf qualify. Extensions such as .ttc or .woff give False, so
                ' ReadFontNames skips those entries.
                bOK = fileExtension = ".ttf" Or fileExtension = ".otf"

                Return bOK
            End Get
        End Property

        '******************************************************************

        ''' <summary>
        ''' the type of outline scheme used by this font
        ''' </summary>
        Public Property OutlineType As fontindex.eFontOutlineType
            Get
                Return _OutlineType
            End Get
            Set(ByVal value As fontindex.eFontOutlineType)
                _OutlineType = value
            End Set
        End Property

        ''' <summary>
        ''' the actual FontFileFormat per our ENUM
        ''' </summary>
        ''' <remarks>
        ''' most often, FontFileFormat will agree with fontindex.eFontOutlineType, but
        ''' this is not always the case...
        ''' </remarks>
        Public Property FontFileFormat As FontFileFormat
            Get
                Return _FontFileFormat
            End Get
            Set(ByVal value As FontFileFormat)
                _FontFileFormat = value
            End Set
        End Property

        '******************************************************************

        ''' <summary>
        ''' opens and reads the font's name table to populate the FaceName and FullFamilyName
        ''' </summary>
        Public Sub ReadFontNames(pIndexer As fontindex.cFontIndexer)
            ' Entries without a .ttf or .otf extension keep their names, type and icon unchanged.
            If Not pExtensionIsOpenTypeOrTrueType Then Return
            Dim fr As fontindex.cFontIndexRow = Nothing
            Dim pFQN As String = _Value
            Dim fldr As String = IO.Path.GetDirectoryName(pFQN)
            Dim bError As Boolean = False

            'if the pFQN does not have a folder, then this is a relative path AND it must be in the %SystemRoot%\Fonts folder
            If fldr.Length = 0 Then
                ' A bare file name such as "arial.ttf" is taken from the system font folder. A
                ' value with any folder part, relative or absolute, is used as given.
                pFQN = IO.Path.Combine(oGlobal.SystemFontFolder, pFQN)
            End If

            ' A Nothing result or a row that is not Valid leaves every field as it was.
            fr = pIndexer.mFindFile(pFQN, False, False, bError)

            If fr Is Nothing Then Return

            If fr.IsValid <> fontindex.eFontValid.IsValid Then Return

            ' These four fields are replaced together, and only from a valid row.
            _FaceName = fr.FaceName
            _FullName = fr.FullFamilyName
            _OutlineType = fr.OutlineType
            _FontFileFormat = fr.FileFormat

            ' Nothing names become "" so callers such as FontIsHidden can call string methods on
            ' them.
            If IsNothing(_FaceName) Then
                _FaceName = ""
            End If

            If IsNothing(_FullName) Then
                _FullName = ""
            End If

            ' fmtNone and any format not listed leave the type and icon unchanged.
            Select Case _FontFileFormat
                Case FontFileFormat.fmtNone
                Case FontFileFormat.fmtTrueType, FontFileFormat.fmtTrueTypeCollection
                    _FontType = eFontType.TrueType
                    _Icon = eFontDocumentIcon.TVB_TRUETYPE
                    ' TrueType and collection files get the TrueType icon unless the outline is
                    ' Postscript, which gives TVB_OPENTYPETT.
                    Select Case _OutlineType
                        Case fontindex.eFontOutlineType.TrueType
                            _Icon = eFontDocumentIcon.TVB_TRUETYPE
                        Case fontindex.eFontOutlineType.Postscript
                            _Icon = eFontDocumentIcon.TVB_OPENTYPETT
                    End Select
                Case FontFileFormat.fmtOpenType
                    _FontType = eFontType.OpenType
                    ' An OpenType outline other than TrueType or Postscript sets the type but
                    ' keeps the previous icon.
                    Select Case _OutlineType
                        Case fontindex.eFontOutlineType.TrueType
                            _Icon = eFontDocumentIcon.TVB_OPENTYPETT
                        Case fontindex.eFontOutlineType.Postscript
                            _Icon = eFontDocumentIcon.TVB_OPENTYPEO
                    End Select
            End Select

        End Sub


    End Class

End Namespace
