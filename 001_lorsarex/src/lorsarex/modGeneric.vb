Namespace lorsarex
Module modGeneric

    Public Const WindowsColors As Integer = 1
    Public Const UserColors As Integer = 2

    Public Function xxGetNameFromByteArray(ByVal src() As Byte) As String

        Return ""

    End Function

    ''' <summary>
    ''' Returns true if at least one item in the pLV.Items collection is checked. 
    ''' </summary>
    Public Function xxlvAtLeastOneSelected(ByVal pLV As ListView) As Boolean
        Dim listViewItem As ListViewItem

        ' Returns on the first checked item; the Selected state of items is never consulted, so a
        ' highlighted but unchecked item counts as nothing.
        For Each listViewItem In pLV.Items
            If listViewItem.Checked Then Return True
        Next

        Return False
    End Function

    ''' <summary>
    ''' Returns the count of selected items in the listview in plv
    ''' </summary>
    Public Function xxlvSelectedCount(ByVal plv As ListView, ByVal pCheckForSingleSelection As Boolean) As Integer
        ' With pCheckForSingleSelection true, a highlighted item counts only while no item in the
        ' list is checked, so checks take priority over the highlight.
        Dim result As Integer = 0

        ' pCheckForSingleSelection should usually be set to true unless you're searching on 
        ' a listview with multiselect enabled.
        ' by itself, get .selecteditems.count only 
        ' returns the index of selected items in
        ' an iistview - when checkboxes are enabled
        ' you can actually have multiple items selected,
        ' but of course the call to selected items returns 1 even though
        ' you may have 14 items checked for installation (to use)
        Dim itemsChecked As Integer = plv.CheckedItems.Count
        Dim li As ListViewItem

        ' if we are checking for singles, then do so
        If pCheckForSingleSelection Then
            For Each li In plv.Items
                ' And binds tighter than Or, so this reads Checked Or (Selected And itemsChecked =
                ' 0).
                If li.Checked Or li.Selected And itemsChecked = 0 Then
                    result += 1
                End If
            Next
        Else
            ' Only checkmarks count here; Selected is ignored.
            For Each li In plv.Items
                If li.Checked Then
                    result += 1
                End If
            Next
        End If

        Return result
    End Function

    ''' <summary>
    ''' Returns the count of selected items in the listview in plv that are NOT installe, including checked items and selected items.
    ''' Use this function to determine how many uninstalled items are selected when
    ''' using a multi-select listview.
    ''' </summary>
    ''' <param name="pChecked">Number of uninstalled items that are checked</param>
    ''' <param name="pSelected">Number of uninstalled items that are selected</param>
    ''' <returns>int</returns>
    Public Function xxlvSelectedUninstalledCount(ByVal pLV As ListView, ByVal pFFC As cFontFamilyCollection, ByRef pChecked As Integer, ByRef pSelected As Integer) As Integer

        ' Both ByRef counters are added to, not reset, so the caller must pass them in as zero.
        ' The return value is their sum after the loop.
        Dim result As Integer = 0
        Dim li As ListViewItem
        Dim idx As Integer
        Dim ff As cFontFamily
        Dim bIncludeInCount As Boolean = False

        ' Taken once before the loop. While any item is checked, highlighted items that are not
        ' checked are skipped entirely.
        Dim itemsChecked As Integer = pLV.CheckedItems.Count
        For Each li In pLV.Items

            bIncludeInCount = False

            ' Same rule as in xxlvSelectedCount: Checked Or (Selected And no checked items).
            If li.Checked Or li.Selected And itemsChecked = 0 Then

                ' Tag must hold an integer index into pFFC, or CInt throws.
                idx = CInt(li.Tag)

                ff = pFFC.Item(idx)

                ' Only NotInstalled is counted. Installed, SameNameInstalled and any other status
                ' leave bIncludeInCount False.
                Select Case ff.pInstallStatus.NumericValue

                    Case cFontInstallStatus.StatusValue.Installed
                        bIncludeInCount = False

                    Case cFontInstallStatus.StatusValue.SameNameInstalled
                        bIncludeInCount = False

                    Case cFontInstallStatus.StatusValue.NotInstalled
                        bIncludeInCount = True

                End Select
            End If

            ' An item that is both checked and selected adds to both counters, so the sum counts
            ' it twice.
            If li.Checked Then
                If bIncludeInCount Then
                    pChecked += 1
                End If
            End If

            If li.Selected Then
                If bIncludeInCount Then
                    pSelected += 1
                End If
            End If

        Next

        Return pSelected + pChecked
    End Function

    ''' <summary>
    ''' Counts TrueType-outline fonts the same way xxlvSelectedUninstalledCount counts uninstalled
    ''' ones. Other font types in the counted set add to nPostscriptSelected, which is also added
    ''' to, not reset. The return excludes nPostscriptSelected.
    ''' </summary>
    Public Function xxlvSelectedTrueTypeCount(ByVal pLV As ListView, ByVal pFFC As cFontFamilyCollection, ByRef pChecked As Integer, _
                                              ByRef pSelected As Integer, ByRef nPostscriptSelected As Integer) As Integer

        Dim result As Integer = 0
        Dim li As ListViewItem
        Dim idx As Integer
        Dim ff As cFontFamily
        Dim bIncludeInCount As Boolean = False

        Dim itemsChecked As Integer = pLV.CheckedItems.Count
        For Each li In pLV.Items

            bIncludeInCount = False

            If li.Checked Or li.Selected And itemsChecked = 0 Then

                idx = CInt(li.Tag)

                ff = pFFC.Item(idx)

                Select Case ff.nFontType
                    Case eFontType.OpenType
                        ' An OpenType font counts only when its outlines are TrueType; any other
                        ' outline type goes to nPostscriptSelected.
                        If ff.nOutlineType = fontindex.eFontOutlineType.TrueType Then
                            bIncludeInCount = True
                        Else
                            nPostscriptSelected += 1
                        End If

                    Case eFontType.Type1
                        ' don't allow this
                        bIncludeInCount = False
                        nPostscriptSelected += 1

                    Case eFontType.PrinterDevice
                        ' don't allow this
                        bIncludeInCount = False
                        nPostscriptSelected += 1

                    Case eFontType.TrueType
                        bIncludeInCount = True

                    Case eFontType.Unknown
                        ' don't include unknown types
                        bIncludeInCount = False
                        nPostscriptSelected += 1

                    ' A TrueTypeCollection is neither counted nor added to nPostscriptSelected.
                    Case eFontType.TrueTypeCollection

                End Select
            End If

            If li.Checked Then
                If bIncludeInCount Then
                    pChecked += 1
                End If
            End If

            If li.Selected Then
                If bIncludeInCount Then
                    pSelected += 1
                End If
            End If

        Next

        Return pSelected + pChecked
    End Function

    ''' <summary>
    ''' Compares vendors without regard to case. Every item is overwritten, so items that don't
    ''' match lose their earlier check or highlight.
    ''' </summary>
    Public Sub lvSelectByVendor(ByVal pLV As ListView, ByVal pCol As cFontFamilyCollection, ByVal pVendor As String)

        Dim idx As Integer
        Dim ff As cFontFamily
        Dim sVendor As String = ""
        Dim bCheck As Boolean = pLV.CheckBoxes
        Dim bSelect As Boolean = False

        Dim li As ListViewItem
        For Each li In pLV.Items
            idx = CInt(li.Tag)
            ff = pCol.Item(idx)
            sVendor = ff.pFontIndexRow.Vendor
            bSelect = sVendor.ToLower = pVendor.ToLower
            ' Lists with checkboxes are driven through Checked, others through Selected.
            If bCheck Then
                li.Checked = bSelect
            Else
                li.Selected = bSelect
            End If

        Next

    End Sub

    ''' <summary>
    ''' pAttribute is either one of the fixed keywords below or free text matched against font
    ''' names. Every item is set, so earlier selections are replaced.
    ''' </summary>
    Public Sub SelectFontsInListbox(ByVal pLV As ListView, ByVal pCol As cFontFamilyCollection, ByVal pAttribute As String)

        Dim li As ListViewItem
        Dim idx As Integer
        Dim ff As cFontFamily
        Dim bCheck As Boolean = pLV.CheckBoxes
        Dim bSelect As Boolean = False

        pAttribute = UCase(pAttribute)

        For Each li In pLV.Items

            idx = CInt(li.Tag)
            ff = pCol.Item(idx)

            bSelect = False

            Select Case pAttribute.ToUpper

                Case "ALL"
                    bSelect = pAttribute = "ALL"
                ' pAttribute is "NONE" here, so bSelect is always False and every item is cleared.
                Case "NONE"
                    ' this should probably be treated as a toggle; for now it erases all selections
                    bSelect = pAttribute = "ALL"

                Case "REGULAR"
                    ' Weight 700 is the bold threshold. The four style cases split every font into
                    ' exactly one of regular, bold, italic or bold italic.
                    bSelect = ff.nFontWeight < 700 And Not ff.bFontItalic

                Case "BOLD"
                    bSelect = ff.nFontWeight >= 700 And Not ff.bFontItalic

                Case "ITALIC"
                    bSelect = ff.bFontItalic And ff.nFontWeight < 700

                Case "BOLDITALIC"
                    bSelect = ff.bFontItalic And ff.nFontWeight >= 700

                Case "TRUETYPE"
                    bSelect = ff.nFontType = eFontType.TrueType Or ff.nFontType = eFontType.TrueTypeCollection

                Case "TYPE1"
                    bSelect = (ff.nFontType = eFontType.Type1)

                Case "OPENTYPE"
                    bSelect = ff.nFontType = eFontType.OpenType

                Case "DECORATIVE"
                    bSelect = (ff.pPitchAndFamily.ToUpper = "DECORATIVE")

                Case "MONOSPACED"
                    bSelect = (ff.pPitchAndFamily.ToUpper = "MONOSPACED")

                Case "SANS SERIF"
                    bSelect = (ff.pPitchAndFamily.ToUpper = "SANS SERIF")

                Case "SERIF"
                    bSelect = (ff.pPitchAndFamily.ToUpper = "SERIF")

                Case "SCRIPT"
                    bSelect = (ff.pPitchAndFamily.ToUpper = "SCRIPT")

                Case "SYMBOL"
                    bSelect = (ff.pPitchAndFamily.ToUpper = "SYMBOL")

                Case Else
                    ' Free text matches the whole face name or any part of the face or full name.
                    ' Any nonzero InStr position counts as a match, and an empty pAttribute
                    ' matches every font, because InStr finds an empty string at position 1.
                    If UCase(ff.sFaceName) = pAttribute Or InStr(UCase(ff.pFullName), pAttribute) > 0 Or _
                        InStr(UCase(ff.sFaceName), pAttribute) Then
                        bSelect = True
                    End If

            End Select

            If bCheck Then
                li.Checked = bSelect
            Else
                li.Selected = bSelect
            End If

        Next

    End Sub

    Public Enum ListViewSelectionType
        NoRestrictions = 0
        [Only] = 1
    End Enum

    ''' <summary>
    ''' Selects an item by it's filename.  Pass the path or filename in pFileName.  
    ''' </summary>
    ''' <returns>Returns the position of the index selected in the listview.  If no items
    ''' are found, the return value is -1</returns>
    Public Function lvSelectByFileName(ByVal pLV As ListView, ByVal pCol As cFontFamilyCollection, ByVal pFileName As String) As Integer

        Dim idx As Integer
        Dim ff As cFontFamily
        Dim sFileName As String = ""
        Dim listViewPos As Integer = -1

        ' Only the file name part is compared, without regard to case, so a full path and a bare
        ' file name both work.
        pFileName = pFileName.ToLower
        pFileName = System.IO.Path.GetFileName(pFileName)

        Dim li As ListViewItem
        For Each li In pLV.Items
            idx = CInt(li.Tag)
            ff = pCol.Item(idx)
            sFileName = System.IO.Path.GetFileName(ff.pFontFile).ToLower
            ' The first match wins. The index returned is the item's position in the ListView, not
            ' its Tag. No Checked or Selected state is changed here.
            If sFileName = pFileName Then
                listViewPos = li.Index
                Exit For
            End If
        Next

        Return listViewPos

    End Function

    ''' <summary>
    ''' CreateGraphics needs a control whose handle can be created. The Graphics is disposed before
    ''' returning.
    ''' </summary>
    Public Function GetDpiY(ByVal pForm As Control) As Integer
        Dim g As Graphics = pForm.CreateGraphics

        Dim result As Integer = g.DpiY
        g.Dispose()

        Return result
    End Function

    Public Function GetDpiX(ByVal pForm As Control) As Integer
        Dim g As Graphics = pForm.CreateGraphics

        Dim result As Integer = g.DpiX
        g.Dispose()

        Return result
    End Function
    ''' <summary>
    ''' Works out to dpi / 96, e.g. 144 dpi gives 1.5 and 120 dpi gives 1.25.
    ''' </summary>
    Public Function GetDpiScaleFactorX(ByVal pForm As Control) As Single

        Dim dpi As Integer = modGeneric.GetDpiX(pForm)

        ' Determine a factor to multiply all control's dimensions and locations
        ' with:
        Return 100 * dpi / 96 / 100

    End Function

    Public Function GetDpiScaleFactorY(ByVal pForm As Control) As Single

        Dim dpi As Integer = modGeneric.GetDpiY(pForm)

        ' Determine a factor to multiply all control's dimensions and locations
        ' with:
        Return 100 * dpi / 96 / 100
    End Function
    
    '' http://stackoverflow.com/questions/1922040/resize-an-image-c-sharp
    Public Function ScaleImage(ByVal pImageToScale As Image, ByVal pW As Integer, ByVal pH As Integer) As Image

        ' Returns a new bitmap of pW by pH that the caller owns; pImageToScale itself is not drawn
        ' on.
        Dim bmp As Bitmap = New Bitmap(pW, pH)
        Dim bm As Bitmap = New Bitmap(pImageToScale)
        Dim grp As Graphics = Graphics.FromImage(bmp)

        grp.InterpolationMode = System.Drawing.Drawing2D.InterpolationMode.HighQualityBicubic
        grp.PixelOffsetMode = System.Drawing.Drawing2D.PixelOffsetMode.HighQuality
        grp.DrawImage(bm, 0, 0, pW, pH)
        grp.Dispose()
        bm.Dispose()

        Return bmp

    End Function

    ''' <summary>
    ''' The PictureBox is resized from pOriginalSize, and the image is drawn from pImageToScale,
    ''' which may be a larger source rendered down.
    ''' </summary>
    Public Sub DrawScaledIcon(ByVal pDefaultImage As Image, ByVal pImageToScale As Image, _
                               ByVal pControl As PictureBox, ByVal pOriginalSize As Integer)

        Dim g As Graphics = pControl.CreateGraphics
        Dim dpiY As Integer = g.DpiY
        Dim factorY As Single
        Dim factorX As Single
        Dim sScaleSpacer As String = ""

        ' Only exactly 96 dpi vertically skips scaling. Any other value, lower included, resizes
        ' the control.
        If dpiY = 96 Then
            ' don't scale anything
            ' set image as is and exit
            pControl.Image = pDefaultImage
            g.Dispose()

        Else
            factorY = modGeneric.GetDpiScaleFactorY(pControl)
            factorX = modGeneric.GetDpiScaleFactorX(pControl)
            ' Single to Integer rounds to even, e.g. 18 at 120 dpi is 22.5 and becomes 22, while
            ' 16 gives 20.
            Dim newW As Integer = pOriginalSize * factorX
            Dim newH As Integer = pOriginalSize * factorY

            pControl.Width = newW
            pControl.Height = newH
            pControl.Image = modGeneric.ScaleImage(pImageToScale, newW, newH)

            g.Dispose()

        End If

    End Sub

    ''' <summary>
    ''' Target size comes from pDefaultImage, and the pixels come from pImageToScale. The PictureBox
    ''' is resized to match.
    ''' </summary>
    Public Sub DrawScaledImage(ByVal pDefaultImage As Image, ByVal pImageToScale As Image, _
                               ByVal pControl As PictureBox)

        Dim g As Graphics = pControl.CreateGraphics
        Dim dpiY As Integer = g.DpiY
        Dim dpiX As Integer = g.DpiX
        Dim factorY As Single
        Dim factorX As Single

        ' ................................
        ' if font is at 96dpi do nothing
        ' ................................
        If dpiY = 96 Then
            ' don't scale anything
            ' set image as is and exit
            pControl.Image = pDefaultImage
            g.Dispose()

            ' ................................
            ' proceess scaling on high dpi systems
            ' ................................
        Else

            Dim w As Integer = pDefaultImage.Width
            Dim h As Integer = pDefaultImage.Height
            factorY = modGeneric.GetDpiScaleFactorY(pControl)
            factorX = modGeneric.GetDpiScaleFactorX(pControl)
            ' E.g. a 32 by 24 default image at 144 dpi gives 48 by 36.
            Dim newW As Integer = w * factorX
            Dim newH As Integer = h * factorY

            '' assign new image size to picturebox
            pControl.Width = newW
            pControl.Height = newH
            pControl.Image = modGeneric.ScaleImage(pImageToScale, newW, newH)

            g.Dispose()

        End If

    End Sub

    ''' <summary>
    ''' Unlike the PictureBox overload, the button keeps its size; only its image is replaced.
    ''' </summary>
    Public Sub DrawScaledImage(ByVal pDefaultImage As Image, ByVal pImageToScale As Image, _
                               ByVal pButton As Windows.Forms.Button)

        Dim g As Graphics = pButton.CreateGraphics
        Dim dpiY As Integer = g.DpiY
        Dim dpiX As Integer = g.DpiX
        Dim factorY As Single
        Dim factorX As Single

        ' ................................
        ' if font is at 96dpi do nothing
        ' ................................
        If dpiY = 96 Then
            ' don't scale anything
            ' set image as is and exit
            pButton.Image = pDefaultImage
            g.Dispose()

            ' ................................
            ' proceess scaling on high dpi systems
            ' ................................
        Else

            Dim w As Integer = pDefaultImage.Width
            Dim h As Integer = pDefaultImage.Height

            factorY = modGeneric.GetDpiScaleFactorY(pButton)
            factorX = modGeneric.GetDpiScaleFactorX(pButton)

            ' dpi96 * factor = newdpi 
            ' newdpi / dpi 96 = scalefactor

            Dim newW As Integer = w * factorX
            Dim newH As Integer = h * factorY

            ' assign scaled image to button
            pButton.Image = modGeneric.ScaleImage(pImageToScale, newW, newH)

            g.Dispose()

        End If

    End Sub

    ''' <summary>
    ''' Enlarges the box in place from its current size, so calling it twice compounds the scale.
    ''' </summary>
    Public Sub ScalePictureBox(ByVal pb As PictureBox)
        ' The box must already sit on a form; FindForm returns Nothing otherwise.
        Dim frm As Form = pb.FindForm
        Dim dpiY As Integer = modGeneric.GetDpiY(frm)
        Dim dpiX As Integer = modGeneric.GetDpiX(frm)

        If dpiY = 96 Then
            Exit Sub
        End If

        Dim w As Integer = pb.Width
        Dim h As Integer = pb.Height
        Dim factorY As Single = modGeneric.GetDpiScaleFactorY(pb)
        Dim factorX As Single = modGeneric.GetDpiScaleFactorX(pb)

        ' dpi96 * factor = newdpi 
        ' newdpi / dpi 96 = scalefactor

        Dim newW As Integer = pb.Width * factorX
        Dim newH As Integer = pb.Height * factorY
        pb.Width = newW
        pb.Height = newH

    End Sub

End Module
End Namespace
