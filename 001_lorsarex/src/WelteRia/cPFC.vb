' Keeps a GDI+ private font collection that font files are loaded into by path, alongside a
' Hashtable exposed as FontNames, and disposes the collection when the object is disposed. The
' constructor creates both objects and neither property has a setter, so PFC and FontNames are
' never Nothing.
Imports System.Drawing.Text
Namespace WelteRia
Public Class cPFC
    Implements IDisposable

    Private disposedValue As Boolean = False        ' To detect redundant calls
    Private _oPFC As Drawing.Text.PrivateFontCollection
    Private _oFontNames As Hashtable
    Public ReadOnly Property PFC() As System.Drawing.Text.PrivateFontCollection
        Get
            Return _oPFC
        End Get
    End Property
    Public ReadOnly Property FontNames() As Hashtable
        Get
            Return _oFontNames
        End Get
    End Property
    Public Sub New()
        MyBase.New()
        _oPFC = Nothing
        _oFontNames = Nothing
        _oPFC = New Drawing.Text.PrivateFontCollection
        _oFontNames = New Hashtable
    End Sub

    ''' <summary>
    ''' Returns True when AddFontFile accepts the file and False when it throws for any reason; the
    ''' exception is discarded, so callers learn only success or failure.
    ''' </summary>
    Public Function AddFont(ByVal pFileName As String, ByVal pFaceName As String) As Boolean
        Dim bRc As Boolean = True
        Try
            _oPFC.AddFontFile(pFileName)
        Catch ex As Exception
            bRc = False
        End Try
        Return bRc
    End Function

    Public Function GetIndexForFont(ByVal pFacename As String) As Integer

    End Function

    Public Sub BuildFontNameTable()

    End Sub
#Region " IDisposable Support "

    ' This code added by Visual Basic to correctly implement the disposable pattern.
    Protected Overridable Overloads Sub Dispose(ByVal disposing As Boolean)
        ' disposedValue makes every Dispose call after the first do nothing; the collection is
        ' released only on the explicit path, where disposing is True.
        If Not Me.disposedValue Then
            If disposing Then
                If _oPFC IsNot Nothing Then
                    _oPFC.Dispose()
                End If
            End If
        End If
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
