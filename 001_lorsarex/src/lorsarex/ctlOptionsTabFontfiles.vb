' Options page for the font groups folder: on load it fills the folder box from the shared oGlobal
' settings, and both load and the folder picker then run CheckPath, which shows a red warning when
' the path is empty or missing and hides it otherwise. Two buttons pass the font index box's text
' to ShowInWindowsExplorer and open a modal font index dialog built from oGlobal's indexer and
' options.
Namespace lorsarex
Public Class ctlOptionsTabFontfiles
    ' The rebuild cache option has no box on this page; this one, never shown, holds it for the options form.
    Friend chkRebuildCache As New CheckBox

    Private Sub ctlOptionsTabFontfiles_Load(sender As Object, e As _
        EventArgs) Handles Me.Load

        Me.BorderStyle = BorderStyle.None

        ' Without the shared settings object the box stays empty and no check runs, so no warning
        ' shows.
        If IsNothing(oGlobal) Then Exit Sub

        txtFolder.Text = oGlobal.FontGroupFolder

        CheckPath()

    End Sub

    Private Sub CheckPath()

        Dim s As String = txtFolder.Text
        Dim sMsg As String = ""

        If s.Length > 0 Then

            If Not IO.Directory.Exists(s) Then
                sMsg = ("Font groups folder does not exist.")
            End If
        Else
            sMsg = ("Font groups folder not specified.")
        End If

        If sMsg.Length > 0 Then
            lblMessage.Visible = True
            lblMessage.Text = sMsg
            lblMessage.ForeColor = Color.Red
        Else
            lblMessage.Visible = False
        End If
    End Sub


    Private Sub cmdFolder_Click(sender As Object, e As EventArgs) Handles cmdFolder.Click

        Dim fb As New FolderBrowserDialog
        Dim s As String = txtFolder.Text
        Dim resp As DialogResult

        fb.ShowNewFolderButton = True
        fb.Description = "Select Font Groups Folder"
        ' The browser starts at the current path; on Cancel the box keeps its text, yet the check
        ' still runs again.
        fb.SelectedPath = s

        resp = fb.ShowDialog
        If resp = Windows.Forms.DialogResult.OK Then
            txtFolder.Text = fb.SelectedPath
        End If

        fb.Dispose()
        fb = Nothing

        CheckPath()

    End Sub

    Private Sub cmdViewCache_Click(sender As Object, e As EventArgs) Handles cmdViewCache.Click

        'Show the file location in Windows Explorer
        Dim sFile As String = txtFontIndex.Text
        ShowInWindowsExplorer(sFile, ProcessWindowStyle.Normal)
    End Sub

    Private Sub cmdFontIndexOptions_Click(sender As Object, e As System.EventArgs) Handles cmdFontIndexOptions.Click

        Dim oFontIndexer As lorsarex.fontindex.frmIndex = Nothing

        oFontIndexer = New lorsarex.fontindex.frmIndex(oGlobal.pFontIndexer, oGlobal.pFontIndexOptions)
        ' ShowDialog blocks until the dialog closes, and only then is it disposed.
        oFontIndexer.ShowDialog()
        oFontIndexer.Dispose()
        oFontIndexer = Nothing

    End Sub
End Class
End Namespace
