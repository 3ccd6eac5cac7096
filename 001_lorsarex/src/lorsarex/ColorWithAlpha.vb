Option Strict Off
Option Explicit On

Imports System.ComponentModel
Imports System.Drawing.Design

Namespace lorsarex
''' <summary>
''' One colour of an AlphaGradientPanel's gradient, with its own alpha (0 to 255). Changing it
''' repaints the Parent control.
''' </summary>
<TypeConverter(GetType(ColorWithAlphaTypeConverter))> _
Public Class ColorWithAlpha
    Inherits Component

    Private _Color As Color = Color.White
    Private _Alpha As Integer = 255
    Private _Parent As Control = Nothing

    Public Property Color() As Color
        Get
            Return _Color
        End Get
        Set(ByVal value As Color)
            _Color = value
            If _Parent IsNot Nothing Then _Parent.Invalidate()
        End Set
    End Property

    <DefaultValue(255)> _
    Public Property Alpha() As Integer
        Get
            Return _Alpha
        End Get
        Set(ByVal value As Integer)
            _Alpha = Math.Max(0, Math.Min(255, value))
            If _Parent IsNot Nothing Then _Parent.Invalidate()
        End Set
    End Property

    ''' <summary>
    ''' The control repainted when the colour changes.
    ''' </summary>
    <Browsable(False)> _
    Public Property Parent() As Control
        Get
            Return _Parent
        End Get
        Set(ByVal value As Control)
            _Parent = value
        End Set
    End Property

    ''' <summary>
    ''' The colour with this alpha applied.
    ''' </summary>
    Public ReadOnly Property ArgbColor() As Color
        Get
            Return Color.FromArgb(_Alpha, _Color)
        End Get
    End Property
End Class

''' <summary>
''' The colours of an AlphaGradientPanel, in gradient order. Adding or removing one repaints the
''' panel.
''' </summary>
<TypeConverter(GetType(ColorWithAlphaCollectionConverter)), _
 Editor(GetType(ColorWithAlphaCollectionEditor), GetType(UITypeEditor))> _
Public Class ColorWithAlphaCollection
    Inherits CollectionBase

    Private _Owner As Control

    Public Sub New(ByVal pOwner As Control)
        _Owner = pOwner
    End Sub

    Default Public ReadOnly Property Item(ByVal index As Integer) As ColorWithAlpha
        Get
            Return CType(List(index), ColorWithAlpha)
        End Get
    End Property

    Public Function Add(ByVal pColor As ColorWithAlpha) As Integer
        If pColor.Parent Is Nothing Then pColor.Parent = _Owner
        Return List.Add(pColor)
    End Function

    Protected Overrides Sub OnInsertComplete(ByVal index As Integer, ByVal value As Object)
        MyBase.OnInsertComplete(index, value)
        If _Owner IsNot Nothing Then _Owner.Invalidate()
    End Sub

    Protected Overrides Sub OnRemoveComplete(ByVal index As Integer, ByVal value As Object)
        MyBase.OnRemoveComplete(index, value)
        If _Owner IsNot Nothing Then _Owner.Invalidate()
    End Sub
End Class
End Namespace
