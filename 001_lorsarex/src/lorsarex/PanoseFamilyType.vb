' Holds one enPanoseFamily value and maps it to a readable family label; the value is set by the
' constructor or NumericValue and read back as text through StringValue.
Namespace lorsarex
Public Class PanoseFamilyType
    ''' <summary>
    ''' Members take implicit values from 0, so PAN_ANY is 0, PAN_NO_FIT is 1 and
    ''' PAN_FAMILY_PICTORIAL is 5.
    ''' </summary>
    Public Enum enPanoseFamily As Integer
        PAN_ANY
        PAN_NO_FIT
        PAN_FAMILY_TEXT_DISPLAY
        PAN_FAMILY_SCRIPT
        PAN_FAMILY_DECORATIVE
        PAN_FAMILY_PICTORIAL
    End Enum
    Dim mValue As enPanoseFamily

    Sub New(pPanoseFamilyValue As enPanoseFamily)
        mValue = pPanoseFamilyValue
    End Sub

    Public Property NumericValue As enPanoseFamily
        Get
            Return mValue
        End Get
        Set(value As enPanoseFamily)
            mValue = value
        End Set
    End Property

    Public ReadOnly Property StringValue As String
        Get
            Dim pResult As String = ""

            ' The cases are listed out of enum order, but each member has one; any other integer,
            ' such as 6, leaves the result empty.
            Select Case mValue
                Case enPanoseFamily.PAN_ANY
                    pResult = "Any"
                Case enPanoseFamily.PAN_FAMILY_DECORATIVE
                    pResult = "Decorative"
                Case enPanoseFamily.PAN_FAMILY_PICTORIAL
                    pResult = "Pictoral"
                Case enPanoseFamily.PAN_FAMILY_SCRIPT
                    pResult = "Script"
                Case enPanoseFamily.PAN_FAMILY_TEXT_DISPLAY
                    pResult = "Text display"
                Case enPanoseFamily.PAN_NO_FIT
                    pResult = "No category"
                Case Else

            End Select

            Return pResult
        End Get
    End Property
End Class
End Namespace
