' Builds a list of installed fonts from the machine-wide Fonts registry key, then matches those
' entries against font files and font names. ReadRegistry adds one cFontRegistryEntry for each
' non-empty registry value and stores the file path in full and in lower case. MarkMatch flags an
' entry whose file name turns up in a folder scan, and DumpUnmatched writes out the entries that
' stay unflagged. ReadFontNames fills each entry's face name, full name, format and icon from its
' font file. FindByFontName needs those names, since it compares them and claims the first
' unmatched entry that fits; the pIsMatched flag is the state all these methods share.
Imports Microsoft.Win32.Registry
Imports System.IO

Namespace WelteRia
''' <summary>
''' One font registration: the registry value name, the font file path, a match flag, and the names,
''' format, outline type and icon that ReadFontNames fills in. Until ReadFontNames runs, the names
''' are empty strings and the format and outline type keep their TrueType defaults.
''' </summary>
Public Class cFontRegistryEntry
    Private _KeyName As String = ""
    Private _Value As String = ""
    Private _IsMatched As Boolean = False
    Private _FaceName As String = ""
    Private _FullName As String = ""
    Private _OutlineType As FontOutlineType = FontOutlineType.TrueType
    Private _FontFileFormat As FontFileFormat = FontFileFormat.fmtTrueType

    Public Sub New()

    End Sub
    ''' <summary>
    ''' ReadRegistry uses this overload, passing the registry value name, the lower-cased full path
    ''' and False.
    ''' </summary>
    Public Sub New(ByVal pKeyName As String, ByVal pValue As String, ByVal pIsMatched As Boolean)
        _KeyName = pKeyName
        _Value = pValue
        _IsMatched = pIsMatched
    End Sub

    Public Property pKeyName() As String
        Get
            Return _KeyName
        End Get
        Set(ByVal value As String)
            _KeyName = value
        End Set
    End Property
    Public Property pValue() As String
        Get
            Return _Value
        End Get
        Set(ByVal value As String)
            _Value = value
        End Set
    End Property
    Public Property pIsMatched() As Boolean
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
        Set(value As String)
            _FaceName = value
        End Set
    End Property
    Public Property pFullName As String
        Get
            Return _FullName
        End Get
        Set(value As String)
            _FullName = value
        End Set
    End Property

    ''' <summary>
    ''' Set only by ReadFontNames, and only for the TrueType, Mac TrueType and OpenType file
    ''' formats; any other entry keeps the enum's default.
    ''' </summary>
    Private _FontType As FontType
    Public Property nFontType As FontType
        Get
            Return _FontType
        End Get
        Set(value As FontType)
            _FontType = value
        End Set
    End Property

    ''' <summary>
    ''' Chosen by ReadFontNames from the file format and outline type; it is left as it was for any
    ''' other format.
    ''' </summary>
    Private _Icon As FontDocumentIcon
    Public Property nIcon As FontDocumentIcon
        Get
            Return _Icon
        End Get
        Set(value As FontDocumentIcon)
            _Icon = value
        End Set
    End Property


    '= PROPERTY ===================================================================
    ReadOnly Property pIsTrueType() As Boolean
        Get
            Dim bIstrueType As Boolean = False
            Dim sFilename As String
            Dim sFileext As String = ""
            sFilename = _Value.ToLower
            sFileext = Path.GetExtension(sFilename)
            ' Only the extension of _Value counts, compared in lower case: "Arial.TTF" gives True,
            ' while ".otf" or ".ttc" give False, so ReadFontNames skips those files.
            If sFileext = ".ttf" Then
                bIstrueType = True
            Else
                bIstrueType = False
            End If
            Return bIstrueType
        End Get
    End Property

    '= PROPERTY ===========================================================
    '=
    '= Discussion
    '=   Normalized outline type for TrueType and Postscript fonts
    '=
    '======================================================================
    Public Property OutlineType() As FontOutlineType
        Get
            Return _OutlineType
        End Get
        Set(ByVal value As FontOutlineType)
            _OutlineType = value
        End Set
    End Property
    Public Property FontFileFormat() As FontFileFormat
        Get
            Return _FontFileFormat
        End Get
        Set(ByVal value As FontFileFormat)
            _FontFileFormat = value
        End Set
    End Property

    '= FUNCTIONS ==========================================================
    '=
    '= Discussion
    '=   read font names from the font file and put the info in
    '=   appropriate properties.
    '======================================================================
    Public Sub ReadFontNames()
        Dim oTrueTypeInfo As cTrueTypeInfo
        Dim sFontFilename As String
        Dim sFolder As String

        ' Files that pIsTrueType rejects are left untouched and keep their empty names and default
        ' format.
        Select Case pIsTrueType
            Case False

            Case Else
                oTrueTypeInfo = New cTrueTypeInfo
                sFontFilename = _Value

                sFolder = System.IO.Path.GetDirectoryName(sFontFilename)
                If sFolder.Length = 0 Then
                    'the value doesn't contain a path
                    'replace it with the actual folder name stored
                    'in modGlobals.
                    sFontFilename = Path.Combine(oGlobal.SystemFontFolder, sFontFilename)
                End If

                ' RefreshFontInfo is called after TrueTypeFile is set and before any of its
                ' results are copied into this entry.
                oTrueTypeInfo.TrueTypeFile = sFontFilename
                oTrueTypeInfo.RefreshFontInfo()
                _FaceName = oTrueTypeInfo.FaceName
                _FullName = oTrueTypeInfo.FullFamilyName
                _OutlineType = CType(oTrueTypeInfo.OutlineType, FontOutlineType)
                _FontFileFormat = oTrueTypeInfo.FileFormat

                ' Names are forced to "" when cTrueTypeInfo yields Nothing, because FindByFontName
                ' calls ToLower on them and would throw on Nothing.
                If IsNothing(_FaceName) Then
                    _FaceName = ""
                End If
                If IsNothing(_FullName) Then
                    _FullName = ""
                End If

                ' TrueType and Mac TrueType data get the TrueType icon, or the OpenType TT icon
                ' when the outlines are PostScript. OpenType files get the OpenType TT icon for
                ' TrueType outlines and the OpenType O icon for PostScript ones. Other formats
                ' change neither _FontType nor _Icon.
                Select Case _FontFileFormat
                    Case FontFileFormat.fmtTrueType, FontFileFormat.fmtMacTrueTypeNativeData
                        _FontType = FontType.TrueType
                        _Icon = FontDocumentIcon.TVB_TRUETYPE
                        Select Case _OutlineType
                            Case FontOutlineType.Ttf
                                _Icon = FontDocumentIcon.TVB_TRUETYPE
                            Case FontOutlineType.PostScript
                                _Icon = FontDocumentIcon.TVB_OPENTYPETT
                        End Select
                    ' No default icon is set in this branch, so an OpenType file with another
                    ' outline type keeps whatever icon the entry already had.
                    Case FontFileFormat.fmtOpenType
                        _FontType = FontType.OpenType
                        Select Case _OutlineType
                            Case FontOutlineType.Ttf
                                _Icon = FontDocumentIcon.TVB_OPENTYPETT
                            Case FontOutlineType.PostScript
                                _Icon = FontDocumentIcon.TVB_OPENTYPEO
                        End Select
                End Select
                oTrueTypeInfo = Nothing
        End Select
    End Sub
End Class

''' <summary>
''' Typed CollectionBase of cFontRegistryEntry objects kept in the order they were added; the
''' matching methods scan from the front, so the earlier of two fitting entries wins.
''' </summary>
Public Class cFontRegistry
    Inherits System.Collections.CollectionBase

    ''' <summary>
    ''' Returns the index the entry was placed at, which equals the Count before the call.
    ''' </summary>
    Public Function Add(ByVal pItem As cFontRegistryEntry) As Integer
        Dim N As Integer
        N = List.Add(pItem)
        Return N
    End Function

    ''' <summary>
    ''' The list does not shrink: the found slot is overwritten with a fresh blank entry, so Count
    ''' and the indexes of other entries stay the same. An entry that is not in the list changes
    ''' nothing.
    ''' </summary>
    Public Sub Remove(ByVal pItem As cFontRegistryEntry)
        Dim N As Integer
        N = IndexOf(pItem)
        If N > -1 Then
            List.Item(N) = New cFontRegistryEntry
        End If
    End Sub

    Public Function Contains(ByVal pItem As cFontRegistryEntry) As Boolean
        Return List.Contains(pItem)
    End Function

    ''' <summary>
    ''' cFontRegistryEntry does not override Equals, so IndexOf and Contains find the same object
    ''' instance, not an entry with equal fields.
    ''' </summary>
    Public Function IndexOf(ByVal pItem As cFontRegistryEntry) As Integer
        Return List.IndexOf(pItem)
    End Function

    Default Public Overloads Property Item(ByVal index As Integer) As cFontRegistryEntry
        Get
            Return CType(List.Item(index), cFontRegistryEntry)
        End Get
        Set(ByVal value As cFontRegistryEntry)
            List.Item(index) = CType(value, cFontRegistryEntry)
        End Set
    End Property

    ''' <summary>
    ''' Reads the Fonts key for the running platform family and adds one entry per value whose data
    ''' is non-empty. A value "Arial.TTF" becomes the system font folder joined with that name, all
    ''' in lower case. Existing entries are kept, so a second call adds duplicates.
    ''' </summary>
    Public Sub ReadRegistry()
        '- the true type fonts key -
        Dim hKey As Microsoft.Win32.RegistryKey
        Dim hSubKey As Microsoft.Win32.RegistryKey
        Dim sSubKeyName As String = ""
        Dim sKeyname As String
        Dim sValue As String
        Dim sTT1KeyName As String = ""
        Dim nPlatform As PlatformID

        nPlatform = Environment.OSVersion.Platform

        ' Only the Windows 9x and NT platform families set a key name here.
        Select Case nPlatform
            Case PlatformID.Win32Windows  '- Windows98/98SE/Me -
                sSubKeyName = "software\microsoft\windows\currentversion\fonts"
                sTT1KeyName = "SOFTWARE\Microsoft\Windows\CurrentVersion\Type 1 Installer\Type 1 Fonts"
            Case PlatformID.Win32NT
                sSubKeyName = "SOFTWARE\Microsoft\Windows NT\CurrentVersion\Fonts"
                sTT1KeyName = "SOFTWARE\Microsoft\Windows NT\CurrentVersion\Type 1 Installer\Type 1 Fonts"
        End Select

        ' LocalMachine comes from the imported Microsoft.Win32.Registry module, so this is
        ' HKEY_LOCAL_MACHINE, and the one-argument OpenSubKey opens the key read-only.
        hKey = LocalMachine
        hSubKey = hKey.OpenSubKey(sSubKeyName)
        For Each sKeyname In hSubKey.GetValueNames
            ' GetValue returns Object, and this assignment relies on late-bound conversion to
            ' String.
            sValue = hSubKey.GetValue(sKeyname)
            If sValue.Length > 0 Then

                Dim sFolder As String
                sFolder = System.IO.Path.GetDirectoryName(sValue)
                If sFolder.Length = 0 Then
                    'the value doesn't contain a path
                    'replace it with the actual folder name stored
                    'in modGlobals.
                    sValue = Path.Combine(oGlobal.SystemFontFolder, sValue)
                End If
                ' Lower-casing the whole path here is what lets MarkMatch compare file names with
                ' plain equality.
                Add(New cFontRegistryEntry(sKeyname, sValue.ToLower, False))
            End If
        Next
        hSubKey.Close()
    End Sub

    '= SUBROUTINE =========================================================
    '=
    '= Discussion
    '=   Loops through the registry entries and marks those that
    '=   have matches in the folder as matched
    '=
    '======================================================================
    Public Sub MarkMatch(ByVal pFilename As String)
        Dim sFilename As String = ""
        ' Only file names are compared, lower-cased on both sides, so "C:\Fonts\ARIAL.TTF" marks
        ' the entry whose path ends in "arial.ttf". Only the first entry with that name is
        ' flagged, whether or not it was already matched, and a name with no entry changes
        ' nothing.
        pFilename = pFilename.ToLower
        pFilename = Path.GetFileName(pFilename)
        For Each Item As cFontRegistryEntry In List
            If pFilename = Path.GetFileName(Item.pValue) Then
                Item.pIsMatched = True
                Exit For
            End If
        Next
    End Sub

    '= SUBROUTINE =========================================================
    '=
    '= Discussion
    '=   Print out font registry entries that are not matched
    '=   from the Fonts folder.
    '======================================================================
    Public Sub DumpUnmatched()

        ' Debug.WriteLine gives output only in builds with DEBUG defined. pFullName stays empty
        ' unless ReadFontNames ran for that entry.
        For Each Item As cFontRegistryEntry In List
            If Item.pIsMatched = False Then
                Debug.WriteLine(Item.pKeyName & " " & Item.pFullName)
            End If
        Next
    End Sub

    '= FUNCTION ===========================================================
    '=
    '= Discussion
    '=   Look for font in registery by name
    '======================================================================
    Public Function FindByFontName(ByVal pFontName As String, ByVal pFullname As String) As cFontRegistryEntry
        Dim oEntry As cFontRegistryEntry = Nothing
        ' Flagged entries are skipped and a hit gets flagged, so each entry is handed out at most
        ' once until its flag is cleared; repeated calls with one name return successive entries
        ' and then Nothing. Either argument may match either the face or the full name, and all
        ' comparisons ignore case. Entries that ReadFontNames never read can match only empty
        ' arguments, and passing Nothing for either argument throws on ToLower.
        pFontName = pFontName.ToLower
        pFullname = pFullname.ToLower
        For Each oItem As cFontRegistryEntry In List
            If oItem.pIsMatched = False Then
                If oItem.pFaceName.ToLower = pFontName Or _
                    oItem.pFullName.ToLower = pFontName Or _
                    oItem.pFaceName.ToLower = pFullname Or _
                    oItem.pFullName.ToLower = pFullname Then
                    oItem.pIsMatched = True
                    oEntry = oItem
                    Exit For
                End If
            End If
        Next
        Return oEntry
    End Function

End Class
End Namespace
