' Shows a modal progress dialog that searches a folder tree for .ttf and .otf files and then reads
' fonts from the files it finds. Loading the form runs the whole job on the UI thread.
' Application.DoEvents calls keep the labels repainting and let the Cancel button be clicked while
' the job runs. The first phase uses cDirectory to collect file paths and report each directory.
' The second phase passes that list to cEnumFontFolder, whose FontReadStart and FontRead events
' update the progress bar and labels. Callers set Path before showing the form and read aFiles and
' EnumFontFolder after it closes.
Option Strict On
Option Explicit On
Imports System.IO
Namespace WelteRia
Public Class frmReadFolders
    Public Event CancelClicked()
    ''' <summary>
    ''' Pixel height of the dark band that the Paint handler draws along the bottom of the form;
    ''' Load sets it to 84 again.
    ''' </summary>
    Private _BlueBarHeight As Integer = 84
    Private _FadeInterval As Integer = 25
    ''' <summary>
    ''' Set only by the Cancel button; EnumPath checks it to skip the font phase if the folder scan
    ''' was cancelled.
    ''' </summary>
    Private _CancelRead As Boolean = False
    ''' <summary>
    ''' Replaced by aDir.Files once the scan finishes, so reading aFiles before the form loads gives
    ''' this empty list.
    ''' </summary>
    Private _aFiles As New ArrayList
    Private _Path As String = ""
    Private aDir As New cDirectory
    Private _EnumFontFolder As New cEnumFontFolder

    Public ReadOnly Property aFiles() As ArrayList
        Get
            Return _aFiles
        End Get
    End Property
    Public Property Path() As String
        Get
            Return _Path
        End Get
        Set(ByVal value As String)
            _Path = value
        End Set
    End Property
    Public ReadOnly Property EnumFontFolder() As cEnumFontFolder
        Get
            Return _EnumFontFolder
        End Get
    End Property

    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.lblCurrentFile.Text = ""
        Me.lblCurrentFont.Text = ""
        Me.lblFolder.Text = ""
        Me.lblStatus.Text = ""
    End Sub
    Public ReadOnly Property bCancelRead() As Boolean
        Get
            Return _CancelRead
        End Get
    End Property
    Private Sub frmReadFolders_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim bUseIcon As Boolean = False

        ' A setting value of 2 selects the folder48 icon; any other value selects xpfolder48.
        bUseIcon = oGlobal.Settings.GetInt(SettingKey.UserInterfaceIcons) = 2

        Me.lblMain.Text = "Reading fonts from folder"

        If bUseIcon Then

            Me.picIcon.Image = My.Resources.folder48
        Else
            Me.picIcon.Image = My.Resources.xpfolder48
        End If

        Me.lblFolder.Visible = True
        Me.cmdCancel.Visible = True
        Me.ProgressBar.Visible = True
        Me.lblCurrentFile.Visible = False
        Me.Height = 152
        _BlueBarHeight = 84

        Me.picIcon.BorderStyle = BorderStyle.None

        SetFormFont(Me, "Tahoma")

        ' Lets the form paint before EnumPath blocks the UI thread, because Load does not return
        ' until both phases have finished.
        Application.DoEvents()
        EnumPath()
    End Sub
    Private Sub frmReadFolders_FormClosed(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosedEventArgs) Handles Me.FormClosed
        aDir = Nothing
    End Sub
    Public Sub RefreshStatusLabels()
        Me.lblStatus.Refresh()
        Me.lblCurrentFont.Refresh()
        Me.lblCurrentFile.Refresh()
        Application.DoEvents()
    End Sub
    Private Sub frmSplash_Paint(ByVal sender As Object, ByVal e As PaintEventArgs) Handles Me.Paint

        Dim BlueBarBrush As SolidBrush
        Dim LighterBlueBrush As SolidBrush
        Dim LinearBlueGradientBrush As Drawing2D.LinearGradientBrush

        Dim DarkBlue As Color
        Dim MediumBlue As Color
        Dim Whitish As Color
        Dim LightBlue As Color
        Dim BlueBarHeight As Integer
        Dim LighterBlueHeight As Integer

        Dim g As Graphics
        Dim GradientToRect As Rectangle
        Dim rectBlueBar As Rectangle
        Dim rectLighterBlue As Rectangle

        DarkBlue = Color.FromArgb(0, 51, 153)
        MediumBlue = Color.FromArgb(99, 117, 214)
        Whitish = Color.FromArgb(210, 228, 240)
        LightBlue = Color.FromArgb(47, 83, 175)

        BlueBarBrush = New SolidBrush(DarkBlue)
        LighterBlueBrush = New SolidBrush(MediumBlue)

        BlueBarHeight = Me._BlueBarHeight
        LighterBlueHeight = 5
        g = e.Graphics

        ' The top area fills all of the form except the bottom stripe and bar; with Height 152 it
        ' covers 0 to 62, the 5-pixel stripe starts at 63, and the dark bar runs from 68 to the
        ' bottom.
        rectBlueBar = New Rectangle(0, 0, Me.Width, Me.Height - (BlueBarHeight + LighterBlueHeight))

        g.FillRectangle(LighterBlueBrush, rectBlueBar)

        ' Create the gradient light blue area at the 
        '  bottom of the form

        rectLighterBlue = New Rectangle(0, Me.Height - (BlueBarHeight + LighterBlueHeight), CInt(Me.Width / 2), 5)

        ' The brush spans only half the width, and TileFlipX mirrors it across the full-width
        ' fill, so the colour runs light blue, whitish, light blue.
        LinearBlueGradientBrush = New Drawing2D.LinearGradientBrush(rectLighterBlue, _
            LightBlue, Whitish, Drawing2D.LinearGradientMode.Horizontal)

        LinearBlueGradientBrush.WrapMode = Drawing2D.WrapMode.TileFlipX

        g.FillRectangle(LinearBlueGradientBrush, New Rectangle(0, Me.Height - (BlueBarHeight + LighterBlueHeight), Me.Width, 5))


        GradientToRect = New Rectangle(0, Me.Height - BlueBarHeight, Me.Width, BlueBarHeight)
        g.FillRectangle(BlueBarBrush, GradientToRect)
        BlueBarBrush.Dispose()
        LighterBlueBrush.Dispose()
        LinearBlueGradientBrush.Dispose()
    End Sub
    Private Sub DrawGradient(ByVal color1 As Color, ByVal color2 As Color, ByVal mode As Drawing2D.LinearGradientMode)
        ' Get the bounds for the gradient
        Dim bounds As New RectangleF(0, 0, Me.Width, Me.Height)

        ' Create the gradient, the colors, and the direction
        Dim gBrush As New Drawing2D.LinearGradientBrush(bounds, color1, color2, mode)

        ' Draw the gradient to the form
        Dim g As Graphics = Me.CreateGraphics

        g.FillRectangle(gBrush, New RectangleF(0, 0, Me.Width, Me.Height))
        g.Dispose()

    End Sub

    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        _CancelRead = True
        ' This handler can only run during a DoEvents call inside the read loops. It passes the
        ' request to both helpers so whichever phase is active can stop.
        aDir.CancelRead = True
        _EnumFontFolder.CancelRead()
    End Sub
    Private Sub EnumPath()

        Dim c As Integer

        aDir.Path = _Path
        aDir.CancelRead = False
        aDir.IncludeSubdirectories = True
        ' Clearing the list first leaves only the two font patterns for this scan.
        aDir.Extensions.Clear()
        aDir.Extensions.Add("*.ttf")
        aDir.Extensions.Add("*.otf")

        ' The handler is attached only while ReadFilesFromPath runs and is removed straight after
        ' it, so this form stops getting directory updates once the scan is done.
        AddHandler aDir.DirectoryChange, AddressOf aDir_DirectoryChange

        aDir.ReadFilesFromPath()

        _aFiles = aDir.Files

        RemoveHandler aDir.DirectoryChange, AddressOf aDir_DirectoryChange

        If Not _CancelRead Then
            ' Maximum equals the file count because FontReadStart sets Value to the running file
            ' number, and Value must stay within the bar's range.
            Me.ProgressBar.Maximum = aFiles.Count
            AddHandler _EnumFontFolder.FontRead, AddressOf _EnumFontFolder_FontRead
            AddHandler _EnumFontFolder.FontReadStart, AddressOf _EnumFontFolder_FontReadStart
            _EnumFontFolder.FileList = aFiles
            _EnumFontFolder.ReadFonts()
            RemoveHandler _EnumFontFolder.FontRead, AddressOf _EnumFontFolder_FontRead
            RemoveHandler _EnumFontFolder.FontReadStart, AddressOf _EnumFontFolder_FontReadStart
        End If

        c = 2
        ' Setting DialogResult here ends the modal dialog as soon as loading completes, whether
        ' the run finished or was cancelled.
        Me.DialogResult = DialogResult.OK

    End Sub
    Private Sub aDir_DirectoryChange(ByVal pDirectoryName As String)
        lblStatus.Text = "Reading directory structure"
        Me.lblCurrentFont.Text = pDirectoryName
        Application.DoEvents()
    End Sub
    Private Sub _EnumFontFolder_FontRead(ByVal pFilename As String, ByVal pFontName As String, ByVal pCount As Integer, ByVal pTotal As Integer)

        Dim currentCursor As Cursor = Me.Cursor
        Me.lblCurrentFont.Text = pFontName
        Me.lblCurrentFont.Refresh()
        Application.DoEvents()
    End Sub
    Private Sub _EnumFontFolder_FontReadStart(ByVal pFilename As String, ByVal pCount As Integer, ByVal pTotal As Integer)

        Dim currentCursor As Cursor = Me.Cursor
        Dim pf As String = "Reading file {0} of {1}"

        ' Zero decimal places with default grouping turns 1234 of 2000 into text such as "Reading
        ' file 1,234 of 2,000", with separators that follow the current culture.
        Me.lblStatus.Text = String.Format(pf, _
        FormatNumber(pCount, 0, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault), _
        FormatNumber(pTotal, 0, TriState.UseDefault, TriState.UseDefault, TriState.UseDefault))
        Me.lblCurrentFile.Text = pFilename
        Me.ProgressBar.Value = pCount
        ' Refresh forces an immediate repaint because the UI thread is otherwise busy reading
        ' files.
        Me.lblCurrentFile.Refresh()
        Me.ProgressBar.Refresh()
        Application.DoEvents()
    End Sub


End Class
End Namespace
