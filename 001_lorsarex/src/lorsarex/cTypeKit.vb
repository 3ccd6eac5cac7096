' Builds a searchable list of synced fonts. mReadFonts deserializes the entitlements XML under the
' roaming application data folder into the typekitSyncState classes at the end of this file. It
' turns each font entry into a cTypeKitFont, which also reads the matching font file for its
' internal names. mGetFontByFullName then matches a caller's name against that list through
' SuperFindFunction's chain of ever-looser comparisons. The constructor scans once for the process
' named by tCCProcessName and caches its running flag, path and version; mReadFonts reads nothing
' unless that cached flag is True.
Imports lorsarex.fontindex

Namespace lorsarex
''' <summary>
''' Class to find the TypeKit font data of a font entry.
''' </summary>
''' <remarks>Accesses the TypeKit XML Sync file named entitlements.xml.
''' This file gets created by Creative Cloud during first run of TypeKit and
''' updated when new fonts are added/deleted.
''' </remarks>
Public Class cTypeKit
    ''' <summary>
    ''' Filled only by mReadFonts, which clears it first. The lookups and the text and count
    ''' properties read it directly, so it stays empty until mReadFonts adds fonts.
    ''' </summary>
    Private _List As List(Of cTypeKitFont)

    ''' <summary>
    ''' Three states: Nothing only before the constructor's process scan, then True if a process
    ''' matching tCCProcessName was found, else False.
    ''' </summary>
    Private _CreativeCloudRunning As Boolean?
    Private _CreativeCloudPath As String
    ''' <summary>
    ''' Set only when the process is found. A failed scan leaves it Nothing, so each read of
    ''' pCreativeCloudVersion scans the process list again.
    ''' </summary>
    Private _CreativeCloudVersion As String

    ''' <summary>
    ''' Reset to "" when mReadFonts starts a read. Set to the missing file path or the caught
    ''' exception text when the read fails.
    ''' </summary>
    Private _ErrorMessage As String

#Region "Public Properties"
    Public ReadOnly Property pFontList As List(Of cTypeKitFont)
        Get
            Return Me._List
        End Get
    End Property

    ''' <summary>
    ''' Tries pFullName first and falls back to pFaceName, each through the whole SuperFindFunction
    ''' chain. A face-name hit is returned only when no full-name step matched; the result is
    ''' Nothing when neither matches.
    ''' </summary>
    Public Function mGetFontByFullName(pFullName As String, pFaceName As String) As cTypeKitFont
        Dim tFont As cTypeKitFont = Nothing

        Dim tOrigFullName As String = pFullName

        'Try ONE more time to refresh the font reference list in case it has been updated.
        If Me._List.Count = 0 AndAlso Me._CreativeCloudRunning = True Then Me.mReadFonts()

        ' An empty list with the running flag True gets one fresh mReadFonts before searching.
        ' With the flag False the list stays empty and every search returns Nothing.
        tFont = Me.SuperFindFunction(pFullName)

        If tFont Is Nothing Then tFont = Me.SuperFindFunction(pFaceName)

        Return tFont
    End Function

    ''' <summary>
    ''' Each step runs only if every earlier one found nothing, and List.Find returns the first
    ''' match in list order. Example: "Foo-Bold" fails both internal names and the exact and "
    ''' Regular" tests, then matches a pFullName of "Foo Bold" at the dash-to-space step. "foo sans
    ''' bold" only matches "Foo Sans-Bold" at the last step, where both sides become "foosansbold".
    ''' </summary>
    Private Function SuperFindFunction(pName As String) As cTypeKitFont
        'MAIN CASE: What's in the TTF file is what's in the metrics file.
        'EASY FIXES: search the internal full and face names, then the full name.
        'RE-TRY: add " Regular", drop spaces, turn dashes into spaces, then sanitize totally.

        Dim tName As String
        Dim tFoundFont As cTypeKitFont = Nothing

        'Do the exact thing first.
        tName = pName
        ' The lambdas capture tName itself, but Find runs at once, so each search sees the value
        ' set just before it.
        tFoundFont = Me._List.Find(Function(x) x.pInternalFullName = tName)

        'Since we know the face name is always right, assuming no one futzed with it....
        If tFoundFont Is Nothing Then tFoundFont = Me._List.Find(Function(x) x.pInternalFaceName = tName)

        'Try again with the full name.
        If tFoundFont Is Nothing Then tFoundFont = Me._List.Find(Function(x) x.pFullName = tName)

        'Re-try once more with added " Regular" in the full name.
        If tFoundFont Is Nothing Then
            ' Example: "Foo Sans" is retried as "Foo Sans Regular". tName keeps the suffix, which
            ' is why the next step reloads pName.
            tName = tName & " Regular"
            tFoundFont = Me._List.Find(Function(x) x.pFullName = tName)
        End If

        If tFoundFont Is Nothing Then
            'Try again with the spaces taken out of the full name.
            tName = pName
            ' Only the list side loses its spaces and pName is compared as given, so "FooSans"
            ' matches a pFullName of "Foo Sans".
            tFoundFont = Me._List.Find(Function(x) x.pFullName.Replace(" ", "") = tName)
        End If

        If tFoundFont Is Nothing Then
            'Try go back to name and turn any dash it can find into a space and try again.
            tName = pName.Replace("-", " ")
            tFoundFont = Me._List.Find(Function(x) x.pFullName = tName)
        End If

        If tFoundFont Is Nothing Then
            'Try again sans spaces, dashes and case for a total sanitization.
            tName = pName.Replace("-", "")
            tName = tName.Replace(" ", "")
            tName = tName.ToLower
            ' This is the loosest comparison: both sides drop spaces and dashes and are lowercased
            ' with the current culture.
            tFoundFont = Me._List.Find(Function(x) x.pFullName.Replace(" ", "").Replace("-", "").ToLower = tName)
        End If

        Return tFoundFont
    End Function

    ''' <summary>
    ''' The constructor's scan leaves the flag True or False, so the refresh here does not normally
    ''' run and the value is the one cached at the last scan.
    ''' </summary>
    Public ReadOnly Property pCreativeCloudRunning As Boolean
        Get
            If Me._CreativeCloudRunning Is Nothing Then Me.mRefreshProcessInfo()

            Return Me._CreativeCloudRunning
        End Get
    End Property

    ''' <summary>
    ''' After construction this is "" when no process matched, never Nothing. It only changes when
    ''' mRefreshProcessInfo runs again through pCreativeCloudVersion.
    ''' </summary>
    Public ReadOnly Property pCreativeCloudPath As String
        Get
            Dim result As String = ""

            If Me._CreativeCloudPath Is Nothing Then Me.mRefreshProcessInfo()

            Return Me._CreativeCloudPath
        End Get
    End Property

    Public ReadOnly Property pCreativeCloudVersion As String
        Get
            Dim result As String = ""

            ' Each read with no version cached rescans every process, which also resets the cached
            ' path and running flag.
            If Me._CreativeCloudVersion Is Nothing Then Me.mRefreshProcessInfo()

            Return Me._CreativeCloudVersion
        End Get
    End Property


    ''' <summary>
    ''' Writes two lines per font: "id - full name", then the font file path from the cTypeKitFont
    ''' constructor. The result is "" for an empty list.
    ''' </summary>
    Public ReadOnly Property pFontListAsText As String
        Get
            Dim tSB As New Text.StringBuilder

            For Each tFont As cTypeKitFont In Me._List
                tSB.AppendLine(tFont.pID & " - " & tFont.pFullName)
                tSB.AppendLine(tFont.pFileName)
            Next

            Return tSB.ToString
        End Get
    End Property

    Public ReadOnly Property pFontCount As Integer
        Get
            Return Me._List.Count
        End Get
    End Property

#End Region

    ''' <summary>
    ''' The process scan runs here, so the flag, path and version reflect construction time. Fonts
    ''' are not read until mReadFonts is called.
    ''' </summary>
    Public Sub New()
        Me._List = New List(Of cTypeKitFont)


        Me._CreativeCloudPath = Nothing
        Me._CreativeCloudVersion = Nothing
        Me._ErrorMessage = ""

        Me.mRefreshProcessInfo()
    End Sub

    ''' <summary>
    ''' Returns True when the file was read and every font entry converted. It returns False when
    ''' the cached flag is not True, the file is missing, or anything throws; _ErrorMessage is set
    ''' in the last two cases.
    ''' </summary>
    Public Function mReadFonts() As Boolean
        Dim result As Boolean = True
        Dim tPath As String = Nothing
        Dim tFileStream As IO.FileStream = Nothing
        Dim tXML As Xml.Serialization.XmlSerializer = Nothing
        Dim tDataSet As typekitSyncState = Nothing
        Dim tFontFolder As String

        tFontFolder = Me.pTypeKitFontFolder
        ' A False flag returns before the list is cleared, so any fonts from an earlier read stay
        ' in place.
        If Me._CreativeCloudRunning <> True Then Return False

        ' Clearing comes before the file check, so a missing file leaves the list empty. A failed
        ' parse leaves only the fonts added before the failure.
        Me._List.Clear()
        Me._ErrorMessage = ""
        tPath = Me.pTypeKitFontXmlFile
        If IO.File.Exists(tPath) = False Then
            Me._ErrorMessage = tPath & " - File does not exist."
            Return False
        End If
        Try
            ' FileShare.ReadWrite lets the open succeed while another process has the file open
            ' for writing, and lets that process keep writing.
            tFileStream = New IO.FileStream(tPath, IO.FileMode.Open, IO.FileAccess.Read, IO.FileShare.ReadWrite)

            'This is no longer the root element but actually a single typeKitSync element.
            tXML = New System.Xml.Serialization.XmlSerializer(GetType(typekitSyncState))
            ' XmlSerializer expects typekitSyncState as the document root. Any other root throws
            ' InvalidOperationException, which lands in the Catch.
            tDataSet = CType(tXML.Deserialize(tFileStream), typekitSyncState)

            ' Only the first fonts element is read. An exception from any entry's constructor ends
            ' the loop with the earlier fonts kept.
            For Each tTkFont As typekitSyncStateFontsFont In tDataSet.fonts(0).font
                Me._List.Add(New cTypeKitFont(tTkFont, tFontFolder))
            Next
        Catch ex As Exception
            Me._ErrorMessage = "cTypeKit.mReadFonts() - " & ex.Message
            Return False
        Finally
            If tFileStream IsNot Nothing Then tFileStream.Close()
        End Try

        tFileStream = Nothing
        tXML = Nothing
        tDataSet = Nothing
        Return result
    End Function

    Public ReadOnly Property pTypeKitFontXmlFile() As String
        Get
            Dim result As String = ""
            ' This folder is relative to the roaming application data folder. The XML sits in its
            ' c subfolder, while font files sit in the sibling r folder given by
            ' pTypeKitFontFolder.
            Dim tFolder As String = "Adobe\CoreSync\plugins\livetype\c"
            Dim tFile As String = "entitlements.xml"
            Dim tAppDataFolder As String = ""

            tAppDataFolder = Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData)
            result = IO.Path.Combine(tAppDataFolder, tFolder)
            result = IO.Path.Combine(result, tFile)

            Return result
        End Get
    End Property

    Public ReadOnly Property pTypeKitFontFolder() As String
        Get
            Dim result As String = ""
            ' Font files here are named by the numeric font id with no extension, as the
            ' cTypeKitFont constructor combines them.
            Dim tFolder As String = "Adobe\CoreSync\plugins\livetype\r"
            Dim tAppDataFolder As String = ""

            tAppDataFolder = Environment.GetFolderPath(Environment.SpecialFolder.ApplicationData)
            result = IO.Path.Combine(tAppDataFolder, tFolder)

            Return result
        End Get
    End Property

    'Check to see if Creative Cloud is running or not.
    Private Sub mRefreshProcessInfo()
        Dim result As Boolean = False
        Dim tCCProcessName As String = "Creative Cloud.exe"
        Dim tTaskBarName As String = "Creative Cloud"
        Dim tProcesses() As Process

        ' Path and flag are reset before the scan so a process that has exited reads as not
        ' running. The version is left as it was.
        Me._CreativeCloudPath = ""

        Me._CreativeCloudRunning = False

        tProcesses = Process.GetProcesses
        For Each tProcess In tProcesses
            Try
                ' Reading MainModule throws for processes this one cannot inspect, and the empty
                ' Catch skips those. The name comparison ignores case, and the loop stops at the
                ' first match.
                If tProcess.MainModule.ModuleName.ToLower = tCCProcessName.ToLower Then
                    Me._CreativeCloudRunning = True
                    Me._CreativeCloudPath = tProcess.MainModule.FileName
                    Me._CreativeCloudVersion = tProcess.MainModule.FileVersionInfo.ProductVersion
                    Exit For
                End If
            Catch ex As Exception

            End Try
        Next
        ' Every Process from GetProcesses is disposed, including the match, after its path and
        ' version were copied to strings.
        For Each tProc As Process In tProcesses
            tProc.Dispose()
        Next
    End Sub

    ''' <summary>
    ''' Uses the cached path, which is "" when no process matched at the last scan.
    ''' </summary>
    Public Sub mLaunchCreativeCloud()
        Dim tCCPath As String = Me.pCreativeCloudPath


        modUtility.RunApplication(tCCPath, ProcessWindowStyle.Normal)
    End Sub

End Class

''' <summary>
''' Holds one XML font entry plus names read from its font file. Equality and hashing use only the
''' numeric id, so Contains, dictionaries and hash sets treat two entries with the same id as one.
''' </summary>
Public Class cTypeKitFont
    Implements IEquatable(Of cTypeKitFont)

    Private _url As String
    Private _id As Integer
    Private _FullName As String
    Private _FamilyName As String
    Private _VariationName As String
    Private _FamilyURL As String
    Private _FileName As String
    Private _SortOrder As Integer
    Private _InternalFaceName As String
    Private _InternalFullName As String

#Region "Public Properties"

    Public Property pURL As String
        Get
            Return Me._url
        End Get
        Set(value As String)
            Me._url = value
        End Set
    End Property

    Public Property pID As Integer
        Get
            Return Me._id
        End Get
        Set(value As Integer)
            Me._id = value
        End Set
    End Property

    Public Property pFullName As String
        Get
            Return Me._FullName
        End Get
        Set(value As String)
            Me._FullName = value
        End Set
    End Property

    Public Property pFamilyName As String
        Get
            Return Me._FamilyName
        End Get
        Set(value As String)
            Me._FamilyName = value
        End Set
    End Property

    Public Property pInternalFullName As String
        Get
            Return Me._InternalFullName
        End Get
        Set(value As String)
            Me._InternalFullName = value
        End Set
    End Property

    Public Property pInternalFaceName As String
        Get
            Return Me._InternalFaceName
        End Get
        Set(value As String)
            Me._InternalFaceName = value
        End Set
    End Property

    Public Property pVariationName As String
        Get
            Return Me._VariationName
        End Get
        Set(value As String)
            Me._VariationName = value
        End Set
    End Property

    Public Property pFamilyURL As String
        Get
            Return Me._FamilyURL
        End Get
        Set(value As String)
            Me._FamilyURL = value
        End Set
    End Property

    Public Property pSortOrder As Integer
        Get
            Return Me._SortOrder
        End Get
        Set(value As Integer)
            Me._SortOrder = value
        End Set
    End Property

    Public ReadOnly Property pFileName As String
        Get
            Return Me._FileName
        End Get
    End Property

    ''' <summary>
    ''' Example: id 42, full name "Foo Sans Bold" and family URL "foo-sans" give "42 - Foo Sans
    ''' Bold, foo-sans".
    ''' </summary>
    Public ReadOnly Property pInfo As String
        Get
            Return String.Format("{0} - {1}, {2}", Me._id, Me._FullName, Me._FamilyURL)
        End Get
    End Property

#End Region

    Public Overrides Function Equals(obj As Object) As Boolean
        If obj Is Nothing Then Return False
        Dim objAsFont = TryCast(obj, cTypeKitFont)
        If objAsFont Is Nothing Then Return False
        Return Equals(objAsFont)
    End Function

    Public Overloads Function Equals(other As cTypeKitFont) As Boolean Implements IEquatable(Of cTypeKitFont).Equals
        If other Is Nothing Then Return False
        Return Me._id.Equals(other._id)
    End Function

    'This basically will cause the ShowTypeKitFonts form to map the list of fonts
    'to unique XML file name.  This will prevent the same font from being listed twice
    'but will allow a font to show up even if it's from two separate ID entries that
    ' are identical.
    Public Overrides Function GetHashCode() As Integer
        Return Me._id.GetHashCode()
    End Function

    ''' <summary>
    ''' Only the first properties element is used. The XML id and sortOrder are text converted to
    ''' Integer on assignment, so a non-numeric value throws and ends the loop in mReadFonts.
    ''' </summary>
    Public Sub New(pTkFont As typekitSyncStateFontsFont, pFontFolder As String)
        Dim tFamilyName As String = ""
        Dim tInfo As New lorsarex.fontindex.cTrueTypeInfo
        Dim tInternalFaceName As String = ""
        Dim tInternalFullName As String = ""
        Dim tTemplate As String = "TK Full/Family = {0}/{1}    Internal Full/Family={2}/{3}"
        Dim tDbgStr As String = ""

        Me._url = pTkFont.url
        Me._id = pTkFont.id
        Me._FullName = pTkFont.properties(0).fullName
        Me._FamilyName = pTkFont.properties(0).familyName
        Me._VariationName = pTkFont.properties(0).variationName
        Me._FamilyURL = pTkFont.properties(0).familyURL
        Me._SortOrder = pTkFont.properties(0).sortOrder
        ' The Integer id is turned back into text, so an XML id "0042" names the file 42.
        Me._FileName = IO.Path.Combine(pFontFolder, Me._id)

        tInfo.TrueTypeFile = Me._FileName
        ' The internal names come from the font file itself; SuperFindFunction compares against
        ' them first.
        tInfo.RefreshFontInfoNew(True)
        Me._InternalFullName = tInfo.FullFamilyName
        Me._InternalFaceName = tInfo.FontFamily
        tInfo = Nothing

        tDbgStr = String.Format(tTemplate,
                                           Me._FullName,
                                           Me._FamilyName,
                                           Me._InternalFullName,
                                           Me._InternalFaceName)
        ' Debug.WriteLine is compiled only into debug builds, but tDbgStr is still formatted in
        ' release builds.
        Debug.WriteLine(tDbgStr)
    End Sub

End Class


'Classes generated by xsd for the entitlements.xml file.
'January 2016

<Serializable()>
<System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "2.0.50727.3038")>
<System.Diagnostics.DebuggerStepThroughAttribute()>
<System.ComponentModel.DesignerCategoryAttribute("code")>
<System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=True)>
<System.Xml.Serialization.XmlRootAttribute([Namespace]:="", IsNullable:=False)>
Public Class typekitSyncState

    Private stateField As String

    ''' <summary>
    ''' XmlSerializer fills this from every fonts child in document order; mReadFonts uses only
    ''' index 0.
    ''' </summary>
    Private fontsField() As typekitSyncStateFonts

    '''<remarks/>
    <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>
    Public Property state() As String
        Get
            Return Me.stateField
        End Get
        Set(value As String)
            Me.stateField = value
        End Set
    End Property

    '''<remarks/>
    <System.Xml.Serialization.XmlElementAttribute("fonts", Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>
    Public Property fonts() As typekitSyncStateFonts()
        Get
            Return Me.fontsField
        End Get
        Set(value As typekitSyncStateFonts())
            Me.fontsField = value
        End Set
    End Property
End Class

'''<remarks/>
<Serializable()>
<System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "2.0.50727.3038")>
<System.Diagnostics.DebuggerStepThroughAttribute()>
<System.ComponentModel.DesignerCategoryAttribute("code")>
<System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=True)>
Public Class typekitSyncStateFonts

    Private fontField() As typekitSyncStateFontsFont

    Private typeField As String

    '''<remarks/>
    <System.Xml.Serialization.XmlElementAttribute("font", Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>
    Public Property font() As typekitSyncStateFontsFont()
        Get
            Return Me.fontField
        End Get
        Set(value As typekitSyncStateFontsFont())
            Me.fontField = value
        End Set
    End Property

    '''<remarks/>
    <System.Xml.Serialization.XmlAttributeAttribute()>
    Public Property type() As String
        Get
            Return Me.typeField
        End Get
        Set(value As String)
            Me.typeField = value
        End Set
    End Property
End Class

'''<remarks/>
<Serializable()>
<System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "2.0.50727.3038")>
<System.Diagnostics.DebuggerStepThroughAttribute()>
<System.ComponentModel.DesignerCategoryAttribute("code")>
<System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=True)>
Public Class typekitSyncStateFontsFont

    Private urlField As String

    ''' <summary>
    ''' Kept as text here; cTypeKitFont converts it to Integer and uses it as the font file name.
    ''' </summary>
    Private idField As String

    ''' <summary>
    ''' This is an array because the serializer maps every properties child; cTypeKitFont reads only
    ''' the first.
    ''' </summary>
    Private propertiesField() As typekitSyncStateFontsFontProperties

    '''<remarks/>
    <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>
    Public Property url() As String
        Get
            Return Me.urlField
        End Get
        Set(value As String)
            Me.urlField = value
        End Set
    End Property

    '''<remarks/>
    <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>
    Public Property id() As String
        Get
            Return Me.idField
        End Get
        Set(value As String)
            Me.idField = value
        End Set
    End Property

    '''<remarks/>
    <System.Xml.Serialization.XmlElementAttribute("properties", Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>
    Public Property properties() As typekitSyncStateFontsFontProperties()
        Get
            Return Me.propertiesField
        End Get
        Set(value As typekitSyncStateFontsFontProperties())
            Me.propertiesField = value
        End Set
    End Property
End Class

'''<remarks/>
<Serializable()>
<System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "2.0.50727.3038")>
<System.Diagnostics.DebuggerStepThroughAttribute()>
<System.ComponentModel.DesignerCategoryAttribute("code")>
<System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=True)>
Public Class typekitSyncStateFontsFontProperties

    Private fullNameField As String

    Private familyNameField As String

    Private variationNameField As String

    Private familyURLField As String

    Private sortOrderField As String

    '''<remarks/>
    <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>
    Public Property fullName() As String
        Get
            Return Me.fullNameField
        End Get
        Set(value As String)
            Me.fullNameField = value
        End Set
    End Property

    '''<remarks/>
    <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>
    Public Property familyName() As String
        Get
            Return Me.familyNameField
        End Get
        Set(value As String)
            Me.familyNameField = value
        End Set
    End Property

    '''<remarks/>
    <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>
    Public Property variationName() As String
        Get
            Return Me.variationNameField
        End Get
        Set(value As String)
            Me.variationNameField = value
        End Set
    End Property

    '''<remarks/>
    <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>
    Public Property familyURL() As String
        Get
            Return Me.familyURLField
        End Get
        Set(value As String)
            Me.familyURLField = value
        End Set
    End Property

    '''<remarks/>
    <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>
    Public Property sortOrder() As String
        Get
            Return Me.sortOrderField
        End Get
        Set(value As String)
            Me.sortOrderField = value
        End Set
    End Property
End Class

'''<remarks/>
<Serializable()>
<System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "2.0.50727.3038")>
<System.Diagnostics.DebuggerStepThroughAttribute()>
<System.ComponentModel.DesignerCategoryAttribute("code")>
<System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=True)>
<System.Xml.Serialization.XmlRootAttribute([Namespace]:="", IsNullable:=False)>
Public Class newdataset

    ''' <summary>
    ''' Collects any number of typekitSyncState elements under one root element.
    ''' </summary>
    Private itemsField() As typekitSyncState

    '''<remarks/>
    <System.Xml.Serialization.XmlElementAttribute("typekitSyncState")>
    Public Property Items() As typekitSyncState()
        Get
            Return Me.itemsField
        End Get
        Set(value As typekitSyncState())
            Me.itemsField = value
        End Set
    End Property
End Class

End Namespace
