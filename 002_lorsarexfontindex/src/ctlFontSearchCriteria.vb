''' <summary>
''' A user control for one row of a font search. A combo box picks the criterion, and the control
''' shows the matching editor: a text box, a value combo, a pair of radio buttons, or a text box
''' with a subfolder check box. The constructors fill the criterion list, and Load and each
''' selection change rebuild the editor through BindCriteriaLayout, which keeps _SelectedCritera in
''' step with the combo. Callers read pIsValid and pErrorMessage, then pCriteriaRecord or
''' mPopulateCriteriaRecord to turn the editor's value into one field of a cFontIndexRow. The row's
''' container is told about add, remove and Enter requests through the three events.
''' </summary>
Public Class ctlFontSearchCriteria
    'EVENTS
    Public Event eAddCriteria()
    ''' <summary>
    ''' Passes the control itself so the container can tell which row asked to be removed.
    ''' </summary>
    Public Event eRemoveCriteria(ByVal pControl As ctlFontSearchCriteria)
    ''' <summary>
    ''' Raised when Enter is pressed in the value text box.
    ''' </summary>
    Public Event eEnterKeyPressed()


    'PROPERTIES
    Private _SelectedCritera As eCriteriaType = eCriteriaType.FontFullName
    ''' <summary>
    ''' mPopulateCriteriaRecord overwrites this on every call: Contains for text criteria, or
    ''' Equals/StartsWith for Location from the check box. After a populate it holds the comparison
    ''' used for the last record built.
    ''' </summary>
    Private _Comparison As eComparison = eComparison.Contains
    Private _AllowRemove = True
    Private _AllowAdd = True
    ''' <summary>
    ''' True limits BindCriteriaCombo to the nine text-style criteria. The parameterless constructor
    ''' keeps this default, so it gets the short list.
    ''' </summary>
    Private _IsFirstCriteria As Boolean = True
    ''' <summary>
    ''' Set once Location is chosen and never set back to False. From then on, each ClearCriteria
    ''' stretches txtValue to the parent's width.
    ''' </summary>
    Private _AdjustTexbBoxSize As Boolean = False
    ''' <summary>
    ''' Result of the last IsValid run. _ErrorMessage below keeps the last failure text and is not
    ''' cleared when a later check passes.
    ''' </summary>
    Private _IsValid As Boolean = True
    Private _ErrorMessage As String = ""
    ''' <summary>
    ''' Builds a new row on every read. Only the field for the selected criterion is filled, and all
    ''' other fields keep cFontIndexRow's defaults.
    ''' </summary>
    Public ReadOnly Property pCriteriaRecord() As cFontIndexRow
        Get
            Dim vRow As New cFontIndexRow
            mPopulateCriteriaRecord(vRow)
            Return vRow
        End Get
    End Property
    ''' <summary>
    ''' The setter does not write the field directly. It moves the combo, and BindCriteriaLayout
    ''' then reads the criterion back from the combo, so the field only ever holds what the combo
    ''' actually selects.
    ''' </summary>
    Public Property pSelectedCriteria() As eCriteriaType
        Get
            Return _SelectedCritera
        End Get
        Set(ByVal value As eCriteriaType)
            Me.cboCriteria.SelectedValue = CInt(value)
            Me.BindCriteriaLayout()
        End Set
    End Property
    ''' <summary>
    ''' Runs validation again on every read, which also refreshes pErrorMessage. Read this before
    ''' pErrorMessage.
    ''' </summary>
    Public ReadOnly Property pIsValid() As Boolean
        Get
            Return IsValid()
        End Get
    End Property

    Public Property pComparison() As eComparison
        Get
            Return _Comparison
        End Get
        Set(ByVal value As eComparison)
            _Comparison = value
        End Set
    End Property

    Public ReadOnly Property pErrorMessage() As String
        Get
            Return _ErrorMessage
        End Get
    End Property

    ''' <summary>
    ''' Leaves _IsFirstCriteria True, so this control offers only the short criterion list and keeps
    ''' its designer dropdown width.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
        BindCriteriaCombo()
    End Sub

    Public Sub New(ByVal pIsFirstCriteria As Boolean)
        'purpose is to establish what is displayed in criteria
        InitializeComponent()

        ' Must be set before BindCriteriaCombo, because that method uses it to choose the short or
        ' the full list.
        _IsFirstCriteria = pIsFirstCriteria

        BindCriteriaCombo()
        ' Sizes the criteria dropdown from the list just bound, so it runs after
        ' BindCriteriaCombo.
        Me.cboCriteria.DropDownWidth = SetComboBoxDropdownWidth(cboCriteria)
    End Sub

    Private Sub ctlFontSearchCriteria_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' The constructor binds the criteria list before Load, so the editor for the bound criterion is shown here.
        BindCriteriaLayout()
    End Sub
    ''' <summary>
    ''' Hides every editor and resets its value, so BindCriteriaLayout can show just the one the
    ''' criterion needs. Boolean criteria therefore start with the "true" option checked.
    ''' </summary>
    Private Sub ClearCriteria()
        txtValue.Visible = False
        cboValue.Visible = False

        ' Drops the previous value list so a combo criterion never shows entries from an earlier
        ' one.
        cboValue.DataSource = Nothing

        txtValue.Text = ""
        rdoTrue.Visible = False
        rdoFalse.Visible = False
        rdoTrue.Checked = True
        rdoFalse.Checked = False
        chkSubfolders.Visible = False
        ' When the flag is set, the text box is stretched to 6 pixels short of the parent's right
        ' edge. This needs Parent to be assigned.
        If _AdjustTexbBoxSize = True Then
            txtValue.Width = Me.Parent.Width - txtValue.Left - 6
        End If
    End Sub
    Public Sub mFixTextbox()
    End Sub
    ''' <summary>
    ''' Enter is marked handled so the text box does not process it, and the container is told so it
    ''' can, for example, start the search.
    ''' </summary>
    Private Sub txtCriteria_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtValue.KeyPress
        If e.KeyChar = vbCr Then
            e.Handled = True
            RaiseEvent eEnterKeyPressed()
        End If
    End Sub
    ''' <summary>
    ''' After rebuilding the layout, focus goes to the text box, if one is shown, so the user can
    ''' type straight away.
    ''' </summary>
    Private Sub cboCriteria_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboCriteria.SelectedIndexChanged
        _SelectedCritera = cboCriteria.SelectedValue
        BindCriteriaLayout()

        If txtValue.Visible = True Then
            txtValue.Focus()
        End If
    End Sub

    Private Sub cboStartsWith_SelectedIndexChanged(sender As Object, e As EventArgs)
        If txtValue.Visible = True Then
            txtValue.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Only raises the event; the container decides whether and how to add a new row.
    ''' </summary>
    Private Sub picAdd_Click(sender As Object, e As EventArgs)
        RaiseEvent eAddCriteria()
    End Sub

    Private Sub picRemove_Click(sender As Object, e As EventArgs)
        RaiseEvent eRemoveCriteria(Me)
    End Sub

    ''' <summary>
    ''' Gives focus in order of precedence: text box, then value combo, then the criterion combo for
    ''' radio-button criteria. pSelectAll = True selects the existing text so typing replaces it.
    ''' </summary>
    Public Sub mSetFocus(ByVal pSelectAll As Boolean)
        Select Case True
            Case txtValue.Visible = True
                txtValue.Focus()
                If pSelectAll = True Then
                    txtValue.SelectAll()
                End If
            Case cboValue.Visible = True
                cboValue.Focus()
            Case Else
                Me.cboCriteria.Focus()
        End Select
    End Sub

    ''' <summary>
    ''' Writes only the row field that belongs to the selected criterion and leaves every other
    ''' field as it was. Text is trimmed first. Equals leaves the text bare, StartsWith appends %,
    ''' and Contains wraps it in %. For example, Font Name "Arial" gives FullFamilyName "%Arial%".
    ''' </summary>
    Public Sub mPopulateCriteriaRecord(ByRef pFontIndexRow As cFontIndexRow)
        'purpose is to populate given record with criteria
        Dim vKeyVal As String = txtValue.Text.Trim
        Dim vBoolVal As Boolean = rdoTrue.Checked

        ' Because of this reset, every text criterion except Location ends up in its Contains
        ' branch. Whatever was set through pComparison is not used here.
        _Comparison = ctlFontSearchCriteria.eComparison.Contains

        Select Case _SelectedCritera
            Case eCriteriaType.FontFullName
                Select Case _Comparison
                    Case eComparison.Equals
                        pFontIndexRow.FullFamilyName = vKeyVal
                    Case eComparison.StartsWith
                        pFontIndexRow.FullFamilyName = vKeyVal & "%"
                    Case eComparison.Contains
                        pFontIndexRow.FullFamilyName = "%" & vKeyVal & "%"
                End Select
            Case eCriteriaType.FileName
                Select Case _Comparison
                    Case eComparison.Equals
                        pFontIndexRow.FileName = vKeyVal
                    Case eComparison.StartsWith
                        pFontIndexRow.FileName = vKeyVal & "%"
                    Case eComparison.Contains
                        pFontIndexRow.FileName = "%" & vKeyVal & "%"
                End Select
            Case eCriteriaType.Format
                ' Format, Embedding, Weight and PanoseFamily take the enum value stored in
                ' cboValue by BindValueCombo, not the display text.
                pFontIndexRow.FileFormat = Me.cboValue.SelectedValue
            Case eCriteriaType.Embedding
                pFontIndexRow.Embedding = Me.cboValue.SelectedValue
            Case eCriteriaType.Vendor
                Select Case _Comparison
                    Case eComparison.Equals
                        pFontIndexRow.Vendor = vKeyVal
                    Case eComparison.StartsWith
                        pFontIndexRow.Vendor = vKeyVal & "%"
                    Case eComparison.Contains
                        pFontIndexRow.Vendor = "%" & vKeyVal & "%"
                End Select
            Case eCriteriaType.Author
                Select Case _Comparison
                    Case eComparison.Equals
                        pFontIndexRow.Author = vKeyVal
                    Case eComparison.StartsWith
                        pFontIndexRow.Author = vKeyVal & "%"
                    Case eComparison.Contains
                        pFontIndexRow.Author = "%" & vKeyVal & "%"
                End Select
            Case eCriteriaType.Description
                Select Case _Comparison
                    Case eComparison.Equals
                        pFontIndexRow.Description = vKeyVal
                    Case eComparison.StartsWith
                        pFontIndexRow.Description = vKeyVal & "%"
                    Case eComparison.Contains
                        pFontIndexRow.Description = "%" & vKeyVal & "%"
                End Select
            Case eCriteriaType.Version
                Select Case _Comparison
                    Case eComparison.Equals
                        pFontIndexRow.Version = vKeyVal
                    Case eComparison.StartsWith
                        pFontIndexRow.Version = vKeyVal & "%"
                    Case eComparison.Contains
                        pFontIndexRow.Version = "%" & vKeyVal & "%"
                End Select
            Case eCriteriaType.Copyright
                Select Case _Comparison
                    Case eComparison.Equals
                        pFontIndexRow.Copyright = vKeyVal
                    Case eComparison.StartsWith
                        pFontIndexRow.Copyright = vKeyVal & "%"
                    Case eComparison.Contains
                        pFontIndexRow.Copyright = "%" & vKeyVal & "%"
                End Select
            ' The check box picks the comparison. With subfolders checked, "C:\Fonts" becomes Path
            ' "C:\Fonts%", matching that folder and anything below it. Unchecked, the path must be
            ' equal. The Contains branch below is not reached from here.
            Case eCriteriaType.Location
                If chkSubfolders.Checked = True Then
                    _Comparison = eComparison.StartsWith
                Else
                    _Comparison = eComparison.Equals
                End If

                Select Case _Comparison
                    Case eComparison.Equals
                        pFontIndexRow.Path = vKeyVal
                    Case eComparison.StartsWith
                        pFontIndexRow.Path = vKeyVal & "%"
                    Case eComparison.Contains
                        pFontIndexRow.Path = "%" & vKeyVal & "%"
                End Select
            Case eCriteriaType.Weight
                pFontIndexRow.Weight = cboValue.SelectedValue
            ' Boolean criteria copy rdoTrue.Checked, so choosing "Not bold" stores False in
            ' IsBold.
            Case eCriteriaType.IsRegular
                pFontIndexRow.IsRegular = vBoolVal
            Case eCriteriaType.IsBold
                pFontIndexRow.IsBold = vBoolVal
            Case eCriteriaType.IsItalic
                pFontIndexRow.IsItalic = vBoolVal
            Case eCriteriaType.IsUnderline
                pFontIndexRow.IsUnderline = vBoolVal
            Case eCriteriaType.IsStrike
                pFontIndexRow.IsStrikeout = vBoolVal
            Case eCriteriaType.PanoseFamily
                pFontIndexRow.PanoseFamily = cboValue.SelectedValue
            ' Ignores the radio buttons and always marks the row as bad font data.
            Case eCriteriaType.BadFont
                pFontIndexRow.IsValid = eFontValid.BadFontData
        End Select
    End Sub

    ''' <summary>
    ''' Re-reads the criterion from the combo, shows its editor and then lines up the radio buttons.
    ''' ClearCriteria must run first so that editors from the previous criterion are hidden.
    ''' </summary>
    Private Sub BindCriteriaLayout()
        'purpose is to show based on the cboCriteria selected value
        ClearCriteria()

        _SelectedCritera = cboCriteria.SelectedValue

        Select Case _SelectedCritera
            Case eCriteriaType.FontFullName
                txtValue.Visible = True
            Case eCriteriaType.FileName
                txtValue.Visible = True
            Case eCriteriaType.Format
                cboValue.Visible = True
                ' BindValueCombo switches on _SelectedCritera, so it only works after the field
                ' has been set above.
                BindValueCombo()
            Case eCriteriaType.Embedding
                cboValue.Visible = True
                BindValueCombo()
            Case eCriteriaType.Vendor
                txtValue.Visible = True
            Case eCriteriaType.Author
                txtValue.Visible = True
            Case eCriteriaType.Description
                txtValue.Visible = True
            Case eCriteriaType.Version
                txtValue.Visible = True
            Case eCriteriaType.Copyright
                txtValue.Visible = True
            Case eCriteriaType.Weight
                cboValue.Visible = True
                BindValueCombo()
            Case eCriteriaType.IsRegular
                rdoTrue.Visible = True
                rdoFalse.Visible = True
                rdoTrue.Text = "Regular"
                rdoFalse.Text = "Not regular"
            Case eCriteriaType.IsBold
                rdoTrue.Visible = True
                rdoFalse.Visible = True
                rdoTrue.Text = "Bold"
                rdoFalse.Text = "Not bold"
            Case eCriteriaType.IsItalic
                rdoTrue.Visible = True
                rdoFalse.Visible = True
                rdoTrue.Text = "Italic"
                rdoFalse.Text = "Not italic"
            Case eCriteriaType.IsUnderline
                rdoTrue.Visible = True
                rdoFalse.Visible = True
                rdoTrue.Text = "Underline"
                rdoFalse.Text = "Not underline"
            Case eCriteriaType.IsStrike
                rdoTrue.Visible = True
                rdoFalse.Visible = True
                rdoTrue.Text = "Strikethrough"
                rdoFalse.Text = "Not strikethrough"
            Case eCriteriaType.PanoseFamily
                cboValue.Visible = True
                BindValueCombo()
            ' Has only one option: rdoFalse stays hidden and rdoTrue is forced checked, so there
            ' is nothing to choose.
            Case eCriteriaType.BadFont
                rdoTrue.Visible = True
                rdoFalse.Visible = False
                rdoTrue.Text = "Font contains invalid data"
                rdoTrue.Checked = True
            Case eCriteriaType.Location
                ' Puts the check box flush with the control's right edge and ends the text box 10
                ' pixels before it. For example, Width 500 and a check box 100 wide put the check
                ' box at 400; with txtValue at 160, the text box is 230 wide.
                chkSubfolders.Left = Me.Width - chkSubfolders.Width
                txtValue.Width = chkSubfolders.Left - txtValue.Left - 10
                chkSubfolders.Visible = True
                txtValue.Visible = True
                _AdjustTexbBoxSize = True
        End Select

        ' The radio buttons start 10 pixels right of the criterion combo, and the second one 10
        ' pixels after the first. For example, combo Left 0 and Width 150 put rdoTrue at 160; if
        ' rdoTrue is 60 wide, rdoFalse goes to 230.
        If rdoTrue.Visible = True Then
            rdoTrue.Left = Me.cboCriteria.Left + Me.cboCriteria.Width + 10
        End If

        If rdoTrue.Visible = True And rdoFalse.Visible = True Then
            rdoFalse.Left = Me.rdoTrue.Left + Me.rdoTrue.Width + 10
        End If
    End Sub

    ''' <summary>
    ''' Text criteria fail when the box is empty, each with its own message. Format, Embedding and
    ''' the combo or radio criteria have no empty check here and always pass this part.
    ''' </summary>
    Private Function IsValid() As Boolean
        _IsValid = True

        Select Case _SelectedCritera
            Case eCriteriaType.FontFullName
                If txtValue.Text.Length = 0 Then
                    _ErrorMessage = "Please provide the name of the font you want to search for."
                    _IsValid = False
                End If
            Case eCriteriaType.FileName
                If txtValue.Text.Length = 0 Then
                    _ErrorMessage = "Please provide the file name you want to search for."
                    _IsValid = False
                End If
            Case eCriteriaType.Vendor
                If txtValue.Text.Length = 0 Then
                    _ErrorMessage = "Please provide the name of the vendor you want to search for."
                    _IsValid = False
                End If
            Case eCriteriaType.Author
                If txtValue.Text.Length = 0 Then
                    _ErrorMessage = "Please provide the name of the author you want to search for."
                    _IsValid = False
                End If
            Case eCriteriaType.Description
                If txtValue.Text.Length = 0 Then
                    _ErrorMessage = "Please provide the description information you want to search for."
                    _IsValid = False
                End If
            Case eCriteriaType.Version
                If txtValue.Text.Length = 0 Then
                    _ErrorMessage = "Please provide the version information you want to search for."
                    _IsValid = False
                End If
            Case eCriteriaType.Copyright
                If txtValue.Text.Length = 0 Then
                    _ErrorMessage = "Please provide the copyright information you want to search for."
                    _IsValid = False
                End If
            Case eCriteriaType.Location
                If txtValue.Text.Length = 0 Then
                    _ErrorMessage = "Please provide the folder name you are searching for."
                    _IsValid = False
                End If
            Case eCriteriaType.Format
            Case eCriteriaType.Embedding
        End Select

        ' Applies to any visible text box, whatever the criterion. One or two characters fail
        ' ("ab" fails, "abc" passes), and this message replaces any earlier one. Empty text is
        ' left to the per-criterion checks above.
        If txtValue.Visible = True And txtValue.Text.Length > 0 And txtValue.Text.Length < 3 Then
            _ErrorMessage = "Please be more specific. Your search criteria should be at least 3 characters."
            _IsValid = False
        End If

        Return _IsValid
    End Function

    ''' <summary>
    ''' The Select Case on a Boolean constant picks the list. The first criterion gets nine
    ''' text-style entries. Later criteria get those nine plus nine combo and boolean entries, 18 in
    ''' all. Entry order sets the display order, which is not the enum order.
    ''' </summary>
    Private Sub BindCriteriaCombo()
        'purpose is to bind criteria, and to limit the first criteria in the list to only the primary
        Const vPrimary As Boolean = True
        Dim vList As New List(Of cListItem)
        Select Case _IsFirstCriteria
            Case Not vPrimary
                vList.Add(New cListItem("Font Name", eCriteriaType.FontFullName))
                vList.Add(New cListItem("File Name", eCriteriaType.FileName))
                vList.Add(New cListItem("Vendor", eCriteriaType.Vendor))
                vList.Add(New cListItem("Author", eCriteriaType.Author))
                vList.Add(New cListItem("Description", eCriteriaType.Description))
                vList.Add(New cListItem("Version", eCriteriaType.Version))
                vList.Add(New cListItem("Copyright", eCriteriaType.Copyright))
                vList.Add(New cListItem("Bad Fonts", eCriteriaType.BadFont))
                vList.Add(New cListItem("Folder Path", eCriteriaType.Location))


                vList.Add(New cListItem("File Format", eCriteriaType.Format))
                vList.Add(New cListItem("Embedding", eCriteriaType.Embedding))
                vList.Add(New cListItem("Weight", eCriteriaType.Weight))
                vList.Add(New cListItem("Is Regular", eCriteriaType.IsRegular))
                vList.Add(New cListItem("Is Bold", eCriteriaType.IsBold))
                vList.Add(New cListItem("Is Italic", eCriteriaType.IsItalic))
                vList.Add(New cListItem("Is Underline", eCriteriaType.IsUnderline))
                vList.Add(New cListItem("Is Strikethrough", eCriteriaType.IsStrike))
                vList.Add(New cListItem("Panose Family", eCriteriaType.PanoseFamily))
            Case vPrimary
                vList.Add(New cListItem("Font Name", eCriteriaType.FontFullName))
                vList.Add(New cListItem("File Name", eCriteriaType.FileName))
                vList.Add(New cListItem("Vendor", eCriteriaType.Vendor))
                vList.Add(New cListItem("Author", eCriteriaType.Author))
                vList.Add(New cListItem("Description", eCriteriaType.Description))
                vList.Add(New cListItem("Version", eCriteriaType.Version))
                vList.Add(New cListItem("Copyright", eCriteriaType.Copyright))
                vList.Add(New cListItem("Bad Fonts", eCriteriaType.BadFont))
                vList.Add(New cListItem("Folder Path", eCriteriaType.Location))
        End Select

        ' "Text" and "Value" name properties of cListItem. They are set before DataSource so the
        ' binding uses them from the start.
        cboCriteria.DisplayMember = "Text"
        cboCriteria.ValueMember = "Value"
        cboCriteria.DataSource = vList
        ' Makes Font Name the starting criterion for every row.
        cboCriteria.SelectedIndex = 0
    End Sub

    ''' <summary>
    ''' Fills cboValue with the choices for the current criterion, each paired with its enum value.
    ''' Any other criterion gets an empty list.
    ''' </summary>
    Private Sub BindValueCombo()
        Dim vList As New List(Of cListItem)
        ' Unbinds first, so the old list is released before the new display and value members are
        ' applied.
        cboValue.DataSource = Nothing
        Select Case _SelectedCritera
            Case eCriteriaType.Format
                vList.Add(New cListItem("TrueType", FontFileFormat.fmtTrueType))
                vList.Add(New cListItem("OpenType", FontFileFormat.fmtOpenType))
                vList.Add(New cListItem("Type 1", FontFileFormat.fmtType1))
                vList.Add(New cListItem("TrueType Collection", FontFileFormat.fmtTrueTypeCollection))
            Case eCriteriaType.Embedding
                vList.Add(New cListItem("Installable", EmbeddingType.enEmbedding.Installable))
                vList.Add(New cListItem("Restricted", EmbeddingType.enEmbedding.Restricted))
                vList.Add(New cListItem("Print Preview", EmbeddingType.enEmbedding.PrintPreview))
                vList.Add(New cListItem("Editable", EmbeddingType.enEmbedding.Editable))
            Case eCriteriaType.Weight
                vList.Add(New cListItem("Thin", eFontWeight.Thin))
                vList.Add(New cListItem("Exta Light", eFontWeight.ExtraLight))
                vList.Add(New cListItem("Ultra Light", eFontWeight.UltraLight))
                vList.Add(New cListItem("Light", eFontWeight.Light))
                vList.Add(New cListItem("Normal", eFontWeight.Normal))
                vList.Add(New cListItem("Regular", eFontWeight.Regular))
                vList.Add(New cListItem("Medium", eFontWeight.Medium))
                vList.Add(New cListItem("Semibold", eFontWeight.Semibold))
                vList.Add(New cListItem("Demibold", eFontWeight.Demibold))
                vList.Add(New cListItem("Bold", eFontWeight.Bold))
                vList.Add(New cListItem("Extrabold", eFontWeight.ExtraBold))
                vList.Add(New cListItem("Ultrabold", eFontWeight.UltraBold))
                vList.Add(New cListItem("Heavy", eFontWeight.Heavy))
                vList.Add(New cListItem("Black", eFontWeight.Black))
            Case eCriteriaType.PanoseFamily
                vList.Add(New cListItem("Text", PanoseFamilyType.ePanoseFamily.PAN_FAMILY_TEXT_DISPLAY))
                vList.Add(New cListItem("Decorative", PanoseFamilyType.ePanoseFamily.PAN_FAMILY_DECORATIVE))
                vList.Add(New cListItem("Pictoral", PanoseFamilyType.ePanoseFamily.PAN_FAMILY_PICTORIAL))
                vList.Add(New cListItem("Script", PanoseFamilyType.ePanoseFamily.PAN_FAMILY_SCRIPT))
        End Select

        cboValue.DisplayMember = "Text"
        cboValue.ValueMember = "Value"
        cboValue.DataSource = vList
    End Sub

    ''' <summary>
    ''' Keeps the parent container exactly as tall as the criterion combo. Nothing is done while the
    ''' control has no parent yet.
    ''' </summary>
    Private Sub cboCriteria_SizeChanged(sender As Object, e As EventArgs) Handles cboCriteria.SizeChanged
        'purpose is to make container height match the height of combo box

        Dim vComboHeight As Integer = Me.cboCriteria.Height
        If Me.cboCriteria.Parent Is Nothing Then
        Else
            cboCriteria.Parent.Height = vComboHeight
        End If
    End Sub

    'SUBCLASSES
    Public Class cCriteria
        ''' <summary>
        ''' Name, type and importance are fixed when an instance is built and are exposed only
        ''' through read-only properties.
        ''' </summary>
        Private _Name As String = ""
        Private _type As ctlFontSearchCriteria.eCriteriaType = eCriteriaType.Undefined
        Private _importance As eCriteriaImportance = eCriteriaImportance.Undefined

        Public ReadOnly Property pName() As String
            Get
                Return _Name
            End Get
        End Property
        Public ReadOnly Property pType() As eCriteriaType
            Get
                Return _type
            End Get
        End Property
        Public ReadOnly Property pImportance() As eCriteriaType
            Get
                Return _importance
            End Get
        End Property

        ''' <summary>
        ''' Private, so only code inside cCriteria can create an instance.
        ''' </summary>
        Private Sub New(ByVal pN As String, ByVal pT As eCriteriaType, ByVal pI As eCriteriaImportance)
            _Name = pN
            _type = pT
            _importance = pI
        End Sub
    End Class

    'ENUMERATIONS
    Public Enum eComparison
        ''' <summary>
        ''' The brackets let this member use the name Equals.
        ''' </summary>
        [Equals]
        StartsWith
        Contains
    End Enum
    Public Enum eCriteriaImportance
        Undefined
        Primary
        Secondary
    End Enum
    ''' <summary>
    ''' Members are numbered from 0 in declaration order, so Undefined is the default value. The
    ''' criterion combos store these values, and the pSelectedCriteria setter converts them with
    ''' CInt.
    ''' </summary>
    Public Enum eCriteriaType
        Undefined
        FontFullName
        FileName
        Format
        Embedding
        Vendor
        Author
        Version
        Copyright
        Description
        Weight
        IsRegular
        IsBold
        IsItalic
        IsStrike
        IsUnderline
        PanoseFamily
        BadFont
        Location
    End Enum


End Class
