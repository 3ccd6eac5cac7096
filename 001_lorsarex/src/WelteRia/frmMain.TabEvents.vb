' Relays loading-progress messages from the six tab controls to the splash screen. It also
' converts the main tab strip's page order to and from a comma-delimited string of ordinal
' indexes. GetTabOrderString maps each page's caption to an index from 0 to 6. RestoreTabOrder
' reads such a string from oGlobal.Settings under SettingKey.TabOrder and re-adds the pages in
' that order. Both fall back to DEFAULT_TABORDER on failure, and RestoreTabOrder falls back again
' to a fixed order when the rebuilt strip does not hold seven pages.
#Region " Imports "

Option Strict On
Option Explicit On
Option Compare Binary

Imports WelteRia.Utilities.Logging
Imports WelteRia.Utilities
Imports System.Text

#End Region

Namespace WelteRia
Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

#Region " Private Class-Level Declarations "

#End Region

#Region " Private Methods "

    'events in this sub are wired up by handles statement.
    Private Sub CtlTabSingleChar_eControlLoading(ByVal pMessage As String) Handles CtlTabSingleChar.eControlLoading
        ' Each loading handler updates the splash status only while _Splash is set, so messages
        ' raised when there is no splash form are dropped. RefreshStatusLabels is called after the
        ' label text is set.
        If Not IsNothing(_Splash) Then
            _Splash.lblStatus.Text = pMessage
            _Splash.RefreshStatusLabels()
        End If
    End Sub
    Private Sub ctlTabMultiChar_eControlLoading(ByVal pMessage As String) Handles ctlTabMultiChar.eControlLoading
        If Not IsNothing(_Splash) Then
            _Splash.lblStatus.Text = pMessage
            _Splash.RefreshStatusLabels()
        End If
    End Sub
    Private Sub ctlTabText_eControlLoading(ByVal pMessage As String) Handles ctlTabText.eControlLoading
        If Not IsNothing(_Splash) Then
            _Splash.lblStatus.Text = pMessage
            _Splash.RefreshStatusLabels()
        End If
    End Sub
    Private Sub ctlTabKeyboard_eControlLoading(ByVal pMessage As String) Handles ctlTabKeyboard.eControlLoading
        If Not IsNothing(_Splash) Then
            _Splash.lblStatus.Text = pMessage
            _Splash.RefreshStatusLabels()
        End If
    End Sub
    Private Sub CtlTabFontInfo_eControlLoading(ByVal pMessage As String) Handles CtlTabFontInfo.eControlLoading
        If Not IsNothing(_Splash) Then
            _Splash.lblStatus.Text = pMessage
            _Splash.RefreshStatusLabels()
        End If
    End Sub
    Private Sub ctlTabCompareFonts_eControlLoading(ByVal pMessage As String) Handles ctlTabCompareFonts.eControlLoading
        If Not IsNothing(_Splash) Then
            _Splash.lblStatus.Text = pMessage
            _Splash.RefreshStatusLabels()
        End If
    End Sub

    'get the Z-order of the tab pages as a comma delmited string (ordinal index)
    Private Function GetTabOrderString() As String
        ' Captions are compared in lower case, so matching ignores case. A page whose caption
        ' matches none of the TabNameStrings values adds nothing to the string.
        Dim s As String = ""
        Try
            For i As Integer = 0 To tabMain.TabPages.Count - 1
                Dim sTabText As String = tabMain.TabPages.Item(i).Text.ToLower
                ' Example: for pages captioned TAB_TEXT, TAB_SINGLE and then TAB_MULTI, the loop
                ' builds "2,0,1," and the trim below returns "2,0,1".
                If (sTabText = TabNameStrings.TAB_SINGLE.ToLower) Then
                    s &= 0 & ","
                ElseIf (sTabText = TabNameStrings.TAB_MULTI.ToLower) Then
                    s &= 1 & ","
                ElseIf (sTabText = TabNameStrings.TAB_TEXT.ToLower) Then
                    s &= 2 & ","
                ElseIf (sTabText = TabNameStrings.TAB_KEYBOARD.ToLower) Then
                    s &= 3 & ","
                ElseIf (sTabText = TabNameStrings.TAB_FONTINFO.ToLower) Then
                    s &= 4 & ","
                ElseIf (sTabText = TabNameStrings.TAB_COMPARE.ToLower) Then
                    s &= 5 & ","
                ElseIf (sTabText = TabNameStrings.TAB_COMPARE_SELECTED.ToLower) Then
                    s &= 6 & ","
                Else
                    'do nothing
                End If
            Next
        Catch ex As Exception
            ' On any exception the partly built string is discarded and the default order is
            ' returned instead.
            s = DEFAULT_TABORDER
        End Try
        ' Removes the trailing comma left by the last appended index. An empty string, which
        ' results when no caption matched, passes through unchanged.
        If Strings.Right(s, 1) = "," Then s = s.Substring(0, s.Length - 1)
        Return s
    End Function

    'restore the Z order of the tab pages from the saved setting
    Private Sub RestoreTabOrder()
        Dim s As String = ""
        Dim selTab As TabPage = tabSingleChar
        Dim multTab As TabPage = tabMultiChar
        Dim txtTab As TabPage = tabText
        Dim keyTab As TabPage = tabKeyboard
        Dim infTab As TabPage = tabInfo
        Dim cmpTab As TabPage = tabCompare
        Dim cmpSel As TabPage = tabCompareSelected
        Dim sDefaultOrder As String = DEFAULT_TABORDER
        Dim bError As Boolean = False
        Dim bHasKey As Boolean = False
        ' Layout stays suspended while every page is removed and re-added, and it is resumed at
        ' the end on every path, including the fallback.
        tabMain.SuspendLayout()
        tabMain.Controls.Clear()
        s = oGlobal.Settings.GetString(SettingKey.TabOrder)
        If (IsNothing(s)) Then s = sDefaultOrder
        ' A missing or empty setting is replaced by the default order.
        If (s.Length = 0) Then s = sDefaultOrder
        ' The string must contain each digit from 0 to 6 somewhere, or the default order is used
        ' before any parsing.
        bHasKey = s.IndexOf("0") > -1 And s.IndexOf("1") > -1 And s.IndexOf("2") > -1 And s.IndexOf("3") > -1 And _
                  s.IndexOf("4") > -1 And s.IndexOf("5") > -1 And s.IndexOf("6") > -1
        If (Not bHasKey) Then s = sDefaultOrder
        Try
            Dim sArray() As String = s.Split(CChar(","))
            Dim l As Integer = LBound(sArray)
            Dim u As Integer = UBound(sArray)
            For i As Integer = l To u
                ' CInt throws on a non-numeric element, and the Catch turns that into the
                ' fallback. A number outside 0 to 6 matches no Case and adds no page.
                Select Case CInt(sArray(i))
                    Case 0
                        tabMain.TabPages.Add(tabSingleChar)
                    Case 1
                        tabMain.TabPages.Add(tabMultiChar)
                    Case 2
                        tabMain.TabPages.Add(tabText)
                    Case 3
                        tabMain.TabPages.Add(tabKeyboard)
                    Case 4
                        tabMain.TabPages.Add(tabInfo)
                    Case 5
                        tabMain.TabPages.Add(tabCompare)
                    Case 6
                        tabMain.TabPages.Add(tabCompareSelected)
                End Select
            Next
            ' Exactly seven controls are expected after the loop, and any other count triggers the
            ' fallback.
            bError = (tabMain.Controls.Count <> 7)
        Catch ex As Exception
            bError = True
        End Try
        If (bError = True) Then
            ' The fallback clears whatever was added and rebuilds the strip in the same sequence
            ' as indexes 0 through 6.
            tabMain.Controls.Clear()
            tabMain.TabPages.Add(tabSingleChar)
            tabMain.TabPages.Add(tabMultiChar)
            tabMain.TabPages.Add(tabText)
            tabMain.TabPages.Add(tabKeyboard)
            tabMain.TabPages.Add(tabInfo)
            tabMain.TabPages.Add(tabCompare)
            tabMain.TabPages.Add(tabCompareSelected)
        End If
        tabMain.ResumeLayout()
    End Sub

#End Region

End Class
End Namespace
