Option Explicit On
Option Infer Off

Imports System.Windows.Forms.VisualStyles

Namespace lorsarex
Public Class cVisualStyles
    ''' <summary>True if visual styles are enabled, the application is using version 6 common controls, and visual styles are applied to the user's current theme.</summary>
    Public ReadOnly Property vsEnabled As Boolean
        Get
            ' OSFeature.Themes only says the OS can draw themes. RenderWithVisualStyles also needs
            ' visual styles enabled for the application and the user's theme. Either check failing
            ' gives False, and ApplyTabBackColor then changes nothing.
            If System.Windows.Forms.OSFeature.Feature.IsPresent(System.Windows.Forms.OSFeature.Themes) Then Return Application.RenderWithVisualStyles
            Return False
        End Get
    End Property

    Private _TabBackColor As System.Drawing.Color
    Public Property TabBackColor As System.Drawing.Color
        Get
            ' Color.Empty means the value is unset, so the first Get with visual styles on reads the
            ' theme and caches the colour. Assigning Color.Empty makes the next Get read the theme again.
            If _TabBackColor = Color.Empty AndAlso Me.vsEnabled Then _TabBackColor = GetVisualStyleTabColor()
            Return _TabBackColor
        End Get
        Set(ByVal value As Color)
            _TabBackColor = value
        End Set
    End Property

    ''' <summary>
    ''' VisualStyleRenderer cannot be created while visual styles are off, so call this only when
    ''' vsEnabled is True.
    ''' </summary>
    Private Function GetVisualStyleTabColor() As System.Drawing.Color
        Dim vc As System.Drawing.Color
        Dim vse As VisualStyleElement = VisualStyleElement.Tab.Body.Normal
        Dim vr As VisualStyleRenderer
        vr = New VisualStyleRenderer(vse)
        If IsVistaOrBetter() Then
            vc = vr.GetColor(ColorProperty.GlowColor)
        Else
            vc = vr.GetColor(ColorProperty.FillColor)
        End If
        Return vc
    End Function

    ''' <summary>Apply the Tab Current Theme color to Trackbar and GroupBox</summary>
    Public Sub ApplyTabBackColor(ByVal pUC As UserControl)
        If Not Me.vsEnabled Then Exit Sub
        ' This reads the theme directly, not the cached TabBackColor, so a colour assigned through
        ' TabBackColor does not affect this method.
        Dim lCol As System.Drawing.Color = GetVisualStyleTabColor()
        Dim ct As Control
        ' Only direct children of pUC are visited. A trackbar placed inside a group box keeps its
        ' own colour.
        For Each ct In pUC.Controls
            ' Matching is on the bare type name, so a subclass with a different class name is not
            ' recoloured.
            Select Case ct.GetType.Name.ToLower
                Case Is = "groupbox"
                    ct.BackColor = lCol
                Case Is = "trackbar"
                    ct.BackColor = lCol
            End Select
            If ct.GetType.ToString.ToUpper = "LABEL" Then
            End If
        Next
    End Sub
End Class
End Namespace
