Namespace lorsarex
Partial Public Class frmMain
    Inherits Form

End Class
End Namespace
