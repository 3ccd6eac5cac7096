' Subclasses StandardPrintController, which prints straight to the printer without a status
' dialog. Each override only forwards to the base, so behaviour matches the base class, and
' OnStartPage passes on the Graphics that page handlers receive as e.Graphics.
Imports System.Drawing.Printing
Imports System.Drawing
Namespace WelteRia
Public Class cPrintController
    Inherits StandardPrintController

    Public Sub New()
        MyBase.New()

    End Sub

    Public Overrides Sub OnStartPrint(document As System.Drawing.Printing.PrintDocument, e As System.Drawing.Printing.PrintEventArgs)
        MyBase.OnStartPrint(document, e)
    End Sub

    Public Overrides Function OnStartPage(document As System.Drawing.Printing.PrintDocument, e As System.Drawing.Printing.PrintPageEventArgs) As System.Drawing.Graphics
        Return MyBase.OnStartPage(document, e)
    End Function

    Public Overrides Sub OnEndPage(document As System.Drawing.Printing.PrintDocument, e As System.Drawing.Printing.PrintPageEventArgs)
        MyBase.OnEndPage(document, e)
    End Sub

End Class
End Namespace
