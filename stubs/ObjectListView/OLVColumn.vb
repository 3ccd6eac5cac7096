' Stand-in for the third-party ObjectListView library (namespace BrightIdeasSoftware), which no
' package registry serves. Written from the program's callers: OLVColumn, a list column that reads
' its cell value from each row object through AspectName, AspectGetter or ImageGetter.
Imports System.Reflection

Namespace BrightIdeasSoftware

    Public Delegate Function AspectGetterDelegate(ByVal rowObject As Object) As Object
    Public Delegate Function AspectToStringConverterDelegate(ByVal value As Object) As String
    Public Delegate Function ImageGetterDelegate(ByVal rowObject As Object) As Object

    Public Class OLVColumn
        Inherits ColumnHeader

        Private _AspectName As String
        Private _CachedType As Type
        Private _CachedMember As MemberInfo

        Public Property AspectGetter As AspectGetterDelegate
        Public Property AspectToStringConverter As AspectToStringConverterDelegate
        Public Property ImageGetter As ImageGetterDelegate
        Public Property IsVisible As Boolean = True
        Public Property CanBeHidden As Boolean = True
        Public Property MinimumWidth As Integer = -1
        Public Property MaximumWidth As Integer = -1
        Public Property FillsFreeSpace As Boolean
        Public Property CellPadding As Rectangle?
        Public Property ShowTextInHeader As Boolean = True
        Public Property HeaderTextAlign As HorizontalAlignment = HorizontalAlignment.Left
        Public Property ToolTipText As String

        ''' <summary>Name of a property, field or parameterless method of the row objects.</summary>
        Public Property AspectName As String
            Get
                Return _AspectName
            End Get
            Set(value As String)
                _AspectName = value
                _CachedType = Nothing
                _CachedMember = Nothing
            End Set
        End Property

        Public Function GetValue(ByVal rowObject As Object) As Object
            If rowObject Is Nothing Then Return Nothing
            If AspectGetter IsNot Nothing Then Return AspectGetter(rowObject)
            If String.IsNullOrEmpty(_AspectName) Then Return Nothing
            Dim t As Type = rowObject.GetType()
            If t IsNot _CachedType Then
                Const flags As BindingFlags = BindingFlags.Public Or BindingFlags.Instance Or BindingFlags.IgnoreCase
                ' A dotted AspectName is looked up here as one member name, so no chain of members
                ' is followed; ObjectListView reads each dot-separated part in turn from the
                ' previous part's value.
                _CachedMember = t.GetProperty(_AspectName, flags)
                If _CachedMember Is Nothing Then _CachedMember = t.GetField(_AspectName, flags)
                If _CachedMember Is Nothing Then _CachedMember = t.GetMethod(_AspectName, flags, Nothing, Type.EmptyTypes, Nothing)
                _CachedType = t
            End If
            Try
                If TypeOf _CachedMember Is PropertyInfo Then Return CType(_CachedMember, PropertyInfo).GetValue(rowObject, Nothing)
                If TypeOf _CachedMember Is FieldInfo Then Return CType(_CachedMember, FieldInfo).GetValue(rowObject)
                If TypeOf _CachedMember Is MethodInfo Then Return CType(_CachedMember, MethodInfo).Invoke(rowObject, Nothing)
            Catch ex As TargetInvocationException
                Return Nothing
            End Try
            Return Nothing
        End Function

        Public Function GetStringValue(ByVal rowObject As Object) As String
            Dim value As Object = GetValue(rowObject)
            If AspectToStringConverter IsNot Nothing Then Return AspectToStringConverter(value)
            If value Is Nothing Then Return ""
            Return value.ToString()
        End Function

        ''' <summary>The image of a cell: an index or key into the list's SmallImageList, or an Image.</summary>
        Public Function GetImage(ByVal rowObject As Object) As Object
            If ImageGetter Is Nothing OrElse rowObject Is Nothing Then Return Nothing
            Return ImageGetter(rowObject)
        End Function

    End Class

End Namespace
