' Holds application-wide state and constants that other classes read through oGlobal: product
' strings, version and build text, fixed web addresses, the user and admin Settings, registration
' status, printer settings and system folders. SystemFontFolder completes font paths and
' appLogFolder tells cLogger where to write. Field initializers run first, in declaration order,
' so both Settings objects and the folder paths exist before the constructor hands the admin
' settings to cRegistration. The constructor then caches the registration and expiry flags, sets
' the log folder, reads the debug flag and fills in the character-set option when it is still
' unset. Most of the remaining members are plain pass-through properties.
Imports System.IO
Imports System.Drawing.Printing
Imports System
Imports System.Diagnostics
Imports System.Windows.Forms.Application
Imports System.Runtime.InteropServices.Marshal
Imports System.windows.forms
Imports System.Security.Cryptography
Namespace WelteRia
Public Class cGlobal
    ''' <summary>
    ''' Fixed product text returned by the appName, appTag, appCopyright, appCompany and appProducer
    ''' properties; appName also titles the debug message boxes here and in cLogger.
    ''' </summary>
    Private _appName As String = "Printer's Apprentice"
    Private _appTag As String = "Font Management Software for Windows XP and Vista"
    Private _appCopyright As String = "Copyright © 2005-2009 by Brightfield Software"
    Private _appCompany As String = "Brightfield Software"
    Private _appDeveloper As String = "Jane Q. Sample"
    Private _appProducer As String = "Produced by Jane Q. Sample && Brightfield Software"
    ''' <summary>
    ''' When True, appBuild inserts "Beta " before the build date.
    ''' </summary>
    Private _appVersionBeta As Boolean = False
    ''' <summary>
    ''' Read by appBuild, which shows it in short-date form.
    ''' </summary>
    Private _appBuildDate As Date = #4/2/2009#
    '= Version string ===========================================================
    ' the version string deliberately does not match what's in 
    ' the assembly resources. Some of the installations are
    ' already on the street and I want to minimize confusion.
    '============================================================================
    Private _appVersion As String = "8.0"
    '= Major, minor and revision match those found in properties ================
    Private _appVersionMajor As Integer = 8
    Private _appVersionMinor As Integer = 0
    ''' <summary>
    ''' Major, minor and revision feed appVersionString, which is separate from the shorter
    ''' appVersion text used in the log header.
    ''' </summary>
    Private _appVersionRevision As Integer = 29
    ReadOnly Property appVersionMajor() As Integer
        Get
            Return _appVersionMajor
        End Get
    End Property
    ReadOnly Property appVersionMinor() As Integer
        Get
            Return _appVersionMinor
        End Get
    End Property
    ReadOnly Property appVersionRevision() As Integer
        Get
            Return _appVersionRevision
        End Get
    End Property
    ''' <summary>
    ''' Builds "major.minor.revision" each time it is read, which gives "8.0.29" with the values
    ''' above. ToString("") is the general format, so the revision prints as a plain number.
    ''' Assignments are discarded.
    ''' </summary>
    Property appVersionString() As String
        Get
            Dim sVersion As String = ""
            sVersion = "{0}.{1}.{2}"
            sVersion = String.Format(sVersion, _appVersionMajor.ToString, _appVersionMinor.ToString, _appVersionRevision.ToString(""))
            Return sVersion
        End Get
        Set(ByVal value As String)

        End Set
    End Property

    ''' <summary>
    ''' The Date-to-String conversion here uses the current culture.
    ''' </summary>
    Private _appBuild As String = _appBuildDate
    ''' <summary>
    ''' Points to the help file next to the running executable; the path is computed when the
    ''' instance is created.
    ''' </summary>
    Private _appHelpfile As String = Path.Combine(Path.GetDirectoryName(Windows.Forms.Application.ExecutablePath), "lorsarex.chm")
    Private _appLogFolder As String = ""

    ''' <summary>
    ''' Fixed web addresses that only the read-only Url and HomePage properties below expose.
    ''' </summary>
    Private _UrlHomepage As String = "http://www.brightfield.example"
    Private _UrlBlog As String = "http://blog.brightfield.example"
    Private _UrlEmail As String = "helpdesk@brightfield.example"
    Private _UrlFAQ As String = "http://www.brightfield.example/pa80faq.asp"
    Private _UrlUpgrade As String = "http://www.brightfield.example/pa80upgrade.asp"
    Private _UrlDownload As String = "http://www.brightfield.example/download.asp"
    Private _JimParcells As String = "http://www.codeproject.com/vb/net/VbNetExpTree.asp"
    Private _NickWaelti As String = "http://www.codeproject.com/vb/net/AlphaGradientPanel.asp"
    Private _AngelaMcArthur As String = "http://www.graphics-author.example"
    Private _HedleyMuscroft As String = "http://www.codeproject.com/KB/vista/Vista_TaskDialog_Wrapper.aspx"
    Private _KevinGre As String = "http://www.codeproject.com/KB/vista/TaskDialogWinForms.aspx"
    Private _FolderMarker As String = "http://www.foldermarker.com"
    Private _UrlRegsoftOrderForm As String = "https://secure.avangate.com/order/checkout.php?PRODS=YOUR_PRODUCT_ID&QTY=1&SRC=PA80"
    Private _UrlProductInfoPage As String = "http://www.brightfield.example/pa80.asp"
    Private _UrlFontsPage As String = "http://www.brightfield.example/fonts.asp"
    Private _UrlProductOrderForm As String = "http://www.brightfield.example/orderform.asp"
    Private _UrlPayPalOrderForm As String = "https://www.paypal.com/cgi-bin/webscr?amount=25.00&return=http%3A//www.brightfield.example/paypal-pa80.asp&item_name=Printer%27s+Apprentice+8.0+%28electronic+delivery%29&submit.x=12&submit.y=20&business=helpdesk%40brightfield.example&item_number=PA80&cmd=_xclick"
    Private _UrlGdiPrintPreviewBugLink As String = "http://connect.microsoft.com/VisualStudio/feedback/ViewFeedback.aspx?FeedbackID=96049"

    '= SETTINGS ===================================================================
    '=
    '= Discussion
    '=   comprised of settings.xml
    '=
    '==============================================================================
    Private _AdminSettings As New Settings(AdminSettingDefaults.Values, False, WelteRia.Settings.ConfigType.Admin)
    ''' <summary>
    ''' User settings, returned by the Settings property. The constructor reads NoisyDebug and
    ''' OptionCharacterSet from them and may write the character set back.
    ''' </summary>
    Private _Settings As New Settings(SettingDefaults.Values, True, WelteRia.Settings.ConfigType.User)

    '- cRegistration -
    Private _Registration As cRegistration = Nothing
    ''' <summary>
    ''' Snapshots taken in the constructor, so later changes inside _Registration do not show up
    ''' here; only IsRegistered can be overwritten from outside.
    ''' </summary>
    Private _bIsRegistered As Boolean = False
    Private _bIsExpired As Boolean = False

    '= PROPERTY SUPPORT VARIABLES =========================================
    '=
    '= Discussion
    '=   These property support variables are set up to
    '=   show how to hard code Relase date and expiration
    '=   instead of how we currently do it in the _Registration
    '=   class.
    '= 
    '=   We could set up dependent values as friend on this class
    '=   but instead we chose to include public read/write properties
    '=   to pass through to _Registration.
    '======================================================================
    Private _bExpires As Boolean = False
    ''' <summary>
    ''' The constructor pushes these two fields into _Registration before reading its flags, so the
    ''' cached expiry follows them.
    ''' </summary>
    Private _dExpDate As Date = #9/30/2099#
    '- End properties

    Private _NoisyDebug As Boolean = False

    '- PRINTER SETTINGS -
    Private _PrinterSettings As New PrinterSettings

    '- cVisualStyles -
    Private _VisualStyles As New cVisualStyles

    '- cFontGroup -
    Private _FontGroup As New cFontGroup

    '- Various system folders
    Private _SystemFontFolder As String = GetSystemFontFolder()
    ''' <summary>
    ''' These folder paths are resolved once, when the instance is created, and never refreshed;
    ''' cFontRegistry joins bare registry file names to SystemFontFolder.
    ''' </summary>
    Private _Windowsfolder As String = GetWindowsFolder()
    Private _SystemFolder As String = GetSystemFolder()

    Public Sub New()
        Dim nOptionCharset As Integer
        Dim sCharset As String
        ' _AdminSettings has already been built by its field initializer when it is passed in
        ' here.
        _Registration = New cRegistration(_AdminSettings)

        '= Force expiration and release for .expires =========================
        '=
        '- these might be hard code if needed -
        '============================================================================
        _Registration.ExpirationDate = _dExpDate
        ' Expiration is set before IsRegistered and IsExpired are read, because the cached flags
        ' are taken right after.
        _Registration.Expires = _bExpires
        _bIsRegistered = _Registration.IsRegistered
        _bIsExpired = _Registration.IsExpired

        '- Force log folder -
        _appLogFolder = Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData), Windows.Forms.Application.ProductName)
        ' Gives ApplicationData\<product name>\log. The folder is not created here; cLogger
        ' creates it when logging is enabled.
        _appLogFolder = Path.Combine(_appLogFolder, "log")

        '- set noisy debugging where desired -
        _NoisyDebug = _Settings.GetBool(SettingKey.NoisyDebug, False)

        ' A stored value of -1 is replaced by the character set mapped from the culture's ANSI
        ' code page, and that value is saved. Any exception in this block saves 0 instead,
        ' including one thrown while saving.
        nOptionCharset = _Settings.GetInt(SettingKey.OptionCharacterSet)
        Try
            sCharset = System.Globalization.CultureInfo.CurrentCulture.TextInfo.ANSICodePage.ToString
            If nOptionCharset = -1 Then
                nOptionCharset = mCharacterMap.MaptoCharacterSet(sCharset)
                _Settings.SetValue(SettingKey.OptionCharacterSet, nOptionCharset)
            End If
        Catch ex As Exception
            nOptionCharset = 0
            _Settings.SetValue(SettingKey.OptionCharacterSet, nOptionCharset)
        End Try
    End Sub
    '= PROPERTY ===================================================================
    '= 
    '= Discussion
    '=   Gets/Sets the current setting for debug messages
    '=
    '==============================================================================
    Property NoisyMessages() As Boolean
        Get
            ' Starts from the NoisyDebug user setting; cLogger.WriteLine checks it before showing
            ' a line marked noisy.
            Return _NoisyDebug
        End Get
        Set(ByVal value As Boolean)
            _NoisyDebug = value
        End Set
    End Property
    ReadOnly Property FontGroup() As cFontGroup
        Get
            Return _FontGroup
        End Get
    End Property
    ''' <summary>
    ''' Passes straight through to the font group's pPath.
    ''' </summary>
    Property FontGroupFolder() As String
        Get
            Return _FontGroup.pPath
        End Get
        Set(ByVal value As String)
            _FontGroup.pPath = value
        End Set
    End Property

    ReadOnly Property appLogFolder() As String
        Get
            Return _appLogFolder
        End Get
    End Property

    ''' <summary>
    ''' Returns the same cRegistration instance that the constructor built.
    ''' </summary>
    ReadOnly Property Registration() As cRegistration
        Get
            Return _Registration
        End Get
    End Property
    ''' <summary>
    ''' Setting this changes only the cached flag, not _Registration.
    ''' </summary>
    Property IsRegistered() As Boolean
        Get
            Return _bIsRegistered
        End Get
        Set(ByVal value As Boolean)
            _bIsRegistered = value
        End Set
    End Property
    ReadOnly Property IsExpired() As Boolean
        Get
            Return _bIsExpired
        End Get
    End Property

    ''' <summary>
    ''' Shows sMsg in a modal message box titled with appName only while NoisyMessages is on;
    ''' otherwise it returns at once.
    ''' </summary>
    Public Sub NoisyDebug(ByVal sMsg As String)
        If _NoisyDebug = False Then Exit Sub
        MsgBox(sMsg, MsgBoxStyle.Information Or MsgBoxStyle.OkOnly, appName)
    End Sub

    ReadOnly Property appProducer() As String
        Get
            Return _appProducer
        End Get
    End Property
    ReadOnly Property AngelaMcArthurHomePage() As String
        Get
            Return _AngelaMcArthur
        End Get
    End Property
    ReadOnly Property NickWaeltiHomePage() As String
        Get
            Return _NickWaelti
        End Get
    End Property
    ReadOnly Property KevinGreHomePage() As String
        Get
            Return _KevinGre
        End Get
    End Property
    ReadOnly Property HedleyMuscroftHomePage() As String
        Get
            Return _HedleyMuscroft
        End Get
    End Property
    ReadOnly Property FolderMarkerHomepage() As String
        Get
            Return _FolderMarker
        End Get
    End Property
    ReadOnly Property JimParcellsHomePage() As String
        Get
            Return _JimParcells
        End Get
    End Property

    ReadOnly Property UrlCompanyHomePage() As String
        Get
            Return _UrlHomepage
        End Get
    End Property
    ReadOnly Property UrlCompanyBlog() As String
        Get
            Return _UrlBlog
        End Get
    End Property
    ReadOnly Property UrlCompanyDownloadPage() As String
        Get
            Return _UrlDownload
        End Get
    End Property
    ReadOnly Property UrlProductFaqPage() As String
        Get
            Return _UrlFAQ
        End Get
    End Property
    ReadOnly Property UrlEmail() As String
        Get
            Return _UrlEmail
        End Get
    End Property
    ReadOnly Property UrlRegsoftOrderForm() As String
        Get
            Return _UrlRegsoftOrderForm
        End Get
    End Property
    ReadOnly Property UrlProductOrderForm() As String
        Get
            Return _UrlProductOrderForm
        End Get
    End Property
    ReadOnly Property UrlProductInfoPage() As String
        Get
            Return _UrlProductInfoPage
        End Get
    End Property
    ReadOnly Property UrlPayPalOrderForm() As String
        Get
            Return _UrlPayPalOrderForm
        End Get
    End Property
    ReadOnly Property UrlUpgradeInfo() As String
        Get
            Return _UrlUpgrade
        End Get
    End Property
    ReadOnly Property UrlFontsPage As String
        Get
            Return _UrlFontsPage
        End Get
    End Property
    ''' <summary>
    ''' Declared without an As clause, so it returns Object rather than String.
    ''' </summary>
    ReadOnly Property UrlGdiPrintPreviewBugLink()
        Get
            Return _UrlGdiPrintPreviewBugLink
        End Get
    End Property

    Property appName() As String
        Get
            Return _appName
        End Get
        Set(ByVal Value As String)
            _appName = Value
        End Set
    End Property
    Property appTag() As String
        Get
            Return _appTag
        End Get
        Set(ByVal Value As String)
            _appTag = Value
        End Set
    End Property
    Property appVersion() As String
        Get
            Return _appVersion
        End Get
        Set(ByVal Value As String)
            _appVersion = Value
        End Set
    End Property
    Property appBuild() As String
        Get
            ' Built on each read: appVersionString, a space, "Beta " when _appVersionBeta is set,
            ' then "-" and the build date in short-date form, for example "8.0.29 -" followed by
            ' the date.
            Dim sBuild As String = ""
            sBuild = appVersionString & " "
            If _appVersionBeta = True Then
                sBuild = sBuild & "Beta "
            End If
            sBuild = sBuild & "-" & _appBuildDate.ToShortDateString
            Return sBuild
        End Get
        Set(ByVal Value As String)
            _appBuild = Value
        End Set
    End Property
    Property appCompany() As String
        Get
            Return _appCompany
        End Get
        Set(ByVal Value As String)
            _appCompany = Value
        End Set
    End Property
    Property appCopyright() As String
        Get
            Return _appCopyright
        End Get
        Set(ByVal Value As String)
            _appCopyright = Value
        End Set
    End Property
    Property appHelpFile() As String
        Get
            Return _appHelpfile
        End Get
        Set(ByVal Value As String)
            _appHelpfile = Value
        End Set
    End Property

    ''' <summary>
    ''' User-level settings; AdminSettings returns the admin-level instance.
    ''' </summary>
    ReadOnly Property Settings() As Settings
        Get
            Return _Settings
        End Get
    End Property
    ReadOnly Property AdminSettings() As Settings
        Get
            Return _AdminSettings
        End Get
    End Property
    ReadOnly Property VisualStyles() As cVisualStyles
        Get
            Return _VisualStyles
        End Get
    End Property
    ''' <summary>
    ''' cFontRegistry reads this to complete registry values that are bare file names.
    ''' </summary>
    ReadOnly Property SystemFontFolder() As String
        Get
            Return _SystemFontFolder
        End Get
    End Property
    ReadOnly Property WindowsFolder() As String
        Get
            Return _Windowsfolder
        End Get
    End Property
    ReadOnly Property SystemFolder() As String
        Get
            Return _SystemFolder
        End Get
    End Property

    ''' <summary>
    ''' Shared printer configuration; callers may replace the whole object.
    ''' </summary>
    Property PrinterSettings() As PrinterSettings
        Get
            Return _PrinterSettings
        End Get
        Set(ByVal value As PrinterSettings)
            _PrinterSettings = value
        End Set
    End Property

End Class
End Namespace
