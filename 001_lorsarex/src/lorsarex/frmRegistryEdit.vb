Namespace lorsarex
Public Class frmRegistryEdit

    ''' <summary>
    ''' Must end with a backslash, so removing it leaves a bare file name.
    ''' </summary>
    Private _FontsFolder As String = ""
    Private _SelectedFile As String = ""

#Region "Public"

    ''' <summary>
    ''' The location of the Fonts folder (including backslash)
    ''' </summary>
    Public Property pFontsFolder() As String
        Get
            Return _FontsFolder
        End Get
        Set(ByVal ipvalData As String)
            _FontsFolder = ipvalData
        End Set
    End Property

    ''' <summary>
    ''' The full path to the selected font
    ''' </summary>
    Public ReadOnly Property pSelectedFile() As String
        Get
            Return _SelectedFile
        End Get
    End Property

#End Region

    Public Sub New()

        Dim lIconStyle As eIconStyle = modMenu.GetIconStyle()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.

        'set icon according to user's OS version
        Select Case lIconStyle
            Case eIconStyle.Windows10
                Me.Icon = My.Resources.registry_10
            Case Else
                ' Replaces the icon loaded by InitializeComponent.
                Me.Icon = My.Resources.registry_7
        End Select

    End Sub

    ''' <summary>
    ''' Also runs on Enter, since this is the AcceptButton. The form stays open until validation
    ''' passes.
    ''' </summary>
    Private Sub cmdOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdOK.Click

        'quit if invalid input has been entered
        If Me.ValidateForm() = False Then Exit Sub

        'return OK
        Me.DialogResult = Windows.Forms.DialogResult.OK

        'close form
        Me.Close()

    End Sub

    Private Sub cmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCancel.Click

        'return cancel
        Me.DialogResult = Windows.Forms.DialogResult.Cancel

        'close form
        Me.Close()

    End Sub

    Private Sub cmdSelectFont_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSelectFont.Click

        Dim lDialog As OpenFileDialog
        Dim lFile As String

        'open file dialog
        lDialog = New OpenFileDialog
        lDialog.DefaultExt = ".ttf"
        lDialog.Filter = "TrueType Font (*.ttf)|*.ttf|OpenType Font (*.otf)|*.otf;"
        lDialog.FilterIndex = 1
        lDialog.Title = "Select font file"
        lDialog.ShowDialog(Me)

        ' FileName stays empty when the dialog is cancelled, which the length check relies on.
        lFile = lDialog.FileName
        lDialog.Dispose()

        'exit if no file was selected
        If lFile.Length = 0 Then Exit Sub

        ' Keeps the full path, while the text box gets the shortened form. ValidateForm replaces
        ' it when OK is pressed.
        _SelectedFile = lFile

        'convert full path to short path
        If lFile.IndexOf(_FontsFolder, StringComparison.CurrentCultureIgnoreCase) = 0 Then
            ' Lowercases the whole path, so "C:\Windows\Fonts\Arial.ttf" with folder
            ' "C:\Windows\Fonts\" shows as "arial.ttf".
            lFile = lFile.ToLower.Replace(_FontsFolder.ToLower, "")
        End If

        'save path to textbox
        txtData.Text = lFile

    End Sub

    Private Function ValidateForm() As Boolean

        'validates form values.  
        'Returns True if form contains valid values

        Dim lMsg As String = ""
        Dim lFile As String = ""
        Dim lGoodFile As Boolean = True

        '---validate font path
        lFile = txtData.Text.Trim

        If lFile.Length = 0 Then
            lMsg = "Please specify a TrueType or OpenType font file."
            MsgBox(lMsg, MsgBoxStyle.Information, "Printer's Apprentice")
            'focus cell
            txtData.Focus()
            Return False
        End If

        'if value is not fully-qualified then append Fonts folder
        If lFile.IndexOf("\") = -1 Then lFile = IO.Path.Combine(_FontsFolder, lFile)

        ' Stored before the existence check, so "arial.ttf" typed with folder "C:\Windows\Fonts\"
        ' becomes "C:\Windows\Fonts\arial.ttf" here.
        _SelectedFile = lFile

        'warn if file doesn't exist
        If IO.File.Exists(lFile) = False Then
            lMsg = lFile & vbCrLf & vbCrLf
            lMsg &= "This font file does not exist!"
            MsgBox(lMsg, MsgBoxStyle.Information, "Printer's Apprentice")
            'focus cell
            txtData.Focus()
            Return False
        End If

        Return True

    End Function

End Class
End Namespace
