' Shows details about one font family in a rich text box by filling placeholders in an RTF
' template. A caller sets pFontFamily and then calls mRefreshFontDisplay. That method picks the
' TrueType or Type 1 template by the family's font type, reads metadata through a helper info
' object, escapes it for RTF and substitutes it into the template. Links in the rendered text open
' through LaunchURL. Loading raises eControlLoading with a status message.
Namespace WelteRia
Public Class ctlTabFontInfo

    ''' <summary>
    ''' Only stored and returned through pApiFont; mRefreshFontDisplay does not read it.
    ''' </summary>
    Private moEnumLogFont As ENUMLOGFONT
    Public Property pTitleBarText() As String
        Get
            Return pcFontTitleBar.Text
        End Get
        Set(ByVal value As String)
            pcFontTitleBar.Text = value
        End Set
    End Property
    Public Property pApiFont() As ENUMLOGFONT
        Get
            Return moEnumLogFont
        End Get
        Set(ByVal value As ENUMLOGFONT)
            moEnumLogFont = value
        End Set
    End Property
    Private _CharVal As Integer = Asc("A")

    Private _PointSize As Integer = 120

    Private _SampleText As String = "ABC"
    Public Property pSampleText() As String
        Get
            Return _SampleText
        End Get
        Set(ByVal value As String)
            _SampleText = value
        End Set
    End Property
    Public Property pPointSize() As Integer
        Get
            Return _PointSize
        End Get
        Set(ByVal value As Integer)
            _PointSize = value
        End Set
    End Property
    Public Property pFontFamily() As cFontFamily
        Get
            Return _FontFamily
        End Get
        Set(ByVal value As cFontFamily)
            _FontFamily = value
        End Set
    End Property

    ''' <summary>
    ''' The family being described. When it is Nothing, mRefreshFontDisplay clears the box and
    ''' stops.
    ''' </summary>
    Private _FontFamily As cFontFamily
    ''' <summary>
    ''' Starts with the unfilled TrueType template so the box has content before any family is set,
    ''' then lays the box out beneath the title bar.
    ''' </summary>
    Public Sub New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.
        rtfInfo.Rtf = My.Resources.FontInfoTemplate_TrueType
        rtfInfo.Width = Me.Width
        rtfInfo.Top = 17
        ' The box starts 17 pixels down, so its height is whatever remains of the control below
        ' that.
        rtfInfo.Height = Me.Height - rtfInfo.Top
    End Sub


    ''' <summary>
    ''' Rebuilds the text from a fresh template on every call, so repeated calls never compound
    ''' earlier substitutions.
    ''' </summary>
    Public Sub mRefreshFontDisplay()

        Dim strRtf As String = ""
        ' Get pertinant information for each font
        Dim strVersion, strVendorUrl, strVendor, strDesigner, strDesignerUrl, strDescription, strCopyright, strTrademark, strLicense, strEmbedding As String
        ' Each field starts empty, so a branch that skips a field, such as Type 1 or printer
        ' fonts, turns that placeholder into nothing.
        strVendorUrl = ""
        strVendor = ""
        strDesignerUrl = ""
        strDesigner = ""
        strDescription = ""
        strCopyright = ""
        strTrademark = ""
        strLicense = ""
        strVersion = ""
        strEmbedding = ""

        ' With no family there is nothing to describe, so the box is cleared rather than left
        ' showing an older font.
        If _FontFamily Is Nothing Then
            rtfInfo.Text = ""
            Exit Sub
        End If


        Select Case _FontFamily.nFontType
            Case FontType.TrueType, FontType.TrueTypeCollection, FontType.OpenType
                ' Variables
                Dim strFontFile As String
                Dim oTrueTypeInfo As cTrueTypeInfo
                strFontFile = _FontFamily.sFontFile
                ' The sample template has everything populated except the potential part or all of a legal and trademark statement
                strRtf = My.Resources.FontInfoTemplate_TrueType

                oTrueTypeInfo = New cTrueTypeInfo
                ' Populate the object with information, asking if a specific font should be used
                oTrueTypeInfo.TrueTypeFile = strFontFile
                ' The file must be assigned before RefreshFontInfo, and the properties below are
                ' read only after it.
                oTrueTypeInfo.RefreshFontInfo()

                strVersion = oTrueTypeInfo.Version
                strVendor = oTrueTypeInfo.Vendor
                strVendorUrl = oTrueTypeInfo.VendorURL
                strDesigner = oTrueTypeInfo.Author
                strDesignerUrl = oTrueTypeInfo.AuthorURL
                strDescription = oTrueTypeInfo.Description
                ' A backslash before a line break is read by RTF as a paragraph break, so
                ' multi-line text keeps its lines instead of running together.
                strDescription = strDescription.Replace(vbCrLf, "\" & vbCrLf)
                strCopyright = oTrueTypeInfo.Copyright
                strCopyright = strCopyright.Replace(vbCrLf, "\" & vbCrLf)
                strTrademark = strCopyright & IIf(strCopyright.Length > 0, vbCrLf & vbCrLf, "") & oTrueTypeInfo.Trademark
                strTrademark = strTrademark.Replace(vbCrLf, "\" & vbCrLf)
                strLicense = oTrueTypeInfo.License
                strLicense = strLicense.Replace(vbCrLf, "\" & vbCrLf)
                strEmbedding = oTrueTypeInfo.Embedding.StringValue
                oTrueTypeInfo = Nothing


            Case FontType.Type1
                strRtf = My.Resources.FontInfoTemplate_Type1
                Dim oTypeOnefInfo As New cTypeOneInfo
                Dim strMetricFile As String
                strMetricFile = _FontFamily.sMetricFile
                oTypeOnefInfo.PFMFile = strMetricFile
                strTrademark = oTypeOnefInfo.Copyright
                oTypeOnefInfo = Nothing

            ' For printer, unknown or any other type, strRtf stays empty, so the substitutions
            ' below have nothing to work on.
            Case FontType.PrinterDevice
            Case FontType.Unknown
        End Select

        ' replace generic information
        strRtf = strRtf.Replace("@FontTitle", _FontFamily.sFullName)
        ' Paths double their backslashes because a single backslash starts an RTF control word.
        ' Placeholders absent from the chosen template are simply not found.
        strRtf = strRtf.Replace("@path", _FontFamily.sFontFile.Replace("\", "\\"))
        strRtf = strRtf.Replace("@filesize", _FontFamily.sFontFileSize)
        strRtf = strRtf.Replace("@fileversion", strVersion)
        strRtf = strRtf.Replace("@embedding", strEmbedding)
        strRtf = strRtf.Replace("@pfmpath", _FontFamily.sMetricFile.Replace("\", "\\"))
        strRtf = strRtf.Replace("@pfmsize", _FontFamily.sMetricFileSize)
        strRtf = strRtf.Replace("@pfbpath", _FontFamily.sFontFile.Replace("\", "\\"))
        strRtf = strRtf.Replace("@pfbsize", _FontFamily.sFontFileSize)
        ' replace specific information
        strRtf = strRtf.Replace("@vendorurl", strVendorUrl)
        strRtf = strRtf.Replace("@vendor", strVendor)
        strRtf = strRtf.Replace("@designerurl", strDesignerUrl)
        strRtf = strRtf.Replace("@designer", strDesigner)
        strRtf = strRtf.Replace("@description", strDescription)
        strRtf = strRtf.Replace("@trademark", strTrademark)
        strRtf = strRtf.Replace("@license", strLicense)

        ' An OpenType family whose outline type is neither PostScript nor TrueType keeps the
        ' literal "@fileformat" in the text.
        Select Case _FontFamily.nFontType
            Case FontType.OpenType
                Select Case _FontFamily.nOutlineType
                    Case FontOutlineType.PostScript
                        strRtf = strRtf.Replace("@fileformat", "OpenType with Postscript outlines")
                    Case FontOutlineType.TrueType
                        strRtf = strRtf.Replace("@fileformat", "OpenType")

                End Select
            Case FontType.TrueType
                strRtf = strRtf.Replace("@fileformat", "TrueType")
            Case FontType.TrueTypeCollection
                strRtf = strRtf.Replace("@fileformat", "TrueType Collection")
            Case FontType.PrinterDevice
                strRtf = strRtf.Replace("@fileformat", "Printer")
            Case FontType.Type1
                strRtf = strRtf.Replace("@fileformat", "Adobe Type 1")
            Case FontType.Unknown
                strRtf = strRtf.Replace("@fileformat", "Unknown")

        End Select
        ' Assigning Rtf replaces the whole content, including any earlier links.
        rtfInfo.Rtf = strRtf

    End Sub

    Public Event eControlLoading(ByVal pMessage As String)
    Private Sub ctlTabFontInfo_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Let's tell the world we have entered the load routine
        RaiseEvent eControlLoading("Loading Font Information interface")
    End Sub

    Private Sub rtfInfo_LinkClicked(ByVal sender As Object, ByVal e As System.Windows.Forms.LinkClickedEventArgs) Handles rtfInfo.LinkClicked
        Dim strLink As String
        strLink = e.LinkText
        ' The link text goes to LaunchURL exactly as the box reports it.
        LaunchURL(strLink)
    End Sub
End Class
End Namespace
