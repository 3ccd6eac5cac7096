' Lets a property grid show a color-with-alpha value as expandable sub-properties while its
' collapsed text stays a fixed label.
Imports System
Imports System.ComponentModel
Imports System.Drawing
Imports System.Drawing.Design
Imports System.Windows.Forms
Imports System.Windows.Forms.Design
Imports System.Drawing.Drawing2D

Namespace lorsarex
Public Class ColorWithAlphaTypeConverter
	Inherits ExpandableObjectConverter

	Public Overrides Overloads Function CanConvertTo(ByVal context As ITypeDescriptorContext, ByVal destType As Type) As Boolean
		If destType Is GetType(System.String) Then
			Return True
		End If
		Return MyBase.CanConvertTo(context, destType)
	End Function 'CanConvertTo


	Public Overrides Overloads Function ConvertTo(ByVal context As ITypeDescriptorContext, ByVal culture As System.Globalization.CultureInfo, ByVal value As Object, ByVal destType As Type) As Object
		' The string form is the same fixed text for every value and carries none of the color's
		' data; other target types go to ExpandableObjectConverter.
		If destType Is GetType(System.String) Then
			Return "My color"
		End If
		Return MyBase.ConvertTo(context, culture, value, destType)
	End Function 'ConvertTo
End Class
End Namespace
