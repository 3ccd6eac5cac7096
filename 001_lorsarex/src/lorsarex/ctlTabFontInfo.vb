' Fills a rich-text box with a font's details by loading an RTF template resource and replacing
' its @-placeholders with values read from the assigned cFontFamily. The font family comes in
' through pFontFamily, which also hands it to the title panel. Nothing is redrawn until
' mRefreshFontDisplay is called. The title panel's action clicks are re-raised to the host. Links
' clicked in the text are passed to LaunchURL.
Option Explicit On
Option Strict On
Namespace lorsarex
Public Class ctlTabFontInfo
#Region "Variables"
    ''' <summary>
    ''' Backing store for pApiFont, which only stores and returns the structure.
    ''' </summary>
    Private moEnumLogFont As lorsarex.ENUMLOGFONT
    Private _CharVal As Integer = 65
    Private _PointSize As Integer = 120
    Private _SampleText As String = "ABC"
    Private _FontFamily As cFontFamily
#End Region
#Region "Constructor"
    ''' <summary>
    ''' Sizes the text box to the control's full width, starting 17 pixels down, and fills the rest
    ''' of the height. For example, a control 300 high gives a box 283 high.
    ''' </summary>
    Public Sub New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        Me.rtfInfo.Width = Me.Width
        Me.rtfInfo.Top = 17
        Me.rtfInfo.Height = Me.Height - Me.rtfInfo.Top
    End Sub
#End Region
#Region "Properties"
    Public Property pApiFont() As lorsarex.ENUMLOGFONT
        Get
            Return moEnumLogFont
        End Get
        Set(ByVal value As lorsarex.ENUMLOGFONT)
            moEnumLogFont = value
        End Set
    End Property
    Public Property pSampleText As String
        Get
            Return _SampleText
        End Get
        Set(value As String)
            _SampleText = value
        End Set
    End Property
    Public Property pPointSize As Integer
        Get
            Return _PointSize
        End Get
        Set(value As Integer)
            _PointSize = value
        End Set
    End Property
    ''' <summary>
    ''' Setting this also passes the same family to the title panel so both show one font. The info
    ''' text is not rebuilt until mRefreshFontDisplay runs.
    ''' </summary>
    Public Property pFontFamily As cFontFamily
        Get
            Return _FontFamily
        End Get
        Set(value As cFontFamily)
            _FontFamily = value
            ctlTitlePanel.pFontFamily = value
        End Set
    End Property

#End Region
#Region "Methods"
    ''' <summary>
    ''' Every placeholder value starts as an empty string, so a field that no branch below fills is
    ''' replaced with nothing rather than left blank in the template.
    ''' </summary>
    Public Sub mRefreshFontDisplay()
        Dim osTemplateText As String = ""
        Dim osFontFile As String = ""
        Dim osFontVersion As String = ""
        Dim osFontVendor As String = ""
        Dim osFontVendorURL As String = ""
        Dim osFontAuthor As String = ""
        Dim osFontAuthorURL As String = ""
        Dim osFontDescription As String = ""
        Dim osFontCopyright As String = ""
        Dim osFontTradeMark As String = ""
        Dim osFontLicense As String = ""

        Dim osSystemStatus As String = ""
        Dim osInstalledStatus As String = ""
        Dim osHiddenStatus As String = ""
        Dim osRegistryKey As String = ""
        Dim osRegistryValue As String = ""
        Dim osRegistrySection As String = ""
        Dim osFileFormat As String = ""

        Dim oEmbeddingType As EmbeddingType = Nothing
        Dim osEmbeddingString As String = ""

        ' With no font family assigned, the box is cleared and no template is loaded.
        If _FontFamily Is Nothing = True Then
            Me.rtfInfo.Text = ""
            Exit Sub
        End If
        ' Picks the template by font type. OpenType, TrueType and collections use the TrueType
        ' template with the full index-row metadata. Type 1 uses its own template. Any other type
        ' leaves the template empty, so the replacements below find nothing to change.
        Select Case _FontFamily.nFontType
            Case lorsarex.eFontType.OpenType, lorsarex.eFontType.TrueType, lorsarex.eFontType.TrueTypeCollection
                osTemplateText = My.Resources.FontInfoTemplate_TrueType

                osFontFile = _FontFamily.pFontFile
                osFontVersion = _FontFamily.pFontIndexRow.Version
                osFontVendor = _FontFamily.pFontIndexRow.Vendor
                osFontVendorURL = _FontFamily.pFontIndexRow.VendorURL
                osFontAuthor = _FontFamily.pFontIndexRow.Author
                osFontAuthorURL = _FontFamily.pFontIndexRow.AuthorURL

                osFontDescription = _FontFamily.pFontIndexRow.Description
                ' In RTF a backslash followed by a line break acts as a paragraph break, so
                ' multi-line text keeps its lines when shown.
                osFontDescription = osFontDescription.Replace(ControlChars.NewLine, "\" & ControlChars.NewLine)

                osFontCopyright = _FontFamily.pFontIndexRow.Copyright
                osFontCopyright = osFontCopyright.Replace(ControlChars.NewLine, "\" & ControlChars.NewLine)

                osFontTradeMark = osFontCopyright & CStr(IIf(osFontCopyright.Length > 0, ControlChars.NewLine & ControlChars.NewLine, "")) & _FontFamily.pFontIndexRow.Trademark
                osFontTradeMark = osFontTradeMark.Replace(ControlChars.NewLine, "\" & ControlChars.NewLine)

                osFontLicense = _FontFamily.pFontIndexRow.License
                osFontLicense = osFontLicense.Replace(ControlChars.NewLine, "\" & ControlChars.NewLine)

                osEmbeddingString = _FontFamily.pFontIndexRow.EmbeddingString

            Case lorsarex.eFontType.Type1
                osTemplateText = My.Resources.FontInfoTemplate_Type1
                osFontTradeMark = _FontFamily.pFontIndexRow.Copyright
        End Select

        osTemplateText = osTemplateText.Replace("@FontTitle", _FontFamily.pFullName)
        ' Backslashes are doubled because a single backslash starts an RTF control word. For
        ' example, C:\Fonts\a.ttf becomes C:\\Fonts\\a.ttf.
        osTemplateText = osTemplateText.Replace("@path", _FontFamily.pFontFile.Replace("\", "\\"))
        osTemplateText = osTemplateText.Replace("@filesize", _FontFamily.sFontFileSize)
        osTemplateText = osTemplateText.Replace("@fileversion", osFontVersion)
        osTemplateText = osTemplateText.Replace("@embedding", osEmbeddingString)
        osTemplateText = osTemplateText.Replace("@pfmpath", _FontFamily.sMetricFile.Replace("\", "\\"))
        osTemplateText = osTemplateText.Replace("@pfmsize", _FontFamily.sMetricFileSize)
        osTemplateText = osTemplateText.Replace("@pfbpath", _FontFamily.pFontFile.Replace("\", "\\"))
        osTemplateText = osTemplateText.Replace("@pfbsize", _FontFamily.sFontFileSize)
        ' "@vendorurl" must be replaced before "@vendor", because "@vendor" is its prefix.
        ' Reversing the order would turn "@vendorurl" into the vendor name followed by "url". The
        ' designer pair below relies on the same order.
        osTemplateText = osTemplateText.Replace("@vendorurl", osFontVendorURL)
        osTemplateText = osTemplateText.Replace("@vendor", osFontVendor)
        osTemplateText = osTemplateText.Replace("@designerurl", osFontAuthorURL)
        osTemplateText = osTemplateText.Replace("@designer", osFontAuthor)
        osTemplateText = osTemplateText.Replace("@description", osFontDescription)
        osTemplateText = osTemplateText.Replace("@trademark", osFontTradeMark)
        osTemplateText = osTemplateText.Replace("@license", osFontLicense)

        ' Boolean flags are shown as "Yes" or "No".
        osSystemStatus = CStr(IIf(_FontFamily.pIsSystem = True, "Yes", "No"))
        osTemplateText = osTemplateText.Replace("@systemstatus", osSystemStatus)
        ' Maps the install status to a sentence. A value not listed here leaves the placeholder
        ' replaced by an empty string.
        Select Case _FontFamily.pInstallStatus.NumericValue
            Case cFontInstallStatus.StatusValue.InstalledSourceFileUnknown
                osInstalledStatus = "This font is installed. The font file name cannot be determined."
            Case cFontInstallStatus.StatusValue.Installed
                ' An installed font gets a different sentence when pIsTypeKit is set.
                If _FontFamily.pIsTypeKit = True Then
                    osInstalledStatus = "This font is installed with Adobe TypeKit."
                Else
                    osInstalledStatus = "This font is installed."
                End If
            Case cFontInstallStatus.StatusValue.NotInstalled
                osInstalledStatus = "This font is not installed."
            Case cFontInstallStatus.StatusValue.SameNameInstalled
                osInstalledStatus = "A font with the same font name is installed."
        End Select
        osTemplateText = osTemplateText.Replace("@installstatus", osInstalledStatus)

        osHiddenStatus = CStr(IIf(_FontFamily.pIsHidden = True, "Yes", "No"))
        osTemplateText = osTemplateText.Replace("@hiddenstatus", osHiddenStatus)

        ' The registry key is inserted as is, while the value below has its backslashes doubled
        ' for RTF.
        osRegistryKey = _FontFamily.sIniEntry
        osTemplateText = osTemplateText.Replace("@registrykey", osRegistryKey)

        osRegistryValue = _FontFamily.sIniValue
        osRegistryValue = osRegistryValue.Replace("\", "\\")
        osTemplateText = osTemplateText.Replace("@registryvalue", osRegistryValue)

        ' An unlisted section value leaves the section text empty.
        Select Case _FontFamily.pRegistrySection
            Case lorsarex.eRegistrySection.CurrentUser
                osRegistrySection = "Current User"
            Case lorsarex.eRegistrySection.LocalMachine
                osRegistrySection = "Local Machine"
            Case lorsarex.eRegistrySection.Undefined
                osRegistrySection = "Undefined"
        End Select

        osTemplateText = osTemplateText.Replace("@registrysection", osRegistrySection)

        ' Only the file-format placeholder depends on the type here. For OpenType it also depends
        ' on the outline type, and an outline type other than Postscript or TrueType leaves
        ' "@fileformat" in the text unchanged.
        Select Case _FontFamily.nFontType
            Case lorsarex.eFontType.OpenType
                Select Case _FontFamily.nOutlineType
                    Case fontindex.eFontOutlineType.Postscript
                        osTemplateText = osTemplateText.Replace("@fileformat", "OpenType with Postscript outlines")
                    Case fontindex.eFontOutlineType.TrueType
                        osTemplateText = osTemplateText.Replace("@fileformat", "OpenType")
                End Select
            Case lorsarex.eFontType.TrueType
                osTemplateText = osTemplateText.Replace("@fileformat", "TrueType")
            Case lorsarex.eFontType.TrueTypeCollection
                osTemplateText = osTemplateText.Replace("@fileformat", "TrueType Collection")
            Case lorsarex.eFontType.PrinterDevice
                osTemplateText = osTemplateText.Replace("@fileformat", "Printer")
            Case lorsarex.eFontType.Type1
                osTemplateText = osTemplateText.Replace("@fileformat", "Adobe Type 1")
            Case lorsarex.eFontType.Unknown
                osTemplateText = osTemplateText.Replace("@fileformat", "Unknown")
        End Select

        ' Assigning to Rtf makes the box parse the finished template as RTF markup rather than
        ' show it as plain text.
        Me.rtfInfo.Rtf = osTemplateText

    End Sub
#End Region
#Region "Events"
    ''' <summary>
    ''' Raised while the control loads, with a progress message for the host to show.
    ''' </summary>
    Public Event eControlLoading(ByVal pMessage As String)
    ''' <summary>
    ''' Re-raised from the title panel so the host sees the action and list index without
    ''' referencing the panel itself.
    ''' </summary>
    Public Event eTitlePanelActionClick(ByVal pAction As ctlFontTitlePanel.eTitlePanelActionClickArgument,
                                        ByVal pListviewIndex As Integer)
#End Region

    Public Sub mRestoreSettings()

    End Sub
    ''' <summary>
    ''' Reports loading first, then sets the text box's inner margins.
    ''' </summary>
    Private Sub ctlTabFontInfo_Load(sender As Object, e As EventArgs) Handles Me.Load
        RaiseEvent eControlLoading("Loading Font Information interface")
        Me.rtfInfo.SetInnerMargins(6, 4, 6, 0)
    End Sub

    ''' <summary>
    ''' Passes the title panel's action and index through unchanged.
    ''' </summary>
    Private Sub ctlTitlePanel_TitlePanelActionClick(pAction As ctlFontTitlePanel.eTitlePanelActionClickArgument, pListviewIndex As Integer) Handles ctlTitlePanel.eTitlePanelActionClick
        RaiseEvent eTitlePanelActionClick(pAction, pListviewIndex)
    End Sub

    ''' <summary>
    ''' Clickable links in the info text are opened by handing their text to LaunchURL.
    ''' </summary>
    Private Sub rtfInfo_LinkClicked(sender As Object, e As LinkClickedEventArgs) Handles rtfInfo.LinkClicked
        LaunchURL(e.LinkText)
    End Sub

    Private Sub rtfInfo_Resize(sender As Object, e As EventArgs) Handles rtfInfo.Resize
    End Sub
End Class
End Namespace
