' Supplies design-time support for ColorWithAlphaCollection properties: a type converter that
' shows a collection as its color count and lets it expand, and a collection editor that keeps the
' form it created. The property grid creates both classes separately, and they share no state.
Imports System
Imports System.ComponentModel
Imports System.ComponentModel.Design
Imports System.Drawing.Design

Imports System.Windows.Forms.Design
Imports System.Windows.Forms

Namespace lorsarex
Public Class ColorWithAlphaCollectionConverter
	Inherits ExpandableObjectConverter

	Public Overrides Overloads Function CanConvertTo(ByVal context As ITypeDescriptorContext, ByVal destType As Type) As Boolean
		If destType Is GetType(System.String) Then
			Return True
		End If
		Return MyBase.CanConvertTo(context, destType)
	End Function 'CanConvertTo



	Public Overrides Overloads Function ConvertTo(ByVal context As ITypeDescriptorContext, ByVal culture As System.Globalization.CultureInfo, ByVal value As Object, ByVal destType As Type) As Object
		If destType Is GetType(System.String) Then
            ' The display text is the element count, e.g. a collection of three entries shows as
            ' "3 colors"; value must be a ColorWithAlphaCollection for the cast to succeed.
            Return CType(value, ColorWithAlphaCollection).Count & " colors"
		End If

		Return MyBase.ConvertTo(context, culture, value, destType)
	End Function 'ConvertTo

End Class



Class ColorWithAlphaCollectionEditor
	Inherits CollectionEditor
	Public Sub New(ByVal Type As Type)
		MyBase.New(Type)
	End Sub

    Protected Overrides Function CreateCollectionForm() As CollectionEditor.CollectionForm
        ' Keeps the form created by the base editor so EditValue can tell whether it is already on
        ' screen.
        cfForm = MyBase.CreateCollectionForm()
        Return cfForm
	End Function
    Private cfForm As CollectionEditor.CollectionForm

	Public Overrides Overloads Function EditValue(ByVal context As ITypeDescriptorContext, ByVal provider As IServiceProvider, ByVal value As Object) As Object
		' While that form is visible, a new editor for the same collection type is returned in
		' place of an edited value; otherwise the base editor does its usual editing.
		If Not cfForm Is Nothing AndAlso cfForm.Visible Then
			Return New ColorWithAlphaCollectionEditor(CollectionType)
		Else
			Return MyBase.EditValue(context, provider, value)
		End If
	End Function
End Class
End Namespace
