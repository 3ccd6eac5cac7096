' Declares cFontFamilyList, a class with no members, in the lorsarex namespace.
Namespace lorsarex
    Public Class cFontFamilyList

    End Class

End Namespace
