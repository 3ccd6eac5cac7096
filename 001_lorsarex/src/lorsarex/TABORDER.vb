Namespace lorsarex
''' <summary>
''' The codes of the main tabs in the saved tab order, the same as RestoreTabOrder in frmMain reads.
''' </summary>
Public Class TABORDER
    Public Enum enumTabOrder As Integer
        tabSingle = 0
        tabMulti = 1
        tabText = 2
        tabKeyboard = 3
        tabFontInfo = 4
        tabFontList = 5
        tabCompareSelected = 6
    End Enum
End Class
End Namespace
