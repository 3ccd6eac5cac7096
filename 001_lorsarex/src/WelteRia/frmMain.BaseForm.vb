Imports System.Drawing.Printing
Imports System.Security.Permissions

Namespace WelteRia
    Partial Public Class frmMain
        Inherits System.Windows.Forms.Form

    End Class

End Namespace
