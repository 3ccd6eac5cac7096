Namespace lorsarex
''' <summary>
''' A wrapper class for the main window's status bar
''' </summary>
Public Class cStatusBar
    Private _Form As frmMain
    Private _State As StatusBarState = StatusBarState.Normal
    ''' <summary>
    ''' This snapshot is read by the Normal state and by RestoreState before any SaveState. Its
    ''' values: both labels empty and hidden, progress bar hidden, registration label visible.
    ''' </summary>
    Private _psbState As cStatusBar.cStatusBarState = New cStatusBarState("", False, "", False, False, True)
    ''' <summary>
    ''' This pairs with _psbState. SaveState sets both and RestoreState reads both back, so they
    ''' always describe the same snapshot.
    ''' </summary>
    Private _PrevState As StatusBarState = StatusBarState.Normal
    ''' <summary>
    ''' Constructor for the cStatusBar class
    ''' </summary>
    ''' <param name="pForm">A reference to the main application window</param>
    Public Sub New(ByVal pForm As frmMain)
        _Form = pForm
    End Sub


    ''' <summary>
    ''' Gets or sets the state of the status bar
    ''' </summary>
    ''' <value>The current state</value>
    ''' <remarks>Setting the state applies the label, progress bar and visibility settings for that state.</remarks>
    Public Property State() As StatusBarState
        Get
            Return _State
        End Get
        Set(ByVal Value As StatusBarState)
            ' _State is stored before the controls are updated, so the getter already reports the
            ' new state to any handler that DoEvents runs.
            _State = Value
            Select Case Value
                Case StatusBarState.Normal
                    ' Normal does not set label text, so tsLabel1 keeps whatever text the last
                    ' message left there.
                    _Form.tsLabel1.Visible = True
                    _Form.tsLabel2.Visible = True
                    _Form.tsProgress.Visible = False
                    ' The registration label's visibility comes from the last SaveState snapshot.
                    ' If SaveState was never called, the initial snapshot makes it visible.
                    _Form.tsReg.Visible = _psbState.LabelRegVisible

                Case StatusBarState.ReadingInstalledFonts

                    _Form.tsLabel1.Visible = True
                    _Form.tsLabel1.Text = "Reading installed fonts"
                    _Form.tsLabel2.Visible = False
                    _Form.tsProgress.Visible = True
                    ' This is the only state that resets the range. ProgressValue and the
                    ' three-argument SetValues work against the Maximum set here.
                    _Form.tsProgress.Minimum = 0
                    _Form.tsProgress.Maximum = 100
                    _Form.tsProgress.Value = 0

                Case StatusBarState.ReadingFontFiles

                    ' The font-file and compare states hide the progress bar and leave tsReg as it
                    ' was.
                    _Form.tsLabel1.Visible = True
                    _Form.tsLabel1.Text = "Reading font files"
                    _Form.tsLabel2.Visible = False
                    _Form.tsProgress.Visible = False

                Case StatusBarState.BuildingFontCompare

                    _Form.tsLabel1.Visible = True
                    _Form.tsLabel1.Text = "Refreshing Font Compare tab"
                    _Form.tsLabel2.Visible = False
                    _Form.tsProgress.Visible = False

            End Select
            ' The repaint and DoEvents let the new text show while the caller keeps the UI thread
            ' busy. DoEvents also runs any queued input and timer handlers, so code that sets
            ' State can be re-entered before the setter returns.
            _Form.StatusStrip.Invalidate()
            _Form.StatusStrip.Refresh()
            Application.DoEvents()
        End Set
    End Property

    ''' <summary>
    ''' Gets or sets the contents of the first label in the status bar
    ''' </summary>
    ''' <value>The label text</value>
    Public Property Label1Text() As String
        Get
            Return _Form.tsLabel1.Text
        End Get
        Set(ByVal Value As String)
            _Form.tsLabel1.Text = Value
        End Set
    End Property

    ''' <summary>
    ''' Gets or sets the contents of the second label in the status bar
    ''' </summary>
    ''' <value>The label text</value>
    Public Property Label2Text() As String
        Get
            Return _Form.tsLabel2.Text
        End Get
        Set(ByVal Value As String)
            _Form.tsLabel2.Text = Value
        End Set
    End Property

    ''' <summary>
    ''' Gets or sets the value of the progress bar
    ''' </summary>
    ''' <value>The progress bar value</value>
    ''' <remarks>During the reading of the installed fonts, the progress bar's value can exceed its maximum
    ''' value and for this reason the setter ignores values greater than the progress bar's maximum value.</remarks>
    Public Property ProgressValue() As Integer
        Get
            Return _Form.tsProgress.Value
        End Get
        Set(ByVal Value As Integer)
            ' When 0 < Value <= Maximum the bar is first set one step lower and then to Value.
            ' With Maximum = 100 and Value = 50, it goes to 49 and then to 50. The bar always ends
            ' on the requested value.
            If Value > 0 And Value <= _Form.tsProgress.Maximum Then
                _Form.tsProgress.Value = Value - 1
            End If
            ' Values above Maximum are dropped and the bar keeps its last value. With Maximum =
            ' 100, a call with 150 leaves the bar where it was.
            If Value > _Form.tsProgress.Maximum Then
                Exit Property
            End If
            ' Zero and negative values skip the step-down above and are assigned directly.
            ' ToolStripProgressBar throws ArgumentOutOfRangeException for a value below Minimum,
            ' so callers must pass at least Minimum (0 in the ReadingInstalledFonts state).
            _Form.tsProgress.Value = Value
        End Set
    End Property

    ''' <summary>
    ''' Sets the text to be displayed in the first label of the status bar based on a menu name
    ''' </summary>
    ''' <param name="pMenuName">The menu name for which to set the menu item help text</param>
    ''' <remarks>All menus and submenus are covered.</remarks>
    Public Sub SetMenuHelpText(ByVal pMenuName As String)
        Dim lHelpText As String = ""

        ' The menu name is matched without regard to case. A Nothing name throws
        ' NullReferenceException here.
        Select Case pMenuName.ToLower
            Case "mnuFile".ToLower : lHelpText = ""
            Case "mnuViewFullScreen".ToLower : lHelpText = "Toggle full screen view"
            Case "mnuFileInstallFonts".ToLower : lHelpText = "Install the selected fonts"
            Case "mnuFileUninstallFonts".ToLower : lHelpText = "Uninstall the selected fonts"
            Case "mnuFilePrint".ToLower : lHelpText = "Print the selected fonts"
            Case "mnuFilePrintAllFontsInFolder".ToLower : lHelpText = "Print all the fonts in the current folder and subfolders"
            Case "mnuFilePrinterSetup".ToLower : lHelpText = "Show the Printer Setup window"
            Case "mnuFileFontGroups".ToLower : lHelpText = "Show the Font Groups list"
            Case "mnuFileSaveFontListTS".ToLower : lHelpText = "Save the list of fonts as a text file"
            Case "mnuFileExit".ToLower : lHelpText = "Close Printer's Apprentice"
            Case "mnuFileProperties".ToLower : lHelpText = "Show the Properties for the selected fonts"
            Case "mnuEditCopy".ToLower : lHelpText = "Copy to clipboard"
            Case "mnuEditCopyFontList".ToLower : lHelpText = "Copy the font list to the clipboard"
            Case "mnuEditDelete".ToLower : lHelpText = "Delete selected fonts"
            Case "mnuEditCopyToFolder".ToLower : lHelpText = "Copy selected fonts to a folder"
            Case "mnuEditMoveToFolder".ToLower : lHelpText = "Move selected fonts to a folder"
            Case "mnuEditCopyToFontGroup".ToLower : lHelpText = "Copy selected fonts to a font group"
            Case "mnuEditMoveToFontGroup".ToLower : lHelpText = "Move selected fonts to a font group"
            Case "mnuView".ToLower : lHelpText = ""
            Case "mnuViewInstalledFonts".ToLower : lHelpText = "Options for Installed Fonts list"
            Case "mnuViewFontFiles".ToLower : lHelpText = "Options for Font Files list"
            Case "mnuViewFontGroups".ToLower : lHelpText = "Options for Font Groups list"
            Case "mnuViewInstalledFontProperties".ToLower : lHelpText = "View the Properties panel for the Installed fonts list"
            Case "mnuViewInstalledFontFamilyCol".ToLower : lHelpText = "View the Font Family column for the Installed fonts list"
            Case "mnuViewInstalledResourceCols".ToLower : lHelpText = "View the Resource columns for the Installed fonts list"
            Case "mnuViewInstalledVendorCol".ToLower : lHelpText = "View the Font Vendor column for the Installed fonts list"
            Case "mnuViewFontFilesFontProperties".ToLower : lHelpText = "View the Properties panel for the Font Files list"
            Case "mnuViewFontFilesFontFamilyCol".ToLower : lHelpText = "View the Font Family column for the Font Files list"
            Case "mnuViewFontFilesResourceCols".ToLower : lHelpText = "View the Resource columns for the Font Files list"
            Case "mnuViewFontFilesVendorCol".ToLower : lHelpText = "View the Font Vendor column for the Font Files list"
            Case "mnuViewFontGroupsFontProperties".ToLower : lHelpText = "View the Properties panel for the Font Groups list"
            Case "mnuViewFontGroupsFontFamilyCol".ToLower : lHelpText = "View the Font Family column for the Font Groups list"
            Case "mnuViewFontGroupsResourceCols".ToLower : lHelpText = "View the Resource columns for the Font Groups list"
            Case "mnuViewFontGroupsVendorCol".ToLower : lHelpText = "View the Font Vendor column for the Font Groups list"
            Case "mnuChar".ToLower : lHelpText = ""
            Case "mnuCharSymbols".ToLower : lHelpText = ""
            Case "mnuCharUpper".ToLower : lHelpText = "Jump to the upper case characters"
            Case "mnuCharLower".ToLower : lHelpText = "Jump to the lower case characters"
            Case "mnuCharNumbers".ToLower : lHelpText = "Jump to the numeric characters"
            Case "mnuCharAccents".ToLower : lHelpText = "Jump to the accent character"
            Case "mnuCharExclamation".ToLower : lHelpText = "Jump to the exclamation character"
            Case "mnuCharQuestion".ToLower : lHelpText = "Jump to the question mark character"
            Case "mnuCharQuote".ToLower : lHelpText = "Jump to the quote character"
            Case "mnuCharDollar".ToLower : lHelpText = "Jump to the dollar sign character"
            Case "mnuCharPound".ToLower : lHelpText = "Jump to the pound character"
            Case "mnuCharEuro".ToLower : lHelpText = "Jump to the Euro character"
            Case "mnuCharTM".ToLower : lHelpText = "Jump to the trademark character"
            Case "mnuCharCopyright".ToLower : lHelpText = "Jump to the copyright character"
            Case "mnuCharRegistered".ToLower : lHelpText = "Jump to the registered trademark character"
            Case "mnuCharBullet".ToLower : lHelpText = "Jump to the bullet character"
            Case "mnuCharQuotes".ToLower : lHelpText = "Jump to the quotes character"
            Case "mnuCharFractions".ToLower : lHelpText = "Jump to the fractions characters"
            Case "mnuSelect".ToLower : lHelpText = ""
            Case "mnuSelectFontName".ToLower : lHelpText = ""
            Case "mnuSelectAll".ToLower : lHelpText = "Select all the fonts"
            Case "mnuSelectNone".ToLower : lHelpText = "Unselect all the fonts"
            Case "mnuSelectByStyle".ToLower : lHelpText = ""
            Case "mnuSelectStyleRegular".ToLower : lHelpText = "Select all regular fonts"
            Case "mnuSelectStyleBold".ToLower : lHelpText = "Select all bold fonts"
            Case "mnuSelectStyleItalic".ToLower : lHelpText = "Select all italic fonts"
            Case "mnuSelectStyleBoldItalic".ToLower : lHelpText = "Select all bold italic fonts"
            Case "mnuSelectByFileType".ToLower : lHelpText = ""
            Case "mnuSelectFileFormatTrueType".ToLower : lHelpText = "Select all TrueType fonts"
            Case "mnuSelectFileFormatOpenType".ToLower : lHelpText = "Select all OpenType fonts"
            Case "mnuSelectFileFormatType1".ToLower : lHelpText = "Select all Adobe Type 1 fonts"
            Case "mnuTools" : lHelpText = ""
            Case "mnuToolsRefreshFontList".ToLower : lHelpText = "Refresh the font list"
            Case "mnuToolsOptions".ToLower : lHelpText = "Open the Options window"
            Case "mnuToolsFontIndexStatus".ToLower : lHelpText = "Open the Font Search Index Status window"
            Case "mnuToolsFontsFolder".ToLower : lHelpText = "Open the Windows Fonts folder"
            Case "mnuToolsFontGroupsFolder".ToLower : lHelpText = "Open the Font Groups folder"
            Case "mnuToolsControlPanel".ToLower : lHelpText = "Open the Windows Control Panel"
            Case "mnuToolsCharacterMap".ToLower : lHelpText = "Open the Character Map application"
            Case "mnuToolsLogFolder".ToLower : lHelpText = "Open the Printer's Apprentice log folder"
            Case "mnuHelp".ToLower : lHelpText = ""
            Case "mnuHelpContents".ToLower : lHelpText = "Show the help file"
            Case "mnuHelpFAQ".ToLower : lHelpText = "Read the Frequently Asked Questions (online)"
            Case "mnuHelpHomePage".ToLower : lHelpText = "Go to the Quillmark Software web site"
            Case "mnuHelpBlog".ToLower : lHelpText = "Go to the Quillmark Software weblog"
            Case "mnuHelpTwitter".ToLower : lHelpText = "View the Quillmark Software Twitter feed"
            Case "mnuHelpLicenseInfo".ToLower : lHelpText = "View information about purchasing this software"
            Case "mnuHelpObtainLicenseKey".ToLower : lHelpText = "View the online order form"
            Case "mnuHelpEnterLicenseKey".ToLower : lHelpText = "Enter your license key"
            Case "mnuHelpAbout".ToLower : lHelpText = "Show software version information"
            Case "mnuHelpCheckForUpdate".ToLower : lHelpText = "Go online and check for a new version"
            Case "mnuHelpOrderFormPayPal".ToLower : lHelpText = "Place an online order using PayPal"
            Case "mnuHelpNeedFonts".ToLower : lHelpText = "Browse fonts online"
            ' Names that are not listed fall through to an empty text, which then becomes the
            ' blank below.
            Case Else : lHelpText = ""
        End Select

        ' The text passed on is never empty. Menus with no help, and unknown names, still
        ' overwrite the previous message with a single space and hide the other labels.
        If lHelpText = "" Then lHelpText = " "
        Me.SetValues(lHelpText)
    End Sub


    ''' <summary>
    ''' Sets the status bar values
    ''' </summary>
    ''' <param name="pText1">The text to be displayed in the first status bar label</param>
    ''' <remarks>This function will hide the second label and the registration label. This function should be used
    ''' to display single-part messages such as menu item help text. Once set, the text will remain until
    ''' the state is changed or the text is reset by the coder.</remarks>
    Public Sub SetValues(ByVal pText1 As String)
        ' Only a State change to Normal or a RestoreState makes tsReg visible again after this
        ' call.
        With _Form
            .tsLabel1.Text = pText1
            ' tsLabel2 and tsReg are hidden, but their text is left unchanged, so a later Normal
            ' state shows the old second-label text again.
            .tsLabel2.Visible = False
            .tsReg.Visible = False
        End With
    End Sub


    ''' <summary>
    ''' Set the values for both labels in the status bar
    ''' </summary>
    ''' <param name="pText1">The value for the first label</param>
    ''' <param name="pText2">The value for the second label</param>
    ''' <remarks>This function should be used to display basic 2-part messages that do not
    ''' include a progress bar.</remarks>
    Public Sub SetValues(ByVal pText1 As String, ByVal pText2 As String)
        ' Visibility is not changed. If a one-argument SetValues call hid the second label, the
        ' new text stays hidden until something shows it.
        With _Form
            .tsLabel1.Text = pText1
            .tsLabel2.Text = pText2
        End With
    End Sub

    ''' <summary>
    ''' Sets the values for the two labels as well as the progress bar value
    ''' </summary>
    ''' <param name="pText1">The new text for the first label</param>
    ''' <param name="pText2">The new text for the second label</param>
    ''' <param name="pProgressValue">The new value for the progress bar</param>
    ''' <remarks>This function should be used to update those messages or other items on the status
    ''' bar that include a progress bar.</remarks>
    Public Sub SetValues(ByVal pText1 As String, ByVal pText2 As String, ByVal pProgressValue As Integer)
        With _Form
            .tsLabel1.Text = pText1
            .tsLabel2.Text = pText2
            ' Unlike the ProgressValue setter, this assigns the value directly with no range
            ' check, so a value outside Minimum..Maximum throws ArgumentOutOfRangeException.
            .tsProgress.Value = pProgressValue
        End With
    End Sub

    ''' <summary>
    ''' Save the current state of the status bar
    ''' </summary>
    ''' <remarks>Stores the label strings and visibility, progress bar visibility,
    ''' and the visibility of the registration label</remarks>
    Public Sub SaveState()
        ' There is only one save slot. A second SaveState before RestoreState overwrites the first
        ' snapshot.
        _PrevState = _State
        With _psbState
            .Label1Text = _Form.tsLabel1.Text
            .Label1Visible = _Form.tsLabel1.Visible
            .Label2Text = _Form.tsLabel2.Text
            .Label2Visible = _Form.tsLabel2.Visible
            ' Only visibility is saved for the progress bar. Its value, Minimum and Maximum are
            ' not saved.
            .ProgressVisible = _Form.tsProgress.Visible
            .LabelRegVisible = _Form.tsReg.Visible
        End With
    End Sub

    ''' <summary>
    ''' Restores a previously saved state of the status bar
    ''' </summary>
    ''' <remarks>The status bar labels are set with the values similar to their state at the time the state was saved.</remarks>
    Public Sub RestoreState()
        ' _State is assigned directly, so the State setter logic does not run. There is no repaint
        ' or DoEvents, and the progress range is not reset.
        _State = _PrevState
        ' Before any SaveState, this restores the initial snapshot: empty labels, both hidden,
        ' progress bar hidden, registration label visible.
        _Form.tsLabel1.Text = _psbState.Label1Text
        _Form.tsLabel1.Visible = _psbState.Label1Visible
        _Form.tsLabel2.Text = _psbState.Label2Text
        _Form.tsLabel2.Visible = _psbState.Label2Visible
        _Form.tsProgress.Visible = _psbState.ProgressVisible
        _Form.tsReg.Visible = _psbState.LabelRegVisible
    End Sub

    ''' <summary>
    ''' An internal class used to store the status bar state
    ''' </summary>
    Private Class cStatusBarState
        ''' <summary>
        ''' String for the first status bar label text
        ''' </summary>
        Public Label1Text As String = ""
        ''' <summary>
        ''' Boolean for whether the first status bar label is visible
        ''' </summary>
        Public Label1Visible As Boolean = False
        ''' <summary>
        ''' String for the second status bar label text
        ''' </summary>
        Public Label2Text As String = ""
        ''' <summary>
        ''' Boolean for whether the second status bar label is visible
        ''' </summary>
        Public Label2Visible As Boolean = False
        ''' <summary>
        ''' Boolean for whether the status bar progress bar is visible
        ''' </summary>
        Public ProgressVisible As Boolean = False
        ''' <summary>
        ''' Boolean for whether the registration label is visible
        ''' </summary>
        Public LabelRegVisible As Boolean = False
        ''' <summary>
        ''' Initializes a new instance of the cStatusBarState class
        ''' </summary>
        ''' <param name="pLabel1Text">The text for the first status bar label</param>
        ''' <param name="pLabel1Visible">Whether or not the first label is visible</param>
        ''' <param name="pLabel2Text">The text for the second status bar label</param>
        ''' <param name="pLabel2Visible">Whether or not the second label is visible</param>
        ''' <param name="pProgressVisible">Whether the progress bar is visible</param>
        ''' <param name="pRegVisible">Whether the registration label is visible</param>
        Public Sub New(ByVal pLabel1Text As String, ByVal pLabel1Visible As Boolean, ByVal pLabel2Text As String, _
                       ByVal pLabel2Visible As Boolean, ByVal pProgressVisible As Boolean, ByVal pRegVisible As Boolean)
            ' The field initializers are overwritten here. Every instance carries exactly the
            ' values passed in.
            Label1Text = pLabel1Text
            Label1Visible = pLabel1Visible
            Label2Text = pLabel2Text
            Label2Visible = pLabel2Visible
            ProgressVisible = pProgressVisible
            LabelRegVisible = pRegVisible
        End Sub
    End Class
End Class
End Namespace
