' Holds application-wide state that the rest of the program reads through properties: fixed
' product text, version numbers, prices, web links, shared settings, registration flags, folder
' paths, printer settings and helper objects. The constructor builds these in a fixed order.
' Settings come first because later steps read them, followed by folders, printer settings, visual
' styles, registration, the log path, the character set, Unicode subranges, the font registry, the
' type kit, the platform constant and an internet check. The font indexer is not built there;
' mInitFontIndex must be called afterwards, and pFontIndexIsOpen reports whether that call
' succeeded. Coupon fields, set directly or through ActivePromotion, drive appPrice, appCouponText
' and both order-form URLs by way of appCouponRunning.
Imports lorsarex.svcBRALEREL

Namespace lorsarex
Public Class cGlobal

    'Version Info
    Private _appVersionBeta As Boolean = False
    ''' <summary>
    ''' Build date that appBuild formats with ToShortDateString, so its text follows the current
    ''' culture.
    ''' </summary>
    Private _appBuildDate As DateTime = #5/28/2019#
    Private _appVersion As String = "8.2"
    Private _appVersionMajor As Integer = 8
    Private _appVersionMinor As Integer = 2
    Private _appVersionRevision As Integer = 40
    Private _appVersionBuild As Integer = 1

    ''' <summary>
    ''' Optional brand text; when it is non-empty, appBuild appends it after a slash.
    ''' </summary>
    Private _appUserBrand As String = ""
    Private _appName As String = "Printer’s Apprentice"
    Private _appNameVersion As String = "Printer’s Apprentice 8.2"
    Private _appTag As String = "Font Management Software for Microsoft Windows"

    'special edition
    Private _appSpecialEdition As Boolean = False
    ''' <summary>
    ''' The special-edition fields are exposed read-only, and nothing in this class changes them
    ''' after initialisation.
    ''' </summary>
    Private _appSpecialEditionTag As String = ""
    Private _appSpecialEditionUpgradeURL As String = ""
    Private _appSpecialEditionUpgradeMenuText As String = ""
    Private _appSpecialEditionUser As String = ""

    'coupon code
    Private _appCouponPrice As Decimal = New Decimal(11.99)
    ''' <summary>
    ''' These coupon fields form the default promotion. appCouponRunning treats it as active only
    ''' while the code is non-empty, the price is above zero and the current time is not past
    ''' _appCouponExpires. ActivePromotion overwrites all four.
    ''' </summary>
    Private _appCouponExpires As Date = #6/30/2011#
    Private _appCouponCode As String = "PA810611"
    Private _appCouponText As String = "Special 50% off price expires Thursday, June 30, 2011. Order today!"
    Private _appCopyright As String = "Copyright © 2019 by Nimbus Type Labs"
    Private _appCompany As String = "Nimbus Type Labs"
    Private _appDeveloper As String = "Alex R. Sample"
    Private _appProducer As String = "Produced by Alex R. Sample & Nimbus Type Labs"
    Private _appBuild As String = _appBuildDate
    ''' <summary>
    ''' The help file path is built from the folder holding the running executable, so it follows
    ''' the program wherever it is installed.
    ''' </summary>
    Private _appHelpfile As String = System.IO.Path.Combine(System.IO.Path.GetDirectoryName(System.Windows.Forms.Application.ExecutablePath), "lorsarex.chm")
    ''' <summary>
    ''' Base price that appPrice returns whenever no coupon is running.
    ''' </summary>
    Private _appPrice As Decimal = 24.99
    ''' <summary>
    ''' Left empty here and filled in by the constructor.
    ''' </summary>
    Private _appLogFolder As String = ""
    Private _UrlHomepage As String = "http://www.nimbustype.example"
    Private _UrlBlog As String = "http://blog.nimbustype.example"
    Private _UrlTwitter As String = "https://www.twitter.com/nimbustypelabs"
    Private _UrlEmail As String = "helpdesk@nimbustype.example"
    Private _UrlFAQ As String = "http://www.nimbustype.example/pa80faq.aspx"
    Private _UrlUpgrade As String = "http://www.nimbustype.example/pa80upgrade.aspx"
    Private _UrlDownload As String = "http://www.nimbustype.example/downloads.aspx"

    Private _HedleyMuscroft As String = "http://www.codeproject.com/KB/vista/Vista_TaskDialog_Wrapper.aspx"
    Private _KevinGre As String = "http://www.codeproject.com/KB/vista/TaskDialogWinForms.aspx"
    Private _JimParcells As String = "http://www.codeproject.com/vb/net/VbNetExpTree.asp"
    Private _NickWaelti As String = "http://www.codeproject.com/vb/net/AlphaGradientPanel.asp"
    Private _AngelaMcArthur As String = "http://www.graphics-author.example"
    Private _FolderMarker As String = "http://www.foldermarker.com"
    ''' <summary>
    ''' Format template whose {0} placeholder receives the version string with its dots removed, in
    ''' UrlRegsoftOrderForm.
    ''' </summary>
    Private _UrlRegsoftOrderForm As String = "https://secure.2checkout.com/order/checkout.php?PRODS=PRODUCT_ID&CART=2&QTY=1&SRC=PA{0}"
    Private _UrlProductInfoPage As String = "http://www.nimbustype.example/pa80.aspx"
    Private _UrlFontsPage As String = "http://www.nimbustype.example/fonts.aspx"
    Private _UrlProductOrderForm As String = "http://www.nimbustype.example/orderform.aspx"
    ''' <summary>
    ''' Format template whose {0} placeholder receives the current price with two decimals, in
    ''' UrlPayPalOrderForm.
    ''' </summary>
    Private _UrlPayPalOrderForm As String = "https://www.paypal.com/cgi-bin/webscr?amount={0}&return=http%3A//www.nimbustype.example/paypal-pa80.aspx&item_name=Printer%27s+Apprentice+8.2+%28electronic+delivery%29&submit.x=12&submit.y=20&business=helpdesk%40nimbustype.example&item_number=PA82&cmd=_xclick"
    Private _UrlGdiPrintPreviewBugLink As String = "http://connect.microsoft.com/VisualStudio/feedback/ViewFeedback.aspx?FeedbackID=96049"
    Private _urlRecoverLicense As String = "http://www.nimbustype.example/regcoderequest.aspx"

    'holds the admin settings
    Private _AdminSettings As Settings = Nothing
    ''' <summary>
    ''' User settings. The constructor and mInitFontIndex write values back into them for the
    ''' character set and the index folder list, while _AdminSettings is only read here.
    ''' </summary>
    Private _Settings As Settings = Nothing
    Private _FontRegistry As cFontRegistry = Nothing
    Private _TypeKit As cTypeKit = Nothing

    Private _Registration As cRegistration = Nothing
    ''' <summary>
    ''' Cached from _Registration at construction. Later changes to the registration object do not
    ''' reach these flags; only assigning IsRegistered changes the first one.
    ''' </summary>
    Private _bIsRegistered As Boolean = False
    Private _bIsExpired As Boolean = False
    Private _bExpires As Boolean = False
    ''' <summary>
    ''' Passed to the registration object in the constructor together with _bExpires, before its
    ''' flags are read.
    ''' </summary>
    Private _dExpDate As System.DateTime = #9/30/2099#

    ''' <summary>
    ''' Loaded from the NoisyDebug setting in the constructor, defaulting to False, and checked by
    ''' the NoisyDebug method before it shows anything.
    ''' </summary>
    Private _NoisyDebug As Boolean = False
    Private _ActivePromotion As cPromotion = Nothing

    Private _PrinterSettings As Printing.PrinterSettings = Nothing
    Private _VisualStyles As cVisualStyles = Nothing

    ''' <summary>
    ''' Created along with this object, so its pPath is already available when mInitFontIndex builds
    ''' the default folder list.
    ''' </summary>
    Private _FontGroup As New cFontGroup

    Private _SystemFonts As lorsarex.cSystemFonts = Nothing

    Private _FontIndexer As lorsarex.fontindex.cFontIndexer = Nothing
    Private _FontIndexOptions As lorsarex.fontindex.cFontIndexOptions = Nothing
    ''' <summary>
    ''' Stays False until mInitFontIndex completes every step without an exception.
    ''' </summary>
    Private _FontIndexIsOpen As Boolean = False 'need the opportunity to check validity

    Private _HasInternet As Boolean = False
    ''' <summary>
    ''' Only a default; the constructor replaces it with the value from GetOsConstant.
    ''' </summary>
    Private _OsPlatform As eIconStyle = eIconStyle.Windows10

    Private _WindowsDrive As String = Nothing
    Private _SystemFontFolder As String = Nothing
    Private _Windowsfolder As String = Nothing
    Private _SystemFolder As String = Nothing
    Private _UserFontFolder As String = Nothing

    ''' <summary>
    ''' Filled once in the constructor. pUnicodeSubrangeList returns this same list instance, so all
    ''' callers share it.
    ''' </summary>
    Private _UnicodeSubrange As List(Of cUnicodeSubRange)
    Private _ToolStripRenderer_Flat As cToolStripRenderer_Flat = Nothing

    Public Sub New()
        Dim bRes As Boolean = False
        Dim sVer As String = ""

        'load the admin (fixed) settings for this application
        _AdminSettings = New Settings(AdminSettingDefaults.Values, False, lorsarex.Settings.ConfigType.Admin)
        _Settings = New Settings(SettingDefaults.Values, True, lorsarex.Settings.ConfigType.User)

        'setup a few system folders
        _SystemFontFolder = modSystem.GetSystemFontFolder()
        _UserFontFolder = modSystem.GetUserFontFolder()
        _Windowsfolder = modSystem.GetWindowsFolder()
        _SystemFolder = modSystem.GetSystemFolder()
        _WindowsDrive = modSystem.GetWindowsDrive()

        'get this out of the way
        _PrinterSettings = New Printing.PrinterSettings

        'setup visual styles class
        _VisualStyles = New lorsarex.cVisualStyles

        'setup registration class
        _Registration = New lorsarex.cRegistration(_AdminSettings)
        ' The expiry date and flag are assigned before IsRegistered and IsExpired are read, so the
        ' cached flags are taken from an already configured registration object.
        _Registration.ExpirationDate = _dExpDate
        _Registration.Expires = _bExpires
        _bIsRegistered = _Registration.IsRegistered
        _bIsExpired = _Registration.IsExpired

        'log directory
        _appLogFolder = System.IO.Path.Combine(System.Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData), Application.ProductName)
        _appLogFolder = System.IO.Path.Combine(_appLogFolder, "log")

        _NoisyDebug = _Settings.GetBool(SettingKey.NoisyDebug, False)

        ' A stored value of -1 marks the character set as not yet chosen. Only in that case is it
        ' derived from the current culture's ANSI code page and saved, so an earlier choice is
        ' kept.
        Dim nCharacterSet As Integer = _Settings.GetInt(SettingKey.OptionCharacterSet)
        Try
            Dim sANSI As String = System.Globalization.CultureInfo.CurrentCulture.TextInfo.ANSICodePage.ToString
            If nCharacterSet = -1 Then
                'initialize it to system default
                nCharacterSet = mCharacterMap.MaptoCharacterSet(sANSI)
                _Settings.SetValue(SettingKey.OptionCharacterSet, nCharacterSet)
            End If
        Catch ex As Exception
            ' If reading the code page, mapping it or saving it throws, the setting is forced to 0
            ' and saved, even when a value was already stored.
            nCharacterSet = 0
            _Settings.SetValue(SettingKey.OptionCharacterSet, nCharacterSet)
        End Try

        _UnicodeSubrange = mCharacterMap.LoadUnicodeSubRangeList
        _FontRegistry = New cFontRegistry
        _TypeKit = New cTypeKit

        _OsPlatform = fontindex.modUI.GetOsConstant()
        ' The connection is checked once per construction, and any exception counts as no
        ' connection. HasInternet keeps returning this snapshot afterwards.
        Try
            _HasInternet = bralerel.WebServices.modWebServices.CheckInternetConnection
        Catch ex As Exception
            _HasInternet = False
        End Try

    End Sub

    ''' <summary>
    ''' Must be called after construction to set up the font indexer and its options. Any exception
    ''' leaves pFontIndexIsOpen False, and objects created before the failure stay assigned.
    ''' </summary>
    Public Sub mInitFontIndex()

        Dim sDefaultIndexFolder As String = ""

        ' The default index folders form a comma-separated pair: the system font folder first,
        ' then the font group folder.
        sDefaultIndexFolder = modSystem.GetSystemFontFolder() & "," & _FontGroup.pPath

        Try
            _FontIndexer = New lorsarex.fontindex.cFontIndexer(True)
            _FontIndexOptions = New lorsarex.fontindex.cFontIndexOptions
            ' The font group folder is copied into the options only here, so changing
            ' FontGroupFolder later does not update them.
            _FontIndexOptions.pFontGroupsFolder = _FontGroup.pPath

            ' The default is written only when the stored list is empty, so a list the user has
            ' edited survives later calls.
            If _Settings.GetString(SettingKey.IndexFolderListCSV).Length = 0 Then
                _Settings.SetValue(SettingKey.IndexFolderListCSV, sDefaultIndexFolder)
            End If

            _FontIndexOptions.pRefreshIndexOnAppStart = _Settings.GetBool(SettingKey.IndexRefreshOnStartup, True)
            _FontIndexOptions.pFolderListCSV = _Settings.GetString(SettingKey.IndexFolderListCSV)
            ' The indexer's folder list is read from the options only after the CSV has been
            ' assigned to them on the line before.
            _FontIndexer.pFolderList = _FontIndexOptions.pFolderList
            _FontIndexIsOpen = True
        Catch ex As Exception
            _FontIndexIsOpen = False
        End Try
    End Sub

    ''' <summary>
    ''' Created on first read and reused afterwards, so cSystemFonts is built only if some caller
    ''' asks for it.
    ''' </summary>
    Public ReadOnly Property pSystemFonts As cSystemFonts
        Get
            If _SystemFonts Is Nothing Then
                _SystemFonts = New cSystemFonts()
            End If
            Return _SystemFonts
        End Get
    End Property

    Public ReadOnly Property pUnicodeSubrangeList As List(Of cUnicodeSubRange)
        Get
            Return _UnicodeSubrange
        End Get
    End Property

    Public ReadOnly Property pOsPlatform As eIconStyle
        Get
            Return _OsPlatform
        End Get
    End Property

    Public Property ActivePromotion As cPromotion
        Get
            Return _ActivePromotion
        End Get
        Set(ByVal value As cPromotion)
            ' Assigning Nothing is ignored and leaves the previous promotion and coupon values in
            ' place. Any other promotion overwrites the coupon code, expiry, price and text, which
            ' then drive appPrice and the order URLs.
            If IsNothing(value) Then Exit Property
            _ActivePromotion = value
            _appCouponCode = _ActivePromotion.CouponCode
            _appCouponExpires = _ActivePromotion.EndDate
            _appCouponPrice = _ActivePromotion.CouponPrice
            _appCouponText = _ActivePromotion.CouponText
        End Set
    End Property

    Public ReadOnly Property HasInternet As Boolean
        Get
            Return _HasInternet
        End Get
    End Property

    Public ReadOnly Property appIsSpecialEdition() As Boolean
        Get
            Return _appSpecialEdition
        End Get
    End Property

    Public ReadOnly Property appSpecialEditionTag() As String
        Get
            Return _appSpecialEditionTag
        End Get
    End Property

    Public ReadOnly Property appSpecialEditionUser() As String
        Get
            Return _appSpecialEditionUser
        End Get
    End Property

    Public ReadOnly Property appSpecialEditionUpgradeURL() As String
        Get
            Return _appSpecialEditionUpgradeURL
        End Get
    End Property

    Public ReadOnly Property appSpecialEditionUpgradeMenuText() As String
        Get
            Return _appSpecialEditionUpgradeMenuText
        End Get
    End Property

    Public ReadOnly Property appPrice() As Decimal
        Get
            ' Returns the coupon price while appCouponRunning is true, and the base price
            ' otherwise.
            If appCouponRunning Then
                Return _appCouponPrice
            Else
                Return _appPrice
            End If
        End Get
    End Property

    Public ReadOnly Property appPriceString() As String
        Get
            ' Example: a price of 24.99 gives "$24.99". F2 always shows two decimals, using the
            ' decimal separator of the current culture.
            Return "$" & appPrice.ToString("F2")
        End Get
    End Property

    Public Property appCouponPrice() As Decimal
        Get
            Return _appCouponPrice
        End Get
        Set(ByVal Value As Decimal)
            _appCouponPrice = Value
        End Set
    End Property

    Public Property appCouponExpires() As DateTime
        Get
            Return _appCouponExpires
        End Get
        Set(ByVal Value As DateTime)
            _appCouponExpires = Value
        End Set
    End Property

    Public Property appCouponCode() As String
        Get
            Return _appCouponCode
        End Get
        Set(ByVal Value As String)
            _appCouponCode = Value
        End Set
    End Property

    Public Property appCouponText() As String
        Get
            Dim sTextPriceHold As String = ""
            ' Returns an empty string whenever no coupon is running, so callers can show the
            ' result without checking first. The setter stores its text either way.
            If appCouponRunning Then
                sTextPriceHold = _appCouponText
            End If
            Return sTextPriceHold
        End Get
        Set(ByVal Value As String)
            _appCouponText = Value
        End Set
    End Property

    Public ReadOnly Property appCouponRunning() As Boolean
        Get
            ' All three conditions must hold, so a coupon priced at 0 never runs even before its
            ' expiry. And does not short-circuit, so every term is evaluated.
            Return (_appCouponCode.Length > 0) And (_appCouponPrice > 0) And Date.Now <= _appCouponExpires
        End Get
    End Property

    ReadOnly Property CpuIdentifier() As String
        Get
            Return System.Environment.GetEnvironmentVariable("PROCESSOR_IDENTIFIER")
        End Get
    End Property

    ReadOnly Property CpuArchitecture() As String
        Get
            Return System.Environment.GetEnvironmentVariable("PROCESSOR_ARCHITECTURE")
        End Get
    End Property

    ReadOnly Property CpuIsAMD64() As Boolean
        Get
            ' An exact, case-sensitive match against the environment variable's value.
            Return System.Environment.GetEnvironmentVariable("PROCESSOR_ARCHITECTURE") = "AMD64"
        End Get
    End Property

    ReadOnly Property CpuIs64Bit() As Boolean
        Get
            Dim sBit As String = System.Environment.GetEnvironmentVariable("PROCESSOR_ARCHITECTURE")
            ' True for any architecture name containing "64", such as "AMD64"; "x86" gives False.
            Return sBit.IndexOf("64") > -1
        End Get
    End Property

    ReadOnly Property pFontIndexer() As fontindex.cFontIndexer
        Get
            Return _FontIndexer
        End Get
    End Property

    ReadOnly Property pFontIndexOptions() As fontindex.cFontIndexOptions
        Get
            Return _FontIndexOptions
        End Get
    End Property

    ReadOnly Property pFontRegistry() As cFontRegistry
        Get
            Return _FontRegistry
        End Get
    End Property

    ReadOnly Property pTypeKit() As cTypeKit
        Get
            Return _TypeKit
        End Get
    End Property

    Public ReadOnly Property appVersionMajor() As Integer
        Get
            Return _appVersionMajor
        End Get
    End Property

    Public ReadOnly Property appVersionMinor() As Integer
        Get
            Return _appVersionMinor
        End Get
    End Property

    Public ReadOnly Property appVersionRevision() As Integer
        Get
            Return _appVersionRevision
        End Get
    End Property

    Public ReadOnly Property appVersionBuild() As Integer
        Get
            Return _appVersionBuild
        End Get
    End Property

    Public ReadOnly Property appVersionString() As String
        Get
            Dim sVersion As String = ""
            sVersion = "{0}.{1}.{2}.{3}"
            sVersion = String.Format(sVersion, _appVersionMajor.ToString, _appVersionMinor.ToString, _appVersionRevision.ToString, _appVersionBuild.ToString)
            Return sVersion
        End Get
    End Property

    Public ReadOnly Property appVersionStringShort() As String
        Get
            Dim sVersion As String = ""
            sVersion = "{0}.{1}.{2}"
            sVersion = String.Format(sVersion, _appVersionMajor.ToString, _appVersionMinor.ToString, _appVersionRevision.ToString)
            Return sVersion
        End Get
    End Property

    Public Property NoisyMessages() As Boolean
        Get
            Return (_NoisyDebug)
        End Get
        Set(ByVal value As Boolean)
            ' Changes the flag only for the current session; the setting itself is not written
            ' back.
            _NoisyDebug = value
        End Set
    End Property

    ReadOnly Property FontGroup() As cFontGroup
        Get
            Return _FontGroup
        End Get
    End Property

    Public Property FontGroupFolder() As String
        Get
            ' Reads and writes the path on the shared _FontGroup object, so FontGroup.pPath always
            ' shows the same value.
            Return _FontGroup.pPath
        End Get
        Set(ByVal value As String)
            _FontGroup.pPath = value
        End Set
    End Property

    Public ReadOnly Property appLogFolder() As String
        Get
            Return _appLogFolder
        End Get
    End Property

    Public ReadOnly Property Registration() As cRegistration
        Get
            Return _Registration
        End Get
    End Property

    Public Property IsRegistered() As Boolean
        Get
            Return _bIsRegistered
        End Get
        Set(ByVal value As Boolean)
            ' Changes only the cached flag; _Registration itself is not touched.
            _bIsRegistered = value
        End Set
    End Property

    Public ReadOnly Property IsExpired() As Boolean
        Get
            Return _bIsExpired
        End Get
    End Property

    Public ReadOnly Property appProducer() As String
        Get
            Return _appProducer
        End Get
    End Property

    Public ReadOnly Property KevinGreHomePage() As String
        Get
            Return _KevinGre
        End Get
    End Property

    Public ReadOnly Property JimParcellsHomePage() As String
        Get
            Return _JimParcells
        End Get
    End Property

    Public ReadOnly Property NickWaeltiHomePage() As String
        Get
            Return _NickWaelti
        End Get
    End Property

    Public ReadOnly Property AngelaMcArthurHomePage() As String
        Get
            Return _AngelaMcArthur
        End Get
    End Property

    Public ReadOnly Property HedleyMuscroftHomePage() As String
        Get
            Return _HedleyMuscroft
        End Get
    End Property

    Public ReadOnly Property FolderMarkerHomepage() As String
        Get
            Return _FolderMarker
        End Get
    End Property

    Public ReadOnly Property UrlCompanyHomePage() As String
        Get
            Return _UrlHomepage
        End Get
    End Property

    Public ReadOnly Property UrlCompanyBlog() As String
        Get
            Return _UrlBlog
        End Get
    End Property

    Public ReadOnly Property UrlRecoverLicenseKey
        Get
            Return _urlRecoverLicense
        End Get
    End Property

    Public ReadOnly Property UrlCompanyTwitter() As String
        Get
            Return _UrlTwitter
        End Get
    End Property

    Public ReadOnly Property UrlCompanyDownloadPage() As String
        Get
            Return _UrlDownload
        End Get
    End Property

    Public ReadOnly Property UrlProductFaqPage() As String
        Get
            Return _UrlFAQ
        End Get
    End Property

    Public ReadOnly Property UrlEmail() As String
        Get
            Return _UrlEmail
        End Get
    End Property

    Public ReadOnly Property UrlEmailLink() As String
        Get
            Dim sUrlEmailLink As String = "mailto:{0}"
            ' Wraps the support address in a mailto: link.
            sUrlEmailLink = String.Format(sUrlEmailLink, _UrlEmail)
            Return sUrlEmailLink
        End Get
    End Property

    Public ReadOnly Property UrlRegsoftOrderForm() As String
        Get
            Dim sUrl As String = _UrlRegsoftOrderForm
            Dim sAppVersion As String = appVersionString
            sAppVersion = sAppVersion.Replace(".", "")
            sUrl = String.Format(sUrl, sAppVersion)
            If appCouponRunning Then sUrl &= "&COUPON=" & _appCouponCode
            Return sUrl
        End Get
    End Property

    Public ReadOnly Property UrlProductOrderForm() As String
        Get
            Return _UrlProductOrderForm
        End Get
    End Property

    Public ReadOnly Property UrlProductInfoPage() As String
        Get
            Return _UrlProductInfoPage
        End Get
    End Property

    Public ReadOnly Property UrlPayPalOrderForm() As String
        Get
            Dim sUrl As String = _UrlPayPalOrderForm
            ' Uses appPrice, so the amount is the coupon price while a coupon runs and the base
            ' price otherwise.
            sUrl = String.Format(sUrl, appPrice.ToString("F2"))
            Return sUrl
        End Get
    End Property

    Public ReadOnly Property UrlUpgradeInfo() As String
        Get
            Return _UrlUpgrade
        End Get
    End Property

    Public ReadOnly Property UrlFontsPage() As String
        Get
            Return _UrlFontsPage
        End Get
    End Property

    Public ReadOnly Property UrlGdiPrintPreviewBugLink()
        Get
            Return _UrlGdiPrintPreviewBugLink
        End Get
    End Property

    Public ReadOnly Property appName() As String
        Get
            Return _appName
        End Get
    End Property

    Public ReadOnly Property appNameVersion() As String
        Get
            Return _appNameVersion
        End Get
    End Property

    Public Property appTag() As String
        Get
            Return _appTag
        End Get
        Set(ByVal Value As String)
            _appTag = Value
        End Set
    End Property

    Public Property appVersion() As String
        Get
            Return _appVersion
        End Get
        Set(ByVal Value As String)
            _appVersion = Value
        End Set
    End Property

    Public ReadOnly Property appVersionIsBeta()
        Get
            Return _appVersionBeta
        End Get
    End Property

    Public Property appBuild() As String
        Get
            Dim appBuildStringHold As String = ""
            appBuildStringHold = appVersionString & " "
            If _appVersionBeta Then
                appBuildStringHold &= "Beta "
            End If
            appBuildStringHold &= "- " & _appBuildDate.ToShortDateString
            If _appUserBrand.Length > 0 Then
                appBuildStringHold &= "/" & _appUserBrand
            End If

            Return appBuildStringHold
        End Get
        Set(ByVal Value As String)
            _appBuild = Value
        End Set
    End Property

    Public Property appCompany() As String
        Get
            Return _appCompany
        End Get
        Set(ByVal Value As String)
            _appCompany = Value
        End Set
    End Property

    Public Property appCopyright() As String
        Get
            Return _appCopyright
        End Get
        Set(ByVal Value As String)
            _appCopyright = Value
        End Set
    End Property

    Public ReadOnly Property Settings() As Settings
        Get
            Return _Settings
        End Get
    End Property

    Public ReadOnly Property AdminSettings() As Settings
        Get
            Return _AdminSettings
        End Get
    End Property

    Public ReadOnly Property VisualStyles() As cVisualStyles
        Get
            Return _VisualStyles
        End Get
    End Property

    Public ReadOnly Property SystemFontFolder() As String
        Get
            Return _SystemFontFolder
        End Get
    End Property

    Public ReadOnly Property UserFontFolder() As String
        Get
            Return _UserFontFolder
        End Get
    End Property

    Public ReadOnly Property WindowsFolder() As String
        Get
            Return _Windowsfolder
        End Get
    End Property

    Public ReadOnly Property SystemFolder() As String
        Get
            Return _SystemFolder
        End Get
    End Property

    Public Property PrinterSettings() As System.Drawing.Printing.PrinterSettings
        Get
            Return _PrinterSettings
        End Get
        Set(ByVal value As System.Drawing.Printing.PrinterSettings)
            _PrinterSettings = value
        End Set
    End Property

    Public Property appHelpFile() As String
        Get
            Return _appHelpfile
        End Get
        Set(ByVal value As String)
            _appHelpfile = value
        End Set
    End Property

    Public ReadOnly Property pFontIndexIsOpen() As Boolean
        Get
            Return _FontIndexIsOpen
        End Get
    End Property


    Public Sub NoisyDebug(ByVal sMsg As String)
        ' Shows a message box titled with appName only while the noisy flag is set; otherwise the
        ' message is dropped.
        If Not _NoisyDebug Then Exit Sub
        MsgBox(sMsg, vbInformation, appName)
    End Sub

    ReadOnly Property ToolStrip_RendererFlat() As cToolStripRenderer_Flat
        Get
            ' Created on first read, after which the same renderer instance is returned.
            If _ToolStripRenderer_Flat Is Nothing Then
                _ToolStripRenderer_Flat = New cToolStripRenderer_Flat
            End If
            Return _ToolStripRenderer_Flat
        End Get
    End Property

End Class
End Namespace
