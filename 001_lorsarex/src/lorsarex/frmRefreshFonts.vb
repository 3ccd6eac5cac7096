' A borderless progress dialog shown while fonts are read from a folder or a font group. The mode
' passed to the constructor sets the heading, the icon and which controls are shown. Work running
' on another thread reports progress through the mSet methods. Each of those first checks
' InvokeRequired and, if needed, re-invokes itself on the UI thread through a delegate with the
' same signature, so controls are only touched there. The Cancel button only raises
' eCancelClicked; stopping the work is left to whoever handles it.
Option Explicit On
Namespace lorsarex
Public Class frmRefreshFonts


    ''' <summary>
    ''' Raised only from cmdCancel_Click, on the UI thread; handlers must signal the worker
    ''' themselves.
    ''' </summary>
    Public Event eCancelClicked()

    ''' <summary>
    ''' Unlike the mode constructor, this skips SetFormFont, the borderless style, the region and
    ''' the mode setter, so the form keeps its designer appearance.
    ''' </summary>
    Public Sub New()
        Call Me.InitializeComponent()
    End Sub

    Public Property pCurrentFile() As String
        Get
            Return _CurrentFile
        End Get
        Set(ByVal Value As String)
            Dim mCompactPathText As String = ""
            _CurrentFile = Value
            ' The full path is kept in _CurrentFile, but the label gets a version shortened with a
            ' middle ellipsis to fit the label's current width and font.
            mCompactPathText = bralerel.string.string.CompactPath(Value, lblCurrentFile.Width, lblCurrentFile.Font, TextFormatFlags.PathEllipsis)
            Me.mSetFilename(mCompactPathText)
        End Set
    End Property

    Sub New(ByVal tDialogMode As eFontListSelection)
        Call Me.InitializeComponent()
        Call SetFormFont(Me)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.None
        ' The region is built from the size at construction time, so a later resize does not
        ' reshape it.
        Me.Region = New Region(DrawingHelper.RoundedRect(Point.Empty, Size, _Radius, Corner.None))

        ' Assigned through the property rather than the field so the heading, icon and control
        ' visibility are applied.
        Me.pDialogMode = tDialogMode
    End Sub

    Public Property pDialogMode() As eFontListSelection
        Get
            Return _DialogMode
        End Get
        Set(ByVal Value As eFontListSelection)
            _DialogMode = Value
            Dim IconStyle As eIconStyle = modMenu.GetIconStyle
            ' Only two modes change the display; any other value is still stored and still resets
            ' the cursor, but the labels and icon stay as they were.
            Select Case _DialogMode
                Case eFontListSelection.UninstalledFonts
                    Me.lblMain.Text = "Reading fonts from folder"
                    Me.picIcon.Image = cIcons.GetIcon(cIcons.eIcon.Folder, IconStyle, cIcons.eSize.s48)
                    Me.lblFolder.Visible = True
                    Me.cmdCancel.Visible = True
                    Me.ProgressBar.Visible = True
                Case eFontListSelection.FontGroups
                    Me.lblMain.Text = "Reading font group"
                    Me.picIcon.Image = cIcons.GetIcon(cIcons.eIcon.FolderGroup, IconStyle, cIcons.eSize.s48)
                    Me.lblFolder.Visible = True
                    Me.cmdCancel.Visible = True
                    Me.ProgressBar.Visible = True
            End Select
            Me.Cursor = Cursors.Arrow
        End Set
    End Property
    ''' <summary>
    ''' Clears the designer placeholder text so stale captions don't show before the first status
    ''' update.
    ''' </summary>
    Private Sub frmRefreshFonts_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.lblCurrentFile.Text = ""
        Me.lblCurrentFont.Text = ""
        Me.lblFolder.Text = ""
        Me.lblStatus.Text = ""
        Me._BlueBarHeight = 90
        Me.picIcon.BorderStyle = System.Windows.Forms.BorderStyle.None
        Call SetFormFont(Me)
        Me.lblFolder.AutoSize = True
        Me.lblStatus.AutoSize = True
    End Sub
    ''' <summary>
    ''' Forces the three labels to repaint at once, so new text appears even while the UI thread is
    ''' too busy to process its message queue.
    ''' </summary>
    Public Sub RefreshStatusLabels()
        Me.lblStatus.Refresh()
        Me.lblCurrentFont.Refresh()
        Me.lblCurrentFile.Refresh()
    End Sub

    Private Sub frmRefreshFonts_Paint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles Me.Paint
        Draw3dRoundBorder(Me, _Radius)
    End Sub
    ''' <summary>
    ''' Paints straight onto a temporary surface, so the gradient is not kept and the next Paint
    ''' replaces it.
    ''' </summary>
    Private Sub DrawGradient(ByVal color1 As Color, ByVal color2 As Color, ByVal mode As System.Drawing.Drawing2D.LinearGradientMode)
        Dim GradientBrush As New Drawing2D.LinearGradientBrush(New RectangleF(0, 0, Me.Width, Me.Height), color1, color2, mode)
        Dim Graph As Graphics = Me.CreateGraphics
        Graph.FillRectangle(GradientBrush, New RectangleF(0, 0, Me.Width, Me.Height))
        Graph.Dispose()
        GradientBrush.Dispose()
        GradientBrush = Nothing
    End Sub
    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
        RaiseEvent eCancelClicked()
    End Sub
    ''' <summary>
    ''' Draws a rounded shadow outline via an offscreen bitmap, then two inset rectangles: a
    ''' highlight at 3 px and a shadow line at 4 px.
    ''' </summary>
    Private Sub DrawFormBorder()
        Dim clientRect As Rectangle = Me.ClientRectangle
        Dim borderRect As New Rectangle
        Dim highlightRect As New Rectangle
        Dim g As Graphics = Graphics.FromHwnd(Me.Handle)
        Dim shadowPen As New Pen(SystemColors.ControlDarkDark)
        Dim highlightPen As New Pen(SystemColors.ButtonFace, 2)

        clientRect.Width = clientRect.Width
        clientRect.Height = clientRect.Height

        'create a client-sized bitmap
        Dim aBitmap As Bitmap = New Bitmap(clientRect.Width, clientRect.Height)

        'create a graphics object for the image
        Dim aBuffer As Graphics = Graphics.FromImage(aBitmap)

        ' Shrinking by one keeps the outline's right and bottom edges on the last visible pixel
        ' instead of just outside it.
        clientRect.Width -= 1
        clientRect.Height -= 1

        'draw into the image buffer
        Dim borderPath As Drawing2D.GraphicsPath = DrawingHelper.RoundedRect(clientRect, _Radius, Corner.None)
        aBuffer.SmoothingMode = Drawing2D.SmoothingMode.AntiAlias
        aBuffer.DrawPath(shadowPen, borderPath)

        'draw the image buffer into the graphics
        g.DrawImage(aBitmap, 0, 0)

        ' For a 200x100 client, clientRect is 199x99 here, giving a highlight at (3,3) sized
        ' 194x94 and a border at (4,4) sized 191x91.
        highlightRect.X = clientRect.X + 3
        highlightRect.Y = clientRect.Y + 3
        highlightRect.Width = clientRect.Width - 5
        highlightRect.Height = clientRect.Height - 5
        g.DrawRectangle(highlightPen, highlightRect)

        borderRect.X = clientRect.X + 4
        borderRect.Y = clientRect.Y + 4
        borderRect.Width = clientRect.Width - 8
        borderRect.Height = clientRect.Height - 8
        g.DrawRectangle(shadowPen, borderRect)

        'free up resources
        aBitmap.Dispose()
        aBuffer.Dispose()
        borderPath.Dispose()
    End Sub
    Private _DialogMode As eFontListSelection = eFontListSelection.UninstalledFonts
    Private _BlueBarHeight As Integer = 90
    Private _FadeInterval As Integer = 25
    Private _CurrentFile As String
    Private _CurrentPath As String
    Private _Radius As Integer = 0

    ''' <summary>
    ''' Call this before mSetProgressValue, since values outside Minimum..Maximum make the value
    ''' setter fail.
    ''' </summary>
    Public Sub mSetProgressMinMax(ByVal pMin As Integer, ByVal pMax As Integer)
        If Me.InvokeRequired Then
            Dim d As New delSetProgressMinMax(AddressOf mSetProgressMinMax)
            Me.Invoke(d, New Object() {pMin, pMax})
        Else
            Me.ProgressBar.Minimum = pMin
            Me.ProgressBar.Maximum = pMax
        End If
    End Sub
    Public Sub mSetProgressValue(ByVal pValue As Integer)
        If Me.InvokeRequired Then
            Dim d As New delSetProgressValue(AddressOf mSetProgressValue)
            Me.Invoke(d, New Object() {pValue})
        Else
            Try
                ' Stepping one past the target and back makes the bar draw the target at once
                ' instead of animating toward it. At the maximum, Maximum is raised first so the
                ' extra step is allowed; for example, with Maximum 50 and pValue 50, Maximum goes
                ' to 51, Value to 51, then Maximum back to 50.
                If pValue = Me.ProgressBar.Maximum Then
                    Me.ProgressBar.Maximum = pValue + 1
                    Me.ProgressBar.Value = pValue + 1
                    Me.ProgressBar.Maximum = pValue
                Else
                    Me.ProgressBar.Value = pValue + 1
                End If
                Me.ProgressBar.Value = pValue
            Catch ex As Exception
                Dim msg As String = ""
            End Try
        End If
    End Sub
    Public Sub mSetProgressStyle(ByVal pProgressBarStyle As System.Windows.Forms.ProgressBarStyle)
        If Me.InvokeRequired Then
            Dim d As New delSetProgressStyle(AddressOf mSetProgressStyle)
            Me.Invoke(d, New Object() {pProgressBarStyle})
        Else
            Me.ProgressBar.Style = pProgressBarStyle
        End If
    End Sub
    ''' <summary>
    ''' Marquee speed only has a visible effect once the style is set to Marquee through
    ''' mSetProgressStyle.
    ''' </summary>
    Public Sub mSetProgressAnimationSpeetd(ByVal pAnimationSpeed As Integer)
        If Me.InvokeRequired Then
            Dim d As New delSetProgressAnimationSpeed(AddressOf mSetProgressAnimationSpeetd)
            Me.Invoke(d, New Object() {pAnimationSpeed})
        Else
            Me.ProgressBar.MarqueeAnimationSpeed = pAnimationSpeed
        End If
    End Sub

    Public Sub mSetFilename(ByVal pFilename As String)
        If Me.InvokeRequired Then
            Dim d As New delSetFileName(AddressOf mSetFilename)
            Me.Invoke(d, New Object() {pFilename})
        Else
            Me.lblCurrentFile.Text = pFilename
        End If
    End Sub
    Public Sub mSetCurrentfont(ByVal pFontName As String)
        If Me.InvokeRequired Then
            Dim d As New delSetCurrentFont(AddressOf mSetCurrentfont)
            Me.Invoke(d, New Object() {pFontName})
        Else
            Me.lblCurrentFont.Text = pFontName
        End If
    End Sub
    Public Sub mSetCurrentPath(ByVal pPath As String)
        If Me.InvokeRequired Then
            ' Reuses delSetCurrentFont because it has the same single-string signature.
            Dim d As New delSetCurrentFont(AddressOf mSetCurrentPath)
            Me.Invoke(d, New Object() {pPath})
        Else
            Me.lblFolder.Text = pPath
        End If
    End Sub
    Public Sub mSetStatus(ByVal pStatus As String)
        If Me.InvokeRequired Then
            Dim d As New delSetStatus(AddressOf mSetStatus)
            Me.Invoke(d, New Object() {pStatus})
        Else
            Me.lblStatus.Text = pStatus
        End If
    End Sub

    ''' <summary>
    ''' Sets the status, font and file labels in one marshalled call. The file text is shown as
    ''' given, without the path shortening pCurrentFile does.
    ''' </summary>
    Public Sub mSetText(ByVal pLine1 As String, ByVal pline2 As String, ByVal pLine3 As String)
        If Me.InvokeRequired Then
            Dim d As New delSetText(AddressOf mSetText)
            Me.Invoke(d, New Object() {pLine1, pline2, pLine3})
        Else
            Me.lblStatus.Text = pLine1
            Me.lblCurrentFont.Text = pline2
            Me.lblCurrentFile.Text = pLine3
        End If
    End Sub

    ''' <summary>
    ''' Each delegate matches one setter's signature so that setter can pass itself to Invoke.
    ''' </summary>
    Public Delegate Sub delSetProgressMinMax(ByVal pMin As Integer, ByVal pMax As Integer)
    Public Delegate Sub delSetProgressValue(ByVal pValue As Integer)
    Public Delegate Sub delSetProgressStyle(ByVal pProgressBarStyle As System.Windows.Forms.ProgressBarStyle)
    Public Delegate Sub delSetProgressAnimationSpeed(ByVal pAnimationSpeed As Integer)
    Public Delegate Sub delSetFileName(ByVal pString As String)
    Public Delegate Sub delSetCurrentFont(ByVal pString As String)
    Public Delegate Sub delSetStatus(ByVal pString As String)
    Public Delegate Sub delSetText(ByVal pLine1 As String, ByVal pLine2 As String, ByVal pLine3 As String)
End Class
End Namespace
