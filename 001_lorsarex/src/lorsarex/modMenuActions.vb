' Exports the font list shown in one of the main form's four font tabs to a text file. It picks
' that tab's list view and font collection, and frmCopyFontListNew builds the list text. It then
' asks for a file name, adds a header that depends on the tab, writes the file and offers to open
' it. An empty list or any cancel ends the routine without writing.
Option Strict On
Option Explicit On
Imports VB = Microsoft.VisualBasic
Imports System.IO
Imports System.Collections.Generic
Imports System.Text
Imports BrightIdeasSoftware
Imports lorsarex.TaskDialog

Namespace lorsarex
Module modMenuActions
    Public Sub SaveFontListToFile(pForm As frmMain, pActiveFontList As eFontListSelection, _
                                  pFFC As cFontFamilyCollection, pLV As ListView, _
                                  pPath As String, pFontGroup As String)
        Dim MSG As String = ""
        Dim sMSG As String = ""
        Dim TITLE As String = ""
        Dim bRet As Boolean = False
        Dim oSB As Text.StringBuilder = Nothing
        Dim oSFD As SaveFileDialog = Nothing
        Dim oTW As StreamWriter = Nothing
        Dim oFFC As cFontFamilyCollection = Nothing
        Dim oLV As ObjectListView = Nothing
        Dim iItems As Integer = 0
        
        Dim oCopy As frmCopyFontListNew = Nothing
        Dim sListData As String = ""
        Dim eRet As DialogResult = Windows.Forms.DialogResult.OK
        
        ' Each case selects the list view, font collection, item count and empty-list message of
        ' one tab. Any other value leaves iItems at 0, so the routine warns and exits.
        Select Case pActiveFontList
            Case eFontListSelection.InstalledFonts
                oLV = pForm.ctlInstalledFonts.ctlFLV.lv
                oFFC = pForm.ctlInstalledFonts.EnumFonts.pFontList
                iItems = pForm.ctlInstalledFonts.ctlFLV.pItemCount
                sMSG = "There are no fonts in the Installed Fonts list."
            Case eFontListSelection.UninstalledFonts
                oLV = pForm.ctlFontFiles.ctlFLV.lv
                oFFC = pForm.ctlFontFiles.EnumFontFolder.pFontList
                iItems = pForm.ctlFontFiles.ctlFLV.pItemCount
                sMSG = "There are no fonts in the current folder."
            Case eFontListSelection.FontGroups
                oLV = pForm.ctlFontGroups.ctlFLV.lv
                oFFC = pForm.ctlFontGroups.EnumFontFolder.pFontList
                iItems = pForm.ctlFontGroups.ctlFLV.pItemCount
                sMSG = "There are no fonts in the current font group."
            Case eFontListSelection.FontSearch
                oLV = pForm.ctlFontSearch.ctlFLV.lv
                oFFC = pForm.ctlFontSearch.EnumFontFolder.pFontList
                iItems = pForm.ctlFontSearch.ctlFLV.pItemCount
                sMSG = "There are no fonts in the search results."
        End Select
        If iItems = 0 Then
            TITLE = "This folder is empty."
            cTaskDialog.MessageBox(oGlobal.appName, TITLE _
                                       , sMSG, "", "", "", eTaskDialogButtons.Ok _
                                       , eSysIcons.Warning, eSysIcons.Warning)
            Exit Sub
        End If
        ' The dialog builds the text for every item in the list. pStringData is read before
        ' Dispose because the form is released straight after.
        oCopy = New frmCopyFontListNew(pActiveFontList, oLV, oFFC, _
                             frmCopyFontListNew.eFontListCopyTarget.ToFile, _
                             frmCopyFontListNew.eFontListCopySelection.All)
        eRet = oCopy.ShowDialog()
        sListData = oCopy.pStringData
        oCopy.Dispose()
        oCopy = Nothing
        ' Cancelling the copy dialog stops before any file dialog appears.
        If eRet <> Windows.Forms.DialogResult.OK Then
            Exit Sub
        End If
        
        oSFD = New SaveFileDialog
        With oSFD
            .DefaultExt = ".txt"
            .Filter = "Text (*.txt)|*.txt"
            .FilterIndex = 1
            .Title = "Save font list as text file"
            .OverwritePrompt = True
            ' The dialog result is not checked. An empty FileName is what signals that no file was
            ' chosen, and from here on sMSG holds the path.
            .ShowDialog(pForm)
            sMSG = .FileName
        End With
        If sMSG.Length = 0 Then
            oSFD = Nothing
            Exit Sub
        End If

        oSB = New Text.StringBuilder
        ' The header lines differ per tab. Installed Fonts gets a title and a timestamp, and the
        ' folder and group tabs also add pPath. FontSearch has no case, so its file begins with
        ' the dashed separator.
        Select Case pActiveFontList
            Case eFontListSelection.InstalledFonts
                oSB.Append("Installed Fonts" & vbNewLine)
                oSB.Append(System.DateTime.Now & vbNewLine)
            Case eFontListSelection.UninstalledFonts
                oSB.Append("Uninstalled Fonts" & vbNewLine)
                oSB.Append(pPath & vbNewLine)
                oSB.Append(System.DateTime.Now & vbNewLine)
            Case eFontListSelection.FontGroups
                oSB.Append("Fonts Group - " & pFontGroup & vbNewLine)
                oSB.Append(pPath & vbNewLine)
                oSB.Append(System.DateTime.Now & vbNewLine)
        End Select
        oSB.Append("-----------------------------------" & vbNewLine)
        oSB.Append(sListData & vbNewLine)
        Try
            ' CreateText creates the file or overwrites an existing one; OverwritePrompt above has
            ' already asked the user to confirm an overwrite.
            oTW = System.IO.File.CreateText(sMSG)
            oTW.Write(oSB.ToString)
            oTW.Close()
            bRet = True
        Catch ex As Exception
            ' On failure the user sees the path and the exception message, and bRet stays False,
            ' so no open prompt follows.
            MSG = sMSG & vbNewLine & vbNewLine
            MSG &= oGlobal.appName & " could not write to the text file." & vbNewLine & vbNewLine
            MSG &= "Runtime error: " & ex.Message
            MsgBox(MSG, MsgBoxStyle.Exclamation, oGlobal.appName)
            bRet = False
        Finally
            ' Dispose also runs after Close on success, and any error it raises is swallowed.
            If oTW IsNot Nothing Then
                Try
                    oTW.Dispose()
                Catch
                End Try
            End If
        End Try

        If bRet Then
            MSG = sMSG & vbNewLine & vbNewLine
            MSG &= "A font list text file was created." & vbNewLine & vbNewLine
            MSG &= "Do you wish to view the file?"
            eRet = cTaskDialog.MessageBox(oGlobal.appName, "Font list created.", _
                                       MSG, "", "", "", eTaskDialogButtons.YesNo _
                                       , eSysIcons.Information, eSysIcons.Warning)
            If eRet = Windows.Forms.DialogResult.Yes Then
                ' The saved file's path is passed to LaunchURL only when the user answers Yes.
                modUtility.LaunchURL(sMSG)
            End If
        End If
        
        oCopy = Nothing
        oTW = Nothing
        oSB = Nothing
        oSFD = Nothing
        
    End Sub
End Module
End Namespace
