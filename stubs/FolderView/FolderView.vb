' Stand-in for the commercial LogicNP.FolderViewControl folder tree, which no package registry
' serves. Written from the program's callers (ctlFontFiles, modFolderView, frmAddtoFontGroup): a
' TreeView over the real folders of this machine that loads children when a node is expanded,
' reports the selected folder, creates and renames folders, and raises the events the program
' handles. A tree rooted at a folder follows the folders made, removed or renamed under it, as a
' shell folder tree does from the shell's change notices.
Imports System.IO

Namespace LogicNP.FolderViewControl

    <Flags>
    Public Enum NodeAttributes
        FileSystem = &H40000000
        Folder = &H20000000
        NODE_IS_REMOVABLE = &H2000000
        ' The program tests this bit for a folder that is a link.
        Link = &H40000
    End Enum

    ''' <summary>Folders with a fixed meaning, numbered as System.Environment.SpecialFolder.</summary>
    Public Enum SpecialFolders
        Desktop = 0
        Personal = 5
        Recent = 8
        MyMusic = 13
        DesktopDirectory = 16
        Drives = 17
        Fonts = 20
        Templates = 21
        ApplicationData = 26
        LocalApplicationData = 28
        CommonApplicationData = 35
        MyPictures = 39
    End Enum

    Public Class FolderViewEventArgs
        Inherits EventArgs
        Public Sub New(ByVal node As FOVTreeNode)
            Me.Node = node
        End Sub
        Public ReadOnly Property Node As FOVTreeNode
    End Class

    Public Class PopupContextMenuEventArgs
        Inherits FolderViewEventArgs
        Public Sub New(ByVal node As FOVTreeNode)
            MyBase.New(node)
        End Sub
        Public Property Cancel As Boolean
    End Class

    Public Class FolderViewNodeLabelEditEventArgs
        Inherits FolderViewEventArgs
        Public Sub New(ByVal node As FOVTreeNode, ByVal label As String)
            MyBase.New(node)
            Me.Label = label
        End Sub
        Public ReadOnly Property Label As String
        Public Property Cancel As Boolean
    End Class

    Public Class InitializeEventArgs
        Inherits EventArgs
    End Class

    ''' <summary>One folder of the tree.</summary>
    Public Class FOVTreeNode
        Inherits TreeNode

        Private _Path As String
        Private _Loaded As Boolean

        Public Sub New(ByVal path As String)
            SetPath(FolderView.Normalize(path))
        End Sub

        Public ReadOnly Property Path As String
            Get
                Return _Path
            End Get
        End Property

        Public ReadOnly Property DisplayName As String
            Get
                Return Text
            End Get
        End Property

        Public ReadOnly Property IsFolder As Boolean
            Get
                Return Directory.Exists(_Path)
            End Get
        End Property

        Public ReadOnly Property IsDesktop As Boolean
            Get
                Return IsSpecialFolder(SpecialFolders.Desktop)
            End Get
        End Property

        Public Property IconIndex As Integer
            Get
                Return ImageIndex
            End Get
            Set(value As Integer)
                ImageIndex = value
                SelectedImageIndex = value
            End Set
        End Property

        Public Property Expanded As Boolean
            Get
                Return IsExpanded
            End Get
            Set(value As Boolean)
                If value Then Expand() Else Collapse()
            End Set
        End Property

        Friend Sub SetPath(ByVal path As String)
            _Path = path
            Dim name As String = System.IO.Path.GetFileName(path)
            Text = If(String.IsNullOrEmpty(name), path, name)
        End Sub

        ''' <summary>The attributes of this folder, limited to those in pMask.</summary>
        Public Function GetAttributes(ByVal pMask As NodeAttributes) As NodeAttributes
            Dim a As NodeAttributes = 0
            Try
                If Directory.Exists(_Path) Then
                    a = NodeAttributes.FileSystem Or NodeAttributes.Folder
                    If (File.GetAttributes(_Path) And FileAttributes.ReparsePoint) <> 0 Then a = a Or NodeAttributes.Link
                    Dim best As DriveInfo = Nothing
                    For Each d As DriveInfo In DriveInfo.GetDrives()
                        If _Path.StartsWith(d.Name, StringComparison.OrdinalIgnoreCase) AndAlso (best Is Nothing OrElse d.Name.Length > best.Name.Length) Then best = d
                    Next
                    If best IsNot Nothing AndAlso best.DriveType = DriveType.Removable Then a = a Or NodeAttributes.NODE_IS_REMOVABLE
                End If
            Catch ex As Exception
            End Try
            Return a And pMask
        End Function

        Public Function IsSpecialFolder(ByVal pFolder As SpecialFolders) As Boolean
            ' The root of the file system stands for the folder that holds all drives.
            Dim s As String = If(pFolder = SpecialFolders.Drives, System.IO.Path.GetPathRoot(_Path), Environment.GetFolderPath(CType(pFolder, Environment.SpecialFolder)))
            Return s.Length > 0 AndAlso String.Equals(FolderView.Normalize(s), _Path, StringComparison.OrdinalIgnoreCase)
        End Function

        ''' <summary>Reads the subfolders of this folder again.</summary>
        Public Sub RefreshChildren()
            _Loaded = False
            LoadChildren()
        End Sub

        Friend Sub LoadChildren()
            If _Loaded Then Exit Sub
            _Loaded = True
            Nodes.Clear()
            Dim fv As FolderView = TryCast(TreeView, FolderView)
            If fv IsNot Nothing Then fv.AddFolderNodes(Nodes, FolderView.SubFolders(_Path, fv.ShowHiddenObjects))
        End Sub

        ''' <summary>Adds the subfolders made and takes out those removed since this folder was read.</summary>
        Friend Sub SyncChildren()
            Dim fv As FolderView = TryCast(TreeView, FolderView)
            If fv Is Nothing Then Exit Sub
            Dim folders As List(Of String) = FolderView.SubFolders(_Path, fv.ShowHiddenObjects)
            If Not _Loaded Then
                ' Unread, the node only shows whether it can be expanded.
                If Nodes.Count = 0 AndAlso folders.Count > 0 Then Nodes.Add(New TreeNode())
                If Nodes.Count > 0 AndAlso folders.Count = 0 Then Nodes.Clear()
                Exit Sub
            End If
            For Each c As FOVTreeNode In Nodes.OfType(Of FOVTreeNode).ToList()
                If Not folders.Contains(c.Path) Then c.Remove()
            Next
            Dim known As New HashSet(Of String)(Nodes.OfType(Of FOVTreeNode).Select(Function(c) c.Path))
            For i As Integer = 0 To folders.Count - 1
                If Not known.Contains(folders(i)) Then fv.InsertFolderNode(Nodes, Math.Min(i, Nodes.Count), folders(i))
            Next
        End Sub

        ''' <summary>Takes this node out of the tree once its folder is gone.</summary>
        Public Sub Delete()
            Remove()
        End Sub

        Public Sub BeginLabelEdit()
            If TreeView Is Nothing Then Exit Sub
            TreeView.LabelEdit = True
            BeginEdit()
        End Sub
    End Class

    Public Class FolderView
        Inherits TreeView

        Private _RootFolder As String = ""
        Private _Loaded As Boolean
        Private _ContextMenu As ContextMenuStrip
        Private _Watcher As FileSystemWatcher

        Public Event Initialize(ByVal sender As Object, ByVal e As InitializeEventArgs)
        Public Event NodeAdd(ByVal sender As Object, ByVal e As FolderViewEventArgs)
        Public Shadows Event AfterSelect(ByVal sender As Object, ByVal e As FolderViewEventArgs)
        Public Event PopupContextMenu(ByVal sender As Object, ByVal e As PopupContextMenuEventArgs)
        Public Shadows Event BeforeLabelEdit(ByVal sender As Object, ByVal e As FolderViewNodeLabelEditEventArgs)
        Public Shadows Event AfterLabelEdit(ByVal sender As Object, ByVal e As FolderViewNodeLabelEditEventArgs)

        Public Property AllowDragDrop As Boolean
        Public Property DefaultKeyHandling As Boolean = True
        Public Property ShowSpecialFolders As Boolean = True
        Public Property ShowContextMenus As Boolean = True
        Public Property ShowHiddenObjects As Boolean

        Public Sub New()
            HideSelection = False
        End Sub

        Public Property HasLines As Boolean
            Get
                Return ShowLines
            End Get
            Set(value As Boolean)
                ShowLines = value
            End Set
        End Property

        ''' <summary>Shown when a right click on a node is not cancelled in PopupContextMenu.</summary>
        Public Shadows Property ContextMenuStrip As ContextMenuStrip
            Get
                Return _ContextMenu
            End Get
            Set(value As ContextMenuStrip)
                _ContextMenu = value
            End Set
        End Property

        ''' <summary>The folder at the top of the tree. Empty shows the home folder and the file system root.</summary>
        Public Property RootFolder As String
            Get
                Return _RootFolder
            End Get
            Set(value As String)
                _RootFolder = If(value, "")
                If _Loaded Then LoadRoots()
            End Set
        End Property

        Public Shadows Property SelectedNode As FOVTreeNode
            Get
                Return TryCast(MyBase.SelectedNode, FOVTreeNode)
            End Get
            Set(value As FOVTreeNode)
                MyBase.SelectedNode = value
            End Set
        End Property

        ''' <summary>Adds an icon for nodes' IconIndex and returns its index.</summary>
        Public Function AddCustomIcon(ByVal pIcon As Icon) As Integer
            If ImageList Is Nothing Then
                Dim il As New ImageList With {.ColorDepth = ColorDepth.Depth32Bit, .ImageSize = New Size(16, 16)}
                ' Index 0 stays blank for nodes with no icon of their own.
                il.Images.Add(New Bitmap(16, 16))
                ImageList = il
            End If
            ImageList.Images.Add(pIcon)
            Return ImageList.Images.Count - 1
        End Function

        ''' <summary>Finds the node of a folder, loading the folders on the way, and selects it.</summary>
        Public Function SelectNode(ByVal pPath As String, ByVal pEnsureVisible As Boolean, Optional ByVal pExpand As Boolean = False) As FOVTreeNode
            EnsureLoaded()
            Dim target As String = Normalize(pPath)
            Dim node As FOVTreeNode = Nothing
            For Each n As FOVTreeNode In Nodes
                If IsUnder(target, n.Path) AndAlso (node Is Nothing OrElse n.Path.Length > node.Path.Length) Then node = n
            Next
            While node IsNot Nothing AndAlso Not String.Equals(node.Path, target, StringComparison.OrdinalIgnoreCase)
                node.LoadChildren()
                Dim nextNode As FOVTreeNode = Nothing
                For Each n As FOVTreeNode In node.Nodes
                    If IsUnder(target, n.Path) Then nextNode = n
                Next
                If nextNode Is Nothing AndAlso Directory.Exists(target) Then
                    ' A folder made since this node was read is added to it.
                    Dim sRest As String = target.Substring(If(node.Path.EndsWith(Path.DirectorySeparatorChar), node.Path.Length, node.Path.Length + 1))
                    AddFolderNodes(node.Nodes, {Path.Combine(node.Path, sRest.Split(Path.DirectorySeparatorChar)(0))})
                    nextNode = CType(node.Nodes(node.Nodes.Count - 1), FOVTreeNode)
                End If
                node = nextNode
            End While
            If node Is Nothing Then Return Nothing
            SelectedNode = node
            If pEnsureVisible Then node.EnsureVisible()
            If pExpand Then node.Expand()
            Return node
        End Function

        ''' <summary>Makes a new folder under the selected one and, if asked, starts editing its name.</summary>
        Public Function CreateNewFolder(ByVal pEditLabel As Boolean) As FOVTreeNode
            Dim parent As FOVTreeNode = SelectedNode
            If parent Is Nothing Then Return Nothing
            Dim sPath As String = Path.Combine(parent.Path, "New Folder")
            Dim n As Integer = 1
            While Directory.Exists(sPath)
                n += 1
                sPath = Path.Combine(parent.Path, "New Folder (" & n & ")")
            End While
            Directory.CreateDirectory(sPath)
            parent.RefreshChildren()
            parent.Expand()
            Dim node As FOVTreeNode = Nothing
            For Each c As FOVTreeNode In parent.Nodes
                If c.Path = sPath Then node = c
            Next
            If node IsNot Nothing AndAlso pEditLabel Then node.BeginLabelEdit()
            Return node
        End Function

        Friend Shared Function SubFolders(ByVal pPath As String, ByVal pShowHidden As Boolean) As List(Of String)
            Dim rtn As New List(Of String)
            Try
                For Each d As String In Directory.GetDirectories(pPath)
                    If Not pShowHidden AndAlso (Path.GetFileName(d).StartsWith(".") OrElse (File.GetAttributes(d) And FileAttributes.Hidden) <> 0) Then Continue For
                    rtn.Add(d)
                Next
            Catch ex As Exception
                ' A folder that cannot be read shows no children.
            End Try
            rtn.Sort(StringComparer.CurrentCultureIgnoreCase)
            Return rtn
        End Function

        Friend Sub AddFolderNodes(ByVal pNodes As TreeNodeCollection, ByVal pPaths As IEnumerable(Of String))
            For Each p As String In pPaths
                InsertFolderNode(pNodes, pNodes.Count, p)
            Next
        End Sub

        Friend Sub InsertFolderNode(ByVal pNodes As TreeNodeCollection, ByVal pIndex As Integer, ByVal pPath As String)
            Dim node As New FOVTreeNode(pPath)
            ' A placeholder child gives the node its expand button until its folders are read.
            If SubFolders(pPath, ShowHiddenObjects).Count > 0 Then node.Nodes.Add(New TreeNode())
            pNodes.Insert(pIndex, node)
            RaiseEvent NodeAdd(Me, New FolderViewEventArgs(node))
        End Sub

        ''' <summary>While the tree has a window, watches the folders under its root folder.</summary>
        Private Sub WatchRoot()
            If _Watcher IsNot Nothing Then _Watcher.Dispose()
            _Watcher = Nothing
            If Not IsHandleCreated OrElse _RootFolder.Length = 0 OrElse Not Directory.Exists(_RootFolder) Then Exit Sub
            _Watcher = New FileSystemWatcher(_RootFolder) With {.IncludeSubdirectories = True, .NotifyFilter = NotifyFilters.DirectoryName}
            AddHandler _Watcher.Created, AddressOf FolderChanged
            AddHandler _Watcher.Deleted, AddressOf FolderChanged
            AddHandler _Watcher.Renamed, AddressOf FolderChanged
            _Watcher.EnableRaisingEvents = True
        End Sub

        ''' <summary>Called on the watcher's thread: the folder that holds the change is read again on the tree's.</summary>
        Private Sub FolderChanged(ByVal sender As Object, ByVal e As FileSystemEventArgs)
            Try
                BeginInvoke(New Action(Of String)(AddressOf SyncFolder), Path.GetDirectoryName(e.FullPath))
                If TypeOf e Is RenamedEventArgs Then BeginInvoke(New Action(Of String)(AddressOf SyncFolder), Path.GetDirectoryName(CType(e, RenamedEventArgs).OldFullPath))
            Catch ex As InvalidOperationException
                ' The tree's window is gone: there is nothing to show.
            End Try
        End Sub

        Private Sub SyncFolder(ByVal pPath As String)
            ' Only the nodes already read are followed down to the folder.
            Dim target As String = Normalize(pPath)
            Dim node As FOVTreeNode = Nothing
            Dim nodes As TreeNodeCollection = Me.Nodes
            Dim found As Boolean = True
            While found AndAlso (node Is Nothing OrElse Not String.Equals(node.Path, target, StringComparison.OrdinalIgnoreCase))
                found = False
                For Each n As FOVTreeNode In nodes.OfType(Of FOVTreeNode)
                    If IsUnder(target, n.Path) Then node = n : nodes = n.Nodes : found = True : Exit For
                Next
            End While
            If found Then node.SyncChildren()
        End Sub

        Private Sub EnsureLoaded()
            If _Loaded Then Exit Sub
            _Loaded = True
            RaiseEvent Initialize(Me, New InitializeEventArgs())
            LoadRoots()
        End Sub

        Private Sub LoadRoots()
            BeginUpdate()
            Nodes.Clear()
            If _RootFolder.Length > 0 AndAlso Directory.Exists(_RootFolder) Then
                AddFolderNodes(Nodes, {Normalize(_RootFolder)})
                CType(Nodes(0), FOVTreeNode).Expand()
            Else
                AddFolderNodes(Nodes, {Normalize(Environment.GetFolderPath(Environment.SpecialFolder.UserProfile)), Path.GetPathRoot(Path.GetFullPath("."))})
            End If
            EndUpdate()
            WatchRoot()
            ' A folder tree always has a folder selected, the first one at start.
            If SelectedNode Is Nothing AndAlso Nodes.Count > 0 Then SelectedNode = Nodes(0)
        End Sub

        Friend Shared Function Normalize(ByVal pPath As String) As String
            Dim s As String = Path.GetFullPath(pPath)
            If s.Length > Path.GetPathRoot(s).Length Then s = s.TrimEnd(Path.DirectorySeparatorChar)
            Return s
        End Function

        Private Shared Function IsUnder(ByVal pPath As String, ByVal pFolder As String) As Boolean
            If String.Equals(pPath, pFolder, StringComparison.OrdinalIgnoreCase) Then Return True
            Dim f As String = If(pFolder.EndsWith(Path.DirectorySeparatorChar), pFolder, pFolder & Path.DirectorySeparatorChar)
            Return pPath.StartsWith(f, StringComparison.OrdinalIgnoreCase)
        End Function

        Protected Overrides Sub OnHandleCreated(ByVal e As EventArgs)
            MyBase.OnHandleCreated(e)
            If _Loaded Then WatchRoot()
            EnsureLoaded()
        End Sub

        Protected Overrides Sub OnHandleDestroyed(ByVal e As EventArgs)
            If _Watcher IsNot Nothing Then _Watcher.Dispose()
            _Watcher = Nothing
            MyBase.OnHandleDestroyed(e)
        End Sub

        Protected Overrides Sub OnBeforeExpand(ByVal e As TreeViewCancelEventArgs)
            Dim node As FOVTreeNode = TryCast(e.Node, FOVTreeNode)
            If node IsNot Nothing Then node.LoadChildren()
            MyBase.OnBeforeExpand(e)
        End Sub

        Protected Overrides Sub OnAfterSelect(ByVal e As TreeViewEventArgs)
            MyBase.OnAfterSelect(e)
            Dim node As FOVTreeNode = TryCast(e.Node, FOVTreeNode)
            If node IsNot Nothing Then RaiseEvent AfterSelect(Me, New FolderViewEventArgs(node))
        End Sub

        Protected Overrides Sub OnMouseUp(ByVal e As MouseEventArgs)
            MyBase.OnMouseUp(e)
            If e.Button <> MouseButtons.Right Then Exit Sub
            Dim node As FOVTreeNode = TryCast(GetNodeAt(e.Location), FOVTreeNode)
            If node Is Nothing Then Exit Sub
            ' As a shell folder tree does, the right-clicked folder becomes the selected one.
            SelectedNode = node
            Dim args As New PopupContextMenuEventArgs(node)
            RaiseEvent PopupContextMenu(Me, args)
            If Not args.Cancel AndAlso _ContextMenu IsNot Nothing Then _ContextMenu.Show(Me, e.Location)
        End Sub

        Protected Overrides Sub OnBeforeLabelEdit(ByVal e As NodeLabelEditEventArgs)
            Dim node As FOVTreeNode = TryCast(e.Node, FOVTreeNode)
            If node IsNot Nothing Then
                Dim args As New FolderViewNodeLabelEditEventArgs(node, e.Label)
                RaiseEvent BeforeLabelEdit(Me, args)
                If args.Cancel Then e.CancelEdit = True
            End If
            MyBase.OnBeforeLabelEdit(e)
        End Sub

        ''' <summary>
        ''' Raises AfterLabelEdit while the node still has its old name and path, then renames the
        ''' folder. When the selected folder moved, AfterSelect reports its new path.
        ''' </summary>
        Protected Overrides Sub OnAfterLabelEdit(ByVal e As NodeLabelEditEventArgs)
            MyBase.OnAfterLabelEdit(e)
            LabelEdit = False
            Dim node As FOVTreeNode = TryCast(e.Node, FOVTreeNode)
            If node Is Nothing Then Exit Sub
            Dim label As String = If(e.Label, node.Text)
            ' A name that cannot be a folder name is refused before anyone hears of it.
            If label.Length = 0 OrElse label.IndexOfAny(Path.GetInvalidFileNameChars()) > -1 Then
                e.CancelEdit = True
                Exit Sub
            End If
            Dim args As New FolderViewNodeLabelEditEventArgs(node, label)
            RaiseEvent AfterLabelEdit(Me, args)
            If args.Cancel OrElse e.CancelEdit OrElse label = node.Text Then Exit Sub
            Dim sNewPath As String = Path.Combine(Path.GetDirectoryName(node.Path), label)
            Try
                Directory.Move(node.Path, sNewPath)
            Catch ex As Exception
                e.CancelEdit = True
                Exit Sub
            End Try
            node.SetPath(sNewPath)
            node.RefreshChildren()
            Dim sel As FOVTreeNode = SelectedNode
            If sel IsNot Nothing AndAlso IsUnder(sel.Path, node.Path) Then RaiseEvent AfterSelect(Me, New FolderViewEventArgs(sel))
        End Sub

    End Class

End Namespace
