' Options page that shows the program's tabs as an ordered list and converts that order to and
' from a comma-separated string of tab numbers. InitTabList reads the saved string from
' oGlobal.Settings, turns each number into a display name in lstTabOrder, and then appends any
' names still missing. cmdDefault resets the list to a fixed order. GetTabOrderString goes the
' other way, mapping each listed name back to its enum number, so the names in the list must match
' its literals to survive a save.
Option Explicit On
Option Infer Off

Namespace lorsarex
Public Class ctlOptionsTabUI
    Inherits ctlOptionsTabBase
    ' The visual styles option has no box on this page; this one, never shown, holds it for the options form.
    Friend chkVisualStyles As New CheckBox

    Public Sub New()
        InitializeComponent()
    End Sub

    Private Sub ctlOptionsTabUI_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        BorderStyle = Windows.Forms.BorderStyle.None
    End Sub


    Private Sub cmdDefault_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDefault.Click
        ' These seven names are the same literals that GetTabOrderString recognises, so a reset
        ' list converts back to all seven numbers.
        lstTabOrder.Items.Clear()
        lstTabOrder.Items.Add("Single Character")
        lstTabOrder.Items.Add("Character Set")
        lstTabOrder.Items.Add("Sample Text")
        lstTabOrder.Items.Add("Keyboard")
        lstTabOrder.Items.Add("Font Information")
        lstTabOrder.Items.Add("Font List")
        lstTabOrder.Items.Add("Compare Selected Fonts")
    End Sub

    Public Sub InitTabList()

        Dim strTabOrder As String
        strTabOrder = oGlobal.Settings.GetString(SettingKey.TabOrder)

        ' A missing setting and an empty one both fall back to DEFAULT_TABORDER, so Split below
        ' always gets some text.
        If IsNothing(strTabOrder) Then
            strTabOrder = DEFAULT_TABORDER
        End If
        If strTabOrder.Length = 0 Then
            strTabOrder = DEFAULT_TABORDER
        End If

        lstTabOrder.Items.Clear()

        ' For a stored string of three numbers separated by commas, strtab has three entries and
        ' their names are added in that order. A number that no Case matches is skipped. A
        ' non-numeric entry makes CInt throw, and this method has no Try.
        Dim strtab() As String = strTabOrder.Split(CChar(","))

        For ix As Integer = LBound(strtab) To UBound(strtab)
            Select Case CInt(strtab(ix))
                Case TABORDER.enumTabOrder.tabSingle
                    lstTabOrder.Items.Add(TabNameStrings.TAB_SINGLE)
                Case TABORDER.enumTabOrder.tabMulti
                    lstTabOrder.Items.Add(TabNameStrings.TAB_MULTI)
                Case TABORDER.enumTabOrder.tabText
                    lstTabOrder.Items.Add(TabNameStrings.TAB_TEXT)
                Case TABORDER.enumTabOrder.tabKeyboard
                    lstTabOrder.Items.Add(TabNameStrings.TAB_KEYBOARD)
                Case TABORDER.enumTabOrder.tabFontInfo
                    lstTabOrder.Items.Add(TabNameStrings.TAB_FONTINFO)
                Case TABORDER.enumTabOrder.tabFontList
                    lstTabOrder.Items.Add(TabNameStrings.TAB_COMPARE)
                Case TABORDER.enumTabOrder.tabCompareSelected
                    lstTabOrder.Items.Add(TabNameStrings.TAB_COMPARE_SELECTED)
            End Select
        Next

        ' Any of the seven names not produced by the stored string is appended at the end, so the
        ' list holds every tab even if the setting is short. A number repeated in the setting
        ' still adds its name twice.
        If lstTabOrder.Items.IndexOf(TabNameStrings.TAB_SINGLE) = -1 Then lstTabOrder.Items.Add(TabNameStrings.TAB_SINGLE)
        If lstTabOrder.Items.IndexOf(TabNameStrings.TAB_MULTI) = -1 Then lstTabOrder.Items.Add(TabNameStrings.TAB_MULTI)
        If lstTabOrder.Items.IndexOf(TabNameStrings.TAB_TEXT) = -1 Then lstTabOrder.Items.Add(TabNameStrings.TAB_TEXT)
        If lstTabOrder.Items.IndexOf(TabNameStrings.TAB_KEYBOARD) = -1 Then lstTabOrder.Items.Add(TabNameStrings.TAB_KEYBOARD)
        If lstTabOrder.Items.IndexOf(TabNameStrings.TAB_FONTINFO) = -1 Then lstTabOrder.Items.Add(TabNameStrings.TAB_FONTINFO)
        If lstTabOrder.Items.IndexOf(TabNameStrings.TAB_COMPARE) = -1 Then lstTabOrder.Items.Add(TabNameStrings.TAB_COMPARE)
        If lstTabOrder.Items.IndexOf(TabNameStrings.TAB_COMPARE_SELECTED) = -1 Then lstTabOrder.Items.Add(TabNameStrings.TAB_COMPARE_SELECTED)

    End Sub

    Public Function GetTabOrderString() As String

        Dim strTab As String = ""
        Dim strTabOrder As String = ""
        Const cc As String = ","

        Try

            ' Each item is compared in lowercase against fixed names, and an item matching none of
            ' them is left out of the result.
            For ix As Integer = 0 To lstTabOrder.Items.Count - 1
                strTab = CStr(lstTabOrder.Items.Item(ix))
                Select Case strTab.ToLower
                    Case Is = "Single Character".ToLower
                        strTabOrder = strTabOrder & CInt(TABORDER.enumTabOrder.tabSingle) & cc
                    Case Is = "Character Set".ToLower
                        strTabOrder = strTabOrder & CInt(TABORDER.enumTabOrder.tabMulti) & cc
                    Case Is = "Sample Text".ToLower
                        strTabOrder = strTabOrder & CInt(TABORDER.enumTabOrder.tabText) & cc
                    Case Is = "Keyboard".ToLower
                        strTabOrder = strTabOrder & CInt(TABORDER.enumTabOrder.tabKeyboard) & cc
                    Case Is = "Font Information".ToLower
                        strTabOrder = strTabOrder & CInt(TABORDER.enumTabOrder.tabFontInfo) & cc
                    Case Is = "Font List".ToLower
                        strTabOrder = strTabOrder & CInt(TABORDER.enumTabOrder.tabFontList) & cc
                    Case Is = "Compare Selected Fonts".ToLower
                        strTabOrder = strTabOrder & CInt(TABORDER.enumTabOrder.tabCompareSelected) & cc
                End Select
            Next

            ' Every matched item adds a trailing comma, so the last one is removed: three items
            ' give "a,b,c," and then "a,b,c". An empty list leaves an empty string.
            If Strings.Right(strTabOrder, 1) = cc Then
                strTabOrder = strTabOrder.Substring(0, strTabOrder.Length - 1)
            End If

        Catch ex As Exception
            strTabOrder = DEFAULT_TABORDER
        End Try
        Return strTabOrder
    End Function

    Private Sub GetColor(ByVal pPic As System.Windows.Forms.PictureBox)

        Dim oD As New System.Windows.Forms.ColorDialog
        oD.AllowFullOpen = True
        oD.Color = pPic.BackColor

        If oD.ShowDialog = System.Windows.Forms.DialogResult.OK Then
            pPic.BackColor = oD.Color
        End If

        oD.Dispose()

    End Sub


End Class
End Namespace
