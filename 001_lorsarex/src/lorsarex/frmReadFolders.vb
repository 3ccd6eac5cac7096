' Shows a borderless, round-cornered progress dialog that, once loaded, searches a folder tree for
' .ttf, .otf and .pfm files and then passes that list to a font reader. Loading the form runs the
' whole job on the UI thread. EnumPath first fills the file list through aDir and shows each
' directory as it is reached. Unless cancelled, it then hands the list to _EnumFontFolder and
' drives the labels and progress bar from that reader's events. Path must be set before the form
' loads, and callers tell a cancelled run apart through bCancelRead, because the result is OK
' either way.
Imports System.IO
Imports LogicNP.FolderView

Namespace lorsarex
Public Class frmReadFolders
    Private _CurrentFile As String = ""
    Private _CancelRead As Boolean = False
    Private _Radius As Integer = 4
    Private _aFiles As New ArrayList
    Private _Path As String = ""
    Private aDir As New cDirectory
    Private _EnumFontFolder As New cEnumFontFolder
    Private _TopFolderLabel As String = ""

    Public Event CancelClicked()

    Public Sub New()
        InitializeComponent()

        FormBorderStyle = Windows.Forms.FormBorderStyle.None
        ' The window is clipped to a rounded rectangle computed from its size once, at
        ' construction.
        Me.Region = New Region(DrawingHelper.RoundedRect(Point.Empty, Size, _Radius, Corner.None))

        lblCurrentFile.Text = ""
        lblCurrentFont.Text = ""
        lblFolder.Text = ""
        lblStatus.Text = ""
    End Sub

    Public ReadOnly Property aFiles() As ArrayList
        Get
            aFiles = _aFiles
        End Get
    End Property

    Public Property Path() As String
        Get
            Path = _Path
        End Get
        Set(ByVal Value As String)
            _Path = Value
        End Set
    End Property

    Public Property pTopFolderLabel() As String
        Get
            pTopFolderLabel = _TopFolderLabel
        End Get
        Set(ByVal Value As String)
            _TopFolderLabel = Value
            ' The property keeps the full path, while the label shows a copy shortened with
            ' path-ellipsis formatting to fit the label's width.
            lblFolder.Text = bralerel.string.string.CompactPath(Value, lblFolder.Width, lblFolder.Font, TextFormatFlags.PathEllipsis)
        End Set
    End Property

    Public ReadOnly Property EnumFontFolder() As cEnumFontFolder
        Get
            Return _EnumFontFolder
        End Get
    End Property

    Public ReadOnly Property bCancelRead() As Boolean
        Get
            bCancelRead = _CancelRead
        End Get
    End Property

    Public Property pCurrentFile() As String
        Get
            pCurrentFile = _CurrentFile
        End Get
        Set(ByVal Value As String)
            _CurrentFile = Value
            lblCurrentFile.Text = bralerel.string.string.CompactPath(Value, lblCurrentFile.Width, lblCurrentFile.Font, TextFormatFlags.PathEllipsis)
            ' Refresh repaints at once, because while fonts are being read the UI thread does not
            ' return to the message loop.
            lblCurrentFile.Refresh()
        End Set
    End Property

    Private Sub frmReadFolders_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim IconType As eIconStyle = GetIconStyle()

        lblMain.Text = "Reading fonts from folder"

        picIcon.BorderStyle = BorderStyle.None

        ' There is no Case Else, so for any other style the icon keeps its designer image.
        Select Case IconType
            Case eIconStyle.XP
                picIcon.Image = My.Resources.xpfolder48
            Case eIconStyle.Vista
                picIcon.Image = My.Resources.folder48
            Case eIconStyle.Windows78
                picIcon.Image = My.Resources.folder48_7
        End Select

        lblFolder.Visible = True
        cmdCancel.Visible = True
        ProgressBar.Visible = True
        lblCurrentFile.Visible = True

        picIcon.BorderStyle = BorderStyle.None

        SetFormFont(Me)

        ' The form is shown and pending messages are processed before the blocking scan starts
        ' inside Load; otherwise the form would stay unpainted until the scan finished.
        Me.Visible = True

        Application.DoEvents()

        EnumPath()
    End Sub

    Private Sub frmReadFolders_FormClosed(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles MyBase.FormClosed
        aDir = Nothing
    End Sub

    Public Sub RefreshStatusLabels()
        lblStatus.Refresh()
        lblCurrentFont.Refresh()
        lblCurrentFile.Refresh()
        Application.DoEvents()
    End Sub

    Private Sub frmReadFolders_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles MyBase.Paint
        Draw3dRoundBorder(Me, _Radius)
    End Sub

    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        ' This click can only arrive during a scan because the event handlers call
        ' Application.DoEvents. It raises the cancel flag on this form and on both readers.
        _CancelRead = True
        aDir.CancelRead = True
        _EnumFontFolder.eCancelRead()
    End Sub

    Private Sub EnumPath()
        'Enumerates the path into a list
        Dim iCount As Integer

        aDir.Path = _Path
        ' Clears any earlier cancel so that a reused reader starts fresh.
        aDir.CancelRead = False
        aDir.IncludeSubdirectories = True
        aDir.Extensions.Clear()
        aDir.Extensions.Add("*.ttf")
        aDir.Extensions.Add("*.otf")
        aDir.Extensions.Add("*.pfm")
        ' Handlers are attached only around each blocking call and removed afterwards, so neither
        ' reader calls back into the form later.
        AddHandler aDir.DirectoryChange, AddressOf aDir_DirectoryChange
        aDir.ReadFilesFromPath()
        ' The form's list is replaced by the reader's list, so aFiles reflects this scan.
        _aFiles = aDir.Files
        RemoveHandler aDir.DirectoryChange, AddressOf aDir_DirectoryChange

        If Not _CancelRead Then
            ' The bar's maximum is the file count, and FontReadStart sets its value to pCount. For
            ' example, file 100 of 250 fills 40%. pCount must stay within 0..Count, or setting
            ' Value throws.
            ProgressBar.Maximum = aFiles.Count
            AddHandler _EnumFontFolder.FontRead, AddressOf _EnumFontFolder_FontRead
            AddHandler _EnumFontFolder.FontReadStart, AddressOf _EnumFontFolder_FontReadStart
            _EnumFontFolder.pFileList = aFiles
            _EnumFontFolder.ReadFonts()
            RemoveHandler _EnumFontFolder.FontRead, AddressOf _EnumFontFolder_FontRead
            RemoveHandler _EnumFontFolder.FontReadStart, AddressOf _EnumFontFolder_FontReadStart
        End If

        iCount = 2
        ' If the form was opened with ShowDialog, setting DialogResult closes it.
        Me.DialogResult = Windows.Forms.DialogResult.OK
    End Sub

    Private Sub aDir_DirectoryChange(ByVal pDirectoryName As String)
        lblStatus.Text = "Reading directory structure"
        lblCurrentFont.Text = bralerel.string.string.CompactPath(pDirectoryName, lblCurrentFont.Width, lblCurrentFont.Font, TextFormatFlags.PathEllipsis)
        Application.DoEvents()
    End Sub

    Private Sub _EnumFontFolder_FontRead(ByVal pFilename As String, ByVal pFontName As String, ByVal pCount As Integer, ByVal pTotal As Integer)
        Dim TempCursor As Cursor = Me.Cursor

        lblCurrentFont.Text = pFontName
        lblCurrentFont.Refresh()
        Application.DoEvents()
    End Sub

    Private Sub _EnumFontFolder_FontReadStart(ByVal pFilename As String, ByVal pCount As Integer, ByVal pTotal As Integer)
        Dim TempCursor As Cursor = Me.Cursor
        Dim sFormat As String = "Reading file {0} of {1}"

        ' For example, pCount 1200 and pTotal 3500 give "Reading file 1,200 of 3,500", with digit
        ' grouping taken from the current regional settings.
        lblStatus.Text = String.Format(sFormat, FormatNumber(pCount, 0), FormatNumber(pTotal, 0))
        lblCurrentFile.Text = bralerel.string.string.CompactPath(pFilename, lblCurrentFile.Width, lblCurrentFile.Font, TextFormatFlags.PathEllipsis)

        ProgressBar.Value = pCount

        Me.Cursor = TempCursor
    End Sub

    ''' <summary>
    ''' Draws a black, anti-aliased rounded outline into an offscreen bitmap and then copies it onto
    ''' the window.
    ''' </summary>
    Private Sub DrawFormBorder()
        Dim bm As Bitmap
        Dim g1 As Graphics
        Dim g2 As Graphics
        Dim borderPath As Drawing2D.GraphicsPath

        Dim myRect As Rectangle = Me.ClientRectangle
        g1 = Graphics.FromHwnd(Me.Handle)

        Const ScaleFactor As Integer = 1 'use this to scale

        myRect.Width = myRect.Width * ScaleFactor
        myRect.Height = myRect.Height * ScaleFactor

        bm = New Bitmap(myRect.Width, myRect.Height)
        g2 = Graphics.FromImage(bm)

        ' Shrinking the rectangle by one pixel keeps the right and bottom edges of the pen stroke
        ' inside the bitmap.
        myRect.Width -= 1
        myRect.Height -= 1
        borderPath = DrawingHelper.RoundedRect(myRect, _Radius, Corner.None)

        g2.SmoothingMode = Drawing2D.SmoothingMode.AntiAlias
        g2.DrawPath(Pens.Black, borderPath)
        g1.DrawImage(bm, 0, 0)
        bm.Dispose()
        g2.Dispose()
        borderPath.Dispose()
    End Sub
End Class
End Namespace
