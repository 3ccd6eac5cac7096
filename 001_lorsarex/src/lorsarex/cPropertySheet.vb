' Opens the Windows shell Properties dialog for one file by calling ShellExecuteEx with the
' "properties" verb. The file path is given to the constructor or through sFileName, and
' ShowProperties fills a SHELLEXECUTEINFO block from it.
#Region " Imports "

Imports System.Runtime.InteropServices

#End Region

Namespace lorsarex
    Public Class cPropertySheet
        Private _FileName As String

        Public Property sFileName() As String
            Get
                Return _FileName
            End Get
            Set(ByVal Value As String)
                _FileName = Value
            End Set
        End Property

        <StructLayoutAttribute(LayoutKind.Sequential)> _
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

        Private Const SW_SHOW As Int16 = 5
        ''' <summary>
        ''' This flag lets the shell carry out the properties verb through the item's context menu
        ''' handlers.
        ''' </summary>
        Private Const SEE_MASK_INVOKEIDLIST As Int16 = 12
        Private Declare Function ShellExecuteEx Lib "shell32" Alias "ShellExecuteEx" (ByRef lpExecInfo As SHELLEXECUTEINFO) As Boolean

        ''' <summary>
        ''' With this constructor, sFileName has to be set before ShowProperties.
        ''' </summary>
        Public Sub New()
        End Sub
        Public Sub New(ByVal pFileName As String)
            _FileName = pFileName
        End Sub

        ''' <summary>
        ''' sFileName must be set before calling. The dialog opens without blocking, and the call's
        ''' result is not checked.
        ''' </summary>
        Public Sub ShowProperties()

            Const verb As String = "properties"

            Dim info As New SHELLEXECUTEINFO()
            ' cbSize tells the shell how large a block it was given, and Marshal.SizeOf computes
            ' that from the marshalled layout.
            info.cbSize = Marshal.SizeOf(info)
            info.lpVerb = verb
            info.lpFile = _FileName
            info.nShow = SW_SHOW
            info.fMask = SEE_MASK_INVOKEIDLIST

            ShellExecuteEx(info)

        End Sub
    End Class
End Namespace
