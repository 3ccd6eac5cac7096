Namespace lorsarex
	Public Class cSelectionCounts
		' We could keep track of selected installed fonts by collecting
		'	relevant font names in a hash table, which would automatically
		'	remove duplicates.
		' Or, just count the total number of installed fonts and other
		'	kinds of selections.
		Public nTotalSelected As Integer
		Public nPostScriptOutline As Integer
		Public nTrueTypeOutline As Integer
		Public nInstalled As Integer
		Public nSameNameInstalled As Integer
		Public nUninstalled As Integer

		Sub New()
			nTotalSelected = 0
			nPostScriptOutline = 0
			nTrueTypeOutline = 0
			nInstalled = 0
			nSameNameInstalled = 0
			nUninstalled = 0
		End Sub

		''' <summary>
		''' Zeroes the same counters as the constructor. A counter added later must be reset in both
		''' places.
		''' </summary>
		Public Sub ResetToZero()
			nTotalSelected = 0
			nPostScriptOutline = 0
			nTrueTypeOutline = 0
			nInstalled = 0
			nSameNameInstalled = 0
			nUninstalled = 0
		End Sub

		''' <summary>
		''' Fonts whose name matches an installed font count as installed too. For example, 3
		''' installed plus 2 same-name gives 5.
		''' </summary>
		Public ReadOnly Property nTotalInstalled() As Integer
			Get
				Return nInstalled + nSameNameInstalled
			End Get
		End Property

	End Class

End Namespace
