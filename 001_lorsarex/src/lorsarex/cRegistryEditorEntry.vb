Option Strict Off
Option Explicit On

Namespace lorsarex
''' <summary>
''' One value of the Fonts section of the Registry, as the Font Registry Editor lists it: the
''' value name (pKey), its data (pValue), the file it resolves to and whether that file is there.
''' </summary>
Public Class cRegistryEditorEntry

    Public Enum eRegistryEditorStatus
        OK
        TargetFileMissing
        ValueMissing
    End Enum

    Private _Key As String = ""
    Private _Value As String = ""
    Private _FullPath As String = ""
    Private _Status As eRegistryEditorStatus = eRegistryEditorStatus.OK

    Public Sub New(ByVal pKey As String, ByVal pValue As String, ByVal pFullPath As String, ByVal pStatus As eRegistryEditorStatus)
        _Key = pKey
        _Value = pValue
        _FullPath = pFullPath
        _Status = pStatus
    End Sub

#Region "properties"
    Public Property pKey() As String
        Get
            Return _Key
        End Get
        Set(ByVal value As String)
            _Key = value
        End Set
    End Property

    Public Property pValue() As String
        Get
            Return _Value
        End Get
        Set(ByVal value As String)
            _Value = value
        End Set
    End Property

    Public Property pFullPath() As String
        Get
            Return _FullPath
        End Get
        Set(ByVal value As String)
            _FullPath = value
        End Set
    End Property

    Public Property pStatus() As eRegistryEditorStatus
        Get
            Return _Status
        End Get
        Set(ByVal value As eRegistryEditorStatus)
            _Status = value
        End Set
    End Property

    ''' <summary>
    ''' The entry as it stands in the Registry: "Arial (TrueType)" = "arial.ttf".
    ''' </summary>
    Public ReadOnly Property pRegistryString() As String
        Get
            Return """" & _Key & """ = """ & _Value & """"
        End Get
    End Property

    Public ReadOnly Property pShortStatusText() As String
        Get
            Select Case _Status
                Case eRegistryEditorStatus.TargetFileMissing : Return "File missing"
                Case eRegistryEditorStatus.ValueMissing : Return "No file name"
                Case Else : Return "OK"
            End Select
        End Get
    End Property

    Public ReadOnly Property pLongStatusText() As String
        Get
            Select Case _Status
                Case eRegistryEditorStatus.TargetFileMissing : Return "The font file this entry points to does not exist."
                Case eRegistryEditorStatus.ValueMissing : Return "This entry does not name a font file."
                Case Else : Return "This entry points to a font file that exists."
            End Select
        End Get
    End Property

    ''' <summary>
    ''' Empty for a healthy entry. Otherwise it names both repairs, "Delete" and "Edit Entry",
    ''' which the editor turns into links.
    ''' </summary>
    Public ReadOnly Property pRepairText() As String
        Get
            If _Status = eRegistryEditorStatus.OK Then Return ""
            Return "Delete this entry, or use Edit Entry to point it at an existing font file."
        End Get
    End Property

    ''' <summary>
    ''' The key of the editor's small image list: "question" for a broken entry, else the kind of
    ''' font file named.
    ''' </summary>
    Public ReadOnly Property pImageListKey() As String
        Get
            If _Status <> eRegistryEditorStatus.OK Then Return "question"
            Select Case IO.Path.GetExtension(_Value).ToLower
                Case ".ttf", ".ttc" : Return "truetype"
                Case ".otf" : Return "opentype"
                Case ".fon" : Return "fixed"
                Case Else : Return "blank"
            End Select
        End Get
    End Property

    Public ReadOnly Property pLargeIcon() As Image
        Get
            Dim nIcon As cIcons.eIcon
            Select Case pImageListKey
                Case "question" : nIcon = cIcons.eIcon.AlertYellow
                Case "truetype" : nIcon = cIcons.eIcon.FontTrueType
                Case "opentype" : nIcon = cIcons.eIcon.FontOpenTypeO
                Case "fixed" : nIcon = cIcons.eIcon.Fixed
                Case Else : nIcon = cIcons.eIcon.BlankDocument
            End Select
            Return cIcons.GetIcon(nIcon, modMenu.GetIconStyle(), cIcons.eSize.s48)
        End Get
    End Property

    Public ReadOnly Property pStatusIcon() As Image
        Get
            Dim nIcon As cIcons.eIcon = IIf(_Status = eRegistryEditorStatus.OK, cIcons.eIcon.GreenCheck, cIcons.eIcon.AlertYellow)
            Return cIcons.GetIcon(nIcon, modMenu.GetIconStyle(), cIcons.eSize.s16)
        End Get
    End Property
#End Region

End Class
End Namespace
