Namespace lorsarex
''' <summary>
''' The designer sets AutoScaleMode to None, so this form never auto-scales.
''' </summary>
Public Class frmDPI
#Region "Constructor"
    Public Sub New()

        ' This call is required by the designer.
        InitializeComponent()


    End Sub
#End Region
End Class
End Namespace
