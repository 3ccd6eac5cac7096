' Builds a dialog that lists every column of a given ObjectListView as a checkable row, so the
' user can choose which columns to show. Each column is wrapped in a cColumnItem whose Checked
' flag starts from the column's visibility and is read and written by the list's checkbox getter
' and putter delegates. Columns that cannot be hidden are kept checked by the putter. Two buttons
' flip whole groups of rows together, and the header text and icon follow the font list the
' columns came from. The edited items are exposed through pList.
Namespace lorsarex
Public Class frmChooseColumns
    Public ReadOnly Property pList() As List(Of cColumnItem)
        Get
            Return _List
        End Get
    End Property
    Private _List As New List(Of cColumnItem)

    Private Sub frmChooseColumns_Load(sender As Object, e As EventArgs) Handles Me.Load

    End Sub

    Public Sub New(pLV As BrightIdeasSoftware.ObjectListView, pFontListSelection As eFontListSelection)
        Dim cColItem As cColumnItem = Nothing
        Dim img As Image = Nothing
        Dim t As String = ""
        Dim curStyle As eIconStyle = GetIconStyle()

        InitializeComponent()

        ' AllColumns is used rather than Columns so that columns which are currently hidden are
        ' also offered for re-enabling.
        For Each col As BrightIdeasSoftware.OLVColumn In pLV.AllColumns
            cColItem = New cColumnItem(col, col.Text, col.IsVisible, col.AspectName, col.CanBeHidden)
            _List.Add(cColItem)
        Next

        colName.AspectName = "ColumnName"
        colName.FillsFreeSpace = True
        colName.MinimumWidth = 200

        ' The delegates are set before SetObjects so the first paint already reads each item's
        ' Checked value and not a default state.
        lv.BooleanCheckStateGetter = AddressOf delCheckBoxGetter
        lv.BooleanCheckStatePutter = AddressOf delCheckBoxPutter
        lv.SetObjects(_List)

        ' Chooses the header label and 16-pixel icon for the font list being configured; any other
        ' selection leaves the label empty and the icon Nothing.
        Select Case pFontListSelection
            Case eFontListSelection.InstalledFonts
                t = "Installed Fonts"
                img = My.Resources.fontsfolder16_7
                img = cIcons.GetIcon(cIcons.eIcon.FontsFolder, curStyle, cIcons.eSize.s16)
            Case eFontListSelection.FontGroups
                t = "Font Groups"
                img = cIcons.GetIcon(cIcons.eIcon.FolderGroup, curStyle, cIcons.eSize.s16)
            Case eFontListSelection.UninstalledFonts
                t = "Font Files"
                img = cIcons.GetIcon(cIcons.eIcon.Folder, curStyle, cIcons.eSize.s16)
            Case eFontListSelection.FontSearch
                t = "Search Results"
                img = cIcons.GetIcon(cIcons.eIcon.Search, curStyle, cIcons.eSize.s16)
        End Select

        lblTitle.Text = t
        imgIcon.Image = img

    End Sub

    Private Sub cmdOK_Click(sender As Object, e As EventArgs) Handles cmdOK.Click
        Me.DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub cmdCancel_Click(sender As Object, e As EventArgs) Handles cmdCancel.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub
    Public Class cColumnItem
        Public ReadOnly Property ColumnName() As String
            Get
                Return _ColumnName
            End Get
        End Property
        Private _ColumnName As String = ""
        Public ReadOnly Property AspectName() As String
            Get
                Return _AspectName
            End Get
        End Property
        Private _AspectName As String = ""
        Public ReadOnly Property CanHide() As Boolean
            Get
                Return _CanHide
            End Get
        End Property
        Private _Checked As Boolean = False
        Private _CanHide As Boolean = False
        ''' <summary>
        ''' The header text is replaced for three columns, found by a case-insensitive match on the
        ''' control name; for example, a column named "ColSystem" is listed as "System" whatever its
        ''' header says.
        ''' </summary>
        Public Sub New(ByVal pCol As BrightIdeasSoftware.OLVColumn, ByVal pColumnName As String, ByVal pChecked As Boolean, ByVal pAspectName As String, ByVal pCanHide As Boolean)
            Dim t As String = pCol.Name.ToLower
            ' Set up some column names
            If t = "colInstalled".ToLower Then
                _ColumnName = "Installed"
            ElseIf t = "colSystem".ToLower Then
                _ColumnName = "System"
            ElseIf t = "colHidden".ToLower Then
                _ColumnName = "Hidden"
            Else
                _ColumnName = pColumnName
            End If

            _Checked = pChecked
            ' A column with no aspect name falls back to its header text, so the group toggles and
            ' the cell formatting still have a string to test.
            _AspectName = IIf(pAspectName Is Nothing, pColumnName, pAspectName)
            _CanHide = pCanHide
        End Sub


        Public Property Checked() As Boolean
            Get
                Return Me._Checked
            End Get
            Set(ByVal value As Boolean)
                Me._Checked = value
            End Set
        End Property

    End Class
    Private Sub cmdResource_Click(sender As Object, e As EventArgs) Handles cmdResource.Click
        ToggleResourseColumns()
    End Sub

    Private Sub cmdPanose_Click(sender As Object, e As EventArgs) Handles cmdPanose.Click
        TogglePanoseColumns()
    End Sub

    ''' <summary>
    ''' Shows the row whose aspect is "pFullName" in gray text; other rows keep the default color.
    ''' </summary>
    Private Sub lv_FormatCell(sender As Object, e As BrightIdeasSoftware.FormatCellEventArgs) Handles lv.FormatCell

        Dim c As cColumnItem = e.Model


        Select Case c.AspectName
            Case "pFullName"
                e.SubItem.ForeColor = System.Drawing.SystemColors.GrayText
        End Select
    End Sub
    ''' <summary>
    ''' Reports the checkbox state straight from the row object, so the item, not the list control,
    ''' holds the user's choices.
    ''' </summary>
    Private Function delCheckBoxGetter(ByVal pRowObject As Object) As Boolean
        Dim cColumn As cColumnItem = pRowObject
        Return cColumn.Checked

    End Function
    Private Function delCheckBoxPutter(ByVal pRowObject As Object, ByVal pNewValue As Boolean) As Boolean
        Dim cColumnItem As cColumnItem = pRowObject
        Dim bool As Boolean = False

        ' For a column that cannot be hidden, an attempt to uncheck is ignored: the item stays
        ' checked and True is returned, so the box stays ticked.
        If cColumnItem.CanHide Then
            cColumnItem.Checked = pNewValue
            Return pNewValue
        Else
            cColumnItem.Checked = True
            Return True
        End If

    End Function

    ''' <summary>
    ''' The first row whose aspect name contains "resource" decides the new state. For example, if
    ''' it is checked, every resource row is unchecked. If no row matches, nothing changes.
    ''' </summary>
    Private Sub ToggleResourseColumns()
        Dim newState As Boolean = False
        Dim s As String = ""

        For Each lvI As BrightIdeasSoftware.OLVListItem In lv.Items
            s = CType(lvI.RowObject, cColumnItem).AspectName.ToLower
            If s.IndexOf("resource") > -1 Then
                newState = Not lvI.Checked
                Exit For
            End If
        Next

        For Each lvI As BrightIdeasSoftware.OLVListItem In lv.Items
            s = CType(lvI.RowObject, cColumnItem).AspectName.ToLower
            If s.IndexOf("resource") > -1 Then
                lvI.Checked = newState
            End If
        Next
    End Sub
    ''' <summary>
    ''' Works like the resource toggle, but for rows whose aspect name contains "panose": all of
    ''' them are set to the opposite of the first match's current state.
    ''' </summary>
    Private Sub TogglePanoseColumns()
        Dim newState As Boolean = False
        Dim s As String = ""

        For Each lvI As BrightIdeasSoftware.OLVListItem In lv.Items
            s = CType(lvI.RowObject, cColumnItem).AspectName.ToLower
            If s.IndexOf("panose") > -1 Then
                newState = Not lvI.Checked
                Exit For
            End If
        Next

        For Each lvI As BrightIdeasSoftware.OLVListItem In lv.Items
            s = CType(lvI.RowObject, cColumnItem).AspectName.ToLower
            If s.IndexOf("panose") > -1 Then
                lvI.Checked = newState
            End If
        Next

    End Sub
End Class
End Namespace
