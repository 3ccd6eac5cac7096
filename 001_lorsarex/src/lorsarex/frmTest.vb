' Declares an empty form class in the lorsarex namespace.
Namespace lorsarex
Public Class frmTest

End Class
End Namespace
