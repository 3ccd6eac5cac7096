' Holds the text and layout choices for printing either a font sample sheet or a font catalog.
' Built-in defaults come first, and FetchOptions then overwrites part of them from
' oGlobal.Settings. The constructor and the PrintedOutputType setter both call FetchOptions, which
' reads the group of setting keys for the current _OutputType. That makes the output type decide
' which fields reflect stored settings and which keep their initial or last-set values. Nearly
' every property is a plain read-write wrapper over one field. The two paragraph getters are the
' exception: they turn the "@cr" marker into line breaks on the way out.
Namespace lorsarex
Public Class cPageOptions
    ''' <summary>
    ''' Field initializers run before the constructor body, so these defaults last only for fields
    ''' that FetchOptions does not read. For example, _InfoFontName is replaced from settings during
    ''' construction under either output type.
    ''' </summary>
    Private _InfoFontName As String = "Tahoma"
    Private _SampleText As String = "The quick brown fox jumped over the lazy dogs."
    Private _SampleParagraph1 As String = "Lorem ipsum dolor sit amet, consectetuer adipiscing elit. Nunc faucibus nisl nec enim. Fusce id pede et nunc consectetuer ultrices. Phasellus in nulla. In quam felis, rutrum sit amet, tincidunt sit amet, varius vitae, pede. Cras ac neque. Suspendisse potenti. Mauris semper ante eu libero. Vestibulum eu velit. Proin non purus. Vestibulum a elit. Curabitur dolor elit, vestibulum a, feugiat a, vulputate in, velit. Nunc nec nisi. Sed vulputate. Duis leo ante, egestas id, bibendum mollis, mattis quis, tortor. Morbi mi nisi, gravida eu, commodo vitae, laoreet nec, nunc. Nullam consequat mi id nisi. Ut elit. Duis in nulla a lectus pulvinar vehicula. In non velit eu justo congue mollis.@cr@crNunc mauris neque, pharetra eu, semper quis, accumsan et, mauris. Morbi vulputate euismod nunc. Cras euismod consequat orci. Sed tempor posuere lorem. Lorem ipsum dolor sit amet, consectetuer adipiscing elit. Duis et mi. Etiam bibendum, odio at porttitor imperdiet, elit massa cursus nunc, ut rutrum purus ipsum sit amet est. Aliquam nulla. Curabitur tellus sapien, consectetuer sodales, ultrices id, posuere sit amet, orci. Duis ultricies. Nullam tempor posuere tortor. Morbi ultricies orci in augue. Proin libero purus, luctus quis, mollis ut, sollicitudin vitae, nibh. Sed sollicitudin. Phasellus tempus condimentum massa. Nulla facilisi. Integer pellentesque, nisi eget dictum sodales, lorem massa auctor urna, at porttitor neque neque at diam. Sed interdum. Pellentesque pretium tristique nulla. "
    Private _SampleParagraph2 As String = "Maecenas nibh pede, condimentum ac, consequat in, commodo vel, metus. Vivamus luctus, metus non volutpat dapibus, lectus leo vestibulum mauris, id commodo augue magna sed ligula. Mauris orci. Curabitur tortor sapien, laoreet mollis, placerat nec, sollicitudin ut, est. Sed et lorem. Etiam vel diam. Proin consequat sapien in odio. Donec dignissim malesuada nunc. Ut urna tellus, adipiscing non, venenatis a, consectetuer nec, erat. Aenean est nibh, convallis vel, porta id, egestas et, erat. Praesent suscipit convallis ligula. Sed semper bibendum libero. Fusce blandit vestibulum magna. Sed interdum. Nunc vel ipsum. In vel pede in lorem pharetra elementum. Sed ipsum. Curabitur pretium viverra arcu.@cr@crUt elementum molestie erat. In hac habitasse platea dictumst. Morbi nulla nulla, blandit a, bibendum et, egestas sollicitudin, nunc. Integer faucibus nisi vel felis. Maecenas consectetuer vestibulum nisi. Ut in turpis. Vestibulum sed magna. Class aptent taciti sociosqu ad litora torquent per conubia nostra, per inceptos hymenaeos. Fusce commodo. In hac habitasse platea dictumst. Etiam posuere dapibus nunc. Pellentesque pellentesque. Suspendisse mi elit, tempor id, dictum at, tincidunt ut, orci. Cras eleifend elementum mi. Nullam nec sem. Vivamus gravida imperdiet velit. Donec sollicitudin mauris quis turpis. Aliquam eu pede. Nunc ac erat sit amet lacus adipiscing auctor. Integer risus. "
    Private _RightFooter As String = "Alex Example"
    Private _LeftFooter As String = "@date"
    ''' <summary>
    ''' FetchOptions never reads this field, so it changes only through the CharacterSet setter.
    ''' </summary>
    Private _CharacterSet As eCharacterSet = eCharacterSet.ANSI_CHARSET
    Private _PrintFontName As Boolean = True
    Private _PrintFontType As Boolean = True
    Private _PrintFileName As Boolean = True
    Private _PrintFullPath As Boolean = True
    Private _PrintFileSize As Boolean = True
    Private _PrintPageNumber As Boolean = True
    ''' <summary>
    ''' FetchOptions does not read the title either, so "Font Catalog" stays until Title is
    ''' assigned.
    ''' </summary>
    Private _Title As String = "Font Catalog"
    ''' <summary>
    ''' Both catalog sizes are loaded from settings on every FetchOptions call, so these two initial
    ''' numbers are overwritten as soon as the constructor runs.
    ''' </summary>
    Private _CatalogInfoFontSize As Integer = 10
    Private _CatalogFontSize As Integer = 16
    ''' <summary>
    ''' FetchOptions does not load the break type, so it stays NoBreak unless CatalogBreak is set.
    ''' </summary>
    Private _CatalogBreak As eCatalogBreakType = eCatalogBreakType.NoBreak
    Private _CatalogSampleText1 As String = "AaBbCcDdEeFfGgHhIiJjKkLlMmNnOoPpQqRrSsTtUuVvWwXxYyZz"
    Private _CatalogSampleText2 As String = "1234567890  ~!@#$%^&*()_+|`-=\{}[]:;""'<>?,./"
    Private _CatalogSampleText3 As String = "The quick brown fox jumps over the lazy dogs."
    Private _CatalogSampleText4 As String = "Lorem ipsum dolor sit amet, consectetur adipisicing elit, sed do eiusmod tempor incididunt ut labore et dolore magna aliqua."
    ''' <summary>
    ''' Catalog texts 5 through 10 have no setting keys in FetchOptions. Only these initializers or
    ''' the matching setters ever supply them.
    ''' </summary>
    Private _CatalogSampleText5 As String = "Pellentesque congue pulvinar mauris. Morbi nulla sapien, pulvinar ac, tincidunt a, accumsan at, dui. "
    Private _CatalogSampleText6 As String = "Eleifend, nisi non fermentum posuere, pede quam venenatis sem, nec vestibulum nunc enim ac eros. "
    Private _CatalogSampleText7 As String = "Donec facilisis orci in leo. Curabitur ligula tellus, commodo id, hendrerit feugiat, vulputate placerat, sapien. "
    Private _CatalogSampleText8 As String = "Aliquam porta egestas nulla. In leo. Nunc laoreet, nulla ac tincidunt faucibus, neque neque tempor orci, eget convallis nibh felis et ipsum."
    Private _CatalogSampleText9 As String = "Nulla nec urna non quam imperdiet vulputate. Suspendisse convallis laoreet neque. "
    Private _CatalogSampleText10 As String = "Donec tempus augue a mi. Nam vel eros eget ante convallis molestie. Aliquam erat volutpat."
    Private _SampleText1 As String = "AaBbCcDdEeFfGgHhIiJjKkLlMmNnOoPpQqRrSsTtUuVvWwXxYyZz"
    Private _SampleText2 As String = "The quick brown fox jumps over the lazy dogs."
    Private _SampleText3 As String = "1234567890  ~!@#$%^&*()_+|`-=\{}[]:;""'<>?,./"
    Private _SampleText4 As String = "Lorem ipsum dolor sit amet, consectetur adipisicing elit, sed do eiusmod tempor incididunt ut labore et dolore magna aliqua."
    ''' <summary>
    ''' As with the catalog set, sample texts 5 through 10 are never loaded from settings.
    ''' FetchOptions fills only texts 1 to 4 and the two paragraphs.
    ''' </summary>
    Private _SampleText5 As String = "Pellentesque congue pulvinar mauris. Morbi nulla sapien, pulvinar ac, tincidunt a, accumsan at, dui. "
    Private _SampleText6 As String = "Eleifend, nisi non fermentum posuere, pede quam venenatis sem, nec vestibulum nunc enim ac eros. "
    Private _SampleText7 As String = "Donec facilisis orci in leo. Curabitur ligula tellus, commodo id, hendrerit feugiat, vulputate placerat, sapien. "
    Private _SampleText8 As String = "Aliquam porta egestas nulla. In leo. Nunc laoreet, nulla ac tincidunt faucibus, neque neque tempor orci, eget convallis nibh felis et ipsum."
    Private _SampleText9 As String = "Nulla nec urna non quam imperdiet vulputate. Suspendisse convallis laoreet neque. "
    Private _SampleText10 As String = "Donec tempus augue a mi. Nam vel eros eget ante convallis molestie. Aliquam erat volutpat."
    ''' <summary>
    ''' SampleSheet is the type the constructor loads. This field is initialized before the
    ''' constructor body calls FetchOptions, so the first fetch always uses the sample-sheet keys.
    ''' </summary>
    Private _OutputType As ePrintedOutputType = ePrintedOutputType.SampleSheet
    ''' <summary>
    ''' Neither flag is read from settings; each changes only through its own setter.
    ''' </summary>
    Private _DrawTextBounds As Boolean = False
    Private _IncludeFontNameInInfoString As Boolean = False

    Public Sub New()
        ' Without this call the object would carry only the hard-coded defaults, with no stored
        ' settings applied.
        FetchOptions()
    End Sub

    ''' <summary>
    ''' Fetch options from the setting engine
    ''' </summary>
    Private Sub FetchOptions()
        ' Only one branch runs per call, so fields owned by the other output type keep whatever
        ' they held before. For example, after switching from SampleSheet to Catalog, _SampleText1
        ' still holds the sample-sheet setting. A value of _OutputType that matches neither case
        ' skips both branches and reloads only the two font sizes below.
        Select Case _OutputType
            Case ePrintedOutputType.SampleSheet
                ' The sample-sheet branch shares the flag, info-font and footer fields with the
                ' catalog branch. Whichever branch ran last decides what PrintFontName, LeftFooter
                ' and similar properties return.
                _PrintFontName = oGlobal.Settings.GetBool(SettingKey.SampleSheetPrintFontName)
                _PrintFontType = oGlobal.Settings.GetBool(SettingKey.SampleSheetPrintFontType)
                _PrintFileName = oGlobal.Settings.GetBool(SettingKey.SampleSheetPrintFileName)
                _PrintFullPath = oGlobal.Settings.GetBool(SettingKey.SampleSheetPrintFullPath)
                _PrintFileSize = oGlobal.Settings.GetBool(SettingKey.SampleSheetPrintFileSize)
                _PrintPageNumber = oGlobal.Settings.GetBool(SettingKey.SampleSheetPrintPageNumbers)
                _InfoFontName = oGlobal.Settings.GetString(SettingKey.SampleSheetInformationFont)
                ' Only sample texts 1 to 4 and the two paragraphs come from settings here. The
                ' catalog texts are not touched in this branch.
                _SampleText1 = oGlobal.Settings.GetString(SettingKey.SampleText1)
                _SampleText2 = oGlobal.Settings.GetString(SettingKey.SampleText2)
                _SampleText3 = oGlobal.Settings.GetString(SettingKey.SampleText3)
                _SampleText4 = oGlobal.Settings.GetString(SettingKey.SampleText4)
                _SampleParagraph1 = oGlobal.Settings.GetString(SettingKey.SampleParagraph1)
                _SampleParagraph2 = oGlobal.Settings.GetString(SettingKey.SampleParagraph2)
                _LeftFooter = oGlobal.Settings.GetString(SettingKey.SampleSheetLeftFooter)
                _RightFooter = oGlobal.Settings.GetString(SettingKey.SampleSheetRightFooter)
            Case ePrintedOutputType.Catalog
                ' The catalog branch reads the Inventory keys into the same shared flag and footer
                ' fields the sample-sheet branch uses.
                _PrintFontName = oGlobal.Settings.GetBool(SettingKey.InventoryPrintFontName)
                _PrintFontType = oGlobal.Settings.GetBool(SettingKey.InventoryPrintFontType)
                _PrintFileName = oGlobal.Settings.GetBool(SettingKey.InventoryPrintFileName)
                _PrintFullPath = oGlobal.Settings.GetBool(SettingKey.InventoryPrintFullPath)
                _PrintFileSize = oGlobal.Settings.GetBool(SettingKey.InventoryPrintFileSize)
                _PrintPageNumber = oGlobal.Settings.GetBool(SettingKey.InventoryPrintPageNumbers)
                _InfoFontName = oGlobal.Settings.GetString(SettingKey.InventoryInformationFont)
                ' Only catalog texts 1 to 4 are loaded. Texts 5 to 10 and all sample texts keep
                ' their current values.
                _CatalogSampleText1 = oGlobal.Settings.GetString(SettingKey.InventorySampleText1)
                _CatalogSampleText2 = oGlobal.Settings.GetString(SettingKey.InventorySampleText2)
                _CatalogSampleText3 = oGlobal.Settings.GetString(SettingKey.InventorySampleText3)
                _CatalogSampleText4 = oGlobal.Settings.GetString(SettingKey.InventorySampleText4)
                _LeftFooter = oGlobal.Settings.GetString(SettingKey.InventoryLeftFooter)
                _RightFooter = oGlobal.Settings.GetString(SettingKey.InventoryRightFooter)
        End Select
        ' These two reads sit outside the Select, so the catalog font sizes reload on every fetch
        ' whichever output type is active. Any size set earlier through CatalogFontSize or
        ' CatalogInfoFontSize is therefore replaced by the stored setting.
        _CatalogFontSize = oGlobal.Settings.GetInt(SettingKey.InventoryFontSize)
        _CatalogInfoFontSize = oGlobal.Settings.GetInt(SettingKey.InventoryInfoSize)
    End Sub

    ''' <summary>
    ''' Plain wrapper with no reload side effect. Unlike PrintedOutputType, setting it does not
    ''' touch any other field.
    ''' </summary>
    Public Property CharacterSet() As eCharacterSet
        Get
            Return _CharacterSet
        End Get
        Set(ByVal value As eCharacterSet)
            _CharacterSet = value
        End Set
    End Property

    Public Property CatalogBreak() As eCatalogBreakType
        Get
            Return _CatalogBreak
        End Get
        Set(ByVal value As eCatalogBreakType)
            _CatalogBreak = value
        End Set
    End Property

    ''' <summary>
    ''' This is the only setter with a side effect; every other property only stores its value.
    ''' </summary>
    Public Property PrintedOutputType() As ePrintedOutputType
        Get
            Return _OutputType
        End Get
        Set(ByVal value As ePrintedOutputType)
            ' The field must be assigned before FetchOptions runs, because FetchOptions picks its
            ' branch from _OutputType.
            _OutputType = value
            ' Reloading here discards any earlier changes made through setters to fields that
            ' FetchOptions reads. For example, setting PrintFontName to False and then assigning
            ' PrintedOutputType brings back the stored value. Callers should set the output type
            ' first and customise the other properties afterwards.
            FetchOptions()
        End Set
    End Property

    Public Property InfoFontName As String
        Get
            Return _InfoFontName
        End Get
        Set(ByVal value As String)
            _InfoFontName = value
        End Set
    End Property

    ''' <summary>
    ''' SampleText is separate from SampleText1 through SampleText10. FetchOptions never fills it,
    ''' so it holds its default or whatever was last assigned.
    ''' </summary>
    Public Property SampleText As String
        Get
            Return _SampleText
        End Get
        Set(ByVal value As String)
            _SampleText = value
        End Set
    End Property
    Public Property SampleParagraph1 As String
        Get
            ' The getter converts "@cr" to CR-LF each time it is read, and the field itself stays
            ' unchanged. The match is case-sensitive, so "@CR" passes through as-is. If the field
            ' is Nothing, the call to Replace throws a NullReferenceException.
            Return _SampleParagraph1.Replace("@cr", vbCrLf)
        End Get
        Set(ByVal value As String)
            ' The value is stored raw, so reading does not give back what was written: setting
            ' "A@crB" and reading it back yields "A", CR-LF, "B".
            _SampleParagraph1 = value
        End Set
    End Property
    Public Property SampleParagraph2 As String
        Get
            ' Same conversion as SampleParagraph1: each "@cr" becomes CR-LF on every read, and the
            ' stored text keeps its markers.
            Return _SampleParagraph2.Replace("@cr", vbCrLf)
        End Get
        Set(ByVal value As String)
            ' The value is stored with its markers intact. A value that already contains real line
            ' breaks comes back unchanged apart from any "@cr" markers.
            _SampleParagraph2 = value
        End Set
    End Property
    ''' <summary>
    ''' FetchOptions overwrites this value only while the output type is Catalog.
    ''' </summary>
    Public Property CatalogSampleText1 As String
        Get
            Return _CatalogSampleText1
        End Get
        Set(ByVal value As String)
            _CatalogSampleText1 = value
        End Set
    End Property
    Public Property CatalogSampleText2 As String
        Get
            Return _CatalogSampleText2
        End Get
        Set(ByVal value As String)
            _CatalogSampleText2 = value
        End Set
    End Property
    Public Property CatalogSampleText3 As String
        Get
            Return _CatalogSampleText3
        End Get
        Set(ByVal value As String)
            _CatalogSampleText3 = value
        End Set
    End Property
    Public Property CatalogSampleText4 As String
        Get
            Return _CatalogSampleText4
        End Get
        Set(ByVal value As String)
            _CatalogSampleText4 = value
        End Set
    End Property
    ''' <summary>
    ''' Text 5 and the later catalog texts are not reloaded by any FetchOptions branch, so values
    ''' set here survive a change of output type.
    ''' </summary>
    Public Property CatalogSampleText5 As String
        Get
            Return _CatalogSampleText5
        End Get
        Set(ByVal value As String)
            _CatalogSampleText5 = value
        End Set
    End Property
    Public Property CatalogSampleText6 As String
        Get
            Return _CatalogSampleText6
        End Get
        Set(ByVal value As String)
            _CatalogSampleText6 = value
        End Set
    End Property
    Public Property CatalogSampleText7 As String
        Get
            Return _CatalogSampleText7
        End Get
        Set(ByVal value As String)
            _CatalogSampleText7 = value
        End Set
    End Property
    Public Property CatalogSampleText8 As String
        Get
            Return _CatalogSampleText8
        End Get
        Set(ByVal value As String)
            _CatalogSampleText8 = value
        End Set
    End Property
    Public Property CatalogSampleText9 As String
        Get
            Return _CatalogSampleText9
        End Get
        Set(ByVal value As String)
            _CatalogSampleText9 = value
        End Set
    End Property
    Public Property CatalogSampleText10 As String
        Get
            Return _CatalogSampleText10
        End Get
        Set(ByVal value As String)
            _CatalogSampleText10 = value
        End Set
    End Property

    ''' <summary>
    ''' A value set here lasts only until the next FetchOptions call, which reloads it from
    ''' InventoryInfoSize under both output types.
    ''' </summary>
    Public Property CatalogInfoFontSize As Integer
        Get
            Return _CatalogInfoFontSize
        End Get
        Set(ByVal value As Integer)
            _CatalogInfoFontSize = value
        End Set
    End Property

    ''' <summary>
    ''' This value is also replaced on every FetchOptions call, from InventoryFontSize.
    ''' </summary>
    Public Property CatalogFontSize As Integer
        Get
            Return _CatalogFontSize
        End Get
        Set(value As Integer)
            _CatalogFontSize = value
        End Set
    End Property

    Public Property RightFooter As String
        Get
            Return _RightFooter
        End Get
        Set(ByVal value As String)
            _RightFooter = value
        End Set
    End Property
    Public Property LeftFooter As String
        Get
            Return _LeftFooter
        End Get
        Set(ByVal value As String)
            _LeftFooter = value
        End Set
    End Property
    ''' <summary>
    ''' This flag and the following print flags are shared by both output types. Each FetchOptions
    ''' call overwrites them from the branch for the current type.
    ''' </summary>
    Public Property PrintFontName As Boolean
        Get
            Return _PrintFontName
        End Get
        Set(ByVal value As Boolean)
            _PrintFontName = value
        End Set
    End Property
    Public Property PrintFontType As Boolean
        Get
            Return _PrintFontType
        End Get
        Set(ByVal value As Boolean)
            _PrintFontType = value
        End Set
    End Property
    Public Property PrintFileName As Boolean
        Get
            Return _PrintFileName
        End Get
        Set(ByVal value As Boolean)
            _PrintFileName = value
        End Set
    End Property
    Public Property PrintFullPath As Boolean
        Get
            Return _PrintFullPath
        End Get
        Set(ByVal value As Boolean)
            _PrintFullPath = value
        End Set
    End Property
    Public Property PrintFileSize As Boolean
        Get
            Return _PrintFileSize
        End Get
        Set(ByVal value As Boolean)
            _PrintFileSize = value
        End Set
    End Property
    ''' <summary>
    ''' This value is reloaded from SampleSheetPrintPageNumbers or InventoryPrintPageNumbers,
    ''' depending on the output type at the last fetch.
    ''' </summary>
    Public Property PrintPageNumber As Boolean
        Get
            Return _PrintPageNumber
        End Get
        Set(ByVal value As Boolean)
            _PrintPageNumber = value
        End Set
    End Property

    Public Property Title As String
        Get
            Return _Title
        End Get
        Set(ByVal value As String)
            _Title = value
        End Set
    End Property

    ''' <summary>
    ''' Not loaded from settings, so it stays False until set.
    ''' </summary>
    Public Property IncludeFontNameInInfoString As Boolean
        Get
            Return _IncludeFontNameInInfoString
        End Get
        Set(ByVal value As Boolean)
            _IncludeFontNameInInfoString = value
        End Set
    End Property

    Public Property DrawTextBounds As Boolean
        Get
            Return _DrawTextBounds
        End Get
        Set(ByVal value As Boolean)
            _DrawTextBounds = value
        End Set
    End Property

    ''' <summary>
    ''' FetchOptions overwrites this value only while the output type is SampleSheet.
    ''' </summary>
    Public Property SampleText1 As String
        Get
            Return _SampleText1
        End Get
        Set(ByVal value As String)
            _SampleText1 = value
        End Set
    End Property
    Public Property SampleText2 As String
        Get
            Return _SampleText2
        End Get
        Set(ByVal value As String)
            _SampleText2 = value
        End Set
    End Property
    Public Property SampleText3 As String
        Get
            Return _SampleText3
        End Get
        Set(ByVal value As String)
            _SampleText3 = value
        End Set
    End Property
    Public Property SampleText4 As String
        Get
            Return _SampleText4
        End Get
        Set(ByVal value As String)
            _SampleText4 = value
        End Set
    End Property
    ''' <summary>
    ''' Like texts 6 to 10, text 5 has no settings source, so what is assigned here persists across
    ''' output type changes.
    ''' </summary>
    Public Property SampleText5 As String
        Get
            Return _SampleText5
        End Get
        Set(ByVal value As String)
            _SampleText5 = value
        End Set
    End Property
    Public Property SampleText6 As String
        Get
            Return _SampleText6
        End Get
        Set(ByVal value As String)
            _SampleText6 = value
        End Set
    End Property
    Public Property SampleText7 As String
        Get
            Return _SampleText7
        End Get
        Set(ByVal value As String)
            _SampleText7 = value
        End Set
    End Property
    Public Property SampleText8 As String
        Get
            Return _SampleText8
        End Get
        Set(ByVal value As String)
            _SampleText8 = value
        End Set
    End Property
    Public Property SampleText9 As String
        Get
            Return _SampleText9
        End Get
        Set(ByVal value As String)
            _SampleText9 = value
        End Set
    End Property
    Public Property SampleText10 As String
        Get
            Return _SampleText10
        End Get
        Set(ByVal value As String)
            _SampleText10 = value
        End Set
    End Property

    ''' <summary>
    ''' Expand macros in a footer title
    ''' </summary>
    Private Function ExpandTextMacros(ByVal pText As String) As String
        ' Every case-sensitive occurrence of "@date" is replaced with the current date in the
        ' current culture's short format. For example, with a US culture on the 5th of March 2024,
        ' "Printed @date" becomes "Printed 3/5/2024". Because pText is passed ByVal, the caller's
        ' own variable keeps the unexpanded text. A Nothing argument throws when Replace is
        ' called.
        pText = pText.Replace("@date", Now.ToShortDateString)
        Return pText
    End Function
End Class
End Namespace
