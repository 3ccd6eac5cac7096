Imports System.Drawing
Imports System.Reflection
Imports System.Windows.Forms
Imports Xunit
Imports lorsarex

''' <summary>The font view tabs: the style a font file is shown in, the compare list's drawing, the character tabs' sizes and colours.</summary>
Public Class FontViewTests

    <Fact>
    Public Sub FontFileIsShownInItsOwnStyle()
        ' Enumerating the family lists every style: the font keeps the one whose full name is its own.
        Dim ff As cFontFamily = FontFileFont("DejaVu Sans")
        ' Weight 400 with lfItalic 0 is the regular upright face, while the bold file must report
        ' 700, so each file resolves to its own style even though both enumerate the same family.
        Assert.Equal(400, ff.tEnumLogFont.elfLogFont.lfWeight)
        Assert.Equal(CByte(0), ff.tEnumLogFont.elfLogFont.lfItalic)
        Assert.Equal(700, FontFileFont("DejaVu Sans Bold").tEnumLogFont.elfLogFont.lfWeight)
    End Sub

    <Fact>
    Public Sub CompareListDrawsEveryFont()
        Dim oList As New cFontFamilyCollection
        oList.Add(FontFileFont("DejaVu Sans"))
        oList.Add(FontFileFont("DejaVu Sans Bold"))
        Using c As New ctlCompareFonts With {.Size = New Size(400, 300)}
            c.pFontFamilyCollection = oList
            ' The indexes 0 and 1 follow the order in which the two fonts were added to oList.
            c.AddEntry("DejaVu Sans", 0, False)
            c.AddEntry("DejaVu Sans Bold", 1, False)
            Using bmp As New Bitmap(400, 300)
                ' No assertion follows: drawing both entries into the 400 by 300 bitmap passes
                ' unless it throws.
                c.DrawToBitmap(bmp, New Rectangle(0, 0, 400, 300))
            End Using
        End Using
    End Sub

    <Fact>
    Public Sub CompareTabIgnoresAPastedSizeThatIsNoNumber()
        EnsureGlobals()
        Using c As New ctlTabCompareFonts
            ' "4x" parses as no number; the test has no assert, so only an exception while
            ' applying that text fails it.
            c.cboFontSize.Text = "4x"
        End Using
    End Sub

    <Fact>
    Public Sub WheelAfterSliderDragStepsFromTheDraggedSize()
        EnsureGlobals()
        Using c As New ctlTabSingle
            ' The user drags the size slider to 200, then turns the wheel over the character once.
            c.ctlSizeAnsi.tbFontSize.Value = 200
            ' OnScroll is protected and is called by reflection to raise Scroll as a user drag
            ' does, since setting Value alone does not raise Scroll.
            GetType(TrackBar).GetMethod("OnScroll", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(c.ctlSizeAnsi.tbFontSize, {EventArgs.Empty})
            ' A delta of 120 is one wheel notch; the expected 205 is 200 plus one step of 5, so
            ' the wheel must step from the dragged size.
            GetType(Control).GetMethod("OnMouseWheel", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(c.ctlCharPanel, {New MouseEventArgs(MouseButtons.None, 0, 0, 0, 120)})
            Assert.Equal(205, c.pPointSize)
        End Using
    End Sub

    <Fact>
    Public Sub SizeStripReportsTheColoursSetInCode()
        EnsureGlobals()
        ' Both start as Color.Empty, so if ScrollChanged never fires the final assert fails.
        Dim oFore As Color = Nothing, oBack As Color = Nothing
        Using c As New ctlSizeAnsi
            AddHandler c.ScrollChanged, Sub(nSize, nChar, pFore, pBack)
                                            oFore = pFore
                                            oBack = pBack
                                        End Sub
            ' The caller sets both colours, then the user moves the size slider.
            c.pForeColor = Color.Red
            c.pBackColor = Color.Yellow
            GetType(TrackBar).GetMethod("OnScroll", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(c.tbFontSize, {EventArgs.Empty})
        End Using
        ' The colours are captured inside the handler, so they can be checked after the control is
        ' disposed.
        Assert.Equal({Color.Red, Color.Yellow}, {oFore, oBack})
    End Sub

    <Fact>
    Public Sub MultiCharacterGridKeepsItsSavedColoursWhenTheSizeChanges()
        EnsureGlobals()
        ' The old value is kept so the Finally block restores it even when the assert fails,
        ' leaving later tests unaffected by Yellow.
        Dim sBefore As String = oGlobal.Settings.GetString(SettingKey.tabMultiBackColor)
        oGlobal.Settings.SetValue(SettingKey.tabMultiBackColor, Color.Yellow.ToArgb)
        Try
            Using c As New ctlTabMulti
                c.SetUserOptions()
                c.pPointSize = 60
                ' ToArgb is compared because a known colour such as Color.Yellow and one rebuilt
                ' from its ARGB value are not Equal as Color structures.
                Assert.Equal(Color.Yellow.ToArgb, c.ctlCharmap.pBackColor.ToArgb)
            End Using
        Finally
            oGlobal.Settings.SetValue(SettingKey.tabMultiBackColor, sBefore)
        End Try
    End Sub

End Class
