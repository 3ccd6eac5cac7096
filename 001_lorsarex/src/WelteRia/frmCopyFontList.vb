' A dialog that lets the user pick which font details to include and which delimiter to use, then
' builds a text list of fonts from a ListView and a matching font collection. The caller sets
' pListview and pFontList, and may set pTarget to switch the icon and captions, before showing it.
' On load, the earlier choices are restored from the global settings. OK saves the choices, builds
' the text and closes with DialogResult.OK, after which the caller reads pStringData and
' pStringFormat; Cancel closes without building anything.
Namespace WelteRia
Public Class frmCopyFontList

    Public Enum FontListCopyTarget
        ToFile
        ToClip
    End Enum

    ''' <summary>
    ''' The default is ToClip, but only assigning pTarget runs the setter that changes the icon and
    ''' captions, so the field default alone changes nothing on screen.
    ''' </summary>
    Private _target As FontListCopyTarget = FontListCopyTarget.ToClip
    Private _listview As ListView = Nothing
    Private _fontlist As cFontFamilyCollection = Nothing
    Private _fontstring As String = ""
    ''' <summary>
    ''' Holds CommaSeparatedValue until CreateFontList runs, and every branch there replaces it with
    ''' Text.
    ''' </summary>
    Private _stringformat As TextDataFormat = TextDataFormat.CommaSeparatedValue

#Region " Properties "

    Public ReadOnly Property pStringFormat() As TextDataFormat
        Get
            Return _stringformat
        End Get
    End Property

    ''' <summary>
    ''' Holds the text built by CreateFontList, one line per exported font, each ending in a
    ''' newline; it stays empty until OK is pressed.
    ''' </summary>
    Public ReadOnly Property pStringData() As String
        Get
            Return _fontstring
        End Get
    End Property

    Public Property pTarget() As FontListCopyTarget
        Get
            Return _target
        End Get
        Set(ByVal value As FontListCopyTarget)
            _target = value
            ' Only the two enum members update the visuals; any other value is stored but leaves
            ' the icon and captions as they were.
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
    ''' ListView to obtain list data from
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
    ''' cFontFamilyCollection containing font data for displayed fonts
    ''' </summary>
    Public Property pFontList() As cFontFamilyCollection
        Get
            Return _fontlist
        End Get
        Set(ByVal value As cFontFamilyCollection)
            _fontlist = value
        End Set
    End Property

#End Region

    Private Sub frmCopyFontList_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' The interface font is applied first, and then the saved choices. Restoring them sets
        ' radio buttons, which raises Delim_CheckedChanged and enables or disables txtDelim to
        ' match.
        SetFormFont(Me, oGlobal.Settings.GetString(SettingKey.UserInterfaceFont))

        Me.RestoreSettings()
    End Sub

    Private Sub frmCopyFontList_HelpRequested(ByVal sender As Object, ByVal hlpevent As System.Windows.Forms.HelpEventArgs) Handles Me.HelpRequested
        Dim topic As String = "managefonts_createlist.html"
        Help.ShowHelp(Nothing, oGlobal.appHelpFile, topic)
    End Sub

    Private Sub frmCopyFontList_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
        ' Only the top edge of this rectangle is drawn, so the result is an etched line across the
        ' full form width, 40 pixels above the bottom of the client area, setting off the button
        ' strip.
        Dim mgrect As New Rectangle(0, Me.ClientRectangle.Bottom - 40, Me.Width, Me.ClientRectangle.Bottom - 40)
        ControlPaint.DrawBorder3D(e.Graphics, mgrect, Border3DStyle.Etched, Border3DSide.Top)
    End Sub

    ''' <summary>
    ''' Ok button handler; saves settings and creates font list
    ''' </summary>
    Private Sub OK_Button_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        ' Settings are saved before the list is built, so the choices are kept even if building
        ' the list throws.
        Me.SaveSettings()
        Me.CreateFontList()
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    ''' <summary>
    ''' Cancel button handler
    ''' </summary>
    Private Sub Cancel_Button_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    ''' <summary>
    ''' Creates a formatted list of installed fonts
    ''' </summary>
    Private Sub CreateFontList()
        Dim Fields As String = ""
        Dim strFields As String = ""
        Dim FontListString As New System.Text.StringBuilder
        Dim strFontType As String = ""
        Dim strFileName As String = ""
        Dim FullPath As Boolean = Me.chkFullPath.Checked
        ' When no items are checked, this count is zero and every item in the ListView is
        ' exported.
        Dim SelectedItemCount As Integer = Me.pListview.CheckedItems.Count
        Dim ItemIndex As Integer = -1
        Dim FontFamily As cFontFamily = Nothing
        Dim DelimChar As String = ","
        Dim StringFormat As TextDataFormat = TextDataFormat.Text

        ' The first checked radio button wins. If none is checked, the comma and Text defaults
        ' above stay in effect.
        Select Case True
            Case Me.rdoComma.Checked
                DelimChar = ","
                StringFormat = TextDataFormat.Text
            Case Me.rdoTab.Checked
                DelimChar = vbTab
                StringFormat = TextDataFormat.Text
            Case Me.rdoSpace.Checked
                DelimChar = " "
                StringFormat = TextDataFormat.Text
            Case Me.rdoOther.Checked
                DelimChar = Me.txtDelim.Text
                StringFormat = TextDataFormat.Text
        End Select

        ' Builds a template of placeholders joined by @d markers in a fixed order. For example,
        ' with only name and file size checked it becomes "@fontname@d@filesize". With nothing
        ' checked it stays empty, and each font then yields an empty line.
        Fields &= IIf(Me.chkFontName.Checked, IIf(Fields.Length > 0, "@d", "") & "@fontname", "")
        Fields &= IIf(Me.chkFontType.Checked, IIf(Fields.Length > 0, "@d", "") & "@fonttype", "")
        Fields &= IIf(Me.chkFileName.Checked, IIf(Fields.Length > 0, "@d", "") & "@filename", "")
        Fields &= IIf(Me.chkFileSize.Checked, IIf(Fields.Length > 0, "@d", "") & "@filesize", "")
        Fields &= IIf(Me.chkResourceFile.Checked, IIf(Fields.Length > 0, "@d", "") & "@resourcename", "")
        Fields &= IIf(Me.chkResourceFileSize.Checked, IIf(Fields.Length > 0, "@d", "") & "@resourcesize", "")

        For Each item As ListViewItem In Me.pListview.Items

            Select Case True
                ' And binds tighter than Or, so this reads (checked and some are checked) or none
                ' are checked: only checked items are used when any exist, otherwise all of them
                ' are.
                Case item.Checked And SelectedItemCount > 0 Or SelectedItemCount = 0
                    ' The item's Tag must hold a numeric index into pFontList; CInt throws if it
                    ' cannot be converted.
                    ItemIndex = CInt(item.Tag)
                    FontFamily = Me.pFontList.item(ItemIndex)

                    strFields = Fields
                    ' Each placeholder is replaced by its value, and the @d markers are only
                    ' swapped for the delimiter after all values are in.
                    strFields = strFields.Replace("@fontname", FontFamily.sFullName)

                    ' Fonts that are both TrueType and OpenType are reported as TrueType; any type
                    ' not listed becomes "unknown".
                    Select Case FontFamily.nFontType
                        Case FontType.OpenTypeFace
                            strFontType = "OpenType"
                        Case FontType.TrueTypeFace, _
                             FontType.TrueTypeAndOpenTypeFace
                            strFontType = "TrueType"
                        Case FontType.Type1
                            strFontType = "Type 1"
                        Case Else
                            strFontType = "unknown"
                    End Select

                    strFields = strFields.Replace("@fonttype", strFontType)

                    strFileName = FontFamily.sFontFile
                    ' Unless Full Path is checked, only the file-name part of the path is written.
                    If FullPath = False Then
                        strFileName = System.IO.Path.GetFileName(strFileName)
                    End If

                    strFields = strFields.Replace("@filename", strFileName)
                    strFields = strFields.Replace("@filesize", FontFamily.sFontFileSize)

                    ' strFileName is reused here for the metric (resource) file, with the same
                    ' full-path rule.
                    strFileName = FontFamily.sMetricFile
                    If FullPath = False Then
                        strFileName = System.IO.Path.GetFileName(strFileName)
                    End If

                    strFields = strFields.Replace("@resourcename", strFileName)
                    strFields = strFields.Replace("@resourcesize", FontFamily.sMetricFileSize)

                    strFields = strFields.Replace("@d", DelimChar)

                    If strFields.Length > 0 Then
                        ' Strips trailing delimiters left by empty values at the end. For example,
                        ' "Arial,TrueType,arial.ttf,1234,," becomes
                        ' "Arial,TrueType,arial.ttf,1234". Empty fields in the middle are kept.
                        ' Because the test compares only the last character, a delimiter longer
                        ' than one character, or an empty one, is never trimmed.
                        While strFields.Length > 0 AndAlso strFields.Substring(strFields.Length - 1, 1) = DelimChar
                            strFields = strFields.Substring(0, strFields.Length - 1)
                        End While
                    End If

                    ' Every line, including the last, ends with vbNewLine.
                    FontListString.Append(strFields & vbNewLine)

            End Select
        Next

        ' The result is published only after the whole list is built, through pStringFormat and
        ' pStringData.
        _stringformat = StringFormat
        _fontstring = FontListString.ToString

    End Sub

    ''' <summary>
    ''' Persists values from the form to a configuration file
    ''' </summary>
    ''' <remarks>
    ''' Repeated calls to
    ''' <see cref="Settings.SetValue" /> are made to assign values to the
    ''' Settings dictionary.
    ''' </remarks>
    Private Sub SaveSettings()

        Dim s As Settings = oGlobal.Settings

        With s
            .SetValue(SettingKey.cflFontName, Me.chkFontName.Checked)
            .SetValue(SettingKey.cflFontType, Me.chkFontType.Checked)
            .SetValue(SettingKey.cflFontFileName, Me.chkFileName.Checked)
            .SetValue(SettingKey.cflFontFileSize, Me.chkFileSize.Checked)
            .SetValue(SettingKey.cflResourceFile, Me.chkResourceFile.Checked)
            .SetValue(SettingKey.cflResourceFileSize, Me.chkResourceFileSize.Checked)

            ' The delimiter is stored as a character code: 9 for tab, 44 for comma, 32 for space.
            ' For Other, Asc keeps only the first character of the text box. An empty Other box
            ' writes nothing, so the previously stored delimiter remains.
            Select Case True
                Case Me.rdoTab.Checked
                    .SetValue(SettingKey.cflDelimiter, 9)
                Case Me.rdoComma.Checked
                    .SetValue(SettingKey.cflDelimiter, CInt(Asc(",")))
                Case Me.rdoSpace.Checked
                    .SetValue(SettingKey.cflDelimiter, CInt(Asc(" ")))
                Case Me.rdoOther.Checked
                    If Me.txtDelim.Text.Length > 0 Then
                        .SetValue(SettingKey.cflDelimiter, Asc(Me.txtDelim.Text))
                    End If
            End Select

            .SetValue(SettingKey.cflFullPath, Me.chkFullPath.Checked)
        End With

    End Sub

    ''' <summary>
    ''' Restores form settings from the configuration file using 
    ''' the <see cref="Settings.GetInt" /> and <see cref="Settings.GetBool" /> methods of the
    ''' Settings dictionary. 
    ''' </summary>
    Private Sub RestoreSettings()
        Dim s As Settings = oGlobal.Settings

        Dim delim As Integer
        ' RestoreSettings maps this code back to a radio button, so it must match the codes
        ' written by SaveSettings.
        delim = s.GetInt(SettingKey.cflDelimiter)

        ' Set the checked status of form controls using the GetBool methods of 
        ' the Settings dictionary
        Me.chkFontName.Checked = s.GetBool(SettingKey.cflFontName, True)
        Me.chkFontType.Checked = s.GetBool(SettingKey.cflFontType, True)
        Me.chkFileName.Checked = s.GetBool(SettingKey.cflFontFileName, True)
        Me.chkFileSize.Checked = s.GetBool(SettingKey.cflFontFileSize, True)
        Me.chkResourceFile.Checked = s.GetBool(SettingKey.cflResourceFile, True)
        Me.chkResourceFileSize.Checked = s.GetBool(SettingKey.cflResourceFileSize, True)

        ' Any code other than 9, 32 or 44 selects Other and puts the matching single character
        ' into txtDelim. A custom delimiter therefore comes back as its first character only.
        Select Case delim
            Case 9
                Me.rdoTab.Checked = True
            Case 32
                Me.rdoSpace.Checked = True
            Case 44
                Me.rdoComma.Checked = True
            Case Else
                Me.rdoOther.Checked = True
                Me.txtDelim.Text = Chr(delim)
        End Select

        Me.chkFullPath.Checked = s.GetBool(SettingKey.cflFullPath, True)
    End Sub

    ''' <summary>
    ''' Handler to change the state of Delim textbox based on selected option
    ''' </summary>
    Private Sub Delim_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rdoTab.CheckedChanged, rdoSpace.CheckedChanged, rdoOther.CheckedChanged, rdoComma.CheckedChanged
        ' Shared by all four radio buttons; the text box can be edited only while Other is
        ' selected.
        Me.txtDelim.Enabled = Me.rdoOther.Checked
    End Sub

End Class
End Namespace
