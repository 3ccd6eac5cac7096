' Drives the main form's status strip, made up of two labels and a progress bar, through one
' wrapper object that holds a reference to the form. The State property chooses which controls
' show and sets a fixed message for each long task. The SetValues overloads and the text and
' progress properties write straight to the controls. SetMenuHelpText turns a menu item name into
' a help line and passes it to SetValues. SaveState and RestoreState copy the visible setup into
' one private snapshot and later put it back, so a caller can show a task message and then return
' to what was there before.
Option Strict Off
Option Explicit On

Namespace WelteRia
Public Class cStatusBar
    ''' <summary>
    ''' Every read and write goes to this form's tsLabel1, tsLabel2 and tsProgress, so those
    ''' controls must exist before any member here is used.
    ''' </summary>
    Private _Form As WelteRia.frmMain
    Private _State As StatusBarState = StatusBarState.Normal
    ''' <summary>
    ''' Holds a single snapshot. A second SaveState before RestoreState overwrites the first, so
    ''' save and restore calls cannot be nested.
    ''' </summary>
    Private _psbState As cStatusBarState
    Private _PrevState As StatusBarState = StatusBarState.Normal
    
    Public Sub New(ByVal pForm As WelteRia.frmMain)
        _Form = pForm
        ' The starting snapshot has empty texts and everything hidden. A RestoreState with no
        ' earlier SaveState hides both labels and the progress bar, and sets State back to Normal.
        _psbState = New cStatusBarState("", False, "", False, False)
    End Sub
    
    ''' <summary>
    ''' The setter stores the value first and then updates the controls. A value outside the four
    ''' handled cases is still stored and still pumps messages, but it leaves the controls
    ''' unchanged.
    ''' </summary>
    Public Property State() As StatusBarState
        Get
            Return Me._State
        End Get
        Set(ByVal Value As StatusBarState)
            Me._State = Value
            Select Case Value
                ' Normal changes only visibility and keeps the current label texts, so the caller
                ' must reset them if a task message should go away.
                Case StatusBarState.Normal
                    _Form.tsLabel1.Visible = True
                    _Form.tsLabel2.Visible = True
                    _Form.tsProgress.Visible = False
                Case StatusBarState.ReadFontResourceFiles
                    _Form.tsLabel1.Visible = True
                    _Form.tsLabel1.Text = "Reading installed fonts"
                    _Form.tsLabel2.Visible = False
                    _Form.tsProgress.Visible = False
                Case StatusBarState.ReadFontFiles
                    _Form.tsLabel1.Visible = True
                    _Form.tsLabel1.Text = "Reading font files"
                    _Form.tsLabel2.Visible = False
                    _Form.tsProgress.Visible = False
                Case StatusBarState.RefreshFontCompareTab
                    _Form.tsLabel1.Visible = True
                    _Form.tsLabel1.Text = "Refreshing Font Compare tab"
                    _Form.tsLabel2.Visible = False
                    _Form.tsProgress.Visible = False
            End Select
            ' Pumps pending window messages so the new text paints even while the caller goes on
            ' with long work on the UI thread. Other queued UI events can also run here before the
            ' setter returns.
            System.Windows.Forms.Application.DoEvents()
        End Set
    End Property
    
    Public Property Label1Text() As String
        Get
            Return _Form.tsLabel1.Text
        End Get
        Set(ByVal Value As String)
            _Form.tsLabel1.Text = Value
        End Set
    End Property
    
    Public Property Label2Text() As String
        Get
            Return _Form.tsLabel2.Text
        End Get
        Set(ByVal Value As String)
            _Form.tsLabel2.Text = Value
        End Set
    End Property
    
    ''' <summary>
    ''' The value goes to the ToolStripProgressBar unchanged. It must lie within the bar's Minimum
    ''' to Maximum range, or the control throws ArgumentOutOfRangeException.
    ''' </summary>
    Public Property ProgressValue() As Integer
        Get
            Return _Form.tsProgress.Value
        End Get
        Set(ByVal Value As Integer)
            _Form.tsProgress.Value = Value
        End Set
    End Property
    
    ''' <summary>
    ''' Matching ignores case because the input is lowercased and compared with lowercased literals.
    ''' For example, "MNUFILEPRINT" becomes "mnufileprint", which matches and shows "Print the
    ''' selected fonts".
    ''' </summary>
    Public Sub SetMenuHelpText(ByVal pMenuName As String)
        Dim m_sText As String = pMenuName
        Select Case pMenuName.ToLower
            ' Top menus, and items without their own help, map to an empty string, which clears
            ' label 1 while the pointer is on them.
            Case "mnuFile".ToLower : m_sText = ""
            Case "mnuFileInstallFonts".ToLower : m_sText = "Install the selected fonts"
            Case "mnuFileUninstallFonts".ToLower : m_sText = "Uninstall the selected fonts"
            Case "mnuFilePrint".ToLower : m_sText = "Print the selected fonts"
            Case "mnuFilePrintAllFontsInFolder".ToLower : m_sText = "Print all the fonts in the current folder and subfolders"
            Case "mnuFilePrinterSetup".ToLower : m_sText = "Show the printer setup screen"
            Case "mnuFileFontGroups".ToLower : m_sText = "Show the Font Groups list"
            Case "mnuFileSaveFontListTS".ToLower : m_sText = "Save the list of fonts as a text file"
            Case "mnuFileExit".ToLower : m_sText = "Close Printer's Apprentice"
            Case "mnuFileProperties".ToLower : m_sText = "Show the Properties for the selected fonts"
            Case "mnuEditCopy".ToLower : m_sText = "Copy to clipboard"
            Case "mnuEditCopyFontList".ToLower : m_sText = "Copy the font list to the clipboard"
            Case "mnuEditDelete".ToLower : m_sText = "Delete selected fonts"
            Case "mnuEditCopyToFolder".ToLower : m_sText = "Copy selected fonts to a folder"
            Case "mnuEditMoveToFolder".ToLower : m_sText = "Move selected fonts to a folder"
            Case "mnuEditCopyToFontGroup".ToLower : m_sText = "Copy selected fonts to a font group"
            Case "mnuEditMoveToFontGroup".ToLower : m_sText = "Move selected fonts to a font group"

            Case "mnuView".ToLower : m_sText = ""
            Case "mnuViewInstalledFonts".ToLower : m_sText = ""
            Case "mnuViewFontFiles".ToLower : m_sText = ""
            Case "mnuViewFontGroups".ToLower : m_sText = ""
            Case "mnuViewInstalledFontProperties".ToLower : m_sText = "View the Properties panel for the Installed fonts list"
            Case "mnuViewFontFilesFontProperties".ToLower : m_sText = "View the Properties panel for the Font Files list"
            Case "mnuViewInstalledResourceCols".ToLower : m_sText = "View the Resource columns for the Installed fonts list"
            Case "mnuViewFontFilesResourceCols".ToLower : m_sText = "View the Resource columns for the Font Files list"

            Case "mnuChar".ToLower : m_sText = ""
            Case "mnuCharSymbols".ToLower : m_sText = ""
            Case "mnuCharUpper".ToLower : m_sText = "Jump to the upper case characters"
            Case "mnuCharLower".ToLower : m_sText = "Jump to the lower case characters"
            Case "mnuCharNumbers".ToLower : m_sText = "Jump to the numeric characters"
            Case "mnuCharAccents".ToLower : m_sText = "Jump to the accent character"
            Case "mnuCharExclamation".ToLower : m_sText = "Jump to the exclamation character"
            Case "mnuCharQuestion".ToLower : m_sText = "Jump to the question mark character"
            Case "mnuCharQuote".ToLower : m_sText = "Jump to the quote character"
            Case "mnuCharDollar".ToLower : m_sText = "Jump to the dollar sign character"
            Case "mnuCharPound".ToLower : m_sText = "Jump to the pound character"
            Case "mnuCharEuro".ToLower : m_sText = "Jump to the Euro character"
            Case "mnuCharTM".ToLower : m_sText = "Jump to the trademark character"
            Case "mnuCharCopyright".ToLower : m_sText = "Jump to the copyright character"
            Case "mnuCharRegistered".ToLower : m_sText = "Jump to the registered trademark character"
            Case "mnuCharBullet".ToLower : m_sText = "Jump to the bullet character"
            Case "mnuCharQuotes".ToLower : m_sText = "Jump to the quotes character"
            Case "mnuCharFractions".ToLower : m_sText = "Jump to the fractions characters"

            Case "mnuSelect".ToLower : m_sText = ""
            Case "mnuSelectFontName".ToLower : m_sText = ""
            Case "mnuSelectAll".ToLower : m_sText = "Select all the fonts"
            Case "mnuSelectNone".ToLower : m_sText = "Unselect all the fonts"
            Case "mnuSelectByStyle".ToLower : m_sText = ""
            Case "mnuSelectStyleRegular".ToLower : m_sText = "Select all regular fonts"
            Case "mnuSelectStyleBold".ToLower : m_sText = "Select all bold fonts"
            Case "mnuSelectStyleItalic".ToLower : m_sText = "Select all italic fonts"
            Case "mnuSelectStyleBoldItalic".ToLower : m_sText = "Select all bold italic fonts"
            Case "mnuSelectByFileType".ToLower : m_sText = ""
            Case "mnuSelectFileFormatTrueType".ToLower : m_sText = "Select all TrueType fonts"
            Case "mnuSelectFileFormatOpenType".ToLower : m_sText = "Select all OpenType fonts"
            Case "mnuSelectFileFormatType1".ToLower : m_sText = "Select all Adobe Type 1 fonts"

            Case "mnuTools" : m_sText = ""
            Case "mnuToolsRefreshFontList".ToLower : m_sText = "Refresh the font list"
            Case "mnuToolsOptions".ToLower : m_sText = "Open the Options screen"
            Case "mnuToolsFontsFolder".ToLower : m_sText = "Open the Windows Fonts folder"
            Case "mnuToolsFontGroupsFolder".ToLower : m_sText = "Open the Font Groups folder"
            Case "mnuToolsControlPanel".ToLower : m_sText = "Open the Windows Control Panel"
            Case "mnuToolsCharacterMap".ToLower : m_sText = "Open the Character Map application"
            Case "mnuToolsLogFolder".ToLower : m_sText = "Open the Printer's Apprentice log folder"

            Case "mnuHelp".ToLower : m_sText = ""
            Case "mnuHelpContents".ToLower : m_sText = "Show the help file"
            Case "mnuHelpFAQ".ToLower : m_sText = "Read the Frequently Asked Questions (online)"
            Case "mnuHelpHomePage".ToLower : m_sText = "Go to the Contoso Software web site"
            Case "mnuHelpBlog".ToLower : m_sText = "Go to the Contoso Software weblog"
            Case "mnuHelpLicenseInfo".ToLower : m_sText = "View information about purchasing this software"
            Case "mnuHelpObtainLicenseKey".ToLower : m_sText = "View the online order form"
            Case "mnuHelpEnterLicenseKey".ToLower : m_sText = "Enter your license key"
            Case "mnuHelpAbout".ToLower : m_sText = "Show software version information"
            Case "mnuHelpCheckForUpdate".ToLower : m_sText = "Go online and check for a new version"
            Case "mnuHelpOrderFormPayPal".ToLower : m_sText = "Place an online order using PayPal"
            Case "mnuHelpNeedFonts".ToLower : m_sText = "Browse fonts online"

            ' A name not listed here also gives an empty string. An unknown item clears label 1
            ' and never shows its raw name.
            Case Else : m_sText = ""
        End Select
        ' Only label 1 changes. Label 2 and the progress bar keep whatever they showed.
        SetValues(m_sText)
    End Sub
    
    ''' <summary>
    ''' Unlike the State setter, these overloads do not change visibility, so text set on a hidden
    ''' label stays unseen until a state or restore shows it.
    ''' </summary>
    Public Sub SetValues(ByVal pText1 As String)
        _Form.tsLabel1.Text = pText1
        System.Windows.Forms.Application.DoEvents()
    End Sub
    
    Public Sub SetValues(ByVal pText1 As String, ByVal pText2 As String)
        _Form.tsLabel1.Text = pText1
        _Form.tsLabel2.Text = pText2
        System.Windows.Forms.Application.DoEvents()
    End Sub
    
    ''' <summary>
    ''' Sets all three values before one DoEvents call, so the labels and bar repaint together
    ''' rather than one at a time.
    ''' </summary>
    Public Sub SetValues(ByVal pText1 As String, ByVal pText2 As String, ByVal pProgressValue As Integer)
        _Form.tsLabel1.Text = pText1
        _Form.tsLabel2.Text = pText2
        _Form.tsProgress.Value = pProgressValue
        System.Windows.Forms.Application.DoEvents()
    End Sub

    ''' <summary>
    ''' The snapshot records both texts and all three visibility flags, but not the progress value,
    ''' so RestoreState leaves the bar at its current position.
    ''' </summary>
    Public Sub SaveState()
        _PrevState = _State
        _psbState.Label1Text = _Form.tsLabel1.Text
        _psbState.Label1Visible = _Form.tsLabel1.Visible
        _psbState.Label2Text = _Form.tsLabel2.Text
        _psbState.Label2Visible = _Form.tsLabel2.Visible
        _psbState.ProgressVisible = _Form.tsProgress.Visible
    End Sub

    ''' <summary>
    ''' Writes the stored state to the field directly and does not go through the State property. As
    ''' a result, no fixed task message is applied and no messages are pumped, so the restored
    ''' values paint at the next normal repaint.
    ''' </summary>
    Public Sub RestoreState()
        _State = _PrevState
        _Form.tsLabel1.Text = _psbState.Label1Text
        _Form.tsLabel1.Visible = _psbState.Label1Visible
        _Form.tsLabel2.Text = _psbState.Label2Text
        _Form.tsLabel2.Visible = _psbState.Label2Visible
        _Form.tsProgress.Visible = _psbState.ProgressVisible
    End Sub

    ''' <summary>
    ''' A plain holder for the values SaveState copies. Only the outer class creates and uses it.
    ''' </summary>
    Private Class cStatusBarState
        Public Label1Text As String = ""
        Public Label1Visible As Boolean = False
        Public Label2Text As String = ""
        Public Label2Visible As Boolean = False
        Public ProgressVisible As Boolean = False
        Public Sub New(ByVal pLabel1Text As String, ByVal pLabel1Visible As Boolean, ByVal pLabel2Text As String, ByVal pLabel2Visible As Boolean, ByVal pProgressVisible As Boolean)
            Label1Text = pLabel1Text
            Label1Visible = pLabel1Visible
            Label2Text = pLabel2Text
            Label2Visible = pLabel2Visible
            ProgressVisible = pProgressVisible
        End Sub

    End Class

End Class
End Namespace
