Imports System.Windows.Forms
Imports Xunit
Imports BrightIdeasSoftware
Imports lorsarex
Imports lorsarex.TaskDialog

''' <summary>The task dialog that the program asks its questions with.</summary>
Public Class DialogTests

    ''' <summary>Shows the dialog and, once it is up, runs pAct on it.</summary>
    Private Shared Function AnswerWith(ByVal pAct As Action(Of Form), ByVal pButtons As eTaskDialogButtons) As DialogResult
        ' A Forms timer ticks on the UI thread's message loop, which keeps running inside the
        ' modal MessageBox call below, so the tick reaches the dialog once it is shown.
        Dim t As New Timer With {.Interval = 300}
        AddHandler t.Tick, Sub()
                               ' The timer is stopped first so that pAct runs only once, and the
                               ' newest open form is taken to be the dialog.
                               t.Stop()
                               pAct(Application.OpenForms(Application.OpenForms.Count - 1))
                           End Sub
        t.Start()
        Return cTaskDialog.MessageBox("t", "Clean Registry", "Sure?", "", "", "Don't ask", pButtons, eSysIcons.Question)
    End Function

    <Fact>
    Public Sub YesNoDialogAnswersTheButtonAndNoWhenClosed()
        Assert.Equal(DialogResult.Yes, AnswerWith(Sub(f) f.AcceptButton.PerformClick(), eTaskDialogButtons.YesNo))
        Assert.Equal(DialogResult.No, AnswerWith(Sub(f) f.Close(), eTaskDialogButtons.YesNo))
        ' The check box is never ticked in either run, so it must still read unchecked.
        Assert.False(cTaskDialog.VerificationChecked)
    End Sub

    <Fact>
    Public Sub CopyFontListTakesTheOtherDelimiterWhileItsBoxIsEmpty()
        Dim ff As cFontFamily = FontFileFont("DejaVu Sans")
        Dim oFFC As New cFontFamilyCollection
        Dim lv As New ObjectListView
        lv.AllColumns.Add(New OLVColumn With {.Text = "Name", .AspectName = "pFullName"})
        lv.Columns.Add(lv.AllColumns(0))
        lv.SetObjects({New cFontListviewItem(ff, oFFC.Add(ff))})
        Using d As New frmCopyFontListNew(eFontListSelection.UninstalledFonts, lv, oFFC, frmCopyFontListNew.eFontListCopyTarget.ToClip, frmCopyFontListNew.eFontListCopySelection.All)
            d.Show()
            ' Comma is chosen first and the box is then emptied, so Other is picked while its box
            ' holds nothing, and OK must still close the dialog with the font's name in the copied
            ' text.
            d.rdoComma.Checked = True
            d.txtDelim.Text = ""
            d.rdoOther.Checked = True
            d.cmdOK.PerformClick()
            Assert.Equal(DialogResult.OK, d.DialogResult)
            Assert.Contains("DejaVu Sans", d.pStringData)
        End Using
    End Sub

End Class
