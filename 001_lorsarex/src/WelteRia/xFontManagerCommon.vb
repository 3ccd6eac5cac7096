Option Strict On
Option Explicit On 
Imports Microsoft.Win32
Imports System.Runtime.InteropServices
Imports System.IO
Imports System.Drawing
Imports System.ComponentModel
Imports System.ComponentModel.Design

Namespace WelteRia
#Region "FontInfo definition"
    ''' <summary>
    ''' Holds one font's details for display in a PropertyGrid. Every property is marked ReadOnly
    ''' there, so the grid only shows values and never edits them.
    ''' </summary>
    Public Class cFontInfoPanel
        ''' <summary>
        ''' Fields start as empty strings, so an unset value shows blank in the grid instead of
        ''' failing as Nothing.
        ''' </summary>
        Private _FullName As String = "" ' Font full name
        Private _FaceName As String = "" ' Font face name
        Private _FontType As FontType = FontType.TrueType ' Font type
        Private _FontFile As String = "" ' Font filename
        ''' <summary>
        ''' Sizes are kept as display text, not numbers. Any numeric handling must parse them first.
        ''' </summary>
        Private _FontFileSize As String = ""
        Private _FontMetricFile As String = "" ' Not applicable for TrueType font
        Private _FontMetricFileSize As String = ""
        ''' <summary>
        ''' Installed is free text, not a Boolean, so checks against it compare strings.
        ''' </summary>
        Private _Installed As String = "" ' True/false
        Private _RegistryEntry As String = "" ' Font name registry entry


        ''' <summary>
        ''' The numeric Category strings set the order of the groups in the grid. Properties that
        ''' share a number appear in the same group.
        ''' </summary>
        <Browsable(True), _
        Category("1"), _
        Bindable(False), _
        [ReadOnly](True), _
        Description("Font name"), _
        DesignOnly(False), _
        DefaultValue("")> _
        Public Property FullName() As String
            Get
                Return _FullName
            End Get
            Set(ByVal Value As String)
                _FullName = Value
            End Set
        End Property

        <Browsable(True), _
        Category("2"), _
        Bindable(False), _
        [ReadOnly](True), _
        Description("Font face name"), _
        DesignOnly(False), _
        DefaultValue("")> _
        Public Property FaceName() As String
            Get
                Return _FaceName
            End Get
            Set(ByVal Value As String)
                _FaceName = Value
            End Set
        End Property

        <Browsable(True), _
        Category("3"), _
        Bindable(False), _
        [ReadOnly](True), _
        Description("Font type"), _
        DesignOnly(False), _
        DefaultValue("")> _
        Public Property FontType() As FontType
            Get
                Return _FontType
            End Get
            Set(ByVal Value As FontType)
                _FontType = Value
            End Set
        End Property

        <Browsable(True), _
        Category("4"), _
        Bindable(False), _
        [ReadOnly](True), _
        Description("Font filename"), _
        DesignOnly(False), _
        DefaultValue("")> _
        Public Property FontFile() As String
            Get
                Return _FontFile
            End Get
            Set(ByVal Value As String)
                _FontFile = Value
            End Set
        End Property

        <Browsable(True), _
        Category("5"), _
        Bindable(False), _
        [ReadOnly](True), _
        Description("Font file size"), _
        DesignOnly(False), _
        DefaultValue("")> _
        Public Property FontFileSize() As String
            Get
                Return _FontFileSize
            End Get
            Set(ByVal Value As String)
                _FontFileSize = Value
            End Set
        End Property

        <Browsable(True), _
        Category("5"), _
        Bindable(False), _
        [ReadOnly](True), _
        Description("Font metric filename"), _
        DesignOnly(False), _
        DefaultValue("")> _
        Public Property FontMetricFile() As String
            Get
                Return _FontMetricFile
            End Get
            Set(ByVal Value As String)
                _FontMetricFile = Value
            End Set
        End Property

        <Browsable(True), _
        Category("6"), _
        Bindable(False), _
        [ReadOnly](True), _
        Description("Font metric file size"), _
        DesignOnly(False), _
        DefaultValue("")> _
        Public Property FontMetricFileSize() As String
            Get
                Return _FontMetricFileSize
            End Get
            Set(ByVal Value As String)
                _FontMetricFileSize = Value
            End Set
        End Property

        <Browsable(True), _
        Category("6"), _
        Bindable(False), _
        [ReadOnly](True), _
        Description("Installation status"), _
        DesignOnly(False), _
        DefaultValue("")> _
        Public Property Installed() As String
            Get
                Return _Installed
            End Get
            Set(ByVal Value As String)
                _Installed = Value
            End Set
        End Property

        <Browsable(True), _
        Category("6"), _
        Bindable(False), _
        [ReadOnly](True), _
        Description("Installation status"), _
        DesignOnly(False), _
        DefaultValue("")> _
        Public Property RegistryEntry() As String
            Get
                Return _RegistryEntry
            End Get
            Set(ByVal Value As String)
                _RegistryEntry = Value
            End Set
        End Property

    End Class
#End Region

#Region "Sort Listview column"
    Public Class cFontListViewColumnSorter
        Implements System.Collections.IComparer

        ' Specifies the SubItem (column) to be sorted
        Private ColumnToSort As ListViewSubItems = ListViewSubItems.FontFile
        ' Specifies the order in which to sort (i.e. 'Ascending').
        Private OrderOfSort As SortOrder = SortOrder.None
        ' Case insensitive comparer object
        Private ObjectCompare As System.Collections.CaseInsensitiveComparer

        ' Class constructor. Initializes various elements
        Public Sub New()
            ' Initialize the CaseInsensitiveComparer object
            ObjectCompare = New System.Collections.CaseInsensitiveComparer
        End Sub

        ' This method is inherited from the IComparer interface. It compares the 
        ' two objects passed using a case insensitive comparison.
        '
        ' x:    First object to be compared
        ' y:    Second object to be compared
        ' returnValue: If either object is heigher in ordercompared to the other it will return '1' or '-1'.
        '              If they are equal in order it will return '0'
        Public Function Compare(ByVal x As Object, ByVal y As Object) As Integer Implements System.Collections.IComparer.Compare
            ' Cast the objects to be compared to ListViewItem objects
            Dim listviewX As ListViewItem
            Dim listviewY As ListViewItem
            Dim ReturnValue As Integer
            Dim NumericX As String = "" ' save string value for numeric column to be converted to integer
            Dim NumericY As String = "" ' save string value for numeric column to be converted to integer
            Dim IntegerX As Integer = 0
            Dim IntegerY As Integer = 0

            ' CType throws if the sorted items are not ListViewItem objects.
            listviewX = CType(x, ListViewItem)
            listviewY = CType(y, ListViewItem)
            ' Compare the two items
            '0=FontName, 1=FaceName, 2=FontFile, 3=FileSize(Integer), 4=FontType, 5=FileSize(Integer), 6=Installed, 7=RegistryEntry
            Select Case ColumnToSort
                Case ListViewSubItems.FontName, ListViewSubItems.FaceName, ListViewSubItems.FontFile
                    ' String comparison of column value
                    ReturnValue = ObjectCompare.Compare(listviewX.SubItems(CInt(ColumnToSort)).Text, listviewY.SubItems(CInt(ColumnToSort)).Text)

                Case ListViewSubItems.FontFileSize, ListViewSubItems.FontMetricFileSize
                    ' Integer comparison of column value
                    NumericX = listviewX.SubItems(CInt(ColumnToSort)).Text.ToUpper.Replace("K", "")
                    ' Empty text leaves IntegerX at 0, so a blank size sorts as the smallest
                    ' value. Text that is still not a whole number after removing "K" makes CInt
                    ' throw, so the size columns must hold only digits with an optional K suffix.
                    If NumericX.Length > 0 Then IntegerX = CInt(NumericX)
                    NumericY = listviewY.SubItems(CInt(ColumnToSort)).Text.ToUpper.Replace("K", "")
                    If NumericY.Length > 0 Then IntegerY = CInt(NumericY)
                    ' The integers are compared as numbers, not as text, so "9K" sorts before
                    ' "10K". A text comparison would put "10K" first.
                    ReturnValue = ObjectCompare.Compare(IntegerX, IntegerY)

                Case ListViewSubItems.FontType
                    ' String comparison of column value
                    ReturnValue = ObjectCompare.Compare(listviewX.SubItems(CInt(ColumnToSort)).Text, listviewY.SubItems(CInt(ColumnToSort)).Text)

                ' Columns not named above compare as equal, so choosing them does not reorder the
                ' list.
                Case Else
                    ReturnValue = 0
            End Select

            ' Determine whether the sort order is descending or ascending
            If (OrderOfSort = SortOrder.Ascending) Then
                ' Ascending sort is selected, return normal result of compare operation
                Return ReturnValue
            ElseIf (OrderOfSort = SortOrder.Descending) Then
                ' Descending sort is selected, return negative result of compare operation
                Return (-ReturnValue)
            Else
                ' Return '0' to indicate they are equal
                Return 0
            End If
        End Function

        ' Gets or sets the number of the subitem (column) to sort.
        Public Property SortColumn() As ListViewSubItems
            Get
                Return ColumnToSort
            End Get
            Set(ByVal Value As ListViewSubItems)
                ColumnToSort = Value
            End Set
        End Property

        ' Gets or sets the sort order
        Public Property Order() As SortOrder
            Get
                Return OrderOfSort
            End Get
            Set(ByVal Value As SortOrder)
                OrderOfSort = Value
            End Set
        End Property
    End Class
#End Region

#Region "Font manager common"
	Public Class FontManagerResult
	''' <summary>
	''' The defaults agree with each other, so a new result reads as Success with "OK" until
	''' something else is set.
	''' </summary>
	Private _ResultCode As fmResultCode = fmResultCode.Success
	Private _ResultMessage As String = "OK"

	Public Property ResultCode() As fmResultCode
		Get
			Return _ResultCode
		End Get
		Set (ByVal Value As fmResultCode)
			_ResultCode = Value
			' Setting ResultCode always overwrites ResultMessage. To show custom text, set
			' ResultMessage after ResultCode.
			Select Case Value
				Case fmResultCode.NoAction
					_ResultMessage = "No action taken"
				Case fmResultCode.Success
					_ResultMessage = "OK"
				Case fmResultCode.FontAlreadyInstalled
					_ResultMessage = "Font already installed."
				Case fmResultCode.FontNotInstalled
					_ResultMessage = "Font not installed."
				Case fmResultCode.ApiAddFontResourceError
					_ResultMessage = "Win32 API AddFontResource() error."
				Case fmResultCode.ApiRemoveFontResourceError
					_ResultMessage = "Win32 API RemoveFontResource() error."
				Case fmResultCode.ApiRegistryError
					_ResultMessage = "Win32 API Registry error."
				Case fmResultCode.UnknownError
					_ResultMessage = "Unknown error."
				' A code with no message of its own leaves ResultMessage as an empty string.
				Case Else
					_ResultMessage = ""
			End Select
		End Set
	End Property

	Public Property ResultMessage() As String
		Get
			Return _ResultMessage
		End Get
		Set (ByVal Value As String)
			_ResultMessage = Value
		End Set
	End Property
End Class

#End Region

End Namespace
