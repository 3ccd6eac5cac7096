' Opens the Windows shell Properties dialog for a file path. ShowProperties fills a
' SHELLEXECUTEINFO record and passes it to ShellExecuteEx with the "properties" verb. The path
' comes from the constructor or from sFileName and must be set before ShowProperties is called.
' The call's result is stored, but nothing acts on it.
Imports System.Runtime.InteropServices

Namespace WelteRia
Public Class cPropertySheet
    'http://pinvoke.net/default.aspx/shell32/ShellExecuteEx.html
    Const SW_SHOW As Short = 5
    Const SEE_MASK_INVOKEIDLIST As Short = 12
    Dim _FileName As String
    Private Declare Ansi Function ShellExecuteEx Lib "shell32" (ByRef lpExecInfo As SHELLEXECUTEINFO) As Boolean
    ''' <summary>
    ''' The field order and types follow the native record, since it is passed by reference to
    ''' shell32 and read in this layout.
    ''' </summary>
    Private Structure SHELLEXECUTEINFO
        Public cbSize As Integer
        Public fMask As Integer
        Public hwnd As IntPtr
        Public lpVerb As String
        Public lpFile As String
        Public lpParameters As String
        Public lpDirectory As String
        Public nShow As Integer
        Public hInstApp As IntPtr
        Public lpIDList As IntPtr
        Public lpClass As String
        Public hkeyClass As IntPtr
        Public dwHotKey As Integer
        Public hIcon As IntPtr
        Public hProcess As IntPtr
    End Structure
#Region " Public Properties "
    Public Property sFileName() As String
        Get
            Return _FileName
        End Get
        Set(ByVal Value As String)
            _FileName = Value
        End Set
    End Property
#End Region

#Region " Constructors "
    Public Sub New()
        MyBase.New()

    End Sub
    Public Sub New(ByVal pFileName As String)
        MyBase.New()
        _FileName = pFileName
    End Sub
#End Region

#Region " Public Methods "

    Public Sub ShowProperties()
        Dim ret As Integer
        Dim nEI As SHELLEXECUTEINFO = Nothing
        'http://www.pinvoke.net/default.aspx/shell32/ShellExecuteEx.html
        nEI.cbSize = Marshal.SizeOf(nEI)
        nEI.lpVerb = "properties"
        nEI.lpFile = _FileName
        nEI.nShow = SW_SHOW
        ' The mask value 12 tells the shell to use its item ID list handling, which the
        ' "properties" verb needs in order to show the dialog.
        nEI.fMask = SEE_MASK_INVOKEIDLIST
        ret = ShellExecuteEx(nEI)
    End Sub
#End Region
End Class
End Namespace
