' A GroupBox subclass whose constructor runs InitializeComponent right after the base GroupBox
' constructor.
Namespace lorsarex
Public Class ctlGroupBox
    Inherits GroupBox

    Public Sub New()
        MyBase.New()
        InitializeComponent()
    End Sub
End Class
End Namespace
