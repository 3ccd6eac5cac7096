' Options tab user control that lets the user reorder the application's tabs and choose grid size
' and character set values. The constructor fills the two combo boxes by binding them to lists of
' text/value items. InitTabList turns the saved comma-separated index string from oGlobal.Settings
' into tab names in lstTabOrder. GetTabOrderString turns the list's current order back into such a
' string, so the list text is the state shared between loading and saving. The Default button
' refills the list with a fixed order of names.
Namespace WelteRia
Public Class ctlOptionsTabUI
    Inherits ctlOptionsTabBase

    ''' <summary>
    ''' The combo boxes are created by InitializeComponent, so InitControlOptions must run after it
    ''' or the binding would reference controls that are still Nothing.
    ''' </summary>
    Public Sub New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        InitControlOptions()
    End Sub

#Region " Control Specific Code "

    Private Sub ctlOptionsTabUI_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        'Had to do this so that it displays a border in the designer.
        Me.BorderStyle = Windows.Forms.BorderStyle.None
    End Sub

#End Region

#Region " Tab Order Support "

    ''' <summary>
    ''' Refills the list with literal names in index order 0 through 6, the same texts
    ''' GetTabOrderString matches, so saving right after this gives "0,1,2,3,4,5,6".
    ''' </summary>
    Private Sub cmdDefault_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdDefault.Click
        lstTabOrder.Items.Clear()
        lstTabOrder.Items.Add("Single Character")
        lstTabOrder.Items.Add("Character Set")
        lstTabOrder.Items.Add("Sample Text")
        lstTabOrder.Items.Add("Keyboard")
        lstTabOrder.Items.Add("Font Information")
        lstTabOrder.Items.Add("Font List")
        lstTabOrder.Items.Add("Compare Selected Fonts")
    End Sub

    ''' <summary>
    ''' Rebuilds lstTabOrder from the saved setting; the list is cleared first so repeated calls do
    ''' not duplicate entries.
    ''' </summary>
    Public Sub InitTabList()
        Dim arr() As String
        Dim Order As String
        Dim i As Integer

        Order = oGlobal.Settings.GetString(SettingKey.TabOrder)

        ' A missing setting and an empty string both fall back to DEFAULT_TABORDER.
        If IsNothing(Order) Then
            Order = DEFAULT_TABORDER
        End If

        If Order.Length = 0 Then Order = DEFAULT_TABORDER

        lstTabOrder.Items.Clear()

        arr = Order.Split(","c)

        ' Each comma-separated piece is converted with CInt, and values outside 0 to 6 match no
        ' Case and are dropped; for example "3,9,0" adds TAB_KEYBOARD and then TAB_SINGLE before
        ' the missing-tab pass.
        For i = LBound(arr) To UBound(arr)
            Select Case CInt(arr(i))
                Case 0
                    lstTabOrder.Items.Add(TabNameStrings.TAB_SINGLE)
                Case 1
                    lstTabOrder.Items.Add(TabNameStrings.TAB_MULTI)
                Case 2
                    lstTabOrder.Items.Add(TabNameStrings.TAB_TEXT)
                Case 3
                    lstTabOrder.Items.Add(TabNameStrings.TAB_KEYBOARD)
                Case 4
                    lstTabOrder.Items.Add(TabNameStrings.TAB_FONTINFO)
                Case 5
                    lstTabOrder.Items.Add(TabNameStrings.TAB_COMPARE)
                Case 6
                    lstTabOrder.Items.Add(TabNameStrings.TAB_COMPARE_SELECTED)
            End Select
        Next

        ' Check for any missing tabs (from updates)...
        If lstTabOrder.Items.IndexOf(TabNameStrings.TAB_SINGLE) = -1 Then
            ' Any tab name not produced by the saved string is appended at the end in index order,
            ' so the list ends up holding every name at least once; a name repeated in the
            ' setting, as in "0,0", stays repeated.
            lstTabOrder.Items.Add(TabNameStrings.TAB_SINGLE)
        End If
        If lstTabOrder.Items.IndexOf(TabNameStrings.TAB_MULTI) = -1 Then
            lstTabOrder.Items.Add(TabNameStrings.TAB_MULTI)
        End If
        If lstTabOrder.Items.IndexOf(TabNameStrings.TAB_TEXT) = -1 Then
            lstTabOrder.Items.Add(TabNameStrings.TAB_TEXT)
        End If
        If lstTabOrder.Items.IndexOf(TabNameStrings.TAB_KEYBOARD) = -1 Then
            lstTabOrder.Items.Add(TabNameStrings.TAB_KEYBOARD)
        End If
        If lstTabOrder.Items.IndexOf(TabNameStrings.TAB_FONTINFO) = -1 Then
            lstTabOrder.Items.Add(TabNameStrings.TAB_FONTINFO)
        End If
        If lstTabOrder.Items.IndexOf(TabNameStrings.TAB_COMPARE) = -1 Then
            lstTabOrder.Items.Add(TabNameStrings.TAB_COMPARE)
        End If
        If lstTabOrder.Items.IndexOf(TabNameStrings.TAB_COMPARE_SELECTED) = -1 Then
            lstTabOrder.Items.Add(TabNameStrings.TAB_COMPARE_SELECTED)
        End If
    End Sub

    ''' <summary>
    ''' Maps each list entry back to its index by comparing lowercased text with fixed literals, so
    ''' an entry whose text differs from those literals is skipped without error.
    ''' </summary>
    Public Function GetTabOrderString() As String
        Dim i As Integer
        Dim strTab As String = ""
        Dim out As String = ""

        Try
            ' Each matched entry appends its index and a comma; for example, Keyboard followed by
            ' Sample Text builds "3,2,".
            For i = 0 To lstTabOrder.Items.Count - 1
                strTab = CStr(lstTabOrder.Items(i))
                Select Case strTab.ToLower
                    Case "Single Character".ToLower
                        out &= 0 & ","
                    Case "Character Set".ToLower
                        out &= 1 & ","
                    Case "Sample Text".ToLower
                        out &= 2 & ","
                    Case "Keyboard".ToLower
                        out &= 3 & ","
                    Case "Font Information".ToLower
                        out &= 4 & ","
                    Case "Font List".ToLower
                        out &= 5 & ","
                    Case "Compare Selected Fonts".ToLower
                        out &= 6 & ","
                End Select
            Next

            'Remove last ","
            If Strings.Right(out, 1) = "," Then
                ' Drops the trailing comma, so "3,2," becomes "3,2"; an empty list leaves ""
                ' unchanged.
                out = out.Substring(0, out.Length - 1)
            End If
        Catch ex As Exception
            ' An exception while reading items returns DEFAULT_TABORDER instead of a partly built
            ' string.
            out = DEFAULT_TABORDER
        End Try

        Return out

    End Function

#End Region

#Region " Color picker "

    ''' <summary>
    ''' Seeds the dialog with the picture box's current back color and writes the choice back only
    ''' on OK, so Cancel leaves the color untouched; the dialog is disposed either way.
    ''' </summary>
    Private Sub GetColor(ByVal pPic As PictureBox)
        Dim dlg As New ColorDialog

        dlg.AllowFullOpen = True
        dlg.Color = pPic.BackColor
        If dlg.ShowDialog = DialogResult.OK Then
            pPic.BackColor = dlg.Color
        End If
        dlg.Dispose()

    End Sub

#End Region

#Region " Initialize control options... "

    ''' <summary>
    ''' Binds each combo box to an ArrayList of items, where ValueMember and DisplayMember name the
    ''' item properties, so SelectedValue returns the integer while the text is what the user sees.
    ''' </summary>
    Private Sub InitControlOptions()

        'Grid sizes
        Dim aList As New ArrayList

        ' The integer equals the repeated number in the label, so "4x4" carries 4.
        aList.Add(New cGridSizeListItem("2x2", 2))
        aList.Add(New cGridSizeListItem("3x3", 3))
        aList.Add(New cGridSizeListItem("4x4", 4))
        aList.Add(New cGridSizeListItem("5x5", 5))
        aList.Add(New cGridSizeListItem("6x6", 6))
        aList.Add(New cGridSizeListItem("7x7", 7))
        aList.Add(New cGridSizeListItem("8x8", 8))
        aList.Add(New cGridSizeListItem("9x9", 9))
        aList.Add(New cGridSizeListItem("10x10", 10))
        aList.Add(New cGridSizeListItem("12x12", 12))
        aList.Add(New cGridSizeListItem("15x15", 15))
        aList.Add(New cGridSizeListItem("16x16", 16))
        aList.Add(New cGridSizeListItem("20x20", 20))

        cboGridSize.DataSource = aList
        cboGridSize.ValueMember = "pValue"
        cboGridSize.DisplayMember = "pText"

        'Character Sets
        Dim csList As New ArrayList

        ' Each character set label is paired with the integer that becomes its SelectedValue.
        csList.Add(New cCharacterSetListItem("Western ANSI", 0))
        csList.Add(New cCharacterSetListItem("Arabic", 178))
        csList.Add(New cCharacterSetListItem("Baltic", 186))
        csList.Add(New cCharacterSetListItem("Cyrillic", 204))
        csList.Add(New cCharacterSetListItem("Central/Eastern Europe", 238))
        csList.Add(New cCharacterSetListItem("Greek", 161))
        csList.Add(New cCharacterSetListItem("Hebrew", 177))
        csList.Add(New cCharacterSetListItem("Turkish", 162))
        csList.Add(New cCharacterSetListItem("Viet Nam", 163))

        cboCharacterSet.DataSource = csList
        cboCharacterSet.ValueMember = "pValue"
        cboCharacterSet.DisplayMember = "pText"

    End Sub

    ''' <summary>
    ''' Holds a display text and an integer for combo binding; pText and pValue must keep these
    ''' names, because the binding refers to them by string.
    ''' </summary>
    Public Class cGridSizeListItem

        Public Sub New(ByVal pText As String, ByVal pValue As Integer)
            _Text = pText
            _Value = pValue
        End Sub

        Private _Text As String
        Private _Value As Integer
        Public Property pText() As String
            Get
                Return Me._Text
            End Get
            Set(ByVal value As String)
                Me._Text = value
            End Set
        End Property
        Public Property pValue() As Integer
            Get
                Return Me._Value
            End Get
            Set(ByVal value As Integer)
                Me._Value = value
            End Set
        End Property
    End Class

#End Region

End Class
End Namespace
