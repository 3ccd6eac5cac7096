' Flattens one cFontFamily into categorised, read-only properties for display in a property grid.
' Assigning pFontFamily does the work: its setter copies each shown value out of the family and
' its font index row into private fields, formats file sizes and strips placeholder words from the
' Panose texts on the way. Each public property then just returns its field. The Category,
' DisplayName and Description attributes decide the grouping and labels in the grid. Nothing is
' recomputed later, so the panel shows a snapshot and must be given the family again to reflect
' any change.
Imports System.ComponentModel

Namespace lorsarex
Public Class cFontInfoPanel

    'here's where we do the important stuff...
    Private _FontFamily As cFontFamily = Nothing

    Public Sub New()
    End Sub

    ''' <summary>
    ''' Browsable(False) keeps this property out of the grid, so the family object never appears as
    ''' a row; only the values copied from it do.
    ''' </summary>
    <Category("1"), Browsable(False), DefaultValue(""), Description(""), DesignOnly(True), Bindable(False), [ReadOnly](True)>
    Public Property pFontFamily As cFontFamily
        Get
            Return _FontFamily
        End Get
        Set(value As cFontFamily)
            ' The first line dereferences value, so assigning Nothing throws before any field
            ' changes. If a later member such as pFontIndexRow is Nothing, the exception leaves
            ' the earlier fields holding the new family's values and the later ones holding the
            ' previous family's.
            _FullName = value.pFullName
            _FontType = value.nFontType
            _OutlineType = value.nOutlineType
            _FaceName = value.sFaceName
            _FontFile = value.pFontFile
            ' The size text is followed by the exact byte count, grouped per the current culture;
            ' for example 123456 bytes gives "(123,456 bytes)" under comma grouping. The main file
            ' is always formatted, so a size of zero still shows "(0 bytes)".
            _FontFileSize = value.sFontFileSize & " (" & FormatNumber(value.lFontFileSize, 0) & " bytes)"
            _FontMetricFile = value.sMetricFile
            ' The metric file size is shown only when positive; zero or less leaves the row blank.
            If value.lMetricFileSize > 0 Then
                _FontMetricFileSize = value.sMetricFileSize & " (" & FormatNumber(value.lMetricFileSize, 0) & " bytes)"
            Else
                _FontMetricFileSize = ""
            End If
            ' The registry row appears only for the Installed status, as entry and value joined by
            ' "=", e.g. an entry "Foo" with value "foo.ttf" shows "Foo=foo.ttf"; every other
            ' status leaves it blank.
            If value.pInstallStatus.NumericValue = cFontInstallStatus.StatusValue.Installed Then
                _RegistryEntry = value.sIniEntry & "=" & value.sIniValue
            Else
                _RegistryEntry = ""
            End If
            ' The install status text is shown whatever the status, unlike the registry row above.
            _Installed = value.pInstallStatus.StringValue
            _Vendor = value.pFontIndexRow.Vendor
            _Author = value.pFontIndexRow.Author
            _Version = value.pFontIndexRow.Version
            _Description = value.pFontIndexRow.Description
            _Copyright = value.pFontIndexRow.Copyright
            _Trademark = value.pFontIndexRow.Trademark
            _WeightString = value.pFontIndexRow.WeightString
            _EmbeddingString = value.pFontIndexRow.EmbeddingString
            _IsRegular = value.pFontIndexRow.IsRegular
            _IsBold = value.pFontIndexRow.IsBold
            _IsItalic = value.pFontIndexRow.IsItalic
            _IsStrikethrough = value.pFontIndexRow.IsStrikeout
            _IsUnderline = value.pFontIndexRow.IsUnderline
            ' These two flags come from the family itself, while the style flags above come from
            ' the index row.
            _IsSystem = value.pIsSystem
            _IsHidden = value.pIsHidden
            _PanoseFamily = value.pFontIndexRow.PanoseFamilyString
            ' Replace is case-sensitive and removes every occurrence, not only a whole value, so
            ' "Any" and "No Fit" both end up as empty text and any longer text containing them is
            ' shortened too.
            _PanoseFamily = _PanoseFamily.Replace("Any", "")
            _PanoseFamily = _PanoseFamily.Replace("No Fit", "")
            _PanoseSerif = value.pFontIndexRow.PanoseSerifString
            _PanoseSerif = _PanoseSerif.Replace("Any", "")
            _PanoseSerif = _PanoseSerif.Replace("No Fit", "")
            _PanoseWeight = value.pFontIndexRow.PanoseWeightString
            _PanoseWeight = _PanoseWeight.Replace("Any", "")
            _PanoseWeight = _PanoseWeight.Replace("No Fit", "")
            _PanoseProportion = value.pFontIndexRow.PanoseProportionString
            _PanoseProportion = _PanoseProportion.Replace("Any", "")
            _PanoseProportion = _PanoseProportion.Replace("No Fit", "")
            ' Each of the ten Panose fields gets the same two removals, "Any" first and then "No
            ' Fit"; a new Panose row needs both calls to match the others.
            _PanoseContrast = value.pFontIndexRow.PanoseContrastString
            _PanoseContrast = _PanoseContrast.Replace("Any", "")
            _PanoseContrast = _PanoseContrast.Replace("No Fit", "")
            _PanoseStroke = value.pFontIndexRow.PanoseStrokeString
            _PanoseStroke = _PanoseStroke.Replace("Any", "")
            _PanoseStroke = _PanoseStroke.Replace("No Fit", "")
            _PanoseArmStyle = value.pFontIndexRow.PanoseArmStyleString
            _PanoseArmStyle = _PanoseArmStyle.Replace("Any", "")
            _PanoseArmStyle = _PanoseArmStyle.Replace("No Fit", "")
            _PanoseLetterForm = value.pFontIndexRow.PanoseLetterFormString
            _PanoseLetterForm = _PanoseLetterForm.Replace("Any", "")
            _PanoseLetterForm = _PanoseLetterForm.Replace("No Fit", "")
            _PanoseMidline = value.pFontIndexRow.PanoseMidlineString
            _PanoseMidline = _PanoseMidline.Replace("Any", "")
            _PanoseMidline = _PanoseMidline.Replace("No Fit", "")
            _PanoseXHeight = value.pFontIndexRow.PanoseXHeightString
            _PanoseXHeight = _PanoseXHeight.Replace("Any", "")
            _PanoseXHeight = _PanoseXHeight.Replace("No Fit", "")
        End Set
    End Property

    'these are properties that list out when displayed in the properties window of the taskdialog info panel

    Private _FullName As String = ""
    ''' <summary>
    ''' The PropertyGrid shows values that differ from DefaultValue("") in bold, so any non-empty
    ''' name stands out. ReadOnly(True) stops the grid from editing the value, even though the
    ''' property itself has a setter.
    ''' </summary>
    <Category("Names"), Description("Full name"), DisplayName("Full name"), Browsable(True), DefaultValue(""), DesignOnly(False), Bindable(False), [ReadOnly](True)>
    Public Property FullName() As String
        Get
            Return _FullName
        End Get
        Set(value As String)
            _FullName = value
        End Set
    End Property

    Private _FaceName As String = ""
    <Category("Names"), Description("Font name"), DisplayName("Font name"), Browsable(True), DefaultValue(""), DesignOnly(False), Bindable(False), [ReadOnly](True)>
    Public Property FaceName() As String
        Get
            Return _FaceName
        End Get
        Set(value As String)
            _FaceName = value
        End Set
    End Property

    Private _FontType As eFontType = eFontType.TrueType
    ''' <summary>
    ''' DefaultValue("") can never equal an enum value, so the grid treats this row as changed from
    ''' its default.
    ''' </summary>
    <Category("Names"), Description("Font Type"), DisplayName("Font Type"), Browsable(True), DefaultValue(""), DesignOnly(False), Bindable(False), [ReadOnly](True)>
    Public ReadOnly Property FontType As eFontType
        Get
            Return _FontType
        End Get
    End Property

    ''' <summary>
    ''' The outline type uses the fontindex enum and is copied separately from the font type above,
    ''' so the two rows can differ for the same family.
    ''' </summary>
    Private _OutlineType As fontindex.eFontOutlineType = fontindex.eFontOutlineType.TrueType
    <Category("Names"), Description("Outline Type"), DisplayName("Outline Type"), Browsable(True), DefaultValue(""), DesignOnly(False), Bindable(False), [ReadOnly](True)>
    Public ReadOnly Property OutlineType As fontindex.eFontOutlineType
        Get
            Return _OutlineType
        End Get
    End Property

    Private _Installed As String = ""
    ''' <summary>
    ''' The Installed category groups the install status, the registry entry and the system and
    ''' hidden flags.
    ''' </summary>
    <Category("Installed"), Description("Installed"), DisplayName("Installed"), Browsable(True), DefaultValue(""), DesignOnly(False), Bindable(False), [ReadOnly](True)>
    Public Property Installed() As String
        Get
            Return _Installed
        End Get
        Set(value As String)
            _Installed = value
        End Set
    End Property

    Private _RegistryEntry As String = ""
    <Category("Installed"), Description("Registry Entry"), DisplayName("Registry Entry"), Browsable(True), DefaultValue(""), DesignOnly(False), Bindable(False), [ReadOnly](True)>
    Public Property RegistryEntry() As String
        Get
            Return _RegistryEntry
        End Get
        Set(value As String)
            _RegistryEntry = value
        End Set
    End Property

    ''' <summary>
    ''' The field is nullable; until a family is assigned it holds Nothing, which the property below
    ''' shows as "False", the same as a real false.
    ''' </summary>
    Private _IsSystem As Boolean?
    <Category("Installed"), Description("Is this a Windows system font?"), DisplayName("Is System Font"), Browsable(True), DefaultValue(""), DesignOnly(False), Bindable(False), [ReadOnly](True)>
    Public ReadOnly Property SystemFont As String
        Get
            ' IIf returns Object, and the result is turned into String on return; both branches
            ' are constants, so evaluating both is harmless.
            Return IIf(_IsSystem.GetValueOrDefault(False) = True, "True", "False")
        End Get
    End Property

    Private _IsHidden As Boolean?
    <Category("Installed"), Description("Is this font hidden?"), DisplayName("Is HIdden Font"), Browsable(True), DefaultValue(""), DesignOnly(False), Bindable(False), [ReadOnly](True)>
    Public ReadOnly Property HiddenFont As String
        Get
            ' Same nullable-to-text rule as SystemFont: an unset value and false both read
            ' "False".
            Return IIf(_IsHidden.GetValueOrDefault(False) = True, "True", "False")
        End Get
    End Property

    Private _Vendor As String = ""
    <Category("Vendor Information"), Description("Vendor Name"), DisplayName("Vendor Name"), Browsable(True), DefaultValue(""), DesignOnly(False), Bindable(False), [ReadOnly](True)>
    Public Property Vendor() As String
        Get
            Return _Vendor
        End Get
        Set(value As String)
            _Vendor = value
        End Set
    End Property

    ''' <summary>
    ''' Author has no setter, so it changes only through pFontFamily, as do the other read-only
    ''' vendor rows.
    ''' </summary>
    Private _Author As String = ""
    <Category("Vendor Information"), Description("Author Name"), DisplayName("Author Name"), Browsable(True), DefaultValue(""), DesignOnly(False), Bindable(False), [ReadOnly](True)>
    Public ReadOnly Property Author As String
        Get
            Return _Author
        End Get
    End Property

    Private _Version As String = ""
    <Category("Vendor Information"), Description("Version"), DisplayName("Version"), Browsable(True), DefaultValue(""), DesignOnly(False), Bindable(False), [ReadOnly](True)>
    Public ReadOnly Property Version As String
        Get
            Return _Version
        End Get
    End Property

    Private _EmbeddingString As String = ""
    ''' <summary>
    ''' The property name differs from its field, but the grid shows DisplayName, so the row reads
    ''' Font Embedding.
    ''' </summary>
    <Category("Vendor Information"), Description("Font Embedding"), DisplayName("Font Embedding"), Browsable(True), DefaultValue(""), DesignOnly(False), Bindable(False), [ReadOnly](True)>
    Public ReadOnly Property Embedding As String
        Get
            Return _EmbeddingString
        End Get
    End Property

    Private _Description As String = ""
    <Category("Vendor Information"), Description("Description"), DisplayName("Description"), Browsable(True), DefaultValue(""), DesignOnly(False), Bindable(False), [ReadOnly](True)>
    Public ReadOnly Property Description As String
        Get
            Return _Description
        End Get
    End Property

    Private _Copyright As String = ""
    <Category("Vendor Information"), Description("Copyright"), DisplayName("Copyright"), Browsable(True), DefaultValue(""), DesignOnly(False), Bindable(False), [ReadOnly](True)>
    Public ReadOnly Property Copyright As String
        Get
            Return _Copyright
        End Get
    End Property

    Private _Trademark As String = ""
    <Category("Vendor Information"), Description("Trademark"), DisplayName("Trademark"), Browsable(True), DefaultValue(""), DesignOnly(False), Bindable(False), [ReadOnly](True)>
    Public ReadOnly Property Trademark As String
        Get
            Return _Trademark
        End Get
    End Property

    Private _IsRegular As Boolean?
    ''' <summary>
    ''' The Layout booleans follow the SystemFont rule, so a row showing "False" may mean the index
    ''' row had no value.
    ''' </summary>
    <Category("Layout"), Description("Is Regular"), DisplayName("Is Regular"), Browsable(True), DefaultValue(""), DesignOnly(False), Bindable(False), [ReadOnly](True)>
    Public ReadOnly Property IsRegular As String
        Get
            Return IIf(_IsRegular.GetValueOrDefault(False) = True, "True", "False")
        End Get
    End Property

    Private _IsBold As Boolean?
    <Category("Layout"), Description("Is Bold"), DisplayName("Is Bold"), Browsable(True), DefaultValue(""), DesignOnly(False), Bindable(False), [ReadOnly](True)>
    Public ReadOnly Property IsBold As String
        Get
            Return IIf(_IsBold.GetValueOrDefault(False) = True, "True", "False")
        End Get
    End Property

    Private _IsItalic As Boolean?
    <Category("Layout"), Description("Is Italic"), DisplayName("Is Italic"), Browsable(True), DefaultValue(""), DesignOnly(False), Bindable(False), [ReadOnly](True)>
    Public ReadOnly Property IsItalic As String
        Get
            Return IIf(_IsItalic.GetValueOrDefault(False) = True, "True", "False")
        End Get
    End Property

    Private _IsStrikethrough As Boolean?
    <Category("Layout"), Description("Is Strike-Through"), DisplayName("Is Strike-Through"), Browsable(True), DefaultValue(""), DesignOnly(False), Bindable(False), [ReadOnly](True)>
    Public ReadOnly Property IsStrikethrough As String
        Get
            Return IIf(_IsStrikethrough.GetValueOrDefault(False) = True, "True", "False")
        End Get
    End Property

    Private _IsUnderline As Boolean?
    <Category("Layout"), Description("Is Underline"), DisplayName("Is Underline"), Browsable(True), DefaultValue(""), DesignOnly(False), Bindable(False), [ReadOnly](True)>
    Public ReadOnly Property IsUnderline As String
        Get
            Return IIf(_IsUnderline.GetValueOrDefault(False) = True, "True", "False")
        End Get
    End Property

    Private _WeightString As String = ""
    ''' <summary>
    ''' This weight text comes from the index row's WeightString, separate from the Panose row also
    ''' labelled Weight; the two sit in different categories.
    ''' </summary>
    <Category("Layout"), Description("Weight"), DisplayName("Weight"), Browsable(True), DefaultValue(""), DesignOnly(False), Bindable(False), [ReadOnly](True)>
    Public ReadOnly Property Weight As String
        Get
            Return _WeightString
        End Get
    End Property

    Private _FontFile As String = ""
    <Category("Font Files"), Description("Font File"), DisplayName("Font File"), Browsable(True), DefaultValue(""), DesignOnly(False), Bindable(False), [ReadOnly](True)>
    Public Property FontFile() As String
        Get
            Return _FontFile
        End Get
        Set(value As String)
            _FontFile = value
        End Set
    End Property

    Private _FontFileSize As String = ""
    <Category("Font Files"), Description("Font File Size"), DisplayName("Font File Size"), Browsable(True), DefaultValue(""), DesignOnly(False), Bindable(False), [ReadOnly](True)>
    Public ReadOnly Property FontFileSize As String
        Get
            Return _FontFileSize
        End Get
    End Property

    Private _FontMetricFile As String = ""
    ''' <summary>
    ''' The metric file path is copied as given, even when its size row above is blank.
    ''' </summary>
    <Category("Font Files"), Description("Font Metric File"), DisplayName("Font Metric File"), Browsable(True), DefaultValue(""), DesignOnly(False), Bindable(False), [ReadOnly](True)>
    Public Property FontMetricFile() As String
        Get
            Return _FontMetricFile
        End Get
        Set(value As String)
            _FontMetricFile = value
        End Set
    End Property

    Private _FontMetricFileSize As String = ""
    <Category("Font Files"), Description("Font Metric File Size"), DisplayName("Font Metric File Size"), Browsable(True), DefaultValue(""), DesignOnly(False), Bindable(False), [ReadOnly](True)>
    Public ReadOnly Property FontMetricFileSize As String
        Get
            Return _FontMetricFileSize
        End Get
    End Property

    Private _PanoseFamily As String = ""
    ''' <summary>
    ''' The Panose properties are named PanonseX; the grid shows the DisplayName, so only code that
    ''' binds by property name sees this spelling and must use it as it stands.
    ''' </summary>
    <Category("Panose"), Description("Panose Family"), DisplayName("Family"), Browsable(True), DefaultValue(""), DesignOnly(False), Bindable(False), [ReadOnly](True)>
    Public ReadOnly Property PanonseFamily As String
        Get
            Return _PanoseFamily
        End Get
    End Property

    Private _PanoseSerif As String = ""
    <Category("Panose"), Description("Panose Serif"), DisplayName("Serif"), Browsable(True), DefaultValue(""), DesignOnly(False), Bindable(False), [ReadOnly](True)>
    Public ReadOnly Property PanonseSerif As String
        Get
            Return _PanoseSerif
        End Get
    End Property

    Private _PanoseWeight As String = ""
    <Category("Panose"), Description("Panose Weight"), DisplayName("Weight"), Browsable(True), DefaultValue(""), DesignOnly(False), Bindable(False), [ReadOnly](True)>
    Public ReadOnly Property PanonseWeight As String
        Get
            Return _PanoseWeight
        End Get
    End Property

    Private _PanoseProportion As String = ""
    <Category("Panose"), Description("Panose Proportion"), DisplayName("Proportion"), Browsable(True), DefaultValue(""), DesignOnly(False), Bindable(False), [ReadOnly](True)>
    Public ReadOnly Property PanonseProportion As String
        Get
            Return _PanoseProportion
        End Get
    End Property

    Private _PanoseContrast As String = ""
    <Category("Panose"), Description("Panose Contrast"), DisplayName("Contrast"), Browsable(True), DefaultValue(""), DesignOnly(False), Bindable(False), [ReadOnly](True)>
    Public ReadOnly Property PanonseContrast As String
        Get
            Return _PanoseContrast
        End Get
    End Property

    Private _PanoseStroke As String = ""
    <Category("Panose"), Description("Panose Stroke"), DisplayName("Stroke"), Browsable(True), DefaultValue(""), DesignOnly(False), Bindable(False), [ReadOnly](True)>
    Public ReadOnly Property PanonseStroke As String
        Get
            Return _PanoseStroke
        End Get
    End Property

    Private _PanoseArmStyle As String = ""
    <Category("Panose"), Description("Panose Arm Style"), DisplayName("Arm Style"), Browsable(True), DefaultValue(""), DesignOnly(False), Bindable(False), [ReadOnly](True)>
    Public ReadOnly Property PanonseArmStyle As String
        Get
            Return _PanoseArmStyle
        End Get
    End Property

    Private _PanoseLetterForm As String = ""
    <Category("Panose"), Description("Panose LetterForm"), DisplayName("LetterForm"), Browsable(True), DefaultValue(""), DesignOnly(False), Bindable(False), [ReadOnly](True)>
    Public ReadOnly Property PanonseLetterForm As String
        Get
            Return _PanoseLetterForm
        End Get
    End Property

    Private _PanoseMidline As String = ""
    <Category("Panose"), Description("Panose MidLine"), DisplayName("MidLine"), Browsable(True), DefaultValue(""), DesignOnly(False), Bindable(False), [ReadOnly](True)>
    Public ReadOnly Property PanonseMidLine As String
        Get
            Return _PanoseMidline
        End Get
    End Property

    Private _PanoseXHeight As String = ""
    ''' <summary>
    ''' The X-Height text has already had "Any" and "No Fit" removed in the pFontFamily setter, so
    ''' an empty row means the index gave one of those placeholders or nothing at all.
    ''' </summary>
    <Category("Panose"), Description("Panose X-Height"), DisplayName("X-Height"), Browsable(True), DefaultValue(""), DesignOnly(False), Bindable(False), [ReadOnly](True)>
    Public ReadOnly Property PanonseXHeight() As String
        Get
            Return _PanoseXHeight
        End Get
    End Property

End Class
End Namespace
