' Loads the Windows font registrations into a searchable list and answers lookups by registry
' name, file name or embedded font name. cFontRegistry reads the machine Fonts key first, then the
' current user's Fonts key and each of its subkeys. For every registry value it keeps the name,
' the name in lowercase and the data in three parallel arrays, but adds a list entry only when the
' data is non-empty. FindByFontName relies on this shared order to turn an array slot into a list
' index. MarkMatch and FindByEmbeddedFontName set pIsMatched, and mRefresh later reads embedded
' names only for entries that are still unmatched. cFontRegistryType1 separately caches the Type 1
' font section, storing each font's three parts joined by "|", so the PFB file can be found by
' font name.
Imports Microsoft.Win32

Namespace lorsarex
''' <summary>
''' The list and the three arrays are filled in the same pass. So list entry n is the nth array slot
''' whose value is non-empty, and mListIndex depends on that.
''' </summary>
Public Class cFontRegistry
    Inherits List(Of cFontRegistryEntry)
    ''' <summary>
    ''' There is one slot per registry value, including values with empty data, in read order:
    ''' machine values, then user values, then the values of each user subkey.
    ''' </summary>
    Private aKeys() As String = {}, aKeysLower() As String = {}, aValues() As String = {}
    ''' <summary>
    ''' Created by the first mReadEmbeddedFontNames call and reused on every later refresh.
    ''' </summary>
    Private _FontIndexer As lorsarex.fontindex.cFontIndexer = Nothing

    ''' <summary>
    ''' Taken by the reads of the fonts keys that run beside one another (a folder's fonts, the
    ''' installed fonts, the Font Registry Editor). Under Mono every handle opened read-only on a key
    ''' is one entry, so closing one, on any thread, ends the others: GetValue then gives Nothing.
    ''' </summary>
    Friend Shared ReadOnly RegistryReadLock As New Object

    ''' <summary>
    ''' Machine values must be read before user values, because mReadRegistry replaces the arrays
    ''' while mReadUserRegistry only appends to them. Embedded names are not read here.
    ''' </summary>
    Public Sub New()
        Me.Clear()
        SyncLock RegistryReadLock
            Call mReadRegistry()
            Call mReadUserRegistry()
        End SyncLock
    End Sub

    ''' <summary>
    ''' Same two reads as the constructor. The optional embedded-name pass runs after the registry
    ''' lock is released.
    ''' </summary>
    Public Sub mRefresh(pReadFontNamesFromDatabase As Boolean)
        Me.Clear()
        SyncLock RegistryReadLock
            Call mReadRegistry()
            Call mReadUserRegistry()
        End SyncLock
        If pReadFontNamesFromDatabase Then
            Call mReadEmbeddedFontNames()
        End If
    End Sub

    ''' <summary>
    ''' Opens the index on every call. Entries already set by MarkMatch or FindByEmbeddedFontName
    ''' are skipped, as are entries whose extension is not OpenType or TrueType.
    ''' </summary>
    Private Sub mReadEmbeddedFontNames()
        If _FontIndexer Is Nothing Then
            _FontIndexer = New lorsarex.fontindex.cFontIndexer(False)
        End If
        _FontIndexer.mOpenIndex()
        For Each loFontRegistryEntry In Me
            If loFontRegistryEntry.pIsMatched = False And loFontRegistryEntry.pExtensionIsOpenTypeOrTrueType Then
                loFontRegistryEntry.ReadFontNames(_FontIndexer)
            End If
        Next
    End Sub

    ''' <summary>
    ''' Appends the current user's font values, and then the values of each subkey, to the arrays
    ''' and the list. It must run after mReadRegistry so that the appended slots follow the machine
    ''' slots.
    ''' </summary>
    Private Sub mReadUserRegistry()
        Dim lsFontRegistry As String = "SOFTWARE\Microsoft\Windows NT\CurrentVersion\Fonts"
        Dim lsFontsList() As String, lsSubKeysList() As String
        Dim lsValueName As String = ""
        Dim lsValue As String = ""
        Dim lsKey As String = ""
        Dim loKeyBase As RegistryKey
        Dim loKeyExt As RegistryKey
        Dim liCount As Integer = -1
        Dim liBound As Integer

        loKeyBase = Registry.CurrentUser
        loKeyExt = loKeyBase.OpenSubKey(lsFontRegistry)

        ' A user with no Fonts key adds nothing, and the arrays keep the machine slots.
        If loKeyExt Is Nothing Then
            Exit Sub
        End If

        liCount = loKeyExt.ValueCount - 1
        lsFontsList = loKeyExt.GetValueNames()
        For Each lsKey In lsFontsList
            lsValueName = lsKey
            lsValue = CStr(loKeyExt.GetValue(lsValueName))

            ' GetUpperBound is -1 on an empty array, so the first appended value lands in slot 0.
            ' Each value grows all three arrays by one slot.
            liBound = aKeys.GetUpperBound(0) + 1
            ReDim Preserve aKeys(liBound)
            ReDim Preserve aKeysLower(liBound)
            ReDim Preserve aValues(liBound)

            aKeys(liBound) = lsKey
            aKeysLower(liBound) = lsKey.ToLower
            aValues(liBound) = lsValue
            ' An empty value still takes an array slot but gets no list entry, which is exactly
            ' the case mListIndex skips when counting.
            If lsValue.Length > 0 Then
                Add(New cFontRegistryEntry(lsValueName, lsValue, False, eRegistrySection.CurrentUser, False))
            End If
        Next

        liCount = loKeyExt.SubKeyCount - 1
        ' The subkey names are captured before the parent handle is closed, because each subkey is
        ' then reopened by its full path from CurrentUser.
        lsSubKeysList = loKeyExt.GetSubKeyNames()
        loKeyExt.Close()
        For Each lsKey In lsSubKeysList
            lsValueName = ""
            lsValue = ""
            lsKey = lsFontRegistry + "\" + lsKey
            loKeyExt = loKeyBase.OpenSubKey(lsKey)
            lsFontsList = loKeyExt.GetValueNames()
            For Each lsValueName In lsFontsList
                lsValue = CStr(loKeyExt.GetValue(lsValueName))

                liBound = aKeys.GetUpperBound(0) + 1
                ReDim Preserve aKeys(liBound)
                ReDim Preserve aKeysLower(liBound)
                ReDim Preserve aValues(liBound)

                aKeys(liBound) = lsValueName
                aKeysLower(liBound) = lsValueName.ToLower
                aValues(liBound) = lsValue
                If lsValue.Length > 0 Then
                    ' The last argument is True here and False for values read directly under the
                    ' Fonts key, which marks the entry as coming from a subkey.
                    Add(New cFontRegistryEntry(lsValueName, lsValue, False, eRegistrySection.CurrentUser, True))
                End If
            Next
            loKeyExt.Close()
        Next

    End Sub

    ''' <summary>
    ''' Fills the arrays from the machine Fonts key, sizing them to its value count. If the key
    ''' cannot be opened, the resulting exception is caught and nothing is added.
    ''' </summary>
    Private Sub mReadRegistry()
        Dim lsFontRegistry As String = "SOFTWARE\Microsoft\Windows NT\CurrentVersion\Fonts"
        Dim lsFontRegType1 As String = "SOFTWARE\Microsoft\Windows NT\CurrentVersion\Type 1 Installer\Type 1 Fonts"
        Dim lsFontsList() As String
        Dim lsValueName As String = ""
        Dim lsValue As String = ""
        Dim loKeyBase As RegistryKey
        Dim loKeyExt As RegistryKey
        Dim liCount As Integer = -1
        Dim liIndex As Integer = -1

        Try
            ' Win32Windows uses the "windows" path. Any other platform keeps the "Windows NT" path
            ' set above.
            Select Case Environment.OSVersion.Platform
                Case PlatformID.Win32Windows
                    lsFontRegistry = "software\microsoft\windows\currentversion\fonts"
                    lsFontRegType1 = "SOFTWARE\Microsoft\Windows\CurrentVersion\Type 1 Installer\Type 1 Fonts"
                Case PlatformID.Win32NT
                    lsFontRegistry = "SOFTWARE\Microsoft\Windows NT\CurrentVersion\Fonts"
                    lsFontRegType1 = "SOFTWARE\Microsoft\Windows NT\CurrentVersion\Type 1 Installer\Type 1 Fonts"
            End Select

            loKeyBase = Registry.LocalMachine
            loKeyExt = loKeyBase.OpenSubKey(lsFontRegistry)
            liCount = loKeyExt.ValueCount - 1
            ' ReDim without Preserve throws away earlier contents, which is what resets the arrays
            ' on each refresh.
            ReDim aKeys(liCount)
            ReDim aKeysLower(liCount)
            ReDim aValues(liCount)
            lsFontsList = loKeyExt.GetValueNames()
            For Each lsKey As String In lsFontsList
                lsValueName = lsKey
                lsValue = CStr(loKeyExt.GetValue(lsValueName))
                ' liIndex starts at -1, so the first value goes into slot 0 and the slots stay in
                ' step with GetValueNames.
                liIndex += 1
                aKeys(liIndex) = lsKey
                aKeysLower(liIndex) = lsKey.ToLower
                aValues(liIndex) = lsValue
                If lsValue.Length > 0 Then
                    Add(New cFontRegistryEntry(lsValueName, lsValue, False, eRegistrySection.LocalMachine, False))
                End If
            Next
            loKeyExt.Close()
        Catch ex As Exception
        End Try

    End Sub

    ''' <summary>
    ''' Compares file names without their folders, ignoring case, and marks only the first entry
    ''' that matches. For example, "C:\Fonts\ARIAL.TTF" matches an entry whose data is "arial.ttf"
    ''' or "D:\x\Arial.ttf".
    ''' </summary>
    Public Sub MarkMatch(pFilename As String)
        Dim lsName As String = ""

        pFilename = pFilename.ToLower
        pFilename = IO.Path.GetFileName(pFilename)
        For Each loCF In Me
            If pFilename = IO.Path.GetFileName(loCF.pValue).ToLower Then
                loCF.pIsMatched = True
                Exit For
            End If
        Next
    End Sub

    ''' <summary>
    ''' Writes the key name and full name of each unmatched entry to the debug output.
    ''' </summary>
    Public Sub DumpUnmatched()
        For Each loCF In Me
            If loCF.pIsMatched = False Then
                Debug.WriteLine(loCF.pKeyName + " " + loCF.pFullName)
            End If
        Next

    End Sub

    ''' <summary>
    ''' Returns Nothing for any font type other than Type 1, TrueType or OpenType, and also when no
    ''' candidate name is found.
    ''' </summary>
    Public Function FindByFontName(pFontFullName As String, pFontType As eFontType, poAtm As cATM, Optional ByRef pIniEntry As String = "") As cFontRegistryEntry
        Dim loOut As cFontRegistryEntry = Nothing
        Dim lsValue As String = ""
        Dim liIndex As Integer = -1
        Dim lasTryFonts() As String = {pFontFullName, pFontFullName, pFontFullName, pFontFullName}
        Dim lasCompareFonts() As String = {"", "", "", ""}

        ' For Type 1, the entry is built from the cATM INI text and is neither taken from nor
        ' added to the list. The result is Nothing when that text is empty.
        If pFontType = eFontType.Type1 Then
            lsValue = poAtm.GetRawINIentry(pFontFullName)
            If lsValue.Length > 0 Then
                loOut = New cFontRegistryEntry(pFontFullName, lsValue, True, eRegistrySection.LocalMachine, False)
            End If
            Return loOut
        ElseIf pFontType = eFontType.TrueType Or pFontType = eFontType.OpenType Then

            ' Some faces that live in font collections or shared files are mapped straight to a
            ' file. FindByFileName compares the whole registry value, so these names only match
            ' when the registry data is that bare file name.
            Dim lsFontName As String = pFontFullName.ToLower
            If lsFontName = "Bahnschrift Bold".ToLower Or lsFontName = "Bahnschrift Bold Condensed".ToLower Or lsFontName = "Bahnschrift Bold SemiCondensed".ToLower Then
                loOut = FindByFileName("bahnschrift.ttf")
            ElseIf lsFontName = "Bahnschrift Condensed".ToLower Or lsFontName = "Bahnschrift Regular".ToLower Or lsFontName = "Bahnschrift SemiCondensed".ToLower Then
                loOut = FindByFileName("bahnschrift.ttf")
            ElseIf lsFontName = "Bahnschrift Light".ToLower Or lsFontName = "Bahnschrift Light Condensed".ToLower Or lsFontName = "Bahnschrift Light SemiCondensed".ToLower Then
                loOut = FindByFileName("bahnschrift.ttf")
            ElseIf lsFontName = "Bahnschrift SemiBold".ToLower Or lsFontName = "Bahnschrift SemiBold Condensed".ToLower Or lsFontName = "Bahnschrift SemiBold SemiCondensed".ToLower Then
                loOut = FindByFileName("bahnschrift.ttf")
            ElseIf lsFontName = "Bahnschrift SemiLight".ToLower Or lsFontName = "Bahnschrift SemiLight Condensed".ToLower Or lsFontName = "Bahnschrift SemiLight SemiCondensed".ToLower Then
                loOut = FindByFileName("bahnschrift.ttf")
            ElseIf lsFontName = "Yu Gothic Bold".ToLower Or lsFontName = "Yu Gothic UI Semibold".ToLower Or lsFontName = "Yu Gothic UI Bold".ToLower Then
                loOut = FindByFileName("YuGothB.ttc")
            ElseIf lsFontName = "Yu Gothic Light".ToLower Or lsFontName = "Yu Gothic UI Light".ToLower Then
                loOut = FindByFileName("YuGothL.ttc")
            ElseIf lsFontName = "Yu Gothic Medium".ToLower Or lsFontName = "Yu Gothic UI Regular".ToLower Then
                loOut = FindByFileName("YuGothM.ttc")
            ElseIf lsFontName = "Yu Gothic Regular".ToLower Or lsFontName = "Yu Gothic UI Semilight".ToLower Then
                loOut = FindByFileName("YuGothR.ttc")
            ElseIf lsFontName = "Sitka Small".ToLower Or lsFontName = "Sitka Text".ToLower Or lsFontName = "Sitka Subheading".ToLower Or lsFontName = "Sitka Heading".ToLower Or lsFontName = "Sitka Display".ToLower Or lsFontName = "Sitka Banner".ToLower Then
                loOut = FindByFileName("sitka.ttc")
            ElseIf lsFontName = "Sitka Small Bold".ToLower Or lsFontName = "Sitka Text Bold".ToLower Or lsFontName = "Sitka Subheading Bold".ToLower Or lsFontName = "Sitka Heading Bold".ToLower Or lsFontName = "Sitka Display Bold".ToLower Or lsFontName = "Sitka Banner Bold".ToLower Then
                loOut = FindByFileName("sitkab.ttc")
            ElseIf lsFontName = "Sitka Small Bold Italic".ToLower Or lsFontName = "Sitka Text Bold Italic".ToLower Or lsFontName = "Sitka Subheading Bold Italic".ToLower Or lsFontName = "Sitka Heading Bold Italic".ToLower Or lsFontName = "Sitka Display Bold Italic".ToLower Or lsFontName = "Sitka Banner Bold Italic".ToLower Then
                loOut = FindByFileName("sitkaz.ttc")
            ElseIf lsFontName = "Sitka Small Italic".ToLower Or lsFontName = "Sitka Text Italic".ToLower Or lsFontName = "Sitka Subheading Italic".ToLower Or lsFontName = "Sitka Heading Italic".ToLower Or lsFontName = "Sitka Display Italic".ToLower Or lsFontName = "Sitka Banner Italic".ToLower Then
                loOut = FindByFileName("sitkai.ttc")
            ElseIf lsFontName = "Microsoft JhengHei".ToLower Or lsFontName = "Microsoft JhengHei UI".ToLower Then
                loOut = FindByFileName("msjh.ttc")
            ElseIf lsFontName = "Microsoft JhengHei Bold".ToLower Or lsFontName = "Microsoft JhengHei UI Bold".ToLower Then
                loOut = FindByFileName("msjhbd.ttc")
            ElseIf lsFontName = "Microsoft JhengHei Light".ToLower Or lsFontName = "Microsoft JhengHei UI Light".ToLower Then
                loOut = FindByFileName("msjhl.ttc")
            ElseIf lsFontName = "Microsoft YaHei".ToLower Or lsFontName = "Microsoft YaHei UI".ToLower Then
                loOut = FindByFileName("msyh.ttc")
            ElseIf lsFontName = "Microsoft YaHei Bold".ToLower Or lsFontName = "Microsoft YaHei UI Bold".ToLower Then
                loOut = FindByFileName("msyhbd.ttc")
            ElseIf lsFontName = "Microsoft YaHei Light".ToLower Or lsFontName = "Microsoft YaHei UI Light".ToLower Then
                loOut = FindByFileName("msyhl.ttc")
            ElseIf lsFontName = "iskoolapota-bold" Then
                loOut = FindByFileName("iskpotab.ttf")
            ElseIf lsFontName = "cambria" Then
                loOut = FindByFileName("cambria.ttc")
            ElseIf lsFontName = "cambria math" Then
                loOut = FindByFileName("cambria.ttc")
            ElseIf lsFontName = "simsun" Or lsFontName = "nsimsun" Or lsFontName = "simsun-pua" Then
                loOut = FindByFileName("simsun.ttc")
            ElseIf lsFontName = "batang" Or lsFontName = "batangche" Or lsFontName = "gungsuh" Or lsFontName = "gungsuhche" Then
                loOut = FindByFileName("batang.ttc")
            ElseIf lsFontName = "dotum" Or lsFontName = "dotumche" Or lsFontName = "gulim" Or lsFontName = "gulimche" Then
                loOut = FindByFileName("gulim.ttc")
            ElseIf lsFontName = "meiryo" Or lsFontName = "meiryo ui" Then
                loOut = FindByFileName("meiryo.ttc")
            ElseIf lsFontName = "ms gothic" Or lsFontName = "ms pgothic" Or lsFontName = "ms ui gothic" Then
                loOut = FindByFileName("msgothic.ttc")
            ElseIf lsFontName = "ms mincho" Or lsFontName = "ms pmincho" Then
                loOut = FindByFileName("msmincho.ttc")
            ElseIf lsFontName = "mingliu" Or lsFontName = "pmingliu" Or lsFontName = "mingliu_hkscs" Then
                loOut = FindByFileName("mingliu.ttc")
            ElseIf lsFontName = "mingliu_hkscs-extb" Or lsFontName = "mingliu-extb" Or lsFontName = "pmingliu-extb" Then
                loOut = FindByFileName("mingliub.ttc")
            End If

            ' A mapped face that is not found falls through to the registry-key search below.
            If loOut IsNot Nothing Then
                Return loOut
            Else

                If pFontType = eFontType.TrueType Then

                    ' For example, TrueType "Arial" tries "Arial (TrueType)", "Arial (True Type)",
                    ' "Arial(TrueType)" and then "Arial". If the name already contains "TrueType",
                    ' all four tries are the name itself.
                    If InStr(pFontFullName, "TrueType") <= 0 Then
                        lasTryFonts(0) = pFontFullName + " (TrueType)"
                        lasTryFonts(1) = pFontFullName + " (True Type)"
                        lasTryFonts(2) = pFontFullName + "(TrueType)"
                        lasTryFonts(3) = pFontFullName
                    End If

                ElseIf pFontType = eFontType.OpenType Then

                    If InStr(pFontFullName, "OpenType") <= 0 Then
                        lasTryFonts(0) = pFontFullName + " (OpenType)"
                        lasTryFonts(1) = pFontFullName + " (TrueType)"
                        lasTryFonts(2) = pFontFullName + " (True Type)"
                        lasTryFonts(3) = pFontFullName
                    End If

                End If

                ' Tried in order; the first key found wins. The found array index is converted
                ' to the list index by skipping values that got no list entry.
                For Each lsFont In lasTryFonts
                    ' Array.IndexOf returns the first matching slot, so a machine key wins over a
                    ' user key with the same name. A slot with empty data is passed over for the
                    ' next candidate.
                    liIndex = Array.IndexOf(aKeysLower, lsFont.ToLower)
                    If liIndex > -1 AndAlso Len(aValues(liIndex)) > 0 Then
                        loOut = Me(mListIndex(liIndex))
                        Exit For
                    End If
                Next
                Return loOut
            End If

        End If

        Return loOut
    End Function

    ''' <summary>
    ''' Counts the non-empty values before the given slot. For example, with values {"a.ttf", "",
    ''' "b.ttf"}, slot 2 gives 1: slot 0 counts and slot 1 does not, so the result is the list entry
    ''' for "b.ttf".
    ''' </summary>
    Private Function mListIndex(piArrayIndex As Integer) As Integer
        Dim liOut As Integer = 0
        For liI As Integer = 0 To piArrayIndex - 1
            If Len(aValues(liI)) > 0 Then
                liOut += 1
            End If
        Next
        Return liOut
    End Function

    ''' <summary>
    ''' Compares both the face name and the full name of each entry, ignoring case, against both
    ''' arguments. The first hit is marked matched before it is returned, so this lookup also feeds
    ''' the unmatched filter in mReadEmbeddedFontNames.
    ''' </summary>
    Public Function FindByEmbeddedFontName(pFontName As String, pFullname As String) As cFontRegistryEntry
        Dim loOut As cFontRegistryEntry = Nothing

        pFontName = pFontName.ToLower
        pFullname = pFullname.ToLower

        For Each loFontRegistryEntry In Me
            If loFontRegistryEntry.pFaceName.ToLower = pFontName Or loFontRegistryEntry.pFullName.ToLower = pFontName Or loFontRegistryEntry.pFaceName.ToLower = pFullname Or loFontRegistryEntry.pFullName.ToLower = pFullname Then
                loFontRegistryEntry.pIsMatched = True
                loOut = loFontRegistryEntry
                Exit For
            End If
        Next
        Return loOut
    End Function

    ''' <summary>
    ''' Matches the whole registry value, folder included, ignoring case. List.Find returns the
    ''' first such entry, or Nothing when there is none.
    ''' </summary>
    Public Function FindByFileName(pFile As String) As cFontRegistryEntry
        Return Me.Find(Function(loEntry As cFontRegistryEntry) loEntry.pValue.ToLower = pFile.ToLower)
    End Function
End Class

''' <summary>
''' Caches the Type 1 font section that GetFontRegistrySectionType1 returns, as parallel arrays of
''' name, lowercase name and joined value.
''' </summary>
Public Class cFontRegistryType1
    Private aKeys(), aKeysLower(), aValues() As String
    ''' <summary>
    ''' These are the positions of the three parts inside each multi-string registry value, in the
    ''' order they are joined with "|".
    ''' </summary>
    Private Const INDEX_T As Integer = 0
    Private Const INDEX_PFM As Integer = 1
    Private Const INDEX_PFB As Integer = 2

    ''' <summary>
    ''' Set to False at the start of every RefreshCache and to True only after a full read. It stays
    ''' False when the section cannot be opened.
    ''' </summary>
    Private _CacheIsValid As Boolean = False
    Public ReadOnly Property CacheIsValid As Boolean
        Get
            Return _CacheIsValid
        End Get
    End Property
    ''' <summary>
    ''' pKeys and pValues are indexed by the same slot, so a slot found in aKeysLower gives the
    ''' matching name and value.
    ''' </summary>
    Default Public ReadOnly Property pKeys(pIndex) As String
        Get
            Return aKeys(pIndex)
        End Get
    End Property
    Public ReadOnly Property pValues(pIndex) As String
        Get
            Return aValues(pIndex)
        End Get
    End Property

    ''' <summary>
    ''' Returns the text after the last "|". For example, "x|a.pfm|a.pfb" gives "a.pfb". A value
    ''' stored as "" gives "".
    ''' </summary>
    Public ReadOnly Property pPfbFromValue(pIndex) As String
        Get
            Dim lsOut As String = ""
            Dim lsValue As String = aValues(pIndex)
            Dim liIndex As Integer = -1

            liIndex = lsValue.LastIndexOf("|")
            If liIndex > -1 Then
                lsOut = lsValue.Substring(liIndex + 1)
            End If
            Return lsOut
        End Get
    End Property


    ''' <summary>
    ''' Returns 0 while the arrays have never been filled, because they stay Nothing until the first
    ''' successful RefreshCache.
    ''' </summary>
    Public ReadOnly Property pKeyCount As Integer
        Get
            Dim liOut As Integer = 0
            If Me.aKeys IsNot Nothing Then
                liOut = Me.aKeys.Length
            End If
            Return liOut
        End Get
    End Property

    ''' <summary>
    ''' Reads the section at once. Check CacheIsValid to know whether it was found.
    ''' </summary>
    Public Sub New()
        Call RefreshCache()
    End Sub

    ''' <summary>
    ''' Hyphens in both names become spaces, ignoring case, and the full name is tried before the
    ''' face name. The result is Nothing when there is no cache or no match, and "" when the matched
    ''' value was unreadable.
    ''' </summary>
    Public Function FindbyPfbByFontName(pFullName As String, pFaceName As String) As String
        Dim lsOut As String = Nothing
        Dim lsFullName As String = pFullName.ToLower
        Dim lsFaceName As String = pFaceName.ToLower
        Dim liIndex As Integer = -1

        lsFullName = Replace(lsFullName, "-", " ")
        lsFaceName = Replace(lsFaceName, "-", " ")

        ' aKeysLower is Nothing until RefreshCache has read the section at least once.
        If aKeysLower Is Nothing Then
            Return lsOut
        End If
        liIndex = Array.IndexOf(aKeysLower, lsFullName)
        If liIndex = -1 Then
            liIndex = Array.IndexOf(aKeysLower, lsFaceName)
        End If

        If liIndex > -1 Then
            lsOut = Me.pPfbFromValue(liIndex)
        End If

        Return lsOut
    End Function

    ''' <summary>
    ''' The arrays are resized to the current value count and fully rewritten. If the section is
    ''' missing, the method leaves before touching them.
    ''' </summary>
    Public Sub RefreshCache()
        Dim loKeyType1 As RegistryKey = Nothing
        Dim lsFontsList() As String
        Dim lasValue() As String
        Dim liCount As Integer = -1
        Dim lsKey As String = ""
        Dim liIndex As Integer = -1

        _CacheIsValid = False
        loKeyType1 = GetFontRegistrySectionType1()
        If IsNothing(loKeyType1) Then
            Exit Sub
        End If

        liCount = loKeyType1.ValueCount - 1
        ReDim aKeys(liCount)
        ReDim aKeysLower(liCount)
        ReDim aValues(liCount)
        lsFontsList = loKeyType1.GetValueNames()
        For Each lsKey In lsFontsList
            ' Each value is read as a multi-string, that is, an array of strings.
            lasValue = CType(loKeyType1.GetValue(lsKey), String())
            liIndex += 1
            aKeys(liIndex) = lsKey
            aKeysLower(liIndex) = lsKey.ToLower
            ' A value with fewer than three parts, or one that is Nothing, makes the indexing
            ' throw. The slot is then stored as "", so pPfbFromValue gives "" for it.
            Try
                aValues(liIndex) = lasValue(INDEX_T) + _
                "|" + lasValue(INDEX_PFM) + _
                "|" + lasValue(INDEX_PFB)
            Catch ex As Exception
                aValues(liIndex) = ""
            End Try
        Next
        loKeyType1.Close()
        _CacheIsValid = True
    End Sub

End Class

End Namespace
