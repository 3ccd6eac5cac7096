Imports System.ComponentModel

Namespace lorsarex
''' <summary>
''' Gets the chosen fonts ready for the print dialog: a background worker runs the list's
''' PrintDialog_PrepForPrinting while the bar shows its progress. The result is OK when it ends and
''' Cancel when the user stops it.
''' </summary>
Public Class frmPrintLoader
    Inherits Form

    Private WithEvents _Fonts As cFontFamilyCollection
    Private WithEvents oBW As New BackgroundWorker
    Private WithEvents cmdCancel As New Button
    Private lblStatus As New Label
    Private pbStatus As New ProgressBar

    Public Sub New()
        Me.New(New cFontFamilyCollection)
    End Sub

    Public Sub New(ByVal pFontsToPrint As cFontFamilyCollection)
        _Fonts = pFontsToPrint
        Text = "Preparing fonts to print"
        FormBorderStyle = FormBorderStyle.FixedDialog
        MinimizeBox = False
        MaximizeBox = False
        ShowInTaskbar = False
        StartPosition = FormStartPosition.CenterParent
        ClientSize = New Size(400, 100)
        lblStatus.SetBounds(12, 12, 376, 20)
        lblStatus.AutoEllipsis = True
        pbStatus.SetBounds(12, 36, 376, 18)
        cmdCancel.SetBounds(313, 64, 75, 25)
        cmdCancel.Text = "Cancel"
        Controls.AddRange(New Control() {lblStatus, pbStatus, cmdCancel})
        SetFormFont(Me)
    End Sub

    Private Sub frmPrintLoader_Shown(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Shown
        oBW.RunWorkerAsync()
    End Sub

    Private Sub oBW_DoWork(ByVal sender As Object, ByVal e As DoWorkEventArgs) Handles oBW.DoWork
        _Fonts.PrintDialog_PrepForPrinting(e)
    End Sub

    ''' <summary>
    ''' Raised on the worker's thread, so the controls are updated through BeginInvoke.
    ''' </summary>
    Private Sub _Fonts_eReportProgress(ByVal pStep As Integer, ByVal pCount As Integer, ByVal pTotal As Integer, ByVal pFontName As String, pMessage As String) Handles _Fonts.eReportProgress
        BeginInvoke(New MethodInvoker(Sub()
                                          pbStatus.Maximum = Math.Max(pTotal, 1)
                                          pbStatus.Value = Math.Min(pCount, pbStatus.Maximum)
                                          lblStatus.Text = pFontName
                                      End Sub))
    End Sub

    Private Sub oBW_RunWorkerCompleted(ByVal sender As Object, ByVal e As RunWorkerCompletedEventArgs) Handles oBW.RunWorkerCompleted
        If e.Error IsNot Nothing Then Throw e.Error
        DialogResult = If(e.Cancelled, DialogResult.Cancel, DialogResult.OK)
    End Sub

    Private Sub cmdCancel_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdCancel.Click
        _Fonts.pCancelled = True
    End Sub

End Class
End Namespace
