' Displays a header panel for one selected font family: its name, a link to the font file or to
' the app that manages it, an install-status line with an icon, a system-font marker and an action
' link. Assigning pFontFamily rebuilds every part of the panel from the family's install status
' and its TypeKit, Store and current-user flags, then calls mAdjustLayout to lay out the status
' row. _DPI stays at 96 until the Load handler reads the real value, so a family assigned before
' Load is drawn with the unscaled icon. Clicks on the action link are passed to the host through
' eTitlePanelActionClick along with the family's nListViewIndex. Clicks on the path link are
' handled inside the panel by launching Creative Cloud, Windows Settings or Explorer.
Imports System.IO

Namespace lorsarex
Public Class ctlFontTitlePanel

    Public Enum eTitlePanelActionClickArgument
        ActionInstall
        ActionUninstall
        LaunchCreativeCloud
        LaunchWindowsSettings
        LaunchControlPanel
    End Enum
    ''' <summary>
    ''' pListviewIndex is always the current family's nListViewIndex, so the host can find the
    ''' matching row in its list view.
    ''' </summary>
    Public Event eTitlePanelActionClick(ByVal pAction As eTitlePanelActionClickArgument, ByVal pListviewIndex As Integer)

    ''' <summary>
    ''' Holds Nothing while no font is selected. In that state the action link has no links and is
    ''' hidden, so lnkAction_LinkClicked cannot fire while this is Nothing.
    ''' </summary>
    Private _FontFamily As cFontFamily
    Private _MapID As eCharacterMap = eCharacterMap.western_1252
    Private _CharacterSet As eCharacterSet = eCharacterSet.ANSI_CHARSET
    Private _UnicodeSubRange As Integer = 0
    ''' <summary>
    ''' 96 selects the unscaled icon path in the pFontFamily setter. The Load handler replaces it
    ''' with the control's vertical DPI.
    ''' </summary>
    Private _DPI As Integer = 96

    Public Sub New()

        InitializeComponent()
        ' Labels start empty so the designer text never shows before a family is assigned.
        Me.lblFontName.Text = ""
        Me.lblPath.Text = ""
        Me.lnkStatus.Text = ""

    End Sub

    Public Property pFontFamily() As cFontFamily
        Get
            Return Me._FontFamily
        End Get
        Set(ByVal value As cFontFamily)

            Dim mLocalFilePath As String = ""
            Dim mLocalFolder As String = ""
            Dim mLocalFilename As String = ""
            Dim mPathTemplate As String = "{0}   {1}"
            Dim mStatus As String = ""
            ' Every cIcons lookup in this setter uses this one style, so all icons on the panel
            ' match.
            Dim mIconStyle As eIconStyle = GetIconStyle()
            Dim mActionText As String = ""
            Dim mStatusActionText As String = ""
            Dim mStartPosition As Integer
            Dim mLength As Integer
            Dim mLinkData As String = ""
            Dim mActionTip As String = ""
            Dim mWinLogo16 As Image = Nothing
            Dim mWinLogo256 As Image = Nothing
            Dim mTypeKit256 As Image = Nothing
            Dim mTypeKit16 As Image = Nothing
            Dim mMSStore256 As Image = Nothing
            Dim mMSStore16 As Image = Nothing
            Dim mActionHasLink As Boolean = False

            ' Loaded here for the Nothing branch. They are loaded again further down because the
            ' DPI branch reuses these variables for font-type icons.
            mWinLogo256 = cIcons.GetIcon(cIcons.eIcon.WindowsLogo, mIconStyle, cIcons.eSize.s256)
            mWinLogo16 = cIcons.GetIcon(cIcons.eIcon.WindowsLogo, mIconStyle, cIcons.eSize.s16)

            ' The empty branch does not call mAdjustLayout. Instead it moves lnkStatus straight to
            ' where the installed icon would sit.
            If IsNothing(value) = True Then   ' Nothing selected
                Me._FontFamily = Nothing
                Me.lblFontName.Text = "No font is selected"
                Me.lnkStatus.Text = ""
                Me.lblPath.Text = ""
                Me.imgIcon.Image = GetDocumentIcon(eFontDocumentIcon.TVB_BLANK, IconSize.Large48)
                Me.lblSystem.Visible = False
                Me.imgSystem.Visible = False
                Me.lnkAction.Links.Clear()
                Me.lnkAction.Text = ""
                Me.lnkAction.Visible = False
                Me.imgInstalled.Visible = False
                Me.lnkStatus.Left = Me.imgInstalled.Left
            Else

                Me._FontFamily = value
                Me.lblFontName.Text = Me._FontFamily.pFullName
                ' The lowercased file name serves as both the visible path text and the length of
                ' the clickable part.
                mLocalFilename = Path.GetFileName(Me._FontFamily.pFontFile).ToLower

                Dim mIcon As Image

                '   --- Display the font location or TypeKit or Microsoft Store
                Select Case True
                    ' Select Case True takes the first case that is true. A family flagged as both
                    ' TypeKit and Store therefore gets the TypeKit text. Any family whose status
                    ' is InstalledSourceFileUnknown falls through to Case Else, which hides the
                    ' path.
                    Case (Me._FontFamily.pInstallStatus.NumericValue <> cFontInstallStatus.StatusValue.InstalledSourceFileUnknown And Not Me._FontFamily.pIsTypeKit And Not Me._FontFamily.pIsMicrosoftStore)
                        Me.lblPath.Text = String.Format(mPathTemplate, mLocalFilename, Me._FontFamily.sFontFileSize)
                        ' Right-aligns the label against the panel edge with a 5 pixel margin,
                        ' using the label's width after the new text is set.
                        Me.lblPath.Left = Me.Width - (Me.lblPath.Width + 5)
                        mStartPosition = 0
                        mLength = mLocalFilename.Length
                        ' Only the file name is clickable, not the size after it. For "arial.ttf"
                        ' the link covers start 0 and length 9. The full path is stored as
                        ' LinkData, and lblPath_LinkClicked sends it to Explorer through its Case
                        ' Else.
                        mLinkData = Me._FontFamily.pFontFile

                        Me.lblPath.Links.Clear()
                        Me.lblPath.Links.Add(mStartPosition, mLength, mLinkData)
                        Me.ctlTooltip.SetToolTip(Me.lblPath, Me._FontFamily.pFontFile)
                        Me.lblPath.Visible = True

                    Case Me._FontFamily.pInstallStatus.NumericValue <> cFontInstallStatus.StatusValue.InstalledSourceFileUnknown And Me._FontFamily.pIsTypeKit
                        Me.lblPath.Text = "Manage font with Adobe Creative Cloud"
                        Me.lblPath.Left = Me.Width - (Me.lblPath.Width + 5)
                        ' Finds the phrase inside the label text so that only the phrase is
                        ' clickable. "Manage font with " is 17 characters, so the link starts at
                        ' 17 with length 20.
                        mStartPosition = Me.lblPath.Text.IndexOf("Adobe Creative Cloud")
                        mLength = "Adobe Creative Cloud".Length
                        mLinkData = "typekit"

                        Me.lblPath.Links.Clear()
                        Me.lblPath.Links.Add(mStartPosition, mLength, mLinkData)
                        Me.ctlTooltip.SetToolTip(Me.lblPath, "Open Adobe Creative Cloud to manage this font.")
                        Me.lblPath.Visible = True

                    Case Me._FontFamily.pInstallStatus.NumericValue <> cFontInstallStatus.StatusValue.InstalledSourceFileUnknown And Me._FontFamily.pIsMicrosoftStore
                        Me.lblPath.Text = String.Format(mPathTemplate, mLocalFilename, Me._FontFamily.sFontFileSize)
                        Me.lblPath.Left = Me.Width - (Me.lblPath.Width + 5)
                        mStartPosition = 0
                        mLength = mLocalFilename.Length
                        ' Store fonts show their file name, but the link data makes a click open
                        ' Windows Settings instead of Explorer.
                        mLinkData = "settings"

                        Me.lblPath.Links.Clear()
                        Me.lblPath.Links.Add(mStartPosition, mLength, mLinkData)
                        Me.ctlTooltip.SetToolTip(Me.lblPath, "Open Windows Settings to manage this font.")
                        Me.lblPath.Visible = True

                    Case Else
                        Me.lblPath.Visible = False

                End Select


                ' mIcon is only displayed at 96 DPI. At any other DPI, the font-type icon is drawn
                ' by DrawScaledIcon from its 48 and 256 pixel images.
                mIcon = GetDocumentIcon(Me._FontFamily.nOriginalIcon, IconSize.Large48)

                If Me._DPI = 96 Then
                    Me.imgIcon.Image = mIcon
                Else
                    Select Case Me._FontFamily.nOriginalIcon
                        Case eFontDocumentIcon.TVB_TRUETYPE
                            mWinLogo256 = cIcons.GetIcon(cIcons.eIcon.FontTrueType, mIconStyle, cIcons.eSize.s256)
                            ' The mWinLogo variables are reused here for font-type images. The 48
                            ' pixel image is passed where the 16 pixel one goes for the status
                            ' icon, because the target size is 48.
                            mWinLogo16 = cIcons.GetIcon(cIcons.eIcon.FontTrueType, mIconStyle, cIcons.eSize.s48)
                            DrawScaledIcon(mWinLogo16, mWinLogo256, Me.imgIcon, 48)

                        Case eFontDocumentIcon.TVB_OPENTYPEO, eFontDocumentIcon.TVB_OPENTYPETT
                            mWinLogo256 = cIcons.GetIcon(cIcons.eIcon.FontOpenTypeO, mIconStyle, cIcons.eSize.s256)
                            mWinLogo16 = cIcons.GetIcon(cIcons.eIcon.FontOpenTypeO, mIconStyle, cIcons.eSize.s48)
                            DrawScaledIcon(mWinLogo16, mWinLogo256, Me.imgIcon, 48)

                        Case eFontDocumentIcon.TVB_TYPE1
                            mWinLogo256 = cIcons.GetIcon(cIcons.eIcon.FontTypeOne, mIconStyle, cIcons.eSize.s256)
                            mWinLogo16 = cIcons.GetIcon(cIcons.eIcon.FontTypeOne, mIconStyle, cIcons.eSize.s48)
                            DrawScaledIcon(mWinLogo16, mWinLogo256, Me.imgIcon, 48)

                        Case eFontDocumentIcon.TVB_QUESTION
                            mWinLogo256 = cIcons.GetIcon(cIcons.eIcon.BlankDocument, mIconStyle, cIcons.eSize.s256)
                            mWinLogo16 = cIcons.GetIcon(cIcons.eIcon.BlankDocument, mIconStyle, cIcons.eSize.s48)
                            DrawScaledIcon(mWinLogo16, mWinLogo256, Me.imgIcon, 48)

                    End Select
                End If


                ' Restores the Windows logo images, because the DPI branch above may have replaced
                ' them with font-type icons.
                mWinLogo256 = cIcons.GetIcon(cIcons.eIcon.WindowsLogo, mIconStyle, cIcons.eSize.s256)
                mWinLogo16 = cIcons.GetIcon(cIcons.eIcon.WindowsLogo, mIconStyle, cIcons.eSize.s16)
                mTypeKit256 = My.Resources.tk256
                mTypeKit16 = My.Resources.tk16
                mMSStore256 = My.Resources.MicrosoftStore256
                mMSStore16 = My.Resources.MicrosoftStore16

                '   --- Display the installed status and setup status link text.
                Select Case Me._FontFamily.pInstallStatus.NumericValue
                    ' No action text is set here, so the action link ends up hidden for fonts
                    ' whose source file is unknown.
                    Case cFontInstallStatus.StatusValue.InstalledSourceFileUnknown
                        mStatus = "This font is installed. The font file name cannot be determined."
                        Me.lnkStatus.Text = mStatus
                        Me.imgInstalled.Visible = True
                        mActionText = ""
                        mActionTip = ""
                        mActionHasLink = True
                        DrawScaledIcon(mWinLogo16, mWinLogo256, Me.imgInstalled, 16)

                    Case cFontInstallStatus.StatusValue.Installed
                        ' Installed fonts are checked in this order: TypeKit, Store, current-user
                        ' profile. Anything else counts as a machine-wide install and is offered
                        ' for uninstall.
                        Select Case True
                            Case True = Me._FontFamily.pIsTypeKit
                                mStatus = "This font is installed with Adobe TypeKit."
                                Me.lnkStatus.Text = mStatus
                                Me.imgInstalled.Visible = True
                                mActionText = "Open Adobe TypeKit"
                                mLinkData = "typekit"
                                mStatusActionText = "Open Adobe TypeKit"
                                ' Searching a string for itself returns 0, so the link spans the
                                ' whole action text: start 0 and length 18 for "Open Adobe
                                ' TypeKit". The same pattern repeats in the cases below.
                                mStartPosition = mActionText.IndexOf(mStatusActionText)
                                mLength = mStatusActionText.Length
                                mActionTip = "Open Adobe Creative Cloud to manage this font."
                                mActionHasLink = True
                                DrawScaledIcon(mTypeKit16, mTypeKit256, Me.imgInstalled, 16)

                            Case True = Me._FontFamily.pIsMicrosoftStore
                                mStatus = "This font is installed from the Microsoft Store."
                                Me.lnkStatus.Text = mStatus
                                Me.imgInstalled.Visible = True
                                mActionText = "Open Windows Settings"
                                mLinkData = "settings"
                                mStatusActionText = "Open Windows Settings"
                                mStartPosition = mActionText.IndexOf(mStatusActionText)
                                mLength = mStatusActionText.Length
                                mActionTip = "Open Windows Settings to manage this font."
                                mActionHasLink = True
                                DrawScaledIcon(mMSStore16, mMSStore256, Me.imgInstalled, 16)

                            Case True = Me._FontFamily.pIsCurrentUser
                                mStatus = "This font is installed in the current Windows User Profile."
                                Me.lnkStatus.Text = mStatus
                                Me.imgInstalled.Visible = True
                                mActionText = "Control Panel"
                                mLinkData = "controlpanel"
                                mStatusActionText = "Control Panel"
                                mStartPosition = mActionText.IndexOf(mStatusActionText)
                                mLength = mStatusActionText.Length
                                mActionTip = "Open Windows Control Panel to manage this font."
                                mActionHasLink = True
                                DrawScaledIcon(mWinLogo16, mWinLogo256, Me.imgInstalled, 16)

                            Case Else
                                mStatus = "This font is installed."
                                Me.lnkStatus.Text = mStatus
                                Me.imgInstalled.Visible = True
                                mActionText = "Uninstall this font"
                                ' lnkAction_LinkClicked turns this data into ActionUninstall.
                                mLinkData = "uninstall"
                                mStatusActionText = "Uninstall this font"
                                mStartPosition = mActionText.IndexOf(mStatusActionText)
                                mLength = mStatusActionText.Length
                                mActionTip = "Uninstall this font"
                                mActionHasLink = True
                                DrawScaledIcon(mWinLogo16, mWinLogo256, Me.imgInstalled, 16)
                        End Select

                    ' The installed icon is hidden for fonts that are not installed, so
                    ' mAdjustLayout starts the status text at the font name's left edge.
                    Case cFontInstallStatus.StatusValue.NotInstalled
                        mStatus = "This font is not installed."
                        Me.lnkStatus.Text = mStatus
                        Me.imgInstalled.Visible = False
                        mActionText = "Install this font"
                        mLinkData = "install"
                        mStatusActionText = "Install this font"
                        mStartPosition = mActionText.IndexOf(mStatusActionText)
                        mLength = mStatusActionText.Length
                        mActionTip = "Install this font"
                        mActionHasLink = False


                    ' If neither pIsLocalMachine nor pIsCurrentUser is set, mActionText stays
                    ' empty, which hides lnkAction.
                    Case cFontInstallStatus.StatusValue.SameNameInstalled
                        Select Case True
                            Case True = Me._FontFamily.pIsLocalMachine
                                mStatus = "A font with the same font name is installed."
                                Me.lnkStatus.Text = mStatus
                                Me.imgInstalled.Visible = True
                                mActionText = "Uninstall this font"
                                ' The capital letter does no harm, because lnkAction_LinkClicked
                                ' lowercases the link data before matching it.
                                mLinkData = "Uninstall"
                                mStatusActionText = "Uninstall this font"
                                mStartPosition = mActionText.IndexOf(mStatusActionText)
                                mLength = mStatusActionText.Length
                                mActionTip = "Uninstall this font"
                                mActionHasLink = True
                                DrawScaledIcon(mWinLogo16, mWinLogo256, Me.imgInstalled, 16)

                            Case True = Me._FontFamily.pIsCurrentUser
                                mStatus = "A font with the same name is installed in the current Windows User Profile."
                                Me.lnkStatus.Text = mStatus
                                Me.imgInstalled.Visible = True
                                mActionText = "Control Panel"
                                mLinkData = "controlpanel"
                                mStatusActionText = "Control Panel"
                                mStartPosition = mActionText.IndexOf(mStatusActionText)
                                mLength = mStatusActionText.Length
                                mActionTip = "Open Windows Control Panel to manage this font."
                                mActionHasLink = True
                                DrawScaledIcon(mWinLogo16, mWinLogo256, Me.imgInstalled, 16)

                            Case Else
                                mStatus = "A font with the same font name is installed."
                                Me.lnkStatus.Text = mStatus
                                Me.imgInstalled.Visible = False
                        End Select

                End Select

                ' The system marker is independent of install status and is shown whenever
                ' pIsSystem is set.
                If Me._FontFamily.pIsSystem = True Then
                    Me.imgSystem.Visible = True
                    Me.lblSystem.Visible = True
                Else
                    Me.imgSystem.Visible = False
                    Me.lblSystem.Visible = False
                End If

                ' An empty action text hides the link completely, rather than showing an empty
                ' link label.
                If mActionText.Length > 0 Then
                    Me.lnkAction.Visible = True

                    ' Old links are cleared before the text changes, so a range from a previous
                    ' family cannot point past the new text.
                    Me.lnkAction.Links.Clear()
                    Me.lnkAction.Text = mActionText
                    Me.ctlTooltip.SetToolTip(Me.lnkAction, mActionTip)

                    ' A link is added only when there is data and the phrase was found. If IndexOf
                    ' returned -1, the text would show but not be clickable.
                    If mLinkData.Length > 0 Then
                        If mStartPosition > -1 Then
                            Me.lnkAction.Links.Add(mStartPosition, mLength, mLinkData)
                        End If
                    End If
                Else
                    Me.lnkAction.Visible = False
                End If

                ' Runs last, because the layout depends on the visibility flags set above.
                mAdjustLayout()
                mWinLogo256 = Nothing
                mWinLogo16 = Nothing

            End If

        End Set

    End Property

    ''' <summary>
    ''' Places the visible items of the status row from left to right, starting at the font name's
    ''' left edge, and skips hidden items. Items are 2 pixels apart, with 6 pixels after the status
    ''' text. For example, with lblFontName.Left at 60 and a 16 pixel installed icon, the icon sits
    ''' at 60 and lnkStatus at 78.
    ''' </summary>
    Private Sub mAdjustLayout()

        Dim mLastPosition As Integer = Me.lblFontName.Left
        Const mSpacing As Integer = 2

        If Me.imgInstalled.Visible = True Then
            Me.imgInstalled.Left = mLastPosition
            mLastPosition = Me.imgInstalled.Right + mSpacing

        End If

        If Me.lnkStatus.Visible = True Then
            Me.lnkStatus.Left = mLastPosition
            mLastPosition = Me.lnkStatus.Right + (mSpacing * 3)

        End If

        If Me.imgSystem.Visible = True Then
            Me.imgSystem.Left = mLastPosition
            mLastPosition = Me.imgSystem.Right + mSpacing

        End If

        If Me.lblSystem.Visible = True Then
            Me.lblSystem.Left = mLastPosition
            mLastPosition = Me.lblSystem.Right + mSpacing

        End If

        ' The action link is always placed last, so the position is not advanced after it.
        If Me.lnkAction.Visible = True Then
            Me.lnkAction.Left = mLastPosition

        End If

    End Sub

    ''' <summary>
    ''' Reads the control's DPI and rebuilds the font-name label's font. The new font uses the
    ''' panel's font name but keeps the label's own size and style, measured in points. If building
    ''' the font fails, the error is ignored and the designer font stays.
    ''' </summary>
    Private Sub ctlFontTitlePanel_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        Dim mLeft As Integer = 5
        Dim mFont As System.Drawing.Font = Nothing

        Me.BorderStyle = Windows.Forms.BorderStyle.None
        Me.imgIcon.BorderStyle = Windows.Forms.BorderStyle.None
        Me.lblFontName.BorderStyle = Windows.Forms.BorderStyle.None
        Me.lblPath.BorderStyle = Windows.Forms.BorderStyle.None
        ' Later pFontFamily assignments compare this value with 96 to decide whether icons need
        ' scaling.
        Me._DPI = GetDpiY(Me)

        Try
            mFont = Me.lblFontName.Font
            Me.lblFontName.Font = New System.Drawing.Font(Me.Font.Name, mFont.Size, mFont.Style, GraphicsUnit.Point)
        Catch ex As Exception
        End Try

    End Sub

    ''' <summary>
    ''' Maps the link data to an event value without regard to case. Unknown data raises no event.
    ''' The handler reads _FontFamily, which is only safe because links exist only while a family is
    ''' set.
    ''' </summary>
    Private Sub lnkAction_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lnkAction.LinkClicked

        Dim mLinkData As String = CStr(e.Link.LinkData)
        Dim mIndex As Integer = Me._FontFamily.nListViewIndex

        Select Case mLinkData.ToLower

            Case "install"
                RaiseEvent eTitlePanelActionClick(eTitlePanelActionClickArgument.ActionInstall, mIndex)

            Case "uninstall"
                RaiseEvent eTitlePanelActionClick(eTitlePanelActionClickArgument.ActionUninstall, mIndex)

            Case "typekit"
                RaiseEvent eTitlePanelActionClick(eTitlePanelActionClickArgument.LaunchCreativeCloud, mIndex)

            Case "settings"
                RaiseEvent eTitlePanelActionClick(eTitlePanelActionClickArgument.LaunchWindowsSettings, mIndex)

            Case "controlpanel"
                RaiseEvent eTitlePanelActionClick(eTitlePanelActionClickArgument.LaunchControlPanel, mIndex)

        End Select

    End Sub

    ''' <summary>
    ''' The path link is handled here rather than through the event. "typekit" and "settings" launch
    ''' their apps, and any other data is treated as a file path to show in Explorer.
    ''' </summary>
    Private Sub lblPath_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles lblPath.LinkClicked

        Dim mLinkData As String = CStr(e.Link.LinkData)
        Dim mStatusTip As String = ""

        Select Case mLinkData.ToLower

            Case "typekit"
                oGlobal.pTypeKit.mLaunchCreativeCloud()

            Case "settings"
                LaunchWindowsSettingsFonts()

            Case Else
                ' The parent form shows the AppStarting cursor while Explorer is being launched,
                ' then goes back to the default cursor.
                FindForm.Cursor = Cursors.AppStarting
                ShowInWindowsExplorer(mLinkData, ProcessWindowStyle.Normal)
                FindForm.Cursor = Cursors.Default
        End Select

    End Sub

    ''' <summary>
    ''' Lays the row out again whenever the panel's visibility changes, so positions match the
    ''' current sizes of the child controls.
    ''' </summary>
    Private Sub ctlFontTitlePanel_VisibleChanged(sender As Object, e As EventArgs) Handles MyBase.VisibleChanged

        mAdjustLayout()
    End Sub

End Class
End Namespace
