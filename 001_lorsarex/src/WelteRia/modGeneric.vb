' Helper routines for font list views: they count checked or selected rows, classify the fonts
' behind those rows, and check rows by attribute or by file name. Each row's Tag holds an integer
' ID, which is looked up in a cFontFamilyCollection to reach the font's type, weight, italic flag,
' install status and file path. One rule runs through the counters: checked rows form the working
' set, and selected rows count only when no row is checked. The counters that take ByRef tallies
' add to them without resetting them, so callers start them at zero.
Option Strict Off
Option Explicit On

Namespace WelteRia
Module modGeneric
	Public Const WindowsColors As Integer = 1
	Public Const UserColors As Integer = 2

	
	Public Sub SetFormFont(ByVal pForm As System.Windows.Forms.Form, ByVal pFontName As String)
		
		Exit Sub
		
		'5/13/2011 - we used to apply a font to the entire form, now we no longer do this
		
	End Sub
	
	
	Public Function GetNameFromByteArray(ByVal src() As Byte) As String
		
		Dim sReturn As String
		
		sReturn = ""
		
		GetNameFromByteArray = sReturn
		
	End Function
	
	
	Public Function xxxTrimPath(ByVal pFullPath As String) As String
		'A little more robust version of InStrRev for directories
		Dim i As Integer
		' The "\" argument is converted to a character array, so this finds the last backslash, or
		' gives -1 when there is none.
		i = pFullPath.LastIndexOfAny("\")
		' Step past the backslash; with none, -1 becomes 0 and the whole string is returned.
		' Example: "C:\Fonts\arial.ttf" gives index 8, start 9, result "arial.ttf"; a trailing
		' backslash gives an empty string.
		i = i + 1
		xxxTrimPath = pFullPath.Substring(i, pFullPath.Length - i)
	End Function
	
	Public Enum ListViewSelectionType
		NoRestrictions = 0
		[Only] = 1
	End Enum
	
	''' <summary>
	''' Returns True as soon as any item is checked; a row that is only selected does not count, and
	''' an empty list gives False.
	''' </summary>
	Public Function lvAtLeastOneSelected(ByVal pLV As System.Windows.Forms.ListView) As Boolean
		
		Dim tempLi As System.Windows.Forms.ListViewItem
		
		lvAtLeastOneSelected = False
		For Each tempLi In pLV.Items
			If tempLi.Checked Then
				lvAtLeastOneSelected = True
				Exit For
			End If
		Next tempLi
		
	End Function
	
	''' <summary>
	''' With the flag set, a row counts when it is checked, or when it is selected while no row is
	''' checked. So 2 checked plus 3 only-selected rows gives 2, and 0 checked with 3 selected gives
	''' 3. Without the flag only checked rows count, which matches CheckedItems.Count.
	''' </summary>
	Public Function lvSelectedCount(ByVal plv As System.Windows.Forms.ListView, ByVal pCheckForSingleSelection As Boolean) As Integer
        'if pCheckForSingleSelection is True, we'll return a count of all Selected
        'list items.  However, if only one item is checked (but not selected), it will
        'not be counted.  Useful for "Delete Checked" functions.
        Dim ItemsChecked As Integer

        'First, we will check to see if a single item is checked...
        lvSelectedCount = 0
        ' Read once before the loop, so the selected-row fallback is decided for the whole list,
        ' not row by row.
        ItemsChecked = plv.CheckedItems.Count
        Dim li As System.Windows.Forms.ListViewItem

        If pCheckForSingleSelection Then
            For Each li In plv.Items
                If li.Checked Or (li.Selected And (ItemsChecked = 0)) Then
                    lvSelectedCount = lvSelectedCount + 1
                End If
            Next li
        Else
            For Each li In plv.Items
                If li.Checked Then
                    lvSelectedCount = lvSelectedCount + 1
                End If
            Next li
        End If


    End Function

    ''' <summary>
    ''' Gives the same count as lvSelectedCount with the flag set: checked rows, or selected rows
    ''' when none are checked.
    ''' </summary>
    Public Function xxxlvSelectedCount(ByVal plv As System.Windows.Forms.ListView) As Integer
        'if only one file selected,we don't count it

        Dim zz As Integer

        'First, we will check to see if a single item is checked...
        xxxlvSelectedCount = 0
        zz = plv.CheckedItems.Count
        Dim li As System.Windows.Forms.ListViewItem
        For Each li In plv.Items
            If li.Checked Or (li.Selected And (zz = 0)) Then
                xxxlvSelectedCount = xxxlvSelectedCount + 1
            End If
        Next li

    End Function

    ''' <summary>
    ''' Counts uninstalled fonts among the working-set rows, adding checked and selected rows
    ''' separately to the ByRef counters. A row that is both checked and selected adds to both, so
    ''' one such uninstalled font with counters starting at 0 returns 2. The result is the sum of
    ''' both counters, including any values they held on entry.
    ''' </summary>
    Public Function lvSelectedUninstalledCount(ByVal pLV As System.Windows.Forms.ListView, ByVal pFFC As cFontFamilyCollection, ByRef pChecked As Integer, ByRef pSelected As Integer) As Integer

        Dim tempLi As System.Windows.Forms.ListViewItem
        Dim tempFF As cFontFamily
        Dim tempID As Integer
        Dim tempCount As Integer
        Dim tempFxnCount As Integer
        Dim tempUninstalled As Boolean

        tempFxnCount = 0
        tempUninstalled = False
        tempCount = pLV.CheckedItems.Count
        For Each tempLi In pLV.Items
            ' Reset for each row so that one row's status cannot carry over into the next row's
            ' tallies.
            tempUninstalled = False
            ' Only working-set rows are looked up; other rows stay not-uninstalled and add
            ' nothing.
            If tempLi.Checked Or (tempLi.Selected And (tempCount = 0)) Then
                tempID = CInt(tempLi.Tag)
                tempFF = pFFC.Item(tempID)
                ' Installed and pending both count as not uninstalled; any status value not listed
                ' leaves the flag False.
                Select Case tempFF.nInstallStatus.NumericValue
                    Case FontInstallStatus.StatusValue.fisInstalled
                        tempUninstalled = False
                    Case FontInstallStatus.StatusValue.fisPending
                        tempUninstalled = False
                    Case FontInstallStatus.StatusValue.fisNotInstalled
                        tempUninstalled = True
                End Select
            End If

            'Set the selected and checked counters
            If tempLi.Checked Then
                If tempUninstalled Then
                    pChecked = pChecked + 1
                End If
            End If
            ' A selected row adds here only if it was in the working set, so when some rows are
            ' checked, a row that is selected but unchecked adds nothing.
            If tempLi.Selected Then
                If tempUninstalled Then
                    pSelected = pSelected + 1
                End If
            End If
        Next tempLi

        lvSelectedUninstalledCount = pSelected + pChecked

    End Function

    ''' <summary>
    ''' Uses the same working-set rule and ByRef tallying as lvSelectedUninstalledCount, but counts
    ''' fonts with TrueType outlines. nPostscriptSelected grows once per working-set row that is
    ''' OpenType without TrueType outlines, or is Type1, Unknown or PrinterDevice, whether that row
    ''' is checked or selected. Font types not listed, such as TrueTypeCollection, add to no
    ''' counter.
    ''' </summary>
    Public Function lvSelectedTrueTypeCount(ByVal pLV As System.Windows.Forms.ListView, ByVal pFFC As cFontFamilyCollection, ByRef pChecked As Integer, ByRef pSelected As Integer, ByRef nPostscriptSelected As Integer) As Integer

        Dim tempLi As System.Windows.Forms.ListViewItem
        Dim tempFF As cFontFamily
        Dim tempID As Integer
        Dim tempCount As Integer
        Dim tempFxnCount As Integer
        Dim tempTrueType As Boolean


        tempFxnCount = 0
        tempTrueType = False
        tempCount = pLV.CheckedItems.Count
        For Each tempLi In pLV.Items
            tempTrueType = False
            If tempLi.Checked Or (tempLi.Selected And (tempCount = 0)) Then

                tempID = CInt(tempLi.Tag)
                tempFF = pFFC.Item(tempID)
                Select Case tempFF.nFontType
                    Case FontType.OpenType
                        ' OpenType splits on outline type: TrueType outlines count as TrueType,
                        ' and any other outline is tallied as PostScript.
                        If tempFF.nOutlineType = FontOutlineType.TrueType Then
                            tempTrueType = True
                        Else
                            nPostscriptSelected = nPostscriptSelected + 1
                        End If
                    Case FontType.TrueType
                        tempTrueType = True
                    Case FontType.Type1, FontType.Unknown,
                         FontType.PrinterDevice
                        tempTrueType = False
                        nPostscriptSelected = nPostscriptSelected + 1
                End Select
            End If

            'Set the selected and checked counters
            If tempLi.Checked Then
                If tempTrueType Then
                    pChecked = pChecked + 1
                End If
            End If
            If tempLi.Selected Then
                If tempTrueType Then
                    pSelected = pSelected + 1
                End If
            End If
        Next tempLi

        lvSelectedTrueTypeCount = pSelected + pChecked

    End Function

    ''' <summary>
    ''' Checks rows by a keyword, ignoring case. ALL, NONE, ITALIC and the type and pitch-family
    ''' keywords assign Checked, so they also clear rows that don't match. REGULAR, BOLD and
    ''' BOLDITALIC only ever set Checked, leaving earlier checks in place. A weight of 700 or more
    ''' counts as bold. Any other text adds checks to rows whose face name equals it or whose face
    ''' or full name contains it; for example, "ARIAL" checks "Arial Narrow".
    ''' </summary>
    Public Sub SelectFontsInListbox(ByVal pLV As System.Windows.Forms.ListView, ByVal pCol As cFontFamilyCollection, ByVal pAttribute As String)
        'pAttribute:  All,None,Regular,Bold,Italic,BoldItalic,TrueType,Type1,OpenType,Decorative,Monospaced,Sans Serif,Serif,Script,Symbol

        Dim li As System.Windows.Forms.ListViewItem
        Dim tempFF As cFontFamily
        Dim tempID As Integer

        pAttribute = UCase(pAttribute)
        For Each li In pLV.Items
            tempID = CInt(li.Tag)
            tempFF = pCol.Item(tempID)

            Select Case pAttribute.ToUpper
                Case "ALL", "NONE"
                    li.Checked = (pAttribute = "ALL")
                Case "REGULAR"
                    If tempFF.nFontWeight < 700 And Not tempFF.bFontItalic Then li.Checked = True
                Case "BOLD"
                    If tempFF.nFontWeight >= 700 And Not tempFF.bFontItalic Then li.Checked = True
                Case "ITALIC"
                    li.Checked = tempFF.bFontItalic And tempFF.nFontWeight < 700
                Case "BOLDITALIC"
                    If tempFF.bFontItalic And tempFF.nFontWeight >= 700 Then li.Checked = True
                    'we'll use this to select all the True Type file fonts
                Case "TRUETYPE"
                    ' TrueType collections are checked together with plain TrueType fonts.
                    li.Checked = (tempFF.nFontType = FontType.TrueType) Or (tempFF.nFontType = FontType.TrueTypeCollection)
                Case "TYPE1"
                    li.Checked = (tempFF.nFontType = FontType.Type1)
                Case "OPENTYPE"
                    li.Checked = (tempFF.nFontType = FontType.OpenType)
                Case "DECORATIVE"
                    ' The pitch-and-family text is uppercased and must equal the whole word, so a
                    ' partial match leaves the row unchecked.
                    li.Checked = (tempFF.sPitchAndFamily.ToUpper = "DECORATIVE")
                Case "MONOSPACED"
                    li.Checked = (tempFF.sPitchAndFamily.ToUpper = "MONOSPACED")
                Case "SANS SERIF"
                    li.Checked = (tempFF.sPitchAndFamily.ToUpper = "SANS SERIF")
                Case "SERIF"
                    li.Checked = (tempFF.sPitchAndFamily.ToUpper = "SERIF")
                Case "SCRIPT"
                    li.Checked = (tempFF.sPitchAndFamily.ToUpper = "SCRIPT")
                Case "SYMBOL"
                    li.Checked = (tempFF.sPitchAndFamily.ToUpper = "SYMBOL")
                Case Else
                    ' Names are uppercased to match the already uppercased attribute. The last
                    ' clause relies on InStr's nonzero position being taken as True.
                    If (UCase(tempFF.sFaceName) = pAttribute) Or InStr(UCase(tempFF.sFullName), pAttribute) > 0 Or InStr(UCase(tempFF.sFaceName), pAttribute) Then li.Checked = True
            End Select
        Next li

    End Sub

    ''' <summary>
    ''' Toggles the checked state of the first row whose font file has the same file name as
    ''' pFileName, ignoring folder and case. Returns that row's index, or -1 when nothing matches.
    ''' Example: "D:\New\ARIAL.TTF" matches a row whose file is "C:\Windows\Fonts\arial.ttf", and a
    ''' second call with the same name unchecks it again.
    ''' </summary>
    Public Function lvSelectByFileName(ByVal pLV As System.Windows.Forms.ListView, ByVal pCol As cFontFamilyCollection, ByVal pFileName As String) As Integer
        'Returns the index of the first one found
        Dim li As System.Windows.Forms.ListViewItem

        Dim tempID As Integer
        Dim tempFF As cFontFamily
        Dim tempFilename As String = ""
        lvSelectByFileName = -1

        pFileName = pFileName.ToLower
        pFileName = IO.Path.GetFileName(pFileName)
        For Each li In pLV.Items
            tempID = CInt(li.Tag)
            tempFF = pCol.Item(tempID)
            tempFilename = IO.Path.GetFileName(tempFF.sFontFile).ToLower
            If tempFilename = pFileName Then
                li.Checked = Not li.Checked
                lvSelectByFileName = li.Index
                ' Only the first match is toggled; later rows with the same file name are left as
                ' they are.
                Exit For
            End If
        Next li

    End Function

End Module
End Namespace
