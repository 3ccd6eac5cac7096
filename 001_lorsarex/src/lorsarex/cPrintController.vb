' A StandardPrintController that passes the start-of-job and start-of-page steps through
' unchanged. It catches any exception thrown while a page is finished, shows the error in a task
' dialog, and cancels the print job.
Imports System.Drawing.Printing

Namespace lorsarex
Public Class cPrintController
  Inherits StandardPrintController

  Public Sub New()
    MyBase.New
  End Sub

  Public Overrides Sub OnStartPrint(ByVal document As System.Drawing.Printing.PrintDocument, ByVal e As System.Drawing.Printing.PrintEventArgs)
    MyBase.OnStartPrint(document, e)
  End Sub

  Public Overrides Function OnStartPage(ByVal document As System.Drawing.Printing.PrintDocument, ByVal e As System.Drawing.Printing.PrintPageEventArgs) As System.Drawing.Graphics
    Return MyBase.OnStartPage(document, e)
  End Function


  Public Overrides Sub OnEndPage(ByVal document As System.Drawing.Printing.PrintDocument, ByVal e As System.Drawing.Printing.PrintPageEventArgs)
    Try
      ' Errors raised while the finished page is handed on surface here rather than in the
      ' document's own code.
      MyBase.OnEndPage(document, e)
    Catch ex As Exception
      Dim Msg As String = ""
      Dim MainInstruction As String = ""

      ' The dialog title comes from oGlobal.appName; the main instruction and the exception text
      ' fill the body.
      MainInstruction = "There was an error sending the job to the printer."
      Msg = "The error message is printed below. This print job will be cancelled." & vbCrLf & vbCrLf

      Msg &= ex.Message & "." 'Hardcoded period here since every exception ends with nothing...  

      TaskDialog.cTaskDialog.MessageBox(oGlobal.appName, MainInstruction, Msg, "", "", "", TaskDialog.eTaskDialogButtons.OK, TaskDialog.eSysIcons.Error, TaskDialog.eSysIcons.Application)
      e.Cancel = True ' This will cancel everything on the print queue. The PrintJobComplete event will be called
    End Try
  End Sub

End Class
End Namespace
