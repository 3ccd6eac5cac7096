' Reports whether Windows visual styles are in effect and supplies a background colour for tab
' pages. That colour is also applied to group boxes and track bars on a user control. The colour
' is worked out lazily and cached in a field unless a caller sets it.
Namespace WelteRia
Public Class cVisualStyles
    Private _TabBackColor As System.Drawing.Color
    ''' <summary>
    ''' True only when the OS supports themes and the application is rendering with visual styles.
    ''' </summary>
    Public ReadOnly Property vsEnabled() As Boolean
        Get
            If System.Windows.Forms.OSFeature.Feature.IsPresent(System.Windows.Forms.OSFeature.Themes) = True Then
                Return System.Windows.Forms.Application.RenderWithVisualStyles
            Else
                Return False
            End If
        End Get
    End Property

    Public Property TabBackColor() As System.Drawing.Color
        Get
            ' An unset colour compares equal to Nothing, so the default is computed on the first
            ' read and cached; assigning an empty colour makes the next read compute it again.
            If Me._TabBackColor = Nothing Then
                Me._TabBackColor = GetVisualStyleTabColor()
            End If
            Return Me._TabBackColor
        End Get
        Set(ByVal Value As System.Drawing.Color)
            Me._TabBackColor = Value
        End Set
    End Property

    Private Function GetVisualStyleTabColor() As System.Drawing.Color
        Dim ve As System.Windows.Forms.VisualStyles.VisualStyleElement = System.Windows.Forms.VisualStyles.VisualStyleElement.Tab.Body.Normal
        Dim vr As System.Windows.Forms.VisualStyles.VisualStyleRenderer = Nothing
        If Me.vsEnabled Then vr = New System.Windows.Forms.VisualStyles.VisualStyleRenderer(ve)
        ' The result is always the system ControlLightLight colour, whatever the visual style
        ' state.
        Return System.Drawing.SystemColors.ControlLightLight
    End Function

    Public Sub ApplyTabBackColor(ByVal pUC As System.Windows.Forms.UserControl)
        ' Leaves every control untouched when visual styles are off.
        If Me.vsEnabled = False Then Exit Sub
        Dim c As System.Drawing.Color = Me.GetVisualStyleTabColor
        Dim cc As System.Windows.Forms.Control
        ' Only direct children of the user control are visited, and matching uses the exact type
        ' name, so controls inside containers keep their colours.
        For Each cc In pUC.Controls
            Dim T As String = cc.GetType.Name.ToLower
            Select Case T
                Case "groupbox"
                    cc.BackColor = c
                Case "trackbar"
                    cc.BackColor = c
            End Select
            If cc.GetType.ToString.ToUpper = "LABEL" Then

            Else
            End If
        Next
    End Sub

End Class

End Namespace
