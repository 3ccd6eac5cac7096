' Shows every value under the Fonts registry key in an owner-drawn list view, checks whether each
' one's font file exists on disk, and lets the user delete, edit, bulk-remove, print or export the
' entries. Loading and Refresh start a BackgroundWorker whose DoWork runs ReadRegistry off the UI
' thread. ReadRegistry fills the keyed collection oRegistryColl and adds matching list view items
' through Invoke-based helpers. RunWorkerCompleted then selects the first row and builds the
' summary. Each row's Tag holds its collection key, so every handler maps a row back to its entry
' through oRegistryColl, and the collection and the list view must always be changed together.
' Successful registry writes set a flag that the OK button and pChangesMade read.
Namespace lorsarex
Public Class frmRegistry
  Private WithEvents oThread As System.Threading.Thread = Nothing
  ''' <summary>
  ''' Entries read by ReadRegistry, keyed "val1", "val2" and so on in read order. List view Tags
  ''' carry these keys, and deletions remove from both this collection and the list view so that
  ''' lookups by Tag keep working.
  ''' </summary>
  Private oRegistryColl As New Collection
  ''' <summary>
  ''' Captured once when the form is built. ReadRegistry uses it to resolve bare file names, and
  ''' EditRegistryEntry passes it to the edit dialog and uses it to shorten the chosen paths.
  ''' </summary>
  Private sFontFolder As String = modGlobals.oGlobal.SystemFontFolder
  ''' <summary>
  ''' Holds the current sort column and direction. ColumnClick changes it and then calls Sort, which
  ''' uses it as the list view's comparer.
  ''' </summary>
  Private _columnsorter As New cRegistryEditorSort
  ''' <summary>
  ''' Set only after a registry write succeeds, whether a single delete, the bulk clean or an edit,
  ''' and never reset while the form is open.
  ''' </summary>
  Private _ChangesMade As Boolean = False

#Region "public class level enums"
  ''' <summary>
  ''' Values match the list view's column and subitem indexes. The item text is column 0, and
  ''' ReadRegistry adds the Value, FullPath and Status subitems in that order, so
  ''' RefreshListViewEntry and DrawSubItem can index by these names.
  ''' </summary>
  Public Enum eCol
    Name = 0
    Value = 1
    FullPath = 2
    Status = 3
  End Enum
#End Region

#Region "public properties"
  ''' <summary>
  ''' Lets the caller learn after the form closes whether the font registry was changed.
  ''' </summary>
  Public ReadOnly Property pChangesMade As Boolean
    Get
      Return _ChangesMade
    End Get
  End Property
#End Region

#Region "backgroundworker worker"
  ''' <summary>
  ''' Runs ReadRegistry off the UI thread. Load and Refresh start it, and its completion handler
  ''' selects the first row and refreshes the summary.
  ''' </summary>
  Private WithEvents oBackgroundTask As New System.ComponentModel.BackgroundWorker
#End Region

#Region "public subs & functions"
  ''' <summary>
  ''' Sets up the list view's image list and sorter before any items exist, so rows read later
  ''' resolve their ImageKey and sort by Name ascending from the start.
  ''' </summary>
  Public Sub New()
    Dim eStyle As lorsarex.eIconStyle = lorsarex.modMenu.GetIconStyle()

    ' This call is required by the designer.
    InitializeComponent()

    ' Add any initialization after the InitializeComponent() call.
    Me.Font = SystemFonts.IconTitleFont

    Me.lvRegistry.SmallImageList = GetSmallImageList()
    Me.lvRegistry.ListViewItemSorter = _columnsorter
    _columnsorter.SortColumn = eCol.Name
    _columnsorter.Order = SortOrder.Ascending
    ' The title shows whichever key GetFontRegistryKey chooses for the running platform.
    lblEntriesTitle.Text = "Font Registry Entries - " & GetFontRegistryKey()
    ' Only the Windows10 icon style gets the newer icon; every other style falls back to the older
    ' one.
    Select Case eStyle
      Case eIconStyle.Windows10
        Me.Icon = My.Resources.registry_10
      Case Else
        Me.Icon = My.Resources.registry_7
    End Select

  End Sub
#End Region

#Region "private subs and functions"

#Region "form events"
  ''' <summary>
  ''' Fonts and the theme are applied before the worker starts. The detail panel is cleared because
  ''' nothing is selected until RunWorkerCompleted picks the first row.
  ''' </summary>
  Private Sub frmRegistry_Load(sender As Object, e As System.EventArgs) Handles Me.Load
    '-- set the font on the form and all child controls
    lorsarex.modForms.SetFormFont(Me)
    lorsarex.modForms.SetControlFont(lblSummary, Me)
    lorsarex.modForms.SetControlFont(lblEntry, Me)
    lorsarex.modForms.SetControlFont(lblEntryStatus, Me)
    lorsarex.modForms.SetControlFont(lblEntryRecommended, Me)
    lorsarex.modForms.SetControlFont(lblEntryRepair, Me)

    '-- set the explorer theme for a more modern look
    lorsarex.modSystem.SetWindowTheme(lvRegistry.Handle, "explorer", Nothing)

    '-- set header glyphs to represent sort order
    lorsarex.modListView.DrawcolumnGlyph(lvRegistry, eCol.Name, _columnsorter.Order)

    ClearDetailPanel()

    ' RunWorkerAsync throws if the worker is already busy. Here it starts once per load, and
    ' cmdRefresh guards the later starts.
    oBackgroundTask.RunWorkerAsync()

  End Sub

  ''' <summary>
  ''' F1 and the Help button open the same topic in the application's help file.
  ''' </summary>
  Private Sub frmRegistry_HelpRequested(sender As Object, hlpevent As System.Windows.Forms.HelpEventArgs) Handles Me.HelpRequested
    System.Windows.Forms.Help.ShowHelp(Nothing, lorsarex.modGlobals.oGlobal.appHelpFile, "ref_tools_fontregistryeditor.html")

  End Sub

  Private Sub cmdHelp_Click(sender As System.Object, e As System.EventArgs) Handles cmdHelp.Click
    System.Windows.Forms.Help.ShowHelp(Nothing, lorsarex.modGlobals.oGlobal.appHelpFile, "ref_tools_fontregistryeditor.html")

  End Sub

  ''' <summary>
  ''' The reboot notice appears only when at least one write succeeded during this session; the form
  ''' closes either way.
  ''' </summary>
  Private Sub cmdOK_Click(sender As System.Object, e As System.EventArgs) Handles cmdOK.Click
    Dim pPrompt As String = ""
    Dim pDetails As String = ""
    '-- only check for reboot if changes were made
    If _ChangesMade Then
      pPrompt = "Rebooting your PC is recommended!"
      pDetails = "One or more changes were made to the Font section of your Registry." & vbCrLf & vbCrLf
      pDetails &= "It is recommended that you reboot your PC to see the full effect of the changes."
      lorsarex.TaskDialog.cTaskDialog.MessageBox("Printer's Apprentice", pPrompt, pDetails, _
                                               "",
                                               "", "", _
                                               TaskDialog.eTaskDialogButtons.OK, _
                                               TaskDialog.eSysIcons.Information, 0)
    End If

    Me.Close()
  End Sub

  ''' <summary>
  ''' The detail panel is emptied before the list is rebuilt, and RunWorkerCompleted selects the
  ''' first row again when the read ends.
  ''' </summary>
  Private Sub cmdRefresh_Click(sender As System.Object, e As System.EventArgs) Handles cmdRefresh.Click
    ' A click while a read is still running is left to that read, which fills the list anew.
    If oBackgroundTask.IsBusy Then Exit Sub
    ClearDetailPanel()
    oBackgroundTask.RunWorkerAsync()

  End Sub

#Region "detail panel"
#Region "detail panel event handlers"
  Private Sub cmdRegEdit_Click(sender As System.Object, e As System.EventArgs) Handles cmdRegEdit.Click
    lorsarex.modUtility.LaunchURL("regedit.exe")

  End Sub

  ''' <summary>
  ''' LinkData is the action string that UpdateRegistryDetails attached to the link ("delete" or
  ''' "edit"); any other value does nothing.
  ''' </summary>
  Private Sub lblEntryRepair_LinkClicked(sender As System.Object, e As System.Windows.Forms.LinkLabelLinkClickedEventArgs) Handles lblEntryRepair.LinkClicked
    Dim pAction = e.Link.LinkData.ToString
    Select Case pAction
      Case "delete"
        DeleteRegistryKey()
      Case "edit"
        EditRegistryEntry()
    End Select

  End Sub
#End Region
#End Region

#Region "menu & buttons event handlers"
  Private Sub cmdDelete_Click(sender As System.Object, e As System.EventArgs) Handles cmdDelete.Click
    DeleteRegistryKey()

  End Sub

  Private Sub cmdEdit_Click(sender As System.Object, e As System.EventArgs) Handles cmdEdit.Click
    EditRegistryEntry()

  End Sub

  ''' <summary>
  ''' Prints the entries in the list view's current display order, so the report follows whatever
  ''' sort the user chose. It stops before the print dialog when no printer is installed or when
  ''' IsValidPaperSize returns false.
  ''' </summary>
  Private Sub cmdPrint_Click(sender As System.Object, e As System.EventArgs) Handles cmdPrint.Click
    Dim pReason As String = ""
    Dim oCPR As lorsarex.bralerel.printing.printing.cPrintRegistry = Nothing
    Dim Entries As List(Of cRegistryEditorEntry) = Nothing
    Dim pKey As String
    Dim oREC As cRegistryEditorEntry = Nothing
    Dim sFont As String = ""
    Dim oPrinterSettings As System.Drawing.Printing.PrinterSettings = Nothing

    '-- setup odialog
    Dim oPD As New System.Windows.Forms.PrintDialog

    Dim oDR As System.Windows.Forms.DialogResult = DialogResult.None


    '-- does the user have a printer installed?
    If System.Drawing.Printing.PrinterSettings.InstalledPrinters.Count = 0 Then
      pReason = "There are no printers installed."
      lorsarex.TaskDialog.cTaskDialog.MessageBox("Printer's Apprentice", _
                                               "", pReason, _
                                               "", "", "", _
                                               lorsarex.TaskDialog.eTaskDialogButtons.OK, _
                                               lorsarex.TaskDialog.eSysIcons.Information, 0)
      Exit Sub

    End If

    '-- does the user have a printer with letter or A4 paper size?
    If lorsarex.bralerel.printing.printing.IsValidPaperSize() = False Then
      ' The message names the printer from the global settings, because the print dialog has not
      ' been shown yet at this point.
      pReason = modGlobals.oGlobal.PrinterSettings.PrinterName & vbCrLf & vbCrLf
      pReason &= "Please make sure your printer is set to use either letter " & _
        "or A4 sized paper."
      lorsarex.TaskDialog.cTaskDialog.MessageBox(lorsarex.modGlobals.oGlobal.appName, _
                                               "There is a printer problem.", _
                                               pReason, "", "", "", _
                                               lorsarex.TaskDialog.eTaskDialogButtons.OK, _
                                               lorsarex.TaskDialog.eSysIcons.Information, 0)
      Exit Sub
    End If

    '-- get user color printing options.
    oPD.AllowSelection = False
    ' Only whole-report printing is offered: selection, page ranges and the current page are all
    ' disabled.
    oPD.AllowSomePages = False
    oPD.AllowCurrentPage = False
    oPD.UseEXDialog = True

    '-- bail if user cancels printing
    If oPD.ShowDialog() = Windows.Forms.DialogResult.Cancel Then
      Exit Sub
    End If

    '-- setup printersettings
    oPrinterSettings = oPD.PrinterSettings
    ' Portrait orientation and margins of 50 on each side are forced onto the chosen settings;
    ' Margins counts in hundredths of an inch, so this is half an inch.
    oPrinterSettings.DefaultPageSettings.Landscape = False

    oPrinterSettings.DefaultPageSettings.Margins = New System.Drawing.Printing.Margins(50, 50, 50, 50)

    '-- get entries
    Entries = New List(Of cRegistryEditorEntry)
    ' Each row's Tag is its collection key, and the matching entry object, not the row text, goes
    ' into the report.
    For Each oLVI As ListViewItem In Me.lvRegistry.Items
      pKey = CStr(oLVI.Tag)
      oREC = oRegistryColl(pKey)
      Entries.Add(oREC)
    Next oLVI

    '-- print the report
    oCPR = New lorsarex.bralerel.printing.printing.cPrintRegistry(Entries)
    oCPR.pPrinterSettings = oPrinterSettings
    oCPR.Print()

    '-- clean up
    oCPR = Nothing
    oPrinterSettings = Nothing

  End Sub

  ''' <summary>
  ''' Bulk removal makes three passes over the list view. It counts the entries whose status is not
  ''' OK, asks the user to confirm, then deletes each of those values from the writable Fonts key.
  ''' Only the values actually deleted are removed from the collection and the list view; a value
  ''' whose deletion throws is counted in iFail and left in place.
  ''' </summary>
  Private Sub cmdNuke_Click(sender As Object, e As System.EventArgs) Handles cmdNuke.Click
    Dim pPrompt As String = ""
    Dim pDetails As String = ""
    Dim pNotes As String = ""

    '-- get the right registry key we need...
    Dim pREKey As String = GetFontRegistryKey()

    Dim oREC As cRegistryEditorEntry = Nothing
    Dim pKey As String = ""
    Dim reg As Microsoft.Win32.RegistryKey = Nothing

    Dim iBad As Integer = 0
    ' Collection keys of the values that were deleted successfully.
    Dim sDeleted As New ArrayList
    ' List view positions of the deleted rows. They are gathered in ascending order because the
    ' loop walks Items from front to back.
    Dim sIndex As New ArrayList
    Dim iFail As Integer = 0

    '-- first, loop through items to see how many broken fonts exist
    For Each oLVI As ListViewItem In Me.lvRegistry.Items
      pKey = CStr(oLVI.Tag)
      oREC = oRegistryColl(pKey)
      ' TargetFileMissing, ValueMissing and any other non-OK status all count as bad.
      If oREC.pStatus <> cRegistryEditorEntry.eRegistryEditorStatus.OK Then
        iBad += 1
      End If
    Next oLVI

    '-- is there even a problem?
    If iBad = 0 Then
      pPrompt = "Clean Registry"
      pDetails = "There are no invalid entries in the Fonts section of your Windows Registry." & vbCrLf & vbCrLf
      pDetails &= "Everything looks great and nothing needs to be done!"
      lorsarex.TaskDialog.cTaskDialog.MessageBox("Printer's Apprentice", _
                                               pPrompt, pDetails, "", "", "", _
                                               lorsarex.TaskDialog.eTaskDialogButtons.OK, _
                                               lorsarex.TaskDialog.eSysIcons.Information, 0)
      '-- focus on listview
      lvRegistry.Focus()
      Exit Sub
    End If

    '-- prompt to clean registry
    pPrompt = "Clean Registry"
    pDetails = "This will clean the Fonts section of your Windows Registry " & _
      "by removing Registry entries that point to font files that do not exist." & _
      vbCrLf & vbCrLf
    pDetails &= "There {0} in the Fonts section of your Registry that will be removed. " & _
      vbCrLf & vbCrLf
    pDetails &= "Are you sure you want to continue?"
    pNotes = "This action cannot be undone! Please make sure you know what you are doing!"
    ' Picks singular or plural wording: 1 gives "There is 1 entry", and 4 gives "There are 4
    ' entries".
    pDetails = String.Format(pDetails, IIf(iBad = 1, "is 1 entry", "are " & iBad & " entries"))

    ' Only a No result stops here; the removal proceeds on any other result.
    If lorsarex.TaskDialog.cTaskDialog.MessageBox("Printer's Apprentice", _
                                             pPrompt, pDetails, "", _
                                             pNotes, "", _
                                             lorsarex.TaskDialog.eTaskDialogButtons.YesNo, _
                                             lorsarex.TaskDialog.eSysIcons.Question, _
                                             lorsarex.TaskDialog.eSysIcons.Warning) = Windows.Forms.DialogResult.No Then
      '-- focus on listview
      lvRegistry.Focus()
      Exit Sub
    End If

    Try
      ' Opening the key for write access fails without sufficient rights. That case is reported,
      ' and nothing is changed.
      reg = Microsoft.Win32.Registry.LocalMachine.OpenSubKey(pREKey, True)

    Catch ex As Exception
      pDetails = pREKey & vbCrLf & vbCrLf
      pDetails &= "This Registry key could not be opened."
      lorsarex.TaskDialog.cTaskDialog.MessageBox("Printer's Apprentice", _
                                               pPrompt, pDetails, "", "", "", _
                                               lorsarex.TaskDialog.eTaskDialogButtons.OK, _
                                               lorsarex.TaskDialog.eSysIcons.Information, 0)
      '-- focus on listview
      lvRegistry.Focus()
      Exit Sub

    End Try

    '-- we have a "bad" registry entry, so delete it
    Me.Cursor = Cursors.WaitCursor
    Dim pValueName As String = ""
    ' Neither the collection nor the rows are touched inside this loop, so the recorded indexes
    ' stay valid until the removal passes below.
    For Each oLVI As ListViewItem In Me.lvRegistry.Items
      pKey = CStr(oLVI.Tag)
      oREC = oRegistryColl(pKey)
      If oREC.pStatus <> cRegistryEditorEntry.eRegistryEditorStatus.OK Then

        Try
          pValueName = oREC.pKey
          '-- okay, we have a problem
          reg.DeleteValue(pValueName)
          '-- track successful deletions
          sDeleted.Add(pKey)
          sIndex.Add(oLVI.Index)

        Catch ex As Exception
          iFail += 1
        End Try
      End If
    Next oLVI

    reg.Close()

    '-- remove successful deletes from registry collection...
    For Each pKey In sDeleted
      '-- remove from current registry collection, too'
      oRegistryColl.Remove(pKey)
    Next pKey

    '-- remove the deleted items from the listview in reverse order, so as
    '-- not to disturb the positions of the items still to be removed
    For iPos As Integer = sIndex.Count - 1 To 0 Step -1
      ' Example: if rows 2, 5 and 9 were deleted, removing 9, then 5, then 2 leaves each remaining
      ' index pointing at its intended row. Removing 2 first would shift row 5 to position 4.
      Me.lvRegistry.Items.RemoveAt(CInt(sIndex(iPos)))
    Next

    ' The summary is recounted from the collection, which now holds only the entries that
    ' survived.
    UpdateSummary()

    '-- changes successfully made...
    _ChangesMade = True

    '-- focus on listview
    lvRegistry.Focus()

    Me.Cursor = Cursors.Default
  End Sub

#End Region

#Region "listview events"
  ''' <summary>
  ''' The Delete key goes through the same confirmation as the Delete button.
  ''' </summary>
  Private Sub lvRegistry_KeyUp(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles lvRegistry.KeyUp
    If e.KeyCode = Keys.Delete Then DeleteRegistryKey()

  End Sub

  ''' <summary>
  ''' This also fires on programmatic selection after a read completes or a row is deleted, so the
  ''' detail panel follows the selection.
  ''' </summary>
  Private Sub lvRegistry_SelectedIndexChanged(sender As Object, e As System.EventArgs) Handles lvRegistry.SelectedIndexChanged
    UpdateRegistryDetails()

  End Sub
#End Region

#Region "category listview column click"
  ''' <summary>
  ''' Example: if the list is sorted by Name ascending, clicking Name gives descending, and clicking
  ''' Value next gives Value ascending. The other columns' glyphs are cleared first, so only the
  ''' sorted column shows an arrow.
  ''' </summary>
  Private Sub lvRegistry_ColumnClick(sender As System.Object, e As System.Windows.Forms.ColumnClickEventArgs) Handles lvRegistry.ColumnClick
    Dim pKey As String = ""

    '-- set all other columns glyphs to "unsorted"
    For Each oCH As ColumnHeader In lvRegistry.Columns
      If oCH.Index <> e.Column Then
        modListView.DrawcolumnGlyph(lvRegistry, oCH.Index, SortOrder.None)
      End If
    Next

    '-- reverse sort order if this column was previously sorted
    If e.Column = _columnsorter.SortColumn Then
      If _columnsorter.Order = SortOrder.Ascending Then
        _columnsorter.Order = SortOrder.Descending
      Else
        _columnsorter.Order = SortOrder.Ascending
      End If
    Else
      '-- set the sort column from the clicked column
      _columnsorter.SortColumn = CType(e.Column, eCol)

      '-- did we click a different column than the column we previously
      '-- sorted on? if so, default to ascending
      _columnsorter.Order = SortOrder.Ascending
    End If

    '-- draw column glyph
    lorsarex.modListView.DrawcolumnGlyph(lvRegistry, e.Column, _columnsorter.Order)

    '-- perform the sort
    Me.lvRegistry.Sort()

  End Sub
#End Region

#Region "registry file handling"

#Region "export to text file"
  ''' <summary>
  ''' Writes the Fonts key as plain text: a bracketed header with the full key path, then one
  ''' unescaped "name"="data" line per value. It reads the live registry at the fixed NT Fonts path
  ''' rather than the list view, so the current sort and any unsaved rows play no part.
  ''' </summary>
  Private Sub cmdExportTXT_Click(sender As System.Object, e As System.EventArgs) Handles cmdExportTXT.Click
    Dim oSB As Text.StringBuilder = Nothing
    Dim pFile As String = ""
    Dim oSD As SaveFileDialog = Nothing
    Dim oSW As IO.StreamWriter = Nothing
    Dim pKey As String = "SOFTWARE\Microsoft\Windows NT\CurrentVersion\Fonts"
    Dim oLM As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.LocalMachine
    Dim oReg As Microsoft.Win32.RegistryKey = Nothing
    Dim pRegValue As String = ""
    Dim pRegVal As String = ""
    Dim bSuccess As Boolean = False
    Dim pMessage As String = ""

    '-- display a file save dialog to get the user's desired file to save
    oSD = New SaveFileDialog
    oSD.DefaultExt = ".txt"

    oSD.Filter = "Text (*.txt)|*.txt"
    oSD.FilterIndex = 1
    oSD.Title = "Save as text file"
    oSD.OverwritePrompt = True

    oSD.ShowDialog(Me)
    ' FileName stays empty when the dialog is cancelled, which is how cancellation is detected;
    ' the dialog result itself is not checked.
    pFile = oSD.FileName

    '-- bail if no file specified (user hit Cancel, probably)
    If pFile.Length = 0 Then
      oSD = Nothing
      Exit Sub
    End If

    '-- create our string builder
    oSB = New Text.StringBuilder

    '-- buid first part of registry entry
    oSB.AppendLine(String.Format("[{0}\{1}]", Microsoft.Win32.Registry.LocalMachine.ToString(), pKey))

    '-- open the fonts registry key
    oReg = oLM.OpenSubKey(pKey)

    '-- loop and get each value
    For Each pRegValue In oReg.GetValueNames
      pRegVal = oReg.GetValue(pRegValue)

      '-- write to string builder
      oSB.AppendLine(String.Format("""{0}""=""{1}""", pRegValue, pRegVal))
    Next pRegValue

    '-- close registry key
    oReg.Close()

    '-- write out the objects to the text file
    Try
      ' File.CreateText writes UTF-8 and replaces any existing file of that name.
      oSW = IO.File.CreateText(pFile)
      oSW.Write(oSB.ToString())
      oSW.Close()
      bSuccess = True

    Catch ex As Exception
      pMessage = pFile & vbCrLf & vbCrLf
      pMessage &= "Printer's Apprentice could not write to the text file." & vbCrLf & vbCrLf
      pMessage &= "Runtime error: " & ex.Message
      MsgBox(pMessage, MsgBoxStyle.Exclamation, "Printer's Apprentice")
      bSuccess = False

    End Try

    '-- if no exception, then inform user of successful operation...
    If bSuccess And IO.Path.GetExtension(pFile).ToLower() = ".txt" Then
      ' The offer to open the file is made only when the write succeeded and the chosen name ends
      ' in .txt, compared case-insensitively.
      pMessage = pFile & vbCrLf & vbCrLf
      pMessage &= "The font Registry text file was created." & vbCrLf & vbCrLf
      pMessage &= "Do you wish to view the file?"
      If lorsarex.TaskDialog.cTaskDialog.MessageBox("Printer's Aprentice", _
                                               "Font Registry file created.", pMessage, _
                                               "", "", "", _
                                               lorsarex.TaskDialog.eTaskDialogButtons.YesNo, _
                                               lorsarex.TaskDialog.eSysIcons.Question, 0) = _
                                                 Windows.Forms.DialogResult.Yes Then
        lorsarex.modUtility.LaunchURL(pFile)
      End If
    End If

    '-- clean up
    oSW = Nothing
    oSB = Nothing
    oSD = Nothing

  End Sub
#End Region

#Region "export to re file"
  ''' <summary>
  ''' Builds a file in regedit's import format: the version header, a blank line, the key header,
  ''' then one escaped "name"="data" line per value read from the live key.
  ''' </summary>
  Private Sub cmdExportREG_Click(sender As System.Object, e As System.EventArgs) Handles cmdExportREG.Click
    Dim oSB As Text.StringBuilder = Nothing
    Dim pFile As String = ""
    Dim oSD As SaveFileDialog = Nothing
    Dim oSW As IO.StreamWriter = Nothing
    Dim pKey As String = "SOFTWARE\Microsoft\Windows NT\CurrentVersion\Fonts"
    Dim oLM As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.LocalMachine
    Dim oReg As Microsoft.Win32.RegistryKey = Nothing
    Dim pRegValue As String = ""
    Dim pRegVal As String = ""
    Dim bSuccess As Boolean = False
    Dim pMessage As String = ""

    '-- display a file save dialog to get the user's desired file to save
    oSD = New SaveFileDialog
    oSD.DefaultExt = ".txt"

    oSD.Filter = "Registry (*.reg)|*.reg"
    oSD.FilterIndex = 1
    oSD.Title = "Save Font Registry as .REG file"
    oSD.OverwritePrompt = True

    oSD.ShowDialog(Me)
    pFile = oSD.FileName

    '-- bail if no file specified (user hit Cancel, probably)
    If pFile.Length = 0 Then
      oSD = Nothing
      Exit Sub
    End If

    '-- create our string builder
    oSB = New Text.StringBuilder

    '-- registry file header, for the UTF-16 file written below
    oSB.AppendLine("Windows Registry Editor Version 5.00")
    ' The blank line separates the header from the key section. Backslashes are doubled before
    ' quotes are escaped, so the backslash added for a quote is not doubled again; for example,
    ' a"b\c becomes a\"b\\c.
    oSB.AppendLine()

    '-- buid first part of registry entry
    oSB.AppendLine(String.Format("[{0}\{1}]", Microsoft.Win32.Registry.LocalMachine.ToString(), pKey))

    '-- open the fonts registry key
    oReg = oLM.OpenSubKey(pKey)

    '-- loop and get each value
    For Each pRegValue In oReg.GetValueNames
      ' The live registry is read, not the list view. Backslashes and quotes are escaped, as a
      ' .reg file needs.
      pRegVal = oReg.GetValue(pRegValue)

      '-- write to string builder
      oSB.AppendLine(String.Format("""{0}""=""{1}""", pRegValue.Replace("\", "\\").Replace("""", "\"""), pRegVal.Replace("\", "\\").Replace("""", "\""")))
    Next pRegValue

    '-- close registry key
    oReg.Close()

    '-- write out the objects to the text file
    Try
      ' Encoding.Unicode writes little-endian with a byte order mark, and False replaces any
      ' existing file.
      oSW = New IO.StreamWriter(pFile, False, System.Text.Encoding.Unicode)
      oSW.Write(oSB.ToString())
      oSW.Close()
      bSuccess = True

    Catch ex As Exception
      pMessage = pFile & vbCrLf & vbCrLf
      pMessage &= "Printer's Apprentice could not write to the text file." & vbCrLf & vbCrLf
      pMessage &= "Runtime error: " & ex.Message
      MsgBox(pMessage, MsgBoxStyle.Exclamation, "Printer's Apprentice")
      bSuccess = False

    End Try

    '-- clean up
    oSW = Nothing
    oSB = Nothing
    oSD = Nothing

  End Sub
#End Region

#End Region

#End Region

  ''' <summary>
  ''' This runs on a worker thread, which is why ReadRegistry touches the list view and progress bar
  ''' only through the Invoke helpers.
  ''' </summary>
  Private Sub oBackgroundTask_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles oBackgroundTask.DoWork
    ReadRegistry()

  End Sub

  ''' <summary>
  ''' Runs on the UI thread after the read. Selecting row 0 raises SelectedIndexChanged, which fills
  ''' the detail panel, and then the summary is counted from the filled collection. With no rows,
  ''' nothing is selected and the panel stays cleared.
  ''' </summary>
  Private Sub oBackgroundTask_RunWorkerCompleted(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles oBackgroundTask.RunWorkerCompleted
    If Me.lvRegistry.Items.Count > 0 Then
      Me.lvRegistry.Items(0).Selected = True
    End If
    UpdateSummary()
  End Sub

#Region "ListView Ownter Draw"
  ''' <summary>
  ''' Only the Status column is drawn here; the other columns fall back to default painting. For
  ''' Status, the background depends on the item state, and the text is red when the entry's file or
  ''' value is missing.
  ''' </summary>
  Private Sub lvRegistry_DrawSubItem(ByVal sender As Object, ByVal e As System.Windows.Forms.DrawListViewSubItemEventArgs) Handles lvRegistry.DrawSubItem
    Dim Graphics As System.Drawing.Graphics = e.Graphics
    Dim pRegKey As String = CStr(e.Item.Tag)
    Dim bSelected As Boolean = e.Item.Selected
    Dim bFocused As Boolean = False
    Dim bHot As Boolean = False
    Dim bIndeterminate As Boolean = False
    Dim Renderer As System.Windows.Forms.VisualStyles.VisualStyleRenderer = Nothing
    Dim elemNormal As System.Windows.Forms.VisualStyles.VisualStyleElement = System.Windows.Forms.VisualStyles.VisualStyleElement.ListView.Item.Normal
    Dim elemSel As System.Windows.Forms.VisualStyles.VisualStyleElement = System.Windows.Forms.VisualStyles.VisualStyleElement.ListView.Item.Selected
    Dim elemSelNotFoc As System.Windows.Forms.VisualStyles.VisualStyleElement = System.Windows.Forms.VisualStyles.VisualStyleElement.ListView.Item.SelectedNotFocus
    Dim elemHot As System.Windows.Forms.VisualStyles.VisualStyleElement = System.Windows.Forms.VisualStyles.VisualStyleElement.ListView.Item.Hot
    Dim oBrush As SolidBrush = Nothing
    Dim oLVI As ListViewItem = e.Item
    Dim bRender As Boolean = System.Windows.Forms.Application.RenderWithVisualStyles
    Dim bForceDefault As Boolean = True
    Dim oREC As cRegistryEditorEntry = Nothing

    '-- not our column? then paint it normally'
    If e.ColumnIndex <> eCol.Status Then
      e.DrawDefault = True
      Exit Sub
    End If

    '-- get state properties
    bSelected = oLVI.Selected
    bFocused = ((e.ItemState And ListViewItemStates.Focused) = ListViewItemStates.Focused)
    bHot = ((e.ItemState And ListViewItemStates.Hot) = ListViewItemStates.Hot)
    bIndeterminate = ((e.ItemState And ListViewItemStates.Indeterminate) = ListViewItemStates.Indeterminate)

    '-- define the ideal brush for this cell.
    Select Case True
      ' The first matching case wins. Selected, focused and hot gives HotTrack; selected and
      ' focused gives Highlight; selected without focus or hover gives Control; selected and hot
      ' without focus also gives Highlight. An unselected row gets no brush unless it is
      ' indeterminate.
      Case (bSelected And bFocused And bHot)
        oBrush = New SolidBrush(SystemColors.HotTrack)
      Case (bSelected And bFocused And Not bHot)
        oBrush = New SolidBrush(SystemColors.Highlight)
      Case (bSelected And Not bFocused And Not bHot)
        oBrush = New SolidBrush(SystemColors.Control)
      Case bIndeterminate
        oBrush = New SolidBrush(Color.Red)
      Case bSelected
        oBrush = New SolidBrush(SystemColors.Highlight)
    End Select

    If bRender Then
      '-- define element state
      Select Case True
        Case (bSelected And bFocused)
          If System.Windows.Forms.VisualStyles.VisualStyleRenderer.IsElementDefined(elemSel) Then Renderer = New System.Windows.Forms.VisualStyles.VisualStyleRenderer(elemSel)
        Case (bSelected And Not bFocused)
          If System.Windows.Forms.VisualStyles.VisualStyleRenderer.IsElementDefined(elemSelNotFoc) Then Renderer = New System.Windows.Forms.VisualStyles.VisualStyleRenderer(elemSelNotFoc)
        Case bHot
          If System.Windows.Forms.VisualStyles.VisualStyleRenderer.IsElementDefined(elemHot) Then Renderer = New System.Windows.Forms.VisualStyles.VisualStyleRenderer(elemHot)
        Case bSelected
          If System.Windows.Forms.VisualStyles.VisualStyleRenderer.IsElementDefined(elemSel) Then
            Renderer = New System.Windows.Forms.VisualStyles.VisualStyleRenderer(elemSel)
          End If
        Case Else
          If System.Windows.Forms.VisualStyles.VisualStyleRenderer.IsElementDefined(elemNormal) Then Renderer = New System.Windows.Forms.VisualStyles.VisualStyleRenderer(elemNormal)
      End Select

      '-- without a renderer, paint the background ourselves
      If Not IsNothing(Renderer) Then
      Else
        If bSelected And Not IsNothing(oBrush) And Not bForceDefault Then
          e.DrawBackground()
          Graphics.FillRectangle(oBrush, e.Bounds)

        End If
      End If

    Else
      '-- render the background ourselves...
      e.DrawBackground()
      ' Without visual styles, the default background is drawn first, and the state brush, if any,
      ' then fills the cell over it.
      If Not IsNothing(oBrush) Then Graphics.FillRectangle(oBrush, e.Bounds)
    End If

    '-- define text color
    oREC = oRegistryColl(pRegKey)
    ' The Tag maps the row to its entry. A missing file and a missing value both draw red, and
    ' every other status uses the normal window text colour.
    Dim oForeColor As SolidBrush = SystemBrushes.WindowText
    Select Case oREC.pStatus
      Case cRegistryEditorEntry.eRegistryEditorStatus.OK
        oForeColor = SystemBrushes.WindowText
      Case cRegistryEditorEntry.eRegistryEditorStatus.TargetFileMissing
        oForeColor = Brushes.Red
      Case cRegistryEditorEntry.eRegistryEditorStatus.ValueMissing
        oForeColor = Brushes.Red
      Case Else
        oForeColor = SystemBrushes.WindowText
    End Select

    '-- render the text
    With e.Graphics
      ' The sub-item text is drawn in the list view's own font, clipped to the cell bounds.
      .DrawString(e.SubItem.Text, _
                  lvRegistry.Font, _
                   oForeColor, _
                   e.Bounds)
    End With
  End Sub

  ''' <summary>
  ''' Headers are left to default painting; only sub-items are custom drawn.
  ''' </summary>
  Private Sub lvRegistry_DrawColumnHeader(ByVal sender As Object, ByVal e As System.Windows.Forms.DrawListViewColumnHeaderEventArgs) Handles lvRegistry.DrawColumnHeader
    e.DrawDefault = True

  End Sub

#End Region

#Region "clear detail panel"
  ''' <summary>
  ''' Clears only the large icon and the entry text. The status, repair and recommendation labels
  ''' keep their last content until UpdateRegistryDetails runs again.
  ''' </summary>
  Private Sub ClearDetailPanel()
    imgEntryIcon.Image = Nothing
    lblEntry.Text = ""

  End Sub
#End Region

#Region "update summary"
  ''' <summary>
  ''' Counts OK entries against all other entries in the collection. Example: 250 entries with 3 not
  ''' OK gives "3 of the 250 entries ... are invalid". An empty collection matches the healthy case
  ''' and reports 0 entries. N0 adds the current culture's group separators, such as 1,234 in
  ''' English.
  ''' </summary>
  Private Sub UpdateSummary()
    Dim iNormal As Integer = 0
    Dim iBad As Integer = 0
    Dim pText As String = ""
    Dim eStyle As lorsarex.eIconStyle = lorsarex.modMenu.GetIconStyle()
    Dim oImg As Image = Nothing

    For Each oREC As cRegistryEditorEntry In oRegistryColl
      Select Case oREC.pStatus
        Case cRegistryEditorEntry.eRegistryEditorStatus.OK
          iNormal += 1
        Case Else
          iBad += 1
      End Select
    Next

    Select Case True
      Case iNormal = oRegistryColl.Count
        '-- okay state...
        pText = "All {0:N0} entries in the Fonts section of your Registry are healthy."
        pText = String.Format(pText, iNormal)
        oImg = cIcons.GetIcon(cIcons.eIcon.GreenCheck, eStyle, cIcons.eSize.s48)
      Case Else
        '-- problem state
        pText = "{0:N0} of the {1:N0} entries in the Fonts section of your Registry are invalid."
        pText = String.Format(pText, iBad, oRegistryColl.Count)
        oImg = cIcons.GetIcon(cIcons.eIcon.AlertYellow, eStyle, cIcons.eSize.s48)

    End Select

    imgSummaryIcon.Image = oImg
    lblSummary.Text = pText

  End Sub
#End Region

#Region "update registry details"
  ''' <summary>
  ''' Fills the detail panel from the first selected row's entry and does nothing when no row is
  ''' selected. The repair links are cleared and rebuilt for each entry, and both repair labels are
  ''' hidden when the entry has no repair text.
  ''' </summary>
  Private Sub UpdateRegistryDetails()
    Dim oREC As cRegistryEditorEntry = Nothing
    Dim pKey As String = ""
    Dim pStr As String = ""

    '-- ensure an font is selected
    If Me.lvRegistry.SelectedItems.Count = 0 Then Exit Sub

    pKey = CStr(lvRegistry.SelectedItems(0).Tag)
    oREC = oRegistryColl(pKey)

    '-- update details..
    imgEntryIcon.Image = oREC.pLargeIcon
    lblEntry.Text = oREC.pRegistryString

    imgEntry16.Image = oREC.pStatusIcon
    lblEntryStatus.Text = oREC.pLongStatusText

    lblEntryRepair.Links.Clear()
    lblEntryRepair.Text = oREC.pRepairText

    If lblEntryRepair.Text.Length > 0 Then
      lblEntryRecommended.Visible = True
      lblEntryRepair.Visible = True

      ' Each link starts where its word is found in the repair text. It spans six characters for
      ' "Delete" and ten for "Edit Entry", and it carries the action string read by
      ' lblEntryRepair_LinkClicked.
      lblEntryRepair.Links.Add(Me.lblEntryRepair.Text.IndexOf("Delete"), 6, "delete")
      lblEntryRepair.Links.Add(Me.lblEntryRepair.Text.IndexOf("Edit Entry"), 10, "edit")

    Else
      lblEntryRecommended.Visible = False
      lblEntryRepair.Visible = False

    End If

  End Sub
#End Region

#Region "report icons"
  ''' <summary>
  ''' Builds the s16 icons for the current icon style under the names that the rows' ImageKey values
  ''' refer to. A row whose key is not among these names shows no icon.
  ''' </summary>
  Private Function GetSmallImageList() As ImageList
    Dim oIL As New ImageList
    Dim eStyle As lorsarex.eIconStyle = lorsarex.modMenu.GetIconStyle()
    Dim iQuestion As Image = Nothing
    Dim iTrueType As Image = Nothing
    Dim iOpenType As Image = Nothing
    Dim iFixed As Image = Nothing
    Dim iBlank As Image = Nothing

    iQuestion = cIcons.GetIcon(cIcons.eIcon.AlertYellow, eStyle, cIcons.eSize.s16)
    iTrueType = cIcons.GetIcon(cIcons.eIcon.FontTrueType, eStyle, cIcons.eSize.s16)
    iOpenType = cIcons.GetIcon(cIcons.eIcon.FontOpenTypeO, eStyle, cIcons.eSize.s16)
    iFixed = cIcons.GetIcon(cIcons.eIcon.Fixed, eStyle, cIcons.eSize.s16)
    iBlank = cIcons.GetIcon(cIcons.eIcon.BlankDocument, eStyle, cIcons.eSize.s16)

    oIL.TransparentColor = Color.Transparent
    oIL.ColorDepth = ColorDepth.Depth32Bit
    oIL.Images.Add("question", iQuestion)

    oIL.TransparentColor = Color.Transparent
    oIL.ColorDepth = ColorDepth.Depth32Bit
    oIL.Images.Add("truetype", iTrueType)

    oIL.TransparentColor = Color.Transparent
    oIL.ColorDepth = ColorDepth.Depth32Bit
    oIL.Images.Add("opentype", iTrueType)

    oIL.TransparentColor = Color.Transparent
    oIL.ColorDepth = ColorDepth.Depth32Bit
    oIL.Images.Add("fixed", iFixed)

    oIL.TransparentColor = Color.Transparent
    oIL.ColorDepth = ColorDepth.Depth32Bit
    oIL.Images.Add("blank", iBlank)

    Return oIL
  End Function
#End Region

#Region "thread-safe subs"
  ''' <summary>
  ''' Each helper below checks whether it runs on the UI thread. If not, it calls itself again
  ''' through Invoke, which blocks the worker until the UI thread has done the work.
  ''' </summary>
  Private Delegate Sub ListViewBeginUpdateInvoker()
  Private Delegate Sub ListViewEndUpdateInvoker()
  Private Delegate Sub ListViewClearItemsInvoker()
  Private Delegate Sub ListViewAddItemInvoker(ByVal pLIV As ListViewItem)
  Private Delegate Sub ListViewSelectFirstItemInvoker()
  Private Delegate Sub ProgressSetVisibleInvoker(ByVal pVisible As Boolean)
  Private Delegate Sub ProgressSetValueInvoker(ByVal pValue As Integer)

  Private Sub ListViewBeginUpdate()
    If Me.lvRegistry.InvokeRequired Then
      Me.lvRegistry.Invoke(New ListViewBeginUpdateInvoker(AddressOf ListViewBeginUpdate))
    Else
      Me.lvRegistry.BeginUpdate()
    End If
  End Sub

  Private Sub ListViewEndUpdate()
    If Me.lvRegistry.InvokeRequired Then
      Me.lvRegistry.Invoke(New ListViewEndUpdateInvoker(AddressOf ListViewEndUpdate))
    Else
      Me.lvRegistry.EndUpdate()
    End If
  End Sub

  Private Sub ListViewClearItems()
    If Me.lvRegistry.InvokeRequired Then
      Me.lvRegistry.Invoke(New ListViewClearItemsInvoker(AddressOf ListViewClearItems))
    Else
      Me.lvRegistry.Items.Clear()
    End If
  End Sub

  Private Sub ListViewAddItem(ByVal pLVI As ListViewItem)
    If Me.lvRegistry.InvokeRequired Then
      Me.lvRegistry.Invoke(New ListViewAddItemInvoker(AddressOf ListViewAddItem), New Object() {pLVI})
    Else
      Me.lvRegistry.Items.Add(pLVI)
    End If
  End Sub

  Private Sub ListViewSelectFirstItem()
    If Me.lvRegistry.InvokeRequired Then
      Me.lvRegistry.Invoke(New ListViewSelectFirstItemInvoker(AddressOf ListViewSelectFirstItem))
    Else
      If Me.lvRegistry.Items.Count > 0 Then Me.lvRegistry.Items(0).Selected = True
    End If
  End Sub

  ''' <summary>
  ''' tsProgress is reached through the form's InvokeRequired rather than through its own.
  ''' </summary>
  Private Sub ProgressSetVisible(ByVal pVisible As Boolean)
    If Me.InvokeRequired Then
      Me.Invoke(New ProgressSetVisibleInvoker(AddressOf ProgressSetVisible), New Object() {CObj(pVisible)})
    Else
      tsProgress.Visible = pVisible
    End If
  End Sub

  ''' <summary>
  ''' Equal values are skipped. For targets above 1, the bar is first stepped one below its current
  ''' value and then set to the target.
  ''' </summary>
  Private Sub ProgressSetValue(ByVal pValue As Integer)
    If Me.InvokeRequired Then
      Me.Invoke(New ProgressSetValueInvoker(AddressOf ProgressSetValue), New Object() {CObj(pValue)})
    Else
      If pValue = tsProgress.Value Then Exit Sub
      If pValue > 1 Then tsProgress.Value = tsProgress.Value - 1
      tsProgress.Value = pValue

    End If
  End Sub

#End Region

#Region "read registry"
  ''' <summary>
  ''' Runs on the worker thread. It clears the collection and the list, and it snapshots every name
  ''' and data string of the Fonts key under the lock. It then builds one entry and one row per
  ''' name, resolving each data string to a full path and checking whether that file exists.
  ''' </summary>
  Public Sub ReadRegistry()
    Dim pKey As String = ""
    Dim pFile As String = ""
    Dim pValue As String = ""
    Dim pFullPath As String = ""
    Dim eStatus As cRegistryEditorEntry.eRegistryEditorStatus = cRegistryEditorEntry.eRegistryEditorStatus.OK
    Dim pCollKey As String = ""
    ' Starts at -1 so that the first pre-increment gives index 0 into both arrays.
    Dim iCount As Integer = -1

    ' The collection is cleared directly on the worker thread, not through Invoke.
    oRegistryColl.Clear()

    '-- show progress
    ProgressSetVisible(True)

    ListViewClearItems()
    ' No BeginUpdate: Mono's ListView paints between the invoked adds and fails on the stale layout.

    ' Any exception here ends the read with whatever entries were added so far and shows no
    ' message. The EndUpdate and progress calls after the block still run.
    Try
      '-- grab key based on OS type
      pKey = GetFontRegistryKey()

      '-- connect to the Fonts registry key
      Dim oLM As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.LocalMachine
      Dim aNames As String(), aFiles As String()
      Dim iCtr As Integer = 0
      Dim iPct As Integer = 0
      Dim iCurCtr As Integer = -1
      Dim oLVI As ListViewItem = Nothing

      ' The values are read at once, under the lock of the other reads of the key, which would
      ' end this read when they close their key (see cFontRegistry.RegistryReadLock).
      SyncLock cFontRegistry.RegistryReadLock
        Dim oReg As Microsoft.Win32.RegistryKey = oLM.OpenSubKey(pKey)
        aNames = oReg.GetValueNames()
        ' Each data string is converted with CStr while the key is still open, so the loop below
        ' needs no further registry access.
        aFiles = Array.ConvertAll(aNames, Function(s) CStr(oReg.GetValue(s)))
        oReg.Close()
      End SyncLock

      '-- loop thru count of values and get each value
      iCtr = aNames.Length
      '-- start process

      For Each pValue In aNames
        iCurCtr += 1
        ' Example: with 200 names, index 0 reports 0, index 100 reports 50, and the last, index
        ' 199, reports CInt(99.5) = 100 under banker's rounding. An empty key skips the loop, so
        ' the zero count is never used as a divisor.
        iPct = CInt((iCurCtr / iCtr) * 100)
        ProgressSetValue(iPct)

        '-- get value file
        eStatus = cRegistryEditorEntry.eRegistryEditorStatus.OK
        pFile = aFiles(iCurCtr)

        ' Data that includes a directory is used as given, while a bare file name such as
        ' arial.ttf is looked up in the system font folder. Empty data is marked ValueMissing with
        ' no path; otherwise, a path that does not exist is marked TargetFileMissing.
        If pFile.Length > 0 Then
          pFullPath = IO.Path.GetDirectoryName(pFile)

          If pFullPath.Length = 0 Then
            '-- no folder given for file
            pFullPath = IO.Path.Combine(sFontFolder, pFile)
          Else
            pFullPath = pFile
          End If
          '-- does the file exist?
          If Not IO.File.Exists(pFullPath) Then eStatus = cRegistryEditorEntry.eRegistryEditorStatus.TargetFileMissing
        Else
          pFullPath = ""
          eStatus = cRegistryEditorEntry.eRegistryEditorStatus.ValueMissing
        End If

        '-- add to current registry collection
        pCollKey = "val" & iCurCtr + 1
        ' The key was built as "val" followed by the index plus one, because + binds tighter than
        ' &, so the first name becomes "val1". Collection.Add throws on a duplicate key, which
        ' cannot occur within one read because the collection was cleared first.
        Dim oFREC As New cRegistryEditorEntry(pValue, pFile, pFullPath, eStatus)
        oRegistryColl.Add(oFREC, pCollKey)

        '-- create listviewitemand add it
        oLVI = New ListViewItem
        ' Sub-items are added in eCol order after the item text, and the Tag stores the collection
        ' key that every later lookup uses.
        oLVI.Text = pValue
        oLVI.SubItems.Add(pFile)
        oLVI.SubItems.Add(pFullPath)
        oLVI.SubItems.Add(oFREC.pShortStatusText)
        oLVI.Tag = pCollKey
        oLVI.ImageKey = oFREC.pImageListKey
        ListViewAddItem(oLVI)


      Next pValue

    Catch ex As Exception

    End Try

    ListViewEndUpdate()

    ProgressSetVisible(False)


  End Sub
#End Region

#Region "refresh listview entry"
  ''' <summary>
  ''' Rewrites one row's four columns and its icon from its entry after that entry object has been
  ''' changed in place. The row keeps its position until the next sort.
  ''' </summary>
  Private Sub RefreshListViewEntry(ByVal pListViewIndex As Integer)
    Dim oLVI As ListViewItem = Me.lvRegistry.Items(pListViewIndex)
    Dim pKey As String = CStr(oLVI.Tag)
    Dim oREC As cRegistryEditorEntry = oRegistryColl(pKey)

    oLVI.Text = oREC.pKey
    oLVI.SubItems(eCol.Value).Text = oREC.pValue
    oLVI.SubItems(eCol.FullPath).Text = oREC.pFullPath
    oLVI.SubItems(eCol.Status).Text = oREC.pShortStatusText
    oLVI.ImageKey = oREC.pImageListKey

  End Sub
#End Region

#Region "delete registry entry"
  ''' <summary>
  ''' Deletes the selected row's value from the writable Fonts key after confirmation. An entry with
  ''' OK status gets an extra warning but can still be deleted. On success, the entry leaves both
  ''' the collection and the list, and the row that moved into the freed position is selected.
  ''' </summary>
  Private Sub DeleteRegistryKey()
    Dim pPrompt As String = ""
    Dim pDetails As String = ""
    Dim pNotes As String = ""

    Dim oREC As cRegistryEditorEntry = Nothing
    Dim pKey As String = ""
    '-- get the right registry key based on OS platform
    Dim pREKey As String = GetFontRegistryKey()

    Dim iIndex As Integer = 0
    Dim reg As Microsoft.Win32.RegistryKey = Nothing
    Dim pValueName As String = ""
    Dim bSuccess As Boolean = False


    '-- ensure an font is selected
    If Me.lvRegistry.SelectedItems.Count = 0 Then Exit Sub



    '-- get the installed font to delete and its collection key
    pKey = CStr(lvRegistry.SelectedItems(0).Tag)
    ' The row index and key are captured before the modal confirmation dialog and are used
    ' unchanged at removal time.
    iIndex = lvRegistry.SelectedItems(0).Index
    oREC = oRegistryColl(pKey)

    '-- define the message to the user here...
    pPrompt = "Delete Registry Entry"
    pDetails = oREC.pRegistryString & vbCrLf & vbCrLf

    If oREC.pStatus = cRegistryEditorEntry.eRegistryEditorStatus.OK Then
      pDetails &= "This registry entry appears OK and does not need to be removed." & vbCrLf & vbCrLf
    End If

    pDetails &= "Are you sure you want to delete " & _
      "this font Registry entry?"

    pNotes = "This action cannot be undone! Please make sure you know what you are doing!"

    '-- get yes/no answer
    If lorsarex.TaskDialog.cTaskDialog.MessageBox("Printer's Apprentice", _
                                             pPrompt, pDetails, "", _
                                             pNotes, "", _
                                             lorsarex.TaskDialog.eTaskDialogButtons.YesNo, _
                                             lorsarex.TaskDialog.eSysIcons.Question, _
                                             lorsarex.TaskDialog.eSysIcons.Warning) = Windows.Forms.DialogResult.No Then
      '-- focus on listview
      lvRegistry.Focus()
      Exit Sub
    End If

    '-- try to remove font
    Try
      ' Any failure, from opening the key for writing to deleting the value, lands in the catch
      ' block and shows the permissions message; nothing local is changed in that case.
      reg = Microsoft.Win32.Registry.LocalMachine.OpenSubKey(pREKey, True)
      '-- get value name
      pValueName = oREC.pKey
      reg.DeleteValue(pValueName)
      bSuccess = True

    Catch ex As Exception
      '-- if exception, notify user
      pPrompt = "Could not remove font Registry entry."
      pDetails = oREC.pRegistryString & vbCrLf & vbCrLf & "This entry could not be removed. You may not have the required permissions."
      lorsarex.TaskDialog.cTaskDialog.MessageBox("Printer's Apprentice", _
                                               pPrompt, pDetails, "", "", "", _
                                               lorsarex.TaskDialog.eTaskDialogButtons.OK, _
                                               lorsarex.TaskDialog.eSysIcons.Information, 0)
      bSuccess = False

    End Try

    '-- if successful, remove name from rego collection and listview
    If bSuccess Then
      '-- remove from current registry collection, too'
      oRegistryColl.Remove(pKey)
      lvRegistry.Items.RemoveAt(iIndex)
      ' After the removal, the following row sits at iIndex, and selecting it moves the details
      ' along. When the last row was deleted, that index is out of range, the exception is
      ' swallowed, and nothing is selected.
      lvRegistry.Focus()
      '-- wrapped in error handler
      Try
        '-- select next item in collection
        Me.lvRegistry.Items(iIndex).Selected = True

      Catch ex As Exception

      End Try

      UpdateSummary()
      UpdateRegistryDetails()
      '-- changes successfully made...
      _ChangesMade = True

    End If

  End Sub

  ''' <summary>
  ''' Only the two platform IDs are mapped; any other keeps the NT key.
  ''' </summary>
  Private Function GetFontRegistryKey() As String
    Dim pREKey As String = "SOFTWARE\Microsoft\Windows NT\CurrentVersion\Fonts"
    '-- get the right registry key we need...
    Select Case Environment.OSVersion.Platform
      Case PlatformID.Win32Windows
        '-- Win9X/Me
        pREKey = "software\microsoft\windows\currentversion\fonts"
      Case PlatformID.Win32NT
        '-- WinNT4/2000/XP
        pREKey = "SOFTWARE\Microsoft\Windows NT\CurrentVersion\Fonts"
    End Select

    Return pREKey

  End Function
#End Region

#Region "edit registry entry"
  ''' <summary>
  ''' Opens the edit dialog on the selected entry with its name and data, then writes the chosen
  ''' file back under the same value name as a REG_SZ string. Only a Cancel result stops here, and
  ''' the value name is never changed. On success, the in-memory entry and its row are updated
  ''' without rereading the registry.
  ''' </summary>
  Private Sub EditRegistryEntry()
    Dim oREC As cRegistryEditorEntry = Nothing
    Dim pKey As String = ""
    Dim iIndex As Integer = 0
    Dim reg As Microsoft.Win32.RegistryKey = Nothing
    Dim frmRE As frmRegistryEdit = Nothing
    Dim iDialogResult As DialogResult = DialogResult.Cancel
    Dim pValue As String = ""
    Dim pFile As String = ""
    Dim rootPath As Microsoft.Win32.RegistryKey = Microsoft.Win32.Registry.LocalMachine
    Dim oRegRoot As Microsoft.Win32.RegistryKey = Nothing
    Dim pREKey As String = GetFontRegistryKey()
    Dim pNewKey As String = ""
    Dim bSuccess As Boolean = False

    '-- ensure an font is selected
    If Me.lvRegistry.SelectedItems.Count = 0 Then Exit Sub

    '-- get the installed font name and its collection key
    pKey = CStr(lvRegistry.SelectedItems(0).Tag)
    iIndex = lvRegistry.SelectedItems(0).Index
    oREC = oRegistryColl(pKey)

    '-- load the rename form
    frmRE = New frmRegistryEdit
    frmRE.pFontsFolder = sFontFolder
    frmRE.Owner = Me.cmdEdit.FindForm
    frmRE.txtValue.Text = oREC.pKey
    frmRE.txtData.Text = oREC.pValue
    iDialogResult = frmRE.ShowDialog()
    If iDialogResult = DialogResult.Cancel Then
      frmRE = Nothing
      Exit Sub
    End If

    '-- get the new file name
    pFile = frmRE.pSelectedFile
    ' A chosen file whose path contains the font folder, compared case-insensitively, is stored as
    ' its bare file name; other files keep their full path. Example: with the folder
    ' C:\Windows\Fonts, C:\Windows\Fonts\arial.ttf is stored as arial.ttf, while D:\Fonts\x.ttf is
    ' stored whole.
    pValue = frmRE.pSelectedFile
    '-- if the pValue has the font directory path as the prefix, strip it

    If pValue.ToLower().IndexOf(sFontFolder.ToLower()) > -1 Then
      '-- has font directory name as the leading portion of the file name
      pValue = System.IO.Path.GetFileName(pValue)
    End If

    '-- update reg entry with file name
    Try
      '-- edit the value
      pNewKey = oREC.pKey

      reg = Microsoft.Win32.Registry.LocalMachine.OpenSubKey("software\microsoft\windows nt\currentversion\fonts", True)

      '-- saving as string type, not 0 terminated stringa as DWORD bin
      reg.SetValue(pNewKey, pValue, Microsoft.Win32.RegistryValueKind.String)
      reg.Close()
      bSuccess = True

    Catch ex As Exception
      bSuccess = False

    End Try


    If bSuccess Then
      '-- refresh the listitem
      oREC.pValue = pValue
      ' pFullPath keeps the full chosen path even when the stored data was shortened to a file
      ' name, which matches how ReadRegistry resolves bare names.
      oREC.pFullPath = pFile
      '-- assume success
      oREC.pStatus = cRegistryEditorEntry.eRegistryEditorStatus.OK
      ' iIndex was read before the modal dialog, and the row is refreshed in place at that index.
      RefreshListViewEntry(iIndex)
      '-- changes successfully made...
      _ChangesMade = True
      UpdateRegistryDetails()
      UpdateSummary()
    End If
    '-- clean up
    frmRE = Nothing

  End Sub
#End Region

#End Region

End Class
End Namespace
