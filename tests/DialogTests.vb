Imports System.Windows.Forms
Imports Xunit
Imports lorsarex.TaskDialog

''' <summary>The task dialog that the program asks its questions with.</summary>
Public Class DialogTests

    ''' <summary>Shows the dialog and, once it is up, runs pAct on it.</summary>
    Private Shared Function AnswerWith(ByVal pAct As Action(Of Form), ByVal pButtons As eTaskDialogButtons) As DialogResult
        Dim t As New Timer With {.Interval = 300}
        AddHandler t.Tick, Sub()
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
        Assert.False(cTaskDialog.VerificationChecked)
    End Sub

End Class
