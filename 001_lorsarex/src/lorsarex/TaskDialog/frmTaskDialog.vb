Option Strict Off
Option Explicit On

Namespace lorsarex.TaskDialog

''' <summary>
''' The form cTaskDialog.MessageBox shows. A white upper area holds the icon, the main
''' instruction, the content and the details; the grey lower area holds the verification check
''' box and the buttons; the footer sits under it.
''' </summary>
Friend Class frmTaskDialog
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Starting width of the text column; mLayout only widens it, when the verification check box
    ''' and the buttons need more room.
    ''' </summary>
    Private Const CONTENT_WIDTH As Integer = 360
    ''' <summary>
    ''' Outer margin, also used as the gap between the icon and the text and around the buttons.
    ''' </summary>
    Private Const GAP As Integer = 10

    ''' <summary>
    ''' No designer builds these controls; the constructor sets their properties and nests them in
    ''' the three panels.
    ''' </summary>
    Friend WithEvents pnlMain As New Panel
    Friend WithEvents picMain As New PictureBox
    Friend WithEvents lblInstruction As New Label
    Friend WithEvents lblContent As New Label
    Friend WithEvents lnkDetails As New LinkLabel
    Friend WithEvents lblDetails As New Label
    Friend WithEvents pnlButtons As New Panel
    Friend WithEvents chkVerification As New CheckBox
    Friend WithEvents cmdOK As New Button
    Friend WithEvents cmdYes As New Button
    Friend WithEvents cmdNo As New Button
    Friend WithEvents pnlFooter As New Panel
    Friend WithEvents picFooter As New PictureBox
    Friend WithEvents lblFooter As New Label

    Public Sub New()
        ' With scaling off, the pixel positions mLayout sets are used as they stand.
        Me.AutoScaleMode = AutoScaleMode.None
        Me.Font = SystemFonts.MessageBoxFont
        Me.FormBorderStyle = FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.ShowIcon = False
        Me.ShowInTaskbar = False
        ' The dialog is centred on the owner that cTaskDialog passes to ShowDialog.
        Me.StartPosition = FormStartPosition.CenterParent
        Me.BackColor = SystemColors.Control

        pnlMain.BackColor = Color.White
        picMain.SizeMode = PictureBoxSizeMode.StretchImage
        lblInstruction.Font = New Font(Me.Font.FontFamily, 11.0!, FontStyle.Regular)
        lblInstruction.ForeColor = Color.FromArgb(0, 51, 153)
        ' With UseMnemonic off, an ampersand in the caller's text is shown as it is, not taken as
        ' an access key.
        lblInstruction.UseMnemonic = False
        lblContent.UseMnemonic = False
        lblDetails.UseMnemonic = False
        lblFooter.UseMnemonic = False
        lnkDetails.Text = "Show details"
        lnkDetails.AutoSize = True
        chkVerification.AutoSize = True
        picFooter.SizeMode = PictureBoxSizeMode.StretchImage

        cmdOK.Text = "OK"
        cmdOK.DialogResult = DialogResult.OK
        cmdYes.Text = "&Yes"
        cmdYes.DialogResult = DialogResult.Yes
        cmdNo.Text = "&No"
        cmdNo.DialogResult = DialogResult.No

        ' The panels get no size here; mLayout sizes them at Load.
        pnlMain.Controls.AddRange(New Control() {picMain, lblInstruction, lblContent, lnkDetails, lblDetails})
        pnlButtons.Controls.AddRange(New Control() {chkVerification, cmdOK, cmdYes, cmdNo})
        pnlFooter.Controls.AddRange(New Control() {picFooter, lblFooter})
        Me.Controls.AddRange(New Control() {pnlMain, pnlButtons, pnlFooter})
    End Sub

#Region "setup"
    ''' <summary>
    ''' Fills the dialog; a part whose text is empty is not shown.
    ''' </summary>
    Friend Sub mSetup(ByVal pTitle As String, ByVal pInstruction As String, ByVal pContent As String, _
                      ByVal pExpandedInfo As String, ByVal pFooter As String, ByVal pVerification As String, _
                      ByVal pButtons As eTaskDialogButtons, ByVal pMainIcon As eSysIcons, ByVal pFooterIcon As eSysIcons)
        Me.Text = pTitle
        lblInstruction.Text = pInstruction
        lblContent.Text = pContent
        lblDetails.Text = pExpandedInfo
        lblDetails.Visible = False
        ' Details start hidden even when given; the link shows only when there is detail text.
        lnkDetails.Visible = Not String.IsNullOrEmpty(pExpandedInfo)
        chkVerification.Text = pVerification
        chkVerification.Visible = Not String.IsNullOrEmpty(pVerification)
        lblFooter.Text = pFooter
        pnlFooter.Visible = Not String.IsNullOrEmpty(pFooter)

        ' Blank or any unmapped value gives Nothing, which hides the picture box so mLayout starts
        ' the text at the left margin.
        picMain.Image = GetIconImage(pMainIcon)
        picMain.Visible = picMain.Image IsNot Nothing
        picFooter.Image = GetIconImage(pFooterIcon)
        picFooter.Visible = picFooter.Image IsNot Nothing

        cmdOK.Visible = (pButtons = eTaskDialogButtons.OK)
        cmdYes.Visible = (pButtons = eTaskDialogButtons.YesNo)
        cmdNo.Visible = (pButtons = eTaskDialogButtons.YesNo)
        ' Enter presses the accept button and Escape the cancel one; with OK both are the same
        ' button, and with Yes/No, Escape gives No.
        If pButtons = eTaskDialogButtons.YesNo Then
            Me.AcceptButton = cmdYes
            Me.CancelButton = cmdNo
        Else
            Me.AcceptButton = cmdOK
            Me.CancelButton = cmdOK
        End If
    End Sub

    Private Shared Function GetIconImage(ByVal pIcon As eSysIcons) As Image
        Select Case pIcon
            Case eSysIcons.Information : Return SystemIcons.Information.ToBitmap
            Case eSysIcons.Question : Return SystemIcons.Question.ToBitmap
            Case eSysIcons.Warning : Return SystemIcons.Warning.ToBitmap
            Case eSysIcons.Error : Return SystemIcons.Error.ToBitmap
            Case eSysIcons.Application : Return SystemIcons.Application.ToBitmap
            Case Else : Return Nothing
        End Select
    End Function
#End Region

#Region "layout"
    ''' <summary>
    ''' Places every visible part from the top down and sizes the form to hold them.
    ''' </summary>
    Private Sub mLayout()
        Dim x As Integer = GAP
        Dim y As Integer = GAP
        Dim w As Integer = CONTENT_WIDTH
        Dim nButtonWidth As Integer = 80
        ' mSetup shows either OK alone or Yes and No, so OK's visibility gives the count.
        Dim nButtons As Integer = IIf(cmdOK.Visible, 1, 2)

        If picMain.Visible Then
            picMain.SetBounds(GAP, GAP, 32, 32)
            x = GAP + 32 + GAP
        End If
        ' The dialog widens when the verification text and the buttons don't fit on one row.
        If chkVerification.Visible Then
            ' The row needs the check box, each 80-pixel button with its 6-pixel gap and both
            ' margins, less the indent x. With an icon x is 52; a 300-wide check box and two
            ' buttons give 300 + 172 + 20 - 52 = 440, so w becomes 440.
            w = Math.Max(w, chkVerification.PreferredSize.Width + nButtons * (nButtonWidth + 6) + 2 * GAP - x)
        End If

        y = PlaceLabel(lblInstruction, x, y, w)
        y = PlaceLabel(lblContent, x, y, w)
        If lnkDetails.Visible Then
            lnkDetails.Location = New Point(x, y)
            y += lnkDetails.PreferredHeight + 4
            ' The details take room only after the link has been clicked, since mSetup hides them.
            If lblDetails.Visible Then y = PlaceLabel(lblDetails, x, y, w)
        End If
        ' The white panel is at least tall enough for the 32-pixel icon with its margins.
        If picMain.Visible Then y = Math.Max(y, GAP + 32 + GAP)
        ' This width also sets the button strip, the footer and the form.
        pnlMain.SetBounds(0, 0, x + w + GAP, y + GAP)

        pnlButtons.SetBounds(0, pnlMain.Bottom, pnlMain.Width, 44)
        ' Buttons are placed right to left from the right margin in the order No, Yes, OK, so Yes
        ' lands left of No.
        Dim bx As Integer = pnlButtons.Width - GAP
        For Each cmd As Button In New Button() {cmdNo, cmdYes, cmdOK}
            If cmd.Visible Then
                bx -= nButtonWidth
                cmd.SetBounds(bx, GAP, nButtonWidth, 24)
                bx -= 6
            End If
        Next
        ' The check box sits at the left of the strip, 4 pixels lower than the buttons.
        chkVerification.Location = New Point(GAP, GAP + 4)

        Dim nBottom As Integer = pnlButtons.Bottom
        If pnlFooter.Visible Then
            Dim fx As Integer = GAP
            If picFooter.Visible Then
                picFooter.SetBounds(GAP, 6, 16, 16)
                fx = GAP + 16 + 6
            End If
            Dim fy As Integer = PlaceLabel(lblFooter, fx, 6, pnlMain.Width - fx - GAP)
            ' The footer is at least 28 pixels tall; a 13-pixel line gives fy = 6 + 13 + 8 = 27,
            ' so the panel is 33 high.
            pnlFooter.SetBounds(0, nBottom, pnlMain.Width, Math.Max(fy, 22) + 6)
            nBottom = pnlFooter.Bottom
        End If

        ' The client area is exactly the stacked panels.
        Me.ClientSize = New Size(pnlMain.Width, nBottom)
    End Sub

    ''' <summary>
    ''' Wraps a label's text to the width given and returns the y below it; an empty label is
    ''' hidden and takes no room.
    ''' </summary>
    Private Function PlaceLabel(ByVal pLabel As Label, ByVal x As Integer, ByVal y As Integer, ByVal w As Integer) As Integer
        ' This is where the instruction and content labels get hidden when empty.
        If String.IsNullOrEmpty(pLabel.Text) Then
            pLabel.Visible = False
            Return y
        End If
        ' The text is wrapped at width w with no height limit; the label gets 2 extra pixels and
        ' the next part starts 8 below the text, so text 30 high placed at y 10 returns 48.
        Dim sz As Size = TextRenderer.MeasureText(pLabel.Text, pLabel.Font, New Size(w, Integer.MaxValue), TextFormatFlags.WordBreak)
        pLabel.SetBounds(x, y, w, sz.Height + 2)
        Return y + sz.Height + 8
    End Function
#End Region

#Region "events"
    Private Sub frmTaskDialog_Load(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Load
        ' Layout runs at Load, after mSetup has filled the controls and after any border change
        ' made by cTaskDialog.
        mLayout()
    End Sub

    Private Sub lnkDetails_LinkClicked(ByVal sender As Object, ByVal e As LinkLabelLinkClickedEventArgs) Handles lnkDetails.LinkClicked
        ' After toggling, mLayout runs again and the form grows or shrinks to fit the details.
        lblDetails.Visible = Not lblDetails.Visible
        ' IIf returns Object, which Option Strict Off lets pass as the link's text.
        lnkDetails.Text = IIf(lblDetails.Visible, "Hide details", "Show details")
        mLayout()
    End Sub

    Private Sub pnlButtons_Paint(ByVal sender As Object, ByVal e As PaintEventArgs) Handles pnlButtons.Paint
        ' Draws a separator along the top edge of the button strip.
        e.Graphics.DrawLine(SystemPens.ControlDark, 0, 0, pnlButtons.Width, 0)
    End Sub

    Private Sub pnlFooter_Paint(ByVal sender As Object, ByVal e As PaintEventArgs) Handles pnlFooter.Paint
        ' Draws a separator along the top edge of the footer.
        e.Graphics.DrawLine(SystemPens.ControlDark, 0, 0, pnlFooter.Width, 0)
    End Sub
#End Region

End Class
End Namespace
