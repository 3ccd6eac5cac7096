Option Strict Off
Option Explicit On

Imports System.Threading

Namespace lorsarex.ueManager

''' <summary>
''' Catches the exceptions no code handles (Application.ThreadException on the UI thread,
''' AppDomain.UnhandledException elsewhere) and reports them through frmException.
''' </summary>
Public Class UnhandledExceptionManager

    Private Shared _IgnoreDebugErrors As Boolean = True
    Private Shared _ConsoleApp As Boolean = False
    Private Shared _Reporting As Boolean = False

#Region "properties"
    ''' <summary>
    ''' When True and a debugger is attached, AddHandler hooks nothing, so the debugger stops on
    ''' the exception instead.
    ''' </summary>
    Public Shared Property IgnoreDebugErrors() As Boolean
        Get
            Return _IgnoreDebugErrors
        End Get
        Set(ByVal value As Boolean)
            _IgnoreDebugErrors = value
        End Set
    End Property
#End Region

#Region "public subs"
    ''' <summary>
    ''' Hooks the handlers; call it before the first window is made. With pConsoleApp True the
    ''' report goes to the error stream instead of a window.
    ''' </summary>
    Public Shared Sub [AddHandler](Optional ByVal pConsoleApp As Boolean = False)
        If _IgnoreDebugErrors AndAlso Debugger.IsAttached Then Exit Sub
        _ConsoleApp = pConsoleApp

        If Not pConsoleApp Then
            Application.SetUnhandledExceptionMode(UnhandledExceptionMode.CatchException)
            RemoveHandler Application.ThreadException, AddressOf ThreadExceptionHandler
            AddHandler Application.ThreadException, AddressOf ThreadExceptionHandler
        End If
        RemoveHandler AppDomain.CurrentDomain.UnhandledException, AddressOf UnhandledExceptionHandler
        AddHandler AppDomain.CurrentDomain.UnhandledException, AddressOf UnhandledExceptionHandler
    End Sub
#End Region

#Region "handlers"
    Private Shared Sub ThreadExceptionHandler(ByVal sender As Object, ByVal e As ThreadExceptionEventArgs)
        Report(e.Exception)
    End Sub

    Private Shared Sub UnhandledExceptionHandler(ByVal sender As Object, ByVal e As UnhandledExceptionEventArgs)
        Report(TryCast(e.ExceptionObject, Exception))
    End Sub

    ''' <summary>
    ''' Shows the exception in frmException. Before the program's settings are loaded, or when the
    ''' report itself fails, the details go to a plain message box instead.
    ''' </summary>
    Friend Shared Sub Report(ByVal ex As Exception)
        If ex Is Nothing Then Exit Sub
        Dim sTitle As String = "An unexpected error occurred."
        Dim sInfo As String = ex.Message
        Dim sMethod As String = ""
        Dim sException As String = ex.GetType.FullName & ": " & ex.Message
        Dim sStack As String = ex.StackTrace & ""

        If ex.TargetSite IsNot Nothing Then
            sMethod = ex.TargetSite.Name & "()"
            If ex.TargetSite.DeclaringType IsNot Nothing Then sMethod = ex.TargetSite.DeclaringType.FullName & "." & sMethod
        End If
        If ex.InnerException IsNot Nothing Then
            sException &= vbCrLf & vbCrLf & ex.InnerException.GetType.FullName & ": " & ex.InnerException.Message
        End If

        If _ConsoleApp Then
            Console.Error.WriteLine(sTitle & vbCrLf & sMethod & vbCrLf & sException & vbCrLf & sStack)
            Exit Sub
        End If

        If modGlobals.oGlobal Is Nothing Or _Reporting Then
            MessageBox.Show(sException & vbCrLf & vbCrLf & sStack, sTitle, MessageBoxButtons.OK, MessageBoxIcon.Error)
            Exit Sub
        End If
        _Reporting = True
        Try
            Using oForm As New frmException(sTitle, sInfo, sMethod, sException, sStack)
                oForm.ShowDialog()
            End Using
        Finally
            _Reporting = False
        End Try
    End Sub
#End Region

End Class
End Namespace
