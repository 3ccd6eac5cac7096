' Options tab control that fills txtFolder with the font group folder held by oGlobal when it
' loads, and lets the user replace that path by browsing. The chosen folder is written only to
' txtFolder here.
Option Strict On
Option Explicit On

Imports System.Windows.Forms

Namespace WelteRia
Public Class ctlOptionsTabFontfiles
    Private Sub ctlOptionsTabFontfiles_Load(ByVal sender As System.Object, _
    ByVal e As System.EventArgs) _
    Handles MyBase.Load
        Dim sPath As String = ""
        Me.BorderStyle = Windows.Forms.BorderStyle.None
        Me.Padding = New System.Windows.Forms.Padding(0)

        ' When oGlobal is Nothing, the tab keeps its default back colour and the folder box stays
        ' empty.
        If IsNothing(oGlobal) Then
            'Can't think why this would happen
        Else
            oGlobal.VisualStyles.ApplyTabBackColor(Me)
            sPath = oGlobal.FontGroupFolder
            txtFolder.Text = sPath
        End If

    End Sub
    
    Private Sub cmdFolder_Click( _
    ByVal sender As System.Object, _
    ByVal e As System.EventArgs) _
    Handles cmdFolder.Click
        Dim oDlg As New FolderBrowserDialog
        Dim sPath As String = txtFolder.Text

        With oDlg
            .ShowNewFolderButton = True
            .Description = "Select Font Groups Folder"
            ' Opens the browser at whatever folder the text box currently holds.
            .SelectedPath = sPath
        End With

        Select Case oDlg.ShowDialog
            Case Windows.Forms.DialogResult.OK
                txtFolder.Text = oDlg.SelectedPath

            ' Cancelling or closing the dialog leaves txtFolder unchanged.
            Case Else
                'nothing    
        End Select

        oDlg.Dispose()
        oDlg = Nothing
    End Sub

End Class
End Namespace
