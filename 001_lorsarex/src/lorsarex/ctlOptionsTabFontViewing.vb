' Sets up a borderless options tab whose load handler fills three combo boxes: grid sizes and
' character sets from fixed lists, and Unicode subranges from the shared
' oGlobal.pUnicodeSubrangeList. Each box binds by property name to its list items, so the shown
' text maps to a selected value.
Namespace lorsarex
Public Class ctlOptionsTabFontViewing

    Private Sub ctlOptionsTabFontViewing_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        BorderStyle = BorderStyle.None
        InitControlOptions()
    End Sub

    ''' <summary>
    ''' Each list is built fresh and assigned as the box's DataSource, which replaces any earlier
    ''' items instead of appending to them.
    ''' </summary>
    Private Sub InitControlOptions()

        'Grid size
        Dim arrGridSize As New ArrayList
        arrGridSize.Add(New cGridSizeListItem("2x2", 2))
        arrGridSize.Add(New cGridSizeListItem("3x3", 3))
        arrGridSize.Add(New cGridSizeListItem("4x4", 4))
        arrGridSize.Add(New cGridSizeListItem("5x5", 5))
        arrGridSize.Add(New cGridSizeListItem("6x6", 6))
        arrGridSize.Add(New cGridSizeListItem("7x7", 7))
        arrGridSize.Add(New cGridSizeListItem("8x8", 8))
        arrGridSize.Add(New cGridSizeListItem("9x9", 9))
        arrGridSize.Add(New cGridSizeListItem("10x10", 10))
        arrGridSize.Add(New cGridSizeListItem("12x12", 12))
        arrGridSize.Add(New cGridSizeListItem("15x15", 15))
        arrGridSize.Add(New cGridSizeListItem("16x16", 16))
        arrGridSize.Add(New cGridSizeListItem("20x20", 20))

        ' SelectedValue returns the integer through pValue, so choosing "12x12" yields 12, while
        ' pText supplies the shown label.
        cboGridSize.DataSource = arrGridSize
        cboGridSize.ValueMember = "pValue"
        cboGridSize.DisplayMember = "pText"

        'Character sets
        Dim arr As New ArrayList
        arr.Add(New cCharacterSetListItem("Unicode", eCharacterSet.UNICODE, 0))
        arr.Add(New cCharacterSetListItem("Western ANSI", eCharacterSet.ANSI_CHARSET, 0))
        arr.Add(New cCharacterSetListItem("Arabic", eCharacterSet.ARABIC_CHARSET, 0))
        arr.Add(New cCharacterSetListItem("Baltic", eCharacterSet.BALTIC_CHARSET, 0))
        arr.Add(New cCharacterSetListItem("Cyrillic", eCharacterSet.RUSSIAN_CHARSET, 0))
        arr.Add(New cCharacterSetListItem("Central/Eastern Europe", eCharacterSet.EASTEUROPE_CHARSET, 0))
        arr.Add(New cCharacterSetListItem("Greek", eCharacterSet.GREEK_CHARSET, 0))
        arr.Add(New cCharacterSetListItem("Hebrew", eCharacterSet.HEBREW_CHARSET, 0))
        arr.Add(New cCharacterSetListItem("Turkish", eCharacterSet.TURKISH_CHARSET, 0))
        arr.Add(New cCharacterSetListItem("Viet Nam", eCharacterSet.VIETNAMESE_CHARSET, 0))

        cboCharacterSet.DataSource = arr
        ' SelectedValue here is the eCharacterSet value read from pCharacterSet, not the display
        ' text.
        cboCharacterSet.ValueMember = "pCharacterSet"
        cboCharacterSet.DisplayMember = "pText"

        ' Any exception while binding the subrange list is caught and ignored, so the tab still
        ' finishes loading.
        Try
            cboSubrange.DataSource = oGlobal.pUnicodeSubrangeList
            cboSubrange.ValueMember = "pIndex"
            cboSubrange.DisplayMember = "pDesc"
        Catch ex As Exception
        End Try

    End Sub

    ''' <summary>
    ''' Pairs a label with a grid dimension. Renaming pText or pValue requires changing the matching
    ''' DisplayMember and ValueMember strings.
    ''' </summary>
    Public Class cGridSizeListItem
        Private _Text As String
        Private _Value As Integer

        Public Sub New(ByVal pText As String, ByVal pValue As Integer)
            _Text = pText
            _Value = pValue
        End Sub
        Public Property pText() As String
            Get
                Return _Text
            End Get
            Set(ByVal Value As String)
                _Text = Value
            End Set
        End Property
        Public Property pValue() As Integer
            Get
                Return _Value
            End Get
            Set(ByVal Value As Integer)
                _Value = Value
            End Set
        End Property

    End Class

End Class
End Namespace
