' Holds the text, font, footer and visibility options for printing either a sample sheet or an
' inventory catalog. Each field starts from a built-in default, and FetchOptions then overwrites a
' subset of the fields from oGlobal.Settings. The constructor runs FetchOptions once for the
' default output type, SampleSheet. Assigning PrintedOutputType runs it again, so which settings
' keys are loaded depends on the output type assigned last. Values set directly through the other
' properties last only until the next PrintedOutputType assignment, which reloads every field
' FetchOptions touches. The paragraph getters turn the stored "@cr" token into line breaks when
' read.
Option Explicit On
Namespace WelteRia
Public Class cPageOptions
    ''' <summary>
    ''' The constructor replaces this initializer right away, because FetchOptions reads
    ''' InformationFontName after its Select, whatever the output type.
    ''' </summary>
    Private _InfoFontName As String = "Tahoma"
    ''' <summary>
    ''' FetchOptions never reads this field, so it keeps its initializer until the SampleText setter
    ''' changes it.
    ''' </summary>
    Private _SampleText As String = "The quick brown fox jumped over the lazy dogs."

    Private _SampleParagraph1 As String = "Lorem ipsum dolor sit amet, consectetuer adipiscing elit. Nunc faucibus nisl nec enim. Fusce id pede et nunc consectetuer ultrices. Phasellus in nulla. In quam felis, rutrum sit amet, tincidunt sit amet, varius vitae, pede. Cras ac neque. Suspendisse potenti. Mauris semper ante eu libero. Vestibulum eu velit. Proin non purus. Vestibulum a elit. Curabitur dolor elit, vestibulum a, feugiat a, vulputate in, velit. Nunc nec nisi. Sed vulputate. Duis leo ante, egestas id, bibendum mollis, mattis quis, tortor. Morbi mi nisi, gravida eu, commodo vitae, laoreet nec, nunc. Nullam consequat mi id nisi. Ut elit. Duis in nulla a lectus pulvinar vehicula. In non velit eu justo congue mollis.@cr@crNunc mauris neque, pharetra eu, semper quis, accumsan et, mauris. Morbi vulputate euismod nunc. Cras euismod consequat orci. Sed tempor posuere lorem. Lorem ipsum dolor sit amet, consectetuer adipiscing elit. Duis et mi. Etiam bibendum, odio at porttitor imperdiet, elit massa cursus nunc, ut rutrum purus ipsum sit amet est. Aliquam nulla. Curabitur tellus sapien, consectetuer sodales, ultrices id, posuere sit amet, orci. Duis ultricies. Nullam tempor posuere tortor. Morbi ultricies orci in augue. Proin libero purus, luctus quis, mollis ut, sollicitudin vitae, nibh. Sed sollicitudin. Phasellus tempus condimentum massa. Nulla facilisi. Integer pellentesque, nisi eget dictum sodales, lorem massa auctor urna, at porttitor neque neque at diam. Sed interdum. Pellentesque pretium tristique nulla. "
    Private _SampleParagraph2 As String = "Maecenas nibh pede, condimentum ac, consequat in, commodo vel, metus. Vivamus luctus, metus non volutpat dapibus, lectus leo vestibulum mauris, id commodo augue magna sed ligula. Mauris orci. Curabitur tortor sapien, laoreet mollis, placerat nec, sollicitudin ut, est. Sed et lorem. Etiam vel diam. Proin consequat sapien in odio. Donec dignissim malesuada nunc. Ut urna tellus, adipiscing non, venenatis a, consectetuer nec, erat. Aenean est nibh, convallis vel, porta id, egestas et, erat. Praesent suscipit convallis ligula. Sed semper bibendum libero. Fusce blandit vestibulum magna. Sed interdum. Nunc vel ipsum. In vel pede in lorem pharetra elementum. Sed ipsum. Curabitur pretium viverra arcu.@cr@crUt elementum molestie erat. In hac habitasse platea dictumst. Morbi nulla nulla, blandit a, bibendum et, egestas sollicitudin, nunc. Integer faucibus nisi vel felis. Maecenas consectetuer vestibulum nisi. Ut in turpis. Vestibulum sed magna. Class aptent taciti sociosqu ad litora torquent per conubia nostra, per inceptos hymenaeos. Fusce commodo. In hac habitasse platea dictumst. Etiam posuere dapibus nunc. Pellentesque pellentesque. Suspendisse mi elit, tempor id, dictum at, tincidunt ut, orci. Cras eleifend elementum mi. Nullam nec sem. Vivamus gravida imperdiet velit. Donec sollicitudin mauris quis turpis. Aliquam eu pede. Nunc ac erat sit amet lacus adipiscing auctor. Integer risus. "

    ''' <summary>
    ''' Both footers are overwritten in either branch of FetchOptions, each time from the keys for
    ''' the current output type.
    ''' </summary>
    Private _RightFooter As String = "Pat Example"
    Private _LeftFooter As String = "@date"
    ''' <summary>
    ''' Never loaded from settings, so only the CharacterSet setter changes it.
    ''' </summary>
    Private _CharacterSet As eCharacterSet = eCharacterSet.ANSI_CHARSET
    ''' <summary>
    ''' All six Print flags are overwritten in both branches of FetchOptions. SampleSheet reads
    ''' SampleSheet keys and InventoryCatalog reads Inventory keys, so the same flag can differ
    ''' between output types.
    ''' </summary>
    Private _PrintFontName As Boolean = True
    Private _PrintFontType As Boolean = True
    Private _PrintFileName As Boolean = True
    Private _PrintFullPath As Boolean = True
    Private _PrintFileSize As Boolean = True
    Private _PrintPageNumber As Boolean = True

    ''' <summary>
    ''' Never loaded from settings, so this stays at its default unless Title is assigned.
    ''' </summary>
    Private _Title As String = "Font Catalog"

    ''' <summary>
    ''' Both catalog sizes are read from Inventory keys after the Select, so they are loaded even
    ''' while the output type is SampleSheet.
    ''' </summary>
    Private _CatalogInfoFontSize As Integer = 10
    Private _CatalogFontSize As Integer = 16
    ''' <summary>
    ''' Never loaded from settings, so only the CatalogBreak setter changes it.
    ''' </summary>
    Private _CatalogBreak As CatalogBreakType = CatalogBreakType.NoBreak

    ''' <summary>
    ''' Only catalog texts 1 to 4 come from settings, and only in the InventoryCatalog branch. After
    ''' construction, which uses SampleSheet, they keep these defaults until PrintedOutputType is
    ''' set to InventoryCatalog. Texts 5 to 10 always keep their initializers unless assigned.
    ''' </summary>
    Private _CatalogSampleText1 As String = "AaBbCcDdEeFfGgHhIiJjKkLlMmNnOoPpQqRrSsTtUuVvWwXxYyZz"
    ''' <summary>
    ''' ChrW(34) places a double quote character inside the symbol run without escaping it in the
    ''' literal.
    ''' </summary>
    Private _CatalogSampleText2 As String = "1234567890  ~!@#$%^&*()_+|`-=\{}[]:;" & ChrW(34) & "'<>?,./"
    Private _CatalogSampleText3 As String = "The quick brown fox jumps over the lazy dogs."
    Private _CatalogSampleText4 As String = "Lorem ipsum dolor sit amet, consectetur adipisicing elit, sed do eiusmod tempor incididunt ut labore et dolore magna aliqua."
    Private _CatalogSampleText5 As String = "Pellentesque congue pulvinar mauris. Morbi nulla sapien, pulvinar ac, tincidunt a, accumsan at, dui. "
    Private _CatalogSampleText6 As String = "Eleifend, nisi non fermentum posuere, pede quam venenatis sem, nec vestibulum nunc enim ac eros. "
    Private _CatalogSampleText7 As String = "Donec facilisis orci in leo. Curabitur ligula tellus, commodo id, hendrerit feugiat, vulputate placerat, sapien. "
    Private _CatalogSampleText8 As String = "Aliquam porta egestas nulla. In leo. Nunc laoreet, nulla ac tincidunt faucibus, neque neque tempor orci, eget convallis nibh felis et ipsum."
    Private _CatalogSampleText9 As String = "Nulla nec urna non quam imperdiet vulputate. Suspendisse convallis laoreet neque. "
    Private _CatalogSampleText10 As String = "Donec tempus augue a mi. Nam vel eros eget ante convallis molestie. Aliquam erat volutpat."

    ''' <summary>
    ''' The SampleSheet branch overwrites sample texts 1 to 4 from settings. Texts 5 to 10 keep
    ''' these initializers unless assigned.
    ''' </summary>
    Private _SampleText1 As String = "AaBbCcDdEeFfGgHhIiJjKkLlMmNnOoPpQqRrSsTtUuVvWwXxYyZz"
    Private _SampleText2 As String = "The quick brown fox jumps over the lazy dogs."
    Private _SampleText3 As String = "1234567890  ~!@#$%^&*()_+|`-=\{}[]:;" & ChrW(34) & "'<>?,./"
    Private _SampleText4 As String = "Lorem ipsum dolor sit amet, consectetur adipisicing elit, sed do eiusmod tempor incididunt ut labore et dolore magna aliqua."
    Private _SampleText5 As String = "Pellentesque congue pulvinar mauris. Morbi nulla sapien, pulvinar ac, tincidunt a, accumsan at, dui. "
    Private _SampleText6 As String = "Eleifend, nisi non fermentum posuere, pede quam venenatis sem, nec vestibulum nunc enim ac eros. "
    Private _SampleText7 As String = "Donec facilisis orci in leo. Curabitur ligula tellus, commodo id, hendrerit feugiat, vulputate placerat, sapien. "
    Private _SampleText8 As String = "Aliquam porta egestas nulla. In leo. Nunc laoreet, nulla ac tincidunt faucibus, neque neque tempor orci, eget convallis nibh felis et ipsum."
    Private _SampleText9 As String = "Nulla nec urna non quam imperdiet vulputate. Suspendisse convallis laoreet neque. "
    Private _SampleText10 As String = "Donec tempus augue a mi. Nam vel eros eget ante convallis molestie. Aliquam erat volutpat."

    ''' <summary>
    ''' Field initializers run before the constructor body, so FetchOptions sees SampleSheet on its
    ''' first call.
    ''' </summary>
    Private _OutputType As PrintedOutputType = PrintedOutputType.SampleSheet
    ''' <summary>
    ''' Never loaded from settings.
    ''' </summary>
    Private _DrawTextBounds As Boolean = False
    Private _IncludeFontNameInInfoString As Boolean = False

    ''' <summary>
    ''' Loads settings at once, so a new instance already reflects the stored SampleSheet options
    ''' and the shared font settings.
    ''' </summary>
    Sub New()
        FetchOptions()
    End Sub

    ''' <summary>
    ''' Copies settings into the fields in two stages: a per-output-type block chosen by
    ''' _OutputType, then the values read for every type. Fields outside the chosen branch keep
    ''' whatever they held, so values from an earlier output type or from direct assignment survive
    ''' a switch.
    ''' </summary>
    Private Sub FetchOptions()
        ' An output type matched by neither Case loads no per-type fields, and only the shared
        ' values after the Select are refreshed.
        Select Case _OutputType
            Case PrintedOutputType.SampleSheet
                _PrintFontName = oGlobal.Settings.GetBool(SettingKey.SampleSheetPrintFontName)
                _PrintFontType = oGlobal.Settings.GetBool(SettingKey.SampleSheetPrintFontType)
                _PrintFileName = oGlobal.Settings.GetBool(SettingKey.SampleSheetPrintFileName)
                _PrintFullPath = oGlobal.Settings.GetBool(SettingKey.SampleSheetPrintFullPath)
                _PrintFileSize = oGlobal.Settings.GetBool(SettingKey.SampleSheetPrintFileSize)
                _PrintPageNumber = oGlobal.Settings.GetBool(SettingKey.SampleSheetPrintPageNumbers)

                ' Only sample texts 1 to 4 and the two paragraphs are read here. SampleText5
                ' through SampleText10 are left as they are.
                _SampleText1 = oGlobal.Settings.GetString(SettingKey.SampleText1)
                _SampleText2 = oGlobal.Settings.GetString(SettingKey.SampleText2)
                _SampleText3 = oGlobal.Settings.GetString(SettingKey.SampleText3)
                _SampleText4 = oGlobal.Settings.GetString(SettingKey.SampleText4)
                _SampleParagraph1 = oGlobal.Settings.GetString(SettingKey.SampleParagraph1)
                _SampleParagraph2 = oGlobal.Settings.GetString(SettingKey.SampleParagraph2)

                _LeftFooter = oGlobal.Settings.GetString(SettingKey.SampleSheetLeftFooter)
                _RightFooter = oGlobal.Settings.GetString(SettingKey.SampleSheetRightFooter)
            Case PrintedOutputType.InventoryCatalog
                _PrintFontName = oGlobal.Settings.GetBool(SettingKey.InventoryPrintFontName)
                _PrintFontType = oGlobal.Settings.GetBool(SettingKey.InventoryPrintFontType)
                _PrintFileName = oGlobal.Settings.GetBool(SettingKey.InventoryPrintFileName)
                _PrintFullPath = oGlobal.Settings.GetBool(SettingKey.InventoryPrintFullPath)
                _PrintFileSize = oGlobal.Settings.GetBool(SettingKey.InventoryPrintFileSize)
                _PrintPageNumber = oGlobal.Settings.GetBool(SettingKey.InventoryPrintPageNumbers)

                ' Only catalog texts 1 to 4 are read here. The paragraphs and the SampleText
                ' fields keep their current values in this branch.
                _CatalogSampleText1 = oGlobal.Settings.GetString(SettingKey.InventorySampleText1)
                _CatalogSampleText2 = oGlobal.Settings.GetString(SettingKey.InventorySampleText2)
                _CatalogSampleText3 = oGlobal.Settings.GetString(SettingKey.InventorySampleText3)
                _CatalogSampleText4 = oGlobal.Settings.GetString(SettingKey.InventorySampleText4)
                _LeftFooter = oGlobal.Settings.GetString(SettingKey.InventoryLeftFooter)
                _RightFooter = oGlobal.Settings.GetString(SettingKey.InventoryRightFooter)
        End Select


        ' These reads sit outside the Select, so they run for every output type and overwrite any
        ' direct assignment to these three properties.
        _InfoFontName = oGlobal.Settings.GetString(SettingKey.InformationFontName)
        _CatalogFontSize = oGlobal.Settings.GetInt(SettingKey.InventoryFontSize)
        _CatalogInfoFontSize = oGlobal.Settings.GetInt(SettingKey.InventoryInfoSize)

    End Sub
    ''' <summary>
    ''' use this as quick method to override defaults
    ''' </summary>
    Public Property CharacterSet() As eCharacterSet
        Get
            Return _CharacterSet
        End Get
        Set(ByVal value As eCharacterSet)
            ' A value assigned here survives later PrintedOutputType changes, because FetchOptions
            ' never touches the character set.
            _CharacterSet = value
        End Set
    End Property
    ''' <summary>
    ''' use this as quick method to override defaults
    ''' </summary>
    Public Property CatalogBreak() As CatalogBreakType
        Get
            Return _CatalogBreak
        End Get
        Set(ByVal value As CatalogBreakType)
            ' A value assigned here survives later PrintedOutputType changes, because FetchOptions
            ' never touches the break type.
            _CatalogBreak = value
        End Set
    End Property
    ''' <summary>
    ''' Perhaps the most important!  Causes the option values to be updated
    ''' whenever the print table is updated!
    ''' </summary>
    Public Property PrintedOutputType() As PrintedOutputType
        Get
            Return _OutputType
        End Get
        Set(ByVal value As PrintedOutputType)
            ' The type must be stored before FetchOptions runs, because FetchOptions picks its
            ' branch from _OutputType.
            _OutputType = value
            ' This runs even when the new value equals the old one, so reassigning the same type
            ' still throws away direct edits to loaded fields.
            FetchOptions()
        End Set
    End Property

    Public Property InfoFontName() As String
        Get
            Return _InfoFontName
        End Get
        Set(ByVal value As String)
            _InfoFontName = value
        End Set
    End Property

    Public Property SampleText() As String
        Get
            Return _SampleText
        End Get
        Set(ByVal Value As String)
            _SampleText = Value
        End Set
    End Property


    Public Property SampleParagraph1() As String
        Get
            ' Every "@cr" becomes a CR+LF pair. For example, "One.@cr@crTwo." reads back as
            ' "One.", two line breaks, then "Two.". If Nothing has been stored, calling Replace on
            ' it throws NullReferenceException.
            Return _SampleParagraph1.Replace("@cr", vbCrLf)
        End Get
        Set(ByVal value As String)
            ' Stores the text raw, so either "@cr" tokens or real line breaks may be passed, and
            ' both come back as line breaks from the getter.
            _SampleParagraph1 = value
        End Set
    End Property

    Public Property SampleParagraph2() As String
        Get
            Return _SampleParagraph2.Replace("@cr", vbCrLf)
        End Get
        Set(ByVal value As String)
            ' Stores the text raw, and the getter expands "@cr" the same way as in
            ' SampleParagraph1.
            _SampleParagraph2 = value
        End Set
    End Property

    Public Property CatalogSampleText1() As String
        Get
            Return _CatalogSampleText1

        End Get
        Set(ByVal value As String)
            ' This value is replaced the next time PrintedOutputType is set to InventoryCatalog.
            _CatalogSampleText1 = value
        End Set
    End Property

    Public Property CatalogSampleText2() As String
        Get
            Return _CatalogSampleText2

        End Get
        Set(ByVal value As String)
            _CatalogSampleText2 = value
        End Set
    End Property

    Public Property CatalogSampleText3() As String
        Get
            Return _CatalogSampleText3

        End Get
        Set(ByVal value As String)
            _CatalogSampleText3 = value
        End Set
    End Property

    Public Property CatalogSampleText4() As String
        Get
            Return _CatalogSampleText4

        End Get
        Set(ByVal value As String)
            _CatalogSampleText4 = value
        End Set
    End Property

    Public Property CatalogSampleText5() As String
        Get
            Return _CatalogSampleText5

        End Get
        Set(ByVal value As String)
            ' FetchOptions never loads catalog texts 5 to 10, so a value set here persists across
            ' output type changes.
            _CatalogSampleText5 = value
        End Set
    End Property

    Public Property CatalogSampleText6() As String
        Get
            Return _CatalogSampleText6

        End Get
        Set(ByVal value As String)
            _CatalogSampleText6 = value
        End Set
    End Property

    Public Property CatalogSampleText7() As String
        Get
            Return _CatalogSampleText7

        End Get
        Set(ByVal value As String)
            _CatalogSampleText7 = value
        End Set
    End Property

    Public Property CatalogSampleText8() As String
        Get
            Return _CatalogSampleText8

        End Get
        Set(ByVal value As String)
            _CatalogSampleText8 = value
        End Set
    End Property

    Public Property CatalogSampleText9() As String
        Get
            Return _CatalogSampleText9

        End Get
        Set(ByVal value As String)
            _CatalogSampleText9 = value
        End Set
    End Property

    Public Property CatalogSampleText10() As String
        Get
            Return _CatalogSampleText10

        End Get
        Set(ByVal value As String)
            _CatalogSampleText10 = value
        End Set
    End Property


    Public Property CatalogInfoFontSize() As Integer
        Get
            Return _CatalogInfoFontSize

        End Get
        Set(ByVal value As Integer)
            ' Any PrintedOutputType assignment overwrites this from the Inventory info size
            ' setting.
            _CatalogInfoFontSize = value
        End Set
    End Property

    Public Property CatalogFontSize() As Integer
        Get
            Return _CatalogFontSize

        End Get
        Set(ByVal value As Integer)
            ' Any PrintedOutputType assignment overwrites this from the Inventory font size
            ' setting.
            _CatalogFontSize = value
        End Set
    End Property

    Public Property RightFooter() As String
        Get
            ' Returned exactly as stored, with no token expansion.
            Return _RightFooter
        End Get
        Set(ByVal value As String)
            _RightFooter = value
        End Set
    End Property

    Public Property LeftFooter() As String
        Get
            ' Returned exactly as stored, so a "@date" token comes back as literal text.
            Return _LeftFooter
        End Get
        Set(ByVal value As String)
            ' FetchOptions overwrites this on the next PrintedOutputType assignment.
            _LeftFooter = value
        End Set
    End Property

    ''' <summary>
    ''' These are to allow flexibility in naming loosely
    ''' </summary>
    Public Property PrintFontName() As Boolean
        Get
            Return _PrintFontName
        End Get
        Set(ByVal value As Boolean)
            ' FetchOptions overwrites this and the other five Print flags on the next
            ' PrintedOutputType assignment.
            _PrintFontName = value
        End Set
    End Property

    Public Property PrintFontType() As Boolean
        Get
            Return _PrintFontType
        End Get
        Set(ByVal value As Boolean)
            _PrintFontType = value
        End Set
    End Property

    Public Property PrintFileName() As Boolean
        Get
            Return _PrintFileName
        End Get
        Set(ByVal value As Boolean)
            _PrintFileName = value
        End Set
    End Property

    Public Property PrintFullPath() As Boolean
        Get
            Return _PrintFullPath
        End Get
        Set(ByVal value As Boolean)
            _PrintFullPath = value
        End Set
    End Property

    Public Property PrintFileSize() As Boolean
        Get
            Return _PrintFileSize
        End Get
        Set(ByVal value As Boolean)
            _PrintFileSize = value
        End Set
    End Property

    Public Property PrintPageNumber() As Boolean
        Get
            Return _PrintPageNumber
        End Get
        Set(ByVal value As Boolean)
            _PrintPageNumber = value
        End Set
    End Property

    Public Property Title() As String
        Get
            Return _Title
        End Get
        Set(ByVal value As String)
            _Title = value
        End Set
    End Property

    Public Property IncludeFontNameInInfoString() As Boolean
        Get
            Return _IncludeFontNameInInfoString
        End Get
        Set(ByVal value As Boolean)
            ' Never loaded from settings, so a value set here persists.
            _IncludeFontNameInInfoString = value
        End Set
    End Property

    Public Property DrawTextBounds() As Boolean
        Get
            Return _DrawTextBounds
        End Get
        Set(ByVal value As Boolean)
            ' Never loaded from settings, so a value set here persists.
            _DrawTextBounds = value
        End Set
    End Property

    ''' <summary>
    ''' Sample text 1 is the alphabet
    ''' </summary>
    Public Property SampleText1() As String
        Get
            Return _SampleText1
        End Get
        Set(ByVal Value As String)
            ' The SampleSheet branch of FetchOptions replaces this value, and that branch also
            ' runs during construction.
            _SampleText1 = Value
        End Set
    End Property
    ''' <summary>
    ''' pangram
    ''' </summary>
    Public Property SampleText2() As String
        Get
            Return _SampleText2
        End Get
        Set(ByVal Value As String)
            _SampleText2 = Value
        End Set
    End Property
    ''' <summary>
    ''' numbers and symbols
    ''' </summary>
    Public Property SampleText3() As String
        Get
            Return _SampleText3
        End Get
        Set(ByVal Value As String)
            _SampleText3 = Value
        End Set
    End Property
    ''' <summary>
    ''' lorem ipsum
    ''' </summary>
    Public Property SampleText4() As String
        Get
            Return _SampleText4
        End Get
        Set(ByVal Value As String)
            _SampleText4 = Value
        End Set
    End Property

    Public Property SampleText5() As String
        Get
            Return _SampleText5
        End Get
        Set(ByVal Value As String)
            ' FetchOptions never loads sample texts 5 to 10, so values set here persist across
            ' output type changes.
            _SampleText5 = Value
        End Set
    End Property

    Public Property SampleText6() As String
        Get
            Return _SampleText6
        End Get
        Set(ByVal Value As String)
            _SampleText6 = Value
        End Set
    End Property

    Public Property SampleText7() As String
        Get
            Return _SampleText7

        End Get
        Set(ByVal value As String)
            _SampleText7 = value
        End Set
    End Property

    Public Property SampleText8() As String
        Get
            Return _SampleText8

        End Get
        Set(ByVal value As String)
            _SampleText8 = value
        End Set
    End Property

    Public Property SampleText9() As String
        Get
            Return _SampleText9

        End Get
        Set(ByVal value As String)
            _SampleText9 = value
        End Set
    End Property

    Public Property SampleText10() As String
        Get
            Return _SampleText10

        End Get
        Set(ByVal value As String)
            _SampleText10 = value
        End Set
    End Property

    Private Function ExpandTextMacros(ByVal pText As String) As String
        pText = pText.Replace("@date", Now.ToShortDateString)
        Return pText
    End Function
End Class
End Namespace
