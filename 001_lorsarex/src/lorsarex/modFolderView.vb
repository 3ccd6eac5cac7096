Imports LogicNP.FolderViewControl

Namespace lorsarex
Module modFolderView

	''' <summary> Determine if a node is a Zip file. It may be either 
	'''		registered or not registered, and online or offline.</summary>
	''' <param name="pNode">Ref to a FOVTreeNode in the tree view.</param> 
	'''	<returns> True if node is a Zip file. </returns>
	Public Function NodeIsZipFile(ByVal pNode As FOVTreeNode) As Boolean
		' 8/20/2017
		' modified to check for CAB file

		Dim pResult As Boolean = False
		Dim pFileName As String = Nothing
		Dim pFileExtension As String = Nothing

		' Any exception, such as a Nothing node or a display name with invalid path characters,
		' gives False.
		Try
			pFileName = pNode.DisplayName
			pFileExtension = System.IO.Path.GetExtension(pFileName)
			' A name without an extension gives an empty string, which matches neither test.
			If Not IsNothing(pFileExtension) Then
				' The comparison ignores case through ToUpper, and .CAB files also return True.
				pResult = ((pFileExtension.ToUpper = ".ZIP") Or (pFileExtension.ToUpper = ".CAB"))
			End If
		Catch ex As Exception
			pResult = False
		End Try

		Return pResult
	End Function

	Public Function NodeIsFileSystem(ByVal pNode As FOVTreeNode) As Boolean
		Dim pResult As Boolean = False

		Try
			' Only the FILESYSTEM attribute is requested, and its bit is then tested in the
			' returned mask. Any failure counts as not file system.
			Dim nAttributes As Integer = CInt(pNode.GetAttributes(NodeAttributes.FILESYSTEM))
			pResult = ((nAttributes And NodeAttributes.FILESYSTEM) <> 0)
		Catch ex As Exception
			pResult = False
		End Try

		Return pResult
	End Function

	' some files may be special folders
	'	but we will not include 'Application Data'
	'	which is a special folder but is hidden?
	'	VB.Net functions to determine if a folder is a
	'	special folder return false for Application Data.
	Public Function NodeIsSystemFolder(ByVal pNode As FOVTreeNode) As Boolean
		' 8/19/2017
		Dim pPath As String = ""

		' The desktop node returns True even when no special folder matches.
		Return (pNode.IsDesktop) Or (NodeIsSpecialFolder(pNode))
	End Function

	Public Function NodeIsSpecialFolder(ByVal pNode As FOVTreeNode) As Boolean
		Dim pResult As Boolean = False
		Dim pNodeIsFilesysType As Boolean = False

		Dim pFolderViewSpecialFolders As Array = [Enum].GetValues(GetType(SpecialFolders))
		Dim pNodePath As String = ""
		Dim pSpecialFolderPath As String = ""

		pNodeIsFilesysType = NodeIsFileSystem(pNode)

		' The first pass asks FolderView about every value of its SpecialFolders enum and stops at
		' the first match.
		For Each pFolder As SpecialFolders In pFolderViewSpecialFolders
			If pNode.IsSpecialFolder(pFolder) Then
				pResult = True
				Exit For
			End If
		Next

		' In addition, we can try VB.Net environment
		' if node is a file system node and FolderView does not identify it, then 
		If ((Not pResult) And pNodeIsFilesysType) Then
			' The second pass runs only for file-system nodes. It compares the node path, ignoring
			' case, with each .NET special folder path. A folder that does not exist on this
			' machine yields an empty path.
			pNodePath = pNode.Path
			pFolderViewSpecialFolders = [Enum].GetValues(GetType(System.Environment.SpecialFolder))

			For Each pFolder As Environment.SpecialFolder In pFolderViewSpecialFolders
				pSpecialFolderPath = System.Environment.GetFolderPath(pFolder).ToLower
				If (pNodePath.ToLower = pSpecialFolderPath.ToLower) Then
					pResult = True
					Exit For
				End If
			Next
		End If

		Return pResult
	End Function

	''' <summary> True when the path is on a drive of this machine; a network share or a
	'''		mapped network drive is not local.</summary>
	Public Function PathIsLocalPath(ByVal pPath As String) As Boolean
		If String.IsNullOrEmpty(pPath) OrElse Not System.IO.Path.IsPathRooted(pPath) OrElse pPath.StartsWith("\\") Then Return False
		Return New System.IO.DriveInfo(System.IO.Path.GetPathRoot(pPath)).DriveType <> System.IO.DriveType.Network
	End Function

End Module
End Namespace
