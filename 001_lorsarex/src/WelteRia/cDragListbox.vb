' Declares cDragListbox as a class with no members.
Namespace WelteRia
Public Class cDragListbox

End Class
End Namespace
