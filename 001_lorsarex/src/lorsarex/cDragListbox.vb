Namespace lorsarex
''' <summary>
''' Declares no members and no base class.
''' </summary>
Public Class cDragListbox

End Class
End Namespace
