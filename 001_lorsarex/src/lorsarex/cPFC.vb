Imports System.Drawing.Text
Imports System.Collections

'This custom class makes it easier to work with custom fonts.
'If the font is loaded successfully, the call to AddFont will return true
'oPFC.PFC.Families contains the actual FontFamily objects.
'The FontFamily class is in the System.Drawing namespace
'A font family is a collection of styles for a particular font. A Font object is a 
'combination of point size and a specific style.

Namespace lorsarex
Public Class cPFC
    Implements IDisposable

    Private _oPFC As PrivateFontCollection = Nothing
    Public ReadOnly Property PFC() As PrivateFontCollection
        Get
            Return _oPFC
        End Get
    End Property

    Private _oFontNames As Hashtable = Nothing
    Public ReadOnly Property FontNames() As Hashtable
        Get
            Return _oFontNames
        End Get
    End Property

    ''' <summary>
    ''' Both collections are created here, so PFC and FontNames are never Nothing after
    ''' construction.
    ''' </summary>
    Public Sub New()
        _oPFC = New PrivateFontCollection
        _oFontNames = New Hashtable
    End Sub

    'Add a font to the list of fonts by specifying a full path and filename
    Public Function AddFont(ByVal pFileName As String, ByVal pFaceName As String) As Boolean
        Dim bOk As Boolean = True
        Try
            ' False only when AddFontFile throws, such as for a missing or unreadable file; a file
            ' added twice is passed straight to AddFontFile.
            _oPFC.AddFontFile(pFileName)
        Catch ex As Exception
            bOk = False
        End Try

        Return bOk
    End Function

    Public Function GetIndexForFont(ByVal pFacename As String) As Integer
        Dim idx As Integer

    End Function

    Public Sub BuildFontNameTable()

    End Sub

#Region "IDisposable Support"
    Private disposedValue As Boolean = False   ' To detect redundant calls
    Protected Overridable Overloads Sub Dispose(ByVal disposing As Boolean)
        If Not Me.disposedValue Then
            If disposing Then
                ' dispose managed state (managed objects).
                If _oPFC IsNot Nothing Then
                    _oPFC.Dispose()
                End If
            End If
        End If
        ' Set on every call, so any cleanup inside the If runs at most once.
        Me.disposedValue = True
    End Sub

#Region " IDisposable Support "
    ' Do not change or add Overridable to these methods.
    ' Put cleanup code in Dispose(ByVal disposing As Boolean).
    Public Overloads Sub Dispose() Implements IDisposable.Dispose
        Dispose(True)
        GC.SuppressFinalize(Me)
    End Sub
#End Region

#End Region

End Class
End Namespace
