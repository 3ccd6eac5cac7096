' Exports the fonts shown in a list view to a text file the user chooses. The routine stops with a
' message when the list view is empty. Otherwise frmCopyFontList builds the text for the selected
' fonts, and a save dialog asks where to put it. A header that depends on the active font list is
' placed in front of that text before the file is written, and the user is then offered a chance
' to open it. Cancelling either dialog ends the routine without writing anything.
Imports System
Imports Microsoft.VisualBasic
Imports PSTaskDialog
Imports System.Text
Imports System.IO
Imports System.Windows.Forms

Namespace WelteRia
Module modMenuActions
   
    Public Sub SaveFontListToFile(ByVal pForm As frmMain, _
            ByVal pActiveFontList As FontListSelection, _
           ByVal pFFC As cFontFamilyCollection, ByVal pLV As System.Windows.Forms.ListView, _
           ByVal pPath As String, ByVal pFontGroup As String)

        Dim sTempPath As String = ""
        Dim sMsg As String = ""
        Dim sAns As String = ""
        Dim fFileSuccess As Boolean = False
        Dim oStringData As System.Text.StringBuilder = Nothing
        Dim dlgSaveFile As SaveFileDialog = Nothing
        Dim oFile As StreamWriter = Nothing
        Dim sData As String = ""
        Dim oDialogResult As DialogResult = DialogResult.OK

        ' Create a .txt list of the contents of the font list.

        cTaskDialog.ForceEmulationMode = True
        ' Task dialogs are forced into emulation mode; the same two settings are applied again
        ' before the confirmation dialog.
        cTaskDialog.UseToolWindowOnXP = False

        ' Only the list view is checked, so an empty view stops the export even if pFFC holds
        ' entries.
        If pLV.Items.Count = 0 Then

            sMsg = "There are no fonts in this list!"
            cTaskDialog.MessageBox(oGlobal.appName, _
                "There are no fonts in this folder.", sMsg, "", "", "", _
                eTaskDialogButtons.OK, eSysIcons.Information, eSysIcons.Information)
            Exit Sub

        Else
            '  Get the list of fonts tp be copied.

            Dim frmCopy As frmCopyFontList = New frmCopyFontList()
            ' Selects the file target; the resulting text is read back through pStringData once
            ' the dialog closes.
            frmCopy.pTarget = frmCopyFontList.FontListCopyTarget.ToFile

            frmCopy.pFontList = pFFC
            frmCopy.pListview = pLV
            oDialogResult = frmCopy.ShowDialog()
            ' pStringData is read before Dispose, because the form is released right after.
            sData = frmCopy.pStringData

            frmCopy.Dispose()
            frmCopy = Nothing

            ' Any result other than OK, such as Cancel, ends the export before the save dialog
            ' appears.
            If Not oDialogResult = Windows.Forms.DialogResult.OK Then
                Return
            End If

            dlgSaveFile = New SaveFileDialog()
            dlgSaveFile.DefaultExt = ".txt"
            dlgSaveFile.Filter = "Text (*.txt)|*.txt"
            dlgSaveFile.FilterIndex = 1
            dlgSaveFile.Title = "Save font list as text file"
            dlgSaveFile.OverwritePrompt = True
            ' The dialog's return value is ignored, and an empty FileName is how a cancel is
            ' detected.
            dlgSaveFile.ShowDialog(pForm)
            sTempPath = dlgSaveFile.FileName
            If sTempPath.Length = 0 Then
                dlgSaveFile = Nothing
                Return
            End If

            oStringData = New System.Text.StringBuilder()

            ' Build the text file output for the results.

            Select Case pActiveFontList
                ' Installed fonts get a title and timestamp, and uninstalled and group lists also
                ' put pPath on the second line. Any other selection writes no header, only the
                ' separator and the data.
                Case FontListSelection.InstalledFonts
                    oStringData.Append("Installed Fonts" & vbNewLine)
                    oStringData.Append(Now() & vbNewLine)

                Case FontListSelection.UnInstalledFonts
                    oStringData.Append("Uninstalled Fonts" & vbNewLine)
                    oStringData.Append(pPath & vbNewLine)
                    oStringData.Append(Now() & vbNewLine)

                Case FontListSelection.FontGroupFonts
                    oStringData.Append("Fonts Group - " & pFontGroup & vbNewLine)
                    oStringData.Append(pPath & vbNewLine)
                    oStringData.Append(Now() & vbNewLine)
            End Select

            oStringData.Append("-----------------------------------" & vbNewLine)
            oStringData.Append(sData & vbNewLine)

            ' List of files each on a separate string line terminated by Windows carriage return + line feed.

            Try

                ' CreateText overwrites an existing file, which the save dialog has already asked
                ' the user to confirm.
                oFile = File.CreateText(sTempPath)
                oFile.Write(oStringData.ToString())
                oFile.Close()
                fFileSuccess = True

            Catch ex As Exception
                sMsg = sTempPath & vbNewLine & vbNewLine
                sMsg &= oGlobal.appName & " could not write to the text file." & vbNewLine & vbNewLine
                sMsg &= "Runtime error: " & ex.Message
                MsgBox(sMsg, MsgBoxStyle.Exclamation, oGlobal.appName)
                fFileSuccess = False
            Finally
                ' Close runs again here so the writer is released even when Write throws.
                If oFile IsNot Nothing Then
                    Try
                        oFile.Close()
                    Catch
                    End Try
                End If
            End Try

            If fFileSuccess Then
                sMsg = sTempPath & vbNewLine & vbNewLine
                sMsg = sMsg & "A font list text file was created." & vbNewLine & vbNewLine
                sMsg = sMsg & "Do you wish to view the file?"
                cTaskDialog.ForceEmulationMode = True
                cTaskDialog.UseToolWindowOnXP = False
                If cTaskDialog.MessageBox(oGlobal.appName, _
                    "Font list created.", sMsg, "", "", "", _
                    eTaskDialogButtons.YesNo, eSysIcons.Question, eSysIcons.Information) = DialogResult.Yes Then

                    ' Runs only when the write succeeded and the user answered Yes.
                    LaunchURL(sTempPath)
                End If

            End If

            oFile = Nothing
            oStringData = Nothing
            dlgSaveFile = Nothing

        End If

    End Sub


End Module
End Namespace
