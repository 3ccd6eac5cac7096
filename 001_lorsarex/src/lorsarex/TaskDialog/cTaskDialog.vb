Option Strict Off
Option Explicit On

Namespace lorsarex.TaskDialog

#Region "enums"
''' <summary>
''' The button sets a task dialog can show.
''' </summary>
Public Enum eTaskDialogButtons
    OK
    YesNo
End Enum

''' <summary>
''' The system icon shown beside the main instruction or the footer. Blank (0) shows none.
''' </summary>
Public Enum eSysIcons
    Blank = 0
    Information
    Question
    Warning
    [Error]
    Application
End Enum
#End Region

''' <summary>
''' Shows a task dialog: a main instruction, its content, optional details, a verification check
''' box and a footer, with OK or Yes/No buttons. The dialog is a plain form (frmTaskDialog).
''' </summary>
Public Class cTaskDialog

    Private Shared _VerificationChecked As Boolean = False
    Private Shared _ForceEmulationMode As Boolean = False
    Private Shared _UseToolWindowOnXP As Boolean = False

#Region "properties"
    ''' <summary>
    ''' The state of the verification check box when the last dialog closed.
    ''' </summary>
    Public Shared ReadOnly Property VerificationChecked() As Boolean
        Get
            Return _VerificationChecked
        End Get
    End Property

    ''' <summary>
    ''' Every dialog is drawn by frmTaskDialog, so this only keeps the callers' setting.
    ''' </summary>
    Public Shared Property ForceEmulationMode() As Boolean
        Get
            Return _ForceEmulationMode
        End Get
        Set(ByVal value As Boolean)
            _ForceEmulationMode = value
        End Set
    End Property

    ''' <summary>
    ''' When True the dialog has a tool window frame.
    ''' </summary>
    Public Shared Property UseToolWindowOnXP() As Boolean
        Get
            Return _UseToolWindowOnXP
        End Get
        Set(ByVal value As Boolean)
            _UseToolWindowOnXP = value
        End Set
    End Property
#End Region

#Region "public functions"
    ''' <summary>
    ''' Shows the dialog and returns the button clicked: OK, or Yes / No. Closing a Yes/No dialog
    ''' without a choice counts as No.
    ''' </summary>
    Public Shared Function MessageBox(ByVal Title As String, ByVal MainInstruction As String, ByVal Content As String, _
                                      Optional ByVal ExpandedInfo As String = "", Optional ByVal Footer As String = "", _
                                      Optional ByVal VerificationText As String = "", _
                                      Optional ByVal Buttons As eTaskDialogButtons = eTaskDialogButtons.OK, _
                                      Optional ByVal MainIcon As eSysIcons = eSysIcons.Blank, _
                                      Optional ByVal FooterIcon As eSysIcons = eSysIcons.Blank) As DialogResult
        Dim eResult As DialogResult

        Using oForm As New frmTaskDialog
            oForm.mSetup(Title, MainInstruction, Content, ExpandedInfo, Footer, VerificationText, Buttons, MainIcon, FooterIcon)
            If _UseToolWindowOnXP Then oForm.FormBorderStyle = FormBorderStyle.FixedToolWindow
            eResult = oForm.ShowDialog(Form.ActiveForm)
            _VerificationChecked = oForm.chkVerification.Checked
        End Using

        If Buttons = eTaskDialogButtons.YesNo AndAlso eResult <> DialogResult.Yes Then
            eResult = DialogResult.No
        ElseIf Buttons = eTaskDialogButtons.OK Then
            eResult = DialogResult.OK
        End If
        Return eResult
    End Function
#End Region

End Class
End Namespace
