' Hosts a preview area (ppMain) with a navigation control (ctlNav) and a licence panel. Page
' counts set here are pushed on to ctlNav, and its RefreshPreview event is re-raised to whoever
' hosts this control. Clicking the preview toggles its zoom. A magnifying-glass cursor is built
' from an icon handle, which the control keeps and frees when it is replaced or the control is
' disposed.
Imports System.Drawing.Printing

Namespace lorsarex
Public Class ctlPrintPreview

    Public Event RefreshPreview()

    Private _PageCount As Integer = 1
    Public Property pPageCount() As Integer
        Get
            Return _PageCount
        End Get

        Set(ByVal value As Integer)
            Me._PageCount = value
            ' The page count reaches ctlNav only through this setter, so writing _PageCount
            ' directly would leave the navigator out of step.
            ctlNav.pPageCount = Me._PageCount
        End Set
    End Property

    Private Sub ctlPrintPreview_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

        'SHOW EVAL/NAG IF REQUIRED
        Try
            ' If the registration check throws, the panel is shown anyway.
            ctlLicencePanel.Visible = Not oGlobal.IsRegistered
        Catch ex As Exception
            ctlLicencePanel.Visible = True
        End Try

        ''use custom cursor
        LoadCustomCursor()

    End Sub

    Private Sub ctlPrintPreview_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Resize

    End Sub

    Private Sub ppMain_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ppMain.Click

        ' The zoom combo text is set on each branch so it matches the mode now in use.
        If ppMain.AutoZoom = True Then
            ppMain.AutoZoom = False
            ppMain.Zoom = 1
            ctlNav.cboZoom.Text = "100%"
        Else
            ppMain.AutoZoom = True
            ctlNav.cboZoom.Text = "Auto"
        End If

    End Sub

    Private Sub ctlNav_RefreshPreview() Handles ctlNav.RefreshPreview
        RaiseEvent RefreshPreview()
    End Sub

    Private Declare Function DestroyIcon Lib "user32" (ByVal hIcon As IntPtr) As Boolean

    Private _CursorHandle As IntPtr = IntPtr.Zero

    Public Sub LoadCustomCursor()
        'create the bitmap to be used as the cursor
        Dim hIcon As IntPtr
        ' Only the bitmap is disposed here. The icon handle lives on and must be freed with
        ' DestroyIcon.
        Using mb As New Bitmap(My.Resources.magnifyingglass)
            hIcon = mb.GetHicon()
        End Using
        'create the new cursor
        Dim myNewCursor As New Cursor(hIcon)
        'assign the new cursor to the default cursor
        ppMain.Cursor = myNewCursor
        ' The old handle is freed only after ppMain has switched to the new cursor.
        If _CursorHandle <> IntPtr.Zero Then DestroyIcon(_CursorHandle)
        _CursorHandle = hIcon
    End Sub

    Private Sub ctlPrintPreview_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Disposed
        If _CursorHandle <> IntPtr.Zero Then
            DestroyIcon(_CursorHandle)
            _CursorHandle = IntPtr.Zero
        End If
    End Sub

    Private Sub ppMain_Resize(ByVal sender As Object, ByVal e As System.EventArgs) Handles ppMain.Resize
        ' Pins the panel to the preview's bottom edge with equal side margins. For example, a
        ' client width of 500 and Left of 10 gives a width of 480.
        ctlLicencePanel.Top = ppMain.Top + ppMain.ClientRectangle.Height - ctlLicencePanel.Height
        ctlLicencePanel.Width = ppMain.ClientRectangle.Width - ctlLicencePanel.Left * 2
    End Sub

End Class
End Namespace
