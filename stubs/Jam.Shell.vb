' Stand-in for the Jam.Shell shell controls: folder tree, path combo, file list and the connector that keeps
' them on one folder. It is not Jam.Shell: it is written from Image Explorer's calls, with only the members
' they use, on plain WinForms controls and the machine's real file system.

Namespace Jam.Shell
    ''' <summary>
    ''' Setting SelectedPath or Path runs Open, which ignores missing folders, makes the path full,
    ''' drops a trailing separator except at a root, then calls ShowFolder on the source and on each
    ''' control joined to its connector, if that connector is set and enabled. Each ShowFolder
    ''' returns at once for the folder it already shows, so a joined source's repeat call does
    ''' nothing. The tree's showing flag stops its own selection from reopening the folder, and the
    ''' combo box runs Open later through BeginInvoke. Entries sorts ignoring case, drops dot-named
    ''' and Hidden entries unless asked, and gives nothing when the folder can't be read.
    ''' </summary>
    Public Enum ShellFolder
        MyPictures = Environment.SpecialFolder.MyPictures
    End Enum

    Public Enum MultipleRoots
        None
        Max
    End Enum

    Public Enum ViewState
        Icons
        Thumbnails
    End Enum

    Friend Interface IShellControl
        Sub ShowFolder(path As String)
    End Interface

    ''' <summary>Keeps the controls that join it on the same folder.</summary>
    Public Class ShellControlConnector
        Inherits Component

        Friend ReadOnly Members As New List(Of IShellControl)
        Public Property Enabled As Boolean = True

        Friend Sub Join(control As IShellControl)
            If Not Members.Contains(control) Then Members.Add(control)
        End Sub
    End Class

    Friend Module ShellNavigation
        ''' <summary>Opens an existing folder in source and in the controls joined to connector.</summary>
        Sub Open(connector As ShellControlConnector, source As IShellControl, path As String)
            If String.IsNullOrEmpty(path) OrElse Not Directory.Exists(path) Then Return
            path = IO.Path.GetFullPath(path)
            If path.Length > IO.Path.GetPathRoot(path).Length Then path = path.TrimEnd(IO.Path.DirectorySeparatorChar)
            source.ShowFolder(path)
            If connector IsNot Nothing AndAlso connector.Enabled Then
                For Each member In connector.Members.ToArray()
                    member.ShowFolder(path)
                Next
            End If
        End Sub

        Function Entries(folder As String, showHidden As Boolean, filter As String, directories As Boolean) As IEnumerable(Of String)
            Try
                Dim found = If(directories, Directory.GetDirectories(folder), Directory.GetFiles(folder, If(String.IsNullOrEmpty(filter), "*", filter)))
                Return found.Where(Function(entry) showHidden OrElse Not (IO.Path.GetFileName(entry).StartsWith(".") OrElse File.GetAttributes(entry).HasFlag(FileAttributes.Hidden))).OrderBy(Function(entry) entry, StringComparer.OrdinalIgnoreCase).ToList()
            Catch ex As Exception When TypeOf ex Is UnauthorizedAccessException OrElse TypeOf ex Is IOException
                Return {}
            End Try
        End Function
    End Module

    ''' <summary>The folders from the file system's root; a node's subfolders load when it is expanded.</summary>
    Public Class ShellTreeView
        Inherits TreeView
        Implements ISupportInitialize, IShellControl

        Private connector As ShellControlConnector
        Private current As String
        Private showing As Boolean
        Public Property FileSystemOnly As Boolean
        Public Property MultipleRoots As MultipleRoots
        Public Property RootedAt As ShellFolder
        Public Property RootedAtFileSystemFolder As String
        Public Property ShowColorCompressed As Color
        Public Property ShowColorEncrypted As Color
        Public Property SpecialFolder As ShellFolder
        Public Property ShowHidden As Boolean

        Public Sub New()
            Dim root = IO.Path.GetPathRoot(IO.Path.GetFullPath(IO.Path.DirectorySeparatorChar))
            Nodes.Add(FolderNode(root, root))
        End Sub

        Public Property ShellControlConnector As ShellControlConnector
            Get
                Return connector
            End Get
            Set(value As ShellControlConnector)
                connector = value
                value?.Join(Me)
            End Set
        End Property

        Public Property SelectedPath As String
            Get
                Return current
            End Get
            Set(value As String)
                Open(connector, Me, value)
            End Set
        End Property

        Private Shared Function FolderNode(text As String, path As String) As TreeNode
            Dim node As New TreeNode(text) With {.Tag = path}
            ' A placeholder child until the node is expanded.
            node.Nodes.Add("")
            Return node
        End Function

        Private Sub LoadChildren(node As TreeNode)
            If node.Nodes.Count <> 1 OrElse node.Nodes(0).Tag IsNot Nothing Then Return
            node.Nodes.Clear()
            For Each folder In Entries(CStr(node.Tag), ShowHidden, Nothing, True)
                node.Nodes.Add(FolderNode(IO.Path.GetFileName(folder), folder))
            Next
        End Sub

        Protected Overrides Sub OnBeforeExpand(e As TreeViewCancelEventArgs)
            MyBase.OnBeforeExpand(e)
            LoadChildren(e.Node)
        End Sub

        Protected Overrides Sub OnAfterSelect(e As TreeViewEventArgs)
            MyBase.OnAfterSelect(e)
            If Not showing Then SelectedPath = CStr(e.Node.Tag)
        End Sub

        Private Sub ShowFolder(path As String) Implements IShellControl.ShowFolder
            If path = current Then Return
            current = path
            Dim node = Nodes(0)
            For Each part In path.Substring(CStr(node.Tag).Length).Split(IO.Path.DirectorySeparatorChar)
                LoadChildren(node)
                Dim child = node.Nodes.Cast(Of TreeNode)().FirstOrDefault(Function(n) n.Text = part)
                If child Is Nothing Then Exit For
                node = child
            Next
            showing = True
            SelectedNode = node
            showing = False
            node.Expand()
        End Sub

        Private Sub Init() Implements ISupportInitialize.BeginInit, ISupportInitialize.EndInit
        End Sub
    End Class

    ''' <summary>Shows the current folder and its parent folders to pick from.</summary>
    Public Class ShellComboBox
        Inherits ComboBox
        Implements ISupportInitialize, IShellControl

        Private connector As ShellControlConnector

        Public Property ShellControlConnector As ShellControlConnector
            Get
                Return connector
            End Get
            Set(value As ShellControlConnector)
                connector = value
                value?.Join(Me)
            End Set
        End Property

        Public Property SelectedPath As String
            Get
                Return If(Items.Count = 0, Nothing, CStr(Items(0)))
            End Get
            Set(value As String)
                Open(connector, Me, value)
            End Set
        End Property

        Private Sub ShowFolder(path As String) Implements IShellControl.ShowFolder
            If path = SelectedPath Then Return
            Items.Clear()
            Do While path IsNot Nothing
                Items.Add(path)
                path = IO.Path.GetDirectoryName(path)
            Loop
            SelectedIndex = 0
        End Sub

        Protected Overrides Sub OnSelectionChangeCommitted(e As EventArgs)
            MyBase.OnSelectionChangeCommitted(e)
            Dim picked = CStr(SelectedItem)
            BeginInvoke(Sub() SelectedPath = picked)
        End Sub

        Private Sub Init() Implements ISupportInitialize.BeginInit, ISupportInitialize.EndInit
        End Sub
    End Class

    ''' <summary>Lists a folder's subfolders and files, with a thumbnail of each in ViewState.Thumbnails.</summary>
    Public Class ShellListView
        Inherits ListView
        Implements ISupportInitialize, IShellControl

        Private connector As ShellControlConnector
        Private current As String
        Public Property AutoSizeColumn As Integer
        Public Property FileSystemOnly As Boolean
        Public Property Filter As String = ""
        Public Property ShowColorCompressed As Color
        Public Property ShowColorEncrypted As Color
        Public Property SpecialFolder As ShellFolder
        Public Property ShowHidden As Boolean
        Public Property ThumbnailBorderColor As Color
        Public Property Thumbnails As Boolean
        Public Property ThumbnailSize As New Size(96, 96)
        Public Property ViewState As ViewState

        Public Property ShellControlConnector As ShellControlConnector
            Get
                Return connector
            End Get
            Set(value As ShellControlConnector)
                connector = value
                value?.Join(Me)
            End Set
        End Property

        ''' <summary>A folder's path, or a ShellFolder for a special folder.</summary>
        Public Property Path As Object
            Get
                Return current
            End Get
            Set(value As Object)
                If TypeOf value Is ShellFolder Then value = Environment.GetFolderPath(CType(value, Environment.SpecialFolder))
                Open(connector, Me, CStr(value))
            End Set
        End Property

        Public Shadows ReadOnly Property SelectedItems As List(Of ShellListItem)
            Get
                Return MyBase.SelectedItems.Cast(Of ShellListItem)().ToList()
            End Get
        End Property

        Private Sub ShowFolder(folder As String) Implements IShellControl.ShowFolder
            If folder = current Then Return
            current = folder
            BeginUpdate()
            Items.Clear()
            LargeImageList?.Dispose()
            LargeImageList = Nothing
            If ViewState = ViewState.Thumbnails Then
                View = View.LargeIcon
                LargeImageList = New ImageList With {.ImageSize = ThumbnailSize, .ColorDepth = ColorDepth.Depth32Bit}
            End If
            For Each entry In Entries(folder, ShowHidden, Nothing, True).Concat(Entries(folder, ShowHidden, Filter, False))
                Dim item As New ShellListItem(entry)
                If LargeImageList IsNot Nothing Then
                    LargeImageList.Images.Add(Thumbnail(entry))
                    item.ImageIndex = LargeImageList.Images.Count - 1
                End If
                Items.Add(item)
            Next
            EndUpdate()
        End Sub

        ''' <summary>The picture scaled into ThumbnailSize, or a blank one where System.Drawing can't open the file.</summary>
        Private Function Thumbnail(entry As String) As Image
            Dim thumb As New Bitmap(ThumbnailSize.Width, ThumbnailSize.Height)
            If File.Exists(entry) Then
                Try
                    Using picture = Image.FromFile(entry), canvas = Graphics.FromImage(thumb)
                        Dim scale = Math.Min(1, Math.Min(thumb.Width / picture.Width, thumb.Height / picture.Height))
                        Dim width = CInt(picture.Width * scale), height = CInt(picture.Height * scale)
                        canvas.DrawImage(picture, (thumb.Width - width) \ 2, (thumb.Height - height) \ 2, width, height)
                    End Using
                Catch ex As Exception When TypeOf ex Is OutOfMemoryException OrElse TypeOf ex Is ArgumentException OrElse TypeOf ex Is IOException
                End Try
            End If
            Return thumb
        End Function

        Protected Overrides Sub OnDoubleClick(e As EventArgs)
            MyBase.OnDoubleClick(e)
            If SelectedItems.Count = 1 AndAlso Directory.Exists(SelectedItems(0).FullPath) Then Path = SelectedItems(0).FullPath
        End Sub

        Private Sub Init() Implements ISupportInitialize.BeginInit, ISupportInitialize.EndInit
        End Sub
    End Class

    Public Class ShellListItem
        Inherits ListViewItem

        Public ReadOnly Property FullPath As String

        Friend Sub New(fullPath As String)
            MyBase.New(IO.Path.GetFileName(fullPath))
            Me.FullPath = fullPath
            Name = Text
        End Sub
    End Class
End Namespace
