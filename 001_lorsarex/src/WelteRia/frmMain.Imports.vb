Option Strict On
Option Explicit On

#Region "Imports"
Imports System
Imports Microsoft
Imports System.Drawing.Text
Imports System.Security.Permissions
Imports System.Web




#End Region

Namespace WelteRia
Partial Public Class frmMain
    Inherits System.Windows.Forms.Form


End Class
End Namespace
