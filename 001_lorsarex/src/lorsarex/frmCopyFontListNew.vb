' Builds a delimited text export of font rows from the main ObjectListView and its font
' collection, for the clipboard or a file, and previews it in a grid. The constructor turns each
' source column into a checkable cColumnItem, inserts an extra Font Type entry, and restores the
' saved fields, delimiter and options. RefreshData runs after every option change: CreateList
' fills a per-row template of {AspectName} placeholders into _StringData, then BindGrid parses
' that same text back into the grid. The preview therefore shows exactly the text that pStringData
' returns. Settings are written back only when OK is pressed.
Option Explicit On

Imports System.IO
Imports BrightIdeasSoftware
Imports Microsoft.VisualBasic.FileIO
Imports System.Text
Imports lorsarex.bralerel.[string].[string]

Namespace lorsarex
Public Class frmCopyFontListNew

    ''' <summary>
    ''' Chooses the dialog's wording and icon through the pCopyTarget setter.
    ''' </summary>
    Enum eFontListCopyTarget
        ToFile
        ToClip
    End Enum

    ''' <summary>
    ''' Only decides which scope radio button starts checked.
    ''' </summary>
    Enum eFontListCopySelection
        All
        Selected
    End Enum

    ''' <summary>
    ''' The order of steps matters: _List must be complete before RestoreSettings sets its Checked
    ''' flags, and both must finish before lv.SetObjects shows the list. _ListView is assigned
    ''' before the radio buttons are set, so their CheckedChanged handlers can already run
    ''' RefreshData during construction.
    ''' </summary>
    Sub New(ByVal pFontListSelection As eFontListSelection, ByVal pLV As ObjectListView, ByVal pFontFamilyCollection As cFontFamilyCollection,
            ByVal pTarget As eFontListCopyTarget, ByVal pSelection As eFontListCopySelection)

        ' This call is required by the designer.
        InitializeComponent()

        Dim cn As cColumnItem = Nothing
        Dim pic As Image = Nothing
        Dim groupname As String = ""
        Dim txt As String = ""
        Dim aspect As String = ""
        Dim canhide As Boolean = False
        Dim iColumnCount As Integer = 0

        SetFormFont(Me)

        ' Add any initialization after the InitializeComponent() call.

        For Each col As OLVColumn In pLV.AllColumns
            iColumnCount += 1
            ' Only the first source column gets CanHide False, and delCheckBoxPutter uses that to
            ' keep it always ticked.
            canhide = iColumnCount > 1
            ' The text chosen here is both the grid header and the key saved in settings, so
            ' renaming a column here drops it from saved field lists.
            Select Case col.Name
                Case "colInstalled" : txt = "Install Status"
                Case "colFontFileSize" : txt = "File Size"
                Case "colResourceFileSize" : txt = "Resource Size"
                Case Else : txt = col.Text
            End Select
            Select Case col.Name
                ' The Installed column is filled from the family's pInstallStatus in CreateList,
                ' not from the list view's aspect.
                Case "colInstalled" : aspect = "pInstallStatus"
                Case Else : aspect = col.AspectName
            End Select
            cn = New cColumnItem(txt, col.IsVisible, aspect, canhide)
            _List.Add(cn)
            ' Adds a Font Type entry right after the first column; it has no column in the source
            ' list and CreateList fills it from the family's font type.
            If iColumnCount = 1 Then
                txt = "Type"
                aspect = "pFontType"
                cn = New cColumnItem("Font Type", True, "pFontType", True)
                _List.Add(cn)
            End If
        Next

        ' Check state goes through delegates rather than an aspect, so the putter can refuse to
        ' uncheck a required column.
        colName.AspectName = "ColumnName"
        colName.FillsFreeSpace = True
        colName.MinimumWidth = 200
        lv.BooleanCheckStateGetter = AddressOf delCheckBoxGetter
        lv.BooleanCheckStatePutter = AddressOf delCheckBoxPutter

        pCopyTarget = pTarget

        _ListView = pLV
        _fontlist = pFontFamilyCollection
        _FontListCopySelection = pSelection
        If pSelection = eFontListCopySelection.Selected Then rdoSelected.Checked = True Else rdoAll.Checked = True

        ' The item counts are read once, when the dialog is built.
        rdoAll.Text = "All fonts in list (" & pLV.Items.Count & ")"
        rdoSelected.Text = "Only selected (" & pLV.SelectedItems.Count & ")"

        ' RestoreSettings runs before SetObjects so the checkboxes first appear with the restored
        ' state.
        RestoreSettings()
        lv.SetObjects(_List)

    End Sub

    ''' <summary>
    ''' The order of this list fixes the field order in the output, the header row and the preview
    ''' grid columns.
    ''' </summary>
    Private _List As New List(Of cColumnItem)

    ReadOnly Property pList As List(Of cColumnItem)
        Get
            Return _List
        End Get
    End Property

    ''' <summary>
    ''' One exportable field: ColumnName is shown and saved in settings, and AspectName is the
    ''' placeholder name CreateList replaces.
    ''' </summary>
    Public Class cColumnItem
        Sub New(ByVal tColumnName As String, ByVal tChecked As Boolean, ByVal tAspectName As String,
                ByVal tCanHide As Boolean)
            _ColumnName = tColumnName
            _Checked = tChecked
            _AspectName = tAspectName
            _CanHide = tCanHide
        End Sub
        Private _ColumnName As String = ""

        ReadOnly Property ColumnName As String
            Get
                Return _ColumnName
            End Get
        End Property

        Private _AspectName As String = ""

        ReadOnly Property AspectName As String
            Get
                Return _AspectName
            End Get
        End Property

        Private _CanHide As Boolean = False

        ReadOnly Property CanHide As Boolean
            Get
                Return _CanHide
            End Get
        End Property

        Private _Checked As Boolean = False

        Property Checked As Boolean
            Get
                Return _Checked
            End Get
            Set(value As Boolean)
                _Checked = value
            End Set
        End Property

    End Class

    Private _FontListCopyTarget As eFontListCopyTarget = eFontListCopyTarget.ToClip

    Property pCopyTarget As eFontListCopyTarget
        Get
            Return _FontListCopyTarget
        End Get
        Set(ByVal value As eFontListCopyTarget)
            Dim iconstyle As eIconStyle = GetIconStyle()
            Dim pic As Image = Nothing
            Dim txt As String = ""
            Dim msg As String = ""
            ' Besides storing the value, the setter retitles the form and updates the header
            ' picture and text.
            _FontListCopyTarget = value
            Select Case value
                Case eFontListCopyTarget.ToClip
                    Me.Text = "Copy Font List"
                    pic = cIcons.GetIcon(cIcons.eIcon.Clipboard, iconstyle, cIcons.eSize.s48)
                    txt = "Copy Font List"
                    msg = "Use the options below to select what font information you want to copy to the clipboard."
                Case eFontListCopyTarget.ToFile
                    Me.Text = "Save Font List"
                    pic = cIcons.GetIcon(cIcons.eIcon.Textfile, iconstyle, cIcons.eSize.s48)
                    txt = "Save Font List to Text File"
                    msg = "Use the options below to select what font information you want to save to a file."
            End Select
            ctlDialogHeader.mSetPictureAndText(pic, txt, msg)
        End Set
    End Property

    Private _ListView As ObjectListView = Nothing

    Public Property pFontListView As Windows.Forms.ListView
        Get
            Return _ListView
        End Get
        Set(ByVal value As Windows.Forms.ListView)
            ' CType throws InvalidCastException if the value is a non-null ListView that is not an
            ' ObjectListView.
            _ListView = CType(value, ObjectListView)
        End Set
    End Property

    Private _fontlist As cFontFamilyCollection = Nothing

    Public Property pFontList As cFontFamilyCollection
        Get
            Return _fontlist
        End Get
        Set(ByVal value As cFontFamilyCollection)
            _fontlist = value
        End Set
    End Property

    ReadOnly Property pStringData As String
        Get
            Return _StringData
        End Get
    End Property

    ''' <summary>
    ''' Rebuilt from scratch by each CreateList call.
    ''' </summary>
    Private _StringData As String = ""

    ReadOnly Property pStringFormat As TextDataFormat
        Get
            Return _stringformat
        End Get
    End Property

    ''' <summary>
    ''' CreateList always overwrites this with Text, so the comma-separated default is only seen
    ''' before the first refresh.
    ''' </summary>
    Private _stringformat As TextDataFormat = System.Windows.Forms.TextDataFormat.CommaSeparatedValue

    Private _FontListCopySelection As eFontListCopySelection = eFontListCopySelection.All

    Private Sub frmCopyFontListNew_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        RefreshData()
    End Sub

    Private Sub frmCopyFontListNew_Paint(sender As Object, e As PaintEventArgs) Handles Me.Paint
        PaintDialogButtonArea(e, Me, cmdOK)
    End Sub

    ''' <summary>
    ''' Settings are persisted only here; Cancel discards any changes.
    ''' </summary>
    Private Sub cmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOK.Click
        SaveSettings()
        Me.DialogResult = DialogResult.OK
        Me.Close()
    End Sub

    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        Me.DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub

    ''' <summary>
    ''' Switching radios fires this for both the unchecked and the newly checked button, so the data
    ''' can be rebuilt twice per click.
    ''' </summary>
    Private Sub Delim_CheckedChanged(sender As Object, e As EventArgs) Handles rdoOther.CheckedChanged,
        rdoTab.CheckedChanged, rdoComma.CheckedChanged
        txtDelim.Enabled = rdoOther.Checked
        RefreshData()
    End Sub

    ''' <summary>
    ''' Refreshing on Leave rather than on each keystroke means the preview updates only after the
    ''' user leaves the box.
    ''' </summary>
    Private Sub txtDelim_Leave(sender As Object, e As EventArgs) Handles txtDelim.Leave
        RefreshData()
    End Sub


    Private Sub RefreshData()
        ' rdoAll.Checked becomes CreateList's pSelectAll argument.
        Dim pInclude As Boolean = rdoAll.Checked
        Dim pHeader As Boolean = chkHeader.Checked
        Dim pFullPath As Boolean = chkFullPath.Checked

        ' Without a source list there is nothing to export, so the last string and grid are left
        ' as they are.
        If _ListView Is Nothing Then Exit Sub

        CreateList(pInclude, pFullPath, pHeader)
        BindGrid()

    End Sub

    Private Sub lv_FormatCell(sender As Object, e As FormatCellEventArgs) Handles lv.FormatCell
        Dim item As cColumnItem = CType(e.Model, cColumnItem)
        ' Rows of the column list whose aspect is pFullName are drawn in gray text.
        If item.AspectName = "pFullName" Then e.SubItem.ForeColor = SystemColors.GrayText

    End Sub

    Private Sub SaveSettings()

        Dim ss As Settings = oGlobal.Settings
        Dim Fields As String = ""
        Dim Field As String = ""

        For Each ci As cColumnItem In _List
            If ci.Checked Then
                Field = ci.ColumnName
                ' Produces a comma-joined list of display names, e.g. "Name,Font Type".
                Fields &= IIf(Fields.Length > 0, ",", "") & Field
            End If
        Next

        ss.SetValue(SettingKey.cflFields, Fields)

        Select Case True
            ' The delimiter is stored as a character code, e.g. 9 for tab or 44 for comma.
            Case rdoTab.Checked : ss.SetValue(SettingKey.cflDelimiter, Asc(vbTab))
            Case rdoComma.Checked : ss.SetValue(SettingKey.cflDelimiter, Asc(CChar(",")))
            ' Asc reads only the first character, so a multi-character delimiter is saved as its
            ' first character. An empty Other box matches no case, and the stored delimiter stays
            ' unchanged.
            Case rdoOther.Checked And txtDelim.Text.Length > 0 : ss.SetValue(SettingKey.cflDelimiter, Asc(txtDelim.Text))
        End Select
        ss.SetValue(SettingKey.cflFullPath, chkFullPath.Checked)
        ss.SetValue(SettingKey.cflHeaderRow, chkHeader.Checked)

    End Sub

    Private Sub RestoreSettings()

        Dim ss As Settings = oGlobal.Settings
        Dim Fields As String = ss.GetString(SettingKey.cflFields)
        Dim ary As List(Of String) = Nothing
        Dim delim As Integer = ss.GetInt(SettingKey.cflDelimiter)

        ' With no saved fields, a default set of columns is checked.
        If Fields.Trim.Length = 0 Then Fields = "Name, Font Type, Font File"

        Fields = Fields.ToLower
        ' Both the saved list and each ColumnName are lowercased, so matching ignores case.
        ary = CsvToList(Fields, ",")

        For Each ci As cColumnItem In _List
            ci.Checked = ary.IndexOf(ci.ColumnName.ToLower) > -1
        Next

        ' Codes 9 and 44 pick the tab and comma buttons; any other code is turned back into a
        ' one-character Other delimiter.
        Select Case delim
            Case Asc(vbTab) : rdoTab.Checked = True
            Case Asc(CChar(",")) : rdoComma.Checked = True
            Case Else : rdoOther.Checked = True : txtDelim.Text = CStr(Chr(delim))
        End Select

        chkFullPath.Checked = ss.GetBool(SettingKey.cflFullPath, True)
        chkHeader.Checked = ss.GetBool(SettingKey.cflHeaderRow, True)
    End Sub

    ''' <summary>
    ''' Builds the export text. A template such as "{pFullName},{pFontType}" is made from the
    ''' checked items, then copied and filled in for each row. Example: with a comma delimiter and
    ''' those two fields checked, a TrueType font named "Arial, Bold" yields "Arial, Bold" in
    ''' quotes, a comma, then TrueType.
    ''' </summary>
    Private Sub CreateList(ByVal pSelectAll As Boolean, ByVal pFullPath As Boolean, ByVal pHeaderRow As Boolean)

        Dim sb As New System.Text.StringBuilder
        Dim delim As String = ","
        Dim info As String = ""
        Dim fe As cFontFamily = Nothing
        Dim fl As Integer = -1
        Dim flitem As cFontListviewItem = Nothing
        Dim tf As String = ""
        Dim Fields As New StringBuilder
        Dim FieldNames As String = ""
        Dim FieldNamesTxt As New StringBuilder
        Dim FieldNamesTxt2 As String = ""

        Select Case True
            Case rdoComma.Checked : delim = ","
            Case rdoTab.Checked : delim = vbTab
            ' An empty Other box falls back to a comma, matching BindGrid so the preview parses
            ' with the same delimiter.
            Case rdoOther.Checked : delim = If(txtDelim.Text.Length > 0, txtDelim.Text, ",")
        End Select

        'Field names.
        For Each ci As cColumnItem In _List
            If ci.Checked Then
                Fields.Append(IIf(Fields.Length > 0, delim, "") & "{" & ci.AspectName & "}")
            End If
        Next
        FieldNames = Fields.ToString()

        ' Header names use the same items in the same order as the template, so header cells line
        ' up with data cells.
        If pHeaderRow Then
            For Each ci As cColumnItem In _List
                If ci.Checked Then
                    FieldNamesTxt.Append(IIf(FieldNamesTxt.Length > 0, delim, "") & ci.ColumnName)
                End If
            Next
            FieldNamesTxt2 = FieldNamesTxt.ToString()
        Else
            FieldNamesTxt2 = ""
        End If

        'Field list.
        If pHeaderRow Then sb.Append(FieldNamesTxt2 & vbCrLf)

        For Each lvitem As OLVListItem In _ListView.Items

            ' A row is exported if it is selected, checked, or all rows were requested. In "only
            ' selected" mode, checked rows are therefore included too.
            If Not (lvitem.Selected Or lvitem.Checked Or pSelectAll) Then Continue For

            flitem = CType(lvitem.RowObject, cFontListviewItem)

            ' The family from the collection supplies the font type and install status; the list
            ' item supplies every other field.
            fl = GetFontFamilyListIndex(lvitem)
            fe = _fontlist.Item(fl)

            info = FieldNames

            info = info.Replace("{pFullName}", AddQuotes(flitem.pFullName, delim))
            ' Any type outside the three named ones is written as "Other".
            Select Case fe.nFontType
                Case eFontType.TrueType : tf = "TrueType"
                Case eFontType.OpenType : tf = "OpenType"
                Case eFontType.Type1 : tf = "Type 1"
                Case Else : tf = "Other"
            End Select
            info = info.Replace("{pFontType}", tf)
            info = info.Replace("{pFontFamily}", AddQuotes(flitem.pFontFamily, delim))
            Select Case fe.pInstallStatus.NumericValue
                ' A font with only a same-named install also counts as "Installed".
                Case cFontInstallStatus.StatusValue.Installed : tf = "Installed"
                Case cFontInstallStatus.StatusValue.SameNameInstalled : tf = "Installed"
                Case cFontInstallStatus.StatusValue.NotInstalled : tf = "Not installed"
                Case Else : tf = "Not Installed"
            End Select
            info = info.Replace("{pInstallStatus}", tf)

            ' Both file name placeholders get the same value, so the Full Path option applies
            ' whichever aspect the column uses.
            tf = CStr(IIf(pFullPath, flitem.pFileNameForDisplay, flitem.pFileNameShortForDisplay))
            tf = AddQuotes(tf, delim)
            info = info.Replace("{pFileNameForDisplay}", tf)
            info = info.Replace("{pFileNameShortForDisplay}", tf)
            info = info.Replace("{pFileNameSize}", CStr(flitem.pFileNameSize))

            ' Resource file names follow the same full-path choice and quoting as the font file
            ' name.
            tf = CStr(IIf(pFullPath, flitem.pResourceFileNameForDisplay, flitem.pResourceFileNameShortForDisplay))
            tf = AddQuotes(tf, delim)
            info = info.Replace("{pResourceFileName}", tf)
            info = info.Replace("{pResourceFileNameShort}", tf)
            info = info.Replace("{pResourceFileNameSize}", CStr(flitem.pResourceFileNameSize))

            info = info.Replace("{pVendor}", AddQuotes(flitem.pVendor, delim))
            info = info.Replace("{pAuthor}", AddQuotes(flitem.pAuthor, delim))
            info = info.Replace("{pVersion}", AddQuotes(flitem.pVersion, delim))
            info = info.Replace("{pWeightString}", AddQuotes(flitem.pWeightString, delim))

            ' Each style flag becomes a single letter when set and an empty field otherwise.
            info = info.Replace("{pIsRegular}", CStr(IIf(flitem.pIsRegularFlag, "R", "")))
            info = info.Replace("{pIsBold}", CStr(IIf(flitem.pIsBoldFlag, "B", "")))
            info = info.Replace("{pIsItalic}", CStr(IIf(flitem.pIsItalicFlag, "I", "")))
            info = info.Replace("{pIsStrikeThrough}", CStr(IIf(flitem.pIsStrikeThroughFlag, "S", "")))
            info = info.Replace("{pIsUnderline}", CStr(IIf(flitem.pIsUnderlineFlag, "U", "")))

            ' The embedding and Panose values are inserted without AddQuotes, so they are never
            ' quoted even if they contain the delimiter.
            info = info.Replace("{pEmbeddingString}", flitem.pEmbeddingString)

            info = info.Replace("{pPanoseFamily}", flitem.pPanoseFamily)
            info = info.Replace("{pPanoseSerif}", flitem.pPanoseSerif)
            info = info.Replace("{pPanoseWeight}", flitem.pPanoseWeight)
            info = info.Replace("{pPanoseProportion}", flitem.pPanoseProportion)
            info = info.Replace("{pPanoseContrast}", flitem.pPanoseContrast)
            info = info.Replace("{pPanoseStroke}", flitem.pPanoseStroke)
            info = info.Replace("{pPanoseArmStyle}", flitem.pPanoseArmStyle)
            info = info.Replace("{pPanoseLetterForm}", flitem.pPanoseLetterForm)
            info = info.Replace("{pPanoseMidline}", flitem.pPanoseMidline)
            info = info.Replace("{pPanoseXHeight}", flitem.pPanoseXHeight)

            ' Every row, including the last, ends with CRLF.
            sb.Append(info & vbCrLf)
        Next

        _stringformat = TextDataFormat.Text
        _StringData = sb.ToString

    End Sub

    ''' <summary>
    ''' Wraps the text in double quotes only when it contains the delimiter, e.g. a,b becomes "a,b"
    ''' with a comma delimiter and stays unquoted with a tab delimiter. pText must not be Nothing,
    ''' since IndexOf is called on it.
    ''' </summary>
    Private Function AddQuotes(ByVal pText As String, ByVal pDelim As String) As String
        Dim txt As String = pText
        If pText.IndexOf(pDelim) > -1 Then txt = """" & pText & """"
        Return txt
    End Function

    ''' <summary>
    ''' Fills the preview by parsing _StringData rather than reading the fonts again, so the grid
    ''' shows the exported text.
    ''' </summary>
    Private Sub BindGrid()

        Dim dat As String = _StringData
        Dim delim As String = ""
        Dim parser As TextFieldParser = Nothing
        Dim sr As StringReader = New StringReader(dat)
        Dim parts As String()
        Dim showrow As Boolean = False
        Dim showheaderrow As Boolean = chkHeader.Checked
        Dim rownum As Integer = 0

        ' Columns must exist before rows are added; BuildGrid makes one column per checked item,
        ' in the same order as the template fields.
        BuildGrid()

        Select Case True
            Case rdoComma.Checked : delim = ","
            Case rdoTab.Checked : delim = vbTab
            Case rdoOther.Checked : delim = If(txtDelim.Text.Length > 0, txtDelim.Text, ",")
        End Select
        parser = New Microsoft.VisualBasic.FileIO.TextFieldParser(New StringReader(dat))
        parser.TextFieldType = FileIO.FieldType.Delimited
        ' Quote handling lets a field quoted by AddQuotes come back as one cell even though it
        ' contains the delimiter.
        parser.HasFieldsEnclosedInQuotes = True
        parser.SetDelimiters(delim)
        dg.Rows.Clear()

        While Not parser.EndOfData
            rownum += 1
            showrow = (showheaderrow And rownum > 1) Or Not showheaderrow
            parts = parser.ReadFields

            If showrow Then dg.Rows.Add(parts)
        End While

        parser = Nothing
        sr = Nothing

    End Sub

    ''' <summary>
    ''' Rebuilt on every refresh, so ticking or unticking a field changes the grid columns at once.
    ''' </summary>
    Private Sub BuildGrid()
        Dim tf As String = ""
        Dim fld As System.Windows.Forms.DataGridViewTextBoxColumn = Nothing

        dg.Columns.Clear()

        For Each ci As cColumnItem In _List
            If ci.Checked Then
                tf = ci.ColumnName
                fld = New DataGridViewTextBoxColumn
                fld.HeaderText = tf
                dg.Columns.Add(fld)
            End If
        Next

    End Sub

    Private Sub rdoAll_CheckedChanged(sender As Object, e As EventArgs) Handles rdoAll.CheckedChanged
        RefreshData()
    End Sub

    Private Sub rdoSelected_CheckedChanged(sender As Object, e As EventArgs) Handles rdoSelected.CheckedChanged
        RefreshData()
    End Sub

    Private Sub chkHeader_CheckedChanged(sender As Object, e As EventArgs) Handles chkHeader.CheckedChanged
        RefreshData()
    End Sub

    Private Sub chkFullPath_CheckedChanged(sender As Object, e As EventArgs) Handles chkFullPath.CheckedChanged
        RefreshData()
    End Sub

    ''' <summary>
    ''' Ticking a field in the column list rebuilds the text and the preview.
    ''' </summary>
    Private Sub lv_ItemChecked(sender As Object, e As ItemCheckedEventArgs) Handles lv.ItemChecked
        RefreshData()
    End Sub

    ''' <summary>
    ''' Gives ObjectListView the checkbox state straight from the item's Checked flag.
    ''' </summary>
    Private Function delCheckBoxGetter(ByVal pRowObject As Object) As Boolean
        Dim ci As cColumnItem = CType(pRowObject, cColumnItem)
        Debug.Print("Get: " & ci.ColumnName & ", " & ci.Checked)
        Return ci.Checked
    End Function

    ''' <summary>
    ''' Columns that cannot be hidden are forced back to checked. Returning the adjusted value makes
    ''' the list view show the real state, so unticking the first column leaves it ticked.
    ''' </summary>
    Private Function delCheckBoxPutter(ByVal pRowObject As Object, ByVal pNewValue As Boolean) As Boolean
        Dim ci As cColumnItem = CType(pRowObject, cColumnItem)
        Dim b As Boolean = False

        If ci.CanHide Then
            ci.Checked = pNewValue
        Else
            ci.Checked = True
            pNewValue = True
        End If

        Debug.Print("Set: " & ci.ColumnName & ", " & pNewValue)
        Return pNewValue

    End Function

End Class
End Namespace
