Namespace lorsarex
Partial Public Class ctlFontFiles
    Inherits System.Windows.Forms.UserControl

End Class
End Namespace
