' Builds a delimited text list describing fonts and hands it back through properties instead of
' writing it anywhere itself. Before the form is shown, its public properties supply a ListView
' whose rows point into a font collection and choose clipboard or file wording. On load, the
' previous field and delimiter choices are restored from oGlobal.Settings. OK saves those choices,
' runs CreateFontList to fill _fontstring and _stringformat, and closes with DialogResult.OK. Only
' after that do pStringData and pStringFormat hold the finished list.
Imports System.Text
Imports System.ComponentModel
Imports System.IO

Namespace lorsarex
Public Class frmCopyFontList
    Public Enum FontListCopyTarget As Integer
        ToFile = 0
        ToClip = 1
    End Enum
    ' Instantiate local variables for form property data.
    Dim _target As FontListCopyTarget = FontListCopyTarget.ToClip
    Dim _listview As ListView = Nothing
    Dim _fontlist As cFontFamilyCollection = Nothing
    Dim _fontstring As String = ""
    ''' <summary>
    ''' Reports CommaSeparatedValue until CreateFontList runs. After that it is always Text, because
    ''' every delimiter branch there, and its initial value, set Text.
    ''' </summary>
    Dim _stringformat As TextDataFormat = TextDataFormat.CommaSeparatedValue
    Public ReadOnly Property pStringFormat() As TextDataFormat
        Get
            Return _stringformat
        End Get
    End Property
    Public ReadOnly Property pStringData() As String
        Get
            Return _fontstring
        End Get
    End Property
    ''' <summary>
    ''' Only the icon and captions change with the target. CreateFontList builds the same text for
    ''' both targets.
    ''' </summary>
    Public Property pTarget() As FontListCopyTarget
        Get
            Return _target
        End Get
        Set(ByVal value As FontListCopyTarget)
            ' The setter writes straight to the form's controls, so it can be called after the
            ' form is constructed and before it is shown.
            _target = value

            Select Case value
                Case FontListCopyTarget.ToClip
                    Me.pnlTop.Image = My.Resources.clipboard48
                    Me.Text = "Copy Font List"
                    Me.lblTitle.Text = "Copy Font List to Clipboard"
                    Me.lblText.Text = "Use the options below to select what font information you want to copy to the clipboard."
                Case FontListCopyTarget.ToFile
                    Me.pnlTop.Image = My.Resources.textfile48
                    Me.Text = "Save Font List"
                    Me.lblTitle.Text = "Save Font List to Text File"
                    Me.lblText.Text = "Use the options below to select what font information you want to save to a file."
            End Select
        End Set
    End Property
    ''' <summary>
    ''' CreateFontList reads this ListView without a Nothing check, so it has to be set before OK is
    ''' pressed.
    ''' </summary>
    Public Property pListview() As ListView
        Get
            Return _listview
        End Get
        Set(ByVal value As ListView)
            _listview = value
        End Set
    End Property
    ''' <summary>
    ''' Each ListView item's Tag is read as an integer index into this collection.
    ''' </summary>
    Public Property pFontList() As cFontFamilyCollection
        Get
            Return _fontlist
        End Get
        Set(ByVal value As cFontFamilyCollection)
            _fontlist = value
        End Set
    End Property


#Region "Form Events"
    Private Sub frmCopyFontList_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) _
    Handles MyBase.Load
        Call SetFormFont(Me)
        ' Settings are restored after the font is applied, so the restored checkbox and radio
        ' states are what the user first sees.
        RestoreSettings()
    End Sub


    Private Sub frmCopyFontList_HelpRequested(ByVal sender As Object, ByVal hlpevent As System.Windows.Forms.HelpEventArgs) _
    Handles MyBase.HelpRequested
        Const strHelpLink As String = "managefonts_createlist.html"
        ' F1 opens the application's help file at the font list topic.
        Help.ShowHelp(Nothing, oGlobal.appHelpFile, strHelpLink)
    End Sub

    Private Sub frmCopyFontList_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
    End Sub

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        ' The chosen options are saved before the list is built, so they persist even if building
        ' the list fails.
        SaveSettings()
        CreateFontList()
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub
#End Region

#Region "Methods"
    Private Sub CreateFontList()
        Dim sFields As String = "" ' contains the location codes for where to place the font data
        Dim bIncludeFullPath As Boolean
        Dim lvi As ListViewItem
        Dim sbFontList As StringBuilder
        Dim nLVICount As Integer
        Dim nFntIndex As Integer
        Dim fntFam As cFontFamily
        Dim sDelim As String
        Dim nStringFormat As TextDataFormat
        Dim sFontType, sFDFilePath, sFDRCPath, sField As String
        Dim bSelectByCheckbox, bAddToList As Boolean

        sField = ""
        sbFontList = New StringBuilder
        sFontType = ""
        sFDFilePath = ""
        sFDRCPath = ""
        bIncludeFullPath = chkFullPath.Checked
        nLVICount = -1
        nFntIndex = -1
        fntFam = Nothing
        sDelim = ","
        nStringFormat = TextDataFormat.Text
        bSelectByCheckbox = False
        bAddToList = False

        bSelectByCheckbox = _listview.CheckBoxes
        ' In checkbox mode this counts checked items, otherwise selected items. The loop below
        ' uses it to decide which rows to include.
        nLVICount = IIf(bSelectByCheckbox, _listview.CheckedItems.Count, _listview.SelectedItems.Count)

        ' Get what delimiter is needed
        ' First the string format
        ' Options are Text (CR+LF delimited text)
        ' Unicode Text (CR+LF delimited Unicode text)
        ' CommaSeparatedValue (text delimited with commas)
        Select Case True
            ' Comma
            Case Me.rdoComma.Checked
                sDelim = ","
                nStringFormat = TextDataFormat.Text
                ' Tab
            Case Me.rdoTab.Checked
                sDelim = vbTab
                nStringFormat = TextDataFormat.Text
                ' Space
            Case Me.rdoSpace.Checked
                sDelim = " "
                nStringFormat = TextDataFormat.Text
                ' Other
            Case Me.rdoOther.Checked
                sDelim = txtDelim.Text
                nStringFormat = TextDataFormat.Text
        End Select


        ' A separator token is added only when the template already has content, so there is never
        ' a leading delimiter. For example, with font name and file size ticked, the template
        ' becomes "@fontname@d@filesize".
        sFields = sFields & IIf(Me.chkFontName.Checked, _
                                IIf(sFields.Length > 0, "@d", "") & "@fontname", _
                                "")
        sFields = sFields & IIf(Me.chkFontType.Checked, _
                                IIf(sFields.Length > 0, "@d", "") & "@fonttype", _
                                "")
        sFields = sFields & IIf(Me.chkFileName.Checked, _
                                IIf(sFields.Length > 0, "@d", "") & "@filename", _
                                "")
        sFields = sFields & IIf(Me.chkFileSize.Checked, _
                                IIf(sFields.Length > 0, "@d", "") & "@filesize", _
                                "")
        sFields = sFields & IIf(Me.chkResourceFile.Checked, _
                                IIf(sFields.Length > 0, "@d", "") & "@resourcename", _
                                "")
        sFields = sFields & IIf(Me.chkResourceFileSize.Checked, _
                                IIf(sFields.Length > 0, "@d", "") & "@resourcesize", _
                                "")
        sFields = sFields & IIf(Me.chkVendor.Checked, _
                                IIf(sFields.Length > 0, "@d", "") & "@vendor", _
                                "")

        For Each lvi In _listview.Items
            If bSelectByCheckbox Then
                ' And binds tighter than Or, so this reads (Checked And count > 0) Or count = 0.
                ' With checkboxes shown and nothing checked, every row is included. Otherwise only
                ' checked rows are included.
                bAddToList = lvi.Checked And nLVICount > 0 Or nLVICount = 0
            Else
                bAddToList = lvi.Selected
            End If
            If bAddToList Then
                ' The Tag is converted to the font's index in pFontList.
                nFntIndex = CInt(lvi.Tag)
                fntFam = pFontList(nFntIndex)
                sField = sFields
                sField = sField.Replace("@fontname", fntFam.pFullName)
                ' TrueType collections are listed as "TrueType". Any type not named here becomes
                ' "unknown".
                Select Case fntFam.nFontType
                    Case eFontType.OpenType
                        sFontType = "OpenType"
                    Case eFontType.TrueType, eFontType.TrueTypeCollection
                        sFontType = "TrueType"
                    Case eFontType.Type1
                        sFontType = "Type 1"
                    Case Else
                        sFontType = "unknown"
                End Select
                sField = sField.Replace("@fonttype", sFontType)
                sFDFilePath = fntFam.pFontFile
                ' Without full paths, only the file name is kept. For example, C:\Fonts\arial.ttf
                ' becomes arial.ttf.
                If bIncludeFullPath = False Then
                    sFDFilePath = Path.GetFileName(sFDFilePath)
                End If
                sField = sField.Replace("@filename", sFDFilePath)
                sField = sField.Replace("@filesize", fntFam.sFontFileSize)
                ' The metric or resource file path gets the same full-path or file-name treatment
                ' as the font file.
                sFDRCPath = fntFam.sMetricFile
                If bIncludeFullPath = False Then
                    sFDRCPath = Path.GetFileName(sFDRCPath)
                End If
                sField = sField.Replace("@resourcename", sFDRCPath)
                sField = sField.Replace("@resourcesize", fntFam.sMetricFileSize)
                sField = sField.Replace("@vendor", fntFam.pFontIndexRow.Vendor)
                ' The "@d" markers are replaced only after every field token has been filled in.
                sField = sField.Replace("@d", sDelim)

                If sField.Length > 0 Then
                    ' Some cleanup - remove trailing delimiters                    
                    While sField.Length > 0 AndAlso sField.Substring(sField.Length - 1, 1) = sDelim
                        sField = sField.Substring(0, sField.Length - 1)
                    End While
                End If
                ' A line is appended for every included font, even if every field checkbox is
                ' cleared and the line is empty.
                sbFontList.Append(sField & vbCrLf) ' end of line
            End If
        Next
        _stringformat = nStringFormat
        ' The caller reads this result through pStringData.
        _fontstring = sbFontList.ToString()
    End Sub

    Private Sub SaveSettings()
        ' Each field checkbox is stored under its own key, and the delimiter is stored as a
        ' character code.
        Dim oSet As Settings = oGlobal.Settings
        oSet.SetValue(SettingKey.cflFontName, Me.chkFontName.Checked)
        oSet.SetValue(SettingKey.cflFontType, Me.chkFontType.Checked)
        oSet.SetValue(SettingKey.cflFontFileName, Me.chkFileName.Checked)
        oSet.SetValue(SettingKey.cflFontFileSize, Me.chkFileSize.Checked)
        oSet.SetValue(SettingKey.cflResourceFile, Me.chkResourceFile.Checked)
        oSet.SetValue(SettingKey.cflResourceFileSize, Me.chkResourceFileSize.Checked)
        oSet.SetValue(SettingKey.cflVendor, Me.chkVendor.Checked)

        ' Get what delimiter is needed
        Select Case True
            ' Tab
            Case Me.rdoTab.Checked
                ' Tab is stored as character code 9, comma as 44 and space as 32. RestoreSettings
                ' maps these same three codes back to their radio buttons.
                oSet.SetValue(SettingKey.cflDelimiter, 9)
                'Anything over ASCII value 31 is a visible character so no translation is needed
                ' Comma
            Case Me.rdoComma.Checked
                oSet.SetValue(SettingKey.cflDelimiter, 44)
                ' Space
            Case Me.rdoSpace.Checked
                oSet.SetValue(SettingKey.cflDelimiter, 32)
                ' Other
            Case Me.rdoOther.Checked
                ' txtDelim holds at most one character (MaxLength is 1). Asc raises an error
                ' on an empty string, so an empty box is not stored.
                If Me.txtDelim.Text.Length > 0 Then
                    ' When the box is empty, no new delimiter is written, so the previously stored
                    ' code stays in effect.
                    oSet.SetValue(SettingKey.cflDelimiter, Asc(Me.txtDelim.Text))
                End If
        End Select

        ' The full-path choice is saved last, apart from the delimiter logic.
        oSet.SetValue(SettingKey.cflFullPath, Me.chkFullPath.Checked)
    End Sub

    Private Sub RestoreSettings()
        Dim oSet As Settings = oGlobal.Settings
        ' This stored code selects which delimiter radio button is checked below.
        Dim nDelim As Integer = oSet.GetInt(SettingKey.cflDelimiter)

        ' Every field defaults to ticked when no value has been stored yet.
        chkFontName.Checked = oSet.GetBool(SettingKey.cflFontName, True)
        chkFontType.Checked = oSet.GetBool(SettingKey.cflFontType, True)
        chkFileName.Checked = oSet.GetBool(SettingKey.cflFontFileName, True)
        chkFileSize.Checked = oSet.GetBool(SettingKey.cflFontFileSize, True)
        chkResourceFile.Checked = oSet.GetBool(SettingKey.cflResourceFile, True)
        chkResourceFileSize.Checked = oSet.GetBool(SettingKey.cflResourceFileSize, True)
        chkVendor.Checked = oSet.GetBool(SettingKey.cflVendor, True)

        Select Case nDelim
            ' Tab
            Case 9
                Me.rdoTab.Checked = True
                'Anything over ASCII value 31 is a visible character so no translation is needed
                ' Space
            Case 32
                Me.rdoSpace.Checked = True
                ' Comma
            Case 44
                Me.rdoComma.Checked = True
                ' Other
            Case Else
                ' Any code other than 9, 32 or 44 is treated as a custom delimiter and shown in
                ' txtDelim as its character.
                Me.rdoOther.Checked = True
                Me.txtDelim.Text = Chr(nDelim)
        End Select
        ' Full paths also default to on.
        chkFullPath.Checked = oSet.GetBool(SettingKey.cflFullPath, True)
    End Sub
#End Region

#Region "control handling events"
    ''' <summary>
    ''' One handler serves all four delimiter radio buttons. The custom delimiter box can only be
    ''' edited while Other is selected.
    ''' </summary>
    Private Sub Delim_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rdoOther.CheckedChanged, rdoTab.CheckedChanged, rdoSpace.CheckedChanged, rdoComma.CheckedChanged
        If rdoOther.Checked Then
            txtDelim.Enabled = True
        Else
            txtDelim.Enabled = False
        End If
    End Sub
#End Region

End Class
End Namespace
