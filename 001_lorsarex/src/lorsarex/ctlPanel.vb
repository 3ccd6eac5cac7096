Namespace lorsarex
Public Class ctlPanel

    ''' <summary>
    ''' Double buffering makes the panel paint off screen, which stops flicker while resizing.
    ''' </summary>
    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        ' Turn on Double Buffering to prevent Flicker When resizing
        Me.DoubleBuffered = True

    End Sub

End Class
End Namespace
