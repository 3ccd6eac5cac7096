' Keeps an ordered, index-addressed list of cFontFamily entries on top of CollectionBase. It
' offers lookups by file path or file name, sorting through the comparers nested in cFontFamily,
' and clearing that swaps an entry for a blank cFontFamily so positions never shift. Two methods
' serve a print dialog run on a background worker: PrintDialog_PrepForPrinting loads TrueType
' files into oPFC and records each entry's family index in nPfcIndex, and
' PrintDialog_GetListItemArray builds one ListViewItem per entry. Both raise eReportProgress with
' a step number (1 to 3 for preparation, 4 for list building), and preparation stops once
' pCancelled is set.
Imports System.IO
Imports ListView_Extensions
Imports lorsarex.resfixes


Namespace lorsarex
    Public Class cFontFamilyCollection
        Inherits CollectionBase

        Dim _Cancelled As Boolean = False

        Public Sub New()

        End Sub

        ''' <summary>
        ''' pStep identifies the phase (1 to 4 as raised below), pCount is the 1-based position and
        ''' pTotal the entry count.
        ''' </summary>
        Public Event eReportProgress(ByVal pStep As Integer, ByVal pCount As Integer, ByVal pTotal As Integer, ByVal pFontName As String, pMessage As String)


        Public Property pCancelled() As Boolean
            Get
                Return _Cancelled
            End Get
            Set(ByVal Value As Boolean)
                _Cancelled = Value
            End Set
        End Property

        ''' <summary>
        ''' Sorts by face name, ignoring case, as cFontFamily does not implement IComparable.
        ''' </summary>
        Public Sub Sort()
            ' InnerList.Sort reorders the underlying ArrayList directly, bypassing
            ' CollectionBase's OnSet and OnValidate hooks.
            InnerList.Sort(New cFontFamily.SortFaceNameAscendingHelper)
        End Sub
        Public Sub Sort(ByVal cmp As IComparer)
            InnerList.Sort(cmp)
        End Sub
        Public Sub Sort(ByVal index As Integer, ByVal Count As Integer, ByVal cmp As IComparer)
            InnerList.Sort(index, Count, cmp)
        End Sub

        Public Function Add(ByVal pItem As cFontFamily) As Integer
            Return List.Add(pItem)

        End Function
        ''' <summary>
        ''' Replaces rather than removes, so Count and the indexes of other entries stay the same.
        ''' IndexOf matches by reference, since cFontFamily does not override Equals.
        ''' </summary>
        Public Sub Remove(ByVal pItem As cFontFamily)
            Dim iIndex As Integer
            iIndex = IndexOf(pItem)
            If iIndex > -1 Then
                List(iIndex) = New cFontFamily()
            End If
        End Sub
        Public Function Contains(ByVal pItem As cFontFamily) As Boolean
            Return List.Contains(pItem)
        End Function
        Public Function IndexOf(ByVal pItem As cFontFamily) As Integer
            Return List.IndexOf(pItem)
        End Function

        Public Function FontExists(ByVal pItem As cFontFamily) As Boolean
            Dim oFont As cFontFamily
            Dim lResult As Boolean = False
            For Each oFont In List
                ' Both the full name and the path must match, and these comparisons are
                ' case-sensitive, unlike the path-only overload below.
                lResult = (oFont.pFullName = pItem.pFullName) And (oFont.pFontFile = pItem.pFontFile)
                If lResult Then Exit For
            Next
            Return lResult
        End Function

        Public Function FontExists(ByVal pPath As String) As Boolean
            Dim oFont As cFontFamily
            Dim lResult As Boolean = False
            For Each oFont In List
                ' Case-insensitive by lowering both sides; blank entries left by Remove have an
                ' empty path, so an empty pPath matches them.
                lResult = (oFont.pFontFile.ToLower = pPath.ToLower)
                If lResult Then Exit For
            Next
            Return lResult
        End Function


        Default Public Property Item(ByVal index As Integer) As cFontFamily
            Get
                Dim iCount As Integer = List.Count
                ' An index at or past Count returns Nothing instead of throwing; a negative index
                ' still throws from List.
                If (index < iCount) Then
                    Return CType(List.Item(index), cFontFamily)
                Else
                    Return Nothing
                End If

            End Get
            Set(ByVal Value As cFontFamily)
                List(index) = Value
            End Set
        End Property

        ''' <summary>
        ''' Returns True whenever the assignment succeeds; an index outside the list throws from
        ''' List instead.
        ''' </summary>
        Public Function ClearEntryByIndex(ByVal pIndex As Object) As Boolean
            List(CInt(pIndex)) = New cFontFamily
            Return True
        End Function
        Public Function ClearEntryByFileName(ByVal pFileName As String, ByVal pComparePath As Boolean) As Boolean

            Dim i1 As Integer = 0
            Dim sSearchfor As String = ""
            Dim target As String = ""
            Dim iIndex As Integer = -1

            If Not pComparePath Then
                sSearchfor = System.IO.Path.GetFileName(pFileName)
            Else
                sSearchfor = pFileName
            End If
            Dim oFont As cFontFamily
            ' The loop does not stop at a match, so when several entries match, the last one found
            ' is cleared. With pComparePath False, "C:\A\x.ttf" and "D:\B\X.TTF" both match
            ' "x.ttf", and only the second is replaced.
            For Each oFont In List
                target = oFont.pFontFile
                If Not pComparePath Then
                    target = System.IO.Path.GetFileName(target)
                End If
                If target.ToLower = sSearchfor.ToLower Then
                    iIndex = List.IndexOf(oFont)

                End If
            Next
            If iIndex > -1 Then
                List(iIndex) = New cFontFamily()
            End If
            Return (iIndex > -1)
        End Function


        Public Function GetFontFamilyByFileName(ByVal pFontFile As String, bComparePath As Boolean) As cFontFamily

            Dim oFont As cFontFamily = Nothing
            Dim sTarget As String = ""
            ' Without path comparison, both sides are reduced to file names, so the first entry
            ' with that file name in any folder is returned; Nothing when none matches.
            If Not bComparePath Then
                pFontFile = System.IO.Path.GetFileName(pFontFile)
            End If
            Dim oFontFamily As cFontFamily
            For Each oFontFamily In List
                If Not bComparePath Then
                    sTarget = System.IO.Path.GetFileName(oFontFamily.pFontFile)
                Else
                    sTarget = oFontFamily.pFontFile
                End If
                Debug.Print(oFontFamily.sFaceName)
                If sTarget.ToLower = pFontFile.ToLower Then
                    oFont = oFontFamily
                    Exit For


                End If
            Next
            Return oFont
        End Function

        Public Function PrintDialog_GetListItemArray() As ListViewItem()
            Dim oFamily As cFontFamily
            Dim iCount As Integer = -1
            Dim sFont As String = ""
            iCount = Me.Count
            Dim oLvi() As ListViewItem
            ' With zero entries this sizes an empty array, so the method returns a zero-length
            ' array.
            ReDim oLvi(iCount - 1)
            For iIndex As Integer = 0 To iCount - 1
                oFamily = Item(iIndex)
                sFont = oFamily.pFullName
                RaiseEvent eReportProgress(4, iIndex + 1, iCount, sFont, "")

                oLvi(iIndex) = New ListViewItem(oFamily.pFullName, CInt(oFamily.nIcon))
            Next
            Return oLvi
        End Function


        Public Sub PrintDialog_PrepForPrinting(ByRef e As System.ComponentModel.DoWorkEventArgs)

            Dim iCount As Integer = Count
            Dim PfcIndex As Integer = -1

            Dim pFaceName As String
            Dim oFamily As cFontFamily = Nothing
            Dim sFont As String = ""


            iCount = Count
            Dim htFamilies As Hashtable

            For iIndex As Integer = 0 To iCount - 1

                ' Checked before every item in all three passes; setting e.Cancel reports the
                ' background work as cancelled.
                If _Cancelled Then
                    e.Cancel = True
                    Exit Sub
                End If

                oFamily = Item(iIndex)
                sFont = oFamily.pFullName
                RaiseEvent eReportProgress(1, iIndex + 1, iCount, sFont, "")

                ' Pass 1: refreshes the recently-installed flag, then loads TrueType-outline files
                ' that are not installed, or were recently installed, into oPFC.
                oFamily.bRecentlyInstalled = oRecentlyInstalled.IsRecent(oFamily.pFontFile)
                If oFamily.nOutlineType = fontindex.eFontOutlineType.TrueType Then
                    If Not oFamily.bInstalled Or oFamily.bRecentlyInstalled Then


                        PfcIndex = modUtility.AddFontToPFC(oPFC, oFamily.pFontFile)
                    End If

                End If
            Next
            htFamilies = New Hashtable()

            For iIndex As Integer = 0 To oPFC.Families.Length - 1
                If _Cancelled Then
                    e.Cancel = True
                    Exit Sub
                End If

                sFont = oPFC.Families(iIndex).Name
                RaiseEvent eReportProgress(2, iIndex + 1, iCount, sFont, "")

                ' Pass 2: maps each family name in oPFC to its position; Hashtable.Add throws
                ' ArgumentException if two families share a name.
                htFamilies.Add(oPFC.Families(iIndex).Name, iIndex)
            Next

            For iIndex As Integer = 0 To iCount - 1
                If _Cancelled Then
                    e.Cancel = True
                    Exit Sub
                End If
                oFamily = Item(iIndex)
                sFont = oFamily.pFullName
                RaiseEvent eReportProgress(3, iIndex + 1, iCount, sFont, "")

                pFaceName = oFamily.sFaceName
                ' Pass 3: looks up by face name. A face missing from the table gives Nothing,
                ' which CInt turns into 0, the same index as the first family.
                oFamily.nPfcIndex = CInt(htFamilies(pFaceName))
            Next
            htFamilies.Clear()
            htFamilies = Nothing

        End Sub

    End Class

End Namespace
